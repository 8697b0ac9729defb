<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeeeTopConfigForm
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBeeeUrl = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSensorNum = New JalsaTro.BaseUtil.TextBoxEx()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(205, 76)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "BeeeのURL"
        '
        'txtBeeeUrl
        '
        Me.txtBeeeUrl.Location = New System.Drawing.Point(86, 12)
        Me.txtBeeeUrl.Name = "txtBeeeUrl"
        Me.txtBeeeUrl.Size = New System.Drawing.Size(194, 19)
        Me.txtBeeeUrl.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "センサー番号"
        '
        'txtSensorNum
        '
        Me.txtSensorNum.Location = New System.Drawing.Point(86, 37)
        Me.txtSensorNum.Name = "txtSensorNum"
        Me.txtSensorNum.PrintZero = True
        Me.txtSensorNum.Size = New System.Drawing.Size(58, 19)
        Me.txtSensorNum.TabIndex = 4
        Me.txtSensorNum.Text = "0"
        Me.txtSensorNum.TextFormat = Nothing
        Me.txtSensorNum.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.[Integer]
        '
        'BeeeTopConfigForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 112)
        Me.Controls.Add(Me.txtSensorNum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtBeeeUrl)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "BeeeTopConfigForm"
        Me.Text = "設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBeeeUrl As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSensorNum As BaseUtil.TextBoxEx
End Class
