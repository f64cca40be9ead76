''' <summary>
''' Provides the settings dialog that copies values from the shared Settings.Instance into five tab
''' pages when it loads, and writes them back and persists them with Settings.SaveToBinaryFile when
''' OK is pressed. The folder grid mirrors the subfolders of the save path, and edits to it only
''' affect the disk on OK, in the order deletes, renames through temporary names, creations, then
''' the default folder. The member grid is built in code and stored as one delimited string that
''' SetuptpMember parses and btnOK_Click rebuilds. A changed save path can carry the existing
''' folders' .dat files to the new location. Cancel closes without writing anything, because every
''' write to Settings happens in btnOK_Click.
''' </summary>
Public Class dlgSetup

#Region "DLG OK/CANCEL"

    ''' <summary>
    ''' Member grid created in SetuptpMember rather than by the designer, so it is Nothing until
    ''' Load has run; cmsMember_Opening, cmsiMemberDelete_Click and btnOK_Click all rely on that.
    ''' </summary>
    Private dgv As DataGridViewMember
    Private strHoliday() As String
    Private strColor() As String
    Private intRegularSchedule As Integer
    Private DataInFlag As Boolean = False
    ''' <summary>
    ''' Set only by btnWidthReset_Click and read only in btnOK_Click, so the width reset is held
    ''' back until OK and is simply dropped on Cancel.
    ''' </summary>
    Private ResetFlag As Boolean = False

    ''' <summary>
    ''' Fills every tab from Settings; SetuptpView assigns the caption boxes, which fires their
    ''' TextChanged handlers and relabels the check boxes and the member tab as a side effect.
    ''' </summary>
    Private Sub SetupDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SetuptpGeneral()
        Call SetuptpFolder()
        Call SetuptpView()
        Call SetuptpMember()
        Call SetuptpPrint()
    End Sub
    ''' <summary>
    ''' The form disposes itself on close, so each showing of the dialog needs a new instance.
    ''' </summary>
    Private Sub SetupDialog_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strFolderName As String
        Dim strOldPath As String
        Dim strNewPath As String

        Dim strMemberList As String

        ' Checked before anything is changed, so a missing folder leaves Settings and the disk
        ' untouched and puts the user back on the General tab.
        If System.IO.Directory.Exists(txtSavePath.Text) = False Then
            MessageBox.Show("保存先としてしていされたアドレスは存在しません。", "エラー", System.Windows.Forms.MessageBoxButtons.OK)
            tcSetup.SelectedTab = tpGeneral
            txtSavePath.Select()
            Return
        End If

        ' Folder names are joined straight onto the save path, so a path typed without the
        ' trailing "\" gets it here.
        If Not txtSavePath.Text.EndsWith("\") Then txtSavePath.Text &= "\"

        '保存先が変更されている場合
        Dim drMove As DialogResult = DialogResult.Yes
        ' The comparison runs after the backslash is appended, so a typed path that differs from
        ' the stored one only by that backslash counts as unchanged. drMove stays Yes when the
        ' path is unchanged, and that case is inert further down.
        If Settings.Instance.SavePath <> txtSavePath.Text Then
            ' Cancel stops here. Yes moves the files and folders below, No only changes the path.
            drMove = MessageBox.Show("保存先が変更されました。既に存在するファイルおよびフォルダを新しい保存先に移動します。よろしいですか？", _
                               "移動確認", System.Windows.Forms.MessageBoxButtons.YesNoCancel, _
                               System.Windows.Forms.MessageBoxIcon.Asterisk)
            If drMove = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        End If

        ' These values go into Settings before the folder work, so they are kept even if the Try
        ' block below fails part way.
        With Settings.Instance
            .RowCount = CInt(udRowCount.Value)
            .SetRest1 = txtSetRest1.Text
            .SetRest2 = txtSetRest2.Text
            .MultiSetRest1 = txtMultiSetRest1.Text
            .MultiSetRest2 = txtMultiSetRest2.Text
            .DisplayViewFlag = chkDisplayViewFlag.Checked
            .ViewToolBar = chkViewToolBar.Checked
        End With

        ' Only the folder operations are guarded. On an exception the message is shown and the
        ' handler carries on, saving the rest and closing; disk changes made before the failure
        ' stay, and DefaultFolder stays "" if the last pass was not reached.
        Try

            '"フォルダ"ダイアログ内の変更を適応する
            '必ず　１．削除、変更、２．追加、３、デフォルト　としてください。（ぶつかる要素があった場合に無限ループを招く可能性）
            Settings.Instance.DefaultFolder = ""

            '削除されている場合（削除された場合、移動先がないため直ぐに実行してよい）
            For Each row As DataGridViewRow In dgvFolder.Rows
                ' Hidden rows are the ones cmsFolderDelete_Click marked for deletion. A cell
                ' holding Nothing also compares equal to "" in VB, so rows the user added and then
                ' deleted are skipped. Directory.Delete is not recursive, so a folder that still
                ' has subfolders throws here.
                If row.IsNewRow = True Then
                ElseIf row.Visible = False Then
                    '新規入力された場合、初期値は""
                    If row.Cells("OldFolderNameColumn").Value = "" Then Continue For
                    '保存先フォルダパス
                    strOldPath = Settings.Instance.SavePath & row.Cells("OldFolderNameColumn").Value & "\"
                    ' Settings.Instance.SavePath is still the old path at this point, so the
                    ' folders are found where they were loaded from.
                    For Each File As String In System.IO.Directory.GetFiles(strOldPath, "*")
                        System.IO.File.Delete(File)
                    Next File
                    System.IO.Directory.Delete(strOldPath)
                End If
            Next

            '変更されている場合（なるべくここで名前の変更は完了させる）
            For Each row As DataGridViewRow In dgvFolder.Rows
                ' First rename pass: each renamed folder is moved to a free temporary name so that
                ' swapped names cannot collide in the second pass.
                If row.IsNewRow = True Then
                ElseIf row.Visible = False Then
                ElseIf row.Cells("OldFolderNameColumn").Value = "" Then
                    'ここは下のif文を成りたたせないためにある
                ElseIf row.Cells("FolderNameColumn").Value <> row.Cells("OldFolderNameColumn").Value Then
                    ' The candidate is the old name plus a counter. Example: old "A", new "B",
                    ' "A1" already exists and "A2" does not, so the loop ends on "A2". If the
                    ' candidate equals this row's own new name, it falls back to the old name,
                    ' which ends the loop and skips the move.
                    strFolderName = ""
                    Dim i As Integer = 0
                    Do
                        i += 1
                        strFolderName = row.Cells("OldFolderNameColumn").Value & i.ToString
                        For Each folderRow As DataGridViewRow In dgvFolder.Rows
                            If strFolderName = row.Cells("FolderNameColumn").Value Then
                                strFolderName = row.Cells("OldFolderNameColumn").Value
                                Exit For
                            End If
                        Next
                    Loop While strFolderName <> row.Cells("OldFolderNameColumn").Value AndAlso System.IO.Directory.Exists(Settings.Instance.SavePath & strFolderName & "\")
                    'この処理によって変換後のフォルダ名が生成されている
                    If strFolderName <> row.Cells("OldFolderNameColumn").Value Then
                        '保存先フォルダパス
                        System.IO.Directory.Move(Settings.Instance.SavePath & row.Cells("OldFolderNameColumn").Value & "\", Settings.Instance.SavePath & strFolderName & "\")
                        ' Recording the temporary name makes the second pass move from where the
                        ' folder now is.
                        row.Cells("OldFolderNameColumn").Value = strFolderName
                    End If
                End If
            Next

            '変更されている場合' NOTE:２つの処理を行わないとぶつかる都合上この順番です。
            For Each row As DataGridViewRow In dgvFolder.Rows
                ' Second rename pass, from the old or temporary name to the new one. Example swap:
                ' A→B and B→A. Pass one gives A→A1 and B→B1, then this pass gives A1→B and B1→A.
                If row.IsNewRow = True Then
                ElseIf row.Visible = False Then
                ElseIf row.Cells("OldFolderNameColumn").Value = "" Then
                    'ここは下のif文を成りたたせないためにある
                ElseIf row.Cells("FolderNameColumn").Value <> row.Cells("OldFolderNameColumn").Value Then
                    strOldPath = Settings.Instance.SavePath & row.Cells("OldFolderNameColumn").Value & "\"
                    strNewPath = Settings.Instance.SavePath & row.Cells("FolderNameColumn").Value & "\"
                    System.IO.Directory.Move(strOldPath, strNewPath)
                End If
            Next

            '追加されている場合（追加後に行うことは何もない）
            For Each row As DataGridViewRow In dgvFolder.Rows
                ' Rows with an empty old name were typed in by the user and get a new folder;
                ' CreateDirectory does nothing if the folder already exists.
                If row.IsNewRow = True Then
                ElseIf row.Visible = False Then
                Else
                    '新規の場合、初期値は""なので次のIF文が成り立つ
                    If row.Cells("OldFolderNameColumn").Value = "" Then
                        System.IO.Directory.CreateDirectory(Settings.Instance.SavePath & row.Cells("FolderNameColumn").Value & "\")
                    End If

                    ' Every visible row is visited, so a later checked row overrides an earlier
                    ' one; with none checked DefaultFolder stays the "" set above.
                    If CBool(row.Cells("CheckColumn").Value) = True Then
                        Settings.Instance.DefaultFolder = row.Cells("FolderNameColumn").Value
                    End If
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

        ' View-tab values are written after the folder work, so they are saved even if that work
        ' failed.
        With Settings.Instance
            .ViewSecond = chkViewSecond.Checked
            .ViewSetTime = chkViewSetTime.Checked
            .ViewPace = chkViewPace.Checked
            .ViewMember = chkViewMember.Checked
            .ViewMemo = chkViewMemo.Checked
            .ViewSTK = chkViewSTK.Checked
            .ViewSKP = chkViewSKP.Checked
            .ViewEGY = chkViewEGY.Checked
            .MemberText = txtMemberText.Text
            .MemoText = txtMemoText.Text
            .STKText = txtSTKText.Text
            .SKPText = txtSKPText.Text
            .EGYText = txtEGYText.Text
        End With

        ' Restores fixed layout widths for the main window; these values apply only here, on OK
        ' after the reset was confirmed.
        If ResetFlag = True Then
            Settings.Instance.SplitterDistance1 = 200
            Settings.Instance.SplitterDistance2 = 170
            Settings.Instance.STKColumnWidth = 50
            Settings.Instance.SKPColumnWidth = 50
            Settings.Instance.ContentsColumnWidth = 250
            Settings.Instance.EGYColumnWidth = 50
            Settings.Instance.pnlSTKWidth = 170
            Settings.Instance.pnlSKPWidth = 170
            Settings.Instance.pnlEGYWidth = 170
        End If

        ' Rebuilds the member list in the format SetuptpMember parses: one line per row, fields
        ' member, check and point separated by tabs, lines separated by vbCr. For two rows this
        ' gives "m1⇥c1⇥p1⇥CR m2⇥c2⇥p2⇥CR" before the trim below.
        strMemberList = ""
        For Each dgvrow As DataGridViewRow In dgv.Rows
            If dgvrow.IsNewRow = True Then
                Continue For
            End If
            strMemberList &= dgvrow.Cells("MemberColumn").FormattedValue.ToString & vbTab & dgvrow.Cells("CheckColumn").FormattedValue.ToString & vbTab & dgvrow.Cells("PointColumn").FormattedValue.ToString & vbCr
        Next


        ' Drops the final vbCr so that splitting on load yields exactly one entry per row; the
        ' guard keeps Substring from running on an empty string.
        If dgv.Rows.Count > 1 Then strMemberList = strMemberList.Substring(0, strMemberList.Length - 1)
        Settings.Instance.MemberList = strMemberList

        Settings.Instance.PrintOnlyMenu = chkPrintOnlyMenu.Checked

        ' No means keep the files where they are and only switch the path; the move branch below
        ' then sees equal paths and is skipped.
        If drMove = DialogResult.No Then Settings.Instance.SavePath = txtSavePath.Text
        '実際にSavePathの変更が必要ならば、実行する
        If Settings.Instance.SavePath <> txtSavePath.Text Then
            '保存先変更時の処理
            'SavePathから全てのフォルダパスを得る
            Dim dirArray() As String = System.IO.Directory.GetDirectories(Settings.Instance.SavePath)
            ' The folder step above works in the old SavePath, so this move has to come after it.
            ' SavePath is replaced only once the move is done. Paths are built by plain
            ' concatenation, so txtSavePath must end with "\", which the top of this handler sees
            ' to. Only *.dat files are moved.
            For i As Integer = 0 To dirArray.Length - 1
                ' Each top-level folder is recreated under the new path, and only its *.dat files
                ' move. File.Move throws if the target file exists, and nothing in this handler
                ' catches it, so SaveToBinaryFile and Close would not be reached.
                System.IO.Directory.CreateDirectory(txtSavePath.Text & System.IO.Path.GetFileName(dirArray(i)))
                For Each File As String In System.IO.Directory.GetFiles(dirArray(i), "*.dat")
                    'dirArray(i)内の全てのファイルを新しい保存先の同名フォルダへ移動
                    System.IO.File.Move(File, txtSavePath.Text & System.IO.Path.GetFileName(dirArray(i)) & "\" & System.IO.Path.GetFileName(File))
                Next
                '空であれば削除している
                If System.IO.Directory.GetDirectories(dirArray(i)).Length = 0 And _
                    System.IO.Directory.GetFiles(dirArray(i)).Length = 0 Then
                    ' Folders that still hold other files or subfolders stay in the old location.
                    System.IO.Directory.Delete(dirArray(i))
                End If
            Next
            ' This delete is not recursive, so the old folder is deleted only once every emptied
            ' folder was deleted above and nothing else is left in it.
            If System.IO.Directory.GetFileSystemEntries(Settings.Instance.SavePath).Length = 0 Then System.IO.Directory.Delete(Settings.Instance.SavePath)
            Settings.Instance.SavePath = txtSavePath.Text
        End If

        ' Writes every change made above to storage; the OK result lets the caller tell a
        ' confirmed close from Cancel.
        Settings.SaveToBinaryFile()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing was written to Settings or the disk before this point, so hidden folder rows,
    ''' removed members and the pending width reset are all dropped.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region
#Region "tpGeneral"
    ''' <summary>
    ''' Assigning udRowCount.Value throws if the stored count lies outside the control's Minimum and
    ''' Maximum.
    ''' </summary>
    Private Sub SetuptpGeneral()
        udRowCount.Value = Settings.Instance.RowCount
        txtSetRest1.Text = Settings.Instance.SetRest1
        txtSetRest2.Text = Settings.Instance.SetRest2
        txtMultiSetRest1.Text = Settings.Instance.MultiSetRest1
        txtMultiSetRest2.Text = Settings.Instance.MultiSetRest2
        chkDisplayViewFlag.Checked = Settings.Instance.DisplayViewFlag
        chkViewToolBar.Checked = Settings.Instance.ViewToolBar
        txtSavePath.Text = Settings.Instance.SavePath
    End Sub
    Private Sub txtSavePath_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSavePath.Enter
        ' Selecting everything on entry lets a new path be typed straight over the old one.
        txtSavePath.Select(0, txtSavePath.Text.Length)
    End Sub
    Private Sub udRowCount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles udRowCount.Enter
        ' Selects the digits of the current value so the next keystrokes replace it.
        udRowCount.Select(0, udRowCount.Value.ToString.Length)
    End Sub
    ''' <summary>
    ''' Shared by the four rest-time boxes.
    ''' </summary>
    Private Sub tpGeneralTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSetRest1.Validating, txtSetRest2.Validating, txtMultiSetRest1.Validating, txtMultiSetRest2.Validating
        Dim tb As TextBox = CType(sender, TextBox)
        ' Text that is not numeric is refused and keeps the focus in the box. A number is padded
        ' to two digits, for example "5" becomes "05", while "123" stays "123".
        If Not IsNumeric(tb.Text) Then
            MessageBox.Show("正しい時間を入力してください。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
        ' IsNumeric accepts decimals, and CInt rounds to the nearest even integer on a tie: "5.6"
        ' becomes "06", "2.5" becomes "02", and "-3" becomes "-03".
        tb.Text = CInt(tb.Text).ToString("00")
    End Sub

    ''' <summary>
    ''' Starts in the current path when it exists. The chosen path gets a trailing backslash to
    ''' match the form btnOK_Click builds paths from. Cancel leaves the text box as it was.
    ''' </summary>
    Private Sub btnSavePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePath.Click
        Dim dlgFolder As New FolderBrowserDialog()
        dlgFolder.Description = "保存先となるフォルダを選択してください。"
        dlgFolder.ShowNewFolderButton = True
        If System.IO.Directory.Exists(txtSavePath.Text) Then dlgFolder.SelectedPath = txtSavePath.Text
        If dlgFolder.ShowDialog = DialogResult.Cancel Then dlgFolder.Dispose() : Exit Sub
        txtSavePath.Text = dlgFolder.SelectedPath & "\"
        dlgFolder.Dispose()
    End Sub
#End Region
#Region "tpFolder"
#Region "cmsFolder"

    ''' <summary>
    ''' Makes the right-clicked row current before the menu shows, because cmsFolderDelete_Click
    ''' acts on CurrentRow.
    ''' </summary>
    Private Sub cmsFolder_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsFolder.Opening
        '右クリックされたオブジェクトにフォーカスする
        dgvFolder.Select()

        Dim point As Point = dgvFolder.PointToClient(Control.MousePosition)
        Dim hit As DataGridView.HitTestInfo = dgvFolder.HitTest(point.X, point.Y)
        '追加行を右クリックした場合メニューを表示しない。
        If hit.RowIndex = -1 Or hit.RowIndex = dgvFolder.Rows.Count - 1 Then
            e.Cancel = True
        Else
            '行ヘッダーを右クリックした場合、クリックした行が選択されていなければ全選択を解除後クリックした行を選択する。
            '選択されていればそのまま
            If hit.ColumnIndex = -1 Then
                If dgvFolder.SelectedRows.Contains(dgvFolder.Rows(hit.RowIndex)) = False Then
                    ' Setting CurrentCell moves the current row to the clicked one; CheckColumn is
                    ' used because a row-header hit has no column of its own.
                    dgvFolder.CurrentCell = dgvFolder.Rows(hit.RowIndex).Cells("CheckColumn")
                    dgvFolder.Rows(hit.RowIndex).Selected = True
                End If
            Else
                'クリックしたセルが選択されていなければ全選択を解除後クリックしたセルを選択する。
                '選択されていればそのまま
                If dgvFolder.SelectedCells.Contains(dgvFolder.Rows(hit.RowIndex).Cells(hit.ColumnIndex)) = False Then
                    dgvFolder.CurrentCell = dgvFolder.Rows(hit.RowIndex).Cells(hit.ColumnIndex)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only hides the row. The folder and its files are deleted in the first pass of btnOK_Click,
    ''' so Cancel undoes this.
    ''' </summary>
    Private Sub cmsFolderDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsFolderDelete.Click
        If MessageBox.Show(dgvFolder.CurrentRow.Cells("FolderNameColumn").Value.ToString & " を削除してもよろしいですか？", "削除確認", _
                           System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Asterisk) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            dgvFolder.CurrentRow.Visible = False
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Builds the folder grid in code and fills one row per subfolder of the save path. Rows.Add
    ''' passes values by position, so the columns must be added in this order: name, old name, file
    ''' count, check.
    ''' </summary>
    Private Sub SetuptpFolder()
        Dim olColumn As DataGridViewTextBoxColumn
        Dim olCheckColumn As DataGridViewCheckBoxColumn

        'フォルダ名
        olColumn = New DataGridViewTextBoxColumn
        With olColumn
            .Name = "FolderNameColumn"
            .HeaderText = "フォルダ名"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .FillWeight = 50
            .Resizable = DataGridViewTriState.[False]
            .ReadOnly = False
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
        dgvFolder.Columns.Add(olColumn)

        '旧フォルダ名
        olColumn = New DataGridViewTextBoxColumn
        With olColumn
            ' Hidden copy of the on-disk name taken at load. btnOK_Click compares it with
            ' FolderNameColumn to find renames, and treats an empty value as a newly added folder.
            .Name = "OldFolderNameColumn"
            .HeaderText = "旧フォルダ名"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .FillWeight = 50
            .Resizable = DataGridViewTriState.[False]
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .Visible = False
        End With
        dgvFolder.Columns.Add(olColumn)

        'fileCount
        olColumn = New DataGridViewTextBoxColumn
        With olColumn
            ' Counts only the files directly inside each folder, not those in its subfolders.
            .Name = "FileCountColumn"
            .HeaderText = "ファイル数"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .FillWeight = 25
            .Resizable = DataGridViewTriState.[False]
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.NotSortable
        End With
        dgvFolder.Columns.Add(olColumn)


        'DefaultCheck
        olCheckColumn = New DataGridViewCheckBoxColumn
        With olCheckColumn
            .Name = "CheckColumn"
            .HeaderText = "起動表示"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .FillWeight = 25
            ' Rows with no value yet, such as newly typed ones, show as unchecked.
            .DefaultCellStyle.NullValue = False
            .Resizable = DataGridViewTriState.[False]
            .ReadOnly = True
            .SortMode = DataGridViewColumnSortMode.NotSortable
        End With
        dgvFolder.Columns.Add(olCheckColumn)

        ' Directory.GetDirectories throws if SavePath does not exist, and then the Load handler
        ' fails.
        Dim dirArray() As String = System.IO.Directory.GetDirectories(Settings.Instance.SavePath)
        For i As Integer = 0 To dirArray.Length - 1
            Dim strFolderName As String = System.IO.Path.GetFileName(dirArray(i))
            Dim intFileCount As Integer = System.IO.Directory.GetFiles(dirArray(i)).Length
            dgvFolder.Rows.Add( _
                strFolderName, _
                strFolderName, _
                intFileCount, _
                False _
            )
            If strFolderName = Settings.Instance.DefaultFolder Then
                ' The grid has no rows before this loop, so Rows(i) is the row just added for
                ' dirArray(i).
                dgvFolder.Rows(i).Cells("CheckColumn").Value = True
            End If
        Next

        dgvFolder.ContextMenuStrip = cmsFolder

    End Sub
#End Region
#Region "tpView"
    ''' <summary>
    ''' Each caption assignment also fires the matching TextChanged handler below, so the check-box
    ''' labels are correct from the first showing.
    ''' </summary>
    Private Sub SetuptpView()
        chkViewSecond.Checked = Settings.Instance.ViewSecond
        chkViewSetTime.Checked = Settings.Instance.ViewSetTime
        chkViewPace.Checked = Settings.Instance.ViewPace
        chkViewMember.Checked = Settings.Instance.ViewMember
        chkViewMemo.Checked = Settings.Instance.ViewMemo
        chkViewSTK.Checked = Settings.Instance.ViewSTK
        chkViewSKP.Checked = Settings.Instance.ViewSKP
        chkViewEGY.Checked = Settings.Instance.ViewEGY

        txtMemberText.Text = Settings.Instance.MemberText
        txtMemoText.Text = Settings.Instance.MemoText
        txtSTKText.Text = Settings.Instance.STKText
        txtSKPText.Text = Settings.Instance.SKPText
        txtEGYText.Text = Settings.Instance.EGYText
    End Sub
    Private Sub txtEGYText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEGYText.TextChanged
        ' The total check boxes are labelled after the user's own captions, so the label changes
        ' as the caption is typed.
        chkViewEGY.Text = txtEGYText.Text & " トータル 表示"
    End Sub
    Private Sub txtSKPText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSKPText.TextChanged
        chkViewSKP.Text = txtSKPText.Text & " トータル 表示"
    End Sub
    Private Sub txtSTKText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSTKText.TextChanged
        chkViewSTK.Text = txtSTKText.Text & " トータル 表示"
    End Sub
    Private Sub txtMemoText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemoText.TextChanged
        chkViewMemo.Text = txtMemoText.Text & " 表示"
    End Sub
    Private Sub txtMemberText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemberText.TextChanged
        chkViewMember.Text = txtMemberText.Text & " 表示"
        ' The member tab is titled with the member caption as well.
        tpMember.Text = txtMemberText.Text
    End Sub
    Private Sub tpViewTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEGYText.Enter, txtSKPText.Enter, txtSTKText.Enter, txtMemberText.Enter, txtMemoText.Enter
        Dim tb As TextBox = CType(sender, TextBox)
        tb.Select(0, tb.Text.Length)
    End Sub
    ''' <summary>
    ''' Trims each caption before checking it. For the member caption only, one reserved word is
    ''' refused; the check runs after trimming, so surrounding spaces do not get past it.
    ''' </summary>
    Private Sub tpViewTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMemberText.Validating, txtMemoText.Validating, txtSTKText.Validating, txtSKPText.Validating, txtEGYText.Validating
        Dim tb As TextBox = CType(sender, TextBox)

        tb.Text = tb.Text.Trim
        If tb.Name = "txtMemberText" AndAlso tb.Text = "フォルダ" Then
            MessageBox.Show("この欄に フォルダ を指定することはできません。別の文字列を指定してください。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Only raises ResetFlag after confirmation; the actual widths change on OK.
    ''' </summary>
    Private Sub btnWidthReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWidthReset.Click
        If MessageBox.Show("各列幅および表示幅をインストール時の状態に初期化します。", "初期化", _
                           System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Asterisk) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            ResetFlag = True
        End If
    End Sub

#End Region
#Region "tpMember"

#Region "cmsMember"
    ''' <summary>
    ''' Works the same way as cmsFolder_Opening, for the member grid, so that cmsiMemberDelete_Click
    ''' acts on the row that was right-clicked.
    ''' </summary>
    Private Sub cmsMember_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsMember.Opening
        '右クリックされたオブジェクトにフォーカスする
        dgv.Select()

        Dim point As Point = dgv.PointToClient(Control.MousePosition)
        Dim hit As DataGridView.HitTestInfo = dgv.HitTest(point.X, point.Y)
        '追加行を右クリックした場合メニューを表示しない。
        If hit.RowIndex = -1 Or hit.RowIndex = dgv.Rows.Count - 1 Then
            e.Cancel = True
        Else
            '行ヘッダーを右クリックした場合、クリックした行が選択されていなければ全選択を解除後クリックした行を選択する。
            '選択されていればそのまま
            If hit.ColumnIndex = -1 Then
                If dgv.SelectedRows.Contains(dgv.Rows(hit.RowIndex)) = False Then
                    dgv.CurrentCell = dgv.Rows(hit.RowIndex).Cells("CheckColumn")
                    dgv.Rows(hit.RowIndex).Selected = True
                End If
            Else
                'クリックしたセルが選択されていなければ全選択を解除後クリックしたセルを選択する。
                '選択されていればそのまま
                If dgv.SelectedCells.Contains(dgv.Rows(hit.RowIndex).Cells(hit.ColumnIndex)) = False Then
                    dgv.CurrentCell = dgv.Rows(hit.RowIndex).Cells(hit.ColumnIndex)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike folder deletion, the row is removed at once. It still reaches Settings only because
    ''' btnOK_Click rebuilds MemberList from the grid.
    ''' </summary>
    Private Sub cmsiMemberDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiMemberDelete.Click
        If MessageBox.Show(dgv.CurrentRow.Cells("MemberColumn").Value.ToString & " を削除してもよろしいですか？", "削除確認", _
                           System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Asterisk) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            dgv.Rows.Remove(dgv.CurrentRow)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Creates the member grid, places it on tpMember and attaches the context menu. The grid
    ''' exists even when MemberList is empty, which btnOK_Click and the menu handlers rely on.
    ''' </summary>
    Private Sub SetuptpMember()
        With tpMember
            .Padding = New Padding(10)
        End With

        dgv = New DataGridViewMember
        dgv.Name = "dgvMember"
        dgv.Parent = tpMember
        dgv.ContextMenuStrip = Me.cmsMember

        If Settings.Instance.MemberList = "" Then
            Exit Sub
        End If

        ' Each vbCr-separated entry becomes one row. Example: "A⇥x⇥5" fills Member "A", Check "x"
        ' and Point "5".
        Dim strArray() As String = Settings.Instance.MemberList.Split(ControlChars.Cr)

        ' Adds one blank row per entry, so row indexes line up with strArray when the grid starts
        ' empty.
        dgv.Rows.Add(strArray.Length)

        For Each dgvRow As DataGridViewRow In dgv.Rows
            If dgvRow.IsNewRow = True Then
                Continue For
            End If
            Dim strdgvRowString() As String = strArray(dgvRow.Index).Split(ControlChars.Tab)
            ' Every entry needs at least one tab, since field 1 is read unconditionally; an entry
            ' with only two fields leaves Point empty.
            dgvRow.Cells("CheckColumn").Value = strdgvRowString(1)
            dgvRow.Cells("MemberColumn").Value = strdgvRowString(0)
            If strdgvRowString.Length = 3 Then
                dgvRow.Cells("PointColumn").Value = strdgvRowString(2)
            End If
        Next
    End Sub
#End Region
#Region "tpPrint"
    ''' <summary>
    ''' The print tab has only one option.
    ''' </summary>
    Private Sub SetuptpPrint()
        chkPrintOnlyMenu.Checked = Settings.Instance.PrintOnlyMenu
    End Sub
#End Region

End Class
