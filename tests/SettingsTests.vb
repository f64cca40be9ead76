''' <summary>
''' Drives the setup dialog through Setup and Answer handlers and checks the settings object, its
''' binary file and the main form against each other. The first test reloads settings from disk into
''' a fresh object, so every asserted value must have been written by OK; later steps check Cancel
''' and the validation message. Other tests cover toolbar visibility and column order, moving the
''' save path together with its folders, and view menu state kept per practice tab.
''' </summary>
Public Class SettingsTests

    <Fact>
    Sub OkSavesTheSettingsAndNewPracticesFollowThemCancelChangesNothing()
        Dim form As frmMain = StartMainForm()
        Setup(form, Sub(dlg)
                        dlg.udRowCount.Value = 12
                        dlg.txtSetRest2.Text = "15"
                        dlg.txtMultiSetRest1.Text = "02"
                        dlg.dgvFolder.Rows.Add("A", "", 0, False)
                        dlg.dgvFolder.Rows.Add("B", "", 0, True)
                        dlg.chkViewMember.Checked = True
                        dlg.txtSTKText.Text = "種目"
                        ' The member row is added with an empty first cell, yet the stored list
                        ' below expects name, True and note joined by tabs.
                        DirectCast(dlg.tpMember.Controls("dgvMember"), DataGridViewMember).Rows.Add(Nothing, "伊藤", "IM")
                        dlg.chkPrintOnlyMenu.Checked = True
                    End Sub)
        ' The settings file holds them.
        Settings.Instance = New Settings()
        Settings.LoadFromBinaryFile()
        With Settings.Instance
            Assert.Equal({"12", "15", "02", "B", "True", "種目", "伊藤" & vbTab & "True" & vbTab & "IM", "True"}, {CStr(.RowCount), .SetRest2, .MultiSetRest1, .DefaultFolder, CStr(.ViewMember), .STKText, .MemberList, CStr(.PrintOnlyMenu)})
        End With
        Assert.Equal({"A", "B"}, form.cbFolder.Items.Cast(Of String).OrderBy(Function(s) s))
        Assert.Equal("B", form.cbFolder.Text)

        form.tsmiNew.PerformClick()
        Assert.Equal(12, Practice(form).Rows.Count)
        ' The STK label is the configured text with " トータル" appended.
        Assert.Equal({"15", "02", "種目 トータル"}, {form.txtSetRest2.Text, form.txtMultiSetRest1.Text, form.lblSTK.Text})
        Assert.True(form.pnlMember.Visible)
        Assert.Equal("伊藤", dgvMember.Rows(0).Cells("MemberColumn").Value)

        ' Cancel leaves the settings and their file as they were. A cleared interval box is refused.
        Dim Captions As New List(Of String)
        Dim Check As New ComponentModel.CancelEventArgs()
        Answer(Sub(f)
                   Dim dlg As dlgSetup = DirectCast(f, dlgSetup)
                   dlg.udRowCount.Value = 30
                   dlg.chkPrintOnlyMenu.Checked = False
                   dlg.txtSetRest1.Text = ""
                   Answer(DialogResult.OK, Captions)
                   ' OnValidating is protected, so reflection raises it on the cleared box;
                   ' Check.Cancel turns True, and the queued OK answer records the error box
                   ' caption.
                   GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dlg.txtSetRest1, New Object() {Check})
                   dlg.btnCancel.PerformClick()
               End Sub)
        form.tsmiSetup.PerformClick()
        ' Only one message box appeared, the validation error; pressing Cancel showed none.
        Assert.Equal({"入力エラー", "True"}, {String.Join(" ", Captions), CStr(Check.Cancel)})
        ' Loading again without a fresh instance still yields 12 and True, so Cancel wrote neither
        ' the row count 30 nor the cleared print flag.
        Settings.LoadFromBinaryFile()
        Assert.Equal({12, True}, {Settings.Instance.RowCount, Settings.Instance.PrintOnlyMenu})

        ' A renamed folder whose spare name (old name and 1) is taken goes past it.
        Setup(form, Sub(dlg) dlg.dgvFolder.Rows.Add("A1", "", 0, False))
        ' The second Setup finds the row named A and renames it to C, while A1 stays as it is.
        Setup(form, Sub(dlg) dlg.dgvFolder.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("FolderNameColumn").Value) = "A").Cells("FolderNameColumn").Value = "C")
        Assert.Equal({"A1", "B", "C"}, form.cbFolder.Items.Cast(Of String).OrderBy(Function(s) s))
        form.Close()
    End Sub

    <Fact>
    Sub ToolbarAndSwappedColumnOrderFollowOk()
        Dim form As frmMain = StartMainForm()
        Dim dgv As DataGridViewMain = Practice(form)
        ' Order names the columns shown at the three display positions starting at MenuColumn1's
        ' index, so a swap shows up as reversed names.
        Dim Order = Function() String.Join(" ", Enumerable.Range(dgv.Columns("MenuColumn1").Index, 3).Select(Function(i) dgv.GetColumnFromDisplayIndex(i).Name))
        TypeSet(dgv, 0, "100", "4", "1", "30")
        Setup(form, Sub(dlg)
                        dlg.chkViewToolBar.Checked = False
                        dlg.chkDisplayViewFlag.Checked = True
                    End Sub)
        Assert.False(form.tsMenu.Visible)
        ' With chkDisplayViewFlag checked, the three menu columns appear in reverse, while the
        ' total stays at 100 × 4 = 400.
        Assert.Equal("MenuColumn3 MenuColumn2 MenuColumn1", Order())
        Assert.Equal("400", form.txtTotal.Text)

        Setup(form, Sub(dlg)
                        dlg.chkViewToolBar.Checked = True
                        dlg.chkDisplayViewFlag.Checked = False
                    End Sub)
        Assert.True(form.tsMenu.Visible)
        Assert.Equal("MenuColumn1 MenuColumn2 MenuColumn3", Order())
        dgv.ChangeFlag = False
        form.Close()
    End Sub

    <Fact>
    Sub NewSavePathTakesEveryFolderAndItsFiles()
        Dim form As frmMain = StartMainForm()
        Setup(form, Sub(dlg)
                        dlg.dgvFolder.Rows.Add("ClubA", "", 0, True)
                        dlg.dgvFolder.Rows.Add("Kids", "", 0, False)
                    End Sub)
        TypeSet(Practice(form), 0, "100", "4", "1", "30")
        Practice(form).ChangeColumnWidthFlag = False
        form.tsmiSave.PerformClick()
        Dim OldPath As String = Settings.Instance.SavePath
        ' The new path ends in a backslash because the stored SavePath is compared to it
        ' unchanged.
        Dim NewPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "NewData") & "\"
        IO.Directory.CreateDirectory(NewPath)

        Dim Captions As New List(Of String)
        Setup(form, Sub(dlg)
                        dlg.txtSavePath.Text = NewPath
                        Answer(DialogResult.Yes, Captions)
                    End Sub)
        ' Exactly one confirmation box was shown and answered Yes; after it the old path is gone
        ' and ClubA holds the one saved file.
        Assert.Equal({"移動確認"}, Captions)
        Assert.False(IO.Directory.Exists(OldPath))
        Assert.Equal(NewPath, Settings.Instance.SavePath)
        Assert.Equal(1, IO.Directory.GetFiles(NewPath & "ClubA").Length)
        Assert.True(IO.Directory.Exists(NewPath & "Kids"))
        Assert.Equal({"ClubA", "Kids"}, form.cbFolder.Items.Cast(Of String).OrderBy(Function(s) s))
        form.cbFolder.Text = "ClubA"
        SelectDay(form, Now.Day)
        ' Selecting today in ClubA lists the file that moved with it, so the file list reads from
        ' the new path.
        Assert.Equal(1, form.lbFile.Items.Count)

        ' A path typed without the last "\" gets it; a file left in the old folder keeps that folder.
        IO.File.WriteAllText(NewPath & "readme.txt", "")
        Dim Other As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Other")
        IO.Directory.CreateDirectory(Other)
        Setup(form, Sub(dlg)
                        dlg.txtSavePath.Text = Other
                        Answer(DialogResult.Yes, Captions)
                    End Sub)
        ' Other was typed without a trailing backslash and SavePath gains one; readme.txt stays
        ' under NewPath, and ClubA's file arrives under Other.
        Assert.Equal({Other & "\", "True", "1"}, {Settings.Instance.SavePath, CStr(IO.File.Exists(NewPath & "readme.txt")), CStr(IO.Directory.GetFiles(Other & "\ClubA").Length)})
        ' No changes the path and moves nothing.
        Setup(form, Sub(dlg)
                        dlg.txtSavePath.Text = NewPath
                        Answer(DialogResult.No, Captions)
                    End Sub)
        ' Answering No still stores NewPath, while ClubA's file stays under Other and no ClubA
        ' folder is made under NewPath.
        Assert.Equal({NewPath, "1", "False"}, {Settings.Instance.SavePath, CStr(IO.Directory.GetFiles(Other & "\ClubA").Length), CStr(IO.Directory.Exists(NewPath & "ClubA"))})
        form.Close()
    End Sub

    <Fact>
    Sub ViewMenuIsKeptPerPractice()
        Dim form As frmMain = StartMainForm()
        Dim dgv As DataGridViewMain = Practice(form)
        ' Shown reads three column flags from the first practice's grid and four panel flags from
        ' the form, joined as True/False words.
        Dim Shown = Function() String.Join(" ", New Boolean() {dgv.Columns("TimeColumn4").Visible, dgv.Columns("SetTimeColumn1").Visible, dgv.Columns("PaceColumn").Visible, form.pnlMember.Visible, form.pnlSTK.Visible, form.pnlSKP.Visible, form.pnlEGY.Visible})
        Dim Before As String = Shown()
        For Each Item As ToolStripMenuItem In {form.tsmiViewSecond, form.tsmiViewSetTime, form.tsmiViewPace, form.tsmiViewMember, form.tsmiViewSTK, form.tsmiViewSKP, form.tsmiViewEGY}
            Item.PerformClick()
        Next
        Dim After As String = Shown()
        ' Each of the seven menu items flips exactly the one flag at its position.
        Assert.Equal(Before.Split(" "c).Select(Function(s) CStr(Not CBool(s))), After.Split(" "c))

        ' Another practice starts with the settings' view; back on the first, its own view returns.
        form.tsmiNew.PerformClick()
        ' Skip(3) drops the column flags, which still read the first practice's grid rather than
        ' the new tab's.
        Assert.Equal(Before.Split(" "c).Skip(3), Shown().Split(" "c).Skip(3))
        form.tcView.SelectedIndex = 0
        Assert.Equal(After, Shown())
        ' The memo panel shows on its own.
        form.tsmiViewMember.PerformClick()
        form.tsmiViewMemo.PerformClick()
        ' The memo view reuses pnlMember and puts the memo text in lblMember.
        Assert.True(form.pnlMember.Visible)
        Assert.Equal(Settings.Instance.MemoText, form.lblMember.Text)
        form.Close()
    End Sub

End Class
