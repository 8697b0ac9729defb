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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.picValralix = New System.Windows.Forms.PictureBox()
        Me.timValralixRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.timTempRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblHum = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbllblDiscomfortMsg = New System.Windows.Forms.Label()
        Me.lblDiscomfortindex = New System.Windows.Forms.Label()
        Me.lblHeatMessage = New System.Windows.Forms.Label()
        Me.btnInput = New System.Windows.Forms.Button()
        CType(Me.picValralix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picValralix
        '
        Me.picValralix.Location = New System.Drawing.Point(12, 2)
        Me.picValralix.Name = "picValralix"
        Me.picValralix.Size = New System.Drawing.Size(300, 300)
        Me.picValralix.TabIndex = 0
        Me.picValralix.TabStop = False
        '
        'timValralixRefresh
        '
        '
        'timTempRefresh
        '
        Me.timTempRefresh.Interval = 1000
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Location = New System.Drawing.Point(38, 10)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(23, 12)
        Me.lblTemp.TabIndex = 1
        Me.lblTemp.Text = "000"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "温度"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "湿度"
        '
        'lblHum
        '
        Me.lblHum.AutoSize = True
        Me.lblHum.Location = New System.Drawing.Point(38, 30)
        Me.lblHum.Name = "lblHum"
        Me.lblHum.Size = New System.Drawing.Size(23, 12)
        Me.lblHum.TabIndex = 1
        Me.lblHum.Text = "000"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lbllblDiscomfortMsg)
        Me.Panel1.Controls.Add(Me.lblDiscomfortindex)
        Me.Panel1.Controls.Add(Me.lblTemp)
        Me.Panel1.Controls.Add(Me.lblHum)
        Me.Panel1.Location = New System.Drawing.Point(12, 308)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(300, 57)
        Me.Panel1.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(81, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "不快指数"
        '
        'lbllblDiscomfortMsg
        '
        Me.lbllblDiscomfortMsg.AutoSize = True
        Me.lbllblDiscomfortMsg.Location = New System.Drawing.Point(169, 10)
        Me.lbllblDiscomfortMsg.Name = "lbllblDiscomfortMsg"
        Me.lbllblDiscomfortMsg.Size = New System.Drawing.Size(23, 12)
        Me.lbllblDiscomfortMsg.TabIndex = 1
        Me.lbllblDiscomfortMsg.Text = "000"
        '
        'lblDiscomfortindex
        '
        Me.lblDiscomfortindex.AutoSize = True
        Me.lblDiscomfortindex.Location = New System.Drawing.Point(140, 10)
        Me.lblDiscomfortindex.Name = "lblDiscomfortindex"
        Me.lblDiscomfortindex.Size = New System.Drawing.Size(23, 12)
        Me.lblDiscomfortindex.TabIndex = 1
        Me.lblDiscomfortindex.Text = "000"
        '
        'lblHeatMessage
        '
        Me.lblHeatMessage.AutoSize = True
        Me.lblHeatMessage.Location = New System.Drawing.Point(12, 368)
        Me.lblHeatMessage.Name = "lblHeatMessage"
        Me.lblHeatMessage.Size = New System.Drawing.Size(65, 12)
        Me.lblHeatMessage.TabIndex = 3
        Me.lblHeatMessage.Text = "xxxxxxxxxx"
        Me.lblHeatMessage.Visible = False
        '
        'btnInput
        '
        Me.btnInput.Location = New System.Drawing.Point(240, 279)
        Me.btnInput.Name = "btnInput"
        Me.btnInput.Size = New System.Drawing.Size(72, 23)
        Me.btnInput.TabIndex = 3
        Me.btnInput.Text = "数値入力"
        Me.btnInput.UseVisualStyleBackColor = True
        Me.btnInput.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 376)
        Me.Controls.Add(Me.btnInput)
        Me.Controls.Add(Me.lblHeatMessage)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.picValralix)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "リーフパソわんこ"
        CType(Me.picValralix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picValralix As System.Windows.Forms.PictureBox
    Friend WithEvents timTempRefresh As System.Windows.Forms.Timer
    Friend WithEvents timValralixRefresh As System.Windows.Forms.Timer
    Friend WithEvents lblTemp As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblHum As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDiscomfortindex As System.Windows.Forms.Label
    Friend WithEvents lbllblDiscomfortMsg As System.Windows.Forms.Label
    Friend WithEvents lblHeatMessage As System.Windows.Forms.Label
    Friend WithEvents btnInput As System.Windows.Forms.Button

End Class
