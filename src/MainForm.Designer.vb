Partial Class MainForm
    Inherits System.Windows.Forms.Form

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.Ro_ExitBtnPic = New System.Windows.Forms.PictureBox
        Me.ExitBtnPic = New System.Windows.Forms.PictureBox
        Me.Ro_StartBtnPic = New System.Windows.Forms.PictureBox
        Me.StartBtnPic = New System.Windows.Forms.PictureBox
        Me.TittlePic = New System.Windows.Forms.PictureBox
        Me.ExitTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PlayStartTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Ro_ExtraBtnPic = New System.Windows.Forms.PictureBox
        Me.ExtraBtnPic = New System.Windows.Forms.PictureBox
        Me.PRPic = New System.Windows.Forms.PictureBox
        Me.PR_FadeOutTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ResourceCheckTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TempLaterWndPic = New System.Windows.Forms.PictureBox
        Me.TempMoreWndPic = New System.Windows.Forms.PictureBox
        Me.LaterWndPic = New System.Windows.Forms.PictureBox
        Me.MoreWndPic = New System.Windows.Forms.PictureBox
        Me.MainPic = New System.Windows.Forms.PictureBox
        Me.TempMainPic = New System.Windows.Forms.PictureBox
        Me.SelectBgPic = New System.Windows.Forms.PictureBox
        Me.MsgWndPic = New System.Windows.Forms.PictureBox
        Me.TempMsgWndPic = New System.Windows.Forms.PictureBox
        Me.LR_ComChoicePic = New System.Windows.Forms.PictureBox
        Me.C_LeftFacePic = New System.Windows.Forms.PictureBox
        Me.C_RightFacePic = New System.Windows.Forms.PictureBox
        Me.C_CenterFacePic = New System.Windows.Forms.PictureBox
        Me.P_LeftFacePic = New System.Windows.Forms.PictureBox
        Me.TurnsLeftPic = New System.Windows.Forms.PictureBox
        Me.RightChoicePic = New System.Windows.Forms.PictureBox
        Me.LeftChoicePic = New System.Windows.Forms.PictureBox
        Me.ComChoicePic = New System.Windows.Forms.PictureBox
        Me.NoChoicePic2 = New System.Windows.Forms.PictureBox
        Me.NoChoicePic1 = New System.Windows.Forms.PictureBox
        Me.NoChoicePic0 = New System.Windows.Forms.PictureBox
        Me.TurnsRightPic = New System.Windows.Forms.PictureBox
        Me.P_RightFacePic = New System.Windows.Forms.PictureBox
        Me.ChoicePic2 = New System.Windows.Forms.PictureBox
        Me.ChoicePic1 = New System.Windows.Forms.PictureBox
        Me.ChoicePic0 = New System.Windows.Forms.PictureBox
        Me.C_LifePic5 = New System.Windows.Forms.PictureBox
        Me.C_LifePic4 = New System.Windows.Forms.PictureBox
        Me.C_LifePic3 = New System.Windows.Forms.PictureBox
        Me.C_LifePic2 = New System.Windows.Forms.PictureBox
        Me.C_LifePic1 = New System.Windows.Forms.PictureBox
        Me.C_LifePic0 = New System.Windows.Forms.PictureBox
        Me.P_LifePic5 = New System.Windows.Forms.PictureBox
        Me.P_LifePic4 = New System.Windows.Forms.PictureBox
        Me.P_LifePic3 = New System.Windows.Forms.PictureBox
        Me.P_LifePic2 = New System.Windows.Forms.PictureBox
        Me.P_LifePic1 = New System.Windows.Forms.PictureBox
        Me.P_LifePic0 = New System.Windows.Forms.PictureBox
        Me.StaffrollPic = New System.Windows.Forms.PictureBox
        Me.TempStaffrollPic = New System.Windows.Forms.PictureBox
        Me.FramePic = New System.Windows.Forms.PictureBox
        Me.InfoWndPic = New System.Windows.Forms.PictureBox
        Me.InfoWndBgPic = New System.Windows.Forms.PictureBox
        Me.TempInfoWndPic = New System.Windows.Forms.PictureBox
        Me.InfoFramePic = New System.Windows.Forms.PictureBox
        Me.TempSelectBtnPic = New System.Windows.Forms.PictureBox
        Me.CharDecidPic = New System.Windows.Forms.PictureBox
        Me.CharInfoPic = New System.Windows.Forms.PictureBox
        Me.TempInfoWndBgPic = New System.Windows.Forms.PictureBox
        Me.SeepTimer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MsgVoiceWaitTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SeepTimer2 = New System.Windows.Forms.Timer(Me.components)
        Me.EventScript = New System.Windows.Forms.ListBox
        Me.RandamDrawTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LR_RandamDrawTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LimitTimer = New System.Windows.Forms.Timer(Me.components)
        Me.StaffrollTimer = New System.Windows.Forms.Timer(Me.components)
        Me.GameOverPic = New System.Windows.Forms.PictureBox
        Me.CenterStandPic = New System.Windows.Forms.PictureBox
        Me.LeftStandPic = New System.Windows.Forms.PictureBox
        Me.RightStandPic = New System.Windows.Forms.PictureBox
        Me.BackupMainPic = New System.Windows.Forms.PictureBox
        Me.SelectEffectTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ExeEventScript = New System.Windows.Forms.ListBox
        Me.MorePic = New System.Windows.Forms.PictureBox
        Me.MoreYesPic = New System.Windows.Forms.PictureBox
        Me.MoreNoPic = New System.Windows.Forms.PictureBox
        Me.PW_FacePic = New System.Windows.Forms.PictureBox
        Me.CW_FacePic = New System.Windows.Forms.PictureBox
        Me.DrawFacePic = New System.Windows.Forms.PictureBox
        Me.MoreFacePic = New System.Windows.Forms.PictureBox
        Me.MoreYesFacePic = New System.Windows.Forms.PictureBox
        Me.MoreNoFacePic = New System.Windows.Forms.PictureBox
        Me.TempTittleBtnPic = New System.Windows.Forms.PictureBox
        Me.StartPic = New System.Windows.Forms.PictureBox
        Me.ExitPic = New System.Windows.Forms.PictureBox
        Me.ExtraPic = New System.Windows.Forms.PictureBox
        Me.Ro_StartPic = New System.Windows.Forms.PictureBox
        Me.Ro_ExitPic = New System.Windows.Forms.PictureBox
        Me.Ro_ExtraPic = New System.Windows.Forms.PictureBox
        Me.FacePic = New System.Windows.Forms.PictureBox
        Me.PW_Pic = New System.Windows.Forms.PictureBox
        Me.CW_Pic = New System.Windows.Forms.PictureBox
        Me.DrawPic = New System.Windows.Forms.PictureBox
        Me.TempFacePic = New System.Windows.Forms.PictureBox
        Me.BackupFacePic = New System.Windows.Forms.PictureBox
        Me.ComChoiceTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MoreEffectTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CLifeCountPic = New System.Windows.Forms.PictureBox
        Me.PLifeCountPic = New System.Windows.Forms.PictureBox
        Me.TempLifeCountPic = New System.Windows.Forms.PictureBox
        Me.FreeLicenseLinkLabel = New System.Windows.Forms.LinkLabel
        CType(Me.Ro_ExitBtnPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExitBtnPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ro_StartBtnPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartBtnPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TittlePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ro_ExtraBtnPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExtraBtnPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempLaterWndPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempMoreWndPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LaterWndPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MoreWndPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempMainPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectBgPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsgWndPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempMsgWndPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LR_ComChoicePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C_LeftFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C_RightFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C_CenterFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_LeftFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TurnsLeftPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightChoicePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftChoicePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComChoicePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NoChoicePic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NoChoicePic1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NoChoicePic0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TurnsRightPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_RightFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChoicePic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChoicePic1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChoicePic0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C_LifePic5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C_LifePic4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C_LifePic3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C_LifePic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C_LifePic1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C_LifePic0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_LifePic5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_LifePic4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_LifePic3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_LifePic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_LifePic1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_LifePic0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StaffrollPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempStaffrollPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FramePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoWndPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoWndBgPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempInfoWndPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoFramePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempSelectBtnPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CharDecidPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CharInfoPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempInfoWndBgPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GameOverPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CenterStandPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftStandPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightStandPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BackupMainPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MorePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MoreYesPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MoreNoPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PW_FacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CW_FacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DrawFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MoreFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MoreYesFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MoreNoFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempTittleBtnPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExitPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExtraPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ro_StartPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ro_ExitPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ro_ExtraPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PW_Pic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CW_Pic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DrawPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BackupFacePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CLifeCountPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PLifeCountPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempLifeCountPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Ro_ExitBtnPic
        '
        Me.Ro_ExitBtnPic.BackColor = System.Drawing.Color.Transparent
        Me.Ro_ExitBtnPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ro_ExitBtnPic.Location = New System.Drawing.Point(252, 0)
        Me.Ro_ExitBtnPic.Name = "Ro_ExitBtnPic"
        Me.Ro_ExitBtnPic.Size = New System.Drawing.Size(30, 30)
        Me.Ro_ExitBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Ro_ExitBtnPic.TabIndex = 8
        Me.Ro_ExitBtnPic.TabStop = False
        Me.Ro_ExitBtnPic.Tag = "1"
        Me.Ro_ExitBtnPic.Visible = False
        '
        'ExitBtnPic
        '
        Me.ExitBtnPic.BackColor = System.Drawing.Color.Transparent
        Me.ExitBtnPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitBtnPic.Location = New System.Drawing.Point(144, 0)
        Me.ExitBtnPic.Name = "ExitBtnPic"
        Me.ExitBtnPic.Size = New System.Drawing.Size(30, 30)
        Me.ExitBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ExitBtnPic.TabIndex = 7
        Me.ExitBtnPic.TabStop = False
        Me.ExitBtnPic.Tag = ""
        Me.ExitBtnPic.Visible = False
        '
        'Ro_StartBtnPic
        '
        Me.Ro_StartBtnPic.BackColor = System.Drawing.Color.Transparent
        Me.Ro_StartBtnPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ro_StartBtnPic.Location = New System.Drawing.Point(216, 0)
        Me.Ro_StartBtnPic.Name = "Ro_StartBtnPic"
        Me.Ro_StartBtnPic.Size = New System.Drawing.Size(30, 30)
        Me.Ro_StartBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Ro_StartBtnPic.TabIndex = 6
        Me.Ro_StartBtnPic.TabStop = False
        Me.Ro_StartBtnPic.Tag = "0"
        Me.Ro_StartBtnPic.Visible = False
        '
        'StartBtnPic
        '
        Me.StartBtnPic.BackColor = System.Drawing.Color.Transparent
        Me.StartBtnPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartBtnPic.Location = New System.Drawing.Point(108, 0)
        Me.StartBtnPic.Name = "StartBtnPic"
        Me.StartBtnPic.Size = New System.Drawing.Size(30, 30)
        Me.StartBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.StartBtnPic.TabIndex = 5
        Me.StartBtnPic.TabStop = False
        Me.StartBtnPic.Tag = ""
        Me.StartBtnPic.Visible = False
        '
        'TittlePic
        '
        Me.TittlePic.BackColor = System.Drawing.Color.Transparent
        Me.TittlePic.Location = New System.Drawing.Point(0, 0)
        Me.TittlePic.Name = "TittlePic"
        Me.TittlePic.Size = New System.Drawing.Size(30, 30)
        Me.TittlePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TittlePic.TabIndex = 9
        Me.TittlePic.TabStop = False
        Me.TittlePic.Visible = False
        '
        'ExitTimer
        '
        Me.ExitTimer.Interval = 1000
        '
        'PlayStartTimer
        '
        Me.PlayStartTimer.Interval = 10
        '
        'Ro_ExtraBtnPic
        '
        Me.Ro_ExtraBtnPic.BackColor = System.Drawing.Color.Transparent
        Me.Ro_ExtraBtnPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ro_ExtraBtnPic.Location = New System.Drawing.Point(288, 0)
        Me.Ro_ExtraBtnPic.Name = "Ro_ExtraBtnPic"
        Me.Ro_ExtraBtnPic.Size = New System.Drawing.Size(30, 30)
        Me.Ro_ExtraBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Ro_ExtraBtnPic.TabIndex = 11
        Me.Ro_ExtraBtnPic.TabStop = False
        Me.Ro_ExtraBtnPic.Tag = "1"
        Me.Ro_ExtraBtnPic.Visible = False
        '
        'ExtraBtnPic
        '
        Me.ExtraBtnPic.BackColor = System.Drawing.Color.Transparent
        Me.ExtraBtnPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExtraBtnPic.Location = New System.Drawing.Point(180, 0)
        Me.ExtraBtnPic.Name = "ExtraBtnPic"
        Me.ExtraBtnPic.Size = New System.Drawing.Size(30, 30)
        Me.ExtraBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ExtraBtnPic.TabIndex = 10
        Me.ExtraBtnPic.TabStop = False
        Me.ExtraBtnPic.Tag = ""
        Me.ExtraBtnPic.Visible = False
        '
        'PRPic
        '
        Me.PRPic.BackColor = System.Drawing.Color.Transparent
        Me.PRPic.Location = New System.Drawing.Point(36, 0)
        Me.PRPic.Name = "PRPic"
        Me.PRPic.Size = New System.Drawing.Size(30, 30)
        Me.PRPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PRPic.TabIndex = 12
        Me.PRPic.TabStop = False
        Me.PRPic.Visible = False
        '
        'PR_FadeOutTimer
        '
        Me.PR_FadeOutTimer.Interval = 3000
        '
        'ResourceCheckTimer
        '
        '
        'TempLaterWndPic
        '
        Me.TempLaterWndPic.BackColor = System.Drawing.Color.Transparent
        Me.TempLaterWndPic.Location = New System.Drawing.Point(288, 216)
        Me.TempLaterWndPic.Name = "TempLaterWndPic"
        Me.TempLaterWndPic.Size = New System.Drawing.Size(30, 30)
        Me.TempLaterWndPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TempLaterWndPic.TabIndex = 88
        Me.TempLaterWndPic.TabStop = False
        Me.TempLaterWndPic.Visible = False
        '
        'TempMoreWndPic
        '
        Me.TempMoreWndPic.BackColor = System.Drawing.Color.Transparent
        Me.TempMoreWndPic.Location = New System.Drawing.Point(252, 216)
        Me.TempMoreWndPic.Name = "TempMoreWndPic"
        Me.TempMoreWndPic.Size = New System.Drawing.Size(30, 30)
        Me.TempMoreWndPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TempMoreWndPic.TabIndex = 87
        Me.TempMoreWndPic.TabStop = False
        Me.TempMoreWndPic.Visible = False
        '
        'LaterWndPic
        '
        Me.LaterWndPic.BackColor = System.Drawing.Color.Transparent
        Me.LaterWndPic.Location = New System.Drawing.Point(180, 216)
        Me.LaterWndPic.Name = "LaterWndPic"
        Me.LaterWndPic.Size = New System.Drawing.Size(30, 30)
        Me.LaterWndPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LaterWndPic.TabIndex = 86
        Me.LaterWndPic.TabStop = False
        Me.LaterWndPic.Visible = False
        '
        'MoreWndPic
        '
        Me.MoreWndPic.BackColor = System.Drawing.Color.Transparent
        Me.MoreWndPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MoreWndPic.Location = New System.Drawing.Point(144, 216)
        Me.MoreWndPic.Name = "MoreWndPic"
        Me.MoreWndPic.Size = New System.Drawing.Size(30, 30)
        Me.MoreWndPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MoreWndPic.TabIndex = 85
        Me.MoreWndPic.TabStop = False
        Me.MoreWndPic.Visible = False
        '
        'MainPic
        '
        Me.MainPic.BackColor = System.Drawing.Color.Transparent
        Me.MainPic.Location = New System.Drawing.Point(0, 216)
        Me.MainPic.Name = "MainPic"
        Me.MainPic.Size = New System.Drawing.Size(30, 30)
        Me.MainPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MainPic.TabIndex = 89
        Me.MainPic.TabStop = False
        Me.MainPic.Visible = False
        '
        'TempMainPic
        '
        Me.TempMainPic.BackColor = System.Drawing.Color.Transparent
        Me.TempMainPic.Location = New System.Drawing.Point(36, 216)
        Me.TempMainPic.Name = "TempMainPic"
        Me.TempMainPic.Size = New System.Drawing.Size(30, 30)
        Me.TempMainPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TempMainPic.TabIndex = 90
        Me.TempMainPic.TabStop = False
        Me.TempMainPic.Visible = False
        '
        'SelectBgPic
        '
        Me.SelectBgPic.BackColor = System.Drawing.Color.Transparent
        Me.SelectBgPic.Location = New System.Drawing.Point(0, 108)
        Me.SelectBgPic.Name = "SelectBgPic"
        Me.SelectBgPic.Size = New System.Drawing.Size(30, 30)
        Me.SelectBgPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SelectBgPic.TabIndex = 91
        Me.SelectBgPic.TabStop = False
        Me.SelectBgPic.Visible = False
        '
        'MsgWndPic
        '
        Me.MsgWndPic.BackColor = System.Drawing.Color.Transparent
        Me.MsgWndPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MsgWndPic.Location = New System.Drawing.Point(108, 216)
        Me.MsgWndPic.Name = "MsgWndPic"
        Me.MsgWndPic.Size = New System.Drawing.Size(30, 30)
        Me.MsgWndPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MsgWndPic.TabIndex = 93
        Me.MsgWndPic.TabStop = False
        Me.MsgWndPic.Visible = False
        '
        'TempMsgWndPic
        '
        Me.TempMsgWndPic.BackColor = System.Drawing.Color.Transparent
        Me.TempMsgWndPic.Location = New System.Drawing.Point(216, 216)
        Me.TempMsgWndPic.Name = "TempMsgWndPic"
        Me.TempMsgWndPic.Size = New System.Drawing.Size(30, 30)
        Me.TempMsgWndPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TempMsgWndPic.TabIndex = 92
        Me.TempMsgWndPic.TabStop = False
        Me.TempMsgWndPic.Visible = False
        '
        'LR_ComChoicePic
        '
        Me.LR_ComChoicePic.BackColor = System.Drawing.Color.Transparent
        Me.LR_ComChoicePic.Location = New System.Drawing.Point(432, 288)
        Me.LR_ComChoicePic.Name = "LR_ComChoicePic"
        Me.LR_ComChoicePic.Size = New System.Drawing.Size(30, 30)
        Me.LR_ComChoicePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LR_ComChoicePic.TabIndex = 101
        Me.LR_ComChoicePic.TabStop = False
        Me.LR_ComChoicePic.Visible = False
        '
        'C_LeftFacePic
        '
        Me.C_LeftFacePic.BackColor = System.Drawing.Color.Transparent
        Me.C_LeftFacePic.Location = New System.Drawing.Point(252, 288)
        Me.C_LeftFacePic.Name = "C_LeftFacePic"
        Me.C_LeftFacePic.Size = New System.Drawing.Size(30, 30)
        Me.C_LeftFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.C_LeftFacePic.TabIndex = 108
        Me.C_LeftFacePic.TabStop = False
        Me.C_LeftFacePic.Visible = False
        '
        'C_RightFacePic
        '
        Me.C_RightFacePic.BackColor = System.Drawing.Color.Transparent
        Me.C_RightFacePic.Location = New System.Drawing.Point(288, 288)
        Me.C_RightFacePic.Name = "C_RightFacePic"
        Me.C_RightFacePic.Size = New System.Drawing.Size(30, 30)
        Me.C_RightFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.C_RightFacePic.TabIndex = 107
        Me.C_RightFacePic.TabStop = False
        Me.C_RightFacePic.Visible = False
        '
        'C_CenterFacePic
        '
        Me.C_CenterFacePic.BackColor = System.Drawing.Color.Transparent
        Me.C_CenterFacePic.Location = New System.Drawing.Point(324, 288)
        Me.C_CenterFacePic.Name = "C_CenterFacePic"
        Me.C_CenterFacePic.Size = New System.Drawing.Size(30, 30)
        Me.C_CenterFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.C_CenterFacePic.TabIndex = 106
        Me.C_CenterFacePic.TabStop = False
        Me.C_CenterFacePic.Visible = False
        '
        'P_LeftFacePic
        '
        Me.P_LeftFacePic.BackColor = System.Drawing.Color.Transparent
        Me.P_LeftFacePic.Location = New System.Drawing.Point(108, 288)
        Me.P_LeftFacePic.Name = "P_LeftFacePic"
        Me.P_LeftFacePic.Size = New System.Drawing.Size(30, 30)
        Me.P_LeftFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_LeftFacePic.TabIndex = 104
        Me.P_LeftFacePic.TabStop = False
        Me.P_LeftFacePic.Tag = ""
        Me.P_LeftFacePic.Visible = False
        '
        'TurnsLeftPic
        '
        Me.TurnsLeftPic.BackColor = System.Drawing.Color.Transparent
        Me.TurnsLeftPic.Location = New System.Drawing.Point(180, 288)
        Me.TurnsLeftPic.Name = "TurnsLeftPic"
        Me.TurnsLeftPic.Size = New System.Drawing.Size(30, 30)
        Me.TurnsLeftPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TurnsLeftPic.TabIndex = 102
        Me.TurnsLeftPic.TabStop = False
        Me.TurnsLeftPic.Tag = ""
        Me.TurnsLeftPic.Visible = False
        '
        'RightChoicePic
        '
        Me.RightChoicePic.BackColor = System.Drawing.Color.Transparent
        Me.RightChoicePic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RightChoicePic.Location = New System.Drawing.Point(396, 288)
        Me.RightChoicePic.Name = "RightChoicePic"
        Me.RightChoicePic.Size = New System.Drawing.Size(30, 30)
        Me.RightChoicePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.RightChoicePic.TabIndex = 100
        Me.RightChoicePic.TabStop = False
        Me.RightChoicePic.Tag = "1"
        Me.RightChoicePic.Visible = False
        '
        'LeftChoicePic
        '
        Me.LeftChoicePic.BackColor = System.Drawing.Color.Transparent
        Me.LeftChoicePic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LeftChoicePic.Location = New System.Drawing.Point(360, 288)
        Me.LeftChoicePic.Name = "LeftChoicePic"
        Me.LeftChoicePic.Size = New System.Drawing.Size(30, 30)
        Me.LeftChoicePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LeftChoicePic.TabIndex = 99
        Me.LeftChoicePic.TabStop = False
        Me.LeftChoicePic.Tag = "0"
        Me.LeftChoicePic.Visible = False
        '
        'ComChoicePic
        '
        Me.ComChoicePic.BackColor = System.Drawing.Color.Transparent
        Me.ComChoicePic.Location = New System.Drawing.Point(324, 252)
        Me.ComChoicePic.Name = "ComChoicePic"
        Me.ComChoicePic.Size = New System.Drawing.Size(30, 30)
        Me.ComChoicePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ComChoicePic.TabIndex = 98
        Me.ComChoicePic.TabStop = False
        Me.ComChoicePic.Visible = False
        '
        'NoChoicePic2
        '
        Me.NoChoicePic2.BackColor = System.Drawing.Color.Transparent
        Me.NoChoicePic2.Location = New System.Drawing.Point(288, 252)
        Me.NoChoicePic2.Name = "NoChoicePic2"
        Me.NoChoicePic2.Size = New System.Drawing.Size(30, 30)
        Me.NoChoicePic2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.NoChoicePic2.TabIndex = 97
        Me.NoChoicePic2.TabStop = False
        Me.NoChoicePic2.Visible = False
        '
        'NoChoicePic1
        '
        Me.NoChoicePic1.BackColor = System.Drawing.Color.Transparent
        Me.NoChoicePic1.Location = New System.Drawing.Point(252, 252)
        Me.NoChoicePic1.Name = "NoChoicePic1"
        Me.NoChoicePic1.Size = New System.Drawing.Size(30, 30)
        Me.NoChoicePic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.NoChoicePic1.TabIndex = 96
        Me.NoChoicePic1.TabStop = False
        Me.NoChoicePic1.Visible = False
        '
        'NoChoicePic0
        '
        Me.NoChoicePic0.BackColor = System.Drawing.Color.Transparent
        Me.NoChoicePic0.Location = New System.Drawing.Point(216, 252)
        Me.NoChoicePic0.Name = "NoChoicePic0"
        Me.NoChoicePic0.Size = New System.Drawing.Size(30, 30)
        Me.NoChoicePic0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.NoChoicePic0.TabIndex = 95
        Me.NoChoicePic0.TabStop = False
        Me.NoChoicePic0.Visible = False
        '
        'TurnsRightPic
        '
        Me.TurnsRightPic.BackColor = System.Drawing.Color.Transparent
        Me.TurnsRightPic.Location = New System.Drawing.Point(216, 288)
        Me.TurnsRightPic.Name = "TurnsRightPic"
        Me.TurnsRightPic.Size = New System.Drawing.Size(30, 30)
        Me.TurnsRightPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TurnsRightPic.TabIndex = 103
        Me.TurnsRightPic.TabStop = False
        Me.TurnsRightPic.Tag = ""
        Me.TurnsRightPic.Visible = False
        '
        'P_RightFacePic
        '
        Me.P_RightFacePic.BackColor = System.Drawing.Color.Transparent
        Me.P_RightFacePic.Location = New System.Drawing.Point(144, 288)
        Me.P_RightFacePic.Name = "P_RightFacePic"
        Me.P_RightFacePic.Size = New System.Drawing.Size(30, 30)
        Me.P_RightFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_RightFacePic.TabIndex = 105
        Me.P_RightFacePic.TabStop = False
        Me.P_RightFacePic.Tag = ""
        Me.P_RightFacePic.Visible = False
        '
        'ChoicePic2
        '
        Me.ChoicePic2.BackColor = System.Drawing.Color.Transparent
        Me.ChoicePic2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChoicePic2.Location = New System.Drawing.Point(180, 252)
        Me.ChoicePic2.Name = "ChoicePic2"
        Me.ChoicePic2.Size = New System.Drawing.Size(30, 30)
        Me.ChoicePic2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ChoicePic2.TabIndex = 111
        Me.ChoicePic2.TabStop = False
        Me.ChoicePic2.Tag = "2"
        Me.ChoicePic2.Visible = False
        '
        'ChoicePic1
        '
        Me.ChoicePic1.BackColor = System.Drawing.Color.Transparent
        Me.ChoicePic1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChoicePic1.Location = New System.Drawing.Point(144, 252)
        Me.ChoicePic1.Name = "ChoicePic1"
        Me.ChoicePic1.Size = New System.Drawing.Size(30, 30)
        Me.ChoicePic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ChoicePic1.TabIndex = 110
        Me.ChoicePic1.TabStop = False
        Me.ChoicePic1.Tag = "1"
        Me.ChoicePic1.Visible = False
        '
        'ChoicePic0
        '
        Me.ChoicePic0.BackColor = System.Drawing.Color.Transparent
        Me.ChoicePic0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ChoicePic0.Location = New System.Drawing.Point(108, 252)
        Me.ChoicePic0.Name = "ChoicePic0"
        Me.ChoicePic0.Size = New System.Drawing.Size(30, 30)
        Me.ChoicePic0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ChoicePic0.TabIndex = 109
        Me.ChoicePic0.TabStop = False
        Me.ChoicePic0.Tag = "0"
        Me.ChoicePic0.Visible = False
        '
        'C_LifePic5
        '
        Me.C_LifePic5.BackColor = System.Drawing.Color.Transparent
        Me.C_LifePic5.Location = New System.Drawing.Point(288, 396)
        Me.C_LifePic5.Name = "C_LifePic5"
        Me.C_LifePic5.Size = New System.Drawing.Size(30, 30)
        Me.C_LifePic5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.C_LifePic5.TabIndex = 123
        Me.C_LifePic5.TabStop = False
        Me.C_LifePic5.Visible = False
        '
        'C_LifePic4
        '
        Me.C_LifePic4.BackColor = System.Drawing.Color.Transparent
        Me.C_LifePic4.Location = New System.Drawing.Point(252, 396)
        Me.C_LifePic4.Name = "C_LifePic4"
        Me.C_LifePic4.Size = New System.Drawing.Size(30, 30)
        Me.C_LifePic4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.C_LifePic4.TabIndex = 122
        Me.C_LifePic4.TabStop = False
        Me.C_LifePic4.Visible = False
        '
        'C_LifePic3
        '
        Me.C_LifePic3.BackColor = System.Drawing.Color.Transparent
        Me.C_LifePic3.Location = New System.Drawing.Point(216, 396)
        Me.C_LifePic3.Name = "C_LifePic3"
        Me.C_LifePic3.Size = New System.Drawing.Size(30, 30)
        Me.C_LifePic3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.C_LifePic3.TabIndex = 121
        Me.C_LifePic3.TabStop = False
        Me.C_LifePic3.Visible = False
        '
        'C_LifePic2
        '
        Me.C_LifePic2.BackColor = System.Drawing.Color.Transparent
        Me.C_LifePic2.Location = New System.Drawing.Point(180, 396)
        Me.C_LifePic2.Name = "C_LifePic2"
        Me.C_LifePic2.Size = New System.Drawing.Size(30, 30)
        Me.C_LifePic2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.C_LifePic2.TabIndex = 120
        Me.C_LifePic2.TabStop = False
        Me.C_LifePic2.Visible = False
        '
        'C_LifePic1
        '
        Me.C_LifePic1.BackColor = System.Drawing.Color.Transparent
        Me.C_LifePic1.Location = New System.Drawing.Point(144, 396)
        Me.C_LifePic1.Name = "C_LifePic1"
        Me.C_LifePic1.Size = New System.Drawing.Size(30, 30)
        Me.C_LifePic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.C_LifePic1.TabIndex = 119
        Me.C_LifePic1.TabStop = False
        Me.C_LifePic1.Visible = False
        '
        'C_LifePic0
        '
        Me.C_LifePic0.BackColor = System.Drawing.Color.Transparent
        Me.C_LifePic0.Location = New System.Drawing.Point(108, 396)
        Me.C_LifePic0.Name = "C_LifePic0"
        Me.C_LifePic0.Size = New System.Drawing.Size(30, 30)
        Me.C_LifePic0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.C_LifePic0.TabIndex = 118
        Me.C_LifePic0.TabStop = False
        Me.C_LifePic0.Visible = False
        '
        'P_LifePic5
        '
        Me.P_LifePic5.BackColor = System.Drawing.Color.Transparent
        Me.P_LifePic5.Location = New System.Drawing.Point(288, 360)
        Me.P_LifePic5.Name = "P_LifePic5"
        Me.P_LifePic5.Size = New System.Drawing.Size(30, 30)
        Me.P_LifePic5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_LifePic5.TabIndex = 117
        Me.P_LifePic5.TabStop = False
        Me.P_LifePic5.Visible = False
        '
        'P_LifePic4
        '
        Me.P_LifePic4.BackColor = System.Drawing.Color.Transparent
        Me.P_LifePic4.Location = New System.Drawing.Point(252, 360)
        Me.P_LifePic4.Name = "P_LifePic4"
        Me.P_LifePic4.Size = New System.Drawing.Size(30, 30)
        Me.P_LifePic4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_LifePic4.TabIndex = 116
        Me.P_LifePic4.TabStop = False
        Me.P_LifePic4.Visible = False
        '
        'P_LifePic3
        '
        Me.P_LifePic3.BackColor = System.Drawing.Color.Transparent
        Me.P_LifePic3.Location = New System.Drawing.Point(216, 360)
        Me.P_LifePic3.Name = "P_LifePic3"
        Me.P_LifePic3.Size = New System.Drawing.Size(30, 30)
        Me.P_LifePic3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_LifePic3.TabIndex = 115
        Me.P_LifePic3.TabStop = False
        Me.P_LifePic3.Visible = False
        '
        'P_LifePic2
        '
        Me.P_LifePic2.BackColor = System.Drawing.Color.Transparent
        Me.P_LifePic2.Location = New System.Drawing.Point(180, 360)
        Me.P_LifePic2.Name = "P_LifePic2"
        Me.P_LifePic2.Size = New System.Drawing.Size(30, 30)
        Me.P_LifePic2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_LifePic2.TabIndex = 114
        Me.P_LifePic2.TabStop = False
        Me.P_LifePic2.Visible = False
        '
        'P_LifePic1
        '
        Me.P_LifePic1.BackColor = System.Drawing.Color.Transparent
        Me.P_LifePic1.Location = New System.Drawing.Point(144, 360)
        Me.P_LifePic1.Name = "P_LifePic1"
        Me.P_LifePic1.Size = New System.Drawing.Size(30, 30)
        Me.P_LifePic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_LifePic1.TabIndex = 113
        Me.P_LifePic1.TabStop = False
        Me.P_LifePic1.Visible = False
        '
        'P_LifePic0
        '
        Me.P_LifePic0.BackColor = System.Drawing.Color.Transparent
        Me.P_LifePic0.Location = New System.Drawing.Point(108, 360)
        Me.P_LifePic0.Name = "P_LifePic0"
        Me.P_LifePic0.Size = New System.Drawing.Size(30, 30)
        Me.P_LifePic0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_LifePic0.TabIndex = 112
        Me.P_LifePic0.TabStop = False
        Me.P_LifePic0.Visible = False
        '
        'StaffrollPic
        '
        Me.StaffrollPic.BackColor = System.Drawing.Color.Transparent
        Me.StaffrollPic.Location = New System.Drawing.Point(360, 216)
        Me.StaffrollPic.Name = "StaffrollPic"
        Me.StaffrollPic.Size = New System.Drawing.Size(30, 30)
        Me.StaffrollPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.StaffrollPic.TabIndex = 124
        Me.StaffrollPic.TabStop = False
        Me.StaffrollPic.Visible = False
        '
        'TempStaffrollPic
        '
        Me.TempStaffrollPic.BackColor = System.Drawing.Color.Transparent
        Me.TempStaffrollPic.Location = New System.Drawing.Point(396, 216)
        Me.TempStaffrollPic.Name = "TempStaffrollPic"
        Me.TempStaffrollPic.Size = New System.Drawing.Size(30, 30)
        Me.TempStaffrollPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TempStaffrollPic.TabIndex = 125
        Me.TempStaffrollPic.TabStop = False
        Me.TempStaffrollPic.Visible = False
        '
        'FramePic
        '
        Me.FramePic.BackColor = System.Drawing.Color.Transparent
        Me.FramePic.Location = New System.Drawing.Point(324, 216)
        Me.FramePic.Name = "FramePic"
        Me.FramePic.Size = New System.Drawing.Size(30, 30)
        Me.FramePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.FramePic.TabIndex = 126
        Me.FramePic.TabStop = False
        Me.FramePic.Visible = False
        '
        'InfoWndPic
        '
        Me.InfoWndPic.BackColor = System.Drawing.Color.Transparent
        Me.InfoWndPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InfoWndPic.Location = New System.Drawing.Point(108, 108)
        Me.InfoWndPic.Name = "InfoWndPic"
        Me.InfoWndPic.Size = New System.Drawing.Size(30, 30)
        Me.InfoWndPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.InfoWndPic.TabIndex = 127
        Me.InfoWndPic.TabStop = False
        Me.InfoWndPic.Visible = False
        '
        'InfoWndBgPic
        '
        Me.InfoWndBgPic.BackColor = System.Drawing.Color.Transparent
        Me.InfoWndBgPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoWndBgPic.Location = New System.Drawing.Point(144, 108)
        Me.InfoWndBgPic.Name = "InfoWndBgPic"
        Me.InfoWndBgPic.Size = New System.Drawing.Size(30, 30)
        Me.InfoWndBgPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.InfoWndBgPic.TabIndex = 128
        Me.InfoWndBgPic.TabStop = False
        Me.InfoWndBgPic.Visible = False
        '
        'TempInfoWndPic
        '
        Me.TempInfoWndPic.BackColor = System.Drawing.Color.Transparent
        Me.TempInfoWndPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.TempInfoWndPic.Location = New System.Drawing.Point(180, 108)
        Me.TempInfoWndPic.Name = "TempInfoWndPic"
        Me.TempInfoWndPic.Size = New System.Drawing.Size(30, 30)
        Me.TempInfoWndPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TempInfoWndPic.TabIndex = 129
        Me.TempInfoWndPic.TabStop = False
        Me.TempInfoWndPic.Visible = False
        '
        'InfoFramePic
        '
        Me.InfoFramePic.BackColor = System.Drawing.Color.Transparent
        Me.InfoFramePic.Location = New System.Drawing.Point(216, 108)
        Me.InfoFramePic.Name = "InfoFramePic"
        Me.InfoFramePic.Size = New System.Drawing.Size(30, 30)
        Me.InfoFramePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.InfoFramePic.TabIndex = 130
        Me.InfoFramePic.TabStop = False
        Me.InfoFramePic.Visible = False
        '
        'TempSelectBtnPic
        '
        Me.TempSelectBtnPic.BackColor = System.Drawing.Color.Transparent
        Me.TempSelectBtnPic.Location = New System.Drawing.Point(36, 108)
        Me.TempSelectBtnPic.Name = "TempSelectBtnPic"
        Me.TempSelectBtnPic.Size = New System.Drawing.Size(30, 30)
        Me.TempSelectBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TempSelectBtnPic.TabIndex = 131
        Me.TempSelectBtnPic.TabStop = False
        Me.TempSelectBtnPic.Visible = False
        '
        'CharDecidPic
        '
        Me.CharDecidPic.BackColor = System.Drawing.Color.Transparent
        Me.CharDecidPic.Location = New System.Drawing.Point(288, 108)
        Me.CharDecidPic.Name = "CharDecidPic"
        Me.CharDecidPic.Size = New System.Drawing.Size(30, 30)
        Me.CharDecidPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CharDecidPic.TabIndex = 133
        Me.CharDecidPic.TabStop = False
        Me.CharDecidPic.Visible = False
        '
        'CharInfoPic
        '
        Me.CharInfoPic.BackColor = System.Drawing.Color.Transparent
        Me.CharInfoPic.Location = New System.Drawing.Point(252, 108)
        Me.CharInfoPic.Name = "CharInfoPic"
        Me.CharInfoPic.Size = New System.Drawing.Size(30, 30)
        Me.CharInfoPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CharInfoPic.TabIndex = 132
        Me.CharInfoPic.TabStop = False
        Me.CharInfoPic.Visible = False
        '
        'TempInfoWndBgPic
        '
        Me.TempInfoWndBgPic.BackColor = System.Drawing.Color.Transparent
        Me.TempInfoWndBgPic.Location = New System.Drawing.Point(36, 144)
        Me.TempInfoWndBgPic.Name = "TempInfoWndBgPic"
        Me.TempInfoWndBgPic.Size = New System.Drawing.Size(30, 30)
        Me.TempInfoWndBgPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TempInfoWndBgPic.TabIndex = 134
        Me.TempInfoWndBgPic.TabStop = False
        Me.TempInfoWndBgPic.Visible = False
        '
        'SeepTimer1
        '
        Me.SeepTimer1.Interval = 1000
        '
        'MsgVoiceWaitTimer
        '
        Me.MsgVoiceWaitTimer.Interval = 10
        '
        'SeepTimer2
        '
        Me.SeepTimer2.Interval = 1000
        '
        'EventScript
        '
        Me.EventScript.FormattingEnabled = True
        Me.EventScript.ItemHeight = 12
        Me.EventScript.Location = New System.Drawing.Point(-1, 288)
        Me.EventScript.Name = "EventScript"
        Me.EventScript.Size = New System.Drawing.Size(67, 16)
        Me.EventScript.TabIndex = 1
        Me.EventScript.Visible = False
        '
        'RandamDrawTimer
        '
        '
        'LR_RandamDrawTimer
        '
        '
        'LimitTimer
        '
        '
        'StaffrollTimer
        '
        Me.StaffrollTimer.Interval = 5000
        '
        'GameOverPic
        '
        Me.GameOverPic.BackColor = System.Drawing.Color.Transparent
        Me.GameOverPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GameOverPic.Location = New System.Drawing.Point(0, 252)
        Me.GameOverPic.Name = "GameOverPic"
        Me.GameOverPic.Size = New System.Drawing.Size(30, 30)
        Me.GameOverPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.GameOverPic.TabIndex = 136
        Me.GameOverPic.TabStop = False
        Me.GameOverPic.Visible = False
        '
        'CenterStandPic
        '
        Me.CenterStandPic.BackColor = System.Drawing.Color.Transparent
        Me.CenterStandPic.Location = New System.Drawing.Point(108, 432)
        Me.CenterStandPic.Name = "CenterStandPic"
        Me.CenterStandPic.Size = New System.Drawing.Size(30, 30)
        Me.CenterStandPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CenterStandPic.TabIndex = 137
        Me.CenterStandPic.TabStop = False
        Me.CenterStandPic.Visible = False
        '
        'LeftStandPic
        '
        Me.LeftStandPic.BackColor = System.Drawing.Color.Transparent
        Me.LeftStandPic.Location = New System.Drawing.Point(144, 432)
        Me.LeftStandPic.Name = "LeftStandPic"
        Me.LeftStandPic.Size = New System.Drawing.Size(30, 30)
        Me.LeftStandPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LeftStandPic.TabIndex = 138
        Me.LeftStandPic.TabStop = False
        Me.LeftStandPic.Visible = False
        '
        'RightStandPic
        '
        Me.RightStandPic.BackColor = System.Drawing.Color.Transparent
        Me.RightStandPic.Location = New System.Drawing.Point(180, 432)
        Me.RightStandPic.Name = "RightStandPic"
        Me.RightStandPic.Size = New System.Drawing.Size(30, 30)
        Me.RightStandPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.RightStandPic.TabIndex = 139
        Me.RightStandPic.TabStop = False
        Me.RightStandPic.Visible = False
        '
        'BackupMainPic
        '
        Me.BackupMainPic.BackColor = System.Drawing.Color.Transparent
        Me.BackupMainPic.Location = New System.Drawing.Point(36, 252)
        Me.BackupMainPic.Name = "BackupMainPic"
        Me.BackupMainPic.Size = New System.Drawing.Size(30, 30)
        Me.BackupMainPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.BackupMainPic.TabIndex = 140
        Me.BackupMainPic.TabStop = False
        Me.BackupMainPic.Visible = False
        '
        'SelectEffectTimer
        '
        '
        'ExeEventScript
        '
        Me.ExeEventScript.FormattingEnabled = True
        Me.ExeEventScript.ItemHeight = 12
        Me.ExeEventScript.Location = New System.Drawing.Point(-1, 310)
        Me.ExeEventScript.Name = "ExeEventScript"
        Me.ExeEventScript.Size = New System.Drawing.Size(67, 16)
        Me.ExeEventScript.TabIndex = 2
        Me.ExeEventScript.Visible = False
        '
        'MorePic
        '
        Me.MorePic.BackColor = System.Drawing.Color.Transparent
        Me.MorePic.Cursor = System.Windows.Forms.Cursors.Default
        Me.MorePic.Location = New System.Drawing.Point(36, 368)
        Me.MorePic.Name = "MorePic"
        Me.MorePic.Size = New System.Drawing.Size(30, 30)
        Me.MorePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MorePic.TabIndex = 142
        Me.MorePic.TabStop = False
        Me.MorePic.Visible = False
        '
        'MoreYesPic
        '
        Me.MoreYesPic.BackColor = System.Drawing.Color.Transparent
        Me.MoreYesPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.MoreYesPic.Location = New System.Drawing.Point(0, 404)
        Me.MoreYesPic.Name = "MoreYesPic"
        Me.MoreYesPic.Size = New System.Drawing.Size(30, 30)
        Me.MoreYesPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MoreYesPic.TabIndex = 143
        Me.MoreYesPic.TabStop = False
        Me.MoreYesPic.Visible = False
        '
        'MoreNoPic
        '
        Me.MoreNoPic.BackColor = System.Drawing.Color.Transparent
        Me.MoreNoPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.MoreNoPic.Location = New System.Drawing.Point(36, 404)
        Me.MoreNoPic.Name = "MoreNoPic"
        Me.MoreNoPic.Size = New System.Drawing.Size(30, 30)
        Me.MoreNoPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MoreNoPic.TabIndex = 144
        Me.MoreNoPic.TabStop = False
        Me.MoreNoPic.Visible = False
        '
        'PW_FacePic
        '
        Me.PW_FacePic.BackColor = System.Drawing.Color.Transparent
        Me.PW_FacePic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PW_FacePic.Location = New System.Drawing.Point(108, 324)
        Me.PW_FacePic.Name = "PW_FacePic"
        Me.PW_FacePic.Size = New System.Drawing.Size(30, 30)
        Me.PW_FacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PW_FacePic.TabIndex = 208
        Me.PW_FacePic.TabStop = False
        Me.PW_FacePic.Visible = False
        '
        'CW_FacePic
        '
        Me.CW_FacePic.BackColor = System.Drawing.Color.Transparent
        Me.CW_FacePic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CW_FacePic.Location = New System.Drawing.Point(144, 324)
        Me.CW_FacePic.Name = "CW_FacePic"
        Me.CW_FacePic.Size = New System.Drawing.Size(30, 30)
        Me.CW_FacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CW_FacePic.TabIndex = 209
        Me.CW_FacePic.TabStop = False
        Me.CW_FacePic.Visible = False
        '
        'DrawFacePic
        '
        Me.DrawFacePic.BackColor = System.Drawing.Color.Transparent
        Me.DrawFacePic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DrawFacePic.Location = New System.Drawing.Point(180, 324)
        Me.DrawFacePic.Name = "DrawFacePic"
        Me.DrawFacePic.Size = New System.Drawing.Size(30, 30)
        Me.DrawFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.DrawFacePic.TabIndex = 210
        Me.DrawFacePic.TabStop = False
        Me.DrawFacePic.Visible = False
        '
        'MoreFacePic
        '
        Me.MoreFacePic.BackColor = System.Drawing.Color.Transparent
        Me.MoreFacePic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MoreFacePic.Location = New System.Drawing.Point(216, 324)
        Me.MoreFacePic.Name = "MoreFacePic"
        Me.MoreFacePic.Size = New System.Drawing.Size(30, 30)
        Me.MoreFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MoreFacePic.TabIndex = 211
        Me.MoreFacePic.TabStop = False
        Me.MoreFacePic.Visible = False
        '
        'MoreYesFacePic
        '
        Me.MoreYesFacePic.BackColor = System.Drawing.Color.Transparent
        Me.MoreYesFacePic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MoreYesFacePic.Location = New System.Drawing.Point(252, 324)
        Me.MoreYesFacePic.Name = "MoreYesFacePic"
        Me.MoreYesFacePic.Size = New System.Drawing.Size(30, 30)
        Me.MoreYesFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MoreYesFacePic.TabIndex = 212
        Me.MoreYesFacePic.TabStop = False
        Me.MoreYesFacePic.Visible = False
        '
        'MoreNoFacePic
        '
        Me.MoreNoFacePic.BackColor = System.Drawing.Color.Transparent
        Me.MoreNoFacePic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MoreNoFacePic.Location = New System.Drawing.Point(288, 324)
        Me.MoreNoFacePic.Name = "MoreNoFacePic"
        Me.MoreNoFacePic.Size = New System.Drawing.Size(30, 30)
        Me.MoreNoFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MoreNoFacePic.TabIndex = 213
        Me.MoreNoFacePic.TabStop = False
        Me.MoreNoFacePic.Visible = False
        '
        'TempTittleBtnPic
        '
        Me.TempTittleBtnPic.BackColor = System.Drawing.Color.Transparent
        Me.TempTittleBtnPic.Location = New System.Drawing.Point(0, 36)
        Me.TempTittleBtnPic.Name = "TempTittleBtnPic"
        Me.TempTittleBtnPic.Size = New System.Drawing.Size(30, 30)
        Me.TempTittleBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TempTittleBtnPic.TabIndex = 214
        Me.TempTittleBtnPic.TabStop = False
        Me.TempTittleBtnPic.Visible = False
        '
        'StartPic
        '
        Me.StartPic.BackColor = System.Drawing.Color.Transparent
        Me.StartPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartPic.Location = New System.Drawing.Point(108, 36)
        Me.StartPic.Name = "StartPic"
        Me.StartPic.Size = New System.Drawing.Size(30, 30)
        Me.StartPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.StartPic.TabIndex = 215
        Me.StartPic.TabStop = False
        Me.StartPic.Tag = "0"
        Me.StartPic.Visible = False
        '
        'ExitPic
        '
        Me.ExitPic.BackColor = System.Drawing.Color.Transparent
        Me.ExitPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitPic.Location = New System.Drawing.Point(144, 36)
        Me.ExitPic.Name = "ExitPic"
        Me.ExitPic.Size = New System.Drawing.Size(30, 30)
        Me.ExitPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ExitPic.TabIndex = 216
        Me.ExitPic.TabStop = False
        Me.ExitPic.Tag = "0"
        Me.ExitPic.Visible = False
        '
        'ExtraPic
        '
        Me.ExtraPic.BackColor = System.Drawing.Color.Transparent
        Me.ExtraPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExtraPic.Location = New System.Drawing.Point(180, 36)
        Me.ExtraPic.Name = "ExtraPic"
        Me.ExtraPic.Size = New System.Drawing.Size(30, 30)
        Me.ExtraPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ExtraPic.TabIndex = 217
        Me.ExtraPic.TabStop = False
        Me.ExtraPic.Tag = "2"
        Me.ExtraPic.Visible = False
        '
        'Ro_StartPic
        '
        Me.Ro_StartPic.BackColor = System.Drawing.Color.Transparent
        Me.Ro_StartPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ro_StartPic.Location = New System.Drawing.Point(216, 36)
        Me.Ro_StartPic.Name = "Ro_StartPic"
        Me.Ro_StartPic.Size = New System.Drawing.Size(30, 30)
        Me.Ro_StartPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Ro_StartPic.TabIndex = 218
        Me.Ro_StartPic.TabStop = False
        Me.Ro_StartPic.Tag = "0"
        Me.Ro_StartPic.Visible = False
        '
        'Ro_ExitPic
        '
        Me.Ro_ExitPic.BackColor = System.Drawing.Color.Transparent
        Me.Ro_ExitPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ro_ExitPic.Location = New System.Drawing.Point(252, 36)
        Me.Ro_ExitPic.Name = "Ro_ExitPic"
        Me.Ro_ExitPic.Size = New System.Drawing.Size(30, 30)
        Me.Ro_ExitPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Ro_ExitPic.TabIndex = 219
        Me.Ro_ExitPic.TabStop = False
        Me.Ro_ExitPic.Tag = "1"
        Me.Ro_ExitPic.Visible = False
        '
        'Ro_ExtraPic
        '
        Me.Ro_ExtraPic.BackColor = System.Drawing.Color.Transparent
        Me.Ro_ExtraPic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ro_ExtraPic.Location = New System.Drawing.Point(288, 36)
        Me.Ro_ExtraPic.Name = "Ro_ExtraPic"
        Me.Ro_ExtraPic.Size = New System.Drawing.Size(30, 30)
        Me.Ro_ExtraPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Ro_ExtraPic.TabIndex = 220
        Me.Ro_ExtraPic.TabStop = False
        Me.Ro_ExtraPic.Tag = "2"
        Me.Ro_ExtraPic.Visible = False
        '
        'FacePic
        '
        Me.FacePic.BackColor = System.Drawing.Color.Transparent
        Me.FacePic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FacePic.Location = New System.Drawing.Point(360, 252)
        Me.FacePic.Name = "FacePic"
        Me.FacePic.Size = New System.Drawing.Size(30, 30)
        Me.FacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.FacePic.TabIndex = 94
        Me.FacePic.TabStop = False
        Me.FacePic.Visible = False
        '
        'PW_Pic
        '
        Me.PW_Pic.BackColor = System.Drawing.Color.Transparent
        Me.PW_Pic.Cursor = System.Windows.Forms.Cursors.Default
        Me.PW_Pic.Location = New System.Drawing.Point(0, 332)
        Me.PW_Pic.Name = "PW_Pic"
        Me.PW_Pic.Size = New System.Drawing.Size(30, 30)
        Me.PW_Pic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PW_Pic.TabIndex = 222
        Me.PW_Pic.TabStop = False
        Me.PW_Pic.Visible = False
        '
        'CW_Pic
        '
        Me.CW_Pic.BackColor = System.Drawing.Color.Transparent
        Me.CW_Pic.Cursor = System.Windows.Forms.Cursors.Default
        Me.CW_Pic.Location = New System.Drawing.Point(36, 332)
        Me.CW_Pic.Name = "CW_Pic"
        Me.CW_Pic.Size = New System.Drawing.Size(30, 30)
        Me.CW_Pic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CW_Pic.TabIndex = 223
        Me.CW_Pic.TabStop = False
        Me.CW_Pic.Visible = False
        '
        'DrawPic
        '
        Me.DrawPic.BackColor = System.Drawing.Color.Transparent
        Me.DrawPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.DrawPic.Location = New System.Drawing.Point(0, 368)
        Me.DrawPic.Name = "DrawPic"
        Me.DrawPic.Size = New System.Drawing.Size(30, 30)
        Me.DrawPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.DrawPic.TabIndex = 224
        Me.DrawPic.TabStop = False
        Me.DrawPic.Visible = False
        '
        'TempFacePic
        '
        Me.TempFacePic.BackColor = System.Drawing.Color.Transparent
        Me.TempFacePic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TempFacePic.Location = New System.Drawing.Point(360, 324)
        Me.TempFacePic.Name = "TempFacePic"
        Me.TempFacePic.Size = New System.Drawing.Size(30, 30)
        Me.TempFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TempFacePic.TabIndex = 225
        Me.TempFacePic.TabStop = False
        Me.TempFacePic.Visible = False
        '
        'BackupFacePic
        '
        Me.BackupFacePic.BackColor = System.Drawing.Color.Transparent
        Me.BackupFacePic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BackupFacePic.Location = New System.Drawing.Point(324, 324)
        Me.BackupFacePic.Name = "BackupFacePic"
        Me.BackupFacePic.Size = New System.Drawing.Size(30, 30)
        Me.BackupFacePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.BackupFacePic.TabIndex = 221
        Me.BackupFacePic.TabStop = False
        Me.BackupFacePic.Visible = False
        '
        'ComChoiceTimer
        '
        Me.ComChoiceTimer.Interval = 2000
        '
        'MoreEffectTimer
        '
        '
        'CLifeCountPic
        '
        Me.CLifeCountPic.BackColor = System.Drawing.Color.Transparent
        Me.CLifeCountPic.Location = New System.Drawing.Point(324, 396)
        Me.CLifeCountPic.Name = "CLifeCountPic"
        Me.CLifeCountPic.Size = New System.Drawing.Size(30, 30)
        Me.CLifeCountPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CLifeCountPic.TabIndex = 227
        Me.CLifeCountPic.TabStop = False
        Me.CLifeCountPic.Visible = False
        '
        'PLifeCountPic
        '
        Me.PLifeCountPic.BackColor = System.Drawing.Color.Transparent
        Me.PLifeCountPic.Location = New System.Drawing.Point(324, 360)
        Me.PLifeCountPic.Name = "PLifeCountPic"
        Me.PLifeCountPic.Size = New System.Drawing.Size(30, 30)
        Me.PLifeCountPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PLifeCountPic.TabIndex = 226
        Me.PLifeCountPic.TabStop = False
        Me.PLifeCountPic.Visible = False
        '
        'TempLifeCountPic
        '
        Me.TempLifeCountPic.BackColor = System.Drawing.Color.Transparent
        Me.TempLifeCountPic.Location = New System.Drawing.Point(360, 360)
        Me.TempLifeCountPic.Name = "TempLifeCountPic"
        Me.TempLifeCountPic.Size = New System.Drawing.Size(30, 30)
        Me.TempLifeCountPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TempLifeCountPic.TabIndex = 228
        Me.TempLifeCountPic.TabStop = False
        Me.TempLifeCountPic.Visible = False
        '
        'FreeLicenseLinkLabel
        '
        Me.FreeLicenseLinkLabel.AutoSize = True
        Me.FreeLicenseLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.FreeLicenseLinkLabel.LinkVisited = True
        Me.FreeLicenseLinkLabel.Location = New System.Drawing.Point(324, 0)
        Me.FreeLicenseLinkLabel.Name = "FreeLicenseLinkLabel"
        Me.FreeLicenseLinkLabel.Size = New System.Drawing.Size(175, 12)
        Me.FreeLicenseLinkLabel.TabIndex = 0
        Me.FreeLicenseLinkLabel.TabStop = True
        Me.FreeLicenseLinkLabel.Text = "Powered by ツクって じゃんけんPon!"
        Me.FreeLicenseLinkLabel.Visible = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(480, 480)
        Me.Controls.Add(Me.TempLifeCountPic)
        Me.Controls.Add(Me.CLifeCountPic)
        Me.Controls.Add(Me.PLifeCountPic)
        Me.Controls.Add(Me.TempFacePic)
        Me.Controls.Add(Me.DrawPic)
        Me.Controls.Add(Me.CW_Pic)
        Me.Controls.Add(Me.PW_Pic)
        Me.Controls.Add(Me.BackupFacePic)
        Me.Controls.Add(Me.Ro_ExtraPic)
        Me.Controls.Add(Me.Ro_ExitPic)
        Me.Controls.Add(Me.Ro_StartPic)
        Me.Controls.Add(Me.ExtraPic)
        Me.Controls.Add(Me.ExitPic)
        Me.Controls.Add(Me.StartPic)
        Me.Controls.Add(Me.TempTittleBtnPic)
        Me.Controls.Add(Me.MoreNoFacePic)
        Me.Controls.Add(Me.MoreYesFacePic)
        Me.Controls.Add(Me.MoreFacePic)
        Me.Controls.Add(Me.DrawFacePic)
        Me.Controls.Add(Me.CW_FacePic)
        Me.Controls.Add(Me.PW_FacePic)
        Me.Controls.Add(Me.MoreNoPic)
        Me.Controls.Add(Me.MoreYesPic)
        Me.Controls.Add(Me.MorePic)
        Me.Controls.Add(Me.ExeEventScript)
        Me.Controls.Add(Me.BackupMainPic)
        Me.Controls.Add(Me.RightStandPic)
        Me.Controls.Add(Me.LeftStandPic)
        Me.Controls.Add(Me.CenterStandPic)
        Me.Controls.Add(Me.PRPic)
        Me.Controls.Add(Me.Ro_ExtraBtnPic)
        Me.Controls.Add(Me.Ro_ExitBtnPic)
        Me.Controls.Add(Me.Ro_StartBtnPic)
        Me.Controls.Add(Me.GameOverPic)
        Me.Controls.Add(Me.EventScript)
        Me.Controls.Add(Me.TempInfoWndBgPic)
        Me.Controls.Add(Me.CharDecidPic)
        Me.Controls.Add(Me.CharInfoPic)
        Me.Controls.Add(Me.TempSelectBtnPic)
        Me.Controls.Add(Me.InfoFramePic)
        Me.Controls.Add(Me.TempInfoWndPic)
        Me.Controls.Add(Me.InfoWndBgPic)
        Me.Controls.Add(Me.InfoWndPic)
        Me.Controls.Add(Me.FramePic)
        Me.Controls.Add(Me.StaffrollPic)
        Me.Controls.Add(Me.TempStaffrollPic)
        Me.Controls.Add(Me.C_LifePic5)
        Me.Controls.Add(Me.C_LifePic4)
        Me.Controls.Add(Me.C_LifePic3)
        Me.Controls.Add(Me.C_LifePic2)
        Me.Controls.Add(Me.C_LifePic1)
        Me.Controls.Add(Me.C_LifePic0)
        Me.Controls.Add(Me.P_LifePic5)
        Me.Controls.Add(Me.P_LifePic4)
        Me.Controls.Add(Me.P_LifePic3)
        Me.Controls.Add(Me.P_LifePic2)
        Me.Controls.Add(Me.P_LifePic1)
        Me.Controls.Add(Me.P_LifePic0)
        Me.Controls.Add(Me.ChoicePic2)
        Me.Controls.Add(Me.ChoicePic1)
        Me.Controls.Add(Me.ChoicePic0)
        Me.Controls.Add(Me.LR_ComChoicePic)
        Me.Controls.Add(Me.C_LeftFacePic)
        Me.Controls.Add(Me.C_RightFacePic)
        Me.Controls.Add(Me.C_CenterFacePic)
        Me.Controls.Add(Me.P_LeftFacePic)
        Me.Controls.Add(Me.TurnsLeftPic)
        Me.Controls.Add(Me.RightChoicePic)
        Me.Controls.Add(Me.LeftChoicePic)
        Me.Controls.Add(Me.ComChoicePic)
        Me.Controls.Add(Me.NoChoicePic2)
        Me.Controls.Add(Me.NoChoicePic1)
        Me.Controls.Add(Me.NoChoicePic0)
        Me.Controls.Add(Me.FacePic)
        Me.Controls.Add(Me.TurnsRightPic)
        Me.Controls.Add(Me.P_RightFacePic)
        Me.Controls.Add(Me.MsgWndPic)
        Me.Controls.Add(Me.TempMsgWndPic)
        Me.Controls.Add(Me.SelectBgPic)
        Me.Controls.Add(Me.TempMainPic)
        Me.Controls.Add(Me.MainPic)
        Me.Controls.Add(Me.TempLaterWndPic)
        Me.Controls.Add(Me.TempMoreWndPic)
        Me.Controls.Add(Me.LaterWndPic)
        Me.Controls.Add(Me.MoreWndPic)
        Me.Controls.Add(Me.FreeLicenseLinkLabel)
        Me.Controls.Add(Me.ExtraBtnPic)
        Me.Controls.Add(Me.ExitBtnPic)
        Me.Controls.Add(Me.StartBtnPic)
        Me.Controls.Add(Me.TittlePic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "無題"
        CType(Me.Ro_ExitBtnPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExitBtnPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ro_StartBtnPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartBtnPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TittlePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ro_ExtraBtnPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExtraBtnPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempLaterWndPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempMoreWndPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LaterWndPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MoreWndPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempMainPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectBgPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsgWndPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempMsgWndPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LR_ComChoicePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C_LeftFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C_RightFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C_CenterFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_LeftFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TurnsLeftPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightChoicePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftChoicePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComChoicePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NoChoicePic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NoChoicePic1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NoChoicePic0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TurnsRightPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_RightFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChoicePic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChoicePic1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChoicePic0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C_LifePic5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C_LifePic4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C_LifePic3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C_LifePic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C_LifePic1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C_LifePic0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_LifePic5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_LifePic4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_LifePic3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_LifePic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_LifePic1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_LifePic0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StaffrollPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempStaffrollPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FramePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoWndPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoWndBgPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempInfoWndPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoFramePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempSelectBtnPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CharDecidPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CharInfoPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempInfoWndBgPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GameOverPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CenterStandPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftStandPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightStandPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BackupMainPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MorePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MoreYesPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MoreNoPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PW_FacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CW_FacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DrawFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MoreFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MoreYesFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MoreNoFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempTittleBtnPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExitPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExtraPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ro_StartPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ro_ExitPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ro_ExtraPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PW_Pic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CW_Pic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DrawPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BackupFacePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CLifeCountPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PLifeCountPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempLifeCountPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
