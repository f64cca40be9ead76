''' <summary>
''' 設定ダイアログのフォルダ一覧。列は dlgSetup.SetuptpFolder が追加する。
''' </summary>
Public Class DataGridViewFolder
    Inherits DataGridView

End Class
