Public Class MemberTests

    Private Shared Function Members() As String
        Return String.Join(",", dgvMember.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("MemberColumn").FormattedValue & " " & r.Cells("CheckColumn").FormattedValue & " " & r.Cells("PointColumn").FormattedValue))
    End Function

    <Fact>
    Sub MembersAreSavedAndReadBackWithThePractice()
        Dim form As frmMain = StartMainForm()
        ' 設定: a folder to save in, started with, and two members.
        Answer(Sub(f)
                   Dim dlg As dlgSetup = DirectCast(f, dlgSetup)
                   dlg.dgvFolder.Rows.Add("練習", "", 0, True)
                   Dim list As DataGridViewMember = DirectCast(dlg.tpMember.Controls("dgvMember"), DataGridViewMember)
                   list.Rows.Add(Nothing, "山田", "10")
                   list.Rows.Add(Nothing, "佐藤", "キック")
                   dlg.btnOK.PerformClick()
               End Sub)
        form.tsmiSetup.PerformClick()
        Assert.Equal("練習", form.cbFolder.Text)

        form.tsmiNew.PerformClick()
        Assert.Equal("山田 True 10,佐藤 True キック", Members())
        Dim dgv As DataGridViewMain = Practice(form)
        TypeSet(dgv, 0, "100", "4", "1", "30")

        ' Tick the first off and delete the second from the context menu.
        dgvMember.Rows(0).Cells("CheckColumn").Value = False
        dgvMember.CurrentCell = dgvMember.Rows(1).Cells("MemberColumn")
        Dim Captions As New List(Of String)
        Answer(DialogResult.OK, Captions)
        form.cmsiMemberDelete.PerformClick()
        Assert.Equal({"削除確認"}, Captions)
        Assert.Equal("山田 False 10", Members())

        dgv.ChangeColumnWidthFlag = False
        form.tsmiSave.PerformClick()
        Assert.False(dgv.ChangeFlag)

        ' The day's file is listed in the calendar and opens in a new tab with its members.
        form.dgvCalendar.CurrentCell = form.dgvCalendar.Rows.Cast(Of DataGridViewRow)().SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)()).First(Function(c) Convert.ToString(c.Value) = Now.Day.ToString())
        Assert.Equal(1, form.lbFile.Items.Count)
        SetDefaultMembers(form)
        form.lbFile.SelectedIndex = 0
        form.cmsiFileOpen.PerformClick()
        Assert.Equal(Now.ToString("yyyy/MM/dd") & "-01", form.tcView.SelectedTab.Text)
        Assert.Equal("山田 False 10", Members())
        form.Close()
    End Sub

    ''' <summary> Shows the settings' members again, so that the read-back cannot pass by chance. </summary>
    Private Shared Sub SetDefaultMembers(ByVal form As frmMain)
        form.tsmiNew.PerformClick()
        Assert.Equal("山田 True 10,佐藤 True キック", Members())
    End Sub

    <Fact>
    Sub MembersTypedIntoThePanelStayWithTheirPractice()
        Dim form As frmMain = StartMainForm()
        Setup(form, Sub(dlg) DirectCast(dlg.tpMember.Controls("dgvMember"), DataGridViewMember).Rows.Add(Nothing, "Ito", ""))
        form.tsmiNew.PerformClick()
        Dim dgv As DataGridViewMain = Practice(form)
        ' Type a member and a point into the new-entry row, and untick Ito.
        For Each Cell As String() In {New String() {"MemberColumn", "Mori"}, New String() {"PointColumn", "IM200"}}
            dgvMember.CurrentCell = dgvMember.Rows(1).Cells(Cell(0))
            dgvMember.BeginEdit(True)
            dgvMember.EditingControl.Text = Cell(1)
            dgvMember.EndEdit()
        Next
        dgvMember.Rows(0).Cells("CheckColumn").Value = False
        Assert.True(dgv.ChangeFlag)

        ' Another practice keeps its own list; back on the first, both changes are there.
        form.tsmiNew.PerformClick()
        Assert.Equal("Ito True ", Members())
        form.tcView.SelectedIndex = 1
        Assert.Equal("Ito False ,Mori True IM200", Members())
        Assert.Equal("Ito" & vbTab & "False" & vbTab & vbCr & "Mori" & vbTab & "True" & vbTab & "IM200", dgv.Member)
        dgv.ChangeFlag = False
        form.Close()
    End Sub

End Class
