Public Class SearchTests

    <Fact>
    Sub SearchOpensTheFileThatHoldsTheText()
        Dim form As frmMain = StartMainForm()
        Answer(Sub(f)
                   Dim dlg As dlgSetup = DirectCast(f, dlgSetup)
                   dlg.dgvFolder.Rows.Add("練習", "", 0, True)
                   dlg.btnOK.PerformClick()
               End Sub)
        form.tsmiSetup.PerformClick()
        Dim dgv As DataGridViewMain = Practice(form)
        TypeSet(dgv, 0, "100", "4", "1", "30")
        TypeIn(dgv, 0, "ContentsColumn", "swimkick")
        dgv.ChangeColumnWidthFlag = False
        form.tsmiSave.PerformClick()

        ' From a new practice in another month, 検索 finds the file and opens it.
        form.tsmiNew.PerformClick()
        form.btnMonthPrev.PerformClick()
        Answer(Sub(f)
                   Dim dlg As dlgSearch = DirectCast(f, dlgSearch)
                   dlg.txtSearch.Text = "swimkick"
                   dlg.btnSearch.PerformClick()
                   dlg.Close()
               End Sub)
        form.tsmiSearch.PerformClick()
        Assert.Equal(Now.ToString("yyyy/MM/dd") & "-01", form.tcView.SelectedTab.Text)
        Assert.Equal("swimkick", Shown(Practice(form), 0, "ContentsColumn"))
        form.Close()
    End Sub

End Class
