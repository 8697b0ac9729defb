<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDeviceSetting
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.lblActive = New System.Windows.Forms.Label()
        Me.chkUse = New System.Windows.Forms.CheckBox()
        Me.txtDeviceName = New System.Windows.Forms.TextBox()
        Me.btnNameChange = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblActive
        '
        Me.lblActive.AutoSize = True
        Me.lblActive.ForeColor = System.Drawing.Color.Lime
        Me.lblActive.Location = New System.Drawing.Point(3, 4)
        Me.lblActive.Name = "lblActive"
        Me.lblActive.Size = New System.Drawing.Size(17, 12)
        Me.lblActive.TabIndex = 2
        Me.lblActive.Text = "●"
        Me.lblActive.Visible = False
        '
        'chkUse
        '
        Me.chkUse.AutoSize = True
        Me.chkUse.Location = New System.Drawing.Point(225, 2)
        Me.chkUse.Name = "chkUse"
        Me.chkUse.Size = New System.Drawing.Size(113, 16)
        Me.chkUse.TabIndex = 3
        Me.chkUse.Text = "センサーとして使用"
        Me.chkUse.UseVisualStyleBackColor = True
        '
        'txtDeviceName
        '
        Me.txtDeviceName.Location = New System.Drawing.Point(103, 0)
        Me.txtDeviceName.Name = "txtDeviceName"
        Me.txtDeviceName.ReadOnly = True
        Me.txtDeviceName.Size = New System.Drawing.Size(116, 19)
        Me.txtDeviceName.TabIndex = 4
        '
        'btnNameChange
        '
        Me.btnNameChange.Location = New System.Drawing.Point(26, 1)
        Me.btnNameChange.Name = "btnNameChange"
        Me.btnNameChange.Size = New System.Drawing.Size(71, 19)
        Me.btnNameChange.TabIndex = 6
        Me.btnNameChange.Text = "名前変更"
        Me.btnNameChange.UseVisualStyleBackColor = True
        '
        'ctlDeviceSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnNameChange)
        Me.Controls.Add(Me.txtDeviceName)
        Me.Controls.Add(Me.chkUse)
        Me.Controls.Add(Me.lblActive)
        Me.Name = "ctlDeviceSetting"
        Me.Size = New System.Drawing.Size(343, 22)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblActive As System.Windows.Forms.Label
    Friend WithEvents chkUse As System.Windows.Forms.CheckBox
    Friend WithEvents txtDeviceName As System.Windows.Forms.TextBox
    Friend WithEvents btnNameChange As System.Windows.Forms.Button

End Class
