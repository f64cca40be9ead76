' Connects the menus, toolbar, context menus, file list and tab control to the per-tab
' DataGridViewMain grids. Every tab page except tpNew holds one DataGridViewMain as its first
' control, and the handlers reach the active grid through tcView.SelectedTab.Controls.Item(0).
' View items write column and panel visibility into the active grid; on a tab switch,
' tcView_SelectedIndexChanged reads that grid's stored state back into the menus and side panels.
' Toolbar buttons and grid context items forward to the main menu items through PerformClick. The
' file context menu builds a file-name prefix from the shown month and the calendar day, and uses
' it to open, delete or move .dat files under Settings.Instance.SavePath.
Imports System.IO
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub tsmiSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSetup.Click
        Dim dialog As New dlgSetup '設定ダイアログを作成する
        ' Nothing is refreshed on Cancel; the steps below run only after the dialog is confirmed.
        If dialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return
        SetcbFile()
        Dim tp As TabPage
        For Each tp In tcView.TabPages
            ' tpNew only acts as the button that creates a page and holds no grid, so casting its
            ' first control would fail.
            If tp Is tpNew Then Continue For
            With CType(tp.Controls.Item(0), DataGridViewMain)
                .SetDisplayView()
            End With
        Next
        SetViewText()
        ' Clearing the index and setting it back raises SelectedIndexChanged for the same page.
        ' The -1 pass exits early because SelectedTab is Nothing, and the second pass rebuilds the
        ' panels and menu checks from the refreshed grid. The grid's ChangeFlag is saved and
        ' restored around this so the refresh is not taken as an unsaved edit.
        Dim intTemp As Integer = tcView.SelectedIndex
        With CType(tcView.TabPages.Item(intTemp).Controls.Item(0), DataGridViewMain)
            Dim blChangeFlag As Boolean = .ChangeFlag
            tcView.SelectedIndex = -1
            tcView.SelectedIndex = intTemp
            .ChangeFlag = blChangeFlag
        End With
    End Sub
#Region " 表示メニュー "
    ''' <summary>
    ''' Column visibility here, and in the set-time and pace handlers below, is written only to the
    ''' active grid. Each grid therefore keeps its own layout, which tcView_SelectedIndexChanged
    ''' reads back when its tab is selected.
    ''' </summary>
    Private Sub tsmiViewSecond_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiViewSecond.CheckedChanged
        If tcView.SelectedTab Is Nothing Then Exit Sub
        With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
            .Columns.Item("TimeColumn4").Visible = tsmiViewSecond.Checked
            .Columns.Item("TimeColumn5").Visible = tsmiViewSecond.Checked
        End With
    End Sub
    Private Sub tsmiViewSetTime_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiViewSetTime.CheckedChanged
        If tcView.SelectedTab Is Nothing Then Exit Sub
        With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
            .Columns.Item("SetTimeColumn1").Visible = tsmiViewSetTime.Checked
            .Columns.Item("SetTimeColumn2").Visible = tsmiViewSetTime.Checked
            .Columns.Item("SetTimeColumn3").Visible = tsmiViewSetTime.Checked
            .Columns.Item("SetTimeColumn4").Visible = tsmiViewSetTime.Checked
            .Columns.Item("SetTimeColumn5").Visible = tsmiViewSetTime.Checked
        End With
    End Sub
    Private Sub tsmiViewPace_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiViewPace.CheckedChanged
        If tcView.SelectedTab Is Nothing Then Exit Sub
        With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
            .Columns.Item("PaceColumn").Visible = tsmiViewPace.Checked
        End With
    End Sub
    ''' <summary>
    ''' Shared by the member and memo items; sender tells which grid flag to update. The arrow
    ''' labels are shown only when both views are on. The panel is shown when at least one view is
    ''' on.
    ''' </summary>
    Private Sub tsmiViewMember_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiViewMember.Click, tsmiViewMemo.Click
        If tcView.SelectedTab Is Nothing Then Exit Sub
        Dim mni As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
            If mni Is tsmiViewMember Then
                .ViewMember = tsmiViewMember.Checked
            Else
                .ViewMemo = tsmiViewMemo.Checked
            End If
            lblLeftButton.Visible = .ViewMember And .ViewMemo
            lblRightButton.Visible = lblLeftButton.Visible
            pnlMember.Visible = .ViewMember Or .ViewMemo
            ' Reached only when exactly one of the two views is on. If the label still shows the
            ' caption of the view that was just turned off, SetpnlMember is called with the
            ' label's current text.
            If Not lblLeftButton.Visible And pnlMember.Visible Then
                If (.ViewMemo And lblMember.Text = Settings.Instance.MemberText) Or (.ViewMember And lblMember.Text = Settings.Instance.MemoText) Then
                    SetpnlMember(lblMember.Text)
                End If
            End If
        End With
    End Sub
    Private Sub tsmiViewSTK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiViewSTK.Click
        If tcView.SelectedTab Is Nothing Then Exit Sub
        With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
            .ViewSTK = tsmiViewSTK.Checked
            pnlSTK.Visible = tsmiViewSTK.Checked
        End With
    End Sub
    Private Sub tsmiViewSKP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiViewSKP.Click
        If tcView.SelectedTab Is Nothing Then Exit Sub
        With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
            .ViewSKP = tsmiViewSKP.Checked
            pnlSKP.Visible = tsmiViewSKP.Checked
        End With
    End Sub
    Private Sub tsmiViewEGY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiViewEGY.Click
        If tcView.SelectedTab Is Nothing Then Exit Sub
        With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
            .ViewEGY = tsmiViewEGY.Checked
            pnlEGY.Visible = tsmiViewEGY.Checked
        End With
    End Sub
#End Region
#Region " ヘルプメニュー "
    Private Sub tsmiHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiHelp.Click
        LoadHelp()
    End Sub
    Private Sub tsmiAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiAbout.Click
        Dim dlg As New dlgAbout
        dlg.ShowDialog()
        dlg.Dispose()
    End Sub
#End Region
#Region " コンテキストメニュー "
    ''' <summary>
    ''' Hit-tests the mouse position on the active grid. RowIndex -1 means the click was on the
    ''' column headers or empty space, so the menu is cancelled.
    ''' </summary>
    Private Sub cmsMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsMenu.Opening
        With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
            .Select()
            Dim point As Point = .PointToClient(MousePosition)
            Dim hit As DataGridView.HitTestInfo = .HitTest(point.X, point.Y)
            If hit.RowIndex = -1 Then
                e.Cancel = True
            ElseIf hit.ColumnIndex = -1 Then
                If Not .SelectedRows.Contains(.Rows(hit.RowIndex)) Then
                    .CurrentCell = .Rows(hit.RowIndex).Cells("CheckColumn")
                    .Rows(hit.RowIndex).Selected = True
                End If
            Else
                ' A cell inside the current selection leaves the selection unchanged. Any other
                ' cell becomes the current cell.
                If Not .SelectedCells.Contains(.Rows(hit.RowIndex).Cells(hit.ColumnIndex)) Then
                    .CurrentCell = .Rows(hit.RowIndex).Cells(hit.ColumnIndex)
                End If
            End If
            ' Row insert and delete are enabled only when whole rows are selected. The main menu
            ' items are set to the same states so they match the context menu.
            cmsiPaste.Enabled = Clipboard.ContainsText
            cmsiRowInsert.Enabled = .SelectedRows.Count <> 0
            cmsiRowDelete.Enabled = .SelectedRows.Count <> 0
        End With
        tsmiPaste.Enabled = cmsiPaste.Enabled
        tsmiRowInsert.Enabled = cmsiRowInsert.Enabled
        tsmiRowDelete.Enabled = cmsiRowDelete.Enabled
    End Sub
    Private Sub cmsiCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiCut.Click
        tsmiCut.PerformClick()
    End Sub
    Private Sub cmsiCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiCopy.Click
        tsmiCopy.PerformClick()
    End Sub
    Private Sub cmsiPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiPaste.Click
        tsmiPaste.PerformClick()
    End Sub
    ''' <summary>
    ''' This handler has no body, so the item does nothing when clicked.
    ''' </summary>
    Private Sub cmsiColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiColor.Click
    End Sub
    Private Sub cmsiOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiOrder.Click
        tsmiOrder.PerformClick()
    End Sub
    Private Sub cmsiClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiClear.Click
        tsmiClear.PerformClick()
    End Sub
    Private Sub cmsiRowInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiRowInsert.Click
        tsmiRowInsert.PerformClick()
    End Sub
    Private Sub cmsiRowDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiRowDelete.Click
        tsmiRowDelete.PerformClick()
    End Sub
#End Region
#Region " ファイル リスト ボックス "
    Private Sub lbFile_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbFile.MouseDown
        ' Selects the item under the pointer for any mouse button, so a right-click picks the item
        ' the file menu will act on. IndexFromPoint gives -1 below the last item, which clears the
        ' selection.
        lbFile.SelectedIndex = lbFile.IndexFromPoint(e.X, e.Y)
    End Sub
#End Region
#Region " ファイル コンテキストメニュー "
    ''' <summary>
    ''' Open, delete and move need a selected file. The move submenu is rebuilt on every opening
    ''' from cbFolder's items.
    ''' </summary>
    Private Sub cmsFile_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsFile.Opening
        cmsiFileOpen.Enabled = lbFile.SelectedIndex <> -1
        cmsiFileDelete.Enabled = lbFile.SelectedIndex <> -1
        cmsiFileMove.Enabled = lbFile.SelectedIndex <> -1
        cmsiFileMove.DropDownItems.Clear()
        ' Items are added in the same order as cbFolder, so index c of the dropdown matches folder
        ' c. The folder that is open now is disabled, so a file cannot be moved onto itself.
        For c As Integer = 0 To cbFolder.Items.Count - 1
            cmsiFileMove.DropDownItems.Add(cbFolder.Items(c))
            If cbFolder.Items(c) = cbFolder.Text Then
                cmsiFileMove.DropDownItems(c).Enabled = False
            End If
        Next
    End Sub
    Private Sub cmsiFileNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiFileNew.Click
        SetNewTabPage()
    End Sub
    Private Sub cmsiFileOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiFileOpen.Click
        With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
            ' A new page is created first unless the active page is an unchanged new page. This
            ' way an opened file never overwrites a page that has data or unsaved edits.
            If Not (tcView.SelectedTab.Text.Contains("新規練習") And Not CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain).ChangeFlag) Then SetNewTabPage()
            ' Name = the year and month digits from lblMonth with the year and month characters
            ' removed, plus the calendar day padded to two digits (day 7 gives "07"), plus the
            ' part taken from the list entry's text.
            Dim strTemp As String = lblMonth.Text.Replace("年", "").Replace("月", "") & Convert.ToInt16(dgvCalendar.CurrentCell.Value).ToString("00")
            strTemp &= GetFileNameFromlbFileText(lbFile.Text)
            ReadProccess(Settings.Instance.SavePath & cbFolder.Text & "\" & strTemp)
            ' The page may have changed above, so the undo of the page that got the file is reset.
            CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain).ResetUndoContents()
        End With
    End Sub
    Private Sub cmsiFileDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiFileDelete.Click
        If MessageBox.Show(lbFile.Text & " を削除します。よろしいですか？", "削除確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim intTemp As Integer
        ' The prefix is the month digits plus the padded day, plus the two characters at positions
        ' 3–4 of the list text. Every .dat file in the current folder whose name starts with this
        ' prefix is deleted, so all files of that entry go together.
        Dim strTemp As String = lblMonth.Text.Replace("年", "").Replace("月", "") & Convert.ToInt16(dgvCalendar.CurrentCell.Value).ToString("00") & lbFile.Text.Substring(3, 2)
        Dim strFiles() As String = IO.Directory.GetFiles(Settings.Instance.SavePath & cbFolder.Text, strTemp & "*.dat", SearchOption.TopDirectoryOnly)
        For Each strFile As String In strFiles
            IO.File.Delete(strFile)
        Next
        ' Resetting and restoring the index makes cbFolder raise its selection change again for
        ' the same folder, after the files are gone.
        intTemp = cbFolder.SelectedIndex
        cbFolder.SelectedIndex = -1
        cbFolder.SelectedIndex = intTemp
    End Sub
    Private Sub cmsiFileMove_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsiFileMove.DropDownItemClicked
        Dim strFiles() As String
        Dim strFile As String
        If MessageBox.Show(lbFile.Text & " をフォルダ " & e.ClickedItem.Text & " へ移動します。", "ファイル移動", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim strTemp As String = lblMonth.Text.Replace("年", "").Replace("月", "") & Convert.ToInt16(dgvCalendar.CurrentCell.Value).ToString("00") & lbFile.Text.Substring(3, 2)
        ' The target folder is checked first for any .dat file with the same prefix. If one
        ' exists, nothing is moved and the error message refers to the same date and No.
        strFiles = IO.Directory.GetFiles(Settings.Instance.SavePath & e.ClickedItem.Text, strTemp & "*.dat", SearchOption.TopDirectoryOnly)
        If strFiles.Length <> 0 Then
            MessageBox.Show("フォルダ " & e.ClickedItem.Text & " には既に同年月日および同No.のデータが存在します。", "ファイル移動エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            strFiles = IO.Directory.GetFiles(Settings.Instance.SavePath & cbFolder.Text, strTemp & "*.dat", SearchOption.TopDirectoryOnly)
            For Each strFile In strFiles
                ' Each matching file keeps its name and moves into the chosen folder under
                ' SavePath.
                IO.File.Move(strFile, Settings.Instance.SavePath & e.ClickedItem.Text & "\" & IO.Path.GetFileName(strFile))
            Next
            ' The folder selection is cleared and then restored by text, so cbFolder reports a
            ' change for the same folder after the move.
            strTemp = cbFolder.Text
            cbFolder.SelectedIndex = -1
            cbFolder.Text = strTemp
        End If
    End Sub
#End Region
#Region " 氏名 コンテキストメニュー "
    Private Sub cmsMember_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsMember.Opening
        dgvMember.Select()
        Dim point As Point = dgvMember.PointToClient(MousePosition)
        With dgvMember.HitTest(point.X, point.Y)
            ' Works like cmsMenu_Opening for dgvMember, but the last row is also excluded, so the
            ' menu is cancelled there.
            If .RowIndex = -1 Or .RowIndex = dgvMember.Rows.Count - 1 Then
                e.Cancel = True
            ElseIf .ColumnIndex = -1 Then
                If Not dgvMember.SelectedRows.Contains(dgvMember.Rows(.RowIndex)) Then
                    dgvMember.CurrentCell = dgvMember.Rows(.RowIndex).Cells("CheckColumn")
                    dgvMember.Rows(.RowIndex).Selected = True
                End If
            Else
                If Not dgvMember.SelectedCells.Contains(dgvMember.Rows(.RowIndex).Cells(.ColumnIndex)) Then
                    dgvMember.CurrentCell = dgvMember.Rows(.RowIndex).Cells(.ColumnIndex)
                End If
            End If
        End With
    End Sub
    Private Sub cmsiMemberDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmsiMemberDelete.Click
        If MessageBox.Show(dgvMember.CurrentRow.Cells("MemberColumn").Value.ToString & " を削除してもよろしいですか？", "削除確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' After the row is removed, the active grid receives the rebuilt member list and check
        ' state and is marked as changed, so the deletion is saved with that page.
        dgvMember.Rows.Remove(dgvMember.CurrentRow)
        With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
            .Member = GetMemberList()
            .MemberCheck = dgvMember.MemberCheck
            .ChangeFlag = True
        End With
    End Sub
#End Region
#Region " ToolBar "
    Private Sub tsbtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnNew.Click
        tsmiNew.PerformClick()
    End Sub

    Private Sub tsbtnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnOpen.Click
        tsmiOpen.PerformClick()
    End Sub

    Private Sub tsbtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSave.Click
        tsmiSave.PerformClick()
    End Sub

    Private Sub tsbtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPrint.Click
        tsmiPrint.PerformClick()
    End Sub

    Private Sub tsbtnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPrintPreview.Click
        tsmiPrintPreview.PerformClick()
    End Sub

    Private Sub tsbtnCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnCut.Click
        tsmiCut.PerformClick()
    End Sub

    Private Sub tsbtnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnCopy.Click
        tsmiCopy.PerformClick()
    End Sub

    Private Sub tsbtnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPaste.Click
        tsmiPaste.PerformClick()
    End Sub

    Private Sub tsbtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnHelp.Click
        tsmiHelp.PerformClick()
    End Sub
#End Region
#Region " TabControl "
    ''' <summary>
    ''' Finds the tab under the pointer by testing each tab rectangle. For a tab that is not
    ''' selected and is not tpNew, lblCloseButton2 is placed 3 px inside its right edge and centred
    ''' vertically. The label's coordinates add tcView.Left and tcView.Top. Example: Left 10, tab
    ''' Right 150 and label width 16 give 10 + 150 − 16 − 3 = 141.
    ''' </summary>
    Private Sub tcView_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tcView.MouseMove
        Dim intIndex As Integer = -1
        Dim blResult As Boolean = False
        Dim intCount As Integer
        For intCount = 0 To tcView.TabCount - 1
            With tcView.GetTabRect(intCount)
                If .Left <= e.X And e.X <= .Right And .Top <= e.Y And e.Y <= .Bottom Then
                    If Not (tcView.TabPages(intCount) Is tpNew) And tcView.SelectedIndex <> intCount Then
                        blResult = True
                        lblCloseButton2.Left = tcView.Left + .Right - lblCloseButton2.Width - 3
                        lblCloseButton2.Top = tcView.Top + .Top + (.Height - lblCloseButton2.Height) \ 2
                    End If
                    intIndex = intCount
                    Exit For
                End If
            End With
        Next
        lblCloseButton2.Visible = blResult
        ' intNowTabIdx is -1 when the pointer is over no tab. The control is repainted only when
        ' the hovered tab changes, not on every mouse move.
        If intNowTabIdx <> intIndex Then tcView.Invalidate()
        intNowTabIdx = intIndex
    End Sub
    Private Sub tcView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcView.MouseLeave
        ' Moving from a tab onto lblCloseButton2 raises MouseLeave on tcView. The label stays
        ' visible only while the cursor is inside its bounds, so it can still be clicked.
        If tcView.SelectedIndex = intNowTabIdx Then Exit Sub
        With lblCloseButton2.PointToClient(Cursor.Position)
            lblCloseButton2.Visible = Not (.X < 0 Or .X > lblCloseButton2.Width Or _
                .Y < 0 Or .Y > lblCloseButton2.Height)
        End With
    End Sub
    Private Sub tcView_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcView.SelectedIndexChanged
        If tcView.SelectedTab Is Nothing Then Exit Sub
        ' UpdateFlag stays False while the form is filled from the grid, and is set True again at
        ' the end.
        UpdateFlag = False
        If tcView.SelectedTab Is tpNew Then
            ' Selecting tpNew creates a page captioned with the running counter and a fresh grid
            ' that fills it. The page is inserted just before tpNew, so tpNew stays last.
            Dim tp As New System.Windows.Forms.TabPage("新規練習" & intNewCount.ToString)
            intNewCount += 1
            Dim dgv As New DataGridViewMain
            dgv.ContextMenuStrip = cmsMenu
            dgv.Parent = tp
            dgv.Dock = System.Windows.Forms.DockStyle.Fill
            tcView.TabPages.Insert(tcView.TabPages.Count - 1, tp)
            ' Setting -1 raises this handler with no selected tab, which returns at once.
            ' Selecting the new page then re-enters the handler through the existing-page branch,
            ' which fills the panels and menus from the new grid.
            tcView.SelectedIndex = -1 'SelectedIndexChanged 再度呼び出し
            tcView.SelectedIndex = tcView.TabPages.IndexOf(tp)
            ' CellValueChanged is connected only for grids created here. The default file is read
            ' only if it exists under ApplicationData\CompanyName\ProductName.
            AddHandler dgv.CellValueChanged, AddressOf DataGridViewMain_CellValueChanged
            dgvMember.MemberCheck = dgv.MemberCheck
            SetdgvMember(dgv.Member)
            SetInfomation(dgv)
            dgv.ChangeFlag = False
            Dim strTemp As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.CompanyName & "\" & Application.ProductName)
            If IO.File.Exists(strTemp & "\DefaultData.dat") Then
                ReadProccess(strTemp & "\DefaultData.dat")
            End If
            ' The slot at UndoIndex receives the page's contents after any defaults are loaded, so
            ' this state is what undo returns to.
            dgv(dgv.UndoIndex) = dgv.GetUndoContents
        Else
            ' ChangeFlag is saved before the form is filled from the grid and restored afterwards,
            ' so switching tabs never marks a page as edited.
            With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
                Dim blChangeFlag As Boolean = .ChangeFlag
                SetInfomation(CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain))
                txtTotal.Text = .Total
                dgvMember.MemberCheck = .MemberCheck
                SetdgvMember(.Member)
                txtMemo.Text = .Memo
                tsmiViewSecond.Checked = .Columns.Item("TimeColumn4").Visible
                tsmiViewSetTime.Checked = .Columns.Item("SetTimeColumn1").Visible
                tsmiViewPace.Checked = .Columns.Item("PaceColumn").Visible
                ' Each check is first set to the inverse of the grid's flag, then PerformClick
                ' raises its Click handler. The handler writes the item's check into the grid flag
                ' and sets the matching panel's visibility.
                tsmiViewMember.Checked = Not .ViewMember
                tsmiViewMember.PerformClick()
                tsmiViewMemo.Checked = Not .ViewMemo
                tsmiViewMemo.PerformClick()
                tsmiViewSTK.Checked = Not .ViewSTK
                tsmiViewSTK.PerformClick()
                tsmiViewSKP.Checked = Not .ViewSKP
                tsmiViewSKP.PerformClick()
                tsmiViewEGY.Checked = Not .ViewEGY
                tsmiViewEGY.PerformClick()
                dgvSTK.SetDataGridViewTotal(CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain))
                dgvSKP.SetDataGridViewTotal(CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain))
                dgvEGY.SetDataGridViewTotal(CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain))
                .ChangeFlag = blChangeFlag
                .Select()
            End With
        End If
        UpdateFlag = True
    End Sub
    Private Sub tcView_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles tcView.DrawItem
        ' Returns for an index equal to the page count. Normal tabs draw their text shifted left
        ' by half the close button's width, so the text does not sit under the button. tpNew is
        ' centred over its full width.
        If tcView.TabPages.Count = e.Index Then Exit Sub
        Dim s As String = tcView.TabPages(e.Index).Text
        Dim sf As New StringFormat
        Dim rect As RectangleF
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Near
        e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Control, e.Bounds)
        rect = New RectangleF(e.Bounds.X - lblCloseButton.Width \ 2, e.Bounds.Y + 6, e.Bounds.Width, e.Bounds.Height - 6)
        If tcView.TabPages(e.Index) Is tpNew Then
            rect = New RectangleF(e.Bounds.X, e.Bounds.Y + 6, e.Bounds.Width, e.Bounds.Height - 6)
        End If
        e.Graphics.DrawString(s, e.Font, System.Drawing.Brushes.Black, rect, sf)
        If tcView.SelectedIndex >= tcView.TabPages.Count Then Exit Sub
        If Not tcView.SelectedTab Is Nothing AndAlso Not tcView.SelectedTab Is tpNew AndAlso _
           tcView.TabPages.IndexOf(tcView.SelectedTab) = e.Index Then
            lblCloseButton.Left = tcView.Left + e.Bounds.Right - lblCloseButton.Width - 5
            lblCloseButton.Top = tcView.Top + e.Bounds.Top + (e.Bounds.Height - lblCloseButton.Height) \ 2
            ' The close button is hidden when its right edge is within 30 px of the tab control's
            ' right edge. Example: tcView.Right 500 and button Right 475 give 475 ≥ 470, so it is
            ' hidden.
            If lblCloseButton.Right >= tcView.Right - 30 Then
                lblCloseButton.Visible = False
            Else
                lblCloseButton.Visible = True
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Always uses the grid on the selected tab rather than sender. Every column change, handled
    ''' case or not, sets ChangeFlag.
    ''' </summary>
    Private Sub DataGridViewMain_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
        Select Case dgv.Columns.Item(e.ColumnIndex).Name
            Case "InfomationColumn"
                Dim strTemp1 As String = ""
                Dim strTemp2 As String = ""
                Dim row As DataGridViewRow
                ' Each row with a TimeColumn1 value replaces the previous one, so the end-time
                ' boxes show the last such row's TimeColumn1 and TimeColumn3.
                For Each row In dgv.Rows
                    If Convert.ToString(row.Cells("TimeColumn1").Value) <> "" Then
                        strTemp1 = row.Cells("TimeColumn1").Value.ToString
                        strTemp2 = row.Cells("TimeColumn3").Value.ToString
                    End If
                Next
                txtEndTime1.Text = strTemp1
                txtEndTime2.Text = strTemp2
            Case "STKColumn"
                dgvSTK.SetDataGridViewTotal(dgv)
            Case "SKPColumn"
                dgvSKP.SetDataGridViewTotal(dgv)
            Case "EGYColumn"
                dgvEGY.SetDataGridViewTotal(dgv)
            Case "TotalColumn"
                Dim intTemp As Integer
                Dim row As DataGridViewRow
                ' Only rows whose CheckColumn displays as checked are added, and empty totals are
                ' skipped. Example: checked rows 100 and 200 with an unchecked 50 give 300.
                For Each row In dgv.Rows
                    If Not row.Cells("CheckColumn").FormattedValue Then Continue For
                    If Convert.ToString(row.Cells("TotalColumn").Value) <> "" Then
                        intTemp += row.Cells("TotalColumn").Value
                    End If
                Next
                txtTotal.Text = intTemp.ToString()
                dgvSTK.SetDataGridViewTotal(dgv)
                dgvSKP.SetDataGridViewTotal(dgv)
                dgvEGY.SetDataGridViewTotal(dgv)
        End Select
        dgv.ChangeFlag = True
    End Sub
    Private Sub scView1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles scView1.SplitterMoved
        If tcView.SelectedTab Is Nothing OrElse tcView.SelectedTab.Controls.Count = 0 Then Exit Sub
        ' Stores the width to the right of the splitter, not SplitterDistance. Example: client
        ' width 800 and distance 600 store 200. Settings are written to disk on every move.
        Settings.Instance.SplitterDistance1 = scView1.ClientSize.Width - scView1.SplitterDistance
        Settings.SaveToBinaryFile()
    End Sub
    Private Sub TextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartTime1.Enter, txtStartTime2.Enter, txtSetRest1.Enter, txtSetRest2.Enter, txtMultiSetRest1.Enter, txtMultiSetRest2.Enter
        With CType(sender, TextBox)
            .Select(0, .Text.Length)
            ' The text on entry is kept in Tag so Validating can skip the check when the value is
            ' unchanged.
            .Tag = .Text
        End With
    End Sub
    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtStartTime1.Validating, txtStartTime2.Validating, txtSetRest1.Validating, txtSetRest2.Validating, txtMultiSetRest1.Validating, txtMultiSetRest2.Validating
        With CType(sender, TextBox)
            If .Text = .Tag Then Exit Sub
            ' All three pairs are checked together, whichever box is leaving. They form a start
            ' hour:minute and two rest minute:second values inside a fixed date, and IsDate
            ' rejects out-of-range parts. Cancel keeps the focus in the box.
            If Not IsDate("2001/01/01 " & txtStartTime1.Text & ":" & txtStartTime2.Text & ":00") Or _
               Not IsDate("2001/01/01 00:" & txtSetRest1.Text & ":" & txtSetRest2.Text) Or _
               Not IsDate("2001/01/01 00:" & txtMultiSetRest1.Text & ":" & txtMultiSetRest2.Text) Then
                MessageBox.Show("正しい時間を入力してください。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                .Select(0, .Text.Length)
                e.Cancel = True
            Else
                ' A valid value is written back as two digits ("5" becomes "05"). The active grid
                ' is then recalculated with the new times.
                .Text = CType(.Text, Integer).ToString("00")
                With CType(tcView.SelectedTab.Controls.Item(0), DataGridViewMain)
                    .UpdatedgvView()
                End With
            End If
        End With
    End Sub
End Class
