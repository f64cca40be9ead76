''' <summary>
''' Fixed-layout grid whose columns fill its width, which keeps a custom text colour visible on the
''' current cell and, under Mono, turns cell double-clicks into content double-clicks. The
''' constructor locks user resizing, row adding and deleting, and header sizing. Resize re-applies
''' Fill so column widths are recomputed. CellPainting takes over drawing for every data cell.
''' </summary>
Public Class DataGridViewCalendar
    Inherits DataGridView

    Const BASE_DPI As Integer = 96

    Public Sub New()

        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        AllowUserToResizeRows = False
        ' Copies include header text automatically.
        ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithAutoHeaderText
        RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        ShowEditingIcon = False
        ShowCellToolTips = False
        RowHeadersVisible = False
        AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
    End Sub

    '変更時の、dgv.Size のサイズが１ドットずれるバグ対策
    Private Sub DataGridViewCalendar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Switching to None and back forces the Fill layout to recompute on every resize.
        AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
    End Sub


    Private Sub DataGridViewCalendar_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles MyClass.CellPainting
        Dim fmt As TextFormatFlags
        'ヘッダーのところであれば中断
        If 0 > e.ColumnIndex Or 0 > e.RowIndex Then
            Exit Sub
        End If
        '色が変わっている場合は普通に処理
        If CurrentCell.RowIndex.Equals(e.RowIndex) And CurrentCell.ColumnIndex.Equals(e.ColumnIndex) Then
            ' With no colour set on the column or the cell, the current cell paints normally.
            If Columns(e.ColumnIndex).DefaultCellStyle.ForeColor = Nothing AndAlso _
                Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = Nothing Then
                ' Otherwise everything but the text is painted, and the text is drawn by hand in
                ' the cell's ForeColor on the selection background, so a colour set through
                ' ClipboardClass still shows while selected.
                e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            Else
                '文字以外の部分を描画 
                e.Paint(e.ClipBounds, DataGridViewPaintParts.Background Or _
                    DataGridViewPaintParts.Border Or _
                    DataGridViewPaintParts.ContentBackground Or _
                    DataGridViewPaintParts.ErrorIcon Or _
                    DataGridViewPaintParts.Focus Or _
                    DataGridViewPaintParts.SelectionBackground)
                '文字描画  
                fmt = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
                ' Left alignment keeps only vertical centring; every other alignment is drawn
                ' centred both ways.
                If e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft Then
                    fmt = TextFormatFlags.VerticalCenter
                End If
                TextRenderer.DrawText(e.Graphics, e.FormattedValue, e.CellStyle.Font, e.CellBounds, e.CellStyle.ForeColor, e.CellStyle.SelectionBackColor, fmt)
            End If
        Else
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

        End If
        ' Marks every data cell as already painted so the grid does not draw it again.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Mono raises no CellContentDoubleClick, so there a double-click on a cell raises it here.
    ''' </summary>
    Private Sub DataGridViewCalendar_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellDoubleClick
        ' Header rows and columns (index -1) are excluded.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then OnCellContentDoubleClick(e)
    End Sub

End Class
