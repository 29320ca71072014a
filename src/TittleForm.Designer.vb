<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TittleForm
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TittleForm))
        Me.ExitRolloverPic = New System.Windows.Forms.PictureBox
        Me.ExitBtnPic = New System.Windows.Forms.PictureBox
        Me.StartRolloverPic = New System.Windows.Forms.PictureBox
        Me.StartBtnPic = New System.Windows.Forms.PictureBox
        Me.MainPic = New System.Windows.Forms.PictureBox
        Me.FormCloseTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PlayStartTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ExtraRolloverPic = New System.Windows.Forms.PictureBox
        Me.ExtraBtnPic = New System.Windows.Forms.PictureBox
        Me.PRPic = New System.Windows.Forms.PictureBox
        Me.FadeOutTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ResourceCheckTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FreeLicenseLinkLabel = New System.Windows.Forms.LinkLabel
        CType(Me.ExitRolloverPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExitBtnPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartRolloverPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartBtnPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExtraRolloverPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExtraBtnPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExitRolloverPic
        '
        Me.ExitRolloverPic.BackColor = System.Drawing.Color.Transparent
        Me.ExitRolloverPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExitRolloverPic.Location = New System.Drawing.Point(349, 340)
        Me.ExitRolloverPic.Name = "ExitRolloverPic"
        Me.ExitRolloverPic.Size = New System.Drawing.Size(100, 35)
        Me.ExitRolloverPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ExitRolloverPic.TabIndex = 8
        Me.ExitRolloverPic.TabStop = False
        Me.ExitRolloverPic.Tag = "1"
        Me.ExitRolloverPic.Visible = False
        '
        'ExitBtnPic
        '
        Me.ExitBtnPic.BackColor = System.Drawing.Color.Transparent
        Me.ExitBtnPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitBtnPic.Location = New System.Drawing.Point(349, 340)
        Me.ExitBtnPic.Name = "ExitBtnPic"
        Me.ExitBtnPic.Size = New System.Drawing.Size(100, 35)
        Me.ExitBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ExitBtnPic.TabIndex = 7
        Me.ExitBtnPic.TabStop = False
        Me.ExitBtnPic.Tag = ""
        Me.ExitBtnPic.Visible = False
        '
        'StartRolloverPic
        '
        Me.StartRolloverPic.BackColor = System.Drawing.Color.Transparent
        Me.StartRolloverPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.StartRolloverPic.Location = New System.Drawing.Point(349, 280)
        Me.StartRolloverPic.Name = "StartRolloverPic"
        Me.StartRolloverPic.Size = New System.Drawing.Size(100, 35)
        Me.StartRolloverPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.StartRolloverPic.TabIndex = 6
        Me.StartRolloverPic.TabStop = False
        Me.StartRolloverPic.Tag = "0"
        Me.StartRolloverPic.Visible = False
        '
        'StartBtnPic
        '
        Me.StartBtnPic.BackColor = System.Drawing.Color.Transparent
        Me.StartBtnPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartBtnPic.Location = New System.Drawing.Point(349, 280)
        Me.StartBtnPic.Name = "StartBtnPic"
        Me.StartBtnPic.Size = New System.Drawing.Size(100, 35)
        Me.StartBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.StartBtnPic.TabIndex = 5
        Me.StartBtnPic.TabStop = False
        Me.StartBtnPic.Tag = ""
        Me.StartBtnPic.Visible = False
        '
        'MainPic
        '
        Me.MainPic.BackColor = System.Drawing.Color.Transparent
        Me.MainPic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPic.Location = New System.Drawing.Point(0, 0)
        Me.MainPic.Name = "MainPic"
        Me.MainPic.Size = New System.Drawing.Size(480, 480)
        Me.MainPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MainPic.TabIndex = 9
        Me.MainPic.TabStop = False
        '
        'FormCloseTimer
        '
        Me.FormCloseTimer.Interval = 1000
        '
        'PlayStartTimer
        '
        Me.PlayStartTimer.Interval = 1000
        '
        'ExtraRolloverPic
        '
        Me.ExtraRolloverPic.BackColor = System.Drawing.Color.Transparent
        Me.ExtraRolloverPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExtraRolloverPic.Location = New System.Drawing.Point(349, 400)
        Me.ExtraRolloverPic.Name = "ExtraRolloverPic"
        Me.ExtraRolloverPic.Size = New System.Drawing.Size(100, 35)
        Me.ExtraRolloverPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ExtraRolloverPic.TabIndex = 11
        Me.ExtraRolloverPic.TabStop = False
        Me.ExtraRolloverPic.Tag = "1"
        Me.ExtraRolloverPic.Visible = False
        '
        'ExtraBtnPic
        '
        Me.ExtraBtnPic.BackColor = System.Drawing.Color.Transparent
        Me.ExtraBtnPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExtraBtnPic.Location = New System.Drawing.Point(349, 400)
        Me.ExtraBtnPic.Name = "ExtraBtnPic"
        Me.ExtraBtnPic.Size = New System.Drawing.Size(100, 35)
        Me.ExtraBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ExtraBtnPic.TabIndex = 10
        Me.ExtraBtnPic.TabStop = False
        Me.ExtraBtnPic.Tag = ""
        Me.ExtraBtnPic.Visible = False
        '
        'PRPic
        '
        Me.PRPic.BackColor = System.Drawing.Color.Transparent
        Me.PRPic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PRPic.Location = New System.Drawing.Point(0, 0)
        Me.PRPic.Name = "PRPic"
        Me.PRPic.Size = New System.Drawing.Size(480, 480)
        Me.PRPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PRPic.TabIndex = 12
        Me.PRPic.TabStop = False
        Me.PRPic.Visible = False
        '
        'FadeOutTimer
        '
        Me.FadeOutTimer.Interval = 3000
        '
        'FreeLicenseLinkLabel
        '
        Me.FreeLicenseLinkLabel.AutoSize = True
        Me.FreeLicenseLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.FreeLicenseLinkLabel.LinkVisited = True
        Me.FreeLicenseLinkLabel.Location = New System.Drawing.Point(293, 459)
        Me.FreeLicenseLinkLabel.Name = "FreeLicenseLinkLabel"
        Me.FreeLicenseLinkLabel.Size = New System.Drawing.Size(175, 12)
        Me.FreeLicenseLinkLabel.TabIndex = 0
        Me.FreeLicenseLinkLabel.TabStop = True
        Me.FreeLicenseLinkLabel.Text = "Powered by ツクって じゃんけんPon!"
        Me.FreeLicenseLinkLabel.Visible = False
        '
        'TittleForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(480, 480)
        Me.Controls.Add(Me.FreeLicenseLinkLabel)
        Me.Controls.Add(Me.PRPic)
        Me.Controls.Add(Me.ExtraRolloverPic)
        Me.Controls.Add(Me.ExtraBtnPic)
        Me.Controls.Add(Me.ExitRolloverPic)
        Me.Controls.Add(Me.ExitBtnPic)
        Me.Controls.Add(Me.StartRolloverPic)
        Me.Controls.Add(Me.StartBtnPic)
        Me.Controls.Add(Me.MainPic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "TittleForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "無題"
        CType(Me.ExitRolloverPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExitBtnPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartRolloverPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartBtnPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExtraRolloverPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExtraBtnPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ExitRolloverPic As System.Windows.Forms.PictureBox
    Friend WithEvents ExitBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents StartRolloverPic As System.Windows.Forms.PictureBox
    Friend WithEvents StartBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents MainPic As System.Windows.Forms.PictureBox
    Friend WithEvents FormCloseTimer As System.Windows.Forms.Timer
    Friend WithEvents PlayStartTimer As System.Windows.Forms.Timer
    Friend WithEvents ExtraRolloverPic As System.Windows.Forms.PictureBox
    Friend WithEvents ExtraBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents PRPic As System.Windows.Forms.PictureBox
    Friend WithEvents FadeOutTimer As System.Windows.Forms.Timer
    Friend WithEvents ResourceCheckTimer As System.Windows.Forms.Timer
    Friend WithEvents FreeLicenseLinkLabel As System.Windows.Forms.LinkLabel
End Class
