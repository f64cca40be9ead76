Public Class PracticeTests

    ''' <summary> Clicks the close label of the selected tab. </summary>
    Private Shared Sub ClickClose(ByVal form As frmMain)
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.lblCloseButton, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
        Application.DoEvents()
    End Sub

    <Fact>
    Sub NewPracticeFromMenuToolbarListAndTab()
        Dim form As frmMain = StartMainForm()
        form.tsmiNew.PerformClick()
        form.tsbtnNew.PerformClick()
        form.cmsiFileNew.PerformClick()
        form.tcView.SelectedTab = form.tpNew
        Assert.Equal({"新規練習1", "新規練習2", "新規練習3", "新規練習4", "新規練習5", "新規作成"}, form.tcView.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
        Assert.Equal(4, form.tcView.SelectedIndex)
        ' Each starts with the settings' rows and rests, and is unchanged.
        Dim dgv As DataGridViewMain = Practice(form)
        Assert.Equal(Settings.Instance.RowCount, dgv.Rows.Count)
        Assert.Equal({Settings.Instance.SetRest1, Settings.Instance.SetRest2, Settings.Instance.MultiSetRest1, Settings.Instance.MultiSetRest2}, {form.txtSetRest1.Text, form.txtSetRest2.Text, form.txtMultiSetRest1.Text, form.txtMultiSetRest2.Text})
        Assert.False(dgv.ChangeFlag)
        form.Close()
    End Sub

    <Fact>
    Sub ClosingTheSelectedTabSelectsTheFirst()
        Dim form As frmMain = StartMainForm()
        form.txtStartTime1.Text = "06"
        TypeSet(Practice(form), 0, "100", "4", "1", "30")
        Practice(form).ChangeFlag = False
        form.tsmiNew.PerformClick()
        form.txtStartTime1.Text = "18"
        Practice(form).ChangeFlag = False

        ClickClose(form)
        Assert.Equal(0, form.tcView.SelectedIndex)
        Assert.Equal({"新規練習1", "06", "400"}, {form.tcView.SelectedTab.Text, form.txtStartTime1.Text, form.txtTotal.Text})

        ' Closing the only practice makes the next new one; the edit menu then works on it.
        ClickClose(form)
        Assert.Equal({"新規練習3", "新規作成"}, form.tcView.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
        Assert.Equal(0, form.tcView.SelectedIndex)
        form.miEdit.ShowDropDown()
        form.miEdit.HideDropDown()
        form.Close()
    End Sub

    <Fact>
    Sub ChangedPracticesAskBeforeTheyClose()
        Dim form As frmMain = StartMainForm()
        Dim Captions As New List(Of String)
        TypeSet(Practice(form), 0, "100", "4", "1", "30")
        ' Cancel keeps the tab, No drops it.
        Answer(DialogResult.Cancel, Captions)
        ClickClose(form)
        Assert.Equal("新規練習1", form.tcView.TabPages(0).Text)
        Answer(DialogResult.No, Captions)
        ClickClose(form)
        Assert.Equal("新規練習2", form.tcView.TabPages(0).Text)
        ' An untouched practice closes without a question.
        ClickClose(form)
        Assert.Equal({"保存確認", "保存確認"}, Captions)

        ' At exit: Cancel keeps the window open, No closes it.
        TypeSet(Practice(form), 0, "50", "2", "1", "0")
        Answer(DialogResult.Cancel, Captions)
        form.tsmiExit.PerformClick()
        Assert.True(form.Visible)
        Answer(DialogResult.No, Captions)
        form.tsmiExit.PerformClick()
        Assert.True(form.IsDisposed)
        Assert.Equal(4, Captions.Count)
    End Sub

End Class
