''' <summary>
''' Starts the main form and checks the trial state, the first two tabs and the month label, then
''' drives the about and licence key dialogs. The licence test passes Answer two handlers in order.
''' The first reads the about dialog and opens the licence dialog from inside it. The second copies
''' the user ID and tries keys.
''' </summary>
Public Class StartTests

    <Fact>
    Sub StartsInsideTheTrialWithTheFirstPracticeTab()
        Dim LicenceText As String = Nothing
        Dim form As frmMain = StartMainForm(LicenceText)

        Assert.Contains("あと 30 日", LicenceText)
        Assert.True(form.Visible)
        Assert.Equal("新規練習1", form.tcView.TabPages(0).Text)
        ' The second tab is not a practice but the 新規作成 tab.
        Assert.Equal("新規作成", form.tcView.TabPages(1).Text)
        Assert.Equal(Now.ToString("yyyy年MM月"), form.lblMonth.Text)
        form.Close()
    End Sub

    <Fact>
    Sub WrongLicenceKeyIsRefusedAndTheIdCopied()
        Dim form As frmMain = StartMainForm()
        Dim Captions As New List(Of String)
        Dim Copied As String = Nothing
        Dim About As String = Nothing
        ' バージョン情報 shows the product, and its ユーザー登録 opens the licence dialog.
        Answer(Sub(f)
                   Dim dlg As dlgAbout = DirectCast(f, dlgAbout)
                   About = String.Join("|", dlg.lblProductName.Text, dlg.lblVersion.Text, dlg.lblCopyright.Text, dlg.lblCompanyName.Text, dlg.txtUserID.Text)
                   dlg.btnUserEntry.PerformClick()
                   f.Close()
               End Sub)
        Answer(Sub(f)
                   Dim dlg As dlgLicenceKey = DirectCast(f, dlgLicenceKey)
                   dlg.btnCopy.PerformClick()
                   Copied = Clipboard.GetText()
                   Answer(DialogResult.OK, Captions)
                   dlg.txtLicenceKey.Text = "ABCDEFGHIJKLM"
                   dlg.btnOk.PerformClick()
                   ' A wrong key raises one error box and keeps the dialog open; the empty key
                   ' then closes it without a second box, since Captions holds only エラー.
                   Assert.True(dlg.Visible)
                   dlg.txtLicenceKey.Text = ""
                   dlg.btnOk.PerformClick()
               End Sub)
        form.tsmiAbout.PerformClick()
        Assert.Equal("MENU MASTER for SWIM|Ver.  3.00|Copyright © Swim Tools 2009|Swim Tools|" & Settings.Instance.UserID, About)
        Assert.Equal({"エラー"}, Captions)
        Assert.Equal(Settings.Instance.UserID, Copied)
        ' Neither attempt stored a key.
        Assert.Equal("", Settings.Instance.UserKey)
        form.Close()
    End Sub

End Class
