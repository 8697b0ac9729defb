Namespace SensorDog.RaldeZo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnPasowanko = New System.Windows.Forms.Button
        Me.btnSetting = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnTwitter = New System.Windows.Forms.Button
        Me.btnJalsatro = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnTwitter2 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnVerCheck = New System.Windows.Forms.Button
        Me.btnLeafConf = New System.Windows.Forms.Button
        Me.btnLeaf = New System.Windows.Forms.Button
        Me.btnMouseConf = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnMouse = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnPasowanko
        '
        Me.btnPasowanko.BackColor = System.Drawing.Color.White
        Me.btnPasowanko.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPasowanko.Image = CType(resources.GetObject("btnPasowanko.Image"), System.Drawing.Image)
        Me.btnPasowanko.Location = New System.Drawing.Point(63, 12)
        Me.btnPasowanko.Name = "btnPasowanko"
        Me.btnPasowanko.Size = New System.Drawing.Size(45, 45)
        Me.btnPasowanko.TabIndex = 1
        Me.btnPasowanko.UseVisualStyleBackColor = False
        '
        'btnSetting
        '
        Me.btnSetting.BackColor = System.Drawing.Color.White
        Me.btnSetting.Image = CType(resources.GetObject("btnSetting.Image"), System.Drawing.Image)
        Me.btnSetting.Location = New System.Drawing.Point(12, 12)
        Me.btnSetting.Name = "btnSetting"
        Me.btnSetting.Size = New System.Drawing.Size(45, 45)
        Me.btnSetting.TabIndex = 0
        Me.btnSetting.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(125, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "パソわんこ　(設定/起動)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(125, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(147, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "リーフパソわんこ　(設定/起動)"
        '
        'btnTwitter
        '
        Me.btnTwitter.BackColor = System.Drawing.Color.White
        Me.btnTwitter.Image = CType(resources.GetObject("btnTwitter.Image"), System.Drawing.Image)
        Me.btnTwitter.Location = New System.Drawing.Point(12, 165)
        Me.btnTwitter.Name = "btnTwitter"
        Me.btnTwitter.Size = New System.Drawing.Size(45, 45)
        Me.btnTwitter.TabIndex = 9
        Me.btnTwitter.UseVisualStyleBackColor = False
        '
        'btnJalsatro
        '
        Me.btnJalsatro.BackColor = System.Drawing.Color.White
        Me.btnJalsatro.Image = CType(resources.GetObject("btnJalsatro.Image"), System.Drawing.Image)
        Me.btnJalsatro.Location = New System.Drawing.Point(63, 216)
        Me.btnJalsatro.Name = "btnJalsatro"
        Me.btnJalsatro.Size = New System.Drawing.Size(45, 45)
        Me.btnJalsatro.TabIndex = 13
        Me.btnJalsatro.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(125, 232)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(158, 12)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "最新版の確認/インフォメーション"
        '
        'btnTwitter2
        '
        Me.btnTwitter2.BackColor = System.Drawing.Color.White
        Me.btnTwitter2.Image = CType(resources.GetObject("btnTwitter2.Image"), System.Drawing.Image)
        Me.btnTwitter2.Location = New System.Drawing.Point(63, 165)
        Me.btnTwitter2.Name = "btnTwitter2"
        Me.btnTwitter2.Size = New System.Drawing.Size(45, 45)
        Me.btnTwitter2.TabIndex = 10
        Me.btnTwitter2.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(125, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(149, 12)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "ついーとわんこ/ついーとわんこ２"
        '
        'btnVerCheck
        '
        Me.btnVerCheck.BackColor = System.Drawing.Color.White
        Me.btnVerCheck.Image = CType(resources.GetObject("btnVerCheck.Image"), System.Drawing.Image)
        Me.btnVerCheck.Location = New System.Drawing.Point(12, 216)
        Me.btnVerCheck.Name = "btnVerCheck"
        Me.btnVerCheck.Size = New System.Drawing.Size(45, 45)
        Me.btnVerCheck.TabIndex = 12
        Me.btnVerCheck.UseVisualStyleBackColor = False
        '
        'btnLeafConf
        '
        Me.btnLeafConf.BackColor = System.Drawing.Color.White
        Me.btnLeafConf.Image = CType(resources.GetObject("btnLeafConf.Image"), System.Drawing.Image)
        Me.btnLeafConf.Location = New System.Drawing.Point(12, 63)
        Me.btnLeafConf.Name = "btnLeafConf"
        Me.btnLeafConf.Size = New System.Drawing.Size(45, 45)
        Me.btnLeafConf.TabIndex = 3
        Me.btnLeafConf.UseVisualStyleBackColor = False
        '
        'btnLeaf
        '
        Me.btnLeaf.BackColor = System.Drawing.Color.White
        Me.btnLeaf.Image = CType(resources.GetObject("btnLeaf.Image"), System.Drawing.Image)
        Me.btnLeaf.Location = New System.Drawing.Point(63, 63)
        Me.btnLeaf.Name = "btnLeaf"
        Me.btnLeaf.Size = New System.Drawing.Size(45, 45)
        Me.btnLeaf.TabIndex = 4
        Me.btnLeaf.UseVisualStyleBackColor = False
        '
        'btnMouseConf
        '
        Me.btnMouseConf.BackColor = System.Drawing.Color.White
        Me.btnMouseConf.Image = CType(resources.GetObject("btnMouseConf.Image"), System.Drawing.Image)
        Me.btnMouseConf.Location = New System.Drawing.Point(12, 114)
        Me.btnMouseConf.Name = "btnMouseConf"
        Me.btnMouseConf.Size = New System.Drawing.Size(45, 45)
        Me.btnMouseConf.TabIndex = 6
        Me.btnMouseConf.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(125, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "マウスぱそわんこ（設定/起動）"
        '
        'btnMouse
        '
        Me.btnMouse.BackColor = System.Drawing.Color.White
        Me.btnMouse.Image = CType(resources.GetObject("btnMouse.Image"), System.Drawing.Image)
        Me.btnMouse.Location = New System.Drawing.Point(63, 114)
        Me.btnMouse.Name = "btnMouse"
        Me.btnMouse.Size = New System.Drawing.Size(45, 45)
        Me.btnMouse.TabIndex = 7
        Me.btnMouse.UseVisualStyleBackColor = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 287)
        Me.Controls.Add(Me.btnLeaf)
        Me.Controls.Add(Me.btnLeafConf)
        Me.Controls.Add(Me.btnVerCheck)
        Me.Controls.Add(Me.btnMouse)
        Me.Controls.Add(Me.btnTwitter2)
        Me.Controls.Add(Me.btnJalsatro)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnMouseConf)
        Me.Controls.Add(Me.btnTwitter)
        Me.Controls.Add(Me.btnSetting)
        Me.Controls.Add(Me.btnPasowanko)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Text = "パソわんこ　起動メニュー"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPasowanko As System.Windows.Forms.Button
    Friend WithEvents btnSetting As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnTwitter As System.Windows.Forms.Button
    Friend WithEvents btnJalsatro As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnTwitter2 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnVerCheck As System.Windows.Forms.Button
    Friend WithEvents btnLeafConf As System.Windows.Forms.Button
    Friend WithEvents btnLeaf As System.Windows.Forms.Button
    Friend WithEvents btnMouseConf As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnMouse As System.Windows.Forms.Button

End Class
End Namespace
