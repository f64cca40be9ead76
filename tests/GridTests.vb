''' <summary>
''' Drives the main practice grid the way a user would, through the shared helpers that open the
''' main form, type into cells and click check boxes. Each test then checks what the grid shows: set
''' times, pace, totals, start and end times, the row marks and any refused input. Every test clears
''' ChangeFlag before closing the form, because a changed practice would raise a save question that
''' no queued answer is waiting for.
''' </summary>
Public Class GridTests

    <Fact>
    Sub SetsGiveTimesPaceTotalsAndStartEnd()
        Dim form As frmMain = StartMainForm()
        form.txtStartTime1.Text = "17"
        form.txtStartTime2.Text = "38"
        Dim dgv As DataGridViewMain = Practice(form)
        TypeSet(dgv, 0, "100", "4", "1", "30")
        TypeSet(dgv, 1, "50", "8", "1", "0")

        ' Set time is reps times the cycle: 4 x 1:30 = 6:00 and 8 x 1:00 = 8:00, spread over hour,
        ' minute and second cells.
        Assert.Equal({"0", "06", "00"}, {Shown(dgv, 0, "SetTimeColumn1"), Shown(dgv, 0, "SetTimeColumn3"), Shown(dgv, 0, "SetTimeColumn5")})
        Assert.Equal({"0", "08", "00"}, {Shown(dgv, 1, "SetTimeColumn1"), Shown(dgv, 1, "SetTimeColumn3"), Shown(dgv, 1, "SetTimeColumn5")})
        ' These figures fit the cycle taken per 50: 90 s over 100 gives 45.0 and 60 s over 50
        ' gives 60.0. The total is distance times reps, 400 for both rows.
        Assert.Equal({"45.0", "60.0"}, {Shown(dgv, 0, "PaceColumn"), Shown(dgv, 1, "PaceColumn")})
        Assert.Equal({"400", "400"}, {Shown(dgv, 0, "TotalColumn"), Shown(dgv, 1, "TotalColumn")})
        Assert.Equal("17:38:00", StartOf(dgv, 0))
        ' 17:38:00 + 6:00 + a 1:30 set interval gives 17:45:30, and 17:45:30 + 8:00 gives
        ' 17:53:30, with no interval after the last set.
        Assert.Equal("17:45:30", StartOf(dgv, 1))
        Assert.Equal("17:53:30", StartOf(dgv, 2))
        Assert.Equal({"START", "", "END"}, {Shown(dgv, 0, "InfomationColumn"), Shown(dgv, 1, "InfomationColumn"), Shown(dgv, 2, "InfomationColumn")})
        ' The end time keeps only the hours and minutes of the END row's start.
        Assert.Equal("17:53", form.txtEndTime1.Text & ":" & form.txtEndTime2.Text)
        Assert.Equal("800", form.txtTotal.Text)

        ' A click on a row's box takes it out of the times and the total.
        ClickBox(dgv, 0)
        Assert.Equal("400", form.txtTotal.Text)
        ' With row 0 left out, row 1 starts at the start time itself and the total keeps only its
        ' 400.
        Assert.Equal("17:38:00", StartOf(dgv, 1))
        dgv.ChangeFlag = False
        form.Close()
    End Sub

    <Fact>
    Sub MultiSetBlockRepeatsWithItsInterval()
        Dim form As frmMain = StartMainForm()
        form.txtStartTime1.Text = "10"
        form.txtStartTime2.Text = "00"
        Dim dgv As DataGridViewMain = Practice(form)
        TypeSet(dgv, 0, "100", "2", "1", "30")
        TypeSet(dgv, 1, "50", "2", "1", "0")
        TypeIn(dgv, 0, "MenuColumn8", "]")
        TypeIn(dgv, 1, "MenuColumn8", "]")
        TypeIn(dgv, 0, "MenuColumn10", "3")

        ' A block closed by "]" on its rows shows "x" before the repeat count on its first row.
        ' Totals take that count: 100 x 2 x 3 = 600 and 50 x 2 x 3 = 300.
        Assert.Equal("x", Shown(dgv, 0, "MenuColumn9"))
        Assert.Equal({"600", "300"}, {Shown(dgv, 0, "TotalColumn"), Shown(dgv, 1, "TotalColumn")})
        ' 3 x (3:00 + 2:00), one set interval and two multi-set intervals of 1:30 in all, less the
        ' last set interval.
        Assert.Equal("10:00:00", StartOf(dgv, 0))
        ' Rows inside a block after its first show no start time of their own.
        Assert.Equal("", Shown(dgv, 1, "TimeColumn1"))
        Assert.Equal("10:18:00", StartOf(dgv, 2))

        ' A block on the last rows, none of them checked, adds no time: the end moves below it.
        Dim Last As Integer = dgv.Rows.Count - 1
        TypeSet(dgv, Last - 1, "50", "2", "1", "0")
        TypeIn(dgv, Last - 1, "MenuColumn8", "]")
        TypeIn(dgv, Last, "MenuColumn8", "]")
        TypeIn(dgv, Last - 1, "MenuColumn10", "2")
        ClickBox(dgv, Last - 1)
        ClickBox(dgv, Last)
        ' Unchecked, the new block adds nothing, so the last row starts at 10:18:00, where the
        ' first block ended.
        Assert.Equal({"10:18:00", "END"}, {StartOf(dgv, Last), Shown(dgv, Last, "InfomationColumn")})
        dgv.ChangeFlag = False
        form.Close()
    End Sub

    <Fact>
    Sub ParseRulesAndCheckedDefault()
        Dim form As frmMain = StartMainForm()
        Dim dgv As DataGridViewMain = Practice(form)
        ' Full-width digits become 100, a one-digit second is padded to 05, and STKColumn text is
        ' upper-cased.
        TypeIn(dgv, 0, "MenuColumn1", "１００")
        TypeIn(dgv, 0, "MenuColumn7", "5")
        TypeIn(dgv, 0, "STKColumn", "fr")
        Assert.Equal({"100", "05", "FR"}, {Shown(dgv, 0, "MenuColumn1"), Shown(dgv, 0, "MenuColumn7"), Shown(dgv, 0, "STKColumn")})

        ' Rows start checked, and a cleared check cell reads as checked again.
        Assert.All(dgv.Rows.Cast(Of DataGridViewRow)(), Sub(r) Assert.Equal(True, r.Cells("CheckColumn").FormattedValue))
        dgv.Rows(0).Cells("CheckColumn").Value = DBNull.Value
        Assert.Equal(True, dgv.Rows(0).Cells("CheckColumn").FormattedValue)
        ' The marks of the read-only columns show in empty cells.
        Assert.Equal({":", "x", "on"}, {Shown(dgv, 3, "TimeColumn2"), Shown(dgv, 3, "MenuColumn2"), Shown(dgv, 3, "MenuColumn4")})
        dgv.ChangeFlag = False
        form.Close()
    End Sub

    <Fact>
    Sub WrongInputIsRefused()
        Dim form As frmMain = StartMainForm()
        Dim dgv As DataGridViewMain = Practice(form)
        Dim Captions As New List(Of String)
        ' Each wrong entry raises a dialog, so an OK answer is queued first and its caption is
        ' collected. CancelEdit and EndEdit then drop the refused text and leave the cell empty.
        Answer(DialogResult.OK, Captions)
        TypeIn(dgv, 0, "MenuColumn1", "ab")
        dgv.CancelEdit()
        dgv.EndEdit()
        Answer(DialogResult.OK, Captions)
        TypeIn(dgv, 0, "MenuColumn8", "x")
        dgv.CancelEdit()
        dgv.EndEdit()
        Assert.Equal({"入力エラー", "入力エラー"}, Captions)
        Assert.Equal("", Shown(dgv, 0, "MenuColumn1"))
        Assert.Equal("", Shown(dgv, 0, "MenuColumn8"))

        ' Tab and Enter off an edit move on.
        dgv.CurrentCell = dgv.Rows(0).Cells("MenuColumn1")
        ' ProcessDialogKey is protected, so it is reached by reflection. Tab passes over
        ' MenuColumn2, a read-only mark column, and lands on MenuColumn3.
        GetType(DataGridViewMain).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dgv, New Object() {Keys.Tab})
        Assert.Equal("MenuColumn3", dgv.CurrentCell.OwningColumn.Name)
        dgv.ChangeFlag = False
        form.Close()
    End Sub

End Class
