' Captures the grid's current cell selection as clipboard text plus a rectangular snapshot of the
' selected values, and tints the selected cells with a marker colour. The constructor does all
' capturing, so the bounds, values and colour are fixed once built. dgvColorSet later resets that
' same rectangle to black, and empties it when the marker colour was silver. Item reads the
' snapshot by column and row offset from the top-left corner.
Imports System
Imports System.Windows.Forms

Public Class ClipboardClass
    ''' <summary>
    ''' Grid the snapshot came from; dgvColorSet recolours its cells later.
    ''' </summary>
    Private _dgv As DataGridViewMain
    Private _strClipboardText As String
    Private _Left As Integer
    Private _Top As Integer
    Private _Width As Integer
    Private _Height As Integer
    Private _Value(,) As Object
    Private _StringColor As Color


    '範囲認識
    Sub New(ByVal dgv As DataGridViewMain, ByVal c As Color)
        Dim C2 As DataGridViewCell
        ' Despite the names, x1/x2 track row indices and y1/y2 column indices.
        Dim x1, x2 As Integer
        Dim y1, y2 As Integer
        _dgv = dgv
        Clipboard.SetDataObject(dgv.GetClipboardContent) 'Clipboart クラスを使用する場合
        _strClipboardText = Clipboard.GetText()

        ' Start the minimum at the last row and column and the maximum at zero so the loop can
        ' only shrink or grow them to the selection's bounds.
        x1 = dgv.Rows.Count - 1
        y1 = dgv.Columns.Count - 1

        x2 = 0
        y2 = 0

        For Each c3 As DataGridViewCell In dgv.SelectedCells
            If x1 > c3.RowIndex Then x1 = c3.RowIndex
            If y1 > c3.ColumnIndex Then y1 = c3.ColumnIndex
            If x2 < c3.RowIndex Then x2 = c3.RowIndex
            If y2 < c3.ColumnIndex Then y2 = c3.ColumnIndex
        Next

        ' Example: cells in rows 2–4 and columns 1–3 give Left 1, Top 2, Width 3, Height 3.
        _Left = y1
        _Top = x1
        _Width = y2 - y1 + 1
        _Height = x2 - x1 + 1

        ' Indexed column offset first, row offset second; VB upper bounds make each dimension run
        ' 0 to Width or 0 to Height.
        ReDim _Value(Width, Height)

        For Each C2 In dgv.SelectedCells
            ' The cell at row 3, column 2 in the example above lands in _Value(1, 1).
            _Value(C2.ColumnIndex - Left, C2.RowIndex - Top) = C2.Value
            C2.Style.ForeColor = c
        Next
        _StringColor = c
    End Sub

    '選択色を黒にする。
    '第１引数：削除時　True　選択色をグレーのセルを空にする。
    Sub dgvColorSet(ByVal DeleteFlag As Boolean)
        Dim x, x2 As Integer
        Dim y, y2 As Integer
        If _dgv.IsDisposed Then Exit Sub
        ' A black top-left cell is taken to mean the rectangle was already reset, so nothing is
        ' repeated.
        If _dgv.Rows(_Top).Cells(_Left).Style.ForeColor = Color.Black Then Exit Sub
        y2 = Right() : x2 = Bottom()

        ' Walks the whole bounding rectangle, including any unselected cells inside it.
        For y = _Left To y2
            For x = _Top To x2
                _dgv.Rows(x).Cells(y).Style.ForeColor = Color.Black
                ' Cells are emptied only on delete and only when the constructor tinted them
                ' silver.
                If DeleteFlag = True And _StringColor = Color.Silver Then
                    _dgv.Rows(x).Cells(y).Value = DBNull.Value
                End If
            Next
        Next
    End Sub
    '読み取り専用
    ' クリップボードテキスト
    Public ReadOnly Property ClipboardText() As String
        Get
            Return _strClipboardText
        End Get
    End Property

    '左
    Public ReadOnly Property Left() As Integer
        Get
            Return _Left
        End Get
    End Property
    '上側
    Public ReadOnly Property Top() As Integer
        Get
            Return _Top
        End Get
    End Property
    '右
    Public ReadOnly Property Right() As Integer
        Get
            ' Inclusive right column: Left 1 and Width 3 give 3.
            Return _Left + _Width - 1
        End Get

    End Property

    '下
    Public ReadOnly Property Bottom() As Integer
        Get
            Return _Top + _Height - 1
        End Get
    End Property


    '幅
    Public ReadOnly Property Width() As Integer
        Get
            Return _Width
        End Get
    End Property

    '高さ
    Public ReadOnly Property Height() As Integer
        Get
            Return _Height
        End Get
    End Property


    '値
    Default Public ReadOnly Property Item(ByVal x As Integer, ByVal y As Integer) As Object
        Get
            Return _Value(x, y)
        End Get
    End Property

    '文字の色
    Public ReadOnly Property StringColor() As Color
        Get
            Return _StringColor
        End Get
    End Property
End Class
