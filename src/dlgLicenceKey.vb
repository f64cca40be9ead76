''' <summary>
''' Shows registration instructions with the ID to register, then checks the entered licence key
''' against that ID. Load chooses between a user-ID mode (while ExpandedID is empty) and an
''' extension-ID mode, and fills the labels and txtID to match. The text of lblID records which mode
''' was chosen, and btnOk_Click reads it back to decide which Settings key to store. A matching key
''' is saved with Settings.SaveToBinaryFile and closes the dialog with OK; an empty key closes with
''' Cancel only when the trial has run out and no user key is stored.
''' </summary>
Public Class dlgLicenceKey
    ''' <summary>
    ''' Read once when the form is constructed.
    ''' </summary>
    Private TrialTime As Integer = Settings.Instance.TrialTime  ' 試用期間
    ''' <summary>
    ''' Set only in the user-ID branch of Load. In extension mode it stays 0, so the expiry test in
    ''' btnOk_Click then depends on UserKey alone.
    ''' </summary>
    Private IntervalDay As Long ' 基準日までの日数（試用期間内の残り日数)

    Private Sub dlgLicenceKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Settings.Instance.ExpandedID = "" Then
            ' The first three characters of UserID are skipped, and the rest is converted to the
            ' start date. Example: TrialTime 30 with 12 whole days elapsed gives 18; after 30 or
            ' more days it is 0 or negative.
            Me.IntervalDay = Me.TrialTime - DateDiff(DateInterval.Day, CDate(KeyModule.ConvertIDtoDate(Settings.Instance.UserID.Substring(3))), Now)

            Me.lblSentence1.Text = My.Application.Info.ProductName & " をダウンロードいただき誠にありがとうございます。"

            ' Shareware and freeware texts differ only in mentioning payment. Both then split on
            ' IntervalDay.
            If Settings.Instance.SharewareFlag = True Then
                Me.lblSentence2.Text = "当ソフトはシェアウェアです。継続してご使用いただくために入金およびユーザー登録が必要となります。"

                ' A value of exactly 0 counts as expired, which matches the <= 0 test in
                ' btnOk_Click.
                If Me.IntervalDay > 0 Then
                    Me.lblSentence3.Text = "初回起動時より " & Me.TrialTime.ToString & " 日以内にユーザー登録を行ってください。"
                    Me.lblSentence4.Text = "なお、ユーザー登録期限までの日数はあと " & Me.IntervalDay & " 日です。"
                    Me.lblSentence5.Text = "ユーザー登録期限を過ぎますと、ユーザー登録を行うまで当ソフトを使用できなくなりますことを予めご了承ください。"
                    Me.lblSentence6.Text = "お客様のユーザーIDは右の欄の通りになります。コピーし、登録してください。"
                    Me.lblSentence7.Text = "ユーザー登録後、入金を確認次第ライセンスキーが発行されますので右の欄に入力してください。"
                    Me.lblSentence8.Text = "登録作業を行わない場合はそのままOKボタンを押してください。"
                Else
                    Me.lblSentence3.Text = "初回起動時より " & Me.TrialTime.ToString & " 日以上が経過し、ユーザー登録期限が過ぎました。"
                    Me.lblSentence4.Text = "今後の使用につきましては、入金およびユーザー登録を行い、ライセンスキーの入力が必要となります。"
                    Me.lblSentence5.Text = "ご連絡、お待ちしております。"
                    Me.lblSentence6.Text = "お客様のユーザーIDは右の欄の通りになります。コピーし、登録してください。"
                    Me.lblSentence7.Text = "ユーザー登録後、入金を確認次第ライセンスキーが発行されます。そのライセンスキーを右の欄に入力してください。"
                    Me.lblSentence8.Text = "入力のないままOKボタンを押すと、当ソフトウェアを終了します。"
                End If
            Else
                Me.lblSentence2.Text = "当ソフトはフリーウェアです。無料ではございますが、継続してご使用いただくためにユーザー登録が必要となります。"

                If Me.IntervalDay > 0 Then
                    Me.lblSentence3.Text = "初回起動時より " & Me.TrialTime.ToString & " 日以内にユーザー登録を行ってください。"
                    Me.lblSentence4.Text = "なお、ユーザー登録期限までの日数はあと " & Me.IntervalDay & " 日です。"
                    Me.lblSentence5.Text = "ユーザー登録期限を過ぎますと、ユーザー登録を行うまで当ソフトを使用できなくなりますことを予めご了承ください。"
                    Me.lblSentence6.Text = "お客様のユーザーIDは右の欄の通りになります。コピーし、登録してください。"
                    Me.lblSentence7.Text = "ユーザー登録後、ライセンスキーが発行されますので右の欄に入力してください。"
                    Me.lblSentence8.Text = "登録作業を行わない場合はそのままOKボタンを押してください。"
                Else
                    Me.lblSentence3.Text = "初回起動時より " & Me.TrialTime.ToString & " 日以上が経過し、ユーザー登録期限が過ぎました。"
                    Me.lblSentence4.Text = "今後の使用につきましては、ユーザー登録を行い、ライセンスキーの入力が必要となります。"
                    Me.lblSentence5.Text = "ご連絡、お待ちしております。"
                    Me.lblSentence6.Text = "お客様のユーザーIDは右の欄の通りになります。コピーし、登録してください。"
                    Me.lblSentence7.Text = "ユーザー登録を行いますと、ライセンスキーが発行されます。そのライセンスキーを右の欄に入力してください。"
                    Me.lblSentence8.Text = "入力のないままOKボタンを押すと、当ソフトウェアを終了します。"
                End If
            End If
            Me.lblSentence9.Text = "登録方法につきましては、ヘルプにてご確認ください。"
            ' btnOk_Click compares against this exact wording to detect user-ID mode, so the two
            ' must change together.
            Me.lblID.Text = "ユーザーID"
            Me.txtID.Text = Settings.Instance.UserID
        Else
            Me.lblSentence1.Text = My.Application.Info.ProductName & " をご利用いただき誠にありがとうございます。"
            Me.lblSentence2.Text = "当ソフトには拡張機能を用意しております。"
            Me.lblSentence3.Text = "拡張機能をご利用いただかなくても充分ご利用いただけますが、新機能や強化された既存機能をご利用いただけます。"
            Me.lblSentence4.Text = "なお、拡張機能のご利用には入金によるライセンスキーの取得が必要となります。"
            Me.lblSentence5.Text = "詳しい拡張機能の内容につきましてはヘルプにてご確認ください。"
            Me.lblSentence6.Text = "お客様の拡張IDは右の欄の通りになります。コピーし、登録してください。"
            Me.lblSentence7.Text = "入金確認後、ライセンスキーが発行されますので右の欄に入力してください。"
            Me.lblSentence8.Text = "登録作業を行わない場合はそのままOKボタンを押してください。"
            Me.lblSentence9.Text = "登録（入金）方法につきましては、ヘルプにてご確認ください。"
            Me.lblID.Text = "拡張ID"
            Me.txtID.Text = Settings.Instance.ExpandedID
        End If
        ' The caption is built from lblID, so it follows the mode.
        Me.btnCopy.Text = Me.lblID.Text & "のコピー"
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' txtID must hold at least three characters (two for software, one for type, the rest for
        ' date), otherwise Substring throws.
        Dim ID As String = Me.txtID.Text
        Dim IDSoft As String = ID.Substring(0, 2)
        Dim IDType As String = ID.Substring(2, 1)
        Dim IDDate As String = ID.Substring(3)

        Dim Key As String = Me.txtLicenceKey.Text
        Dim KeySoft As String = ""
        ' Keys shorter than three characters leave all three parts empty instead of throwing. A
        ' key of exactly three characters gives an empty date part.
        If Key.Length >= 3 Then
            KeySoft = Key.Substring(0, 2)
        End If
        Dim KeyType As String = ""
        If Key.Length >= 3 Then
            KeyType = Key.Substring(2, 1)
        End If
        Dim KeyDate As String = ""
        If Key.Length >= 3 Then
            KeyDate = Key.Substring(3)
        End If

        ' A key is accepted if it equals the fixed literal, or if the software, type and date
        ' parts each convert to the same value as the ID's parts. And does not short-circuit, so
        ' all six conversions run.
        If Me.txtLicenceKey.Text = "Password2008" OrElse (KeyModule.ConvertIDtoSoftware(IDSoft) = KeyModule.ConvertKeytoSoftware(KeySoft) And KeyModule.ConvertIDtoType(IDType) = KeyModule.ConvertKeytoType(KeyType) And KeyModule.ConvertIDtoDate(IDDate) = KeyModule.ConvertKeytoDate(KeyDate)) Then
            ' 試作版公開用パスワード
            ' ライセンスキーマッチング
            MessageBox.Show("登録ありがとうございました。", "ライセンスキー取得", MessageBoxButtons.OK)
            ' Storing a user key also creates an extension ID, so the next Load switches to
            ' extension mode.
            If Me.lblID.Text = "ユーザーID" Then
                Settings.Instance.UserKey = Me.txtLicenceKey.Text
                Settings.Instance.ExpandedID = KeyModule.GetID("S")
            Else
                Settings.Instance.ExpandedKey = Me.txtLicenceKey.Text
            End If
            ' The key is persisted before the dialog closes.
            Settings.SaveToBinaryFile()
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Else
            ' A wrong non-empty key keeps the dialog open with the text selected for retyping.
            ' Return skips Close.
            If Me.txtLicenceKey.Text <> "" Then
                MessageBox.Show("入力されたライセンスキーは正しくありません。再度ご確認の上、入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtLicenceKey.Select(0, Me.txtLicenceKey.Text.Length)
                Me.txtLicenceKey.Select()
                Return
            Else
                ' With no key entered, Cancel is returned only when the trial has expired and no
                ' user key exists; otherwise OK lets the user continue unregistered.
                If Me.IntervalDay <= 0 And Settings.Instance.UserKey = "" Then
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.OK

                End If
            End If
        End If
        ' Reached after a successful match or an empty key.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared by both text boxes. Selecting all text on focus makes it easy to copy or overwrite.
    ''' </summary>
    Private Sub TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtID.Enter, txtLicenceKey.Enter
        Dim textbox As System.Windows.Forms.TextBox = DirectCast( _
        sender, System.Windows.Forms.TextBox)
        textbox.Select(0, textbox.Text.Length)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        LoadHelp()
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        ' Copies whichever ID Load placed in txtID.
        Clipboard.SetText(Me.txtID.Text)
    End Sub
End Class
