''' <summary>
''' UserSetting.ScreenMode の値(Resize.FormResize が切り替える)
''' </summary>
Public Enum ScreenMode As Short
    Window = 0          'ウインドウモード
    FullScreen = 1      'フルスクリーンモード
End Enum
