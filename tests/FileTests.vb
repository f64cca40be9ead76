''' <summary>
''' Drives the main form through saving, listing, opening, moving, deleting, importing and
''' auto-input, and checks what each leaves on disk under Settings.Instance.SavePath and in the
''' form. Each prompt is answered ahead with Answer, and the captions it records show which dialogs
''' came up and in what order. Protected handlers such as OnOpening and OnMouseDoubleClick are
''' called by reflection to act like a real menu opening or double-click. Saved file names are
''' checked against the list entries: date, No., start and end times.
''' </summary>
Public Class FileTests

    ''' <summary> The practice files of a folder, by name. </summary>
    Private Shared Function Files(ByVal Folder As String) As String()
        ' Only the names are kept, so assertions don't depend on SavePath; SavePath is joined to
        ' the folder with no separator, so it must end with one, as the "B\" paths below assume.
        Return IO.Directory.GetFiles(Settings.Instance.SavePath & Folder).Select(Function(f) IO.Path.GetFileName(f)).ToArray()
    End Function

    <Fact>
    Sub SaveListsOpensMovesAndDeletesFiles()
        Dim form As frmMain = StartMainForm()
        Dim Captions As New List(Of String)
        form.txtStartTime1.Text = "17"
        form.txtStartTime2.Text = "38"
        TypeSet(Practice(form), 0, "100", "4", "1", "30")
        Answer(DialogResult.OK, Captions)
        form.tsmiSave.PerformClick()
        ' Before Setup adds any folder, the save raises only the one dialog captioned 保存エラー.
        Assert.Equal({"保存エラー"}, Captions)

        ' Of the two folder rows, only A is flagged True, and A is the folder the next save writes
        ' into.
        Setup(form, Sub(dlg)
                        dlg.dgvFolder.Rows.Add("A", "", 0, True)
                        dlg.dgvFolder.Rows.Add("B", "", 0, False)
                    End Sub)
        Practice(form).ChangeColumnWidthFlag = False
        form.tsmiSave.PerformClick()
        Dim Day As String = Now.ToString("yyyyMMdd")
        ' Name is the date, No. 01, start 1738 and end 1744; the end is 17:38 plus 4 reps of 1:30,
        ' which is 6 minutes.
        Assert.Equal({Day & "0117381744.dat"}, Files("A"))
        SelectDay(form, Now.Day)
        ' After a save, that day's calendar cell is colored Aquamarine.
        Assert.Equal(Drawing.Color.Aquamarine, form.dgvCalendar.CurrentCell.Style.BackColor)
        Assert.Equal({"No.01 17:38-17:44"}, form.lbFile.Items.Cast(Of String))

        ' The same date and No. again asks before overwriting; Cancel keeps the file.
        form.tsmiNew.PerformClick()
        TypeSet(Practice(form), 0, "50", "2", "1", "0")
        Answer(DialogResult.Cancel, Captions)
        form.tsmiSave.PerformClick()
        ' The Cancel answer goes to the second dialog, captioned 上書確認, and the file on disk is
        ' left as it was.
        Assert.Equal({"保存エラー", "上書確認"}, Captions)
        Assert.Equal({Day & "0117381744.dat"}, Files("A"))

        ' The list entry opens in a new tab, since this one has changes; an edit there undoes back
        ' to the file as opened.
        form.lbFile.SelectedIndex = 0
        form.cmsiFileOpen.PerformClick()
        ' The tab is titled with the file's date and its No., not a new-practice name.
        Assert.Equal(Now.ToString("yyyy/MM/dd") & "-01", form.tcView.SelectedTab.Text)
        Assert.Equal("100 4 1 30", SetOf(Practice(form), 0))
        TypeIn(Practice(form), 1, "MenuColumn1", "50")
        form.tsmiUndo.PerformClick()
        ' Undo clears the typed 50 and keeps row 0, so the opened file is the undo baseline.
        Assert.Equal({"100 4 1 30", ""}, {SetOf(Practice(form), 0), Shown(Practice(form), 1, "MenuColumn1")})
        For Each Page As TabPage In form.tcView.TabPages
            If Page IsNot form.tpNew Then DirectCast(Page.Controls(0), DataGridViewMain).ChangeFlag = False
        Next

        ' 移動 to B, then 削除 there.
        GetType(ToolStripDropDown).GetMethod("OnOpening", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.cmsFile, New Object() {New ComponentModel.CancelEventArgs()})
        Answer(DialogResult.OK, Captions)
        form.cmsiFileMove.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "B").PerformClick()
        Assert.Empty(Files("A"))
        Assert.Equal({Day & "0117381744.dat"}, Files("B"))
        form.cbFolder.Text = "B"
        SelectDay(form, Now.Day)
        form.lbFile.SelectedIndex = 0
        Answer(DialogResult.OK, Captions)
        form.cmsiFileDelete.PerformClick()
        Assert.Empty(Files("B"))
        Assert.Empty(form.lbFile.Items)
        Assert.Equal({"保存エラー", "上書確認", "ファイル移動", "削除確認"}, Captions)

        ' A resave with new times whose write fails keeps the file saved before; the next one
        ' replaces it.
        form.tsmiSave.PerformClick()
        form.txtStartTime2.Text = "40"
        TypeIn(Practice(form), 0, "MenuColumn1", "100")
        ' A directory at the target path makes the write fail: new times 17:40 plus 6 minutes give
        ' 17401746.
        IO.Directory.CreateDirectory(Settings.Instance.SavePath & "B\" & Day & "0117401746.dat")
        Answer(DialogResult.OK, Captions)
        form.tsmiSave.PerformClick()
        ' The failed write leaves only the 17:38 file in B.
        Assert.Equal({"エラー", Day & "0117381744.dat"}, {Captions.Last(), String.Join(" ", Files("B"))})
        IO.Directory.Delete(Settings.Instance.SavePath & "B\" & Day & "0117401746.dat")
        form.tsmiSave.PerformClick()
        Assert.Equal({Day & "0117401746.dat"}, Files("B"))
        form.Close()
    End Sub

    <Fact>
    Sub DoubleClickOnADayOpensAllItsFiles()
        Dim form As frmMain = StartMainForm()
        Setup(form, Sub(dlg) dlg.dgvFolder.Rows.Add("A", "", 0, True))
        ' Reps take the No. value, so the two saved files can be told apart once opened.
        For Each Number As Integer In {1, 3}
            form.tsmiNew.PerformClick()
            form.udNumber.Value = Number
            TypeSet(Practice(form), 0, "100", CStr(Number), "1", "30")
            Practice(form).ChangeColumnWidthFlag = False
            form.tsmiSave.PerformClick()
        Next
        form.tsmiNew.PerformClick()
        Dim Count As Integer = form.tcView.TabCount
        Dim DoubleClick = Sub(Cell As DataGridViewCell)
                              form.dgvCalendar.CurrentCell = Cell
                              GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.dgvCalendar, New Object() {New DataGridViewCellEventArgs(Cell.ColumnIndex, Cell.RowIndex)})
                          End Sub

        ' A blank cell opens nothing.
        DoubleClick(form.dgvCalendar.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).First(Function(c) c.Value Is Nothing))
        Assert.Equal(Count, form.tcView.TabCount)
        ' The day's two files: the first into the unchanged new practice, the second into a new tab.
        SelectDay(form, Now.Day)
        DoubleClick(form.dgvCalendar.CurrentCell)
        Dim Prefix As String = Now.ToString("yyyy/MM/dd")
        ' The first file fills the unchanged practice at index Count - 2; the second gets a new
        ' tab, leaving the last tab after both.
        Assert.Equal({Prefix & "-01", Prefix & "-03", "新規作成"}, form.tcView.TabPages.Cast(Of TabPage).Skip(Count - 2).Select(Function(t) t.Text))
        Assert.Equal({"100 1 1 30", "100 3 1 30"}, {SetOf(form.tcView.TabPages(Count - 2).Controls(0), 0), SetOf(Practice(form), 0)})
        ' An edit on the second undoes back to the file as opened, and so on a file opened with a
        ' double-click on its list entry.
        Dim EditAndUndo = Function()
                              TypeIn(Practice(form), 1, "MenuColumn1", "50")
                              form.tsmiUndo.PerformClick()
                              ' Clearing the flag keeps the next open from treating this tab as
                              ' changed.
                              Practice(form).ChangeFlag = False
                              Return SetOf(Practice(form), 0) & Shown(Practice(form), 1, "MenuColumn1")
                          End Function
        Assert.Equal("100 3 1 30", EditAndUndo())
        Dim Entry As Drawing.Rectangle = form.lbFile.GetItemRectangle(0)
        form.lbFile.SelectedIndex = 0
        ' The point lies 2 pixels inside entry 0's rectangle, so the double-click lands on that
        ' entry.
        GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.lbFile, New Object() {New MouseEventArgs(MouseButtons.Left, 2, Entry.X + 2, Entry.Y + 2, 0)})
        Assert.Equal({Prefix & "-01", "100 1 1 30"}, {form.tcView.SelectedTab.Text, EditAndUndo()})
        form.Close()
    End Sub

    <Fact>
    Sub ImportedVer200DataListsAndOpens()
        Dim form As frmMain = StartMainForm()
        Setup(form, Sub(dlg) dlg.dgvFolder.Rows.Add("A", "", 0, True))
        ' A Ver.2.00 file in the folder the import dialog starts in: date, No., start, -, set
        ' interval, -, rows + 1, the rows (a set, a block of two rows x3, a set on the last row),
        ' then three memo blocks of a length and its lines.
        Dim Row = Function(Distance As String, Reps As String, Minutes As String, Seconds As String, Block As String, Count As String, STK As String)
                      ' Twenty-six tab-separated fields; only the indexes set below carry values,
                      ' and If(f, "") turns the rest into empty fields.
                      Dim Fields(25) As String
                      Fields(7) = Distance : Fields(9) = Reps : Fields(11) = Minutes : Fields(13) = Seconds : Fields(14) = Block : Fields(16) = Count : Fields(22) = STK
                      Return String.Join(vbTab, Fields.Select(Function(f) If(f, "")))
                  End Function
        ' The "5" is the row count plus one for 4 rows; the rows give a total of 400 + (100 + 50)
        ' × 3 + 200 = 1050.
        Dim Lines As String() = {Now.ToString("yyyy") & vbTab & Now.ToString("MM") & vbTab & "03", "1", "06" & vbTab & "30", "0", "00" & vbTab & "20", "0", "5",
                                 Row("100", "4", "1", "30", "", "", "FR"), Row("50", "2", "1", "0", "]", "3", "BA"), Row("25", "2", "0", "30", "]", "", "BA"), Row("200", "1", "3", "0", "", "", "FR"),
                                 "3", "朝練習", "4", "調子良好", "0", ""}
        Dim Home As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        ' Written in Shift-JIS; notadate.dat beside it has a name that is not a date.
        IO.File.WriteAllText(IO.Path.Combine(Home, Now.ToString("yyyyMM") & "0301.dat"), String.Join(vbCrLf, Lines), Text.Encoding.GetEncoding("Shift-JIS"))
        IO.File.WriteAllText(IO.Path.Combine(Home, "notadate.dat"), "")
        Dim Captions As New List(Of String)
        Answer(DialogResult.OK, Captions)
        Answer(DialogResult.OK, Captions)
        Answer(DialogResult.OK, Captions)
        form.tsmiImport.PerformClick()
        ' Three dialogs answered OK are expected, the last captioned インポート完了.
        Assert.Equal(3, Captions.Count)
        Assert.Equal("インポート完了", Captions(2))
        ' Imported again, the file already there is kept and the import still ends.
        For i As Integer = 1 To 3
            Answer(DialogResult.OK, Captions)
        Next
        form.tsmiImport.PerformClick()
        Assert.Equal("インポート完了", Captions.Last())

        SelectDay(form, 3)
        ' The entry has a start time and no end time.
        Assert.Equal({"No.01 06:30-"}, form.lbFile.Items.Cast(Of String))
        form.lbFile.SelectedIndex = 0
        form.cmsiFileOpen.PerformClick()
        Assert.Equal(Now.ToString("yyyy/MM/") & "03-01", form.tcView.SelectedTab.Text)
        Assert.Equal({"06", "30", "00", "20"}, {form.txtStartTime1.Text, form.txtStartTime2.Text, form.txtSetRest1.Text, form.txtSetRest2.Text})
        Dim dgv As DataGridViewMain = Practice(form)
        Assert.Equal({"100 4 1 30", "1050"}, {SetOf(dgv, 0), form.txtTotal.Text})
        ' Row 1 starts at 06:30 plus 4 × 1:30 plus the 0:20 set interval, which is 06:36:20; row
        ' 4, one past the last set, shows END.
        Assert.Equal({"06:36:20", "END"}, {StartOf(dgv, 1), Shown(dgv, 4, "InfomationColumn")})
        ' Totals per stroke: FR is 400 + 200 = 600, and BA is the 450 of the block.
        Assert.Equal({"FR 600", "BA 450"}, dgvSTK.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & " " & r.Cells(1).Value))
        Assert.Contains("調子良好", form.txtMemo.Text)
        form.Close()
    End Sub

    <Fact>
    Sub AutoInputDataFillsNewPractices()
        Dim form As frmMain = StartMainForm()
        TypeSet(Practice(form), 0, "100", "4", "1", "30")
        Answer(DialogResult.OK)
        form.tsmiAutoInputSave.PerformClick()
        Assert.Equal("自動入力データ", form.tcView.SelectedTab.Text)
        form.tsmiNew.PerformClick()
        ' The next new practice, named 新規練習2, starts filled from the saved auto-input data yet
        ' unchanged.
        Assert.Equal({"新規練習2", "100 4 1 30"}, {form.tcView.SelectedTab.Text, SetOf(Practice(form), 0)})
        Assert.False(Practice(form).ChangeFlag)
        Answer(DialogResult.OK)
        form.tsmiAutoInputDelete.PerformClick()
        form.tsmiNew.PerformClick()
        ' After the delete, a new practice has empty set cells, shown as three spaces.
        Assert.Equal("   ", SetOf(Practice(form), 0))
        form.Close()
    End Sub

End Class
