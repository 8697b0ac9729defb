<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigEditForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigEditForm))
        Me.cboTempDriver = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDrvConfEdit = New System.Windows.Forms.Button()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtInterval = New JalsaTro.BaseUtil.TextBoxEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnDrvTest = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTwitterMsg = New System.Windows.Forms.TextBox()
        Me.btnTwitterConfig = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtOsiraseTimerMinute = New JalsaTro.BaseUtil.TextBoxEx()
        Me.cboThreshold = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnAbout = New System.Windows.Forms.Button()
        Me.chkTwitterDisable = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboTempDriver
        '
        Me.cboTempDriver.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTempDriver.FormattingEnabled = True
        Me.cboTempDriver.Location = New System.Drawing.Point(106, 52)
        Me.cboTempDriver.Name = "cboTempDriver"
        Me.cboTempDriver.Size = New System.Drawing.Size(252, 20)
        Me.cboTempDriver.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "使用するセンサー"
        '
        'btnDrvConfEdit
        '
        Me.btnDrvConfEdit.Location = New System.Drawing.Point(106, 123)
        Me.btnDrvConfEdit.Name = "btnDrvConfEdit"
        Me.btnDrvConfEdit.Size = New System.Drawing.Size(252, 23)
        Me.btnDrvConfEdit.TabIndex = 2
        Me.btnDrvConfEdit.Text = "温度センサーの設定"
        Me.btnDrvConfEdit.UseVisualStyleBackColor = True
        '
        'lblDescription
        '
        Me.lblDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescription.Location = New System.Drawing.Point(106, 75)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(252, 45)
        Me.lblDescription.TabIndex = 3
        Me.lblDescription.Text = "XXXXXXXXXX"
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(106, 23)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.PrintZero = True
        Me.txtInterval.Size = New System.Drawing.Size(62, 19)
        Me.txtInterval.TabIndex = 4
        Me.txtInterval.Text = "0"
        Me.txtInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInterval.TextFormat = Nothing
        Me.txtInterval.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.INTEGER
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "監視間隔"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(174, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "秒"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(400, 315)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(94, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnDrvTest
        '
        Me.btnDrvTest.Location = New System.Drawing.Point(106, 152)
        Me.btnDrvTest.Name = "btnDrvTest"
        Me.btnDrvTest.Size = New System.Drawing.Size(252, 23)
        Me.btnDrvTest.TabIndex = 6
        Me.btnDrvTest.Text = "温度センサーの試験"
        Me.btnDrvTest.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Twitter投稿内容"
        '
        'txtTwitterMsg
        '
        Me.txtTwitterMsg.Location = New System.Drawing.Point(106, 44)
        Me.txtTwitterMsg.Name = "txtTwitterMsg"
        Me.txtTwitterMsg.Size = New System.Drawing.Size(270, 19)
        Me.txtTwitterMsg.TabIndex = 8
        '
        'btnTwitterConfig
        '
        Me.btnTwitterConfig.Location = New System.Drawing.Point(385, 42)
        Me.btnTwitterConfig.Name = "btnTwitterConfig"
        Me.btnTwitterConfig.Size = New System.Drawing.Size(94, 23)
        Me.btnTwitterConfig.TabIndex = 9
        Me.btnTwitterConfig.Text = "Twitter設定"
        Me.btnTwitterConfig.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboTempDriver)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnDrvTest)
        Me.GroupBox1.Controls.Add(Me.btnDrvConfEdit)
        Me.GroupBox1.Controls.Add(Me.lblDescription)
        Me.GroupBox1.Controls.Add(Me.txtInterval)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(376, 193)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "監視設定"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkTwitterDisable)
        Me.GroupBox2.Controls.Add(Me.txtOsiraseTimerMinute)
        Me.GroupBox2.Controls.Add(Me.cboThreshold)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtTwitterMsg)
        Me.GroupBox2.Controls.Add(Me.btnTwitterConfig)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 211)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(488, 98)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "お知らせ設定"
        '
        'txtOsiraseTimerMinute
        '
        Me.txtOsiraseTimerMinute.Location = New System.Drawing.Point(106, 69)
        Me.txtOsiraseTimerMinute.Name = "txtOsiraseTimerMinute"
        Me.txtOsiraseTimerMinute.PrintZero = True
        Me.txtOsiraseTimerMinute.Size = New System.Drawing.Size(62, 19)
        Me.txtOsiraseTimerMinute.TabIndex = 11
        Me.txtOsiraseTimerMinute.Text = "0"
        Me.txtOsiraseTimerMinute.TextFormat = Nothing
        Me.txtOsiraseTimerMinute.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.INTEGER
        '
        'cboThreshold
        '
        Me.cboThreshold.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboThreshold.FormattingEnabled = True
        Me.cboThreshold.Location = New System.Drawing.Point(106, 18)
        Me.cboThreshold.Name = "cboThreshold"
        Me.cboThreshold.Size = New System.Drawing.Size(373, 20)
        Me.cboThreshold.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "お知らせしきい値"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(174, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "分"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 12)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "最短おしらせ間隔"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(400, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(103, 73)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'btnAbout
        '
        Me.btnAbout.Location = New System.Drawing.Point(400, 91)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(103, 41)
        Me.btnAbout.TabIndex = 13
        Me.btnAbout.Text = "リーフパソわんこ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "について"
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'chkTwitterDisable
        '
        Me.chkTwitterDisable.AutoSize = True
        Me.chkTwitterDisable.Location = New System.Drawing.Point(397, 76)
        Me.chkTwitterDisable.Name = "chkTwitterDisable"
        Me.chkTwitterDisable.Size = New System.Drawing.Size(77, 16)
        Me.chkTwitterDisable.TabIndex = 12
        Me.chkTwitterDisable.Text = "使用しない"
        Me.chkTwitterDisable.UseVisualStyleBackColor = True
        '
        'ConfigEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(515, 350)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ConfigEditForm"
        Me.Text = "リーフパソわんこ設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboTempDriver As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDrvConfEdit As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtInterval As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnDrvTest As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTwitterMsg As System.Windows.Forms.TextBox
    Friend WithEvents btnTwitterConfig As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents cboThreshold As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtOsiraseTimerMinute As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkTwitterDisable As System.Windows.Forms.CheckBox
End Class
