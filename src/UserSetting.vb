''' <summary>
''' Public fields hold user preferences for XML serialization; TrueEndFlag(2) declares three flags,
''' indexed 0 to 2.
''' </summary>
Public Class UserSetting

    Public VersionInfo As Integer = 100
    Public BGMVolume As Integer
    Public SEVolume As Integer
    Public VoiceVolume As Integer
    Public ScreenMode As Int16 = 0
    Public MsgSpeed As Integer = 0
    Public GameTittle As String
    Public TrueEndFlag(2) As Boolean

End Class
