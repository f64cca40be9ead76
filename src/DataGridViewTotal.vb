''' <summary>
''' STK / SKP / EGY のトータル欄。コードごとに、チェックされた行のトータルを合計する。
''' </summary>
Public Class DataGridViewTotal
    Inherits DataGridView

    ''' <summary>
    ''' HeaderText names the code column. The grid is read-only and has no user-added rows, so
    ''' SetDataGridViewTotal alone fills it.
    ''' </summary>
    Public Sub New(ByVal HeaderText As String)

        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        AllowUserToResizeRows = False
        Me.ReadOnly = True
        RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        ShowCellToolTips = False
        AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Dock = DockStyle.Fill

        Dim column As New DataGridViewTextBoxColumn
        column.Name = "CodeColumn"
        column.HeaderText = HeaderText
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column.SortMode = DataGridViewColumnSortMode.NotSortable
        Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.Name = "TotalColumn"
        column.HeaderText = "トータル"
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        column.SortMode = DataGridViewColumnSortMode.NotSortable
        Columns.Add(column)
    End Sub

    ''' <summary>
    ''' The grid named dgvSTK sums by STKColumn, dgvSKP by SKPColumn and dgvEGY by EGYColumn. Codes
    ''' are listed in the order they first appear.
    ''' </summary>
    Public Sub SetDataGridViewTotal(ByVal dgv As DataGridViewMain)
        ' The first three characters of Name are dropped, so the grid must be named before this is
        ' called.
        Dim ColumnName As String = Name.Substring(3) & "Column"
        ' Clearing first means each call rebuilds the totals from scratch.
        Rows.Clear()
        For Each row As DataGridViewRow In dgv.Rows
            If Not row.Cells("CheckColumn").FormattedValue Then Continue For
            Dim Code As String = Convert.ToString(row.Cells(ColumnName).Value)
            ' Rows with an empty code or an empty total add nothing.
            If Code = "" OrElse Convert.ToString(row.Cells("TotalColumn").Value) = "" Then Continue For

            Dim Index As Integer = -1
            For Each TotalRow As DataGridViewRow In Rows
                ' A code gets a row only when it is first seen, so at most one row matches it.
                If TotalRow.Cells("CodeColumn").Value = Code Then Index = TotalRow.Index
            Next
            ' Rows.Add returns the new row's index, and that row's total starts at 0.
            If Index = -1 Then Index = Rows.Add(Code, 0)
            ' For checked rows A 10, B 5, A 7, the result is A 17 and B 5.
            Rows(Index).Cells("TotalColumn").Value += row.Cells("TotalColumn").Value
        Next
    End Sub

End Class
