''' <summary>
''' Shared helpers for markup in message text. One splits a message at each "&lt;p&gt;" into an
''' array, and the other turns each "&lt;br&gt;" into a CRLF line break.
''' </summary>
Public Class MsgString

    ''' <summary>
    ''' Returns the last index filled, so the array holds one more piece than the result. For
    ''' example, "a&lt;p&gt;b&lt;p&gt;" fills {"a","b",""} and returns 2, and empty input gives {""}
    ''' and 0.
    ''' </summary>
    Public Shared Function MsgPreservation(ByVal MsgLine As String, ByRef TempArray() As String) As Integer

        Dim arrayIndex As Integer
        Dim IndexStr As Integer
        Dim FlowFlag As Boolean = False

        arrayIndex = 0
        ReDim TempArray(arrayIndex)

        While FlowFlag = False
            IndexStr = MsgLine.IndexOf("<p>")
            If IndexStr > -1 Then
                TempArray(arrayIndex) = MsgLine.Remove(IndexStr)
                MsgLine = MsgLine.Substring(IndexStr + 3)
                arrayIndex += 1
                ReDim Preserve TempArray(arrayIndex)
            ElseIf IndexStr = -1 Then
                TempArray(arrayIndex) = MsgLine
                FlowFlag = True
            End If
        End While

        Return arrayIndex

    End Function
    Public Shared Function LineFeedConversion(ByVal MsgLine As String) As String

        Dim FlowFlag As Boolean = False
        Dim IndexStr As Integer
        Dim TempString As String

        While FlowFlag = False
            IndexStr = MsgLine.IndexOf("<br>")

            If IndexStr > -1 Then
                TempString = MsgLine.Remove(IndexStr)
                ' Each pass replaces the first tag left, and the loop stops when none remains, so
                ' "x<br>y" becomes "x", CRLF, "y".
                MsgLine = TempString & vbCrLf & MsgLine.Substring(IndexStr + 4)
            ElseIf IndexStr = -1 Then
                FlowFlag = True
            End If
        End While

        Return MsgLine

    End Function
End Class
