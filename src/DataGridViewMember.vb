''' <summary>
''' 選手一覧。最終行は新規入力行。ヘッダのチェックボックス (MemberCheck) で全選手のチェックを切り替える。
''' </summary>
Public Class DataGridViewMember
    Inherits DataGridView

    ''' <summary>
    ''' The check box is a child control drawn over the CheckColumn header cell. MemberCheck reads
    ''' and sets its state, and every change to it goes through CheckBox_CheckedChanged.
    ''' </summary>
    Private checkBox As New CheckBox()

    Public Sub New()

        AllowUserToResizeRows = False
        RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        ShowEditingIcon = False
        ShowCellToolTips = False
        Dock = DockStyle.Fill

        Dim column As New DataGridViewCheckBoxColumn
        column.Name = "CheckColumn"
        column.HeaderText = ""
        ' With NullValue True, a cell that has no value yet, such as one in the new-entry row,
        ' shows as checked.
        column.DefaultCellStyle.NullValue = True
        column.CellTemplate = New DataGridViewMain.CheckBoxCell()
        column.Width = 30
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column.Resizable = DataGridViewTriState.False
        Columns.Add(column)

        Dim column2 As New DataGridViewTextBoxColumn
        column2.Name = "MemberColumn"
        column2.HeaderText = "氏名"
        column2.Width = 100
        column2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Columns.Add(column2)

        Dim column3 As New DataGridViewTextBoxColumn
        column3.Name = "PointColumn"
        column3.HeaderText = "ポイント"
        ' The check and name columns have fixed widths, and the point column takes whatever width
        ' is left.
        column3.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        column3.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Columns.Add(column3)

        ' Sorting is turned off on all three columns, so clicking a header never reorders the
        ' members.
        For Each c As DataGridViewColumn In Columns
            c.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' ヘッダ用チェックボックス (初期状態をチェック済みに)
        checkBox.Checked = True
        checkBox.Size = New Size(15, 15)
        checkBox.TabStop = False
        Controls.Add(checkBox)
        AddHandler checkBox.CheckedChanged, AddressOf CheckBox_CheckedChanged
        ' The box is centred on the check column's header cell. For example, with RowHeadersWidth
        ' 41 and ColumnHeadersHeight 23, x = 41 + (30 - 15) \ 2 = 48 and y = (23 - 15) \ 2 = 4.
        ' The position is worked out only once, and the check column and the row headers cannot be
        ' resized.
        checkBox.Location = New Point(RowHeadersWidth + (column.Width - checkBox.Width) \ 2, (ColumnHeadersHeight - checkBox.Height) \ 2)
    End Sub

    ''' <summary>
    ''' Every member row takes the new state, and RowValidated tells the owner that the list changed.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Any cell edit still in progress is committed first, so the values written in the loop
        ' below are not overwritten when that edit ends later.
        EndEdit()
        For Each row As DataGridViewRow In Rows
            ' The new-entry row is skipped, so it stays an empty input row.
            If row.IsNewRow Then Continue For
            row.Cells("CheckColumn").Value = checkBox.Checked
        Next
        ' Whichever rows changed, the event always carries cell 0, 0.
        OnRowValidated(New DataGridViewCellEventArgs(0, 0))
    End Sub

    ''' <summary>
    ''' Mono never raises RowValidated, so there a changed cell or a removed row tells the owner
    ''' that the list changed, as RowValidated does under .NET.
    ''' </summary>
    Private Sub DataGridViewMember_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.CellValueChanged, Me.RowsRemoved
        ' Type.GetType("Mono.Runtime") returns a type only when running under Mono, so under .NET
        ' this handler does nothing.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then OnRowValidated(New DataGridViewCellEventArgs(0, 0))
    End Sub

    Public Property MemberCheck() As Boolean
        Get
            Return checkBox.Checked
        End Get
        Set(ByVal Value As Boolean)
            checkBox.Checked = Value
        End Set
    End Property

End Class
