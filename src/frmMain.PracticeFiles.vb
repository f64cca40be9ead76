' Saves and loads practice session files for the form. WriteProccess turns the selected tab's
' grid, header fields, member list and memo into CRLF-separated lines in a .dat file named from
' the session date, number and times. ReadProccess reads that layout back, or an older
' tab-separated Shift-JIS layout, and SetDataGridView rebuilds the grid from an undo snapshot.
' SaveProccess checks the folder, asks before overwriting, calls WriteProccess and then deletes
' stale files with the same date-and-number prefix. CheckFile marks calendar days that have a
' file, and IsHolidayDate tests dates against the strHoliday entries. MainModule holds shared
' grids and helpers that convert between "yyyy/MM/dd-NN" tab captions and file names, plus a
' start-up settings check and opening help.
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Status-bar progress and text; WriteProccess and ReadProccess set the maximum to the grid's
    ''' row count, step once per row, then reset both.
    ''' </summary>
    Friend WithEvents tspbInfo As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsslInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblMonth As System.Windows.Forms.Label
    ''' <summary>
    ''' Seven-column calendar grid; CheckFile finds a day's cell by treating the cells as row-major
    ''' and testing each cell's Value against the day number.
    ''' </summary>
    Friend WithEvents dgvCalendar As DataGridViewCalendar
    Friend WithEvents lblMember As System.Windows.Forms.Label
    ''' <summary>
    ''' The memo is written as the tail of each file, after the member lines, and ReadProccess
    ''' rebuilds it from the remaining lines.
    ''' </summary>
    Friend WithEvents txtMemo As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Resets every calendar cell's colour, then highlights each day of the shown month for which
    ''' the selected folder holds a .dat file whose name starts with that year and month.
    ''' </summary>
    Private Sub CheckFile()
        For Each row As DataGridViewRow In Me.dgvCalendar.Rows
            For i As Integer = 0 To dgvCalendar.Columns.Count - 1
                row.Cells(i).Style.BackColor = Nothing
            Next
        Next

        ' When no folder is chosen or no month is shown, nothing is highlighted, but the colours
        ' were already cleared above.
        If cbFolder.SelectedIndex = -1 Or lblMonth.Text = "" Then
            Exit Sub
        End If

        ' Strips the year and month markers, e.g. "2023年04月" becomes "202304", the prefix that
        ' every file name of that month starts with.
        Dim strDate As String = lblMonth.Text.Replace("年", "").Replace("月", "")
        For Each strFiles As String In Directory.GetFiles(Settings.Instance.SavePath & cbFolder.Text, strDate & "*.dat", SearchOption.TopDirectoryOnly)
            ' The two characters after the prefix are the day, e.g. "20230415…" gives 15;
            ' non-digits there make Convert throw, and this method does not catch it.
            Dim intDay As Integer = Convert.ToInt16(Path.GetFileName(strFiles).Replace(strDate, "").Substring(0, 2))

            ' Day d sits at linear index d - 1 + k, where k (0 to 6) is the column of day 1, so
            ' the loop probes up to eight positions from d - 1 and stops at the first cell holding
            ' d. Example: day 15 with day 1 in column 3 is index 17, row 17 \ 7 = 2, column 17 Mod
            ' 7 = 3.
            For i As Integer = 0 To 7
                Dim index As Integer = intDay + i - 1
                If Me.dgvCalendar.Rows(index \ 7).Cells(index Mod 7).Value = intDay Then
                    Me.dgvCalendar.Rows(index \ 7).Cells(index Mod 7).Style.BackColor = System.Drawing.Color.Aquamarine
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Refills the folder list with the names of SavePath's subfolders and selects the configured
    ''' default folder when it exists.
    ''' </summary>
    Private Sub SetcbFile()
        cbFolder.Items.Clear()
        ' Runs while the list is empty, so no folder is selected and CheckFile only clears the
        ' calendar colours.
        CheckFile()
        For Each strPath As String In Directory.GetDirectories(Settings.Instance.SavePath)
            cbFolder.Items.Add(IO.Path.GetFileName(strPath))
        Next
        ' If the default folder no longer exists, nothing is selected, and a save then stops at
        ' SaveProccess's folder check.
        If cbFolder.Items.Contains(Settings.Instance.DefaultFolder) Then
            cbFolder.Text = Settings.Instance.DefaultFolder
        End If
    End Sub

    ''' <summary>
    ''' Saves the selected tab's grid into the chosen folder and returns True only when the file was
    ''' written; False means no folder, a declined overwrite or a write error already shown by
    ''' WriteProccess.
    ''' </summary>
    Private Function SaveProccess() As Boolean
        If cbFolder.SelectedIndex = -1 Then
            MessageBox.Show("フォルダが設定されていません。フォルダ設定後、再度実行してください。", "保存エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' Saving and loading both work on the first control of the selected tab, which must be a
        ' DataGridViewMain, so the tab has to be selected before the call.
        Dim dgv As DataGridViewMain = tcView.SelectedTab.Controls.Item(0)
        Dim blnRtn As Boolean = True
        Dim strFile As String = tcView.SelectedTab.Text
        ' The four time parts become part of the file name, e.g. 09, 00, 11 and 30 give
        ' "09001130".
        Dim strTime As String = dgv.StartTime1 & dgv.StartTime2 & dgv.EndTime1 & dgv.EndTime2
        ' A tab titled with this grid's own date and number means the same session is being
        ' resaved. Every other file with that prefix is deleted because the time part of the name
        ' may have changed, but only once the new file is written.
        If strFile = dgv.Date1 & "/" & dgv.Date2 & "/" & dgv.Date3 & "-" & dgv.Number.ToString("00") Then
            '既存ファイルは上書き
            Dim strOld() As String = Directory.GetFiles(Settings.Instance.SavePath & cbFolder.Text, strFile.Replace("/", "").Replace("-", "") & "*.dat", SearchOption.TopDirectoryOnly)
            ' The resave uses the name built from the current times, which may differ from the
            ' name of the file the tab was loaded from.
            blnRtn = WriteProccess(Settings.Instance.SavePath & cbFolder.Text & "\" & GetTitleFromlbFileText(strFile, strTime))
            For Each strFiles As String In strOld
                ' Deletion is skipped if the write failed, so the previous file survives; the file
                ' just written is kept because its name matches.
                If blnRtn AndAlso Path.GetFileName(strFiles) <> GetTitleFromlbFileText(strFile, strTime) Then File.Delete(strFiles)
            Next
        Else
            '新規作成した場合、上書きチェック
            strFile = dgv.Date1 & "/" & dgv.Date2 & "/" & dgv.Date3 & "-" & dgv.Number.ToString("00")
            Dim str() As String = Directory.GetFiles(Settings.Instance.SavePath & cbFolder.Text, strFile.Replace("/", "").Replace("-", "") & "*.dat", SearchOption.TopDirectoryOnly)
            ' Any file with the same date and number counts as existing, whatever its times, and
            ' the user can cancel before anything is written.
            If str.Length > 0 Then
                If MessageBox.Show(strFile & " は既に存在します。上書きしますか？", "上書確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.Cancel Then
                    Return False
                End If
            End If
            blnRtn = WriteProccess(Settings.Instance.SavePath & cbFolder.Text & "\" & GetTitleFromlbFileText(strFile, strTime))
            For Each strFiles As String In str
                If blnRtn AndAlso Path.GetFileName(strFiles) <> GetTitleFromlbFileText(strFile, strTime) Then File.Delete(strFiles)
            Next
        End If
        If blnRtn Then
            ' Widths are offered as new defaults only after a successful save; declining leaves
            ' ChangeColumnWidthFlag set, so the question returns on the next save.
            If dgv.ChangeColumnWidthFlag Then
                If MessageBox.Show("列幅が変更されています。保存し、この列幅を規定の列幅として設定しますか？", "設定保存確認", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    Settings.Instance.STKColumnWidth = dgv.Columns("STKColumn").Width
                    Settings.Instance.SKPColumnWidth = dgv.Columns("SKPColumn").Width
                    Settings.Instance.ContentsColumnWidth = dgv.Columns("ContentsColumn").Width
                    Settings.Instance.EGYColumnWidth = dgv.Columns("EGYColumn").Width
                    Settings.SaveToBinaryFile()
                    dgv.ChangeColumnWidthFlag = False
                End If
            End If
            ' The caption now equals the grid's date and number, so the next save of this tab
            ' takes the resave branch.
            tcView.SelectedTab.Text = strFile
            dgv.ChangeFlag = False
        End If
        Return blnRtn
    End Function

    ''' <summary>
    ''' Loads a .dat file into the selected tab's grid and the form controls. On any exception it
    ''' shows the message and returns False. A first line containing a tab selects the older layout;
    ''' otherwise the layout WriteProccess writes is expected.
    ''' </summary>
    Private Function ReadProccess(ByVal strPath As String) As Boolean
        Try
            '初期化
            tspbInfo.Value = tspbInfo.Minimum
            Me.Refresh()

            ' This read detects the layout and, for the current layout, also supplies the lines to
            ' parse.
            Dim ary() As String = File.ReadAllLines(strPath)
            Dim dgv As DataGridViewMain = tcView.SelectedTab.Controls.Item(0)
            ' Rows are cleared before parsing, so a failure midway leaves the grid partly filled
            ' rather than as it was.
            dgv.Rows.Clear()
            Dim strNumber As String
            Dim strValue As String
            If ary(0).Contains(vbTab) Then
                ' The older layout is re-read as Shift-JIS and split on CR alone, so each line
                ' after the first keeps a leading LF; that is why some fields strip vbLf.
                Dim sr As New StreamReader(strPath, System.Text.Encoding.GetEncoding("Shift-JIS"))
                ary = sr.ReadToEnd.Split(ControlChars.Cr)
                sr.Close()
                dgv.Rows.Add(CInt(ary(6)) - 1)
                tspbInfo.Maximum = dgv.Rows.Count
                tcView.SelectedTab.Text = GetlbFileTextFromFileName(Path.GetFileName(strPath))
                dtpDate.Value = New DateTime(Convert.ToInt16(ary(0).Split(ControlChars.Tab)(0)), Convert.ToInt16(ary(0).Split(ControlChars.Tab)(1)), Convert.ToInt16(ary(0).Split(ControlChars.Tab)(2)))
                udNumber.Value = CInt(ary(1))
                txtStartTime1.Text = ary(2).Split(ControlChars.Tab)(0).Replace(vbLf, "")
                txtStartTime2.Text = ary(2).Split(ControlChars.Tab)(1)
                txtSetRest1.Text = ary(4).Split(ControlChars.Tab)(0).Replace(vbLf, "")
                txtSetRest2.Text = ary(4).Split(ControlChars.Tab)(1)
                ' The older layout has no multi-set rest values, so both are set to 00.
                txtMultiSetRest1.Text = "00"
                txtMultiSetRest2.Text = "00"

                dgvMember.Rows.Clear()
                ' Three memo blocks follow the row lines. Each block starts with a length line,
                ' and the following lines are joined with CRLF until the text is longer than that
                ' length. Example: for length 5, lines "\nab" and "\ncd" give 3, then 5 with the
                ' CRLF, then 8, which ends the block. The next line is the following block's
                ' length.
                Dim intLine As Integer = dgv.Rows.Count + 7
                strValue = ""
                For tmp As Integer = 0 To 2
                    Dim intValue = CInt(ary(intLine))
                    strNumber = ""
                    Do
                        intLine += 1
                        strNumber = strNumber & ary(intLine)
                        If strNumber.Length > intValue Then Exit Do
                        strNumber = strNumber & ControlChars.CrLf
                    Loop
                    intLine += 1
                    strValue = strValue & strNumber & ControlChars.CrLf
                Next
                txtMemo.Text = strValue
                '内容
                For i As Integer = 0 To dgv.Rows.Count - 1
                    ' Only fields 7, 9, 11, 13, 14, 16 and 22 to 25 of each row line are used, and
                    ' every row is marked checked because this layout holds no check value.
                    Dim ary2() As String = ary(i + 7).Split(ControlChars.Tab)
                    dgv.Rows.Item(i).Cells("CheckColumn").Value = True
                    dgv.Rows.Item(i).Cells("MenuColumn1").Value = ary2(7)
                    dgv.Rows.Item(i).Cells("MenuColumn3").Value = ary2(9)
                    dgv.Rows.Item(i).Cells("MenuColumn5").Value = ary2(11)
                    dgv.Rows.Item(i).Cells("MenuColumn7").Value = ary2(13)
                    dgv.Rows.Item(i).Cells("MenuColumn8").Value = ary2(14)
                    dgv.Rows.Item(i).Cells("MenuColumn10").Value = ary2(16)
                    dgv.Rows.Item(i).Cells("STKColumn").Value = ary2(22)
                    dgv.Rows.Item(i).Cells("SKPColumn").Value = ary2(23)
                    dgv.Rows.Item(i).Cells("ContentsColumn").Value = ary2(24)
                    dgv.Rows.Item(i).Cells("EGYColumn").Value = ary2(25)
                    tspbInfo.Value += 1
                Next
            Else
                dgv.Rows.Add(CInt(ary(10)))
                tspbInfo.Maximum = dgv.Rows.Count

                ' For a path containing DefaultData.dat only grid rows are loaded; the caption,
                ' date, times, members and memo keep their current values.
                If Not strPath.Contains("DefaultData.dat") Then
                    tcView.SelectedTab.Text = GetlbFileTextFromFileName(Path.GetFileName(strPath))
                    dtpDate.Value = New DateTime(Convert.ToInt16(ary(0)), Convert.ToInt16(ary(1)), Convert.ToInt16(ary(2)))
                    udNumber.Value = CInt(ary(3))
                    txtStartTime1.Text = ary(4)
                    txtStartTime2.Text = ary(5)
                    txtSetRest1.Text = ary(6)
                    txtSetRest2.Text = ary(7)
                    txtMultiSetRest1.Text = ary(8)
                    txtMultiSetRest2.Text = ary(9)

                    'メンバーリスト
                    dgvMember.Rows.Clear()
                    ' The member count follows the rows at index rows + 11, with member lines
                    ' after it; e.g. 3 rows and 2 members put the count at 14, members at 15 and
                    ' 16, and the memo from 17.
                    Dim intMemberCount As Integer = CInt(ary(dgv.Rows.Count + 11))
                    If intMemberCount <> 0 Then
                        dgvMember.Rows.Add(CInt(ary(dgv.Rows.Count + 11)))
                        For Each row As DataGridViewRow In dgvMember.Rows
                            If row.IsNewRow Then
                                Continue For
                            End If
                            Dim ary2() As String = ary(dgv.Rows.Count + 12 + row.Index).Split(ControlChars.Tab)
                            ' Missing trailing fields leave those member cells empty instead of
                            ' throwing.
                            If ary2.Length >= 1 Then
                                row.Cells("MemberColumn").Value = ary2(0)
                            End If
                            If ary2.Length >= 2 Then
                                row.Cells("CheckColumn").Value = ary2(1)
                            End If
                            If ary2.Length >= 3 Then
                                row.Cells("PointColumn").Value = ary2(2)
                            End If
                        Next
                    End If
                    dgv.Member = GetMemberList()

                    Dim value As String = ""
                    ' Every remaining line is memo text, rejoined with CRLF, which also adds a
                    ' CRLF after the last line.
                    For i As Integer = (dgv.Rows.Count + intMemberCount + 12) To ary.Length - 1
                        value = value & ary(i) & ControlChars.Cr & ControlChars.Lf
                    Next
                    txtMemo.Text = value
                    dgv.Memo = txtMemo.Text
                End If
                '内容
                For i As Integer = 0 To dgv.Rows.Count - 1
                    Dim ary2() As String = ary(i + 11).Split(ControlChars.Tab)
                    ' CBool throws on text it cannot convert, which sends the whole load to the
                    ' error handler.
                    dgv.Rows.Item(i).Cells("CheckColumn").Value = CBool(ary2(0))
                    dgv.Rows.Item(i).Cells("MenuColumn1").Value = ary2(1)
                    dgv.Rows.Item(i).Cells("MenuColumn3").Value = ary2(2)
                    dgv.Rows.Item(i).Cells("MenuColumn5").Value = ary2(3)
                    dgv.Rows.Item(i).Cells("MenuColumn7").Value = ary2(4)
                    dgv.Rows.Item(i).Cells("MenuColumn8").Value = ary2(5)
                    dgv.Rows.Item(i).Cells("MenuColumn10").Value = ary2(6)
                    dgv.Rows.Item(i).Cells("STKColumn").Value = ary2(7)
                    dgv.Rows.Item(i).Cells("SKPColumn").Value = ary2(8)
                    dgv.Rows.Item(i).Cells("ContentsColumn").Value = ary2(9)
                    dgv.Rows.Item(i).Cells("EGYColumn").Value = ary2(10)
                    tspbInfo.Value += 1
                Next
            End If

            ' After parsing, the grid refreshes its view and starts with no pending change and the
            ' undo position at 0.
            dgv.UpdatedgvView()
            dgv.ChangeFlag = False
            dgv.UndoIndex = 0

            tspbInfo.Value = tspbInfo.Minimum
            tsslInfo.Text = ""
            Me.Refresh()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the selected tab's session to strPath in the layout ReadProccess expects, replacing
    ''' any existing file, and returns False after showing the message of any exception.
    ''' </summary>
    Private Function WriteProccess(ByVal strPath As String) As Boolean
        Try
            Dim strValue = ""
            Dim dgv As DataGridViewMain = tcView.SelectedTab.Controls.Item(0)
            tspbInfo.Maximum = dgv.Rows.Count
            tspbInfo.Value = tspbInfo.Minimum
            tsslInfo.Text = IO.Path.GetFileName(strPath) & "　書き込み..."
            Me.Refresh()
            strValue = strValue & dgv.Date1 & ControlChars.CrLf
            strValue = strValue & dgv.Date2 & ControlChars.CrLf
            strValue = strValue & dgv.Date3 & ControlChars.CrLf
            strValue = strValue & dgv.Number.ToString & ControlChars.CrLf
            strValue = strValue & dgv.StartTime1 & ControlChars.CrLf
            strValue = strValue & dgv.StartTime2 & ControlChars.CrLf
            strValue = strValue & dgv.SetRest1 & ControlChars.CrLf
            strValue = strValue & dgv.SetRest2 & ControlChars.CrLf
            strValue = strValue & dgv.MultiSetRest1 & ControlChars.CrLf
            strValue = strValue & dgv.MultiSetRest2 & ControlChars.CrLf
            strValue = strValue & dgv.Rows.Count.ToString & ControlChars.CrLf
            For Each row As DataGridViewRow In dgv.Rows
                For j As Integer = 0 To dgv.Columns.Count - 1
                    ' Only editable columns are written, each followed by a tab so every row line
                    ' ends in a tab; SetDataGridView restores them in the same column order.
                    If dgv.Columns(j).ReadOnly Then Continue For
                    strValue = strValue & Convert.ToString(row.Cells(j).FormattedValue) & ControlChars.Tab
                Next j
                strValue = strValue & ControlChars.CrLf
                tspbInfo.Value += 1
            Next
            ' The count leaves out one row, the new-row line that the loop below skips.
            strValue = strValue & (dgvMember.Rows.Count - 1).ToString & ControlChars.CrLf
            For i As Integer = 0 To dgvMember.Rows.Count - 1
                If dgvMember.Rows.Item(i).IsNewRow Then Continue For
                strValue = strValue & dgvMember.Rows.Item(i).Cells("MemberColumn").FormattedValue.ToString
                strValue = strValue & ControlChars.Tab
                strValue = strValue & dgvMember.Rows.Item(i).Cells("CheckColumn").FormattedValue.ToString
                strValue = strValue & ControlChars.Tab
                ' Line breaks are removed from the point so each member stays on one line, keeping
                ' the line positions ReadProccess depends on.
                strValue = strValue & dgvMember.Rows.Item(i).Cells("PointColumn").FormattedValue.ToString.Replace(vbCr, "").Replace(vbLf, "")
                strValue = strValue & ControlChars.CrLf
            Next
            ' The memo goes last with no count, since ReadProccess treats every line after the
            ' members as memo text.
            strValue = strValue & txtMemo.Text

            ' Without an encoding argument, WriteAllText writes UTF-8, not the Shift-JIS used to
            ' read the older layout.
            File.WriteAllText(strPath, strValue)

            tspbInfo.Value = tspbInfo.Minimum
            tsslInfo.Text = ""
            Me.Refresh()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub SetDataGridView(ByVal dgv As DataGridViewMain, ByVal strUndo As String, ByRef tspb As ToolStripProgressBar)
        dgv.Rows.Clear()
        ' CR is dropped and the text split on LF, so CRLF and LF endings give the same lines.
        Dim ary() As String = strUndo.Replace(vbCr, "").Split(ControlChars.Lf)
        tspb.Maximum = ary.Length - 2 - 10 + 1 + 1 + 1
        tspb.Value = tspb.Minimum
        dgv.Rows.Add(ary.Length - 11)
        dtpDate.Value = New DateTime(Convert.ToInt16(ary(0)), Convert.ToInt16(ary(1)), Convert.ToInt16(ary(2)))
        udNumber.Value = CInt(ary(3))
        txtStartTime1.Text = ary(4)
        txtStartTime2.Text = ary(5)
        txtSetRest1.Text = ary(6)
        txtSetRest2.Text = ary(7)
        txtMultiSetRest1.Text = ary(8)
        txtMultiSetRest2.Text = ary(9)
        tspb.Value += 1
        For i As Integer = 10 To ary.Length - 2
            Dim ary2() As String = ary(i).Split(ControlChars.Tab)
            Dim strCount As Integer = 0
            ' Fields fill the editable columns in order, mirroring WriteProccess; a line with
            ' fewer fields than editable columns throws here, and this method has no handler.
            For j As Integer = 0 To dgv.Columns.Count - 1
                If dgv.Columns(j).ReadOnly Then
                    Continue For
                Else
                    dgv.Rows(i - 10).Cells(j).Value = ary2(strCount)
                    strCount = strCount + 1
                End If
            Next
            tspb.Value += 1
        Next
    End Sub

    ''' <summary>
    ''' Tests d against each strHoliday entry by its month-day text and returns True at the first
    ''' entry that matches.
    ''' </summary>
    Private Function IsHolidayDate(ByVal d As Date) As Boolean

        ' e.g. 3 May gives "05月03日"; any entry containing this exact text counts as a fixed-date
        ' holiday.
        Dim strMonthDay As String = Format(d, "MM月dd日")
        For i As Integer = 0 To strHoliday.Length - 1
            If strHoliday(i).Contains(strMonthDay) Then
                Return True
            ElseIf strHoliday(i).Contains("第") And strHoliday(i).Contains(strMonthDay.Substring(0, 3)) And Weekday(d) = 2 Then
                ' The ordinal is read from index 4, where it sits when the entry begins with
                ' "MM月第".
                Dim intX As Int32 = Convert.ToInt32(strHoliday(i).Substring(4, 1))        '第１～第５
                Dim intY As Int32 = Convert.ToInt32(strMonthDay.Substring(3, 2))                '○○月第○月曜日
                ' The nth Monday falls on days 7(n-1)+1 to 7n; e.g. n = 2 accepts days 8 to 14.
                If intX * 7 >= intY And (intX - 1) * 7 < intY Then
                    Return True
                End If
            ElseIf strHoliday(i).Contains("春分日") And strMonthDay.Contains("03月") Then
                Dim intValue As Int32
                ' A linear approximation of the March equinox day: for 2024, 20.8431 + 0.242194 ×
                ' 44 − 11 = 20.4996, truncated to 20.
                intValue = CInt(Fix(20.8431 + 0.242194 * (d.Year - 1980) - Fix((d.Year - 1980) \ 4)))
                If strMonthDay = "03月" & Format(intValue, "00") & "日" Then
                    Return True
                End If
            ElseIf strHoliday(i).Contains("秋分日") And strMonthDay.Contains("09月") Then
                Dim intValue As Int32
                ' The same form for September: for 2024, 23.2488 + 10.656536 − 11 = 22.9053,
                ' truncated to 22.
                intValue = CInt(Fix(23.2488 + 0.242194 * (d.Year - 1980) - Fix((d.Year - 1980) \ 4)))
                If strMonthDay = "09月" & Format(intValue, "00") & "日" Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' If txt is the member caption, the memo box is shown and the label switches to the memo
    ''' caption; any other value shows the member grid. Passing the label's current text therefore
    ''' flips between the two.
    ''' </summary>
    Private Sub SetpnlMember(ByVal txt As String)
        If txt = Settings.Instance.MemberText Then
            lblMember.Text = Settings.Instance.MemoText
            dgvMember.Visible = False
            txtMemo.Visible = True
        Else
            lblMember.Text = Settings.Instance.MemberText
            dgvMember.Visible = True
            txtMemo.Visible = False
        End If
    End Sub

End Class

Module MainModule
    Public dgvMember As DataGridViewMember
    Public dgvSTK As DataGridViewTotal
    Public dgvSKP As DataGridViewTotal
    Public dgvEGY As DataGridViewTotal
    Public strDataPath As String

    ''' <summary>
    ''' True only for a non-empty string made entirely of the digits 0–9; signs, spaces and decimal
    ''' points fail, and length is not limited, so values beyond Integer range still pass.
    ''' </summary>
    Public Function IsInteger(ByVal buf As String) As Boolean
        If buf = "" Then
            Return False
        End If
        For i As Integer = 0 To buf.Length - 1
            If Not System.Text.RegularExpressions.Regex.IsMatch(buf.Substring(i, 1), "[0-9]") Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Drops the separators from a caption and appends the times, e.g. "2023/04/15-02" with
    ''' "09001130" gives "202304150209001130.dat".
    ''' </summary>
    Public Function GetTitleFromlbFileText(ByVal strFileText As String, ByVal strTimeText As String) As String
        Return strFileText.Replace("/", "").Replace("-", "") & strTimeText & ".dat"
    End Function

    Public Function GetlbFileTextFromFileName(ByVal strFileName As String) As String
        ' Inserts from the rightmost position first so earlier offsets stay valid:
        ' "202304150209001130.dat" becomes "2023/04/15-0209001130", cut to "2023/04/15-02"; names
        ' shorter than ten characters before ".dat" make Substring throw.
        Return strFileName.Insert(8, "-").Insert(6, "/").Insert(4, "/").Replace(".dat", "").Substring(0, 13)
    End Function

    Public Function GetFileNameFromlbFileText(ByVal strFile As String)
        ' A 17-character text such as "No.01 12:00-13:00" becomes "0112001300.dat"; any other
        ' length keeps only characters 3 and 4, e.g. "No.01" gives "01.dat".
        If strFile.Length = 17 Then
            Return strFile.Replace("No.", "").Replace(" ", "").Replace(":", "").Replace("-", "") & ".dat"
        Else
            Return strFile.Substring(3, 2) & ".dat"
        End If
    End Function

    Public Sub CheckApplicationVersion()
        Settings.FileMove()
        Dim intSoftwareID As Integer = Settings.Instance.SoftwareID
        Dim intMajorVersionNo As Integer = Settings.Instance.MajorVersionNo
        ' The ID and major version held in Settings.Instance before this load are compared with
        ' the loaded ones.
        Settings.LoadFromBinaryFile()
        If intSoftwareID <> Settings.Instance.SoftwareID Then
            ' When the stored ID differs and KeyCheck passes, missing values are filled in and
            ' saved, and settings are reset only if the major version also differs; when KeyCheck
            ' fails, the settings file is deleted and replaced with defaults.
            If KeyModule.KeyCheck("U") Then
                If Settings.Instance.MajorVersionNo = 0 Then
                    Settings.Instance.MajorVersionNo = My.Application.Info.Version.Major
                End If
                If Settings.Instance.SoftwareString = "" Then
                    Settings.Instance.SoftwareString = "MMfS"
                End If
                ' The two URL checks run in sequence, so a value matching the first is rewritten,
                ' then matched by the second, and ends at the second replacement.
                If Settings.Instance.URL = "http://www.vendor-site.example/" Then
                    Settings.Instance.URL = "http://vendor-site.example/"
                End If
                If Settings.Instance.URL = "http://vendor-site.example/" Then
                    Settings.Instance.URL = "http://vendor-help.example/"
                End If
                Settings.SaveToBinaryFile()
                If intMajorVersionNo <> Settings.Instance.MajorVersionNo Then
                    File.Delete(Settings.GetSettingPath())
                    Settings.Instance = New Settings
                    Settings.SaveToBinaryFile()
                End If
            Else
                File.Delete(Settings.GetSettingPath())
                Settings.Instance = New Settings
                Settings.SaveToBinaryFile()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the help page whose address is built from the settings URL, software string and major
    ''' version.
    ''' </summary>
    Public Sub LoadHelp()
        Try
            Process.Start(Settings.Instance.URL & "windows/" & Settings.Instance.SoftwareString & "/Help" & Settings.Instance.MajorVersionNo.ToString & "/Help.html")
        Catch ex As System.ComponentModel.Win32Exception When ex.ErrorCode = -2147467259
            MessageBox.Show(ex.Message)
        Catch ex As System.ComponentModel.Win32Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
