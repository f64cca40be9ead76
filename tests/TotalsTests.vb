''' <summary>
''' Fills practice grids and reads the STK, SKP and EGY total grids, with Totals flattening each row
''' to its code and total.
''' </summary>
Public Class TotalsTests

    Private Shared Function Totals(ByVal dgv As DataGridViewTotal) As String
        ' Rows become "code total" pairs joined by commas; an empty grid gives an empty string.
        Return String.Join(",", dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).FormattedValue & " " & r.Cells(1).FormattedValue))
    End Function

    <Fact>
    Sub TotalsPerCodeOfTheCheckedRows()
        Dim form As frmMain = StartMainForm()
        Dim dgv As DataGridViewMain = Practice(form)
        TypeSet(dgv, 0, "100", "4", "1", "30")
        TypeIn(dgv, 0, "STKColumn", "fr")
        TypeSet(dgv, 1, "50", "8", "1", "0")
        TypeIn(dgv, 1, "STKColumn", "FR")
        TypeSet(dgv, 2, "200", "1", "3", "0")
        TypeIn(dgv, 2, "STKColumn", "BA")
        TypeIn(dgv, 2, "SKPColumn", "K")
        ' fr and FR merge into one FR row, 100 × 4 + 50 × 8 = 800, while BA gets 200 × 1, with its
        ' third value 3 not multiplied in.
        Assert.Equal("FR 800,BA 200", Totals(dgvSTK))
        Assert.Equal("K 200", Totals(dgvSKP))
        Assert.Equal("", Totals(dgvEGY))

        ClickBox(dgv, 2)
        ' Clicking row 2's box drops BA from the totals and leaves FR at 800.
        Assert.Equal("FR 800", Totals(dgvSTK))

        ' Each practice shows its own totals when its tab is selected.
        form.tsmiNew.PerformClick()
        Dim other As DataGridViewMain = Practice(form)
        TypeSet(other, 0, "25", "2", "0", "30")
        TypeIn(other, 0, "STKColumn", "FLY")
        ' The new tab's grid gives 25 × 2 = 50 for FLY.
        Assert.Equal("FLY 50", Totals(dgvSTK))
        form.tcView.SelectedIndex = 0
        Assert.Equal("FR 800", Totals(dgvSTK))
        dgv.ChangeFlag = False
        other.ChangeFlag = False
        form.Close()
    End Sub

End Class
