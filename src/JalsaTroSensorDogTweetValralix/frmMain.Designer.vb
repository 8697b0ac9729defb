<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
    Me.lblMessage = New System.Windows.Forms.Label()
    Me.btnClose = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'lblMessage
    '
    Me.lblMessage.AutoSize = True
    Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblMessage.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblMessage.Location = New System.Drawing.Point(27, 4)
    Me.lblMessage.Name = "lblMessage"
    Me.lblMessage.Size = New System.Drawing.Size(66, 21)
    Me.lblMessage.TabIndex = 0
    Me.lblMessage.Text = "XXXXX"
    '
    'btnClose
    '
    Me.btnClose.BackColor = System.Drawing.Color.Red
    Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btnClose.Location = New System.Drawing.Point(7, 7)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(15, 15)
    Me.btnClose.TabIndex = 1
    Me.btnClose.UseVisualStyleBackColor = False
    '
    'frmMain
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Info
    Me.ClientSize = New System.Drawing.Size(493, 26)
    Me.Controls.Add(Me.btnClose)
    Me.Controls.Add(Me.lblMessage)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Name = "frmMain"
    Me.Text = "パソわんこ TweetValralix"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblMessage As System.Windows.Forms.Label
  Friend WithEvents btnClose As System.Windows.Forms.Button

End Class
