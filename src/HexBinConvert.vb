''' <summary>
''' 16進2進変換クラス
''' </summary>
''' <remarks></remarks>
Public Class HexBinConvert
    ''' <summary>
    ''' 16進数を文字列に変換する
    ''' </summary>
    ''' <param name="strHex">16進数(A0B0C0D0...)</param>
    ''' <returns>文字列</returns>
    ''' <remarks></remarks>
    Public Shared Function HexToString(ByVal strHex As String) As String
        ' Input is read two characters at a time, so an odd-length string makes the final
        ' Substring(i, 2) throw; an empty string skips the loop and returns "".
        Dim i As Integer
        Dim HexToStr As String = ""

        'ASCIIに変換
        For i = 0 To strHex.Length - 1 Step 2
            Dim strTemp, StrHex2 As String
            Dim j As Integer

            ' Each pair is one byte, high digit first; inverting each of its two digits gives the
            ' same result as 255 minus the byte's value.
            StrHex2 = strHex.Substring(i, 2)
            strTemp = ""

            For j = 0 To 1
                Dim strBin, strBin2 As String
                Dim k As Integer

                ' Only lowercase a to f and 0 to 9 are matched in HexToBin, and any other
                ' character gets no result from it.
                strBin = HexToBin(StrHex2.Substring(j, 1))
                strBin2 = ""

                '0と1を反転させる
                For k = 0 To 3
                    ' The one-character string is compared with the number 0 by converting it to a
                    ' number, so "0" matches and "1" does not.
                    If strBin.Substring(k, 1) = 0 Then
                        strBin2 = strBin2 & "1"
                    Else
                        strBin2 = strBin2 & "0"
                    End If
                Next k

                ' strBin2 always holds exactly four 0/1 characters, so BinToHex always finds a
                ' match. Example: "9e" gives 1001→0110 = "6" and 1110→0001 = "1", so strTemp is
                ' "61".
                strTemp = strTemp & BinToHex(strBin2)
            Next j

            ' Each pair becomes one character, taken from the byte's value after inversion.
            HexToStr = HexToStr & Chr(Convert.ToInt32(strTemp, 16))
        Next i

        Return HexToStr
    End Function

    ''' <summary>
    ''' 16進数を2進数に変換する
    ''' </summary>
    ''' <param name="Hex">16進数(A)</param>
    ''' <returns>2進数(1010)</returns>
    ''' <remarks></remarks>
    Private Shared Function HexToBin(ByVal Hex As String) As String
        ' Returns four characters, most significant bit first, so HexToString can index bits 0 to
        ' 3 in order.
        Select Case Hex
            Case "0"
                Return "0000"

            Case "1"
                Return "0001"

            Case "2"
                Return "0010"

            Case "3"
                Return "0011"

            Case "4"
                Return "0100"

            Case "5"
                Return "0101"

            Case "6"
                Return "0110"

            Case "7"
                Return "0111"

            Case "8"
                Return "1000"

            Case "9"
                Return "1001"

            Case "a"
                Return "1010"

            Case "b"
                Return "1011"

            Case "c"
                Return "1100"

            Case "d"
                Return "1101"

            Case "e"
                Return "1110"

            Case "f"
                Return "1111"
        End Select
    End Function

    ''' <summary>
    ''' 2進数を16進数に変換する
    ''' </summary>
    ''' <param name="Bin">2進数(1010)</param>
    ''' <returns>16進数(A)</returns>
    ''' <remarks></remarks>
    Private Shared Function BinToHex(ByVal Bin As String) As String
        ' Emits lowercase digits, matching the only letter forms HexToBin accepts, and
        ' Convert.ToInt32 with base 16 reads them either way.
        Select Case Bin
            Case "0000"
                Return "0"

            Case "0001"
                Return "1"

            Case "0010"
                Return "2"

            Case "0011"
                Return "3"

            Case "0100"
                Return "4"

            Case "0101"
                Return "5"

            Case "0110"
                Return "6"

            Case "0111"
                Return "7"

            Case "1000"
                Return "8"

            Case "1001"
                Return "9"

            Case "1010"
                Return "a"

            Case "1011"
                Return "b"

            Case "1100"
                Return "c"

            Case "1101"
                Return "d"

            Case "1110"
                Return "e"

            Case "1111"
                Return "f"
        End Select

    End Function
End Class
