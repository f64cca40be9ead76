Public Class StartTests

    <Fact>
    Sub StartsInsideTheTrialWithTheFirstPracticeTab()
        Dim LicenceText As String = Nothing
        Dim form As frmMain = StartMainForm(LicenceText)

        Assert.Contains("あと 30 日", LicenceText)
        Assert.True(form.Visible)
        Assert.Equal("新規練習1", form.tcView.TabPages(0).Text)
        Assert.Equal("新規作成", form.tcView.TabPages(1).Text)
        Assert.Equal(Now.ToString("yyyy年MM月"), form.lblMonth.Text)
        form.Close()
    End Sub

End Class
