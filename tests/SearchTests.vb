''' <summary>
''' Saves a practice under a default folder, then drives the 検索 dialog from other practices and
''' checks that the matching saved file opens in a tab with its contents. The Search lambda passes
''' Answer a handler for dlgSearch and then clicks the menu item, so each search types text,
''' searches and closes the dialog. A second case saves into a folder named exactly like the file,
''' then searches from a practice whose grid has no current cell.
''' </summary>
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
        Dim Search = Sub(Text As String)
                         Answer(Sub(f)
                                    Dim dlg As dlgSearch = DirectCast(f, dlgSearch)
                                    dlg.txtSearch.Text = Text
                                    dlg.btnSearch.PerformClick()
                                    ' Closing here lets the modal dialog return, so the test goes
                                    ' on after the menu item's PerformClick.
                                    dlg.Close()
                                End Sub)
                         form.tsmiSearch.PerformClick()
                     End Sub
        Dim dgv As DataGridViewMain = Practice(form)
        TypeSet(dgv, 0, "100", "4", "1", "30")
        TypeIn(dgv, 0, "ContentsColumn", "swimkick")
        dgv.ChangeColumnWidthFlag = False
        form.tsmiSave.PerformClick()

        ' From a new practice in another month, 検索 finds the file and opens it.
        form.tsmiNew.PerformClick()
        form.btnMonthPrev.PerformClick()
        Search("swimkick")
        ' The tab caption is today's date plus "-01", even though the month view was moved back a
        ' month just before.
        Assert.Equal(Now.ToString("yyyy/MM/dd") & "-01", form.tcView.SelectedTab.Text)
        Assert.Equal("swimkick", Shown(Practice(form), 0, "ContentsColumn"))

        ' A file in a folder named like the file is found too, from a practice with no current cell.
        Dim Name As String = Now.ToString("yyyyMMdd") & "0117381744.dat"
        Setup(form, Sub(dlg) dlg.dgvFolder.Rows.Add(Name, "", 0, True))
        form.tsmiNew.PerformClick()
        form.txtStartTime1.Text = "17"
        form.txtStartTime2.Text = "38"
        TypeSet(Practice(form), 0, "100", "4", "1", "30")
        TypeIn(Practice(form), 0, "ContentsColumn", "pullbuoy")
        Practice(form).ChangeColumnWidthFlag = False
        form.tsmiSave.PerformClick()
        Assert.True(IO.File.Exists(Settings.Instance.SavePath & Name & "\" & Name))
        form.tsmiNew.PerformClick()
        Practice(form).CurrentCell = Nothing
        Search("pullbuoy")
        Assert.Equal("pullbuoy", Shown(Practice(form), 0, "ContentsColumn"))
        form.Close()
    End Sub

End Class
