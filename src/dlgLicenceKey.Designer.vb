<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLicenceKey
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.btnOk = New System.Windows.Forms.Button
        Me.lblSentence1 = New System.Windows.Forms.Label
        Me.lblSentence2 = New System.Windows.Forms.Label
        Me.lblSentence3 = New System.Windows.Forms.Label
        Me.lblSentence4 = New System.Windows.Forms.Label
        Me.lblSentence5 = New System.Windows.Forms.Label
        Me.lblSentence6 = New System.Windows.Forms.Label
        Me.lblSentence7 = New System.Windows.Forms.Label
        Me.lblSentence9 = New System.Windows.Forms.Label
        Me.lblSentence8 = New System.Windows.Forms.Label
        Me.lblID = New System.Windows.Forms.Label
        Me.lblLicenceKey = New System.Windows.Forms.Label
        Me.txtID = New System.Windows.Forms.TextBox
        Me.txtLicenceKey = New System.Windows.Forms.TextBox
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnCopy = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(464, 264)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(104, 21)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        '
        'lblSentence1
        '
        Me.lblSentence1.AutoSize = True
        Me.lblSentence1.Location = New System.Drawing.Point(16, 24)
        Me.lblSentence1.Name = "lblSentence1"
        Me.lblSentence1.Size = New System.Drawing.Size(0, 12)
        Me.lblSentence1.TabIndex = 1
        '
        'lblSentence2
        '
        Me.lblSentence2.AutoSize = True
        Me.lblSentence2.Location = New System.Drawing.Point(16, 56)
        Me.lblSentence2.Name = "lblSentence2"
        Me.lblSentence2.Size = New System.Drawing.Size(0, 12)
        Me.lblSentence2.TabIndex = 2
        '
        'lblSentence3
        '
        Me.lblSentence3.AutoSize = True
        Me.lblSentence3.Location = New System.Drawing.Point(16, 72)
        Me.lblSentence3.Name = "lblSentence3"
        Me.lblSentence3.Size = New System.Drawing.Size(0, 12)
        Me.lblSentence3.TabIndex = 3
        '
        'lblSentence4
        '
        Me.lblSentence4.AutoSize = True
        Me.lblSentence4.Location = New System.Drawing.Point(16, 104)
        Me.lblSentence4.Name = "lblSentence4"
        Me.lblSentence4.Size = New System.Drawing.Size(0, 12)
        Me.lblSentence4.TabIndex = 4
        '
        'lblSentence5
        '
        Me.lblSentence5.AutoSize = True
        Me.lblSentence5.Location = New System.Drawing.Point(16, 136)
        Me.lblSentence5.Name = "lblSentence5"
        Me.lblSentence5.Size = New System.Drawing.Size(0, 12)
        Me.lblSentence5.TabIndex = 5
        '
        'lblSentence6
        '
        Me.lblSentence6.AutoSize = True
        Me.lblSentence6.Location = New System.Drawing.Point(16, 152)
        Me.lblSentence6.Name = "lblSentence6"
        Me.lblSentence6.Size = New System.Drawing.Size(0, 12)
        Me.lblSentence6.TabIndex = 6
        '
        'lblSentence7
        '
        Me.lblSentence7.AutoSize = True
        Me.lblSentence7.Location = New System.Drawing.Point(16, 168)
        Me.lblSentence7.Name = "lblSentence7"
        Me.lblSentence7.Size = New System.Drawing.Size(0, 12)
        Me.lblSentence7.TabIndex = 7
        '
        'lblSentence9
        '
        Me.lblSentence9.AutoSize = True
        Me.lblSentence9.Location = New System.Drawing.Point(16, 216)
        Me.lblSentence9.Name = "lblSentence9"
        Me.lblSentence9.Size = New System.Drawing.Size(0, 12)
        Me.lblSentence9.TabIndex = 8
        '
        'lblSentence8
        '
        Me.lblSentence8.AutoSize = True
        Me.lblSentence8.Location = New System.Drawing.Point(16, 184)
        Me.lblSentence8.Name = "lblSentence8"
        Me.lblSentence8.Size = New System.Drawing.Size(0, 12)
        Me.lblSentence8.TabIndex = 9
        '
        'lblID
        '
        Me.lblID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblID.Location = New System.Drawing.Point(368, 209)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(84, 16)
        Me.lblID.TabIndex = 10
        Me.lblID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLicenceKey
        '
        Me.lblLicenceKey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLicenceKey.Location = New System.Drawing.Point(368, 233)
        Me.lblLicenceKey.Name = "lblLicenceKey"
        Me.lblLicenceKey.Size = New System.Drawing.Size(84, 16)
        Me.lblLicenceKey.TabIndex = 11
        Me.lblLicenceKey.Text = "ライセンスキー"
        Me.lblLicenceKey.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtID
        '
        Me.txtID.BackColor = System.Drawing.Color.White
        Me.txtID.Location = New System.Drawing.Point(456, 208)
        Me.txtID.Name = "txtID"
        Me.txtID.ReadOnly = True
        Me.txtID.Size = New System.Drawing.Size(112, 19)
        Me.txtID.TabIndex = 12
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLicenceKey
        '
        Me.txtLicenceKey.Location = New System.Drawing.Point(456, 232)
        Me.txtLicenceKey.Name = "txtLicenceKey"
        Me.txtLicenceKey.Size = New System.Drawing.Size(112, 19)
        Me.txtLicenceKey.TabIndex = 13
        Me.txtLicenceKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.Location = New System.Drawing.Point(16, 264)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(104, 21)
        Me.btnHelp.TabIndex = 14
        Me.btnHelp.Text = "ヘルプ"
        '
        'btnCopy
        '
        Me.btnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopy.Location = New System.Drawing.Point(128, 264)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(104, 21)
        Me.btnCopy.TabIndex = 15
        '
        'dlgLicenceKey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 301)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.txtLicenceKey)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblLicenceKey)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.lblSentence8)
        Me.Controls.Add(Me.lblSentence9)
        Me.Controls.Add(Me.lblSentence7)
        Me.Controls.Add(Me.lblSentence6)
        Me.Controls.Add(Me.lblSentence5)
        Me.Controls.Add(Me.lblSentence4)
        Me.Controls.Add(Me.lblSentence3)
        Me.Controls.Add(Me.lblSentence2)
        Me.Controls.Add(Me.lblSentence1)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLicenceKey"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ライセンスキー入力"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblSentence1 As System.Windows.Forms.Label
    Friend WithEvents lblSentence2 As System.Windows.Forms.Label
    Friend WithEvents lblSentence3 As System.Windows.Forms.Label
    Friend WithEvents lblSentence4 As System.Windows.Forms.Label
    Friend WithEvents lblSentence5 As System.Windows.Forms.Label
    Friend WithEvents lblSentence6 As System.Windows.Forms.Label
    Friend WithEvents lblSentence7 As System.Windows.Forms.Label
    Friend WithEvents lblSentence9 As System.Windows.Forms.Label
    Friend WithEvents lblSentence8 As System.Windows.Forms.Label
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents lblLicenceKey As System.Windows.Forms.Label
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents txtLicenceKey As System.Windows.Forms.TextBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
End Class
