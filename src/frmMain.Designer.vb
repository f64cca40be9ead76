Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.msMenu = New System.Windows.Forms.MenuStrip()
        Me.miFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiPrintSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiRowInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRowDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAutoInput = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAutoInputOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAutoInputSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAutoInputDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.miView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiViewSecond = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiViewSetTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiViewPace = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiViewMember = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiViewMemo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiViewSTK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiViewSKP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiViewEGY = New System.Windows.Forms.ToolStripMenuItem()
        Me.miHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ssStatus = New System.Windows.Forms.StatusStrip()
        Me.tspbInfo = New System.Windows.Forms.ToolStripProgressBar()
        Me.tsslInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmsFile = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsiFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsiFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsiFileDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsiFileMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsiCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsiCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsiPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsiClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsiRowInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsiRowDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsiColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsiOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.scView1 = New System.Windows.Forms.SplitContainer()
        Me.scView2 = New System.Windows.Forms.SplitContainer()
        Me.pnlView = New System.Windows.Forms.Panel()
        Me.lblCloseButton2 = New System.Windows.Forms.Label()
        Me.lblCloseButton = New System.Windows.Forms.Label()
        Me.tcView = New System.Windows.Forms.TabControl()
        Me.tpNew = New System.Windows.Forms.TabPage()
        Me.pnlView2 = New System.Windows.Forms.Panel()
        Me.pnlMember = New System.Windows.Forms.Panel()
        Me.txtMemo = New System.Windows.Forms.TextBox()
        Me.spSTK = New System.Windows.Forms.Splitter()
        Me.pnlSTK = New System.Windows.Forms.Panel()
        Me.spSKP = New System.Windows.Forms.Splitter()
        Me.pnlSKP = New System.Windows.Forms.Panel()
        Me.spEGY = New System.Windows.Forms.Splitter()
        Me.pnlEGY = New System.Windows.Forms.Panel()
        Me.pnlData = New System.Windows.Forms.Panel()
        Me.lbFile = New System.Windows.Forms.ListBox()
        Me.pnlCalendar = New System.Windows.Forms.Panel()
        Me.dgvCalendar = New MENU_MASTER_for_SWIM.DataGridViewCalendar()
        Me.pnlMonth = New System.Windows.Forms.Panel()
        Me.lblMonth = New System.Windows.Forms.Label()
        Me.btnMonthNext = New System.Windows.Forms.Button()
        Me.btnMonthPrev = New System.Windows.Forms.Button()
        Me.pnlFile = New System.Windows.Forms.Panel()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.cbFolder = New System.Windows.Forms.ComboBox()
        Me.pnlFolder = New System.Windows.Forms.Panel()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.pnlInfomation = New System.Windows.Forms.Panel()
        Me.pnlTotal = New System.Windows.Forms.Panel()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.lblTotal1 = New System.Windows.Forms.Label()
        Me.pnlMultiSetRest = New System.Windows.Forms.Panel()
        Me.lblMultiSetRest = New System.Windows.Forms.Label()
        Me.txtMultiSetRest1 = New System.Windows.Forms.TextBox()
        Me.lblMultiSetRest1 = New System.Windows.Forms.Label()
        Me.txtMultiSetRest2 = New System.Windows.Forms.TextBox()
        Me.pnlSetRest = New System.Windows.Forms.Panel()
        Me.lblSetRest = New System.Windows.Forms.Label()
        Me.txtSetRest1 = New System.Windows.Forms.TextBox()
        Me.lblSetRest1 = New System.Windows.Forms.Label()
        Me.txtSetRest2 = New System.Windows.Forms.TextBox()
        Me.pnlEndTime = New System.Windows.Forms.Panel()
        Me.lblEndTime = New System.Windows.Forms.Label()
        Me.txtEndTime1 = New System.Windows.Forms.TextBox()
        Me.lblEndTime1 = New System.Windows.Forms.Label()
        Me.txtEndTime2 = New System.Windows.Forms.TextBox()
        Me.pnlStartTime = New System.Windows.Forms.Panel()
        Me.lblStartTime = New System.Windows.Forms.Label()
        Me.txtStartTime1 = New System.Windows.Forms.TextBox()
        Me.lblStartTime1 = New System.Windows.Forms.Label()
        Me.txtStartTime2 = New System.Windows.Forms.TextBox()
        Me.pnlNumber = New System.Windows.Forms.Panel()
        Me.lblNumber = New System.Windows.Forms.Label()
        Me.udNumber = New System.Windows.Forms.NumericUpDown()
        Me.pnlDate = New System.Windows.Forms.Panel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.pnlInfomation1 = New System.Windows.Forms.Panel()
        Me.lblInfomation = New System.Windows.Forms.Label()
        Me.cmsMember = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsiMemberDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbtnNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnCut = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPaste = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnHelp = New System.Windows.Forms.ToolStripButton()
        Me.tsMenu = New System.Windows.Forms.ToolStrip()
        Me.tsbtnPrintPreview = New System.Windows.Forms.ToolStripButton()
        Me.pnlSTK1 = New System.Windows.Forms.Panel()
        Me.lblSTK = New System.Windows.Forms.Label()
        Me.pnlEGY1 = New System.Windows.Forms.Panel()
        Me.lblEGY = New System.Windows.Forms.Label()
        Me.pnlSKP1 = New System.Windows.Forms.Panel()
        Me.lblSKP = New System.Windows.Forms.Label()
        Me.pnlMember1 = New System.Windows.Forms.Panel()
        Me.lblLeftButton = New System.Windows.Forms.Label()
        Me.lblRightButton = New System.Windows.Forms.Label()
        Me.lblMember = New System.Windows.Forms.Label()
        Me.msMenu.SuspendLayout()
        Me.ssStatus.SuspendLayout()
        Me.cmsFile.SuspendLayout()
        Me.cmsMenu.SuspendLayout()
        Me.scView1.Panel1.SuspendLayout()
        Me.scView1.Panel2.SuspendLayout()
        Me.scView1.SuspendLayout()
        Me.scView2.Panel1.SuspendLayout()
        Me.scView2.Panel2.SuspendLayout()
        Me.scView2.SuspendLayout()
        Me.pnlView.SuspendLayout()
        Me.tcView.SuspendLayout()
        Me.pnlView2.SuspendLayout()
        Me.pnlMember.SuspendLayout()
        Me.pnlData.SuspendLayout()
        Me.pnlCalendar.SuspendLayout()
        CType(Me.dgvCalendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMonth.SuspendLayout()
        Me.pnlFile.SuspendLayout()
        Me.pnlFolder.SuspendLayout()
        Me.pnlInfomation.SuspendLayout()
        Me.pnlTotal.SuspendLayout()
        Me.pnlMultiSetRest.SuspendLayout()
        Me.pnlSetRest.SuspendLayout()
        Me.pnlEndTime.SuspendLayout()
        Me.pnlStartTime.SuspendLayout()
        Me.pnlNumber.SuspendLayout()
        CType(Me.udNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDate.SuspendLayout()
        Me.pnlInfomation1.SuspendLayout()
        Me.cmsMember.SuspendLayout()
        Me.tsMenu.SuspendLayout()
        Me.pnlSTK1.SuspendLayout()
        Me.pnlEGY1.SuspendLayout()
        Me.pnlSKP1.SuspendLayout()
        Me.pnlMember1.SuspendLayout()
        Me.SuspendLayout()
        '
        'msMenu
        '
        Me.msMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFile, Me.miEdit, Me.miSetup, Me.miView, Me.miHelp})
        Me.msMenu.Location = New System.Drawing.Point(0, 0)
        Me.msMenu.Name = "msMenu"
        Me.msMenu.Size = New System.Drawing.Size(1060, 26)
        Me.msMenu.TabIndex = 8
        Me.msMenu.Text = "MenuStrip1"
        '
        'miFile
        '
        Me.miFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiNew, Me.tsmiOpen, Me.tsmiSave, Me.msSeparator1, Me.tsmiImport, Me.msSeparator2, Me.tsmiPrintSetup, Me.tsmiPrintPreview, Me.tsmiPrint, Me.msSeparator3, Me.tsmiExit})
        Me.miFile.Name = "miFile"
        Me.miFile.Size = New System.Drawing.Size(85, 22)
        Me.miFile.Text = "ファイル(&F)"
        '
        'tsmiNew
        '
        Me.tsmiNew.Image = CType(resources.GetObject("tsmiNew.Image"), System.Drawing.Image)
        Me.tsmiNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiNew.Name = "tsmiNew"
        Me.tsmiNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiNew.Size = New System.Drawing.Size(249, 22)
        Me.tsmiNew.Text = "新規作成(&N)"
        '
        'tsmiOpen
        '
        Me.tsmiOpen.Image = CType(resources.GetObject("tsmiOpen.Image"), System.Drawing.Image)
        Me.tsmiOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOpen.Name = "tsmiOpen"
        Me.tsmiOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsmiOpen.Size = New System.Drawing.Size(249, 22)
        Me.tsmiOpen.Text = "開く(&O)..."
        Me.tsmiOpen.Visible = False
        '
        'tsmiSave
        '
        Me.tsmiSave.Image = CType(resources.GetObject("tsmiSave.Image"), System.Drawing.Image)
        Me.tsmiSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiSave.Name = "tsmiSave"
        Me.tsmiSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiSave.Size = New System.Drawing.Size(249, 22)
        Me.tsmiSave.Text = "上書き保存(&S)"
        '
        'msSeparator1
        '
        Me.msSeparator1.Name = "msSeparator1"
        Me.msSeparator1.Size = New System.Drawing.Size(246, 6)
        '
        'tsmiImport
        '
        Me.tsmiImport.Name = "tsmiImport"
        Me.tsmiImport.Size = New System.Drawing.Size(249, 22)
        Me.tsmiImport.Text = "Ver.2.00データ インポート(&I)..."
        '
        'msSeparator2
        '
        Me.msSeparator2.Name = "msSeparator2"
        Me.msSeparator2.Size = New System.Drawing.Size(246, 6)
        '
        'tsmiPrintSetup
        '
        Me.tsmiPrintSetup.Name = "tsmiPrintSetup"
        Me.tsmiPrintSetup.Size = New System.Drawing.Size(249, 22)
        Me.tsmiPrintSetup.Text = "印刷設定(&S)..."
        '
        'tsmiPrintPreview
        '
        Me.tsmiPrintPreview.Image = CType(resources.GetObject("tsmiPrintPreview.Image"), System.Drawing.Image)
        Me.tsmiPrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiPrintPreview.Name = "tsmiPrintPreview"
        Me.tsmiPrintPreview.Size = New System.Drawing.Size(249, 22)
        Me.tsmiPrintPreview.Text = "印刷プレビュー(&V)"
        '
        'tsmiPrint
        '
        Me.tsmiPrint.Image = CType(resources.GetObject("tsmiPrint.Image"), System.Drawing.Image)
        Me.tsmiPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiPrint.Name = "tsmiPrint"
        Me.tsmiPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmiPrint.Size = New System.Drawing.Size(249, 22)
        Me.tsmiPrint.Text = "印刷(&P)"
        '
        'msSeparator3
        '
        Me.msSeparator3.Name = "msSeparator3"
        Me.msSeparator3.Size = New System.Drawing.Size(246, 6)
        '
        'tsmiExit
        '
        Me.tsmiExit.Name = "tsmiExit"
        Me.tsmiExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsmiExit.Size = New System.Drawing.Size(249, 22)
        Me.tsmiExit.Text = "終了(&X)"
        '
        'miEdit
        '
        Me.miEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiUndo, Me.tsmiRedo, Me.msSeparator4, Me.tsmiCut, Me.tsmiCopy, Me.tsmiPaste, Me.msSeparator5, Me.tsmiClear, Me.msSeparator6, Me.tsmiRowInsert, Me.tsmiRowDelete, Me.msSeparator7, Me.tsmiSearch, Me.tsmiOrder})
        Me.miEdit.Name = "miEdit"
        Me.miEdit.Size = New System.Drawing.Size(61, 22)
        Me.miEdit.Text = "編集(&E)"
        '
        'tsmiUndo
        '
        Me.tsmiUndo.Name = "tsmiUndo"
        Me.tsmiUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsmiUndo.Size = New System.Drawing.Size(241, 22)
        Me.tsmiUndo.Text = "元に戻す(&U)"
        '
        'tsmiRedo
        '
        Me.tsmiRedo.Name = "tsmiRedo"
        Me.tsmiRedo.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                        Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsmiRedo.Size = New System.Drawing.Size(241, 22)
        Me.tsmiRedo.Text = "やり直し(&R)"
        '
        'msSeparator4
        '
        Me.msSeparator4.Name = "msSeparator4"
        Me.msSeparator4.Size = New System.Drawing.Size(238, 6)
        '
        'tsmiCut
        '
        Me.tsmiCut.Image = CType(resources.GetObject("tsmiCut.Image"), System.Drawing.Image)
        Me.tsmiCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiCut.Name = "tsmiCut"
        Me.tsmiCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsmiCut.Size = New System.Drawing.Size(241, 22)
        Me.tsmiCut.Text = "切り取り(&T)"
        '
        'tsmiCopy
        '
        Me.tsmiCopy.Image = CType(resources.GetObject("tsmiCopy.Image"), System.Drawing.Image)
        Me.tsmiCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiCopy.Name = "tsmiCopy"
        Me.tsmiCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.tsmiCopy.Size = New System.Drawing.Size(241, 22)
        Me.tsmiCopy.Text = "コピー(&C)"
        '
        'tsmiPaste
        '
        Me.tsmiPaste.Image = CType(resources.GetObject("tsmiPaste.Image"), System.Drawing.Image)
        Me.tsmiPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiPaste.Name = "tsmiPaste"
        Me.tsmiPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.tsmiPaste.Size = New System.Drawing.Size(241, 22)
        Me.tsmiPaste.Text = "貼り付け(&P)"
        '
        'msSeparator5
        '
        Me.msSeparator5.Name = "msSeparator5"
        Me.msSeparator5.Size = New System.Drawing.Size(238, 6)
        '
        'tsmiClear
        '
        Me.tsmiClear.Name = "tsmiClear"
        Me.tsmiClear.Size = New System.Drawing.Size(241, 22)
        Me.tsmiClear.Text = "値のクリア(&N)"
        '
        'msSeparator6
        '
        Me.msSeparator6.Name = "msSeparator6"
        Me.msSeparator6.Size = New System.Drawing.Size(238, 6)
        '
        'tsmiRowInsert
        '
        Me.tsmiRowInsert.Name = "tsmiRowInsert"
        Me.tsmiRowInsert.Size = New System.Drawing.Size(241, 22)
        Me.tsmiRowInsert.Text = "行の挿入(&I)"
        '
        'tsmiRowDelete
        '
        Me.tsmiRowDelete.Name = "tsmiRowDelete"
        Me.tsmiRowDelete.Size = New System.Drawing.Size(241, 22)
        Me.tsmiRowDelete.Text = "行の削除(&D)"
        '
        'msSeparator7
        '
        Me.msSeparator7.Name = "msSeparator7"
        Me.msSeparator7.Size = New System.Drawing.Size(238, 6)
        '
        'tsmiSearch
        '
        Me.tsmiSearch.Name = "tsmiSearch"
        Me.tsmiSearch.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiSearch.Size = New System.Drawing.Size(241, 22)
        Me.tsmiSearch.Text = "検索(&F)"
        '
        'tsmiOrder
        '
        Me.tsmiOrder.Name = "tsmiOrder"
        Me.tsmiOrder.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys)
        Me.tsmiOrder.Size = New System.Drawing.Size(241, 22)
        Me.tsmiOrder.Text = "メニュー整理(&O)"
        '
        'miSetup
        '
        Me.miSetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAutoInput, Me.msSeparator8, Me.tsmiSetup})
        Me.miSetup.Name = "miSetup"
        Me.miSetup.Size = New System.Drawing.Size(62, 22)
        Me.miSetup.Text = "設定(&S)"
        '
        'tsmiAutoInput
        '
        Me.tsmiAutoInput.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAutoInputOpen, Me.tsmiAutoInputSave, Me.tsmiAutoInputDelete})
        Me.tsmiAutoInput.Name = "tsmiAutoInput"
        Me.tsmiAutoInput.Size = New System.Drawing.Size(178, 22)
        Me.tsmiAutoInput.Text = "自動入力データ(&A)"
        '
        'tsmiAutoInputOpen
        '
        Me.tsmiAutoInputOpen.Name = "tsmiAutoInputOpen"
        Me.tsmiAutoInputOpen.Size = New System.Drawing.Size(119, 22)
        Me.tsmiAutoInputOpen.Text = "開く(&O)"
        '
        'tsmiAutoInputSave
        '
        Me.tsmiAutoInputSave.Name = "tsmiAutoInputSave"
        Me.tsmiAutoInputSave.Size = New System.Drawing.Size(119, 22)
        Me.tsmiAutoInputSave.Text = "保存(&S)"
        '
        'tsmiAutoInputDelete
        '
        Me.tsmiAutoInputDelete.Name = "tsmiAutoInputDelete"
        Me.tsmiAutoInputDelete.Size = New System.Drawing.Size(119, 22)
        Me.tsmiAutoInputDelete.Text = "削除(&D)"
        '
        'msSeparator8
        '
        Me.msSeparator8.Name = "msSeparator8"
        Me.msSeparator8.Size = New System.Drawing.Size(175, 6)
        '
        'tsmiSetup
        '
        Me.tsmiSetup.Name = "tsmiSetup"
        Me.tsmiSetup.Size = New System.Drawing.Size(178, 22)
        Me.tsmiSetup.Text = "設定(&S)..."
        '
        'miView
        '
        Me.miView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiViewSecond, Me.tsmiViewSetTime, Me.tsmiViewPace, Me.msSeparator9, Me.tsmiViewMember, Me.tsmiViewMemo, Me.tsmiViewSTK, Me.tsmiViewSKP, Me.tsmiViewEGY})
        Me.miView.Name = "miView"
        Me.miView.Size = New System.Drawing.Size(62, 22)
        Me.miView.Text = "表示(&V)"
        '
        'tsmiViewSecond
        '
        Me.tsmiViewSecond.Checked = True
        Me.tsmiViewSecond.CheckOnClick = True
        Me.tsmiViewSecond.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiViewSecond.Name = "tsmiViewSecond"
        Me.tsmiViewSecond.Size = New System.Drawing.Size(182, 22)
        Me.tsmiViewSecond.Text = "時間（秒） 表示(&T)"
        '
        'tsmiViewSetTime
        '
        Me.tsmiViewSetTime.Checked = True
        Me.tsmiViewSetTime.CheckOnClick = True
        Me.tsmiViewSetTime.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiViewSetTime.Name = "tsmiViewSetTime"
        Me.tsmiViewSetTime.Size = New System.Drawing.Size(182, 22)
        Me.tsmiViewSetTime.Text = "セット時間 表示(&S)"
        '
        'tsmiViewPace
        '
        Me.tsmiViewPace.Checked = True
        Me.tsmiViewPace.CheckOnClick = True
        Me.tsmiViewPace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiViewPace.Name = "tsmiViewPace"
        Me.tsmiViewPace.Size = New System.Drawing.Size(182, 22)
        Me.tsmiViewPace.Text = "ペース 表示(&P)"
        '
        'msSeparator9
        '
        Me.msSeparator9.Name = "msSeparator9"
        Me.msSeparator9.Size = New System.Drawing.Size(179, 6)
        '
        'tsmiViewMember
        '
        Me.tsmiViewMember.Checked = True
        Me.tsmiViewMember.CheckOnClick = True
        Me.tsmiViewMember.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiViewMember.Name = "tsmiViewMember"
        Me.tsmiViewMember.Size = New System.Drawing.Size(182, 22)
        '
        'tsmiViewMemo
        '
        Me.tsmiViewMemo.Checked = True
        Me.tsmiViewMemo.CheckOnClick = True
        Me.tsmiViewMemo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiViewMemo.Name = "tsmiViewMemo"
        Me.tsmiViewMemo.Size = New System.Drawing.Size(182, 22)
        '
        'tsmiViewSTK
        '
        Me.tsmiViewSTK.Checked = True
        Me.tsmiViewSTK.CheckOnClick = True
        Me.tsmiViewSTK.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiViewSTK.Name = "tsmiViewSTK"
        Me.tsmiViewSTK.Size = New System.Drawing.Size(182, 22)
        '
        'tsmiViewSKP
        '
        Me.tsmiViewSKP.Checked = True
        Me.tsmiViewSKP.CheckOnClick = True
        Me.tsmiViewSKP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiViewSKP.Name = "tsmiViewSKP"
        Me.tsmiViewSKP.Size = New System.Drawing.Size(182, 22)
        '
        'tsmiViewEGY
        '
        Me.tsmiViewEGY.Checked = True
        Me.tsmiViewEGY.CheckOnClick = True
        Me.tsmiViewEGY.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiViewEGY.Name = "tsmiViewEGY"
        Me.tsmiViewEGY.Size = New System.Drawing.Size(182, 22)
        '
        'miHelp
        '
        Me.miHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHelp, Me.tsmiAbout})
        Me.miHelp.Name = "miHelp"
        Me.miHelp.Size = New System.Drawing.Size(75, 22)
        Me.miHelp.Text = "ヘルプ(&H)"
        '
        'tsmiHelp
        '
        Me.tsmiHelp.Image = CType(resources.GetObject("tsmiHelp.Image"), System.Drawing.Image)
        Me.tsmiHelp.Name = "tsmiHelp"
        Me.tsmiHelp.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.tsmiHelp.Size = New System.Drawing.Size(178, 22)
        Me.tsmiHelp.Text = "ヘルプ(&H)"
        '
        'tsmiAbout
        '
        Me.tsmiAbout.Name = "tsmiAbout"
        Me.tsmiAbout.Size = New System.Drawing.Size(178, 22)
        Me.tsmiAbout.Text = "バージョン情報(&A)"
        '
        'ssStatus
        '
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspbInfo, Me.tsslInfo})
        Me.ssStatus.Location = New System.Drawing.Point(0, 579)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(1060, 22)
        Me.ssStatus.TabIndex = 10
        Me.ssStatus.Text = "StatusStrip1"
        '
        'tspbInfo
        '
        Me.tspbInfo.Name = "tspbInfo"
        Me.tspbInfo.Size = New System.Drawing.Size(100, 16)
        '
        'tsslInfo
        '
        Me.tsslInfo.Name = "tsslInfo"
        Me.tsslInfo.Size = New System.Drawing.Size(0, 17)
        '
        'cmsFile
        '
        Me.cmsFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsiFileNew, Me.cmsiFileOpen, Me.cmsiFileDelete, Me.cmsSeparator4, Me.cmsiFileMove})
        Me.cmsFile.Name = "cmsMemu"
        Me.cmsFile.Size = New System.Drawing.Size(192, 98)
        '
        'cmsiFileNew
        '
        Me.cmsiFileNew.Name = "cmsiFileNew"
        Me.cmsiFileNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.cmsiFileNew.Size = New System.Drawing.Size(191, 22)
        Me.cmsiFileNew.Text = "新規作成(&N)"
        '
        'cmsiFileOpen
        '
        Me.cmsiFileOpen.Name = "cmsiFileOpen"
        Me.cmsiFileOpen.Size = New System.Drawing.Size(191, 22)
        Me.cmsiFileOpen.Text = "開く(&O)"
        '
        'cmsiFileDelete
        '
        Me.cmsiFileDelete.Name = "cmsiFileDelete"
        Me.cmsiFileDelete.Size = New System.Drawing.Size(191, 22)
        Me.cmsiFileDelete.Text = "削除(&D)"
        '
        'cmsSeparator4
        '
        Me.cmsSeparator4.Name = "cmsSeparator4"
        Me.cmsSeparator4.Size = New System.Drawing.Size(188, 6)
        '
        'cmsiFileMove
        '
        Me.cmsiFileMove.Name = "cmsiFileMove"
        Me.cmsiFileMove.Size = New System.Drawing.Size(191, 22)
        Me.cmsiFileMove.Text = "移動(&M)"
        '
        'cmsMenu
        '
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsiCut, Me.cmsiCopy, Me.cmsiPaste, Me.cmsSeparator1, Me.cmsiClear, Me.cmsSeparator2, Me.cmsiRowInsert, Me.cmsiRowDelete, Me.cmsSeparator3, Me.cmsiColor, Me.cmsiOrder})
        Me.cmsMenu.Name = "cmsMemu"
        Me.cmsMenu.Size = New System.Drawing.Size(242, 198)
        '
        'cmsiCut
        '
        Me.cmsiCut.Name = "cmsiCut"
        Me.cmsiCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.cmsiCut.Size = New System.Drawing.Size(241, 22)
        Me.cmsiCut.Text = "切り取り(&T)"
        '
        'cmsiCopy
        '
        Me.cmsiCopy.Name = "cmsiCopy"
        Me.cmsiCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.cmsiCopy.Size = New System.Drawing.Size(241, 22)
        Me.cmsiCopy.Text = "コピー(&C)"
        '
        'cmsiPaste
        '
        Me.cmsiPaste.Name = "cmsiPaste"
        Me.cmsiPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.cmsiPaste.Size = New System.Drawing.Size(241, 22)
        Me.cmsiPaste.Text = "貼り付け(&P)"
        '
        'cmsSeparator1
        '
        Me.cmsSeparator1.Name = "cmsSeparator1"
        Me.cmsSeparator1.Size = New System.Drawing.Size(238, 6)
        '
        'cmsiClear
        '
        Me.cmsiClear.Name = "cmsiClear"
        Me.cmsiClear.Size = New System.Drawing.Size(241, 22)
        Me.cmsiClear.Text = "値のクリア(&N)"
        '
        'cmsSeparator2
        '
        Me.cmsSeparator2.Name = "cmsSeparator2"
        Me.cmsSeparator2.Size = New System.Drawing.Size(238, 6)
        '
        'cmsiRowInsert
        '
        Me.cmsiRowInsert.Name = "cmsiRowInsert"
        Me.cmsiRowInsert.Size = New System.Drawing.Size(241, 22)
        Me.cmsiRowInsert.Text = "行の挿入(&I)"
        '
        'cmsiRowDelete
        '
        Me.cmsiRowDelete.Name = "cmsiRowDelete"
        Me.cmsiRowDelete.Size = New System.Drawing.Size(241, 22)
        Me.cmsiRowDelete.Text = "行の削除(&D)"
        '
        'cmsSeparator3
        '
        Me.cmsSeparator3.Name = "cmsSeparator3"
        Me.cmsSeparator3.Size = New System.Drawing.Size(238, 6)
        '
        'cmsiColor
        '
        Me.cmsiColor.Name = "cmsiColor"
        Me.cmsiColor.Size = New System.Drawing.Size(241, 22)
        Me.cmsiColor.Text = "文字色(&S)"
        Me.cmsiColor.Visible = False
        '
        'cmsiOrder
        '
        Me.cmsiOrder.Name = "cmsiOrder"
        Me.cmsiOrder.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys)
        Me.cmsiOrder.Size = New System.Drawing.Size(241, 22)
        Me.cmsiOrder.Text = "メニュー整理(&O)"
        '
        'scView1
        '
        Me.scView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scView1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.scView1.Location = New System.Drawing.Point(0, 51)
        Me.scView1.Name = "scView1"
        '
        'scView1.Panel1
        '
        Me.scView1.Panel1.Controls.Add(Me.scView2)
        '
        'scView1.Panel2
        '
        Me.scView1.Panel2.Controls.Add(Me.pnlData)
        Me.scView1.Panel2.Controls.Add(Me.pnlInfomation)
        Me.scView1.Size = New System.Drawing.Size(1060, 528)
        Me.scView1.SplitterDistance = 846
        Me.scView1.TabIndex = 17
        Me.scView1.TabStop = False
        '
        'scView2
        '
        Me.scView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scView2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.scView2.Location = New System.Drawing.Point(0, 0)
        Me.scView2.Name = "scView2"
        Me.scView2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scView2.Panel1
        '
        Me.scView2.Panel1.Controls.Add(Me.pnlView)
        '
        'scView2.Panel2
        '
        Me.scView2.Panel2.Controls.Add(Me.pnlView2)
        Me.scView2.Size = New System.Drawing.Size(846, 528)
        Me.scView2.SplitterDistance = 351
        Me.scView2.TabIndex = 14
        Me.scView2.TabStop = False
        '
        'pnlView
        '
        Me.pnlView.Controls.Add(Me.lblCloseButton2)
        Me.pnlView.Controls.Add(Me.lblCloseButton)
        Me.pnlView.Controls.Add(Me.tcView)
        Me.pnlView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlView.Location = New System.Drawing.Point(0, 0)
        Me.pnlView.Name = "pnlView"
        Me.pnlView.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlView.Size = New System.Drawing.Size(846, 351)
        Me.pnlView.TabIndex = 15
        '
        'lblCloseButton2
        '
        Me.lblCloseButton2.AutoSize = True
        Me.lblCloseButton2.Location = New System.Drawing.Point(248, 169)
        Me.lblCloseButton2.Name = "lblCloseButton2"
        Me.lblCloseButton2.Size = New System.Drawing.Size(9, 12)
        Me.lblCloseButton2.TabIndex = 23
        Me.lblCloseButton2.Text = "r"
        '
        'lblCloseButton
        '
        Me.lblCloseButton.AutoSize = True
        Me.lblCloseButton.Location = New System.Drawing.Point(232, 84)
        Me.lblCloseButton.Name = "lblCloseButton"
        Me.lblCloseButton.Size = New System.Drawing.Size(9, 12)
        Me.lblCloseButton.TabIndex = 22
        Me.lblCloseButton.Text = "r"
        '
        'tcView
        '
        Me.tcView.Controls.Add(Me.tpNew)
        Me.tcView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcView.ItemSize = New System.Drawing.Size(60, 20)
        Me.tcView.Location = New System.Drawing.Point(4, 4)
        Me.tcView.Name = "tcView"
        Me.tcView.SelectedIndex = 0
        Me.tcView.Size = New System.Drawing.Size(838, 343)
        Me.tcView.TabIndex = 14
        '
        'tpNew
        '
        Me.tpNew.Location = New System.Drawing.Point(4, 24)
        Me.tpNew.Name = "tpNew"
        Me.tpNew.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNew.Size = New System.Drawing.Size(830, 315)
        Me.tpNew.TabIndex = 0
        Me.tpNew.Text = "新規作成"
        Me.tpNew.UseVisualStyleBackColor = True
        '
        'pnlView2
        '
        Me.pnlView2.Controls.Add(Me.pnlMember)
        Me.pnlView2.Controls.Add(Me.spSTK)
        Me.pnlView2.Controls.Add(Me.pnlSTK)
        Me.pnlView2.Controls.Add(Me.spSKP)
        Me.pnlView2.Controls.Add(Me.pnlSKP)
        Me.pnlView2.Controls.Add(Me.spEGY)
        Me.pnlView2.Controls.Add(Me.pnlEGY)
        Me.pnlView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlView2.Location = New System.Drawing.Point(0, 0)
        Me.pnlView2.Name = "pnlView2"
        Me.pnlView2.Size = New System.Drawing.Size(846, 173)
        Me.pnlView2.TabIndex = 12
        '
        'pnlMember
        '
        Me.pnlMember.Controls.Add(Me.txtMemo)
        Me.pnlMember.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMember.Location = New System.Drawing.Point(0, 0)
        Me.pnlMember.Name = "pnlMember"
        Me.pnlMember.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.pnlMember.Size = New System.Drawing.Size(321, 173)
        Me.pnlMember.TabIndex = 35
        '
        'txtMemo
        '
        Me.txtMemo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMemo.Location = New System.Drawing.Point(4, 0)
        Me.txtMemo.Multiline = True
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(313, 173)
        Me.txtMemo.TabIndex = 28
        '
        'spSTK
        '
        Me.spSTK.Dock = System.Windows.Forms.DockStyle.Right
        Me.spSTK.Location = New System.Drawing.Point(321, 0)
        Me.spSTK.Margin = New System.Windows.Forms.Padding(2)
        Me.spSTK.Name = "spSTK"
        Me.spSTK.Size = New System.Drawing.Size(3, 173)
        Me.spSTK.TabIndex = 34
        Me.spSTK.TabStop = False
        '
        'pnlSTK
        '
        Me.pnlSTK.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSTK.Location = New System.Drawing.Point(324, 0)
        Me.pnlSTK.Name = "pnlSTK"
        Me.pnlSTK.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.pnlSTK.Size = New System.Drawing.Size(172, 173)
        Me.pnlSTK.TabIndex = 33
        '
        'spSKP
        '
        Me.spSKP.Dock = System.Windows.Forms.DockStyle.Right
        Me.spSKP.Location = New System.Drawing.Point(496, 0)
        Me.spSKP.Margin = New System.Windows.Forms.Padding(2)
        Me.spSKP.Name = "spSKP"
        Me.spSKP.Size = New System.Drawing.Size(3, 173)
        Me.spSKP.TabIndex = 32
        Me.spSKP.TabStop = False
        '
        'pnlSKP
        '
        Me.pnlSKP.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSKP.Location = New System.Drawing.Point(499, 0)
        Me.pnlSKP.Name = "pnlSKP"
        Me.pnlSKP.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.pnlSKP.Size = New System.Drawing.Size(172, 173)
        Me.pnlSKP.TabIndex = 4
        '
        'spEGY
        '
        Me.spEGY.Dock = System.Windows.Forms.DockStyle.Right
        Me.spEGY.Location = New System.Drawing.Point(671, 0)
        Me.spEGY.Margin = New System.Windows.Forms.Padding(2)
        Me.spEGY.Name = "spEGY"
        Me.spEGY.Size = New System.Drawing.Size(3, 173)
        Me.spEGY.TabIndex = 29
        Me.spEGY.TabStop = False
        '
        'pnlEGY
        '
        Me.pnlEGY.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlEGY.Location = New System.Drawing.Point(674, 0)
        Me.pnlEGY.Name = "pnlEGY"
        Me.pnlEGY.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.pnlEGY.Size = New System.Drawing.Size(172, 173)
        Me.pnlEGY.TabIndex = 5
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.lbFile)
        Me.pnlData.Controls.Add(Me.pnlCalendar)
        Me.pnlData.Controls.Add(Me.pnlFile)
        Me.pnlData.Controls.Add(Me.cbFolder)
        Me.pnlData.Controls.Add(Me.pnlFolder)
        Me.pnlData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlData.Location = New System.Drawing.Point(0, 238)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.pnlData.Size = New System.Drawing.Size(210, 290)
        Me.pnlData.TabIndex = 17
        '
        'lbFile
        '
        Me.lbFile.ContextMenuStrip = Me.cmsFile
        Me.lbFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbFile.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbFile.FormattingEnabled = True
        Me.lbFile.Location = New System.Drawing.Point(4, 267)
        Me.lbFile.Margin = New System.Windows.Forms.Padding(10)
        Me.lbFile.Name = "lbFile"
        Me.lbFile.Size = New System.Drawing.Size(202, 17)
        Me.lbFile.TabIndex = 19
        '
        'pnlCalendar
        '
        Me.pnlCalendar.Controls.Add(Me.dgvCalendar)
        Me.pnlCalendar.Controls.Add(Me.pnlMonth)
        Me.pnlCalendar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCalendar.Location = New System.Drawing.Point(4, 92)
        Me.pnlCalendar.Name = "pnlCalendar"
        Me.pnlCalendar.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.pnlCalendar.Size = New System.Drawing.Size(202, 175)
        Me.pnlCalendar.TabIndex = 18
        '
        'dgvCalendar
        '
        Me.dgvCalendar.AllowUserToAddRows = False
        Me.dgvCalendar.AllowUserToDeleteRows = False
        Me.dgvCalendar.AllowUserToResizeRows = False
        Me.dgvCalendar.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCalendar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCalendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCalendar.Location = New System.Drawing.Point(0, 22)
        Me.dgvCalendar.Name = "dgvCalendar"
        Me.dgvCalendar.RowHeadersVisible = False
        Me.dgvCalendar.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvCalendar.RowTemplate.Height = 21
        Me.dgvCalendar.ShowCellToolTips = False
        Me.dgvCalendar.ShowEditingIcon = False
        Me.dgvCalendar.Size = New System.Drawing.Size(202, 148)
        Me.dgvCalendar.TabIndex = 18
        '
        'pnlMonth
        '
        Me.pnlMonth.Controls.Add(Me.lblMonth)
        Me.pnlMonth.Controls.Add(Me.btnMonthNext)
        Me.pnlMonth.Controls.Add(Me.btnMonthPrev)
        Me.pnlMonth.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMonth.Location = New System.Drawing.Point(0, 0)
        Me.pnlMonth.Name = "pnlMonth"
        Me.pnlMonth.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.pnlMonth.Size = New System.Drawing.Size(202, 22)
        Me.pnlMonth.TabIndex = 19
        '
        'lblMonth
        '
        Me.lblMonth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMonth.Location = New System.Drawing.Point(48, 0)
        Me.lblMonth.Name = "lblMonth"
        Me.lblMonth.Size = New System.Drawing.Size(106, 19)
        Me.lblMonth.TabIndex = 13
        Me.lblMonth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMonthNext
        '
        Me.btnMonthNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMonthNext.FlatAppearance.BorderSize = 0
        Me.btnMonthNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMonthNext.Location = New System.Drawing.Point(154, 0)
        Me.btnMonthNext.Name = "btnMonthNext"
        Me.btnMonthNext.Size = New System.Drawing.Size(48, 19)
        Me.btnMonthNext.TabIndex = 1
        Me.btnMonthNext.Text = ">>"
        Me.btnMonthNext.UseVisualStyleBackColor = True
        '
        'btnMonthPrev
        '
        Me.btnMonthPrev.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnMonthPrev.FlatAppearance.BorderSize = 0
        Me.btnMonthPrev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMonthPrev.Location = New System.Drawing.Point(0, 0)
        Me.btnMonthPrev.Name = "btnMonthPrev"
        Me.btnMonthPrev.Size = New System.Drawing.Size(48, 19)
        Me.btnMonthPrev.TabIndex = 0
        Me.btnMonthPrev.Text = "<<"
        Me.btnMonthPrev.UseVisualStyleBackColor = True
        '
        'pnlFile
        '
        Me.pnlFile.Controls.Add(Me.lblFile)
        Me.pnlFile.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFile.Location = New System.Drawing.Point(4, 56)
        Me.pnlFile.Name = "pnlFile"
        Me.pnlFile.Padding = New System.Windows.Forms.Padding(0, 8, 0, 8)
        Me.pnlFile.Size = New System.Drawing.Size(202, 36)
        Me.pnlFile.TabIndex = 16
        '
        'lblFile
        '
        Me.lblFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFile.Location = New System.Drawing.Point(0, 8)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(202, 20)
        Me.lblFile.TabIndex = 1
        Me.lblFile.Text = "ファイル"
        Me.lblFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbFolder
        '
        Me.cbFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFolder.FormattingEnabled = True
        Me.cbFolder.Location = New System.Drawing.Point(4, 36)
        Me.cbFolder.Name = "cbFolder"
        Me.cbFolder.Size = New System.Drawing.Size(202, 20)
        Me.cbFolder.TabIndex = 15
        '
        'pnlFolder
        '
        Me.pnlFolder.Controls.Add(Me.lblFolder)
        Me.pnlFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFolder.Location = New System.Drawing.Point(4, 0)
        Me.pnlFolder.Name = "pnlFolder"
        Me.pnlFolder.Padding = New System.Windows.Forms.Padding(0, 8, 0, 8)
        Me.pnlFolder.Size = New System.Drawing.Size(202, 36)
        Me.pnlFolder.TabIndex = 15
        '
        'lblFolder
        '
        Me.lblFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFolder.Location = New System.Drawing.Point(0, 8)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(202, 20)
        Me.lblFolder.TabIndex = 1
        Me.lblFolder.Text = "フォルダ"
        Me.lblFolder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlInfomation
        '
        Me.pnlInfomation.Controls.Add(Me.pnlTotal)
        Me.pnlInfomation.Controls.Add(Me.pnlMultiSetRest)
        Me.pnlInfomation.Controls.Add(Me.pnlSetRest)
        Me.pnlInfomation.Controls.Add(Me.pnlEndTime)
        Me.pnlInfomation.Controls.Add(Me.pnlStartTime)
        Me.pnlInfomation.Controls.Add(Me.pnlNumber)
        Me.pnlInfomation.Controls.Add(Me.pnlDate)
        Me.pnlInfomation.Controls.Add(Me.pnlInfomation1)
        Me.pnlInfomation.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInfomation.Location = New System.Drawing.Point(0, 0)
        Me.pnlInfomation.Name = "pnlInfomation"
        Me.pnlInfomation.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.pnlInfomation.Size = New System.Drawing.Size(210, 238)
        Me.pnlInfomation.TabIndex = 16
        '
        'pnlTotal
        '
        Me.pnlTotal.Controls.Add(Me.lblTotal)
        Me.pnlTotal.Controls.Add(Me.txtTotal)
        Me.pnlTotal.Controls.Add(Me.lblTotal1)
        Me.pnlTotal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTotal.Location = New System.Drawing.Point(4, 204)
        Me.pnlTotal.Name = "pnlTotal"
        Me.pnlTotal.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.pnlTotal.Size = New System.Drawing.Size(202, 28)
        Me.pnlTotal.TabIndex = 22
        '
        'lblTotal
        '
        Me.lblTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotal.Location = New System.Drawing.Point(0, 5)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(131, 18)
        Me.lblTotal.TabIndex = 12
        Me.lblTotal.Text = "トータル"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTotal
        '
        Me.txtTotal.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotal.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtTotal.Location = New System.Drawing.Point(131, 5)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(56, 19)
        Me.txtTotal.TabIndex = 1
        Me.txtTotal.TabStop = False
        Me.txtTotal.Text = "2800"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotal1
        '
        Me.lblTotal1.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblTotal1.Location = New System.Drawing.Point(187, 5)
        Me.lblTotal1.Name = "lblTotal1"
        Me.lblTotal1.Size = New System.Drawing.Size(15, 18)
        Me.lblTotal1.TabIndex = 11
        Me.lblTotal1.Text = "m"
        Me.lblTotal1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlMultiSetRest
        '
        Me.pnlMultiSetRest.Controls.Add(Me.lblMultiSetRest)
        Me.pnlMultiSetRest.Controls.Add(Me.txtMultiSetRest1)
        Me.pnlMultiSetRest.Controls.Add(Me.lblMultiSetRest1)
        Me.pnlMultiSetRest.Controls.Add(Me.txtMultiSetRest2)
        Me.pnlMultiSetRest.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMultiSetRest.Location = New System.Drawing.Point(4, 176)
        Me.pnlMultiSetRest.Name = "pnlMultiSetRest"
        Me.pnlMultiSetRest.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.pnlMultiSetRest.Size = New System.Drawing.Size(202, 28)
        Me.pnlMultiSetRest.TabIndex = 21
        '
        'lblMultiSetRest
        '
        Me.lblMultiSetRest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMultiSetRest.Location = New System.Drawing.Point(0, 5)
        Me.lblMultiSetRest.Name = "lblMultiSetRest"
        Me.lblMultiSetRest.Size = New System.Drawing.Size(145, 18)
        Me.lblMultiSetRest.TabIndex = 12
        Me.lblMultiSetRest.Text = "マルチセットインターバル"
        Me.lblMultiSetRest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMultiSetRest1
        '
        Me.txtMultiSetRest1.BackColor = System.Drawing.SystemColors.Window
        Me.txtMultiSetRest1.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtMultiSetRest1.Location = New System.Drawing.Point(145, 5)
        Me.txtMultiSetRest1.Name = "txtMultiSetRest1"
        Me.txtMultiSetRest1.Size = New System.Drawing.Size(25, 19)
        Me.txtMultiSetRest1.TabIndex = 1
        Me.txtMultiSetRest1.Text = "12"
        Me.txtMultiSetRest1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMultiSetRest1
        '
        Me.lblMultiSetRest1.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblMultiSetRest1.Location = New System.Drawing.Point(170, 5)
        Me.lblMultiSetRest1.Name = "lblMultiSetRest1"
        Me.lblMultiSetRest1.Size = New System.Drawing.Size(8, 18)
        Me.lblMultiSetRest1.TabIndex = 11
        Me.lblMultiSetRest1.Text = ":"
        Me.lblMultiSetRest1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMultiSetRest2
        '
        Me.txtMultiSetRest2.BackColor = System.Drawing.SystemColors.Window
        Me.txtMultiSetRest2.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtMultiSetRest2.Location = New System.Drawing.Point(178, 5)
        Me.txtMultiSetRest2.Name = "txtMultiSetRest2"
        Me.txtMultiSetRest2.Size = New System.Drawing.Size(24, 19)
        Me.txtMultiSetRest2.TabIndex = 2
        Me.txtMultiSetRest2.Text = "09"
        Me.txtMultiSetRest2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlSetRest
        '
        Me.pnlSetRest.Controls.Add(Me.lblSetRest)
        Me.pnlSetRest.Controls.Add(Me.txtSetRest1)
        Me.pnlSetRest.Controls.Add(Me.lblSetRest1)
        Me.pnlSetRest.Controls.Add(Me.txtSetRest2)
        Me.pnlSetRest.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSetRest.Location = New System.Drawing.Point(4, 148)
        Me.pnlSetRest.Name = "pnlSetRest"
        Me.pnlSetRest.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.pnlSetRest.Size = New System.Drawing.Size(202, 28)
        Me.pnlSetRest.TabIndex = 19
        '
        'lblSetRest
        '
        Me.lblSetRest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetRest.Location = New System.Drawing.Point(0, 5)
        Me.lblSetRest.Name = "lblSetRest"
        Me.lblSetRest.Size = New System.Drawing.Size(145, 18)
        Me.lblSetRest.TabIndex = 12
        Me.lblSetRest.Text = "セットインターバル"
        Me.lblSetRest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSetRest1
        '
        Me.txtSetRest1.BackColor = System.Drawing.SystemColors.Window
        Me.txtSetRest1.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtSetRest1.Location = New System.Drawing.Point(145, 5)
        Me.txtSetRest1.Name = "txtSetRest1"
        Me.txtSetRest1.Size = New System.Drawing.Size(25, 19)
        Me.txtSetRest1.TabIndex = 1
        Me.txtSetRest1.Text = "12"
        Me.txtSetRest1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSetRest1
        '
        Me.lblSetRest1.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSetRest1.Location = New System.Drawing.Point(170, 5)
        Me.lblSetRest1.Name = "lblSetRest1"
        Me.lblSetRest1.Size = New System.Drawing.Size(8, 18)
        Me.lblSetRest1.TabIndex = 11
        Me.lblSetRest1.Text = ":"
        Me.lblSetRest1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSetRest2
        '
        Me.txtSetRest2.BackColor = System.Drawing.SystemColors.Window
        Me.txtSetRest2.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtSetRest2.Location = New System.Drawing.Point(178, 5)
        Me.txtSetRest2.Name = "txtSetRest2"
        Me.txtSetRest2.Size = New System.Drawing.Size(24, 19)
        Me.txtSetRest2.TabIndex = 2
        Me.txtSetRest2.Text = "09"
        Me.txtSetRest2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlEndTime
        '
        Me.pnlEndTime.Controls.Add(Me.lblEndTime)
        Me.pnlEndTime.Controls.Add(Me.txtEndTime1)
        Me.pnlEndTime.Controls.Add(Me.lblEndTime1)
        Me.pnlEndTime.Controls.Add(Me.txtEndTime2)
        Me.pnlEndTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEndTime.Location = New System.Drawing.Point(4, 120)
        Me.pnlEndTime.Name = "pnlEndTime"
        Me.pnlEndTime.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.pnlEndTime.Size = New System.Drawing.Size(202, 28)
        Me.pnlEndTime.TabIndex = 18
        '
        'lblEndTime
        '
        Me.lblEndTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEndTime.Location = New System.Drawing.Point(0, 5)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(145, 18)
        Me.lblEndTime.TabIndex = 12
        Me.lblEndTime.Text = "終了時間"
        Me.lblEndTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEndTime1
        '
        Me.txtEndTime1.BackColor = System.Drawing.Color.White
        Me.txtEndTime1.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtEndTime1.Location = New System.Drawing.Point(145, 5)
        Me.txtEndTime1.Name = "txtEndTime1"
        Me.txtEndTime1.ReadOnly = True
        Me.txtEndTime1.Size = New System.Drawing.Size(25, 19)
        Me.txtEndTime1.TabIndex = 1
        Me.txtEndTime1.TabStop = False
        Me.txtEndTime1.Text = "12"
        Me.txtEndTime1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEndTime1
        '
        Me.lblEndTime1.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblEndTime1.Location = New System.Drawing.Point(170, 5)
        Me.lblEndTime1.Name = "lblEndTime1"
        Me.lblEndTime1.Size = New System.Drawing.Size(8, 18)
        Me.lblEndTime1.TabIndex = 11
        Me.lblEndTime1.Text = ":"
        Me.lblEndTime1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEndTime2
        '
        Me.txtEndTime2.BackColor = System.Drawing.Color.White
        Me.txtEndTime2.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtEndTime2.Location = New System.Drawing.Point(178, 5)
        Me.txtEndTime2.Name = "txtEndTime2"
        Me.txtEndTime2.ReadOnly = True
        Me.txtEndTime2.Size = New System.Drawing.Size(24, 19)
        Me.txtEndTime2.TabIndex = 2
        Me.txtEndTime2.TabStop = False
        Me.txtEndTime2.Text = "09"
        Me.txtEndTime2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlStartTime
        '
        Me.pnlStartTime.Controls.Add(Me.lblStartTime)
        Me.pnlStartTime.Controls.Add(Me.txtStartTime1)
        Me.pnlStartTime.Controls.Add(Me.lblStartTime1)
        Me.pnlStartTime.Controls.Add(Me.txtStartTime2)
        Me.pnlStartTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStartTime.Location = New System.Drawing.Point(4, 92)
        Me.pnlStartTime.Name = "pnlStartTime"
        Me.pnlStartTime.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.pnlStartTime.Size = New System.Drawing.Size(202, 28)
        Me.pnlStartTime.TabIndex = 17
        '
        'lblStartTime
        '
        Me.lblStartTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStartTime.Location = New System.Drawing.Point(0, 5)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(145, 18)
        Me.lblStartTime.TabIndex = 12
        Me.lblStartTime.Text = "開始時間"
        Me.lblStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtStartTime1
        '
        Me.txtStartTime1.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtStartTime1.Location = New System.Drawing.Point(145, 5)
        Me.txtStartTime1.Name = "txtStartTime1"
        Me.txtStartTime1.Size = New System.Drawing.Size(25, 19)
        Me.txtStartTime1.TabIndex = 1
        Me.txtStartTime1.Text = "12"
        Me.txtStartTime1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblStartTime1
        '
        Me.lblStartTime1.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblStartTime1.Location = New System.Drawing.Point(170, 5)
        Me.lblStartTime1.Name = "lblStartTime1"
        Me.lblStartTime1.Size = New System.Drawing.Size(8, 18)
        Me.lblStartTime1.TabIndex = 11
        Me.lblStartTime1.Text = ":"
        Me.lblStartTime1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStartTime2
        '
        Me.txtStartTime2.Dock = System.Windows.Forms.DockStyle.Right
        Me.txtStartTime2.Location = New System.Drawing.Point(178, 5)
        Me.txtStartTime2.Name = "txtStartTime2"
        Me.txtStartTime2.Size = New System.Drawing.Size(24, 19)
        Me.txtStartTime2.TabIndex = 2
        Me.txtStartTime2.Text = "09"
        Me.txtStartTime2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlNumber
        '
        Me.pnlNumber.Controls.Add(Me.lblNumber)
        Me.pnlNumber.Controls.Add(Me.udNumber)
        Me.pnlNumber.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNumber.Location = New System.Drawing.Point(4, 64)
        Me.pnlNumber.Name = "pnlNumber"
        Me.pnlNumber.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.pnlNumber.Size = New System.Drawing.Size(202, 28)
        Me.pnlNumber.TabIndex = 16
        '
        'lblNumber
        '
        Me.lblNumber.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumber.Location = New System.Drawing.Point(0, 5)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(147, 18)
        Me.lblNumber.TabIndex = 3
        Me.lblNumber.Text = "No."
        Me.lblNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udNumber
        '
        Me.udNumber.Dock = System.Windows.Forms.DockStyle.Right
        Me.udNumber.Location = New System.Drawing.Point(147, 5)
        Me.udNumber.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.udNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udNumber.Name = "udNumber"
        Me.udNumber.Size = New System.Drawing.Size(55, 19)
        Me.udNumber.TabIndex = 1
        Me.udNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'pnlDate
        '
        Me.pnlDate.Controls.Add(Me.lblDate)
        Me.pnlDate.Controls.Add(Me.dtpDate)
        Me.pnlDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDate.Location = New System.Drawing.Point(4, 36)
        Me.pnlDate.Name = "pnlDate"
        Me.pnlDate.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.pnlDate.Size = New System.Drawing.Size(202, 28)
        Me.pnlDate.TabIndex = 15
        '
        'lblDate
        '
        Me.lblDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDate.Location = New System.Drawing.Point(0, 5)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(88, 18)
        Me.lblDate.TabIndex = 16
        Me.lblDate.Text = "日付"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpDate
        '
        Me.dtpDate.CustomFormat = ""
        Me.dtpDate.Dock = System.Windows.Forms.DockStyle.Right
        Me.dtpDate.Location = New System.Drawing.Point(88, 5)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(114, 19)
        Me.dtpDate.TabIndex = 15
        '
        'pnlInfomation1
        '
        Me.pnlInfomation1.Controls.Add(Me.lblInfomation)
        Me.pnlInfomation1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInfomation1.Location = New System.Drawing.Point(4, 0)
        Me.pnlInfomation1.Name = "pnlInfomation1"
        Me.pnlInfomation1.Padding = New System.Windows.Forms.Padding(0, 8, 0, 8)
        Me.pnlInfomation1.Size = New System.Drawing.Size(202, 36)
        Me.pnlInfomation1.TabIndex = 14
        '
        'lblInfomation
        '
        Me.lblInfomation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInfomation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfomation.Location = New System.Drawing.Point(0, 8)
        Me.lblInfomation.Name = "lblInfomation"
        Me.lblInfomation.Size = New System.Drawing.Size(202, 20)
        Me.lblInfomation.TabIndex = 1
        Me.lblInfomation.Text = "インフォメーション"
        Me.lblInfomation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmsMember
        '
        Me.cmsMember.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsiMemberDelete})
        Me.cmsMember.Name = "cmsMemu"
        Me.cmsMember.Size = New System.Drawing.Size(120, 26)
        '
        'cmsiMemberDelete
        '
        Me.cmsiMemberDelete.Name = "cmsiMemberDelete"
        Me.cmsiMemberDelete.Size = New System.Drawing.Size(119, 22)
        Me.cmsiMemberDelete.Text = "削除(&D)"
        '
        'tsbtnNew
        '
        Me.tsbtnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNew.Image = CType(resources.GetObject("tsbtnNew.Image"), System.Drawing.Image)
        Me.tsbtnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNew.Name = "tsbtnNew"
        Me.tsbtnNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNew.Text = "新規作成(&N)"
        '
        'tsbtnOpen
        '
        Me.tsbtnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnOpen.Image = CType(resources.GetObject("tsbtnOpen.Image"), System.Drawing.Image)
        Me.tsbtnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnOpen.Name = "tsbtnOpen"
        Me.tsbtnOpen.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnOpen.Text = "開く(&O)"
        Me.tsbtnOpen.Visible = False
        '
        'tsbtnSave
        '
        Me.tsbtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSave.Image = CType(resources.GetObject("tsbtnSave.Image"), System.Drawing.Image)
        Me.tsbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSave.Name = "tsbtnSave"
        Me.tsbtnSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnSave.Text = "上書き保存(&S)"
        '
        'tsbtnPrint
        '
        Me.tsbtnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPrint.Image = CType(resources.GetObject("tsbtnPrint.Image"), System.Drawing.Image)
        Me.tsbtnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPrint.Name = "tsbtnPrint"
        Me.tsbtnPrint.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPrint.Text = "印刷(&P)"
        '
        'tsSeparator1
        '
        Me.tsSeparator1.Name = "tsSeparator1"
        Me.tsSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnCut
        '
        Me.tsbtnCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCut.Image = CType(resources.GetObject("tsbtnCut.Image"), System.Drawing.Image)
        Me.tsbtnCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCut.Name = "tsbtnCut"
        Me.tsbtnCut.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCut.Text = "切り取り(&U)"
        '
        'tsbtnCopy
        '
        Me.tsbtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCopy.Image = CType(resources.GetObject("tsbtnCopy.Image"), System.Drawing.Image)
        Me.tsbtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCopy.Name = "tsbtnCopy"
        Me.tsbtnCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCopy.Text = "コピー(&C)"
        '
        'tsbtnPaste
        '
        Me.tsbtnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPaste.Image = CType(resources.GetObject("tsbtnPaste.Image"), System.Drawing.Image)
        Me.tsbtnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPaste.Name = "tsbtnPaste"
        Me.tsbtnPaste.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPaste.Text = "貼り付け(&P)"
        '
        'tsSeparator2
        '
        Me.tsSeparator2.Name = "tsSeparator2"
        Me.tsSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnHelp
        '
        Me.tsbtnHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnHelp.Image = CType(resources.GetObject("tsbtnHelp.Image"), System.Drawing.Image)
        Me.tsbtnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHelp.Name = "tsbtnHelp"
        Me.tsbtnHelp.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnHelp.Text = "ヘルプ(&H)"
        '
        'tsMenu
        '
        Me.tsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnNew, Me.tsbtnOpen, Me.tsbtnSave, Me.tsbtnPrint, Me.tsbtnPrintPreview, Me.tsSeparator1, Me.tsbtnCut, Me.tsbtnCopy, Me.tsbtnPaste, Me.tsSeparator2, Me.tsbtnHelp})
        Me.tsMenu.Location = New System.Drawing.Point(0, 26)
        Me.tsMenu.Name = "tsMenu"
        Me.tsMenu.Size = New System.Drawing.Size(1060, 25)
        Me.tsMenu.TabIndex = 16
        Me.tsMenu.Text = "ToolStrip1"
        '
        'tsbtnPrintPreview
        '
        Me.tsbtnPrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPrintPreview.Image = CType(resources.GetObject("tsbtnPrintPreview.Image"), System.Drawing.Image)
        Me.tsbtnPrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPrintPreview.Name = "tsbtnPrintPreview"
        Me.tsbtnPrintPreview.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPrintPreview.Text = "印刷プレビュー(&V)"
        '
        'pnlSTK1
        '
        Me.pnlSTK1.Controls.Add(Me.lblSTK)
        Me.pnlSTK1.Location = New System.Drawing.Point(80, 144)
        Me.pnlSTK1.Name = "pnlSTK1"
        Me.pnlSTK1.Padding = New System.Windows.Forms.Padding(0, 4, 0, 8)
        Me.pnlSTK1.Size = New System.Drawing.Size(169, 32)
        Me.pnlSTK1.TabIndex = 20
        Me.pnlSTK1.Visible = False
        '
        'lblSTK
        '
        Me.lblSTK.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSTK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSTK.Location = New System.Drawing.Point(0, 4)
        Me.lblSTK.Name = "lblSTK"
        Me.lblSTK.Size = New System.Drawing.Size(169, 20)
        Me.lblSTK.TabIndex = 1
        Me.lblSTK.Text = "STK トータル"
        Me.lblSTK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlEGY1
        '
        Me.pnlEGY1.Controls.Add(Me.lblEGY)
        Me.pnlEGY1.Location = New System.Drawing.Point(88, 76)
        Me.pnlEGY1.Name = "pnlEGY1"
        Me.pnlEGY1.Padding = New System.Windows.Forms.Padding(0, 4, 0, 8)
        Me.pnlEGY1.Size = New System.Drawing.Size(169, 32)
        Me.pnlEGY1.TabIndex = 19
        Me.pnlEGY1.Visible = False
        '
        'lblEGY
        '
        Me.lblEGY.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEGY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEGY.Location = New System.Drawing.Point(0, 4)
        Me.lblEGY.Name = "lblEGY"
        Me.lblEGY.Size = New System.Drawing.Size(169, 20)
        Me.lblEGY.TabIndex = 1
        Me.lblEGY.Text = "EGY トータル"
        Me.lblEGY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSKP1
        '
        Me.pnlSKP1.Controls.Add(Me.lblSKP)
        Me.pnlSKP1.Location = New System.Drawing.Point(272, 124)
        Me.pnlSKP1.Name = "pnlSKP1"
        Me.pnlSKP1.Padding = New System.Windows.Forms.Padding(0, 4, 0, 8)
        Me.pnlSKP1.Size = New System.Drawing.Size(169, 32)
        Me.pnlSKP1.TabIndex = 18
        Me.pnlSKP1.Visible = False
        '
        'lblSKP
        '
        Me.lblSKP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSKP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSKP.Location = New System.Drawing.Point(0, 4)
        Me.lblSKP.Name = "lblSKP"
        Me.lblSKP.Size = New System.Drawing.Size(169, 20)
        Me.lblSKP.TabIndex = 1
        Me.lblSKP.Text = "SKP トータル"
        Me.lblSKP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMember1
        '
        Me.pnlMember1.Controls.Add(Me.lblLeftButton)
        Me.pnlMember1.Controls.Add(Me.lblRightButton)
        Me.pnlMember1.Controls.Add(Me.lblMember)
        Me.pnlMember1.Location = New System.Drawing.Point(448, 284)
        Me.pnlMember1.Name = "pnlMember1"
        Me.pnlMember1.Padding = New System.Windows.Forms.Padding(0, 4, 0, 8)
        Me.pnlMember1.Size = New System.Drawing.Size(164, 32)
        Me.pnlMember1.TabIndex = 22
        '
        'lblLeftButton
        '
        Me.lblLeftButton.AutoSize = True
        Me.lblLeftButton.Location = New System.Drawing.Point(8, 8)
        Me.lblLeftButton.Name = "lblLeftButton"
        Me.lblLeftButton.Size = New System.Drawing.Size(11, 12)
        Me.lblLeftButton.TabIndex = 25
        Me.lblLeftButton.Text = "3"
        Me.lblLeftButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRightButton
        '
        Me.lblRightButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRightButton.AutoSize = True
        Me.lblRightButton.Location = New System.Drawing.Point(140, 8)
        Me.lblRightButton.Name = "lblRightButton"
        Me.lblRightButton.Size = New System.Drawing.Size(11, 12)
        Me.lblRightButton.TabIndex = 24
        Me.lblRightButton.Text = "4"
        Me.lblRightButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMember
        '
        Me.lblMember.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMember.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMember.Location = New System.Drawing.Point(0, 4)
        Me.lblMember.Name = "lblMember"
        Me.lblMember.Size = New System.Drawing.Size(164, 20)
        Me.lblMember.TabIndex = 1
        Me.lblMember.Text = "選手"
        Me.lblMember.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1060, 601)
        Me.Controls.Add(Me.pnlMember1)
        Me.Controls.Add(Me.pnlSTK1)
        Me.Controls.Add(Me.pnlEGY1)
        Me.Controls.Add(Me.pnlSKP1)
        Me.Controls.Add(Me.scView1)
        Me.Controls.Add(Me.tsMenu)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.msMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = "MENU MASTER for SWIM"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.msMenu.ResumeLayout(False)
        Me.msMenu.PerformLayout()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.cmsFile.ResumeLayout(False)
        Me.cmsMenu.ResumeLayout(False)
        Me.scView1.Panel1.ResumeLayout(False)
        Me.scView1.Panel2.ResumeLayout(False)
        Me.scView1.ResumeLayout(False)
        Me.scView2.Panel1.ResumeLayout(False)
        Me.scView2.Panel2.ResumeLayout(False)
        Me.scView2.ResumeLayout(False)
        Me.pnlView.ResumeLayout(False)
        Me.pnlView.PerformLayout()
        Me.tcView.ResumeLayout(False)
        Me.pnlView2.ResumeLayout(False)
        Me.pnlMember.ResumeLayout(False)
        Me.pnlMember.PerformLayout()
        Me.pnlData.ResumeLayout(False)
        Me.pnlCalendar.ResumeLayout(False)
        CType(Me.dgvCalendar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMonth.ResumeLayout(False)
        Me.pnlFile.ResumeLayout(False)
        Me.pnlFolder.ResumeLayout(False)
        Me.pnlInfomation.ResumeLayout(False)
        Me.pnlTotal.ResumeLayout(False)
        Me.pnlTotal.PerformLayout()
        Me.pnlMultiSetRest.ResumeLayout(False)
        Me.pnlMultiSetRest.PerformLayout()
        Me.pnlSetRest.ResumeLayout(False)
        Me.pnlSetRest.PerformLayout()
        Me.pnlEndTime.ResumeLayout(False)
        Me.pnlEndTime.PerformLayout()
        Me.pnlStartTime.ResumeLayout(False)
        Me.pnlStartTime.PerformLayout()
        Me.pnlNumber.ResumeLayout(False)
        CType(Me.udNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDate.ResumeLayout(False)
        Me.pnlInfomation1.ResumeLayout(False)
        Me.cmsMember.ResumeLayout(False)
        Me.tsMenu.ResumeLayout(False)
        Me.tsMenu.PerformLayout()
        Me.pnlSTK1.ResumeLayout(False)
        Me.pnlEGY1.ResumeLayout(False)
        Me.pnlSKP1.ResumeLayout(False)
        Me.pnlMember1.ResumeLayout(False)
        Me.pnlMember1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
