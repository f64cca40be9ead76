' Ties the information panel, the month calendar and the saved-file list to the practice grid on
' the selected tab. Each edit handler copies its control's value into that tab's DataGridViewMain
' and sets its ChangeFlag, skipping when no tab is selected or when tpNew is selected. Changing
' lblMonth's text rebuilds the calendar grid. Changing the current calendar cell lists the .dat
' files whose names start with that day's date, and double-clicking opens them through
' ReadProccess. Splitter moves write panel sizes into Settings and save them at once; SetView,
' SetViewText and SetdgvCalendar build the panels and columns that these handlers rely on.
Imports System.Drawing.Drawing2D
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 日付変更定義
    ''' </summary>
    Private Sub dtpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDate.ValueChanged
        ' Returns early when no tab is selected or tpNew is selected; any other tab is assumed to
        ' hold a DataGridViewMain as its first control.
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        ' The date is kept as three zero-padded strings, so a 7th day of month 3 becomes Date2
        ' "03" and Date3 "07"; SetInfomation reads them back with Convert.ToInt16.
        dgv.Date1 = dtpDate.Value.Year.ToString("0000")
        dgv.Date2 = dtpDate.Value.Month.ToString("00")
        dgv.Date3 = dtpDate.Value.Day.ToString("00")
        ' ChangeFlag marks the tab's grid as edited; the double-click handlers use it to decide
        ' whether the current new-practice tab can be reused.
        dgv.ChangeFlag = True
    End Sub

    Private Sub udNumber_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles udNumber.Enter
        ' Selects the whole displayed number on entry, so typing replaces it instead of adding
        ' digits to it.
        udNumber.Select(0, udNumber.Value.ToString().Length)
    End Sub

    Private Sub udNumber_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udNumber.ValueChanged
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        dgv.Number = CInt(udNumber.Value)
        dgv.ChangeFlag = True
    End Sub

    Private Sub txtStartTime1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartTime1.TextChanged
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        Dim Time As String = txtStartTime1.Text
        ' Text accepted by IsInteger is zero-padded to two digits, so "9" is stored as "09"; any
        ' other text, including an empty box, is stored exactly as typed.
        If IsInteger(Time) Then Time = CInt(txtStartTime1.Text).ToString("00")
        dgv.StartTime1 = Time
        dgv.ChangeFlag = True
    End Sub

    Private Sub txtStartTime2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartTime2.TextChanged
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        Dim Time As String = txtStartTime2.Text
        If IsInteger(Time) Then Time = CInt(txtStartTime2.Text).ToString("00")
        dgv.StartTime2 = Time
        dgv.ChangeFlag = True
    End Sub

    Private Sub txtEndTime1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndTime1.TextChanged
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        Dim Time As String = txtEndTime1.Text
        If IsInteger(Time) Then Time = CInt(txtEndTime1.Text).ToString("00")
        dgv.EndTime1 = Time
        dgv.ChangeFlag = True
    End Sub

    Private Sub txtEndTime2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndTime2.TextChanged
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        Dim Time As String = txtEndTime2.Text
        If IsInteger(Time) Then Time = CInt(txtEndTime2.Text).ToString("00")
        dgv.EndTime2 = Time
        dgv.ChangeFlag = True
    End Sub

    Private Sub txtSetRest1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSetRest1.TextChanged
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        Dim Rest As String = txtSetRest1.Text
        ' Same padding rule as the time boxes: "5" becomes "05", while non-numeric text passes
        ' through unchanged.
        If IsInteger(Rest) Then Rest = CInt(txtSetRest1.Text).ToString("00")
        dgv.SetRest1 = Rest
        dgv.ChangeFlag = True
    End Sub

    Private Sub txtSetRest2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSetRest2.TextChanged
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        Dim Rest As String = txtSetRest2.Text
        If IsInteger(Rest) Then Rest = CInt(txtSetRest2.Text).ToString("00")
        dgv.SetRest2 = Rest
        dgv.ChangeFlag = True
    End Sub

    Private Sub txtMultiSetRest1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMultiSetRest1.TextChanged
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        Dim Rest As String = txtMultiSetRest1.Text
        If IsInteger(Rest) Then Rest = CInt(txtMultiSetRest1.Text).ToString("00")
        dgv.MultiSetRest1 = Rest
        dgv.ChangeFlag = True
    End Sub

    Private Sub txtMultiSetRest2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMultiSetRest2.TextChanged
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        Dim Rest As String = txtMultiSetRest2.Text
        If IsInteger(Rest) Then Rest = CInt(txtMultiSetRest2.Text).ToString("00")
        dgv.MultiSetRest2 = Rest
        dgv.ChangeFlag = True
    End Sub

    Private Sub txtTotal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotal.TextChanged
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        ' Total is copied without padding or any numeric check.
        dgv.Total = txtTotal.Text
        dgv.ChangeFlag = True
    End Sub

    Private Sub cbFolder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFolder.SelectedIndexChanged
        If cbFolder.SelectedIndex = -1 Then Exit Sub
        CheckFile()
        ' Setting CurrentCell to Nothing and then back to the same cell makes
        ' dgvCalendar_CurrentCellChanged run again, which rebuilds lbFile from the newly chosen
        ' folder even though the day has not changed.
        Dim Ce As DataGridViewCell = dgvCalendar.CurrentCell
        dgvCalendar.CurrentCell = Nothing
        dgvCalendar.CurrentCell = Ce
    End Sub

    Private Sub lblMonth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMonth.TextChanged
        ' Six rows are always enough: the latest a 31-day month can start is Saturday (col 6),
        ' which puts day 31 at position 36, i.e. row 5, col 1.
        dgvCalendar.Rows.Clear()
        dgvCalendar.Rows.Add(6)

        ' Relies on the label keeping the "yyyy年MM月" form that the month buttons write; appending
        ' "1日" gives the first day of that month.
        Dim dt As DateTime = DateTime.Parse(lblMonth.Text & "1日")
        Dim row As Int32 = 0
        ' Weekday with Sunday first returns 1 to 7, so subtracting 1 gives the column index used
        ' by SetdgvCalendar: a month starting on Wednesday begins at col 3.
        Dim col As Int32 = Weekday(dt, Microsoft.VisualBasic.FirstDayOfWeek.Sunday) - 1
        Dim holiday As Boolean = False

        For Day As Int32 = 1 To System.DateTime.DaysInMonth(dt.Year, dt.Month)
            ' Clearing the cell's own ForeColor lets it fall back to the column default (red
            ' Sunday, blue Saturday), so colors from the previously shown month do not linger.
            dgvCalendar.Rows(row).Cells(col).Style.ForeColor = Nothing

            Dim IsHoliday As Boolean = IsHolidayDate(dt)
            If IsHoliday Then
                ' A holiday that lands on Sunday sets holiday, so the next day that is not itself
                ' a holiday is drawn in red as well.
                If Weekday(dt, Microsoft.VisualBasic.FirstDayOfWeek.Sunday) = vbSunday Then holiday = True

                dgvCalendar.Rows(row).Cells(col).Style.ForeColor = Color.Red
            End If
            ' Only the first non-holiday day after a Sunday holiday gets this red; the flag is
            ' cleared right after, so later days are not affected.
            If Not IsHoliday And holiday Then
                dgvCalendar.Rows(row).Cells(col).Style.ForeColor = Color.Red
                holiday = False
            End If
            ' Works out the previous day's cell, wrapping from col 0 back to col 6 of the row
            ' above.
            Dim SelectRow As Int32 = row
            Dim SelectCol As Int32 = col - 1
            If SelectCol = -1 Then
                SelectRow -= 1
                SelectCol = 6
            End If
            ' When today is a holiday and yesterday's cell is not red yet, yesterday is also
            ' colored red if the day two days back is a holiday. dt has not been advanced yet, so
            ' AddDays(-2) really is two days back. The check is skipped when yesterday sits in the
            ' Sunday column or in row 0.
            If IsHoliday AndAlso SelectCol <> 0 AndAlso SelectRow > 0 AndAlso dgvCalendar.Rows(SelectRow).Cells(SelectCol).Style.ForeColor <> Color.Red Then
                Dim SelectDt As Date = dt.AddDays(-2)
                IsHoliday = IsHolidayDate(SelectDt)
                If IsHoliday Then dgvCalendar.Rows(SelectRow).Cells(SelectCol).Style.ForeColor = Color.Red
            End If
            dt = dt.AddDays(1)

            ' dt was already moved to the next day above, but the cell gets the loop counter, so
            ' the value shown is still the current day.
            dgvCalendar.Rows(row).Cells(col).Value = Day

            ' After col 6 (Saturday) the column wraps to 0 and filling moves on to the next row.
            col = (col + 1) Mod 7
            If col = 0 Then row += 1
        Next
        ' CheckFile is called only after every day cell has its number and color.
        CheckFile()
    End Sub

    Private Sub btnMonthPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMonthPrev.Click
        Dim dt As DateTime = DateTime.Parse(lblMonth.Text & "1日")
        ' Writing lblMonth.Text raises lblMonth_TextChanged, which redraws the calendar for the
        ' new month.
        lblMonth.Text = dt.AddMonths(-1).ToString("yyyy年MM月")
    End Sub

    Private Sub btnMonthNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMonthNext.Click
        Dim dt As DateTime = DateTime.Parse(lblMonth.Text & "1日")
        lblMonth.Text = dt.AddMonths(1).ToString("yyyy年MM月")
    End Sub

    Private Sub dgvCalendar_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCalendar.CurrentCellChanged
        ' The list is cleared first, so an empty cell (a blank spot before the 1st or after the
        ' last day) leaves it empty.
        lbFile.Items.Clear()

        If dgvCalendar.CurrentCell Is Nothing OrElse dgvCalendar.CurrentCell.Value Is Nothing Then Exit Sub
        ' The label "yyyy年MM月" becomes "yyyyMM"; adding the day as two digits gives the
        ' eight-character prefix that file names in the folder start with.
        Dim DateText As String = lblMonth.Text.Replace("年", "").Replace("月", "")

        Dim Day As Int16 = Convert.ToInt16(dgvCalendar.CurrentCell.Value)
        DateText &= Day.ToString("00")
        ' Settings.Instance.SavePath is expected to end in a backslash, because the folder name is
        ' appended to it directly.
        Dim S() As String = Directory.GetFiles(Settings.Instance.SavePath & cbFolder.Text, DateText & "*.dat", SearchOption.TopDirectoryOnly)
        ' Windows lists the names in order, as the list shows them; other file systems may not.
        Array.Sort(S)

        For Each Text As String In S
            Dim FileName As String = Path.GetFileNameWithoutExtension(Text)
            ' A ten-character name is the eight-character date plus two more characters; for these
            ' the number comes from the file's second line and the start time from its
            ' tab-separated third line, so the entry ends with "-" and shows no end time.
            If FileName.Length = 10 Then
                Dim SplData() As String = File.ReadAllLines(Text)
                lbFile.Items.Add("No." & Convert.ToInt16(SplData(1)).ToString("00") & " " & SplData(2).Replace(vbTab, ":") & "-")
            Else
                ' Longer names carry everything in the name itself: characters 8-9 are the number,
                ' 10-13 the start time and 14-17 the end time, so a name whose characters 8-17 are
                ' "0309301130" is listed as "No.03 09:30-11:30".
                lbFile.Items.Add("No." & FileName.Substring(8, 2) & " " & FileName.Substring(10, 2) & ":" & FileName.Substring(12, 2) & "-" & FileName.Substring(14, 2) & ":" & FileName.Substring(16, 2))
            End If
        Next
    End Sub

    Private Sub dgvCalendar_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCalendar.CellContentDoubleClick
        For Counter As Int32 = 0 To lbFile.Items.Count - 1
            ' Every file listed for the day is opened in turn. A new tab is opened for each one,
            ' unless the selected tab is a new-practice tab that has not been edited, in which
            ' case that tab is reused.
            If Not (tcView.SelectedTab.Text.Contains("新規練習") And Not DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain).ChangeFlag) Then SetNewTabPage()

            Dim FileName As String = lblMonth.Text.Replace("年", "").Replace("月", "") & Convert.ToInt16(dgvCalendar.CurrentCell.Value).ToString("00")
            ' The suffix returned by GetFileNameFromlbFileText for the list entry is appended to
            ' the date prefix to rebuild the file's name.
            FileName &= GetFileNameFromlbFileText(CStr(lbFile.Items(Counter)))
            ReadProccess(Settings.Instance.SavePath & cbFolder.Text & "\" & FileName)
            ' Resetting the undo contents after loading keeps the load itself from counting as an
            ' undoable edit.
            DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain).ResetUndoContents()
        Next
    End Sub

#Region " CalendarListView "

    Private Sub lbFile_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbFile.MouseDoubleClick
        Dim i As Integer = lbFile.IndexFromPoint(e.X, e.Y)
        ' IndexFromPoint returns -1 when the click lands below the last item, so nothing is
        ' opened.
        If i = -1 Then Exit Sub

        ' Same tab rule as the calendar double-click: an unedited new-practice tab is reused,
        ' otherwise SetNewTabPage opens a fresh one.
        If Not (tcView.SelectedTab.Text.Contains("新規練習") And Not DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain).ChangeFlag) Then SetNewTabPage()

        Dim FileName As String = lblMonth.Text.Replace("年", "").Replace("月", "")
        Dim Day As Int16 = Convert.ToInt16(dgvCalendar.CurrentCell.Value)
        FileName &= Day.ToString("00")
        ' lbFile.Text is the text of the selected item, which the double-click has just selected.
        FileName &= GetFileNameFromlbFileText(lbFile.Text)
        ReadProccess(Settings.Instance.SavePath & cbFolder.Text & "\" & FileName)
        DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain).ResetUndoContents()
    End Sub

    Private Sub lbFile_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lbFile.DrawItem
        ' Owner-draw can be asked to draw with index -1 while the list is empty; there is then no
        ' text to draw.
        If e.Index = -1 Then Exit Sub
        e.DrawBackground()

        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Near
        ' Text is left-aligned and centered vertically within the item's bounds.
        sf.LineAlignment = StringAlignment.Center

        Dim r As New RectangleF(e.Bounds.X, e.Bounds.Y, _
            e.Bounds.Width, e.Bounds.Height)

        e.Graphics.DrawString(CStr(lbFile.Items(e.Index)), e.Font, _
            Brushes.Black, r, sf)
        e.DrawFocusRectangle()
    End Sub

#End Region

#Region " SplitterContainer "

    Private Sub scView2_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles scView2.SplitterMoved
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab.Controls.Count = 0 Then Exit Sub
        ' Stores the height of the lower pane (client height minus splitter distance) rather than
        ' the distance itself: a 600-pixel client with the splitter at 450 saves 150, so the lower
        ' pane keeps its size when the window is resized.
        Settings.Instance.SplitterDistance2 = scView2.ClientSize.Height - scView2.SplitterDistance
        Settings.SaveToBinaryFile()
    End Sub

    ''' <summary>
    ''' Has no Handles clause because dgvMember is created at run time; SetView attaches it with
    ''' AddHandler.
    ''' </summary>
    Private Sub dgvMember_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        ' UpdateFlag gates the write-back, so member edits reach the tab's grid only while it is
        ' set.
        If Not UpdateFlag Then Exit Sub

        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        dgv.Member = GetMemberList()
        ' Both the member text and the grid's MemberCheck are copied, and the tab is marked as
        ' changed.
        dgv.MemberCheck = dgvMember.MemberCheck
        dgv.ChangeFlag = True
    End Sub

#End Region

    Private Sub txtMemo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemo.TextChanged
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab Is tpNew Then Exit Sub
        Dim dgv As DataGridViewMain = DirectCast(tcView.SelectedTab.Controls(0), DataGridViewMain)
        dgv.Memo = txtMemo.Text
        dgv.ChangeFlag = True
    End Sub

    ''' <summary>
    ''' Each splitter move saves the settings file immediately; SetViewText reads these widths back
    ''' at startup.
    ''' </summary>
    Private Sub spSTK_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles spSTK.SplitterMoved
        Settings.Instance.pnlSTKWidth = pnlSTK.Width
        Settings.SaveToBinaryFile()
    End Sub

    Private Sub spSKP_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles spSKP.SplitterMoved
        Settings.Instance.pnlSKPWidth = pnlSKP.Width
        Settings.SaveToBinaryFile()
    End Sub

    Private Sub spEGY_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles spEGY.SplitterMoved
        Settings.Instance.pnlEGYWidth = pnlEGY.Width
        Settings.SaveToBinaryFile()
    End Sub

    Private Sub DataCheck()
        ' An empty save path is replaced by a folder under the user's Personal folder. The
        ' trailing backslash matters, because folder and file names are appended to this path
        ' directly.
        If Settings.Instance.SavePath = "" Then
            Settings.Instance.SavePath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\MENU MASTER for SWIM Data\"
            Settings.SaveToBinaryFile()
        End If
        ' The folder is created if it is missing, so the Directory.GetFiles call in the calendar
        ' handler has a folder to search.
        If Not System.IO.Directory.Exists(Settings.Instance.SavePath) Then System.IO.Directory.CreateDirectory(Settings.Instance.SavePath)
    End Sub

    Private Sub SetView()
        pnlView2.AutoScroll = True
        ' SetViewText runs first, so the panels get their saved widths before the minimum sizes
        ' are applied.
        SetViewText()
        pnlMember.MinimumSize = New Size(300, 0)
        pnlSTK.MinimumSize = New Size(150, 0)
        pnlSKP.MinimumSize = New Size(150, 0)
        pnlEGY.MinimumSize = New Size(150, 0)

        ' The member grid is created here instead of in the designer, so its RowValidated handler
        ' has to be attached by hand, before it is placed in pnlMember.
        dgvMember = New DataGridViewMember()
        dgvMember.Name = "dgvMember"
        dgvMember.ContextMenuStrip = cmsMember
        AddHandler dgvMember.RowValidated, AddressOf dgvMember_RowValidated
        dgvMember.Parent = pnlMember
        txtMemo.Visible = False

        ' Each total grid is built with the matching caption text from Settings.
        dgvSTK = New DataGridViewTotal(Settings.Instance.STKText)
        dgvSTK.Name = "dgvSTK"
        dgvSTK.Parent = pnlSTK
        dgvSKP = New DataGridViewTotal(Settings.Instance.SKPText)
        dgvSKP.Name = "dgvSKP"
        dgvSKP.Parent = pnlSKP
        dgvEGY = New DataGridViewTotal(Settings.Instance.EGYText)
        dgvEGY.Name = "dgvEGY"
        dgvEGY.Parent = pnlEGY

        ' Each header panel is re-parented into its panel and docked to the top after that panel's
        ' grid has been added.
        pnlMember1.Parent = pnlMember
        pnlMember1.Dock = DockStyle.Top
        pnlMember1.Visible = True

        pnlSTK1.Parent = pnlSTK
        pnlSTK1.Dock = DockStyle.Top
        pnlSTK1.Visible = True

        pnlSKP1.Parent = pnlSKP
        pnlSKP1.Dock = DockStyle.Top
        pnlSKP1.Visible = True

        pnlEGY1.Parent = pnlEGY
        pnlEGY1.Dock = DockStyle.Top
        pnlEGY1.Visible = True
    End Sub

    Private Sub SetViewText()
        pnlSTK.Width = Settings.Instance.pnlSTKWidth
        pnlSKP.Width = Settings.Instance.pnlSKPWidth
        pnlEGY.Width = Settings.Instance.pnlEGYWidth

        ' Labels are set before the menu items, because the three total-view menu texts below are
        ' built from these label texts.
        lblSTK.Text = Settings.Instance.STKText & " トータル"
        lblSKP.Text = Settings.Instance.SKPText & " トータル"
        lblEGY.Text = Settings.Instance.EGYText & " トータル"
        tsMenu.Visible = Settings.Instance.ViewToolBar

        ' The "(&M)" style suffix gives each menu item its keyboard accelerator letter.
        tsmiViewMember.Text = Settings.Instance.MemberText & " 表示(&M)"
        tsmiViewMemo.Text = Settings.Instance.MemoText & " 表示(&N)"
        tsmiViewSTK.Text = lblSTK.Text & " 表示(&K)"
        tsmiViewSKP.Text = lblSKP.Text & " 表示(&P)"
        tsmiViewEGY.Text = lblEGY.Text & " 表示(&Y)"
    End Sub


#Region " set data "

    ''' <summary>
    ''' 新規練習タブ表示
    ''' </summary>
    Private Sub SetNewTabPage()
        ' Moves to tpNew, then deselects and reselects the same index so selection-change handlers
        ' run even when tpNew was already selected.
        tcView.SelectedIndex = tcView.TabPages.IndexOf(tpNew)

        Dim Index As Int32 = tcView.SelectedIndex
        tcView.SelectedIndex = -1
        tcView.SelectedIndex = Index
    End Sub

    ''' <summary>
    ''' コントロールに情報セット
    ''' </summary>
    ''' <param name="dgv">対象dgv</param>
    Private Sub SetInfomation(ByVal dgv As DataGridViewMain)
        ' Each assignment raises the matching changed handler above, which writes the value back
        ' to the selected tab's grid and sets its ChangeFlag, unless no tab or tpNew is selected.
        ' Date1 to Date3 must hold numbers that form a valid date.
        dtpDate.Value = New Date(Convert.ToInt16(dgv.Date1), Convert.ToInt16(dgv.Date2), Convert.ToInt16(dgv.Date3))
        udNumber.Value = dgv.Number
        txtStartTime1.Text = dgv.StartTime1
        txtStartTime2.Text = dgv.StartTime2
        txtEndTime1.Text = dgv.EndTime1
        txtEndTime2.Text = dgv.EndTime2
        txtSetRest1.Text = dgv.SetRest1
        txtSetRest2.Text = dgv.SetRest2
        txtMultiSetRest1.Text = dgv.MultiSetRest1
        txtMultiSetRest2.Text = dgv.MultiSetRest2
    End Sub

#Region " dgvMember "

    ''' <summary>
    ''' dgvMemberにデータをセット
    ''' </summary>
    ''' <param name="MemberList">メンバーリスト</param>
    Private Sub SetdgvMember(ByVal MemberList As String)
        ' The text holds rows separated by vbCr, each with tab-separated fields in the order
        ' member, check, and an optional point; an empty string leaves the grid with no rows.
        dgvMember.Rows.Clear()
        If MemberList = "" Then Exit Sub
        Dim gr() As String = MemberList.Split(vbCr)
        ' Rows are added one per line up front, then filled by index; the new-row placeholder has
        ' no matching line and is skipped.
        dgvMember.Rows.Add(gr.Length)
        For Each Row As DataGridViewRow In dgvMember.Rows
            If Row.IsNewRow Then Continue For
            Dim rr() As String = gr(Row.Index).Split(vbTab)
            ' Each line needs at least two fields; the point column is filled only when a third
            ' field is present.
            Row.Cells("CheckColumn").Value = rr(1)
            Row.Cells("MemberColumn").Value = rr(0)
            If rr.Length = 3 Then Row.Cells("PointColumn").Value = rr(2)
        Next
    End Sub

    ''' <summary>
    ''' dgvMemberからデータ取得
    ''' </summary>
    ''' <returns>メンバーリスト</returns>
    Private Function GetMemberList() As String
        ' Builds the same layout that SetdgvMember reads, from formatted cell values, so two rows
        ' give "A<tab>True<tab>3<cr>B<tab>False<tab>".
        Dim MemberList As String = ""
        For Each Row As DataGridViewRow In dgvMember.Rows
            If Row.IsNewRow Then Continue For
            MemberList &= Row.Cells("MemberColumn").FormattedValue.ToString & vbTab & Row.Cells("CheckColumn").FormattedValue.ToString() & vbTab & Row.Cells("PointColumn").FormattedValue.ToString & vbCr
        Next
        ' Rows.Count includes the new-row placeholder, so the trailing vbCr is cut only when at
        ' least one real row exists; an empty grid returns "".
        If dgvMember.Rows.Count > 1 Then MemberList = MemberList.Substring(0, MemberList.Length - 1)
        Return MemberList
    End Function

#End Region

    ''' <summary>
    ''' Columns are added Sunday first, so a column's index equals Weekday minus 1 as used in
    ''' lblMonth_TextChanged.
    ''' </summary>
    Private Sub SetdgvCalendar()
        dgvCalendar.Height = 150
        dgvCalendar.EnableHeadersVisualStyles = False
        Dim dgvc As New DataGridViewTextBoxColumn()
        dgvc.Name = "SundayColumn"
        dgvc.HeaderText = "日"
        dgvc.HeaderCell.Style.ForeColor = Color.Red
        ' This red (and the blue on Saturday below) is the column default that day cells return to
        ' when lblMonth_TextChanged clears their own ForeColor.
        dgvc.DefaultCellStyle.ForeColor = Color.Red
        dgvCalendar.Columns.Add(dgvc)
        dgvc = New DataGridViewTextBoxColumn()
        dgvc.Name = "MondayColumn"
        dgvc.HeaderText = "月"
        dgvCalendar.Columns.Add(dgvc)
        dgvc = New DataGridViewTextBoxColumn()
        dgvc.Name = "TuesdayColumn"
        dgvc.HeaderText = "火"
        dgvCalendar.Columns.Add(dgvc)
        dgvc = New DataGridViewTextBoxColumn()
        dgvc.Name = "WednesdayColumn"
        dgvc.HeaderText = "水"
        dgvCalendar.Columns.Add(dgvc)
        dgvc = New DataGridViewTextBoxColumn()
        dgvc.Name = "ThursdayColumn"
        dgvc.HeaderText = "木"
        dgvCalendar.Columns.Add(dgvc)
        dgvc = New DataGridViewTextBoxColumn()
        dgvc.Name = "FridayColumn"
        dgvc.HeaderText = "金"
        dgvCalendar.Columns.Add(dgvc)
        dgvc = New DataGridViewTextBoxColumn()
        dgvc.Name = "SaturdayColumn"
        dgvc.HeaderText = "土"
        dgvCalendar.Columns.Add(dgvc)
        dgvc.HeaderCell.Style.ForeColor = Color.Blue
        dgvc.DefaultCellStyle.ForeColor = Color.Blue
        ' Every column is read-only, not sortable and fixed in width, so day cells can only be
        ' selected, never edited or reordered.
        For Each dgvc2 As DataGridViewColumn In dgvCalendar.Columns
            dgvc2.SortMode = DataGridViewColumnSortMode.NotSortable
            dgvc2.ReadOnly = True
            dgvc2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvc2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvc2.Resizable = DataGridViewTriState.False
            dgvc2.FillWeight = 100
        Next
    End Sub

#End Region
End Class
