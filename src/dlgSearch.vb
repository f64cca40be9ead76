''' <summary>
''' Searches the text of the files in every folder listed in the main form's folder box and opens
''' each match there, one match per click. The Load handler builds strFile, a list of "file name,
''' tab, directory, tab, folder" entries sorted by name in descending order, and sets SearchIndex,
''' the next entry to read. btnSearch_Click resumes from SearchIndex, so repeated clicks step
''' through later matches until the list runs out. On a hit it sets the main form's folder, month
''' label, calendar cell and file list entry, then clicks the main form's open menu item.
''' </summary>
Public Class dlgSearch
    Dim frm As frmMain
    Dim strFile() As String
    Dim SearchIndex As Integer

    Public Sub New(ByVal f As frmMain)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        frm = f

        '選択中のデータグリッドビュー内でセルが選択されている場合は検索欄にそのセルの内容を復元
        Dim dgv As DataGridViewMain = frm.tcView.SelectedTab.Controls(0)
        ' With no current cell, or with column 0 selected, the search box is left as it was.
        If dgv.CurrentCell Is Nothing OrElse dgv.CurrentCell.ColumnIndex = 0 Then
            Exit Sub
        Else
            txtSearch.Text = Convert.ToString(dgv.CurrentCell.Value)
        End If
    End Sub
    Private Sub dlgSearch_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ReDim strFile(0)

        For k As Integer = 0 To frm.cbFolder.Items.Count - 1 'コンテキストメニューフォルダの総数
            'フォルダ内ファイル一覧を取得
            Dim FNames() As String = _
              System.IO.Directory.GetFiles(Settings.Instance().SavePath & _
                                           frm.cbFolder.Items(k) & "\")

            '目的のフォルダから本文及びファイル名を取得
            For j As Integer = 0 To FNames.Length - 1 'フォルダ内ファイル数を繰り返し
                strFile(strFile.Length - 1) = System.IO.Path.GetFileName(FNames(j))
                ' The directory part is the full path minus the file name's length, which keeps
                ' its trailing backslash. Directory followed by name then rebuilds the full path
                ' when the file is read.
                strFile(strFile.Length - 1) &= vbTab & _
                                               FNames(j).Substring(0, FNames(j).Length - strFile(strFile.Length - 1).Length) & vbTab & _
                                               frm.cbFolder.Items(k)
                ReDim Preserve strFile(strFile.Length)
            Next
        Next
        ' Each file fills the last slot and then the array grows by one, which always leaves one
        ' spare slot to trim here. With two files the length goes from 3 to 2; with no files,
        ' ReDim to -1 gives an empty array, and the first search reports that everything has been
        ' searched.
        ReDim Preserve strFile(strFile.Length - 2)

        'ソート・反転
        System.Array.Sort(strFile)
        ' Sort then Reverse gives descending order by file name, since the name leads each entry.
        System.Array.Reverse(strFile)

        'ファイル検索インデックスの設定
        SearchIndex = 0

    End Sub
    Private Sub dlgSearch_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub
    Private Sub txtSearch_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtSearch.Enter
        '編集欄全選択
        txtSearch.Select(0, txtSearch.Text.Length)
    End Sub
    Private Sub txtSearch_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSearch.Validating

        '入力された文字列の前後にあるスペースを取り除く
        txtSearch.Text = txtSearch.Text.Trim()
    End Sub

    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click

        If txtSearch.Text = "" Then
            MessageBox.Show("検索する文字列を入力してください。", "検索エラー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Once every entry has been read, later clicks only report completion until the dialog is
        ' reopened and the list rebuilt.
        If SearchIndex = strFile.Length Then
            MessageBox.Show("全ての検索が終了しました。", "検索")
            Exit Sub
        End If

        For count As Integer = SearchIndex To strFile.Length - 1
            Dim strElm() As String = strFile(count).Split(vbTab)

            '一つ分の本文確認
            Dim strText As String = System.IO.File.ReadAllText(strElm(1) & strElm(0))
            ' The index advances before the match test, so after a hit the next click starts with
            ' the following file.
            SearchIndex += 1

            If strText.Contains(txtSearch.Text) Then
                frm.cbFolder.Text = strElm(2)
                ' The found file's month, day and list entry are selected, as the open command reads them.
                frm.lblMonth.Text = strElm(0).Substring(0, 4) & "年" & strElm(0).Substring(4, 2) & "月"
                For Each cell As DataGridViewCell In frm.dgvCalendar.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell))
                    ' The day is compared as integer text, so "05" in the file name matches a
                    ' calendar cell showing 5.
                    If Convert.ToString(cell.Value) = CInt(strElm(0).Substring(6, 2)).ToString Then frm.dgvCalendar.CurrentCell = cell
                Next
                For i As Integer = 0 To frm.lbFile.Items.Count - 1
                    If strElm(0).Substring(0, 8) & GetFileNameFromlbFileText(frm.lbFile.Items(i)) = strElm(0) Then frm.lbFile.SelectedIndex = i
                Next
                Call frm.cmsiFileOpen.PerformClick()
                Exit Sub
            ElseIf count = strFile.Length - 1 Then
                MessageBox.Show("全ての検索が終了しました。", "検索")
            End If
        Next
    End Sub
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class
