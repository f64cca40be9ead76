' Declares the designer-managed half of the main form: a menu strip with its items and separators,
' three context menus, a status strip, split containers, splitters, panels, labels, a list box and
' buttons, all held as WithEvents fields so that Handles clauses in the class can bind to their
' events. Dispose releases the designer's component container and then hands off to the base Form.
' The class also keeps a table of holiday rules, a tab counter and current tab index, a clipboard
' helper and an update flag. Every control field stays Nothing until the constructor's
' InitializeComponent call creates them, so no control can be used before that call.
#Region "Using defines"
Imports System
Imports System.Data.OleDb
Imports System.Runtime
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.Marshal
Imports System.ComponentModel
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is only released when disposing is True, which means Dispose was called
        ' from code rather than from the finalizer. The IsNot Nothing test covers a form whose
        ' designer created no container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not the container existed, so the Form always releases its
        ' own window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents wraps each field in a property, so assigning a new control to it moves every
    ''' Handles binding from the old object to the new one.
    ''' </summary>
    Friend WithEvents msMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents miFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPrintSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents cmsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsiCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsiColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsiClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiRowInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiRowDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents msSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewSecond As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewSetTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewPace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRowInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRowDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsFile As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsiFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiFileDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiFileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents msSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiAutoInput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAutoInputSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAutoInputOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiAutoInputDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsiFileMove As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The two SplitContainer fields are separate objects. Their panels are where other controls
    ''' can be nested into a resizable layout.
    ''' </summary>
    Friend WithEvents scView1 As System.Windows.Forms.SplitContainer
    Friend WithEvents scView2 As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlSKP1 As System.Windows.Forms.Panel
    Friend WithEvents lblSKP As System.Windows.Forms.Label
    Friend WithEvents lblCloseButton As System.Windows.Forms.Label
    Friend WithEvents msSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiViewMember As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewMemo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewSKP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewEGY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewSTK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbtnPrintPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMember As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsiMemberDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiImport As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Unlike a SplitContainer, a Splitter only resizes the docked control placed next to it. Its
    ''' effect therefore depends on the dock order set up at initialization.
    ''' </summary>
    Friend WithEvents spEGY As System.Windows.Forms.Splitter
    Friend WithEvents spSTK As System.Windows.Forms.Splitter
    Friend WithEvents pnlSTK As System.Windows.Forms.Panel
    Friend WithEvents spSKP As System.Windows.Forms.Splitter
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents pnlCalendar As System.Windows.Forms.Panel
    Friend WithEvents lbFile As System.Windows.Forms.ListBox
    Friend WithEvents pnlMonth As System.Windows.Forms.Panel
    Friend WithEvents btnMonthPrev As System.Windows.Forms.Button
    Friend WithEvents btnMonthNext As System.Windows.Forms.Button
    Friend WithEvents lblCloseButton2 As System.Windows.Forms.Label
    Friend WithEvents pnlMember1 As System.Windows.Forms.Panel
    Friend WithEvents lblRightButton As System.Windows.Forms.Label
    Friend WithEvents lblLeftButton As System.Windows.Forms.Label
    Friend WithEvents pnlMember As System.Windows.Forms.Panel

#Region "Variables defines"
    ''' <summary>
    ''' Entries use three forms: a fixed month and day, a rule naming the nth Monday of a month, and
    ''' the spring and autumn equinox days. The equinox days have no fixed date and must be computed
    ''' for each year. For example, "01月第2月曜日" asks for the second Monday of January rather than a
    ''' calendar day.
    ''' </summary>
    Private strHoliday() As String = {"01月01日", "01月第2月曜日", "02月11日", "春分日", "04月29日", "05月03日", "05月04日", "05月05日", "07月第3月曜日", "09月第3月曜日", "秋分日", "10月第2月曜日", "11月03日", "11月23日", "12月23日"}
    ''' <summary>
    ''' Because the count starts at 1, the first value read before any increment is 1, not 0.
    ''' </summary>
    Private intNewCount As Integer = 1                  '新規タブカウント
    ''' <summary>
    ''' The value -1 lies outside the zero-based range of valid tab indexes, so it marks the state
    ''' where no tab position has been recorded yet.
    ''' </summary>
    Private intNowTabIdx As Integer = -1                '現在のタブ位置
    ''' <summary>
    ''' No instance is created here, so the field is Nothing until some code assigns it. Code that
    ''' uses it before then would fail.
    ''' </summary>
    Private ccClipboard As ClipboardClass
    ''' <summary>
    ''' The flag starts as True, so any check on it passes until code sets it to False.
    ''' </summary>
    Private UpdateFlag As Boolean = True
#End Region

#Region "Initialize STUFF"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks>なし</remarks>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

#End Region

End Class
