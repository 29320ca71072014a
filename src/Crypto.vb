' Encrypts a file from the temp folder into the local app folder, and decrypts a file from a given
' folder back into the temp folder, keeping the file name each way. Both directions use
' RijndaelManaged with its default 256-bit key, 128-bit block, CBC mode and PKCS7 padding. Key and
' IV both come from the same UTF-8 string through ResizeBytesArray, so decryption needs the exact
' string used to encrypt.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class Crypto
    Public Shared Sub Encryption(ByVal fileName As String, ByVal key As String)
        Dim EncFs As New FileStream(MainForm.TempFolderPath & "\" & fileName, FileMode.Open, FileAccess.Read)
        Dim EncData As Byte()

        ' The whole file is read in one call into an array of its exact length; an empty file
        ' gives a zero-length array, which still encrypts to one padding block.
        ReDim EncData(0 To (EncFs.Length - 1))
        EncFs.Read(EncData, 0, EncData.Length)
        EncFs.Close()

        Dim Alg As New RijndaelManaged
        Dim KeyArray As Byte() = Encoding.UTF8.GetBytes(key)

        Alg.Key = ResizeBytesArray(KeyArray, Alg.Key.Length)
        Alg.IV = ResizeBytesArray(KeyArray, Alg.IV.Length)

        Dim Fs As New FileStream(MainForm.LocalAppFolderPath & "\" & fileName, FileMode.Create, FileAccess.Write)
        Dim Trans As ICryptoTransform = Alg.CreateEncryptor
        Dim Encryption As New CryptoStream(Fs, Trans, CryptoStreamMode.Write)

        Encryption.Write(EncData, 0, EncData.Length)

        ' Closing the CryptoStream writes the final padded block and also closes Fs.
        Encryption.Close()
        Fs.Close()
    End Sub

    Public Shared Sub Decryption(ByVal decFolderPath As String, ByVal fileName As String, ByVal key As String)
        Dim Alg As New RijndaelManaged
        Dim KeyArray As Byte() = Encoding.UTF8.GetBytes(key)

        Alg.Key = ResizeBytesArray(KeyArray, Alg.Key.Length)
        Alg.IV = ResizeBytesArray(KeyArray, Alg.IV.Length)

        Dim Fs As New FileStream(decFolderPath & "\" & fileName, FileMode.Open, FileAccess.Read)

        Dim Trans As ICryptoTransform = Alg.CreateDecryptor
        Dim Decryption As New CryptoStream(Fs, Trans, CryptoStreamMode.Read)

        Dim DecFs As New FileStream(MainForm.TempFolderPath & "\" & fileName, FileMode.Create, FileAccess.Write)
        Dim DecData As Byte()
        Dim DecRead As Integer

        ReDim DecData(0 To 255)

        ' Read returns 0 only at the end of the stream, so this copies 256-byte chunks until the
        ' whole file is written. A wrong key or a damaged file throws in Read; both files are
        ' closed all the same.
        Try
            Do
                DecRead = Decryption.Read(DecData, 0, DecData.Length)

                If DecRead > 0 Then
                    DecFs.Write(DecData, 0, DecRead)
                End If
            Loop While 0 < DecRead

            Decryption.Close()
        Finally
            Fs.Close()
            DecFs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fits the key bytes to newSize: shorter input is copied and zero-padded, longer input is
    ''' XOR-folded round the array. With 40 bytes and newSize 32, bytes 0 to 31 are copied, then
    ''' bytes 32 to 39 are XORed into positions 0 to 7.
    ''' </summary>
    Private Shared Function ResizeBytesArray(ByVal bytes As Byte(), ByVal newSize As Integer) As Byte()
        Dim newBytes As Byte()
        Dim i As Integer
        Dim j As Integer
        Dim shortStartIndex As Integer

        ReDim newBytes(0 To newSize - 1)

        If bytes.Length <= newSize Then
            For i = 0 To bytes.Length - 1 Step 1
                newBytes(i) = bytes(i)
            Next
        Else
            shortStartIndex = 0

            For j = 0 To bytes.Length - 1 Step 1
                newBytes(shortStartIndex) = newBytes(shortStartIndex) Xor bytes(j)
                shortStartIndex += 1

                If shortStartIndex >= newBytes.Length Then
                    shortStartIndex = 0
                End If
            Next
        End If

        Return newBytes
    End Function
End Class
