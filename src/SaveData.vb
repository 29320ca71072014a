' Plain container of save fields: version, title, event names, jagged arrays of object names and
' flags, and three clear flags.
Imports System

Public Class SaveData
    Public VersionInfo As Integer
    Public GameTittle As String

    'セーブするイベント名
    Public SaveEventName() As String
    'セーブするオブジェクト名
    Public SaveLabelName()() As String
    'セーブするオブジェクトフラグ
    Public SaveLabelFlag()() As Boolean

    'セーブするゲームクリアフラグ
    Public GameClearFlag(2) As Boolean
End Class
