<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetting))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MenuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemLine1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuMember = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemMember = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkBuzzNothing = New System.Windows.Forms.CheckBox()
        Me.txtBelong = New System.Windows.Forms.TextBox()
        Me.lblBelong = New System.Windows.Forms.Label()
        Me.chkToolTip = New System.Windows.Forms.CheckBox()
        Me.optFocusH = New System.Windows.Forms.RadioButton()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.optFocusV = New System.Windows.Forms.RadioButton()
        Me.chkNameDupliCheck = New System.Windows.Forms.CheckBox()
        Me.chkBelongShow = New System.Windows.Forms.CheckBox()
        Me.lblNotice = New System.Windows.Forms.Label()
        Me.lblTabJyun = New System.Windows.Forms.Label()
        Me.nudNinZuu = New System.Windows.Forms.NumericUpDown()
        Me.lblNinZuu = New System.Windows.Forms.Label()
        Me.pnlSet = New System.Windows.Forms.Panel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblColorSetting = New System.Windows.Forms.Label()
        Me.chkShadow = New System.Windows.Forms.CheckBox()
        Me.lblFontList = New System.Windows.Forms.Label()
        Me.lblShadowColor = New System.Windows.Forms.Label()
        Me.lblForeColor = New System.Windows.Forms.Label()
        Me.lblBackColor = New System.Windows.Forms.Label()
        Me.lstFontList = New System.Windows.Forms.ListBox()
        Me.picColorSample = New System.Windows.Forms.PictureBox()
        Me.cboColorSample = New System.Windows.Forms.ComboBox()
        Me.picShadowColor = New System.Windows.Forms.PictureBox()
        Me.picForeColor = New System.Windows.Forms.PictureBox()
        Me.picBackColor = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.MenuStrip1.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.nudNinZuu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.picColorSample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picShadowColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picForeColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBackColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile, Me.MenuMember, Me.MenuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(790, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MenuFile
        '
        Me.MenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemButton, Me.MenuItemSave, Me.MenuItemLine1, Me.MenuItemEnd})
        Me.MenuFile.Name = "MenuFile"
        Me.MenuFile.Size = New System.Drawing.Size(96, 20)
        Me.MenuFile.Text = "ファイル(&F)"
        '
        'MenuItemButton
        '
        Me.MenuItemButton.Name = "MenuItemButton"
        Me.MenuItemButton.ShowShortcutKeys = False
        Me.MenuItemButton.Size = New System.Drawing.Size(228, 22)
        Me.MenuItemButton.Text = "早押し画面(&B)"
        '
        'MenuItemSave
        '
        Me.MenuItemSave.Name = "MenuItemSave"
        Me.MenuItemSave.Size = New System.Drawing.Size(228, 22)
        Me.MenuItemSave.Text = "設定保存(&S)"
        '
        'MenuItemLine1
        '
        Me.MenuItemLine1.Name = "MenuItemLine1"
        Me.MenuItemLine1.Size = New System.Drawing.Size(225, 6)
        '
        'MenuItemEnd
        '
        Me.MenuItemEnd.Name = "MenuItemEnd"
        Me.MenuItemEnd.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.MenuItemEnd.Size = New System.Drawing.Size(228, 22)
        Me.MenuItemEnd.Text = "終了(&X)        "
        '
        'MenuMember
        '
        Me.MenuMember.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemMember})
        Me.MenuMember.Name = "MenuMember"
        Me.MenuMember.Size = New System.Drawing.Size(124, 20)
        Me.MenuMember.Text = "メンバー登録(&M)"
        '
        'MenuItemMember
        '
        Me.MenuItemMember.Name = "MenuItemMember"
        Me.MenuItemMember.Size = New System.Drawing.Size(179, 22)
        Me.MenuItemMember.Text = "メンバー登録(&M)"
        '
        'MenuHelp
        '
        Me.MenuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemHelp, Me.MenuItemVersion})
        Me.MenuHelp.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuHelp.Name = "MenuHelp"
        Me.MenuHelp.Size = New System.Drawing.Size(82, 20)
        Me.MenuHelp.Text = "ヘルプ(&H)"
        '
        'MenuItemHelp
        '
        Me.MenuItemHelp.Enabled = False
        Me.MenuItemHelp.Name = "MenuItemHelp"
        Me.MenuItemHelp.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.MenuItemHelp.Size = New System.Drawing.Size(263, 22)
        Me.MenuItemHelp.Text = "ヘルプの表示       "
        '
        'MenuItemVersion
        '
        Me.MenuItemVersion.Name = "MenuItemVersion"
        Me.MenuItemVersion.Size = New System.Drawing.Size(263, 22)
        Me.MenuItemVersion.Text = "バージョン情報(&A)"
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Controls.Add(Me.TabPage2)
        Me.TabControl.Location = New System.Drawing.Point(8, 27)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(777, 530)
        Me.TabControl.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.chkBuzzNothing)
        Me.TabPage1.Controls.Add(Me.txtBelong)
        Me.TabPage1.Controls.Add(Me.lblBelong)
        Me.TabPage1.Controls.Add(Me.chkToolTip)
        Me.TabPage1.Controls.Add(Me.optFocusH)
        Me.TabPage1.Controls.Add(Me.btnClear)
        Me.TabPage1.Controls.Add(Me.optFocusV)
        Me.TabPage1.Controls.Add(Me.chkNameDupliCheck)
        Me.TabPage1.Controls.Add(Me.chkBelongShow)
        Me.TabPage1.Controls.Add(Me.lblNotice)
        Me.TabPage1.Controls.Add(Me.lblTabJyun)
        Me.TabPage1.Controls.Add(Me.nudNinZuu)
        Me.TabPage1.Controls.Add(Me.lblNinZuu)
        Me.TabPage1.Controls.Add(Me.pnlSet)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(769, 503)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "参加者設定"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'chkBuzzNothing
        '
        Me.chkBuzzNothing.AutoSize = True
        Me.chkBuzzNothing.Location = New System.Drawing.Point(546, 63)
        Me.chkBuzzNothing.Name = "chkBuzzNothing"
        Me.chkBuzzNothing.Size = New System.Drawing.Size(194, 17)
        Me.chkBuzzNothing.TabIndex = 128
        Me.chkBuzzNothing.Text = "ボタン押下時のピン音無し"
        Me.chkBuzzNothing.UseVisualStyleBackColor = True
        '
        'txtBelong
        '
        Me.txtBelong.Location = New System.Drawing.Point(567, 37)
        Me.txtBelong.MaxLength = 10
        Me.txtBelong.Name = "txtBelong"
        Me.txtBelong.Size = New System.Drawing.Size(77, 20)
        Me.txtBelong.TabIndex = 126
        Me.txtBelong.TabStop = False
        Me.txtBelong.Text = "所属"
        '
        'lblBelong
        '
        Me.lblBelong.AutoSize = True
        Me.lblBelong.Location = New System.Drawing.Point(644, 40)
        Me.lblBelong.Name = "lblBelong"
        Me.lblBelong.Size = New System.Drawing.Size(77, 13)
        Me.lblBelong.TabIndex = 127
        Me.lblBelong.Text = "を表示する"
        '
        'chkToolTip
        '
        Me.chkToolTip.AutoSize = True
        Me.chkToolTip.Checked = True
        Me.chkToolTip.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkToolTip.Location = New System.Drawing.Point(546, 452)
        Me.chkToolTip.Name = "chkToolTip"
        Me.chkToolTip.Size = New System.Drawing.Size(145, 17)
        Me.chkToolTip.TabIndex = 129
        Me.chkToolTip.Text = "ToolTipを表示する"
        Me.chkToolTip.UseVisualStyleBackColor = True
        '
        'optFocusH
        '
        Me.optFocusH.Appearance = System.Windows.Forms.Appearance.Button
        Me.optFocusH.AutoSize = True
        Me.optFocusH.Location = New System.Drawing.Point(591, 6)
        Me.optFocusH.Name = "optFocusH"
        Me.optFocusH.Size = New System.Drawing.Size(31, 23)
        Me.optFocusH.TabIndex = 123
        Me.optFocusH.Text = "横"
        Me.optFocusH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optFocusH.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(420, 6)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(72, 23)
        Me.btnClear.TabIndex = 121
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'optFocusV
        '
        Me.optFocusV.Appearance = System.Windows.Forms.Appearance.Button
        Me.optFocusV.AutoSize = True
        Me.optFocusV.Location = New System.Drawing.Point(628, 6)
        Me.optFocusV.Name = "optFocusV"
        Me.optFocusV.Size = New System.Drawing.Size(31, 23)
        Me.optFocusV.TabIndex = 124
        Me.optFocusV.Text = "縦"
        Me.optFocusV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optFocusV.UseVisualStyleBackColor = True
        '
        'chkNameDupliCheck
        '
        Me.chkNameDupliCheck.AutoSize = True
        Me.chkNameDupliCheck.Checked = True
        Me.chkNameDupliCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNameDupliCheck.Location = New System.Drawing.Point(177, 10)
        Me.chkNameDupliCheck.Name = "chkNameDupliCheck"
        Me.chkNameDupliCheck.Size = New System.Drawing.Size(194, 17)
        Me.chkNameDupliCheck.TabIndex = 120
        Me.chkNameDupliCheck.Text = "氏名の重複をチェックする"
        Me.chkNameDupliCheck.UseVisualStyleBackColor = True
        '
        'chkBelongShow
        '
        Me.chkBelongShow.AutoSize = True
        Me.chkBelongShow.Checked = True
        Me.chkBelongShow.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBelongShow.Location = New System.Drawing.Point(546, 40)
        Me.chkBelongShow.Name = "chkBelongShow"
        Me.chkBelongShow.Size = New System.Drawing.Size(15, 14)
        Me.chkBelongShow.TabIndex = 125
        Me.chkBelongShow.UseVisualStyleBackColor = True
        '
        'lblNotice
        '
        Me.lblNotice.AutoSize = True
        Me.lblNotice.Location = New System.Drawing.Point(581, 483)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(189, 13)
        Me.lblNotice.TabIndex = 130
        Me.lblNotice.Text = "内の設定は保存されません。"
        '
        'lblTabJyun
        '
        Me.lblTabJyun.AutoSize = True
        Me.lblTabJyun.Location = New System.Drawing.Point(543, 11)
        Me.lblTabJyun.Name = "lblTabJyun"
        Me.lblTabJyun.Size = New System.Drawing.Size(49, 13)
        Me.lblTabJyun.TabIndex = 122
        Me.lblTabJyun.Text = "タブ順"
        '
        'nudNinZuu
        '
        Me.nudNinZuu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.nudNinZuu.Location = New System.Drawing.Point(78, 8)
        Me.nudNinZuu.Name = "nudNinZuu"
        Me.nudNinZuu.Size = New System.Drawing.Size(42, 20)
        Me.nudNinZuu.TabIndex = 3
        Me.nudNinZuu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNinZuu
        '
        Me.lblNinZuu.AutoSize = True
        Me.lblNinZuu.Location = New System.Drawing.Point(9, 11)
        Me.lblNinZuu.Name = "lblNinZuu"
        Me.lblNinZuu.Size = New System.Drawing.Size(63, 13)
        Me.lblNinZuu.TabIndex = 2
        Me.lblNinZuu.Text = "参加人数"
        '
        'pnlSet
        '
        Me.pnlSet.BackColor = System.Drawing.Color.Transparent
        Me.pnlSet.Location = New System.Drawing.Point(0, 58)
        Me.pnlSet.Name = "pnlSet"
        Me.pnlSet.Size = New System.Drawing.Size(195, 58)
        Me.pnlSet.TabIndex = 4
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.lblColorSetting)
        Me.TabPage2.Controls.Add(Me.chkShadow)
        Me.TabPage2.Controls.Add(Me.lblFontList)
        Me.TabPage2.Controls.Add(Me.lblShadowColor)
        Me.TabPage2.Controls.Add(Me.lblForeColor)
        Me.TabPage2.Controls.Add(Me.lblBackColor)
        Me.TabPage2.Controls.Add(Me.lstFontList)
        Me.TabPage2.Controls.Add(Me.picColorSample)
        Me.TabPage2.Controls.Add(Me.cboColorSample)
        Me.TabPage2.Controls.Add(Me.picShadowColor)
        Me.TabPage2.Controls.Add(Me.picForeColor)
        Me.TabPage2.Controls.Add(Me.picBackColor)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(769, 503)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "画面設定"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lblColorSetting
        '
        Me.lblColorSetting.AutoSize = True
        Me.lblColorSetting.Location = New System.Drawing.Point(17, 15)
        Me.lblColorSetting.Name = "lblColorSetting"
        Me.lblColorSetting.Size = New System.Drawing.Size(49, 13)
        Me.lblColorSetting.TabIndex = 150
        Me.lblColorSetting.Text = "色設定"
        '
        'chkShadow
        '
        Me.chkShadow.AutoSize = True
        Me.chkShadow.Location = New System.Drawing.Point(20, 237)
        Me.chkShadow.Name = "chkShadow"
        Me.chkShadow.Size = New System.Drawing.Size(68, 17)
        Me.chkShadow.TabIndex = 157
        Me.chkShadow.Text = "影あり"
        Me.chkShadow.UseVisualStyleBackColor = True
        '
        'lblFontList
        '
        Me.lblFontList.AutoSize = True
        Me.lblFontList.Location = New System.Drawing.Point(17, 52)
        Me.lblFontList.Name = "lblFontList"
        Me.lblFontList.Size = New System.Drawing.Size(63, 13)
        Me.lblFontList.TabIndex = 155
        Me.lblFontList.Text = "フォント"
        '
        'lblShadowColor
        '
        Me.lblShadowColor.Location = New System.Drawing.Point(236, 15)
        Me.lblShadowColor.Name = "lblShadowColor"
        Me.lblShadowColor.Size = New System.Drawing.Size(59, 13)
        Me.lblShadowColor.TabIndex = 154
        Me.lblShadowColor.Text = "影色"
        '
        'lblForeColor
        '
        Me.lblForeColor.Location = New System.Drawing.Point(176, 15)
        Me.lblForeColor.Name = "lblForeColor"
        Me.lblForeColor.Size = New System.Drawing.Size(54, 13)
        Me.lblForeColor.TabIndex = 153
        Me.lblForeColor.Text = "文字色"
        '
        'lblBackColor
        '
        Me.lblBackColor.Location = New System.Drawing.Point(110, 15)
        Me.lblBackColor.Name = "lblBackColor"
        Me.lblBackColor.Size = New System.Drawing.Size(57, 13)
        Me.lblBackColor.TabIndex = 152
        Me.lblBackColor.Text = "背景色"
        '
        'lstFontList
        '
        Me.lstFontList.FormattingEnabled = True
        Me.lstFontList.Location = New System.Drawing.Point(20, 68)
        Me.lstFontList.Name = "lstFontList"
        Me.lstFontList.ScrollAlwaysVisible = True
        Me.lstFontList.Size = New System.Drawing.Size(275, 108)
        Me.lstFontList.Sorted = True
        Me.lstFontList.TabIndex = 156
        '
        'picColorSample
        '
        Me.picColorSample.BackColor = System.Drawing.Color.Gray
        Me.picColorSample.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picColorSample.Location = New System.Drawing.Point(20, 183)
        Me.picColorSample.Name = "picColorSample"
        Me.picColorSample.Size = New System.Drawing.Size(275, 50)
        Me.picColorSample.TabIndex = 22
        Me.picColorSample.TabStop = False
        '
        'cboColorSample
        '
        Me.cboColorSample.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColorSample.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboColorSample.Location = New System.Drawing.Point(20, 30)
        Me.cboColorSample.Name = "cboColorSample"
        Me.cboColorSample.Size = New System.Drawing.Size(82, 21)
        Me.cboColorSample.TabIndex = 151
        '
        'picShadowColor
        '
        Me.picShadowColor.BackColor = System.Drawing.Color.DimGray
        Me.picShadowColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picShadowColor.Location = New System.Drawing.Point(237, 30)
        Me.picShadowColor.Name = "picShadowColor"
        Me.picShadowColor.Size = New System.Drawing.Size(58, 20)
        Me.picShadowColor.TabIndex = 21
        Me.picShadowColor.TabStop = False
        '
        'picForeColor
        '
        Me.picForeColor.BackColor = System.Drawing.Color.White
        Me.picForeColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picForeColor.Location = New System.Drawing.Point(176, 30)
        Me.picForeColor.Name = "picForeColor"
        Me.picForeColor.Size = New System.Drawing.Size(54, 20)
        Me.picForeColor.TabIndex = 20
        Me.picForeColor.TabStop = False
        '
        'picBackColor
        '
        Me.picBackColor.BackColor = System.Drawing.Color.Black
        Me.picBackColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picBackColor.Location = New System.Drawing.Point(110, 30)
        Me.picBackColor.Name = "picBackColor"
        Me.picBackColor.Size = New System.Drawing.Size(58, 20)
        Me.picBackColor.TabIndex = 19
        Me.picBackColor.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 100
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'frmSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 568)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmSetting"
        Me.Text = "設定画面"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.nudNinZuu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.picColorSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picShadowColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picForeColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBackColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents MenuFile As ToolStripMenuItem
    Friend WithEvents MenuMember As ToolStripMenuItem
    Friend WithEvents MenuHelp As ToolStripMenuItem
    Friend WithEvents MenuItemHelp As ToolStripMenuItem
    Friend WithEvents MenuItemVersion As ToolStripMenuItem
    Friend WithEvents MenuItemButton As ToolStripMenuItem
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents nudNinZuu As NumericUpDown
    Friend WithEvents lblNinZuu As Label
    Friend WithEvents pnlSet As Panel
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lblFontList As Label
    Friend WithEvents lblShadowColor As Label
    Friend WithEvents lblForeColor As Label
    Friend WithEvents lblBackColor As Label
    Friend WithEvents lstFontList As ListBox
    Friend WithEvents picColorSample As PictureBox
    Friend WithEvents cboColorSample As ComboBox
    Friend WithEvents picShadowColor As PictureBox
    Friend WithEvents picForeColor As PictureBox
    Friend WithEvents picBackColor As PictureBox
    Friend WithEvents chkShadow As CheckBox
    Friend WithEvents MenuItemSave As ToolStripMenuItem
    Friend WithEvents MenuItemLine1 As ToolStripSeparator
    Friend WithEvents MenuItemEnd As ToolStripMenuItem
    Friend WithEvents optFocusV As RadioButton
    Friend WithEvents optFocusH As RadioButton
    Friend WithEvents lblTabJyun As Label
    Friend WithEvents lblNotice As Label
    Friend WithEvents lblColorSetting As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkBelongShow As CheckBox
    Friend WithEvents chkNameDupliCheck As CheckBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents MenuItemMember As ToolStripMenuItem
    Friend WithEvents chkToolTip As CheckBox
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents txtBelong As TextBox
    Friend WithEvents lblBelong As Label
    Friend WithEvents chkBuzzNothing As CheckBox
End Class
