' Handles the main window's start-up, shutdown, tab closing and File, Edit and auto-input menus,
' each acting on the grid that sits as the first control of the selected tab. Start-up creates the
' per-user data folder and settings file, restores splitter positions, sizes the owner-drawn tabs
' and fills the folder and file lists. Cut and copy keep the picked block in the form-wide
' ccClipboard, which paste, undo, redo, clear and row edits read and then reset. Closing a tab or
' the window asks about each changed grid, and a tab named "自動入力データ" is always saved through
' tsmiAutoInputSave instead of SaveProccess.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "起動時チェック"
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '起動フォルダのチェック(もし無ければ作る)
        strDataPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.CompanyName & "\" & Application.ProductName)
        ' strDataPath is the same per-user folder that the auto-input handlers rebuild on their
        ' own to find DefaultData.dat, so both places must keep the same company and product path.
        If Not Directory.Exists(strDataPath) Then
            Directory.CreateDirectory(strDataPath)
        End If

        '設定ファイルの有無を確認する（もし無ければデフォルト生成する）
        If Not File.Exists(Settings.GetSettingPath) Then
            ' A missing settings file is written out once at start, so later reads of
            ' Settings.Instance find a file.
            Settings.SaveToBinaryFile()
        End If

        'アプリケーションのバージョンを自動取得してタイトルに設定
        CheckApplicationVersion()

        '直前データの復元
        scView1.Panel2MinSize = 200
        ' Splitter positions are stored as distances from the right or bottom edge. For example, a
        ' 1000 pixel wide split with a saved value of 300 puts the splitter at 700, so the right
        ' pane keeps its size when the window size changes. The minimum pane size is set first so
        ' that it bounds this value, and a value that the control rejects is dropped, leaving the
        ' designer position.
        Try
            scView1.SplitterDistance = scView1.ClientSize.Width - Settings.Instance.SplitterDistance1
        Catch ex As Exception
        End Try
        scView2.Panel2MinSize = 150
        Try
            scView2.SplitterDistance = scView2.ClientSize.Height - Settings.Instance.SplitterDistance2
        Catch ex As Exception
        End Try

        '各種データの確認
        DataCheck()

        '印刷関連データのセット
        SetpdDocument()

        ' SetView runs after DataCheck and SetpdDocument, so the view is built from data that has
        ' already been checked.
        SetView()

        '閉じるボタン設定
        lblCloseButton.Font = New Font("Marlett", 9)
        lblCloseButton.Visible = False
        lblCloseButton2.Font = New Font("Marlett", 9)
        lblCloseButton2.ForeColor = Color.Gray
        lblCloseButton2.Visible = False

        lblLeftButton.Font = New Font("Marlett", 9)
        lblRightButton.Font = New Font("Marlett", 9)

        '日付文字列の表示サイズを元にタブのサイズを設定する
        Dim gr As Graphics = tcView.CreateGraphics
        ' Each fixed tab is as wide as a placeholder date label plus the close button plus 4
        ' pixels, and 1.5 times the text height, so that the owner-drawn label and close button
        ' fit.
        tcView.ItemSize = New Size(CInt(gr.MeasureString("****/**/**-**", tcView.Font).Width + lblCloseButton.Width + 4), CInt(gr.MeasureString("****/**/**-**", tcView.Font).Height * 1.5))
        gr.Dispose()
        tcView.SizeMode = TabSizeMode.Fixed   'サイズを固定
        tcView.DrawMode = TabDrawMode.OwnerDrawFixed       '自分で描画
        ' Each -1 then 0 pair is a real index change, so the selection change handling runs for
        ' tab 0 even if tab 0 was already selected.
        tcView.SelectedIndex = -1   '手動タブ選択可能に設定
        tcView.SelectedIndex = 0
        tcView.SelectedIndex = -1
        tcView.SelectedIndex = 0

        'フォルダ一覧の取得（比較前のものが残っているとバグるため）
        SetdgvCalendar()
        ' The folder list is filled after the tabs are set up, and the file list is filled after
        ' the folder list.
        SetcbFile()

        'ファイルリストボックスをコントロール
        lbFile.DrawMode = DrawMode.OwnerDrawFixed
        lbFile.ItemHeight = 18

        '表示メンバー指定部に現在の日付を設定
        lblMonth.Text = Now.ToString("yyyy年MM月")

    End Sub

    ''' <summary>
    ''' Runs once the window is first shown. If KeyCheck("U") fails, the key dialog is shown, and
    ''' cancelling it closes the form, which goes through FormClosing like any other close.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        'ライセンスキーが登録されているかを仮チェック
        If Not KeyCheck("U") Then
            Dim dlgKey As New dlgLicenceKey
            If dlgKey.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
                Me.Close()
            End If
            dlgKey.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Each time the window becomes active, the highlight of the last cut or copy is dropped if the
    ''' system clipboard now holds other text. ccClipboard itself is kept, and paste rejects it
    ''' later because its text no longer matches.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        'クリップボードとカットデータのテキストを比較し異なっていた場合に選択色を元に戻す
        If ccClipboard IsNot Nothing AndAlso ccClipboard.ClipboardText <> Clipboard.GetText Then
            ccClipboard.dgvColorSet(False)
        End If
    End Sub

    ''' <summary>
    ''' Checks every tab before closing. tpNew and unchanged grids are skipped. For each changed
    ''' grid the tab is selected first, because tsmiAutoInputSave acts on the selected tab. Choosing
    ''' No moves on to the next tab, while Cancel or a failed save stops the close at that tab. Tabs
    ''' that were already saved stay saved.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'タブを一つずつ確認する
        For Each tp As TabPage In tcView.TabPages
            'タブがTPNewであればスキップ
            If tp Is tpNew Then
                '変更されていないならスキップ
            ElseIf CType(tp.Controls(0), DataGridViewMain).ChangeFlag = False Then

            Else
                'この時点でタブ選択を行う
                tcView.SelectedTab = tp

                If tp.Text = "自動入力データ" Then
                    ' Cancelling the confirmation inside tsmiAutoInputSave does not cancel the
                    ' window close.
                    tsmiAutoInputSave.PerformClick()
                Else

                    '保存するか確認を行う
                    Select Case MessageBox.Show(tp.Text & " は更新されています。保存しますか？", "保存確認", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
                        Case Windows.Forms.DialogResult.Yes
                            '保存処理を行う
                            If SaveProccess() = False Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case Windows.Forms.DialogResult.No
                            Continue For
                        Case Else
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mono validates every child control when the form closes; .NET validates only the active one.
    ''' </summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes the form as soon as it has closed.
        Me.Dispose()
    End Sub

#End Region

#Region "タブ閉じるボタンマウス操作"
    ''' <summary>
    ''' The two close labels and the two member arrow labels share the same pressed look. They sink
    ''' on mouse down and go flat on mouse up or when the pointer leaves.
    ''' </summary>
    Private Sub lblCloseButton_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblCloseButton.MouseDown, lblCloseButton2.MouseDown

        'マウスダウン時に押下状態の表示にする
        With CType(sender, Label)
            .BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        End With
    End Sub

    Private Sub lblCloseButton_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblCloseButton.MouseUp, lblCloseButton2.MouseUp

        'マウスクリック終了時に通常の表示に戻す
        With CType(sender, Label)
            .BorderStyle = System.Windows.Forms.BorderStyle.None
        End With
    End Sub

    Private Sub lblCloseButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCloseButton.MouseLeave, lblCloseButton2.MouseLeave

        'マウスクリック離脱時に強制的に通常の表示に戻す
        With CType(sender, Label)
            .BorderStyle = System.Windows.Forms.BorderStyle.None
        End With
    End Sub

    ''' <summary>
    ''' Closes a tab after offering to save it, using the same prompt as FormClosing. Choosing No
    ''' falls through and closes the tab without saving. Cancel, or a failed save, keeps the tab
    ''' open.
    ''' </summary>
    Private Sub lblCloseButton_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblCloseButton.MouseClick, lblCloseButton2.MouseClick

        With CType(sender, Label)
            If .Equals(lblCloseButton2) Then
                ' lblCloseButton2 acts on the tab at intNowTabIdx, so that tab is selected first.
                ' The rest of the handler then works on SelectedTab, just as it does for
                ' lblCloseButton.
                tcView.SelectedTab = tcView.TabPages(intNowTabIdx)
            End If
        End With

        ' The grid is taken before the tab is disposed, because the tab's controls are gone
        ' afterwards.
        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        If dgv.ChangeFlag Then
            If tcView.SelectedTab.Text = "自動入力データ" Then
                tsmiAutoInputSave.PerformClick()
            Else
                '保存するか確認を行う
                Select Case MessageBox.Show(tcView.SelectedTab.Text & " は更新されています。保存しますか？", "保存確認", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
                    Case Windows.Forms.DialogResult.Yes
                        '保存処理を行う
                        If SaveProccess() = False Then
                            Exit Sub
                        End If
                    Case Windows.Forms.DialogResult.No

                    Case Else
                        Exit Sub
                End Select
            End If
        End If

        'タブが無くなると表示されている内容も無くなるので、先にdgvのメモリ開放を行う
        dgv.Dispose()

        'クリックされたタブを探して削除する
        tcView.SelectedTab.Dispose()
        ' .NET then selects the first tab and raises SelectedIndexChanged; Mono does neither.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then tcView.SelectedIndex = -1 : tcView.SelectedIndex = 0

        With CType(sender, Label)
            If .Equals(lblCloseButton2) Then
                ' The second close label is hidden only after it has closed a tab.
                lblCloseButton2.Visible = False
            End If
        End With

    End Sub
#End Region

#Region "メンバー変更操作"
    Private Sub lblButton_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRightButton.MouseDown, lblLeftButton.MouseDown

        'マウスダウン時に押下状態の表示にする
        With CType(sender, Label)
            .BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        End With
    End Sub

    Private Sub lblButton_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRightButton.MouseUp, lblLeftButton.MouseUp

        'マウスクリック終了時に通常の表示に戻す
        With CType(sender, Label)
            .BorderStyle = System.Windows.Forms.BorderStyle.None
        End With
    End Sub

    Private Sub lblButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRightButton.MouseLeave, lblLeftButton.MouseLeave

        'マウスクリック離脱時に強制的に通常の表示に戻す
        With CType(sender, Label)
            .BorderStyle = System.Windows.Forms.BorderStyle.None
        End With
    End Sub

    ''' <summary>
    ''' Both arrow labels make the same call with the current member text. Which arrow was clicked
    ''' is not passed on here.
    ''' </summary>
    Private Sub lblButton_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRightButton.MouseClick, lblLeftButton.MouseClick

        'pnlMemberの更新
        SetpnlMember(lblMember.Text)

    End Sub
#End Region

#Region "ファイル関連操作"
    Private Sub tsmiNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNew.Click

        SetNewTabPage()
    End Sub

    Private Sub tsmiOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOpen.Click

    End Sub

    ''' <summary>
    ''' The auto-input tab is saved through its own menu item. Any other tab goes through
    ''' SaveProccess, and the file list is then reloaded whether or not the save succeeded.
    ''' </summary>
    Private Sub tsmiSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSave.Click

        If tcView.SelectedTab.Text = "自動入力データ" Then
            tsmiAutoInputSave.PerformClick()
        Else
            '保存処理を行う
            SaveProccess()

            'ファイルリストボックスをリフレッシュ
            Dim tempIndex As Integer = cbFolder.SelectedIndex

            ' Setting the same index again would not count as a change, so going through -1 forces
            ' the folder's selection change handling to run again and refill the file list.
            cbFolder.SelectedIndex = -1
            cbFolder.SelectedIndex = tempIndex

        End If

    End Sub

    ''' <summary>
    ''' Copies old-format .dat files from a chosen folder into the folder picked in cbFolder. The
    ''' source folder is asked for first and the save folder is checked last, so cancelling or
    ''' failing at any step copies nothing.
    ''' </summary>
    Private Sub tsmiImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiImport.Click

        'インポート元のフォルダ選択ダイアログの表示
        Dim fbdDiffFolder As New FolderBrowserDialog
        fbdDiffFolder.Description = "インポートするVer.2.00のデータフォルダを選択してください。"
        fbdDiffFolder.ShowNewFolderButton = True
        fbdDiffFolder.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        'インポートするフォルダパスを取得
        If fbdDiffFolder.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            fbdDiffFolder.Dispose()
            Exit Sub
        End If

        'インポートして良いか確認する
        If MessageBox.Show("現在の保存先となるフォルダにVer.2.00のデータをインポートします。", "インポート確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Cancel Then
            fbdDiffFolder.Dispose()
            Exit Sub
        End If

        'フォルダ選択が必要であることをチェック
        If cbFolder.SelectedIndex = -1 Then
            MessageBox.Show("保存先となるフォルダが設定されていません。フォルダ設定後、再度実行してください。", "インポートエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fbdDiffFolder.Dispose()
            Exit Sub
        End If

        'datファイルを取り出す
        Dim strFiles() As String = Directory.GetFiles(fbdDiffFolder.SelectedPath & "\", "*.dat")
        Dim intTransCount As Integer = 0
        For Each strFile As String In strFiles

            Dim strFileName As String = Path.GetFileName(strFile)

            'ファイル名が日付形式であるかをチェック
            If (strFileName.Length <> 14) OrElse (Not IsDate(strFileName.Insert(6, "/").Insert(4, "/").Substring(0, 10))) Then
                Continue For
            End If

            ' SavePath must end with a path separator. A file whose name is already in the target
            ' folder is skipped, so the data there is kept, and is not counted.
            If File.Exists(Settings.Instance.SavePath & cbFolder.Text & "\" & strFileName) Then Continue For
            File.Copy(strFile, Settings.Instance.SavePath & cbFolder.Text & "\" & strFileName)
            intTransCount += 1
        Next
        ' The count shows only the files actually copied, so files that were skipped because of
        ' their name or because they already existed are not included.
        MessageBox.Show(intTransCount.ToString & " 件のVer.2.00データをインポートしました。", "インポート完了")

        'ファイルリストボックスをリフレッシュ
        Dim tempIndex As Integer = cbFolder.SelectedIndex
        cbFolder.SelectedIndex = -1
        cbFolder.SelectedIndex = tempIndex

        '終了処理
        fbdDiffFolder.Dispose()

    End Sub

    Private Sub tsmiPrintSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPrintSetup.Click

        '現在選択されているプリンタのページ設定を開く
        PrintSetupDialogShow()
    End Sub

    ''' <summary>
    ''' dgvPrint is the form-level grid that the preview and print code read, so it must be set
    ''' before the preview dialog is created or Print is called.
    ''' </summary>
    Private Sub tsmiPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPrintPreview.Click

        'DataGridViewの指定
        dgvPrint = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        'プレビュー画面の実行(プリンタの存在確認後に表示する)
        Dim inst As dlgPreview = New dlgPreview()
        ' The preview opens only when CheckPrinter reports a printer. Otherwise the dialog is
        ' disposed without being shown.
        If CheckPrinter() Then
            inst.ShowDialog()
        Else
            inst.Dispose()
        End If
    End Sub

    Private Sub tsmiPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPrint.Click

        '印刷対象の指定
        dgvPrint = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        '印刷の実行
        Print()

    End Sub

    ''' <summary>
    ''' Goes through Close, so FormClosing still asks about every changed tab.
    ''' </summary>
    Private Sub tsmiExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiExit.Click

        'フォームを閉じる（同時に項目更新・記録）
        Me.Close()
    End Sub
#End Region

#Region "編集関連操作"
    ''' <summary>
    ''' Enables Edit items from the selected grid's state each time the menu drops down. Undo needs
    ''' UndoIndex above 0. Redo needs UndoIndex below 9 and a non-empty snapshot in the next slot.
    ''' Paste needs text on the clipboard. Row insert needs a selected row or an empty grid.
    ''' </summary>
    Private Sub miEdit_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEdit.DropDownOpening
        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        '元に戻すはクリック処理内で行う
        tsmiUndo.Enabled = (dgv.UndoIndex <> 0)
        'やり直しはユーザーが選択した次を含め空白でなかったら
        tsmiRedo.Enabled = If(dgv.UndoIndex = 9 OrElse dgv(dgv.UndoIndex + 1) = "", False, True)

        tsmiPaste.Enabled = Clipboard.ContainsText

        tsmiRowInsert.Enabled = (dgv.SelectedRows.Count <> 0) Or (dgv.Rows.Count = 0)
        tsmiRowDelete.Enabled = (dgv.SelectedRows.Count <> 0)
    End Sub

    ''' <summary>
    ''' Undo and Redo are turned back on when the menu closes, so they stay usable while the menu is
    ''' shut. Their click handlers repeat the same checks themselves.
    ''' </summary>
    Private Sub miEdit_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEdit.DropDownClosed

        tsmiUndo.Enabled = True
        tsmiRedo.Enabled = True
    End Sub

    ''' <summary>
    ''' Steps back one snapshot in the grid's history. Any pending cut or copy is dropped, UndoIndex
    ''' is lowered, and then the grid is rebuilt from the string stored at that index.
    ''' </summary>
    Private Sub tsmiUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiUndo.Click

        '選択タブが無ければ処理を行わない
        If tcView.SelectedTab Is Nothing Then
            Exit Sub
        End If

        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        'Undoデータがあった場合は表を書き換える
        If dgv.UndoIndex = 0 Then
            Exit Sub
        End If

        '前処理
        If Not (ccClipboard Is Nothing) Then
            ccClipboard.dgvColorSet(False)
            ccClipboard = Nothing
        End If
        dgv.UndoIndex -= 1

        'フォーカスの場所を格納しておく
        Dim intRow As Integer = dgv.CurrentCell.RowIndex
        Dim intCol As Integer = dgv.CurrentCell.ColumnIndex

        ' UndoFlag stays off only while the stored snapshot is reloaded and the view is updated,
        ' and it is turned back on straight after.
        dgv.UndoFlag = False        '既にあるデータを読み込んでいるため

        '進捗状況
        tsslInfo.Text = "元に戻す　実行中..."       'Undoの旨を表示する
        Me.Refresh()

        SetDataGridView(dgv, dgv(dgv.UndoIndex), tspbInfo)

        '日付桁数の場所を統一
        dgv.UpdatedgvView()

        'Undoフラグを立てる
        dgv.UndoFlag = True

        'フォーカスを移動し直す
        If intRow > dgv.Rows.Count - 1 Then
            intRow = dgv.Rows.Count - 1
        End If
        dgv.CurrentCell = dgv.Rows(intRow).Cells(intCol)

        ' The progress bar is bumped once to show that the work is done, and then reset to its
        ' minimum for the next run.
        tspbInfo.Value += 1
        tsslInfo.Text = ""
        Me.Refresh()

        tspbInfo.Value = tspbInfo.Minimum
    End Sub

    ''' <summary>
    ''' Mirrors undo, but moves forward one slot. It stops at slot 9 or at the first empty snapshot,
    ''' using the same test that decides whether the menu item is enabled.
    ''' </summary>
    Private Sub tsmiRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRedo.Click
        '選択タブが無ければ処理を行わない
        If tcView.SelectedTab Is Nothing Then
            Exit Sub
        End If

        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        'Redoデータがあった場合は表を書き換える
        If dgv.UndoIndex = 9 OrElse dgv(dgv.UndoIndex + 1) = "" Then
            Exit Sub
        End If

        '前処理
        If Not (ccClipboard Is Nothing) Then
            ccClipboard.dgvColorSet(False)
            ccClipboard = Nothing
        End If
        dgv.UndoIndex += 1

        'フォーカスの場所を格納しておく
        Dim intRow As Integer = dgv.CurrentCell.RowIndex
        Dim intCol As Integer = dgv.CurrentCell.ColumnIndex

        dgv.UndoFlag = False        '既にあるデータを読み込んでいるため

        tsslInfo.Text = "やり直し　実行中..."         'Redoの旨を表示する
        Me.Refresh()

        SetDataGridView(dgv, dgv(dgv.UndoIndex), tspbInfo)
        dgv.UpdatedgvView()
        dgv.UndoFlag = True

        'フォーカスを移動し直す
        If intRow > dgv.Rows.Count - 1 Then
            intRow = dgv.Rows.Count - 1
        End If
        dgv.CurrentCell = dgv.Rows(intRow).Cells(intCol)

        tspbInfo.Value += 1
        tsslInfo.Text = ""
        Me.Refresh()

        tspbInfo.Value = tspbInfo.Minimum
    End Sub

    ''' <summary>
    ''' Cut and copy differ here only in the highlight colour they give ClipboardClass. Any earlier
    ''' highlight is dropped first, and the new object replaces the old one in ccClipboard. Cut does
    ''' not clear the source cells at this point.
    ''' </summary>
    Private Sub tsmiCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCut.Click
        '選択タブが無ければ処理を行わない
        If tcView.SelectedTab Is Nothing Then
            Exit Sub
        End If

        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        '選択範囲がなければ処理を終了する
        If dgv.GetClipboardContent Is Nothing Then
            Exit Sub
        End If

        '既にクリップボードを取得している物があればクリア
        If Not (ccClipboard Is Nothing) Then
            ccClipboard.dgvColorSet(False)
        End If

        'データの取得
        ccClipboard = New ClipboardClass(dgv, Color.Silver)

    End Sub

    Private Sub tsmiCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCopy.Click
        '選択タブが無ければ処理を行わない
        If tcView.SelectedTab Is Nothing Then
            Exit Sub
        End If

        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        '選択範囲がなければ処理を終了する
        If dgv.GetClipboardContent Is Nothing Then
            Exit Sub
        End If

        '既にクリップボードを取得している物があればクリア
        If Not (ccClipboard Is Nothing) Then
            ccClipboard.dgvColorSet(False)
        End If

        'データの取得
        ccClipboard = New ClipboardClass(dgv, Color.DimGray)

    End Sub

    ''' <summary>
    ''' Data that came from this program's own cut or copy is pasted as a block into the same column
    ''' range. Other clipboard text is pasted into the current cell only. Anything else is refused.
    ''' </summary>
    Private Sub tsmiPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPaste.Click
        '選択タブが無ければ処理を行わない
        If tcView.SelectedTab Is Nothing Then
            Exit Sub
        End If

        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        '単体のコントロールを編集中であり、そちらにテキストデータの貼り付けがなされる場合は処理を終了する
        If dgv.EditingControl Is Nothing = False Then
            Exit Sub
        End If

        'データの貼り付け
        If Clipboard.ContainsData(DataFormats.CommaSeparatedValue) Then

            ' A block paste needs a recorded cut or copy whose text still equals the clipboard
            ' text, and the current column must equal the block's left column. This keeps each
            ' value under the column it was copied from.
            If (Not (ccClipboard Is Nothing)) AndAlso ccClipboard.ClipboardText <> "" Then

                If ccClipboard.ClipboardText <> Clipboard.GetText Then
                    MessageBox.Show("異なる形式のデータを貼り付けることはできません。", "貼り付けエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If ccClipboard.Left <> dgv.CurrentCell.ColumnIndex Then
                    MessageBox.Show("異なる列に貼り付けることはできません。", "貼り付けエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If (dgv.CurrentCell.RowIndex + ccClipboard.Height > dgv.Rows.Count) Then
                    ' Rows are added when the block would run past the end. For example, with the
                    ' current row at 8, a height of 3 and 10 rows, 11 is more than 10, so
                    ' (8+3)-10+1 = 2 rows are added, giving 12.
                    dgv.Rows.Add((dgv.CurrentCell.RowIndex + ccClipboard.Height) - dgv.Rows.Count + 1)
                End If
                ccClipboard.dgvColorSet(True)       'とりあえずカットの時のみ有効（コピーの場合はカットしたデータはゴミ）

                ' Each source cell at (column, row) lands at the same column, in the row offset
                ' from the current row by its distance from the block's top. Read-only columns in
                ' the target are not written.
                For intRow As Integer = ccClipboard.Top To ccClipboard.Bottom
                    For intCol As Integer = ccClipboard.Left To ccClipboard.Right
                        '書式設定を通した項目に関しては値を書き換えない
                        If dgv.Columns(intCol).ReadOnly Then
                            Continue For
                        End If

                        ' Empty and emptied (DBNull) source cells are stored as DBNull rather than "".
                        If Convert.ToString(ccClipboard.Item(intCol - ccClipboard.Left, intRow - ccClipboard.Top)) = "" Then
                            dgv.Rows(dgv.CurrentCell.RowIndex + (intRow - ccClipboard.Top)).Cells(intCol).Value = DBNull.Value
                        Else
                            dgv.Rows(dgv.CurrentCell.RowIndex + (intRow - ccClipboard.Top)).Cells(intCol).Value = ccClipboard.Item(intCol - ccClipboard.Left, intRow - ccClipboard.Top)
                        End If
                    Next
                Next
            Else
                MessageBox.Show("異なる形式のデータを貼り付けることはできません。", "貼り付けエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        ElseIf Clipboard.ContainsText() Then
            'テキストデータであれば、タブと改行を取り除いて現在のセルに貼り付ける
            Dim strText As String = Clipboard.GetText
            ' Only tab characters and CR+LF pairs are removed, so multi-cell text is joined into
            ' one value. That value is written only when the current cell is editable and not in
            ' column 0.
            strText = strText.Replace(vbTab, "").Replace(vbCrLf, "")
            If dgv.CurrentCell.ColumnIndex <> 0 And dgv.CurrentCell.ReadOnly = False Then
                dgv.CurrentCell.Value = strText
            End If
        Else
            MessageBox.Show("異なる形式のデータを貼り付けることはできません。", "貼り付けエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '日付桁数の場所を統一
        dgv.UpdatedgvView()
    End Sub

    ''' <summary>
    ''' Empties every selected cell by setting it to DBNull, in all columns, after dropping any
    ''' pending cut or copy.
    ''' </summary>
    Private Sub tsmiClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiClear.Click

        '既にクリップボードを取得している物があればクリア
        If Not (ccClipboard Is Nothing) Then
            ccClipboard.dgvColorSet(False)
            ccClipboard = Nothing
        End If

        'データの削除
        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)
        For intIdx As Integer = 0 To dgv.SelectedCells.Count - 1
            If dgv.SelectedCells(intIdx).ColumnIndex = 0 Then
                dgv.SelectedCells(intIdx).Value = DBNull.Value
            Else
                dgv.SelectedCells(intIdx).Value = DBNull.Value
            End If
        Next

        '日付桁数の場所を統一
        dgv.UpdatedgvView()
    End Sub

    ''' <summary>
    ''' Inserts as many blank rows as there are selected rows, placed above the topmost selected
    ''' row. For example, with rows 3 and 5 selected, 2 rows are inserted at index 3. An empty grid
    ''' just gets one row.
    ''' </summary>
    Private Sub tsmiRowInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRowInsert.Click
        '既にクリップボードを取得している物があればクリア
        If Not (ccClipboard Is Nothing) Then
            ccClipboard.dgvColorSet(False)
            ccClipboard = Nothing
        End If

        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        '行が空なら1行追加
        If dgv.Rows.Count = 0 Then
            dgv.Rows.Add()
            dgv.UpdatedgvView()
            Exit Sub
        End If

        '上から順に行を判定し、一番上の選択されている行インデックスを取得する
        Dim intIdx As Integer = dgv.Rows.Count - 1
        For Each dgvRow As DataGridViewRow In dgv.SelectedRows
            If dgvRow.Index < intIdx Then
                intIdx = dgvRow.Index
            End If
        Next

        '選択された行を挿入する（選択行数分）
        dgv.Rows.Insert(intIdx, dgv.SelectedRows.Count)

        '日付桁数の場所を統一
        dgv.UpdatedgvView()
    End Sub

    Private Sub tsmiRowDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRowDelete.Click

        '既にクリップボードを取得している物があればクリア
        If Not (ccClipboard Is Nothing) Then
            ccClipboard.dgvColorSet(False)
            ccClipboard = Nothing
        End If

        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        ' Rows are removed from the end of SelectedRows backwards, because each removal shrinks
        ' that collection.
        For intIdx As Integer = dgv.SelectedRows.Count - 1 To 0 Step -1
            dgv.Rows.Remove(dgv.SelectedRows.Item(intIdx))
        Next

        '空っぽになったら1行追加する
        If dgv.Rows.Count = 0 Then
            dgv.Rows.Add()
        End If

        '日付桁数の場所を統一
        dgv.UpdatedgvView()
    End Sub

    Private Sub tsmiSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSearch.Click
        ' The search dialog gets this form and runs modally.
        Dim dlg As New dlgSearch(Me)
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Moves non-blank rows up in order and empties the rows left at the bottom. For example, rows
    ''' A, blank, B become A, B, blank. Read-only columns are neither copied nor cleared, so they
    ''' stay with their row position.
    ''' </summary>
    Private Sub tsmiOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOrder.Click
        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)

        Dim idx As Integer = 0

        '前から詰めていく（空白で無い事をチェックする）
        For Each rowItem As DataGridViewRow In dgv.Rows

            '空白行を探す（空白づめを行わない点に注意）
            Dim bolBlankRow As Boolean = True

            ' A row counts as blank only when CheckColumn is checked and every editable column
            ' except column 0 is empty. An unchecked row is kept even if its text is empty.
            If rowItem.Cells.Item("CheckColumn").FormattedValue = False Then
                bolBlankRow = False
            End If

            If bolBlankRow Then
                For Each colItem As DataGridViewColumn In dgv.Columns
                    If colItem.ReadOnly Or colItem.Index = 0 Then Continue For

                    If Convert.ToString(rowItem.Cells(colItem.Index).Value) <> "" Then
                        bolBlankRow = False
                        Exit For
                    End If
                Next
            End If

            ' idx never goes past the index of the row being read, so a row is written to only
            ' after it has been read.
            If bolBlankRow = False Then
                For Each colItem As DataGridViewColumn In dgv.Columns
                    If colItem.ReadOnly Then Continue For

                    dgv.Rows(idx).Cells(colItem.Index).Value = rowItem.Cells(colItem.Index).Value
                Next

                idx += 1
            End If
        Next

        '残った部分を空にする
        For intRow As Integer = idx To dgv.Rows.Count - 1
            For Each colItem As DataGridViewColumn In dgv.Columns
                If colItem.ReadOnly Then Continue For

                dgv.Rows(intRow).Cells(colItem.Index).Value = DBNull.Value
            Next
        Next

        '日付桁数の場所を統一
        dgv.UpdatedgvView()
    End Sub

#End Region

#Region "自動入力データ関連"
    ''' <summary>
    ''' Open and Delete are enabled only while DefaultData.dat exists in the per-user data folder.
    ''' This is checked each time the menu drops down.
    ''' </summary>
    Private Sub tsmiAutoInput_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiAutoInput.DropDownOpening
        'デフォルトデータの有無チェック
        Dim strPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.CompanyName & "\" & Application.ProductName)

        tsmiAutoInputOpen.Enabled = File.Exists(strPath & "\DefaultData.dat")
        tsmiAutoInputDelete.Enabled = File.Exists(strPath & "\DefaultData.dat")
    End Sub

    ''' <summary>
    ''' After the file is read, the selected tab is renamed "自動入力データ", and that name sends its later
    ''' saves through tsmiAutoInputSave.
    ''' </summary>
    Private Sub tsmiAutoInputOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAutoInputOpen.Click
        '開く動作(データフォルダのデフォルトデータを開く)
        Dim strPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.CompanyName & "\" & Application.ProductName)
        ReadProccess(strPath & "\DefaultData.dat")
        tcView.SelectedTab.Text = "自動入力データ"
    End Sub

    ''' <summary>
    ''' Writes the selected grid to DefaultData.dat after an OK/Cancel prompt. Cancelling leaves the
    ''' tab's name and change flag as they were.
    ''' </summary>
    Private Sub tsmiAutoInputSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAutoInputSave.Click

        'フォルダを保存先にする(データフォルダのデフォルトデータ)
        If MessageBox.Show("このデータを自動入力データとして保存します。よろしいですか？", "自動入力データ", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Dim strPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.CompanyName & "\" & Application.ProductName)
        WriteProccess(strPath & "\DefaultData.dat")
        tcView.SelectedTab.Text = "自動入力データ"
        Dim dgv As DataGridViewMain = CType(tcView.SelectedTab.Controls(0), DataGridViewMain)
        ' Clearing ChangeFlag stops the closing and tab-close prompts from asking about this grid
        ' again.
        dgv.ChangeFlag = False
    End Sub

    Private Sub tsmiAutoInputDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAutoInputDelete.Click
        '削除動作
        If MessageBox.Show("保存されている自動入力データを削除します。よろしいですか？", "削除確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Dim strPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.CompanyName & "\" & Application.ProductName)
        ' Only the stored file is deleted. An open auto-input tab stays open with its current
        ' data.
        File.Delete(strPath & "\DefaultData.dat")
    End Sub
#End Region

End Class
