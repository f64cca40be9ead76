''' <summary>
''' 設定ダイアログのフォルダ一覧。列は dlgSetup.SetuptpFolder が追加する。
''' </summary>
Public Class DataGridViewFolder
    Inherits DataGridView

    ''' <summary>
    ''' The startup column (起動表示) is read-only, so a click on its box switches it here.
    ''' </summary>
    Private Sub DataGridViewFolder_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Me.CellContentClick
        If e.RowIndex < 0 OrElse Columns(e.ColumnIndex).Name <> "CheckColumn" OrElse Rows(e.RowIndex).IsNewRow Then Exit Sub
        Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not CBool(Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
    End Sub

End Class
