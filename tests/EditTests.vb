Public Class EditTests

    <Fact>
    Sub PasteOfAMultiSetBlockWithItsEmptiedCountCell()
        Dim form As frmMain = StartMainForm()
        Dim dgv As DataGridViewMain = Practice(form)
        TypeSet(dgv, 1, "50", "4", "0", "50")
        TypeSet(dgv, 2, "25", "2", "0", "30")
        TypeIn(dgv, 1, "MenuColumn8", "]")
        TypeIn(dgv, 2, "MenuColumn8", "]")
        TypeIn(dgv, 1, "MenuColumn10", "3")
        Assert.Equal("750", form.txtTotal.Text)

        ' Rows 2-3 with the count column, whose cell on row 3 the block has emptied.
        SelectBlock(dgv, 1, 2, "MenuColumn1", "MenuColumn10")
        form.tsmiCopy.PerformClick()
        dgv.CurrentCell = dgv.Rows(6).Cells("MenuColumn1")
        form.tsmiPaste.PerformClick()
        Assert.Equal({"50 4 0 50", "25 2 0 30"}, {SetOf(dgv, 6), SetOf(dgv, 7)})
        Assert.Equal({"]", "]", "3", ""}, {Shown(dgv, 6, "MenuColumn8"), Shown(dgv, 7, "MenuColumn8"), Shown(dgv, 6, "MenuColumn10"), Shown(dgv, 7, "MenuColumn10")})
        Assert.Equal("1500", form.txtTotal.Text)

        ' A right-click inside the selected block keeps it, so the context menu's cut takes both rows.
        SelectBlock(dgv, 6, 7, "MenuColumn1", "MenuColumn7")
        Dim Selected As Integer = dgv.SelectedCells.Count
        Dim Cell As Drawing.Rectangle = dgv.GetCellDisplayRectangle(dgv.Columns("MenuColumn3").Index, 7, False)
        GetType(DataGridViewMain).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dgv, New Object() {New MouseEventArgs(MouseButtons.Right, 1, Cell.X + 2, Cell.Y + 2, 0)})
        Assert.Equal({14, 14}, {Selected, dgv.SelectedCells.Count})
        form.cmsiCut.PerformClick()
        dgv.CurrentCell = dgv.Rows(9).Cells("MenuColumn1")
        form.cmsiPaste.PerformClick()
        Assert.Equal({"   ", "   ", "50 4 0 50", "25 2 0 30"}, {SetOf(dgv, 6), SetOf(dgv, 7), SetOf(dgv, 9), SetOf(dgv, 10)})
        dgv.ChangeFlag = False
        form.Close()
    End Sub

    <Fact>
    Sub RowCommandsUndoAndRedoKeepTheTimesAndTotal()
        Dim form As frmMain = StartMainForm()
        form.txtStartTime1.Text = "17"
        form.txtStartTime2.Text = "00"
        Dim dgv As DataGridViewMain = Practice(form)
        TypeSet(dgv, 0, "100", "4", "1", "30")
        TypeSet(dgv, 1, "50", "8", "1", "0")

        ' Insert a row above the first set: both sets move down, the start moves with them.
        dgv.CurrentCell = dgv.Rows(0).Cells("MenuColumn1")
        dgv.Rows(0).Selected = True
        form.tsmiRowInsert.PerformClick()
        Assert.Equal({"", "100 4 1 30"}, {Shown(dgv, 0, "MenuColumn1"), SetOf(dgv, 1)})
        Assert.Equal("17:00:00", StartOf(dgv, 1))
        ' Order packs the filled rows up again.
        form.tsmiOrder.PerformClick()
        Assert.Equal({"100 4 1 30", "50 8 1 00"}, {SetOf(dgv, 0), SetOf(dgv, 1)})
        Assert.Equal("800", form.txtTotal.Text)

        ' Delete the first row, undo it, redo it.
        dgv.CurrentCell = dgv.Rows(0).Cells("MenuColumn1")
        dgv.Rows(0).Selected = True
        form.tsmiRowDelete.PerformClick()
        Assert.Equal({"50 8 1 00", "400"}, {SetOf(dgv, 0), form.txtTotal.Text})
        form.tsmiUndo.PerformClick()
        Assert.Equal({"100 4 1 30", "800"}, {SetOf(dgv, 0), form.txtTotal.Text})
        ' Redo to the shorter grid from its last row.
        dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells("MenuColumn1")
        form.tsmiRedo.PerformClick()
        Assert.Equal({"50 8 1 00", "400"}, {SetOf(dgv, 0), form.txtTotal.Text})

        ' Clear empties the selected cells and the row leaves the total.
        SelectBlock(dgv, 0, 0, "MenuColumn1", "MenuColumn7")
        form.tsmiClear.PerformClick()
        Assert.Equal({"   ", "0"}, {SetOf(dgv, 0), form.txtTotal.Text})
        dgv.ChangeFlag = False
        form.Close()
    End Sub

    <Fact>
    Sub EscCancelsTheEditAndTheGridKeepsTheKeys()
        Dim form As frmMain = StartMainForm()
        Dim dgv As DataGridViewMain = Practice(form)
        dgv.CurrentCell = dgv.Rows(2).Cells("MenuColumn1")
        dgv.BeginEdit(True)
        dgv.EditingControl.Text = "300"
        dgv.EditingControl.Focus()
        ' Esc as the message loop hands it to the focused editing control.
        dgv.EditingControl.PreProcessMessage(Message.Create(dgv.EditingControl.Handle, &H100, New IntPtr(Keys.Escape), IntPtr.Zero))
        Application.DoEvents()
        Assert.Equal({"", "True"}, {Shown(dgv, 2, "MenuColumn1"), dgv.Focused.ToString()})
        form.Close()
    End Sub

End Class
