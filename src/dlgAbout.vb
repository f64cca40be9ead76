''' <summary>
''' About dialog that shows product data from the assembly, the stored URL and user ID, and a button
''' to enter a user key. The button stays enabled only while no user key is stored, and that is
''' checked again after the key dialog closes.
''' </summary>
Public NotInheritable Class dlgAbout

    Private Sub dlgAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'リソースをもとにダイアログを初期化します。
        lblProductName.Text = My.Application.Info.ProductName
        ' The label's designer text serves as the format string, taking major and minor version
        ' numbers.
        lblVersion.Text = String.Format(lblVersion.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        ' Set after the product name text, so the version sits 10 pixels to the right of the
        ' name's current width.
        lblVersion.Left = lblProductName.Left + lblProductName.Width + 10
        lblCopyright.Text = My.Application.Info.Copyright
        lblCompanyName.Text = My.Application.Info.CompanyName

        Me.txtURL.Text = Settings.Instance.URL
        Me.txtUserID.Text = Settings.Instance.UserID
        Me.btnUserEntry.Enabled = Settings.Instance.UserKey = ""
        Me.pbIcon.Image = My.Resources.AboutIcon

    End Sub

    'OK ボタンがクリックされた場合に、ダイアログは閉じられます。
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub TextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.Enter, txtUserID.Enter
        '現在フォーカスのある入力テキスト コントロールに選択されたコントロールに JIT 変数、「sender」を割り当てます。
        Dim selectedTextBoxBase As TextBox = CType(sender, TextBox)

        '状況に応じて、現在のテキスト全体
        selectedTextBoxBase.Select(0, selectedTextBoxBase.Text.Length)

    End Sub
    Private Sub btnUserEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserEntry.Click
        Dim licenceKeyDlg As New dlgLicenceKey
        licenceKeyDlg.ShowDialog()
        licenceKeyDlg.Dispose()
        ' Checked again because the key dialog may have stored a user key.
        Me.btnUserEntry.Enabled = Settings.Instance.UserKey = ""
    End Sub
    Private Sub btnExpandedEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim licenceKeyDlg As New dlgLicenceKey
        licenceKeyDlg.ShowDialog()
        Me.btnUserEntry.Enabled = Settings.Instance.UserKey = ""
    End Sub

End Class
