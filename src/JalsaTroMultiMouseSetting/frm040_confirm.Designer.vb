<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm040_confirm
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

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Button1 = New System.Windows.Forms.Button
		Me.Button2 = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.lblMouseName = New System.Windows.Forms.Label
		Me.lblMouseNameID = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.lblBtn = New System.Windows.Forms.Label
		Me.lblY = New System.Windows.Forms.Label
		Me.lblX = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'Button1
		'
		Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Button1.Location = New System.Drawing.Point(307, 240)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(75, 23)
		Me.Button1.TabIndex = 0
		Me.Button1.Text = "完了"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'Button2
		'
		Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Button2.Location = New System.Drawing.Point(226, 240)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(75, 23)
		Me.Button2.TabIndex = 1
		Me.Button2.Text = "戻る"
		Me.Button2.UseVisualStyleBackColor = True
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(243, 36)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "動作のテストを行います。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "各マウスを移動させると、その情報が表示されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "問題がなければ「完了」ボタンをクリックしてください。"
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(30, 75)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(44, 12)
		Me.Label6.TabIndex = 22
		Me.Label6.Text = "マウス名"
		'
		'lblMouseName
		'
		Me.lblMouseName.AutoSize = True
		Me.lblMouseName.Location = New System.Drawing.Point(99, 75)
		Me.lblMouseName.Name = "lblMouseName"
		Me.lblMouseName.Size = New System.Drawing.Size(17, 12)
		Me.lblMouseName.TabIndex = 20
		Me.lblMouseName.Text = "   "
		'
		'lblMouseNameID
		'
		Me.lblMouseNameID.AutoSize = True
		Me.lblMouseNameID.Location = New System.Drawing.Point(99, 144)
		Me.lblMouseNameID.Name = "lblMouseNameID"
		Me.lblMouseNameID.Size = New System.Drawing.Size(17, 12)
		Me.lblMouseNameID.TabIndex = 21
		Me.lblMouseNameID.Text = "   "
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(30, 144)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(53, 12)
		Me.Label5.TabIndex = 19
		Me.Label5.Text = "内部名称"
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(30, 128)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(32, 12)
		Me.Label4.TabIndex = 18
		Me.Label4.Text = "ボタン"
		'
		'lblBtn
		'
		Me.lblBtn.AutoSize = True
		Me.lblBtn.Location = New System.Drawing.Point(99, 128)
		Me.lblBtn.Name = "lblBtn"
		Me.lblBtn.Size = New System.Drawing.Size(17, 12)
		Me.lblBtn.TabIndex = 17
		Me.lblBtn.Text = "   "
		'
		'lblY
		'
		Me.lblY.AutoSize = True
		Me.lblY.Location = New System.Drawing.Point(99, 111)
		Me.lblY.Name = "lblY"
		Me.lblY.Size = New System.Drawing.Size(17, 12)
		Me.lblY.TabIndex = 15
		Me.lblY.Text = "   "
		'
		'lblX
		'
		Me.lblX.AutoSize = True
		Me.lblX.Location = New System.Drawing.Point(99, 93)
		Me.lblX.Name = "lblX"
		Me.lblX.Size = New System.Drawing.Size(17, 12)
		Me.lblX.TabIndex = 16
		Me.lblX.Text = "   "
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(30, 111)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(48, 12)
		Me.Label3.TabIndex = 13
		Me.Label3.Text = "移動量Y"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(30, 93)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(48, 12)
		Me.Label2.TabIndex = 14
		Me.Label2.Text = "移動量X"
		'
		'frm040_confirm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(394, 275)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.lblMouseName)
		Me.Controls.Add(Me.lblMouseNameID)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.lblBtn)
		Me.Controls.Add(Me.lblY)
		Me.Controls.Add(Me.lblX)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.Button1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frm040_confirm"
		Me.Text = "確認"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents lblMouseName As System.Windows.Forms.Label
	Friend WithEvents lblMouseNameID As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents lblBtn As System.Windows.Forms.Label
	Friend WithEvents lblY As System.Windows.Forms.Label
	Friend WithEvents lblX As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
