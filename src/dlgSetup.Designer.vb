<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSetup
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドして、コンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tcSetup = New System.Windows.Forms.TabControl()
        Me.tpGeneral = New System.Windows.Forms.TabPage()
        Me.chkViewToolBar = New System.Windows.Forms.CheckBox()
        Me.chkDisplayViewFlag = New System.Windows.Forms.CheckBox()
        Me.btnSavePath = New System.Windows.Forms.Button()
        Me.txtSavePath = New System.Windows.Forms.TextBox()
        Me.lblSavePath = New System.Windows.Forms.Label()
        Me.udRowCount = New System.Windows.Forms.NumericUpDown()
        Me.lblRowCount = New System.Windows.Forms.Label()
        Me.txtMultiSetRest1 = New System.Windows.Forms.TextBox()
        Me.lblMultiSetRest1 = New System.Windows.Forms.Label()
        Me.txtSetRest1 = New System.Windows.Forms.TextBox()
        Me.lblMultiSetRest = New System.Windows.Forms.Label()
        Me.txtMultiSetRest2 = New System.Windows.Forms.TextBox()
        Me.lblSetRest1 = New System.Windows.Forms.Label()
        Me.txtSetRest2 = New System.Windows.Forms.TextBox()
        Me.lblSetRest = New System.Windows.Forms.Label()
        Me.tpFolder = New System.Windows.Forms.TabPage()
        Me.dgvFolder = New MENU_MASTER_for_SWIM.DataGridViewFolder()
        Me.tpView = New System.Windows.Forms.TabPage()
        Me.btnWidthReset = New System.Windows.Forms.Button()
        Me.lblEGYText = New System.Windows.Forms.Label()
        Me.lblSKPText = New System.Windows.Forms.Label()
        Me.lblSTKText = New System.Windows.Forms.Label()
        Me.lblMemoText = New System.Windows.Forms.Label()
        Me.lblMemberText = New System.Windows.Forms.Label()
        Me.txtEGYText = New System.Windows.Forms.TextBox()
        Me.txtSKPText = New System.Windows.Forms.TextBox()
        Me.txtSTKText = New System.Windows.Forms.TextBox()
        Me.txtMemoText = New System.Windows.Forms.TextBox()
        Me.txtMemberText = New System.Windows.Forms.TextBox()
        Me.chkViewEGY = New System.Windows.Forms.CheckBox()
        Me.chkViewSKP = New System.Windows.Forms.CheckBox()
        Me.chkViewSTK = New System.Windows.Forms.CheckBox()
        Me.chkViewMemo = New System.Windows.Forms.CheckBox()
        Me.chkViewMember = New System.Windows.Forms.CheckBox()
        Me.chkViewPace = New System.Windows.Forms.CheckBox()
        Me.chkViewSetTime = New System.Windows.Forms.CheckBox()
        Me.chkViewSecond = New System.Windows.Forms.CheckBox()
        Me.tpMember = New System.Windows.Forms.TabPage()
        Me.tpPrint = New System.Windows.Forms.TabPage()
        Me.chkPrintOnlyMenu = New System.Windows.Forms.CheckBox()
        Me.cmsMember = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsiMemberDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsFolder = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsFolderDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tcSetup.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        CType(Me.udRowCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpFolder.SuspendLayout()
        CType(Me.dgvFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpView.SuspendLayout()
        Me.tpPrint.SuspendLayout()
        Me.cmsMember.SuspendLayout()
        Me.cmsFolder.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(264, 304)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(360, 304)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        '
        'tcSetup
        '
        Me.tcSetup.Controls.Add(Me.tpGeneral)
        Me.tcSetup.Controls.Add(Me.tpFolder)
        Me.tcSetup.Controls.Add(Me.tpView)
        Me.tcSetup.Controls.Add(Me.tpMember)
        Me.tcSetup.Controls.Add(Me.tpPrint)
        Me.tcSetup.Location = New System.Drawing.Point(16, 16)
        Me.tcSetup.Multiline = True
        Me.tcSetup.Name = "tcSetup"
        Me.tcSetup.SelectedIndex = 0
        Me.tcSetup.Size = New System.Drawing.Size(432, 272)
        Me.tcSetup.TabIndex = 1
        '
        'tpGeneral
        '
        Me.tpGeneral.Controls.Add(Me.chkViewToolBar)
        Me.tpGeneral.Controls.Add(Me.chkDisplayViewFlag)
        Me.tpGeneral.Controls.Add(Me.btnSavePath)
        Me.tpGeneral.Controls.Add(Me.txtSavePath)
        Me.tpGeneral.Controls.Add(Me.lblSavePath)
        Me.tpGeneral.Controls.Add(Me.udRowCount)
        Me.tpGeneral.Controls.Add(Me.lblRowCount)
        Me.tpGeneral.Controls.Add(Me.txtMultiSetRest1)
        Me.tpGeneral.Controls.Add(Me.lblMultiSetRest1)
        Me.tpGeneral.Controls.Add(Me.txtSetRest1)
        Me.tpGeneral.Controls.Add(Me.lblMultiSetRest)
        Me.tpGeneral.Controls.Add(Me.txtMultiSetRest2)
        Me.tpGeneral.Controls.Add(Me.lblSetRest1)
        Me.tpGeneral.Controls.Add(Me.txtSetRest2)
        Me.tpGeneral.Controls.Add(Me.lblSetRest)
        Me.tpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGeneral.Size = New System.Drawing.Size(424, 246)
        Me.tpGeneral.TabIndex = 0
        Me.tpGeneral.Text = "全般"
        Me.tpGeneral.UseVisualStyleBackColor = True
        '
        'chkViewToolBar
        '
        Me.chkViewToolBar.AutoSize = True
        Me.chkViewToolBar.Location = New System.Drawing.Point(16, 144)
        Me.chkViewToolBar.Name = "chkViewToolBar"
        Me.chkViewToolBar.Size = New System.Drawing.Size(125, 16)
        Me.chkViewToolBar.TabIndex = 22
        Me.chkViewToolBar.Text = "ツールバーを表示する"
        Me.chkViewToolBar.UseVisualStyleBackColor = True
        '
        'chkDisplayViewFlag
        '
        Me.chkDisplayViewFlag.AutoSize = True
        Me.chkDisplayViewFlag.Location = New System.Drawing.Point(16, 112)
        Me.chkDisplayViewFlag.Name = "chkDisplayViewFlag"
        Me.chkDisplayViewFlag.Size = New System.Drawing.Size(376, 16)
        Me.chkDisplayViewFlag.TabIndex = 21
        Me.chkDisplayViewFlag.Text = "セットメニューの距離と本数表示を入れ替える (距離x本数 → 本数x距離)"
        Me.chkDisplayViewFlag.UseVisualStyleBackColor = True
        '
        'btnSavePath
        '
        Me.btnSavePath.Location = New System.Drawing.Point(320, 208)
        Me.btnSavePath.Name = "btnSavePath"
        Me.btnSavePath.Size = New System.Drawing.Size(88, 24)
        Me.btnSavePath.TabIndex = 17
        Me.btnSavePath.Text = "参照..."
        Me.btnSavePath.UseVisualStyleBackColor = True
        '
        'txtSavePath
        '
        Me.txtSavePath.BackColor = System.Drawing.SystemColors.Window
        Me.txtSavePath.Location = New System.Drawing.Point(72, 176)
        Me.txtSavePath.Name = "txtSavePath"
        Me.txtSavePath.Size = New System.Drawing.Size(336, 19)
        Me.txtSavePath.TabIndex = 16
        '
        'lblSavePath
        '
        Me.lblSavePath.Location = New System.Drawing.Point(16, 176)
        Me.lblSavePath.Name = "lblSavePath"
        Me.lblSavePath.Size = New System.Drawing.Size(48, 18)
        Me.lblSavePath.TabIndex = 15
        Me.lblSavePath.Text = "保存先"
        Me.lblSavePath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udRowCount
        '
        Me.udRowCount.Location = New System.Drawing.Point(136, 16)
        Me.udRowCount.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.udRowCount.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udRowCount.Name = "udRowCount"
        Me.udRowCount.Size = New System.Drawing.Size(55, 19)
        Me.udRowCount.TabIndex = 0
        Me.udRowCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udRowCount.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'lblRowCount
        '
        Me.lblRowCount.Location = New System.Drawing.Point(16, 16)
        Me.lblRowCount.Name = "lblRowCount"
        Me.lblRowCount.Size = New System.Drawing.Size(88, 18)
        Me.lblRowCount.TabIndex = 14
        Me.lblRowCount.Text = "初期表示行数"
        Me.lblRowCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMultiSetRest1
        '
        Me.txtMultiSetRest1.BackColor = System.Drawing.SystemColors.Window
        Me.txtMultiSetRest1.Location = New System.Drawing.Point(136, 80)
        Me.txtMultiSetRest1.Name = "txtMultiSetRest1"
        Me.txtMultiSetRest1.Size = New System.Drawing.Size(25, 19)
        Me.txtMultiSetRest1.TabIndex = 3
        Me.txtMultiSetRest1.Text = "12"
        Me.txtMultiSetRest1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMultiSetRest1
        '
        Me.lblMultiSetRest1.Location = New System.Drawing.Point(161, 80)
        Me.lblMultiSetRest1.Name = "lblMultiSetRest1"
        Me.lblMultiSetRest1.Size = New System.Drawing.Size(8, 18)
        Me.lblMultiSetRest1.TabIndex = 11
        Me.lblMultiSetRest1.Text = ":"
        Me.lblMultiSetRest1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSetRest1
        '
        Me.txtSetRest1.BackColor = System.Drawing.SystemColors.Window
        Me.txtSetRest1.Location = New System.Drawing.Point(136, 48)
        Me.txtSetRest1.Name = "txtSetRest1"
        Me.txtSetRest1.Size = New System.Drawing.Size(25, 19)
        Me.txtSetRest1.TabIndex = 1
        Me.txtSetRest1.Text = "12"
        Me.txtSetRest1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMultiSetRest
        '
        Me.lblMultiSetRest.Location = New System.Drawing.Point(16, 80)
        Me.lblMultiSetRest.Name = "lblMultiSetRest"
        Me.lblMultiSetRest.Size = New System.Drawing.Size(120, 18)
        Me.lblMultiSetRest.TabIndex = 2
        Me.lblMultiSetRest.Text = "マルチセットインターバル"
        Me.lblMultiSetRest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMultiSetRest2
        '
        Me.txtMultiSetRest2.BackColor = System.Drawing.SystemColors.Window
        Me.txtMultiSetRest2.Location = New System.Drawing.Point(169, 80)
        Me.txtMultiSetRest2.Name = "txtMultiSetRest2"
        Me.txtMultiSetRest2.Size = New System.Drawing.Size(24, 19)
        Me.txtMultiSetRest2.TabIndex = 4
        Me.txtMultiSetRest2.Text = "09"
        Me.txtMultiSetRest2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSetRest1
        '
        Me.lblSetRest1.Location = New System.Drawing.Point(161, 48)
        Me.lblSetRest1.Name = "lblSetRest1"
        Me.lblSetRest1.Size = New System.Drawing.Size(8, 18)
        Me.lblSetRest1.TabIndex = 11
        Me.lblSetRest1.Text = ":"
        Me.lblSetRest1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSetRest2
        '
        Me.txtSetRest2.BackColor = System.Drawing.SystemColors.Window
        Me.txtSetRest2.Location = New System.Drawing.Point(169, 48)
        Me.txtSetRest2.Name = "txtSetRest2"
        Me.txtSetRest2.Size = New System.Drawing.Size(24, 19)
        Me.txtSetRest2.TabIndex = 2
        Me.txtSetRest2.Text = "09"
        Me.txtSetRest2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSetRest
        '
        Me.lblSetRest.Location = New System.Drawing.Point(16, 48)
        Me.lblSetRest.Name = "lblSetRest"
        Me.lblSetRest.Size = New System.Drawing.Size(88, 18)
        Me.lblSetRest.TabIndex = 2
        Me.lblSetRest.Text = "セットインターバル"
        Me.lblSetRest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpFolder
        '
        Me.tpFolder.Controls.Add(Me.dgvFolder)
        Me.tpFolder.Location = New System.Drawing.Point(4, 22)
        Me.tpFolder.Name = "tpFolder"
        Me.tpFolder.Padding = New System.Windows.Forms.Padding(10)
        Me.tpFolder.Size = New System.Drawing.Size(424, 246)
        Me.tpFolder.TabIndex = 1
        Me.tpFolder.Text = "フォルダ"
        Me.tpFolder.UseVisualStyleBackColor = True
        '
        'dgvFolder
        '
        Me.dgvFolder.AllowUserToDeleteRows = False
        Me.dgvFolder.AllowUserToResizeRows = False
        Me.dgvFolder.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFolder.Location = New System.Drawing.Point(10, 10)
        Me.dgvFolder.Name = "dgvFolder"
        Me.dgvFolder.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvFolder.RowTemplate.Height = 21
        Me.dgvFolder.ShowCellToolTips = False
        Me.dgvFolder.ShowEditingIcon = False
        Me.dgvFolder.Size = New System.Drawing.Size(404, 226)
        Me.dgvFolder.TabIndex = 0
        '
        'tpView
        '
        Me.tpView.Controls.Add(Me.btnWidthReset)
        Me.tpView.Controls.Add(Me.lblEGYText)
        Me.tpView.Controls.Add(Me.lblSKPText)
        Me.tpView.Controls.Add(Me.lblSTKText)
        Me.tpView.Controls.Add(Me.lblMemoText)
        Me.tpView.Controls.Add(Me.lblMemberText)
        Me.tpView.Controls.Add(Me.txtEGYText)
        Me.tpView.Controls.Add(Me.txtSKPText)
        Me.tpView.Controls.Add(Me.txtSTKText)
        Me.tpView.Controls.Add(Me.txtMemoText)
        Me.tpView.Controls.Add(Me.txtMemberText)
        Me.tpView.Controls.Add(Me.chkViewEGY)
        Me.tpView.Controls.Add(Me.chkViewSKP)
        Me.tpView.Controls.Add(Me.chkViewSTK)
        Me.tpView.Controls.Add(Me.chkViewMemo)
        Me.tpView.Controls.Add(Me.chkViewMember)
        Me.tpView.Controls.Add(Me.chkViewPace)
        Me.tpView.Controls.Add(Me.chkViewSetTime)
        Me.tpView.Controls.Add(Me.chkViewSecond)
        Me.tpView.Location = New System.Drawing.Point(4, 22)
        Me.tpView.Name = "tpView"
        Me.tpView.Padding = New System.Windows.Forms.Padding(3)
        Me.tpView.Size = New System.Drawing.Size(424, 246)
        Me.tpView.TabIndex = 2
        Me.tpView.Text = "表示"
        Me.tpView.UseVisualStyleBackColor = True
        '
        'btnWidthReset
        '
        Me.btnWidthReset.Location = New System.Drawing.Point(174, 13)
        Me.btnWidthReset.Margin = New System.Windows.Forms.Padding(2)
        Me.btnWidthReset.Name = "btnWidthReset"
        Me.btnWidthReset.Size = New System.Drawing.Size(240, 19)
        Me.btnWidthReset.TabIndex = 44
        Me.btnWidthReset.Text = "各列幅および表示幅の初期化"
        Me.btnWidthReset.UseVisualStyleBackColor = True
        '
        'lblEGYText
        '
        Me.lblEGYText.AutoSize = True
        Me.lblEGYText.Location = New System.Drawing.Point(210, 200)
        Me.lblEGYText.Name = "lblEGYText"
        Me.lblEGYText.Size = New System.Drawing.Size(41, 12)
        Me.lblEGYText.TabIndex = 38
        Me.lblEGYText.Text = "表示名"
        '
        'lblSKPText
        '
        Me.lblSKPText.AutoSize = True
        Me.lblSKPText.Location = New System.Drawing.Point(210, 176)
        Me.lblSKPText.Name = "lblSKPText"
        Me.lblSKPText.Size = New System.Drawing.Size(41, 12)
        Me.lblSKPText.TabIndex = 37
        Me.lblSKPText.Text = "表示名"
        '
        'lblSTKText
        '
        Me.lblSTKText.AutoSize = True
        Me.lblSTKText.Location = New System.Drawing.Point(210, 152)
        Me.lblSTKText.Name = "lblSTKText"
        Me.lblSTKText.Size = New System.Drawing.Size(41, 12)
        Me.lblSTKText.TabIndex = 36
        Me.lblSTKText.Text = "表示名"
        '
        'lblMemoText
        '
        Me.lblMemoText.AutoSize = True
        Me.lblMemoText.Location = New System.Drawing.Point(210, 128)
        Me.lblMemoText.Name = "lblMemoText"
        Me.lblMemoText.Size = New System.Drawing.Size(41, 12)
        Me.lblMemoText.TabIndex = 35
        Me.lblMemoText.Text = "表示名"
        '
        'lblMemberText
        '
        Me.lblMemberText.AutoSize = True
        Me.lblMemberText.Location = New System.Drawing.Point(210, 104)
        Me.lblMemberText.Name = "lblMemberText"
        Me.lblMemberText.Size = New System.Drawing.Size(41, 12)
        Me.lblMemberText.TabIndex = 34
        Me.lblMemberText.Text = "表示名"
        '
        'txtEGYText
        '
        Me.txtEGYText.Location = New System.Drawing.Point(258, 196)
        Me.txtEGYText.Name = "txtEGYText"
        Me.txtEGYText.Size = New System.Drawing.Size(157, 19)
        Me.txtEGYText.TabIndex = 33
        '
        'txtSKPText
        '
        Me.txtSKPText.Location = New System.Drawing.Point(258, 172)
        Me.txtSKPText.Name = "txtSKPText"
        Me.txtSKPText.Size = New System.Drawing.Size(157, 19)
        Me.txtSKPText.TabIndex = 32
        '
        'txtSTKText
        '
        Me.txtSTKText.Location = New System.Drawing.Point(258, 148)
        Me.txtSTKText.Name = "txtSTKText"
        Me.txtSTKText.Size = New System.Drawing.Size(157, 19)
        Me.txtSTKText.TabIndex = 31
        '
        'txtMemoText
        '
        Me.txtMemoText.Location = New System.Drawing.Point(258, 124)
        Me.txtMemoText.Name = "txtMemoText"
        Me.txtMemoText.Size = New System.Drawing.Size(157, 19)
        Me.txtMemoText.TabIndex = 30
        '
        'txtMemberText
        '
        Me.txtMemberText.Location = New System.Drawing.Point(258, 100)
        Me.txtMemberText.Name = "txtMemberText"
        Me.txtMemberText.Size = New System.Drawing.Size(157, 19)
        Me.txtMemberText.TabIndex = 29
        '
        'chkViewEGY
        '
        Me.chkViewEGY.Location = New System.Drawing.Point(16, 200)
        Me.chkViewEGY.Name = "chkViewEGY"
        Me.chkViewEGY.Size = New System.Drawing.Size(182, 16)
        Me.chkViewEGY.TabIndex = 28
        Me.chkViewEGY.UseVisualStyleBackColor = True
        '
        'chkViewSKP
        '
        Me.chkViewSKP.Location = New System.Drawing.Point(16, 176)
        Me.chkViewSKP.Name = "chkViewSKP"
        Me.chkViewSKP.Size = New System.Drawing.Size(182, 16)
        Me.chkViewSKP.TabIndex = 27
        Me.chkViewSKP.UseVisualStyleBackColor = True
        '
        'chkViewSTK
        '
        Me.chkViewSTK.Location = New System.Drawing.Point(16, 152)
        Me.chkViewSTK.Name = "chkViewSTK"
        Me.chkViewSTK.Size = New System.Drawing.Size(182, 16)
        Me.chkViewSTK.TabIndex = 26
        Me.chkViewSTK.UseVisualStyleBackColor = True
        '
        'chkViewMemo
        '
        Me.chkViewMemo.Location = New System.Drawing.Point(16, 128)
        Me.chkViewMemo.Name = "chkViewMemo"
        Me.chkViewMemo.Size = New System.Drawing.Size(182, 16)
        Me.chkViewMemo.TabIndex = 25
        Me.chkViewMemo.UseVisualStyleBackColor = True
        '
        'chkViewMember
        '
        Me.chkViewMember.Location = New System.Drawing.Point(16, 104)
        Me.chkViewMember.Name = "chkViewMember"
        Me.chkViewMember.Size = New System.Drawing.Size(182, 16)
        Me.chkViewMember.TabIndex = 24
        Me.chkViewMember.UseVisualStyleBackColor = True
        '
        'chkViewPace
        '
        Me.chkViewPace.AutoSize = True
        Me.chkViewPace.Location = New System.Drawing.Point(16, 64)
        Me.chkViewPace.Name = "chkViewPace"
        Me.chkViewPace.Size = New System.Drawing.Size(81, 16)
        Me.chkViewPace.TabIndex = 23
        Me.chkViewPace.Text = "ペース 表示"
        Me.chkViewPace.UseVisualStyleBackColor = True
        '
        'chkViewSetTime
        '
        Me.chkViewSetTime.AutoSize = True
        Me.chkViewSetTime.Location = New System.Drawing.Point(16, 40)
        Me.chkViewSetTime.Name = "chkViewSetTime"
        Me.chkViewSetTime.Size = New System.Drawing.Size(101, 16)
        Me.chkViewSetTime.TabIndex = 22
        Me.chkViewSetTime.Text = "セット時間 表示"
        Me.chkViewSetTime.UseVisualStyleBackColor = True
        '
        'chkViewSecond
        '
        Me.chkViewSecond.AutoSize = True
        Me.chkViewSecond.Location = New System.Drawing.Point(16, 16)
        Me.chkViewSecond.Name = "chkViewSecond"
        Me.chkViewSecond.Size = New System.Drawing.Size(100, 16)
        Me.chkViewSecond.TabIndex = 21
        Me.chkViewSecond.Text = "時間（秒） 表示"
        Me.chkViewSecond.UseVisualStyleBackColor = True
        '
        'tpMember
        '
        Me.tpMember.Location = New System.Drawing.Point(4, 22)
        Me.tpMember.Name = "tpMember"
        Me.tpMember.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMember.Size = New System.Drawing.Size(424, 246)
        Me.tpMember.TabIndex = 3
        Me.tpMember.UseVisualStyleBackColor = True
        '
        'tpPrint
        '
        Me.tpPrint.Controls.Add(Me.chkPrintOnlyMenu)
        Me.tpPrint.Location = New System.Drawing.Point(4, 22)
        Me.tpPrint.Name = "tpPrint"
        Me.tpPrint.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPrint.Size = New System.Drawing.Size(424, 246)
        Me.tpPrint.TabIndex = 4
        Me.tpPrint.Text = "印刷"
        Me.tpPrint.UseVisualStyleBackColor = True
        '
        'chkPrintOnlyMenu
        '
        Me.chkPrintOnlyMenu.AutoSize = True
        Me.chkPrintOnlyMenu.Location = New System.Drawing.Point(16, 16)
        Me.chkPrintOnlyMenu.Name = "chkPrintOnlyMenu"
        Me.chkPrintOnlyMenu.Size = New System.Drawing.Size(349, 16)
        Me.chkPrintOnlyMenu.TabIndex = 0
        Me.chkPrintOnlyMenu.Text = "メニューのみ印刷する（インフォメーションやその他の表示を印刷しない）"
        Me.chkPrintOnlyMenu.UseVisualStyleBackColor = True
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
        'cmsFolder
        '
        Me.cmsFolder.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsFolderDelete})
        Me.cmsFolder.Name = "cmsMemu"
        Me.cmsFolder.Size = New System.Drawing.Size(153, 48)
        '
        'cmsFolderDelete
        '
        Me.cmsFolderDelete.Name = "cmsFolderDelete"
        Me.cmsFolderDelete.Size = New System.Drawing.Size(152, 22)
        Me.cmsFolderDelete.Text = "削除(&D)"
        '
        'dlgSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 342)
        Me.Controls.Add(Me.tcSetup)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "設定"
        Me.tcSetup.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.tpGeneral.PerformLayout()
        CType(Me.udRowCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpFolder.ResumeLayout(False)
        CType(Me.dgvFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpView.ResumeLayout(False)
        Me.tpView.PerformLayout()
        Me.tpPrint.ResumeLayout(False)
        Me.tpPrint.PerformLayout()
        Me.cmsMember.ResumeLayout(False)
        Me.cmsFolder.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tcSetup As System.Windows.Forms.TabControl
    Friend WithEvents tpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents txtSetRest1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSetRest1 As System.Windows.Forms.Label
    Friend WithEvents lblSetRest As System.Windows.Forms.Label
    Friend WithEvents txtSetRest2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMultiSetRest1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMultiSetRest1 As System.Windows.Forms.Label
    Friend WithEvents lblMultiSetRest As System.Windows.Forms.Label
    Friend WithEvents txtMultiSetRest2 As System.Windows.Forms.TextBox
    Friend WithEvents lblRowCount As System.Windows.Forms.Label
    Friend WithEvents udRowCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents tpFolder As System.Windows.Forms.TabPage
    Friend WithEvents lblSavePath As System.Windows.Forms.Label
    Friend WithEvents btnSavePath As System.Windows.Forms.Button
    Friend WithEvents txtSavePath As System.Windows.Forms.TextBox
    Friend WithEvents chkDisplayViewFlag As System.Windows.Forms.CheckBox
    Friend WithEvents tpView As System.Windows.Forms.TabPage
    Friend WithEvents chkViewEGY As System.Windows.Forms.CheckBox
    Friend WithEvents chkViewSKP As System.Windows.Forms.CheckBox
    Friend WithEvents chkViewSTK As System.Windows.Forms.CheckBox
    Friend WithEvents chkViewMemo As System.Windows.Forms.CheckBox
    Friend WithEvents chkViewMember As System.Windows.Forms.CheckBox
    Friend WithEvents chkViewPace As System.Windows.Forms.CheckBox
    Friend WithEvents chkViewSetTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkViewSecond As System.Windows.Forms.CheckBox
    Friend WithEvents lblEGYText As System.Windows.Forms.Label
    Friend WithEvents lblSKPText As System.Windows.Forms.Label
    Friend WithEvents lblSTKText As System.Windows.Forms.Label
    Friend WithEvents lblMemoText As System.Windows.Forms.Label
    Friend WithEvents lblMemberText As System.Windows.Forms.Label
    Friend WithEvents txtEGYText As System.Windows.Forms.TextBox
    Friend WithEvents txtSKPText As System.Windows.Forms.TextBox
    Friend WithEvents txtSTKText As System.Windows.Forms.TextBox
    Friend WithEvents txtMemoText As System.Windows.Forms.TextBox
    Friend WithEvents txtMemberText As System.Windows.Forms.TextBox
    Friend WithEvents chkViewToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents tpMember As System.Windows.Forms.TabPage
    Friend WithEvents tpPrint As System.Windows.Forms.TabPage
    Friend WithEvents chkPrintOnlyMenu As System.Windows.Forms.CheckBox
    Friend WithEvents btnWidthReset As System.Windows.Forms.Button
    Friend WithEvents cmsMember As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsiMemberDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvFolder As MENU_MASTER_for_SWIM.DataGridViewFolder
    Friend WithEvents cmsFolder As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsFolderDelete As System.Windows.Forms.ToolStripMenuItem
End Class
