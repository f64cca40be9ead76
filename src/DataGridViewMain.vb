' A DataGridView subclass that shows a table of sets, one per row, and fills its read-only columns
' from the editable ones. The constructor builds a fixed list of columns whose widths are scaled
' to the screen DPI, reads defaults from Settings.Instance, adds the rows and computes the first
' view. Edits set CellChangeFlag; Enter/Tab, CellEndEdit and CellValidated then call
' UpdatedgvView. UpdatedgvView recomputes, in order, multiset marks, set durations, cumulative
' start times and START/END labels, then pushes a text snapshot into a ten-slot undo buffer. Enter
' and Tab are redirected to SetCurrentCell, which jumps to the next visible editable cell. Several
' handlers test for the Mono runtime so that it behaves as .NET does.
Option Explicit On

Public Class DataGridViewMain
    Inherits DataGridView
    ''' <summary>
    ''' Column widths below are written for 96 DPI and multiplied by g.DpiX / BASE_DPI; at 144 DPI a
    ''' 30-pixel column becomes 45.
    ''' </summary>
    Const BASE_DPI As Integer = 96

    ''' <summary>
    ''' The year as four digits, then the month and the day as two digits each, taken from the clock
    ''' in the constructor; they are written into the first three lines of GetUndoContents.
    ''' </summary>
    Private _Date1 As String
    Private _Date2 As String
    Private _Date3 As String
    ''' <summary>
    ''' Starts at 1; it is only exposed through Number and written into the undo snapshot.
    ''' </summary>
    Private _Number As Integer

    ''' <summary>
    ''' Hour and minute of the first set as text; SetTimeColumn converts them implicitly to Integer,
    ''' so they must hold numeric text or that conversion throws.
    ''' </summary>
    Private _StartTime1 As String
    Private _StartTime2 As String
    Private _EndTime1 As String
    Private _EndTime2 As String
    ''' <summary>
    ''' Minutes and seconds of the rest added after a checked set, built into TimeSpan(0, minutes,
    ''' seconds) by SetTimeColumn.
    ''' </summary>
    Private _SetRest1 As String
    Private _SetRest2 As String
    ''' <summary>
    ''' Minutes and seconds added once per extra repeat of a multiset; a repeat count of 3 adds this
    ''' rest twice.
    ''' </summary>
    Private _MultiSetRest1 As String
    Private _MultiSetRest2 As String
    ''' <summary>
    ''' Set to "0" in the constructor; this class only reads and writes it through Total.
    ''' </summary>
    Private _Total As String
    Private _Member As String
    Private _MemberCheck As Boolean
    Private _Memo As String

    ''' <summary>
    ''' Copied from Settings.Instance by SetDisplayView; nothing in this class reads them except
    ''' their properties.
    ''' </summary>
    Private _ViewMember As Boolean
    Private _ViewMemo As Boolean
    Private _ViewSTK As Boolean
    Private _ViewSKP As Boolean
    Private _ViewEGY As Boolean

    ''' <summary>
    ''' Only the constructor, the ChangeFlag property and SetDisplayView write this; grid edits in
    ''' this class never set it.
    ''' </summary>
    Private _ChangeFlag As Boolean

    ''' <summary>
    ''' Set by any real column width change, including the ones SetDisplayView makes; the
    ''' constructor clears it after its own width setup.
    ''' </summary>
    Private _ChangeColumnWidthFlag As Boolean

    ''' <summary>
    ''' Set by CellValueChanged and cleared at the end of UpdatedgvView, so an edit that did not
    ''' change a value does not trigger a recompute or a new undo entry.
    ''' </summary>
    Private CellChangeFlag As Boolean = False

    ' アンドゥ用
    Private _UndoIndex As Integer
    ''' <summary>
    ''' Ten snapshots, indexes 0 to 9; _UndoIndex marks the newest, and the slot after it is set to
    ''' "" to mark where the redo chain ends.
    ''' </summary>
    Private _UndoContents(9) As String
    ''' <summary>
    ''' While False, SetUndoContents stores nothing; the constructor keeps it False during its first
    ''' UpdatedgvView.
    ''' </summary>
    Private _UndoFlag As Boolean

    ''' <summary>
    ''' Column order here fixes the Columns indexes that SetCurrentCell walks and that
    ''' GetUndoContents writes, so inserting a column shifts both.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' 今回の操作においてのみDPI(設定にdpiAwareは必要)
        Dim g As System.Drawing.Graphics = Me.CreateGraphics()

        ' Rows cannot be added, deleted or resized by the user; rows come only from the
        ' constructor and from CellValueChanged.
        Me.AllowUserToAddRows = False
        Me.AllowUserToDeleteRows = False
        Me.AllowUserToResizeRows = False
        Me.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithAutoHeaderText
        Me.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ShowEditingIcon = False
        Me.ShowCellToolTips = False

        ' The check column uses CheckBoxCell with NullValue True, so a row whose cell was never
        ' set reads as checked in SetTimeColumn.
        Dim column As New DataGridViewCheckBoxColumn
        column.Name = "CheckColumn"
        column.HeaderText = "C"
        column.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The product is a Double that VB rounds into the Integer Width; at 120 DPI, 30 * 120 / 96
        ' = 37.5, which rounds to 38.
        column.Width = 30 * g.DpiX / BASE_DPI
        column.DefaultCellStyle.NullValue = True
        column.CellTemplate = New CheckBoxCell()
        column.Resizable = DataGridViewTriState.False
        Me.Columns.Add(column)

        ' Filled only by SetInfomationColumn with "START" or "END"; it is read-only, so
        ' SetCurrentCell skips it.
        Dim column2 As New DataGridViewTextBoxColumn
        column2.Name = "InfomationColumn"
        column2.HeaderText = "S/E"
        column2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column2.Width = 60 * g.DpiX / BASE_DPI
        column2.Resizable = DataGridViewTriState.False
        column2.ReadOnly = True
        Columns.Add(column2)

        ' TimeColumn1 to TimeColumn5 show hour, separator, minute, separator and second of a row's
        ' computed start time; the separator columns hold no value and show ":" through NullValue.
        Dim column3 As New DataGridViewTextBoxColumn
        column3.Name = "TimeColumn1"
        column3.HeaderText = "時間"
        column3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column3.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column3.Width = 20 * g.DpiX / BASE_DPI
        column3.Resizable = DataGridViewTriState.False
        column3.ReadOnly = True
        Columns.Add(column3)

        Dim column4 As New DataGridViewTextBoxColumn
        column4.Name = "TimeColumn2"
        column4.HeaderText = "時間"
        column4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column4.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column4.Width = 10 * g.DpiX / BASE_DPI
        column4.DefaultCellStyle.NullValue = ":"
        column4.Resizable = DataGridViewTriState.False
        column4.ReadOnly = True
        Columns.Add(column4)

        Dim column5 As New DataGridViewTextBoxColumn
        column5.Name = "TimeColumn3"
        column5.HeaderText = "時間"
        column5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column5.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column5.Width = 20 * g.DpiX / BASE_DPI
        column5.Resizable = DataGridViewTriState.False
        column5.ReadOnly = True
        Columns.Add(column5)

        Dim column6 As New DataGridViewTextBoxColumn
        column6.Name = "TimeColumn4"
        column6.HeaderText = "時間"
        column6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column6.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column6.Width = 10 * g.DpiX / BASE_DPI
        column6.DefaultCellStyle.NullValue = ":"
        column6.Resizable = DataGridViewTriState.False
        column6.ReadOnly = True
        Columns.Add(column6)

        Dim column7 As New DataGridViewTextBoxColumn
        column7.Name = "TimeColumn5"
        column7.HeaderText = "時間"
        column7.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column7.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column7.Width = 20 * g.DpiX / BASE_DPI
        column7.Resizable = DataGridViewTriState.False
        column7.ReadOnly = True
        Columns.Add(column7)

        ' MenuColumn1, 3, 5, 7, 8 and 10 are editable and MenuColumn2, 4, 6 and 9 are read-only
        ' marks; SetSetTimeColumn multiplies MenuColumn3 repeats of MenuColumn5 minutes and
        ' MenuColumn7 seconds, and uses MenuColumn1 for pace and total.
        Dim column8 As New DataGridViewTextBoxColumn
        column8.Name = "MenuColumn1"
        column8.HeaderText = "セットメニュー"
        column8.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column8.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        column8.Width = 50 * g.DpiX / BASE_DPI
        column8.Resizable = DataGridViewTriState.False
        Columns.Add(column8)

        Dim column9 As New DataGridViewTextBoxColumn
        column9.Name = "MenuColumn2"
        column9.HeaderText = "セットメニュー"
        column9.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column9.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column9.Width = 20 * g.DpiX / BASE_DPI
        ' Shown with MenuColumn10 only when some row has "]" in MenuColumn8; SetMultiSetX puts "x"
        ' on the first row of each run of "]" rows.
        column9.DefaultCellStyle.NullValue = "x"
        column9.Resizable = DataGridViewTriState.False
        column9.ReadOnly = True
        Columns.Add(column9)

        Dim column10 As New DataGridViewTextBoxColumn
        column10.Name = "MenuColumn3"
        column10.HeaderText = "セットメニュー"
        column10.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column10.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column10.Width = 30 * g.DpiX / BASE_DPI
        column10.Resizable = DataGridViewTriState.False
        Columns.Add(column10)

        Dim column11 As New DataGridViewTextBoxColumn
        column11.Name = "MenuColumn4"
        column11.HeaderText = "セットメニュー"
        column11.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column11.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column11.Width = 20 * g.DpiX / BASE_DPI
        column11.DefaultCellStyle.NullValue = "on"
        column11.Resizable = DataGridViewTriState.False
        column11.ReadOnly = True
        Columns.Add(column11)

        Dim column12 As New DataGridViewTextBoxColumn
        column12.Name = "MenuColumn5"
        column12.HeaderText = "セットメニュー"
        column12.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column12.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column12.Width = 20 * g.DpiX / BASE_DPI
        column12.Resizable = DataGridViewTriState.False
        Columns.Add(column12)

        Dim column13 As New DataGridViewTextBoxColumn
        column13.Name = "MenuColumn6"
        column13.HeaderText = "セットメニュー"
        column13.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column13.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column13.Width = 10 * g.DpiX / BASE_DPI
        column13.DefaultCellStyle.NullValue = ":"
        column13.Resizable = DataGridViewTriState.False
        column13.ReadOnly = True
        Columns.Add(column13)

        Dim column14 As New DataGridViewTextBoxColumn
        column14.Name = "MenuColumn7"
        column14.HeaderText = "セットメニュー"
        column14.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column14.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column14.Width = 20 * g.DpiX / BASE_DPI
        column14.Resizable = DataGridViewTriState.False
        Columns.Add(column14)

        Dim column15 As New DataGridViewTextBoxColumn
        ' Accepts only "]" (CellValidating), which starts or continues a multiset run; an empty
        ' cell ends the run.
        column15.Name = "MenuColumn8"
        column15.HeaderText = "セットメニュー"
        column15.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column15.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column15.Width = 11 * g.DpiX / BASE_DPI
        column15.Resizable = DataGridViewTriState.False
        Columns.Add(column15)

        Dim column16 As New DataGridViewTextBoxColumn
        column16.Name = "MenuColumn9"
        column16.HeaderText = "セットメニュー"
        column16.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column16.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column16.Width = 20 * g.DpiX / BASE_DPI
        column16.Resizable = DataGridViewTriState.False
        column16.ReadOnly = True
        Columns.Add(column16)

        Dim column17 As New DataGridViewTextBoxColumn
        column17.Name = "MenuColumn10"
        column17.HeaderText = "セットメニュー"
        column17.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column17.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column17.Width = 20 * g.DpiX / BASE_DPI
        column17.Resizable = DataGridViewTriState.False
        Columns.Add(column17)

        Dim column18 As New DataGridViewTextBoxColumn
        ' SetTimeColumn1 to SetTimeColumn5 show the hours, minutes and seconds of the row's total
        ' duration, written by SetSetTimeColumn.
        column18.Name = "SetTimeColumn1"
        column18.HeaderText = "セット時間"
        column18.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column18.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column18.Width = 20 * g.DpiX / BASE_DPI
        column18.Resizable = DataGridViewTriState.False
        column18.ReadOnly = True
        Columns.Add(column18)

        Dim column19 As New DataGridViewTextBoxColumn
        column19.Name = "SetTimeColumn2"
        column19.HeaderText = "セット時間"
        column19.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column19.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column19.Width = 10 * g.DpiX / BASE_DPI
        column19.DefaultCellStyle.NullValue = ":"
        column19.Resizable = DataGridViewTriState.False
        column19.ReadOnly = True
        Columns.Add(column19)

        Dim column20 As New DataGridViewTextBoxColumn
        column20.Name = "SetTimeColumn3"
        column20.HeaderText = "セット時間"
        column20.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column20.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column20.Width = 20 * g.DpiX / BASE_DPI
        column20.Resizable = DataGridViewTriState.False
        column20.ReadOnly = True
        Columns.Add(column20)

        Dim column21 As New DataGridViewTextBoxColumn
        column21.Name = "SetTimeColumn4"
        column21.HeaderText = "セット時間"
        column21.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column21.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column21.Width = 10 * g.DpiX / BASE_DPI
        column21.DefaultCellStyle.NullValue = ":"
        column21.Resizable = DataGridViewTriState.False
        column21.ReadOnly = True
        Columns.Add(column21)

        Dim column22 As New DataGridViewTextBoxColumn
        column22.Name = "SetTimeColumn5"
        column22.HeaderText = "セット時間"
        column22.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column22.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column22.Width = 20 * g.DpiX / BASE_DPI
        column22.Resizable = DataGridViewTriState.False
        column22.ReadOnly = True
        Columns.Add(column22)

        Dim column23 As New DataGridViewTextBoxColumn
        ' STK, SKP and EGY get their header text from settings in SetDisplayView and are
        ' upper-cased on input by CellParsing.
        column23.Name = "STKColumn"
        column23.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column23.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column23.Width = Settings.Instance.STKColumnWidth * g.DpiX / BASE_DPI
        column23.Resizable = DataGridViewTriState.True
        Columns.Add(column23)

        Dim column24 As New DataGridViewTextBoxColumn
        column24.Name = "SKPColumn"
        column24.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column24.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column24.Width = Settings.Instance.SKPColumnWidth * g.DpiX / BASE_DPI
        column24.Resizable = DataGridViewTriState.True
        Columns.Add(column24)

        Dim column25 As New DataGridViewTextBoxColumn
        column25.Name = "ContentsColumn"
        column25.HeaderText = "コンテンツ"
        column25.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        column25.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        column25.Width = Settings.Instance.ContentsColumnWidth * g.DpiX / BASE_DPI
        column25.Resizable = DataGridViewTriState.True
        Columns.Add(column25)

        Dim column26 As New DataGridViewTextBoxColumn
        column26.Name = "EGYColumn"
        column26.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column26.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column26.Width = Settings.Instance.EGYColumnWidth * g.DpiX / BASE_DPI
        column26.Resizable = DataGridViewTriState.True
        Columns.Add(column26)

        ' Pace and total are written only by SetSetTimeColumn and stay empty on rows missing any
        ' of MenuColumn1, 3, 5 or 7.
        Dim column27 As New DataGridViewTextBoxColumn
        column27.Name = "PaceColumn"
        column27.HeaderText = "ペース"
        column27.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        column27.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column27.Width = 50 * g.DpiX / BASE_DPI
        column27.Resizable = DataGridViewTriState.False
        column27.ReadOnly = True
        Columns.Add(column27)

        Dim column28 As New DataGridViewTextBoxColumn
        column28.Name = "TotalColumn"
        column28.HeaderText = "トータル"
        column28.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        column28.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        column28.Width = 60 * g.DpiX / BASE_DPI
        column28.Resizable = DataGridViewTriState.False
        column28.ReadOnly = True
        Columns.Add(column28)

        Dim c As DataGridViewColumn
        ' Sorting is turned off because row order matters: start times accumulate from the top row
        ' down.
        For Each c In Me.Columns
            c.SortMode = DataGridViewColumnSortMode.NotSortable
        Next c

        ' Applies visibility, widths, MenuColumn1/MenuColumn3 order and header texts from settings
        ' before any row exists.
        SetDisplayView()
        '行の追加
        Rows.Add(Settings.Instance.RowCount)

        '　ヘッダ用チェックボックス
        Dim checkBox As New CheckBox()
        ' ヘッダに表示する文字列(表示したくない場合は空文字を設定)
        checkBox.Text = ""
        ' 初期状態をチェック済みに
        checkBox.Checked = True
        ' A child control laid over the CheckColumn header; its CheckedChanged handler writes its
        ' state into the check cell of every row. TabStop is off so Tab stays inside the grid.
        checkBox.AutoSize = True
        checkBox.TabStop = False
        ' The box is placed once, centred in the header cell rectangle read just below.
        Me.Controls.Add(checkBox)
        ' 以下は DataGridView にチェックボックスを追加するために必要な設定
        AddHandler checkBox.CheckedChanged, AddressOf CheckBox_CheckedChanged

        ' ヘッダのセルの表示範囲を取得
        Dim headerCellRect As Rectangle = Me.GetCellDisplayRectangle(Me.Columns("CheckColumn").Index, -1, True)
        ' チェックボックスの表示範囲を取得
        Dim checkBoxRect As Rectangle = New Rectangle(Point.Empty, checkBox.PreferredSize)
        ' チェックボックスをヘッダのセルの中央に配置
        checkBox.SetBounds(headerCellRect.X + (headerCellRect.Width - checkBoxRect.Width) / 2, _
            headerCellRect.Y + (headerCellRect.Height - checkBoxRect.Height) / 2, _
            checkBoxRect.Width, checkBoxRect.Height)

        ' The date fields and the start time come from the current clock; the end time starts out
        ' equal to the start time.
        Dim NowTime As Date = Now()
        _Date1 = NowTime.Year.ToString("0000")
        _Date2 = NowTime.Month.ToString("00")
        _Date3 = NowTime.Day.ToString("00")
        _Number = 1

        _StartTime1 = NowTime.Hour.ToString("00")
        _StartTime2 = NowTime.Minute.ToString("00")

        _EndTime1 = _StartTime1
        _EndTime2 = _StartTime2
        ' Rest defaults are copied as text; SetTimeColumn converts them to numbers on each
        ' recompute.
        _SetRest1 = Settings.Instance.SetRest1
        _SetRest2 = Settings.Instance.SetRest2
        _MultiSetRest1 = Settings.Instance.MultiSetRest1
        _MultiSetRest2 = Settings.Instance.MultiSetRest2
        _Total = "0"
        _Member = Settings.Instance.MemberList
        _MemberCheck = True
        _Memo = ""

        _ChangeFlag = False
        _ChangeColumnWidthFlag = False

        ' With _UndoFlag False the first UpdatedgvView records nothing. Even after it is set True,
        ' SetUndoContents stores nothing until ResetUndoContents fills slot 0.
        _UndoFlag = False
        SetMultiSetViewing()
        UpdatedgvView()

        _UndoIndex = 0
        _UndoFlag = True
    End Sub

    ' CellValueChangedイベントの直後にValidatedイベントが行われてしまうので resendValidationを使っても無効
    ' →frmMainにて制御

    ''' <summary>
    ''' Mono moves the current cell and the selection on a right-click; .NET leaves them as they are.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' Type.GetType("Mono.Runtime") returns Nothing on .NET, so this test and the ones like it
        ' only change behaviour under Mono.
        If e.Button = MouseButtons.Right AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then Exit Sub
        MyBase.OnMouseDown(e)
    End Sub

    ' ダイアログ キーの処理
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Masking with Keys.KeyCode drops modifier bits, so Shift+Tab and Shift+Enter also take
        ' this path and move forward.
        If (keyData And Keys.KeyCode) = Keys.Enter Or (keyData And Keys.KeyCode) = Keys.Tab Then
            ' With no cell being edited, the key only jumps to the next editable cell, and
            ' returning True stops any further handling of the key.
            If EditingControl Is Nothing Then SetCurrentCell() : Return True
            Dim Str As String = EditingControl.Text.Trim

            '「マルチセット終了」列 かつ 文字列が空 or 「]」ならば
            If CurrentCell.OwningColumn.Name = "MenuColumn8" And (Str = "" Or Str = "]") Then
                CurrentCell.Value = EditingControl.Text
            End If

            SetMultiSetViewing()
            ' Moving the current cell ends the edit and commits the value, which raises
            ' CellValueChanged; CellChangeFlag can only be tested after this call.
            SetCurrentCell()

            ' これ位置が注意 CellChaneFlagはユーザが入力したときのもので nullCopyでもValidatedもprocessDataViewイベントも発動する。
            ' by CellValeuChanged , (cellChangeFlag = True)
            If CellChangeFlag Then
                UpdatedgvView()
            End If
            ' ProcessDataGridViewKey also returns False for Enter and Tab without calling the
            ' base, so the grid's own Enter/Tab movement is not added on top of SetCurrentCell.
            Return False
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ' データグリッドビュー　キーの処理
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Any exception below, such as reading CurrentCell when it is Nothing, ends the edit and
        ' swallows the key instead of reaching the form.
        Try
            ' 追記　Esc取り消し
            If e.KeyCode = Keys.Escape And AllowUserToAddRows Then
                Dim bs As New BindingSource()
                bs.DataSource = DataSource
                If Not bs Is Nothing And bs.Count = 1 And bs.Current.Row.RowState = DataRowState.Detached And IsCurrentRowDirty Then
                    bs.CancelEdit()
                    Dim i As Integer
                    For i = 0 To Columns.Count - 1
                        If Columns(i).Visible Then
                            CurrentCell() = Item(i, 0)
                            Exit For
                        End If
                    Next
                End If
            ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
                'ダイアログキーの処理へ
                Return False
            ElseIf CurrentCell.IsInEditMode AndAlso e.KeyCode = Keys.Right Then
                ' Left and Right in a text cell never reach the base handler, so the caret at
                ' either end of the text cannot carry the current cell into the neighbouring
                ' column; the check column keeps the base behaviour.
                If CurrentCell.OwningColumn.Name = "CheckColumn" Then
                    Return MyBase.ProcessDataGridViewKey(e)
                Else
                    Dim EditingText As DataGridViewTextBoxEditingControl _
                        = CType(EditingControl, DataGridViewTextBoxEditingControl)
                    If EditingText.SelectionStart = EditingText.Text.Length Then
                        e.Handled = True
                    End If
                End If
            ElseIf CurrentCell.IsInEditMode AndAlso e.KeyCode = Keys.Left Then
                If CurrentCell.OwningColumn.Name = "CheckColumn" Then
                    Return MyBase.ProcessDataGridViewKey(e)
                Else
                    Dim EditingText As DataGridViewTextBoxEditingControl _
                        = CType(EditingControl, DataGridViewTextBoxEditingControl)
                    If EditingText.SelectionStart = 0 Then
                        e.Handled = True
                    End If
                End If
            Else
                ' Assigning to the function name sets the return value, and the If below still
                ' runs.
                ProcessDataGridViewKey = MyBase.ProcessDataGridViewKey(e)
                ' Mono's Esc disposes the focused editing control and leaves no control focused; .NET gives the grid the focus back.
                If e.KeyCode = Keys.Escape AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then Focus()
            End If

        Catch ex As Exception
            EndEdit()
            e.Handled = True
        End Try
    End Function

    ''' <summary>
    ''' Draws the 1-based row number in the row header, so row index 0 shows "1". Rows with error
    ''' text are left alone so the error icon is not overdrawn.
    ''' </summary>
    Private Sub DataGridViewMain_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles Me.RowPostPaint
        If Rows(e.RowIndex).ErrorText <> "" Then
            Return
        End If

        'RowHeaderVisibleがTrueの場合のみ
        If RowHeadersVisible Then
            'ヘッダーセルの矩形
            Dim rowHeaderRect As New Rectangle( _
               e.RowBounds.Left, e.RowBounds.Top, _
               RowHeadersWidth, e.RowBounds.Height)
            '描画を少し内側にする
            rowHeaderRect.Inflate(-2, -2)
            'インデックス番号を描く
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), If(e.InheritedRowStyle.Font, Font), rowHeaderRect, If(e.InheritedRowStyle.ForeColor.IsEmpty, ForeColor, e.InheritedRowStyle.ForeColor), TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        End If
    End Sub

    ''' <summary>
    ''' Records only that a width changed; it does not say which column.
    ''' </summary>
    Private Sub DataGridViewMain_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles Me.ColumnWidthChanged
        _ChangeColumnWidthFlag = True
    End Sub

    ''' <summary>
    ''' A Tab or Enter that reaches KeyDown also moves to the next editable cell.
    ''' </summary>
    Private Sub DataGridViewMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyValue = Keys.Tab Or e.KeyValue = Keys.Enter Then
            SetCurrentCell()
        End If
    End Sub

    ' BSキー消去
    Private Sub DataGridViewMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Backspace on the grid itself clears the cell to DBNull and opens the editor, so the cell
        ' can be emptied without typing into it first.
        If e.KeyChar = Chr(Keys.Back) Then
            CurrentCell.Value = DBNull.Value
            BeginEdit(True)
        End If
    End Sub

    ' CellValue変更
    Private Sub DataGridViewMain_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellValueChanged
        ' A set time on the last row appends an empty row. SetTimeColumn skips the last row and
        ' writes the end time into the row after the last timed one, which this spare row
        ' supplies.
        If Columns(e.ColumnIndex).Name = "SetTimeColumn1" _
            AndAlso e.RowIndex = Me.Rows.Count - 1 _
            AndAlso Convert.ToString(Rows(e.RowIndex).Cells(e.ColumnIndex).Value) <> "" Then
            Rows.Add()
        End If

        ' UpdatedgvView's own cell writes set this flag too; it clears the flag only after they
        ' are done.
        CellChangeFlag = True
    End Sub

    Private Sub DataGridViewMain_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Me.EditingControlShowing
    End Sub

    ''' <summary>
    ''' MenuColumn10 can be edited only on rows where SetMultiSetX put "x" in MenuColumn9, the first
    ''' row of a run.
    ''' </summary>
    Private Sub DataGridViewMain_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles Me.CellBeginEdit
        If Columns(e.ColumnIndex).Name = "MenuColumn10" _
                AndAlso Rows(e.RowIndex).Cells("MenuColumn9").Value Is DBNull.Value Then

            e.Cancel = True
        End If
    End Sub

    Private Sub DataGridViewMain_CellParsing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles Me.CellParsing
        ' Empty input is left to the grid's default parsing, so the cell is cleared.
        If e.Value.ToString = "" Then
            Return
        End If

        Dim s As String = CurrentCell.OwningColumn.Name
        ' The text before "Column" picks the rule: "MenuColumn7" gives "Menu" and "STKColumn"
        ' gives "STK". Names such as "ContentsColumn" fall to Case Else and keep the typed text.
        s = s.Substring(0, s.IndexOf("Column"))
        Select Case s
            Case "Menu"
                ' Narrowing turns full-width digits and symbols into half-width ones, so "１２"
                ' becomes "12".
                Dim str As String = StrConv(e.Value.ToString.Trim, VbStrConv.Narrow)
                If CurrentCell.OwningColumn.Name <> "MenuColumn8" Then
                    ' The implicit String-to-Integer conversion normalises the number, so " 007"
                    ' is stored as "7"; MenuColumn8 is exempt because it holds "]".
                    Dim num As Integer = str
                    str = num.ToString
                End If
                If CurrentCell.OwningColumn.Name = "MenuColumn7" Then
                    ' MenuColumn7 is padded to two digits, so "5" is stored as "05".
                    Dim num As Integer = StrConv(e.Value.ToString.Trim, VbStrConv.Narrow)
                    str = num.ToString("00")
                End If
                e.Value = str
            Case "STK", "SKP", "EGY"
                e.Value = StrConv(e.Value.ToString.Trim, VbStrConv.Narrow).ToUpper
            Case Else

        End Select

        ' Setting ParsingApplied makes the grid store e.Value as it is; this covers the Case Else
        ' columns too.
        e.ParsingApplied = True
    End Sub

    ''' <summary>
    ''' Mono never raises CellParsing, so its rules are applied to the committed value here. They
    ''' give the same value when applied twice. Mono also raises CellValidated before the value is
    ''' stored, so the view is brought up to date here as CellValidated does.
    ''' </summary>
    Private Sub DataGridViewMain_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellEndEdit
        ' The parse is done again on the value already stored. Entering "７" in MenuColumn7 gives
        ' "07" the first time, and a second pass returns "07" again.
        Dim args As New DataGridViewCellParsingEventArgs(e.RowIndex, e.ColumnIndex, Convert.ToString(CurrentCell.Value), GetType(String), CurrentCell.InheritedStyle)
        DataGridViewMain_CellParsing(Me, args)
        ' Writing back only when the text differs avoids another CellValueChanged once CellParsing
        ' has already run.
        If args.ParsingApplied AndAlso Convert.ToString(CurrentCell.Value) <> args.Value Then CurrentCell.Value = args.Value
        If CellChangeFlag Then UpdatedgvView()
    End Sub

    ''' <summary>
    ''' Mono leaves NullValue out of the inherited style, so an empty cell shows its column's mark here.
    ''' </summary>
    Private Sub DataGridViewMain_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles Me.CellFormatting
        ' An empty cell shows its column's NullValue, so an empty TimeColumn2 shows ":" and an
        ' empty MenuColumn4 shows "on"; FormattedValue, which GetUndoContents reads, goes through
        ' this handler too.
        If e.Value Is Nothing OrElse IsDBNull(e.Value) Then
            e.Value = Columns(e.ColumnIndex).DefaultCellStyle.NullValue
            e.FormattingApplied = True
        End If
    End Sub

    Private Sub DataGridViewMain_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles Me.CellValidating
        ' Read-only columns are never checked, and an empty entry passes in any column so a cell
        ' can be cleared.
        If Columns(e.ColumnIndex).ReadOnly Then
            Return
        End If

        If e.FormattedValue.ToString = "" Then
            Return
        End If

        If CurrentCell.OwningColumn.Name = "MenuColumn8" Then
            ' After narrowing, the full-width "］" passes as "]"; anything else shows the message,
            ' and e.Cancel keeps the user in the cell.
            Dim s As String = StrConv(e.FormattedValue, VbStrConv.Narrow)
            If s <> "]" Then
                MessageBox.Show("この列にはマルチセットメニュー用コマンド ']' を入力してください。", _
                        "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End If
        Else
            ' Every other Menu column must pass IsInteger after narrowing; this is why the
            ' implicit Integer conversion in CellParsing gets numeric text.
            If CurrentCell.OwningColumn.Name.Contains("MenuColumn") Then
                Dim str As String = StrConv(e.FormattedValue, VbStrConv.Narrow)
                If Not IsInteger(str) Then
                    MessageBox.Show("入力が正しくありません。", _
                        "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes only when a value actually changed since the last UpdatedgvView.
    ''' </summary>
    Private Sub DataGridViewMain_CellValidated(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellValidated
        If CellChangeFlag Then
            UpdatedgvView()
        End If
    End Sub

    ''' <summary>
    ''' A check box click is committed at once so that start times update without leaving the cell.
    ''' The IsCurrentCellDirty test makes the handler act only when the cell becomes dirty, not when
    ''' it turns clean after the commit.
    ''' </summary>
    Private Sub DataGridViewMain_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.CurrentCellDirtyStateChanged
        If CurrentCell.OwningColumn.Name = "CheckColumn" AndAlso IsCurrentCellDirty Then
            CommitEdit(DataGridViewDataErrorContexts.Commit)
            UpdatedgvView()
        End If

    End Sub
    ''' <summary>
    ''' Mono raises no CurrentCellDirtyStateChanged when a box is clicked, so there the click is
    ''' committed here as that handler does.
    ''' </summary>
    Private Sub DataGridViewMain_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellContentClick
        If Columns(e.ColumnIndex).Name = "CheckColumn" AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then
            CommitEdit(DataGridViewDataErrorContexts.Commit)
            UpdatedgvView()
        End If
    End Sub

    ''' <summary>
    ''' Paints column headers so that neighbouring columns with the same header text, such as the
    ''' five "時間" columns, look like one header with one label.
    ''' </summary>
    Private Sub DataGridViewMain_CellPainting(ByVal sender As Object, _
        ByVal e As DataGridViewCellPaintingEventArgs) Handles Me.CellPainting

        '列ヘッダー以外は処理を行わない
        If e.RowIndex >= 0 OrElse _
            e.ColumnIndex < 0 OrElse _
            e.ColumnIndex > Me.Columns.Count - 1 Then
            Exit Sub
        End If

        'セルの背景を塗る
        Using BackBrush As New SolidBrush(e.CellStyle.BackColor)
            e.Graphics.FillRectangle(BackBrush, e.CellBounds)
        End Using

        '罫線を描く
        e.Paint(e.ClipBounds, DataGridViewPaintParts.Border)

        Dim drawRect As New Rectangle(e.CellBounds.X, e.CellBounds.Y, _
            e.CellBounds.Width, e.CellBounds.Height)
        ' GetDrawRect widens the rectangle over visible neighbours with the same text. Each column
        ' of a group then draws the same label in the same place, so it appears once across the
        ' group.
        drawRect = GetDrawRect(e.ColumnIndex, drawRect)

        'セルの境界線を描く
        '列ヘッダーの場合はブラシの色をGridColor、位置を調節
        drawRect.Inflate(-1, -1)
        ' The separator lines are drawn at the right edge of the merged rectangle, 5 pixels short
        ' at top and bottom, so they mark the end of the group rather than of each column.
        Using GridPen As New Pen(Me.GridColor), BackPen As New Pen(Me.DefaultCellStyle.BackColor)
            e.Graphics.DrawLine(GridPen, _
                New Point(drawRect.Right - 1, drawRect.Top + 5), _
                New Point(drawRect.Right - 1, drawRect.Bottom - 5))
            e.Graphics.DrawLine(BackPen, _
                New Point(drawRect.Right, drawRect.Top + 5), _
                New Point(drawRect.Right, drawRect.Bottom - 5))
        End Using

        '列ヘッダーのスタイルを決定
        Dim textFormat As TextFormatFlags = _
            TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
        ' Only MiddleLeft headers (ContentsColumn) are drawn left-aligned; any other alignment,
        ' including TotalColumn's MiddleRight, is drawn centred.
        If e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft Then
            textFormat = TextFormatFlags.VerticalCenter
        End If

        'セルに表示するテキストを描画する
        TextRenderer.DrawText(e.Graphics, _
            Columns(e.ColumnIndex).HeaderText, _
            e.CellStyle.Font, drawRect, e.CellStyle.ForeColor, _
            e.CellStyle.BackColor, textFormat)

        '描画が完了したことを知らせる
        e.Handled = True

    End Sub
    ''' <summary>
    ''' Clearing CurrentCell first ends any edit, so the check cell being edited also takes the new
    ''' value. The cell is then restored, the grid takes focus back from the header box, and one
    ''' recompute follows.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim WorkCell As DataGridViewCell = CurrentCell
        CurrentCell = Nothing
        Dim checkBox As CheckBox = DirectCast(sender, CheckBox)
        Dim row As DataGridViewRow
        For Each row In Rows
            row.Cells.Item("CheckColumn").Value = checkBox.Checked
        Next
        CurrentCell = WorkCell
        Me.Select()
        UpdatedgvView()
    End Sub
    ''' <summary>
    ''' Moves to the next visible, editable cell in Columns index order, wrapping to column 0 of the
    ''' next row. Display order is ignored, so Tab visits MenuColumn1 before MenuColumn3 even after
    ''' SetDisplayView swaps them.
    ''' </summary>
    Private Sub SetCurrentCell()
        ' On the last column of the last row there is nowhere to go, so the current cell stays.
        If CurrentCell Is Rows(Rows.Count - 1).Cells(Columns.Count - 1) Then
            Return
        End If

        ' Integer division carries into the next row: from index 27, the last of 28 columns, in
        ' row 2 the target is row 3, column 0.
        Dim rowIndex As Integer = CurrentCell.RowIndex + (CurrentCell.ColumnIndex + 1) \ Columns.Count
        Dim columnIndex As Integer = (CurrentCell.ColumnIndex + 1) Mod Columns.Count
        ' The walk stops early when the next step would pass the last row; the cell reached there
        ' may be read-only.
        While (Not Columns(columnIndex).Visible) OrElse Columns(columnIndex).ReadOnly
            If rowIndex + (columnIndex + 1) \ Columns.Count = Rows.Count Then
                Exit While
            Else
                rowIndex = rowIndex + (columnIndex + 1) \ Columns.Count
                columnIndex = (columnIndex + 1) Mod Columns.Count
            End If
        End While

        ' Assigning a hidden cell throws; the Catch then leaves the current cell where it was.
        Try
            CurrentCell = Rows(rowIndex).Cells(columnIndex)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks the first row with a computed start time "START" and the last such row below it "END";
    ''' every other row is cleared. With times in rows 0, 2 and 5, row 0 gets START and row 5 gets
    ''' END. With one timed row there is no END.
    ''' </summary>
    Private Sub SetInfomationColumn()
        Dim index As Integer = -1
        Dim myIndex As Integer
        For myIndex = 0 To Rows.Count - 1
            Rows(myIndex).Cells("InfomationColumn").Value = DBNull.Value
            If index = -1 AndAlso Convert.ToString(Rows(myIndex).Cells("TimeColumn1").Value) <> "" Then
                Rows(myIndex).Cells("InfomationColumn").Value = "START"
                index = myIndex
            End If
        Next

        ' The loop stops above the START row, so that row is never also labelled END.
        For myIndex = Rows.Count - 1 To index + 1 Step -1
            If Convert.ToString(Rows(myIndex).Cells("TimeColumn1").Value) <> "" Then
                Rows(myIndex).Cells("InfomationColumn").Value = "END"
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks the rows from _StartTime1:_StartTime2 and writes each set's start time, accumulating
    ''' durations and rests. It reads SetTimeColumn values and MenuColumn9 marks, so it must run
    ''' after SetSetTimeColumn and SetMultiSetX. Sums past 24 hours wrap the shown hour: 23:50 plus
    ''' 20 minutes shows 00:10.
    ''' </summary>
    Private Sub SetTimeColumn()
        Dim setTime As Date = New Date(1, 1, 1, _StartTime1, _StartTime2, 0)
        Dim setRest As TimeSpan = New TimeSpan(0, _SetRest1, _SetRest2)
        Dim multiSetRest As TimeSpan = New TimeSpan(0, _MultiSetRest1, _MultiSetRest2)
        Dim EndFlag As Boolean = True
        Dim RestFlag As Boolean

        Dim row As DataGridViewRow
        ' Old start times are cleared first, so rows that no longer qualify show nothing.
        For Each row In Rows
            row.Cells("TimeColumn1").Value = DBNull.Value
            row.Cells("TimeColumn3").Value = DBNull.Value
            row.Cells("TimeColumn5").Value = DBNull.Value
        Next

        For Each row In Rows
            '最終行は処理をしない
            If row.Index = Rows.Count - 1 Then
                Continue For
            End If

            'セット時間にデータがなかった場合は処理を行わない
            If Convert.ToString(row.Cells("SetTimeColumn1").Value) = "" Then
                Continue For
            End If

            ' A checked row gets a start time unless it continues a "]" run; inside a run only the
            ' "x" row shows a time. Its whole duration is then added, and EndFlag records that
            ' some row was timed.
            If row.Cells("CheckColumn").FormattedValue Then
                If Convert.ToString(row.Cells("MenuColumn8").Value) = "" _
                    Or Convert.ToString(row.Cells("MenuColumn9").Value) <> "" Then

                    row.Cells("TimeColumn1").Value = setTime.Hour.ToString("00")
                    row.Cells("TimeColumn3").Value = setTime.Minute.ToString("00")
                    row.Cells("TimeColumn5").Value = setTime.Second.ToString("00")
                End If

                Dim setTimeSpan As TimeSpan = New TimeSpan(row.Cells("SetTimeColumn1").Value, _
                                                           row.Cells("SetTimeColumn3").Value, _
                                                           row.Cells("SetTimeColumn5").Value)
                setTime = setTime.Add(setTimeSpan)

                EndFlag = False
            ElseIf Convert.ToString(row.Cells("MenuColumn9").Value) = "x" Then

                ' When a run's "x" row is unchecked, the first checked row of the same run takes
                ' the current time. The search stops at the first row that is not part of the run.
                For myIndex As Integer = row.Index + 1 To Rows.Count - 1
                    If Convert.ToString(Rows(myIndex).Cells("MenuColumn8").Value) = "]" Then
                        If Rows(myIndex).Cells("CheckColumn").FormattedValue Then

                            Rows(myIndex).Cells("TimeColumn1").Value = setTime.Hour.ToString("00")
                            Rows(myIndex).Cells("TimeColumn3").Value = setTime.Minute.ToString("00")
                            Rows(myIndex).Cells("TimeColumn5").Value = setTime.Second.ToString("00")
                            EndFlag = False
                            Exit For
                        End If
                    Else
                        Exit For
                    End If
                Next
            End If

            ' A rest is due after a non-run row. For a run row it is due only if some row of the
            ' same run is checked.
            RestFlag = False
            If Convert.ToString(row.Cells("MenuColumn8").Value) = "]" Then
                Dim i As Integer = row.Index
                ' Backs up to the first row of the contiguous "]" run before scanning it forward.
                While i <> 0 AndAlso _
                    Convert.ToString(Rows(i - 1).Cells("MenuColumn8").Value) = "]"
                    i = i - 1
                End While

                While i < Rows.Count AndAlso Convert.ToString(Rows(i).Cells("MenuColumn8").Value) = "]"
                    If Rows(i).Cells("CheckColumn").FormattedValue Then
                        RestFlag = True
                        Exit While
                    End If
                    i = i + 1
                End While
            Else
                RestFlag = True
            End If

            ' A run takes one set rest, on its "x" row; outside runs each checked row takes one.
            ' With rest 0:30, a checked 5:00 set starting at 10:00 puts the next start at
            ' 10:05:30.
            If Convert.ToString(row.Cells("MenuColumn8").Value) = "]" Then
                If RestFlag AndAlso _
                    Convert.ToString(row.Cells("MenuColumn9").Value) <> "" Then
                    setTime = setTime.Add(setRest)
                End If
            ElseIf row.Cells("CheckColumn").FormattedValue Then
                setTime = setTime.Add(setRest)
            End If

            ' MenuColumn10 is kept only on "x" rows, so a repeat count of 3 with a multiset rest
            ' of 1:00 adds 2:00 once per run.
            If RestFlag AndAlso Convert.ToString(row.Cells("MenuColumn10").Value) <> "" Then
                For i As Integer = 1 To row.Cells("MenuColumn10").Value - 1
                    setTime = setTime.Add(multiSetRest)
                Next
            End If
        Next

        If Rows.Count = 0 Then
            Return
        End If

        ' With no timed row, row 0 shows the start time alone.
        If EndFlag Then
            Rows(0).Cells("TimeColumn1").Value = setTime.Hour.ToString("00")
            Rows(0).Cells("TimeColumn3").Value = setTime.Minute.ToString("00")
            Rows(0).Cells("TimeColumn5").Value = setTime.Second.ToString("00")
        Else
            ' The rest added after the final set is removed, so 10:00 plus one 5:00 set and a 0:30
            ' rest gives 10:05:00. That end time goes into the row after the last set and is
            ' labelled END by SetInfomationColumn.
            setTime = setTime.Subtract(setRest)
            For i As Integer = Rows.Count - 1 To 0 Step -1
                If Convert.ToString(Rows(i).Cells("SetTimeColumn1").Value) <> "" Then
                    Rows(i + 1).Cells("TimeColumn1").Value = setTime.Hour.ToString("00")
                    Rows(i + 1).Cells("TimeColumn3").Value = setTime.Minute.ToString("00")
                    Rows(i + 1).Cells("TimeColumn5").Value = setTime.Second.ToString("00")
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Puts "x" in MenuColumn9 on the first row of each contiguous run of "]" rows and clears it
    ''' elsewhere. For MenuColumn8 values "", "]", "]", "", "]" the marks land on rows 1 and 4.
    ''' </summary>
    Private Sub SetMultiSetX()
        Dim multiset As Boolean = False
        Dim row As DataGridViewRow
        For Each row In Rows
            row.Cells("MenuColumn9").Value = DBNull.Value
            If Not multiset AndAlso Convert.ToString(row.Cells("MenuColumn8").Value) = "]" Then
                row.Cells("MenuColumn9").Value = "x"
                multiset = True
            ElseIf multiset AndAlso Convert.ToString(row.Cells("MenuColumn8").Value) = "" Then
                multiset = False
            End If

            ' Repeat counts survive only on "x" rows; CellBeginEdit also blocks MenuColumn10 edits
            ' on other rows.
            If row.Cells("MenuColumn9").Value Is DBNull.Value Then
                row.Cells("MenuColumn10").Value = DBNull.Value
            End If
        Next
    End Sub

    ''' <summary>
    ''' Computes each row's duration, pace and total from the menu columns. setCount is 1 outside
    ''' runs, the MenuColumn10 count on an "x" row that has one, and 0 on an "x" row without one,
    ''' which skips the row.
    ''' </summary>
    Private Sub SetSetTimeColumn()
        Dim setCount As Integer = 0
        Dim setTime As Date
        ' A set time on the last row makes CellValueChanged append a row. .NET's enumerator goes on
        ' over it; Mono's throws, so a copy of the rows is walked.
        For Each row As DataGridViewRow In Rows.Cast(Of DataGridViewRow).ToList()
            ' All derived cells are cleared first, so a row that fails the checks below keeps no
            ' stale figures.
            row.Cells("SetTimeColumn1").Value = DBNull.Value
            row.Cells("SetTimeColumn3").Value = DBNull.Value
            row.Cells("SetTimeColumn5").Value = DBNull.Value
            row.Cells("PaceColumn").Value = DBNull.Value
            row.Cells("TotalColumn").Value = DBNull.Value

            ' A row needs MenuColumn1, 3, 5 and 7 all filled; otherwise it stays blank and
            ' SetTimeColumn skips it.
            If Convert.ToString(row.Cells("MenuColumn1").Value) = "" _
                Or Convert.ToString(row.Cells("MenuColumn3").Value) = "" _
                Or Convert.ToString(row.Cells("MenuColumn5").Value) = "" _
                Or Convert.ToString(row.Cells("MenuColumn7").Value) = "" Then

                Continue For
            End If

            If Convert.ToString(row.Cells("MenuColumn8").Value) = "" Then
                setCount = 1
            ElseIf Convert.ToString(row.Cells("MenuColumn10").Value) <> "" Then
                setCount = row.Cells("MenuColumn10").Value
            ElseIf Convert.ToString(row.Cells("MenuColumn9").Value) <> "" _
                And Convert.ToString(row.Cells("MenuColumn10").Value) = "" Then
                setCount = 0
            End If
            ' Comparing an Integer with Nothing compares it with 0.
            If setCount = Nothing Then
                Continue For
            End If

            ' Duration is MenuColumn3 repeats of MenuColumn5:MenuColumn7, done setCount times: 4
            ' repeats of 1:30 with setCount 2 gives 12:00. The hour is not padded and would wrap
            ' past 24.
            setTime = New Date(1, 1, 1, 0, 0, 0)
            Dim setTimeSpan As TimeSpan = New TimeSpan(0, row.Cells("MenuColumn5").Value, row.Cells("MenuColumn7").Value)
            For i As Integer = 1 To setCount
                For j As Integer = 1 To row.Cells("MenuColumn3").Value
                    setTime = setTime.Add(setTimeSpan)
                Next
            Next
            row.Cells("SetTimeColumn1").Value = setTime.Hour.ToString
            row.Cells("SetTimeColumn3").Value = setTime.Minute.ToString("00")
            row.Cells("SetTimeColumn5").Value = setTime.Second.ToString("00")
            ' Pace is the seconds of one repeat divided by MenuColumn1 / 50: for 1:30 and
            ' MenuColumn1 = 100 that is 90 / 2 = 45, stored as "45.0".
            row.Cells("PaceColumn").Value = CDbl(New TimeSpan(0, _
                                                            row.Cells("MenuColumn5").Value, _
                                                            row.Cells("MenuColumn7").Value).TotalSeconds _
                                                            / (row.Cells("MenuColumn1").Value / 50)).ToString("00.0")
            ' Total is MenuColumn1 × MenuColumn3 × setCount, for example 100 × 4 × 2 = 800; the
            ' text cells are converted to numbers implicitly.
            row.Cells("TotalColumn").Value = (row.Cells("MenuColumn1").Value _
                                                * row.Cells("MenuColumn3").Value * setCount)
        Next
    End Sub

    ''' <summary>
    ''' MenuColumn9 and MenuColumn10 are shown only while at least one row has "]" in MenuColumn8.
    ''' </summary>
    Private Sub SetMultiSetViewing()
        Dim bl As Boolean = False
        Dim row As DataGridViewRow
        For Each row In Rows
            If Convert.ToString(row.Cells("MenuColumn8").Value) = "]" Then
                bl = True
                Exit For
            End If
        Next
        Columns("MenuColumn9").Visible = bl
        Columns("MenuColumn10").Visible = bl
    End Sub

    ''' <summary>
    ''' Appends the current snapshot after _UndoIndex.
    ''' </summary>
    Private Sub SetUndoContents()
        If _UndoFlag = False Then
            Return
        End If

        ' Slot 0 stays Nothing until ResetUndoContents fills it, so nothing is recorded before
        ' that call.
        If _UndoContents(0) Is Nothing Then
            Return
        End If

        ' When the buffer is full, the oldest entry is dropped by shifting slots 1–9 down and the
        ' newest goes into slot 9; otherwise the index advances, for example from 3 to 4.
        If _UndoIndex = _UndoContents.Length - 1 Then
            For i As Integer = 1 To _UndoContents.Length - 1
                _UndoContents(i - 1) = _UndoContents(i)
            Next
        Else
            _UndoIndex += 1
        End If

        _UndoContents(_UndoIndex) = GetUndoContents()
        ' Clearing the next slot ends the redo chain at this snapshot.
        If _UndoIndex <> _UndoContents.Length - 1 Then
            _UndoContents(_UndoIndex + 1) = ""
        End If
    End Sub
#Region "property"
    ''' <summary>
    ''' Pushes the current Settings.Instance values into column visibility, widths,
    ''' MenuColumn1/MenuColumn3 order, header texts and the view flags. _ChangeFlag ends up as it
    ''' was on entry.
    ''' </summary>
    Public Sub SetDisplayView()
        Dim ChangeFlag As Boolean = _ChangeFlag

        Columns("TimeColumn4").Visible = Settings.Instance.ViewSecond
        Columns("TimeColumn5").Visible = Settings.Instance.ViewSecond
        Columns("SetTimeColumn1").Visible = Settings.Instance.ViewSetTime
        Columns("SetTimeColumn2").Visible = Settings.Instance.ViewSetTime
        Columns("SetTimeColumn3").Visible = Settings.Instance.ViewSetTime
        Columns("SetTimeColumn4").Visible = Settings.Instance.ViewSetTime
        Columns("SetTimeColumn5").Visible = Settings.Instance.ViewSetTime
        Columns("PaceColumn").Visible = Settings.Instance.ViewPace

        ' Unlike the constructor, these widths are assigned without DPI scaling.
        Columns("STKColumn").Width = Settings.Instance.STKColumnWidth
        Columns("SKPColumn").Width = Settings.Instance.SKPColumnWidth
        Columns("ContentsColumn").Width = Settings.Instance.ContentsColumnWidth
        Columns("EGYColumn").Width = Settings.Instance.EGYColumnWidth

        If Settings.Instance.DisplayViewFlag Then
            ' MenuColumn1 is index 7 and MenuColumn3 is index 9. On .NET the first assignment
            ' shifts the columns between them left and the second shifts them right again, so the
            ' display order becomes MenuColumn3, MenuColumn2, MenuColumn1.
            Columns("MenuColumn1").DisplayIndex = Columns("MenuColumn3").Index
            Columns("MenuColumn3").DisplayIndex = Columns("MenuColumn1").Index
            ' Mono's setter shifts no other column and puts the column after one of a lower index at
            ' the same place, so there MenuColumn3 is placed once more, after the column before them.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then Columns("MenuColumn3").DisplayIndex = Columns("MenuColumn1").Index - 1
        Else
            ' Without the flag, both columns return to their creation positions.
            Columns("MenuColumn1").DisplayIndex = Columns("MenuColumn1").Index
            Columns("MenuColumn3").DisplayIndex = Columns("MenuColumn3").Index
        End If

        Columns("STKColumn").HeaderText = Settings.Instance.STKText
        Columns("SKPColumn").HeaderText = Settings.Instance.SKPText
        Columns("EGYColumn").HeaderText = Settings.Instance.EGYText

        _ViewMember = Settings.Instance.ViewMember
        _ViewMemo = Settings.Instance.ViewMemo
        _ViewSTK = Settings.Instance.ViewSTK
        _ViewSKP = Settings.Instance.ViewSKP
        _ViewEGY = Settings.Instance.ViewEGY

        _ChangeFlag = ChangeFlag

    End Sub

    ''' <summary>
    ''' The order matters: marks and visibility first, then durations, which start times read, then
    ''' start times, which the START/END labels read. Clearing CellChangeFlag after these writes
    ''' discards the flag they set, and the undo snapshot is taken last.
    ''' </summary>
    Public Sub UpdatedgvView()
        SetMultiSetViewing()
        SetMultiSetX()
        SetSetTimeColumn()
        SetTimeColumn()

        SetInfomationColumn()

        CellChangeFlag = False
        SetUndoContents()
    End Sub

    ''' <summary>
    ''' Ten lines of header fields (date parts, number, start time and rests), each ending in CRLF,
    ''' then one line per row. A row line holds the formatted values of the editable columns only,
    ''' each followed by a tab; computed read-only columns are left out because UpdatedgvView
    ''' rebuilds them.
    ''' </summary>
    Public Function GetUndoContents() As String
        Dim Str As String = ""

        Str += Date1 + Chr(13) + Chr(10)
        Str += Date2 + Chr(13) + Chr(10)
        Str += Date3 + Chr(13) + Chr(10)
        Str += Number.ToString + Chr(13) + Chr(10)
        Str += StartTime1 + Chr(13) + Chr(10)
        Str += StartTime2 + Chr(13) + Chr(10)
        Str += SetRest1 + Chr(13) + Chr(10)
        Str += SetRest2 + Chr(13) + Chr(10)
        Str += MultiSetRest1 + Chr(13) + Chr(10)
        Str += MultiSetRest2 + Chr(13) + Chr(10)

        Dim row As DataGridViewRow
        Dim i As Integer
        For Each row In Rows
            For i = 0 To Columns.Count - 1
                ' Hidden editable columns are still written, so a snapshot does not depend on the
                ' view settings.
                If Columns(i).ReadOnly Then
                Else
                    Str += Convert.ToString(row.Cells(i).FormattedValue) + Chr(9)
                End If
            Next

            Str += Chr(13) + Chr(10)
        Next

        Return Str
    End Function

    ''' <summary>
    ''' Clears the buffer, stores the current state in slot 0 and resets the index. Until this runs,
    ''' SetUndoContents records nothing.
    ''' </summary>
    Public Sub ResetUndoContents()
        Dim i As Integer
        For i = 0 To (_UndoContents.Length - 1)
            _UndoContents(i) = ""
        Next

        _UndoContents(0) = GetUndoContents()

        _UndoIndex = 0
    End Sub

    ''' <summary>
    ''' Linear search over DisplayIndex; returns Nothing when no column has that position.
    ''' </summary>
    Public Function GetColumnFromDisplayIndex(ByVal Index As Integer) As DataGridViewColumn
        Dim c As DataGridViewColumn
        For Each c In Columns
            If c.DisplayIndex = Index Then
                Return c
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Grows DrawRect to the right over the following display positions and to the left over the
    ''' preceding ones, for as long as the header text matches. Hidden columns add no width but do
    ''' not end the group. At 96 DPI, painting TimeColumn3 yields X − 30 and width 80 across all
    ''' five "時間" columns, or width 50 when TimeColumn4 and TimeColumn5 are hidden.
    ''' </summary>
    Public Function GetDrawRect(ByVal Index As Integer, ByVal DrawRect As Rectangle) As Rectangle
        If Columns(Index).DisplayIndex < Columns.Count - 1 _
            AndAlso (Columns(Index).HeaderText = GetColumnFromDisplayIndex _
            (Columns(Index).DisplayIndex + 1).HeaderText) Then

            ' The walk stops at the first column with another header text or at the last display
            ' position.
            For i As Integer = Columns(Index).DisplayIndex + 1 To Columns.Count - 1
                Dim tmpC As DataGridViewColumn = GetColumnFromDisplayIndex(i)
                If i >= Columns.Count - 1 _
                    OrElse Columns(Index).HeaderText <> tmpC.HeaderText Then
                    Exit For
                End If

                If tmpC.Visible Then
                    DrawRect = New Rectangle( _
                        DrawRect.X, _
                        DrawRect.Y, _
                        DrawRect.Width + tmpC.Width, _
                        DrawRect.Height)
                End If
            Next
        End If

        ' The leftward walk moves X left by each matching visible width, so the rectangle keeps
        ' its right edge.
        If Columns(Index).DisplayIndex > 0 _
            AndAlso (Columns(Index).HeaderText = GetColumnFromDisplayIndex _
            (Columns(Index).DisplayIndex - 1).HeaderText) Then

            Dim tmpC As DataGridViewColumn = _
                GetColumnFromDisplayIndex(Columns(Index).DisplayIndex - 1)
            For i As Integer = Columns(Index).DisplayIndex - 1 To 0 Step -1
                tmpC = GetColumnFromDisplayIndex(i)
                If i <= 0 OrElse _
                    Columns(Index).HeaderText <> tmpC.HeaderText Then
                    Exit For
                End If

                If tmpC.Visible Then
                    DrawRect = New Rectangle( _
                            DrawRect.X - tmpC.Width, _
                            DrawRect.Y, _
                            DrawRect.Width + tmpC.Width, _
                            DrawRect.Height)
                End If
            Next
        End If

        Return DrawRect
    End Function

    ''' <summary>
    ''' Setting any of these header fields does not recompute the grid; they are read on the next
    ''' UpdatedgvView or GetUndoContents call.
    ''' </summary>
    Public Property Date1() As String
        Get
            Return _Date1
        End Get
        Set(ByVal Value As String)
            _Date1 = Value
        End Set
    End Property

    Public Property Date2() As String
        Get
            Return _Date2
        End Get
        Set(ByVal Value As String)
            _Date2 = Value
        End Set
    End Property

    Public Property Date3() As String
        Get
            Return _Date3
        End Get
        Set(ByVal Value As String)
            _Date3 = Value
        End Set
    End Property

    Public Property Number() As Integer
        Get
            Return _Number
        End Get
        Set(ByVal Value As Integer)
            _Number = Value
        End Set
    End Property

    ''' <summary>
    ''' Read by SetTimeColumn on the next UpdatedgvView; non-numeric text makes that conversion
    ''' throw.
    ''' </summary>
    Public Property StartTime1() As String
        Get
            Return _StartTime1
        End Get
        Set(ByVal Value As String)
            _StartTime1 = Value
        End Set
    End Property

    Public Property StartTime2() As String
        Get
            Return _StartTime2
        End Get
        Set(ByVal Value As String)
            _StartTime2 = Value
        End Set
    End Property

    Public Property EndTime1() As String
        Get
            Return _EndTime1
        End Get
        Set(ByVal Value As String)
            _EndTime1 = Value
        End Set
    End Property

    Public Property EndTime2() As String
        Get
            Return _EndTime2
        End Get
        Set(ByVal Value As String)
            _EndTime2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Converted to Integer minutes or seconds in SetTimeColumn; like the start time, a change
    ''' takes effect only on the next UpdatedgvView.
    ''' </summary>
    Public Property SetRest1() As String
        Get
            Return _SetRest1
        End Get
        Set(ByVal Value As String)
            _SetRest1 = Value
        End Set
    End Property

    Public Property SetRest2() As String
        Get
            Return _SetRest2
        End Get
        Set(ByVal Value As String)
            _SetRest2 = Value
        End Set
    End Property

    Public Property MultiSetRest1() As String
        Get
            Return _MultiSetRest1
        End Get
        Set(ByVal Value As String)
            _MultiSetRest1 = Value
        End Set
    End Property

    Public Property MultiSetRest2() As String
        Get
            Return _MultiSetRest2
        End Get
        Set(ByVal Value As String)
            _MultiSetRest2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Not computed by this class; the per-row totals are in TotalColumn.
    ''' </summary>
    Public Property Total() As String
        Get
            Return _Total
        End Get
        Set(ByVal Value As String)
            _Total = Value
        End Set
    End Property

    Public Property Member() As String
        Get
            Return _Member
        End Get
        Set(ByVal Value As String)
            _Member = Value
        End Set
    End Property

    Public Property MemberCheck() As Boolean
        Get
            Return _MemberCheck
        End Get
        Set(ByVal Value As Boolean)
            _MemberCheck = Value
        End Set
    End Property

    Public Property Memo() As String
        Get
            Return _Memo
        End Get
        Set(ByVal Value As String)
            _Memo = Value
        End Set
    End Property

    Public Property ViewMember() As Boolean
        Get
            Return _ViewMember
        End Get
        Set(ByVal Value As Boolean)
            _ViewMember = Value
        End Set
    End Property

    Public Property ViewMemo() As Boolean
        Get
            Return _ViewMemo
        End Get
        Set(ByVal Value As Boolean)
            _ViewMemo = Value
        End Set
    End Property

    Public Property ViewSTK() As Boolean
        Get
            Return _ViewSTK
        End Get
        Set(ByVal Value As Boolean)
            _ViewSTK = Value
        End Set
    End Property

    Public Property ViewSKP() As Boolean
        Get
            Return _ViewSKP
        End Get
        Set(ByVal Value As Boolean)
            _ViewSKP = Value
        End Set
    End Property

    Public Property ViewEGY() As Boolean
        Get
            Return _ViewEGY
        End Get
        Set(ByVal Value As Boolean)
            _ViewEGY = Value
        End Set
    End Property

    ''' <summary>
    ''' Saved and restored by SetDisplayView; grid edits in this class never set it.
    ''' </summary>
    Public Property ChangeFlag() As Boolean
        Get
            Return _ChangeFlag
        End Get
        Set(ByVal Value As Boolean)
            _ChangeFlag = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by ColumnWidthChanged; nothing in this class clears it except the constructor.
    ''' </summary>
    Public Property ChangeColumnWidthFlag() As Boolean
        Get
            Return _ChangeColumnWidthFlag
        End Get
        Set(ByVal Value As Boolean)
            _ChangeColumnWidthFlag = Value
        End Set
    End Property

    ''' <summary>
    ''' Not range-checked here; SetUndoContents indexes the ten-slot array with it, so values
    ''' outside 0 to 9 throw there.
    ''' </summary>
    Public Property UndoIndex() As Integer
        Get
            Return _UndoIndex
        End Get
        Set(ByVal Value As Integer)
            _UndoIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Default property that reads or writes a slot of the undo buffer directly; an index outside 0
    ''' to 9 throws IndexOutOfRangeException.
    ''' </summary>
    Default Public Property UndoContents(ByVal Index As Integer) As String
        Get
            Return _UndoContents(Index)
        End Get
        Set(ByVal Value As String)
            _UndoContents(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' False stops SetUndoContents from storing, for example while a snapshot is being restored.
    ''' </summary>
    Public Property UndoFlag() As Boolean
        Get
            Return _UndoFlag
        End Get
        Set(ByVal Value As Boolean)
            _UndoFlag = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Mono reads and paints a check cell from its Value: an empty cell as unchecked and "True" as
    ''' neither. This cell reads as .NET formats it: empty as the column's NullValue, text as Boolean.
    ''' </summary>
    Friend Class CheckBoxCell
        Inherits DataGridViewCheckBoxCell

        ''' <summary>
        ''' An empty cell reads as the column's NullValue (True for CheckColumn); any other value
        ''' goes through CBool, so the text "False" reads as False.
        ''' </summary>
        Protected Overrides Function GetValue(ByVal rowIndex As Integer) As Object
            Dim Value As Object = MyBase.GetValue(rowIndex)
            If Value Is Nothing OrElse IsDBNull(Value) Then Return OwningColumn.DefaultCellStyle.NullValue
            Return CBool(Value)
        End Function
    End Class
End Class
