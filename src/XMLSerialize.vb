' Saves and loads UserSetting and SaveData objects as XML files through XmlSerializer. Each save
' overwrites the target file, and each load replaces the caller's variable through ByRef.
Imports System.IO
Imports System.Xml.Serialization

Public Class XmlSerialize

#Region "UserSetting"
    ''' <summary>
    ''' FileMode.Create empties an existing file before writing, so a shorter document leaves no old
    ''' bytes behind.
    ''' </summary>
    Public Shared Sub U_Serialize(ByVal FilePath As String, ByVal us As UserSetting)
        'インスタンス生成
        Dim Sr As XmlSerializer = New XmlSerializer(GetType(UserSetting))
        'ファイルが作成されるフォルダ、ファイル名を指定するFileStreamオブジェクトの生成
        Dim FS As New FileStream(FilePath, FileMode.Create)
        '書き込めるファイルが既に存在している場合は、上書きする。
        'シリアライズ
        Sr.Serialize(FS, us)
        FS.Close()
    End Sub
    ''' <summary>
    ''' The caller's variable is replaced only when deserialization succeeds; a missing file makes
    ''' FileMode.Open throw and leaves us unchanged.
    ''' </summary>
    Public Shared Sub U_DeSerialize(ByVal FilePath As String, ByRef us As UserSetting)
        'XmlSerializerオブジェクトを生成
        Dim Sr As XmlSerializer = New XmlSerializer(GetType(UserSetting))
        'ファイルが開かれるフォルダ、ファイル名を指定するFileStreamオブジェクトの生成
        ' Using closes the file even when the read throws, so a damaged file stays writable.
        Using FS As New FileStream(FilePath, FileMode.Open)
            'デシリアライズ
            us = DirectCast(Sr.Deserialize(FS), UserSetting)
            'ファイルを閉じる
        End Using
    End Sub


#End Region

#Region "NewSaveData"
    ''' <summary>
    ''' Follows the same pattern as U_Serialize, with a serializer built for SaveData.
    ''' </summary>
    Public Shared Sub S_Serialize(ByVal FilePath As String, ByVal sd As SaveData)
        'インスタンス生成
        Dim Sr As XmlSerializer = New XmlSerializer(GetType(SaveData))
        'ファイルが作成されるフォルダ、ファイル名を指定するFileStreamオブジェクトの生成
        Dim FS As New FileStream(FilePath, FileMode.Create)
        'シリアライズ
        Sr.Serialize(FS, sd)
        FS.Close()
    End Sub
    ''' <summary>
    ''' As in U_DeSerialize, sd keeps its old value if opening or reading throws.
    ''' </summary>
    Public Shared Sub S_DeSerialize(ByVal FilePath As String, ByRef sd As SaveData)
        'XmlSerializerオブジェクトを生成
        Dim Sr As XmlSerializer = New XmlSerializer(GetType(SaveData))
        'ファイルを開く
        Using FS As New FileStream(FilePath, FileMode.Open)
            'デシリアライズ
            sd = DirectCast(Sr.Deserialize(FS), SaveData)
            'ファイルを閉じる
        End Using
    End Sub

#End Region

End Class
