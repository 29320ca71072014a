<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EventForm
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EventForm))
        Me.MsgWindow = New System.Windows.Forms.Label
        Me.MsgWindowFrame = New System.Windows.Forms.PictureBox
        Me.ComFacePic = New System.Windows.Forms.PictureBox
        Me.MainPic = New System.Windows.Forms.PictureBox
        Me.StaffRollTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SubPic = New System.Windows.Forms.PictureBox
        Me.StaffRollPic = New System.Windows.Forms.PictureBox
        Me.ResourceCheckTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.MsgWindowFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StaffRollPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MsgWindow
        '
        Me.MsgWindow.BackColor = System.Drawing.Color.Transparent
        Me.MsgWindow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MsgWindow.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MsgWindow.ForeColor = System.Drawing.Color.Black
        Me.MsgWindow.Location = New System.Drawing.Point(25, 395)
        Me.MsgWindow.Name = "MsgWindow"
        Me.MsgWindow.Size = New System.Drawing.Size(332, 62)
        Me.MsgWindow.TabIndex = 0
        '
        'MsgWindowFrame
        '
        Me.MsgWindowFrame.BackColor = System.Drawing.Color.Transparent
        Me.MsgWindowFrame.Location = New System.Drawing.Point(12, 383)
        Me.MsgWindowFrame.Name = "MsgWindowFrame"
        Me.MsgWindowFrame.Size = New System.Drawing.Size(357, 85)
        Me.MsgWindowFrame.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MsgWindowFrame.TabIndex = 2
        Me.MsgWindowFrame.TabStop = False
        '
        'ComFacePic
        '
        Me.ComFacePic.BackColor = System.Drawing.Color.Transparent
        Me.ComFacePic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ComFacePic.Location = New System.Drawing.Point(377, 383)
        Me.ComFacePic.Name = "ComFacePic"
        Me.ComFacePic.Size = New System.Drawing.Size(90, 85)
        Me.ComFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ComFacePic.TabIndex = 4
        Me.ComFacePic.TabStop = False
        Me.ComFacePic.Visible = False
        '
        'MainPic
        '
        Me.MainPic.BackColor = System.Drawing.Color.Transparent
        Me.MainPic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPic.Image = CType(resources.GetObject("MainPic.Image"), System.Drawing.Image)
        Me.MainPic.Location = New System.Drawing.Point(0, 0)
        Me.MainPic.Name = "MainPic"
        Me.MainPic.Size = New System.Drawing.Size(479, 480)
        Me.MainPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MainPic.TabIndex = 10
        Me.MainPic.TabStop = False
        '
        'StaffRollTimer
        '
        Me.StaffRollTimer.Interval = 5000
        '
        'SubPic
        '
        Me.SubPic.BackColor = System.Drawing.Color.Transparent
        Me.SubPic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubPic.Location = New System.Drawing.Point(0, 0)
        Me.SubPic.Name = "SubPic"
        Me.SubPic.Size = New System.Drawing.Size(479, 480)
        Me.SubPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SubPic.TabIndex = 11
        Me.SubPic.TabStop = False
        Me.SubPic.Visible = False
        '
        'StaffRollPic
        '
        Me.StaffRollPic.BackColor = System.Drawing.Color.Transparent
        Me.StaffRollPic.Location = New System.Drawing.Point(49, 59)
        Me.StaffRollPic.Name = "StaffRollPic"
        Me.StaffRollPic.Size = New System.Drawing.Size(375, 360)
        Me.StaffRollPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.StaffRollPic.TabIndex = 12
        Me.StaffRollPic.TabStop = False
        Me.StaffRollPic.Visible = False
        '
        'ResourceCheckTimer
        '
        '
        'EventForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(479, 480)
        Me.Controls.Add(Me.StaffRollPic)
        Me.Controls.Add(Me.ComFacePic)
        Me.Controls.Add(Me.MsgWindow)
        Me.Controls.Add(Me.MsgWindowFrame)
        Me.Controls.Add(Me.MainPic)
        Me.Controls.Add(Me.SubPic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "EventForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.MsgWindowFrame, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StaffRollPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MsgWindow As System.Windows.Forms.Label
    Friend WithEvents MsgWindowFrame As System.Windows.Forms.PictureBox
    Friend WithEvents ComFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents MainPic As System.Windows.Forms.PictureBox
    Friend WithEvents StaffRollTimer As System.Windows.Forms.Timer
    Friend WithEvents SubPic As System.Windows.Forms.PictureBox
    Friend WithEvents StaffRollPic As System.Windows.Forms.PictureBox
    Friend WithEvents ResourceCheckTimer As System.Windows.Forms.Timer
End Class
