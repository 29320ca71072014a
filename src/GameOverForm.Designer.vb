<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GameOverForm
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
        Me.MainPic = New System.Windows.Forms.PictureBox()
        Me.ResourceCheckTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.MainPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainPic
        '
        Me.MainPic.BackColor = System.Drawing.Color.Transparent
        Me.MainPic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPic.Location = New System.Drawing.Point(0, 0)
        Me.MainPic.Name = "MainPic"
        Me.MainPic.Size = New System.Drawing.Size(479, 480)
        Me.MainPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MainPic.TabIndex = 10
        Me.MainPic.TabStop = False
        '
        'GameOverForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(479, 480)
        Me.Controls.Add(Me.MainPic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "GameOverForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.MainPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainPic As System.Windows.Forms.PictureBox
    Friend WithEvents ResourceCheckTimer As System.Windows.Forms.Timer
End Class
