' Stand-in for the separate game editor that builds a game folder for the player. It is not
' part of the player: it turns the plain sample game beside it (GameSetting.txt, EventScript.txt)
' into a Data folder (GameSetting.dat, EventScript.dat, UserSetting.dat, Img, BGM, SE, Voice),
' encrypted the way Crypto.Decryption reads it. Every picture is a blank placeholder of one flat
' colour and every sound a short silent WAV file.
' Usage: Editor.exe <sample folder> <folder of Velnonor.exe>
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Velnonor

Public Module Editor
    'MainForm と同じ二つのコード(鍵は実行時に HexBinConvert で作る)
    Private ReadOnly Key As String = HexBinConvert.HexToString("9bc6ae8992bb8887a8cc" & "8ab890bcbbc7b7aecdac8a9597ca8b")
    Private DataPath As String

    Sub Main(ByVal args() As String)
        Dim sample As String = args(0)
        DataPath = Path.Combine(args(1), "Data")
        For Each folder As String In {"", "Img", "BGM", "SE", "Voice"}
            Directory.CreateDirectory(Path.Combine(DataPath, folder))
        Next

        Dim setting As String = File.ReadAllText(Path.Combine(sample, "GameSetting.txt"), Encoding.UTF8)
        Dim script As String = File.ReadAllText(Path.Combine(sample, "EventScript.txt"), Encoding.UTF8)
        WriteEncrypted("GameSetting.dat", Encoding.Default.GetBytes(setting))
        WriteEncrypted("EventScript.dat", Encoding.Default.GetBytes(script))

        Dim us As New UserSetting
        us.VersionInfo = 111
        us.BGMVolume = 800
        us.SEVolume = 800
        us.MsgSpeed = 20
        Dim temp As String = Path.GetTempFileName()
        XmlSerialize.U_Serialize(temp, us)
        WriteEncrypted("UserSetting.dat", File.ReadAllBytes(temp))
        File.Delete(temp)

        For Each line As String In (setting & vbLf & script).Split(New Char() {ControlChars.Cr, ControlChars.Lf})
            Dim n As Integer = line.IndexOf(";")
            If n > 0 Then AddResources(line.Remove(n), line.Substring(n + 1))
        Next
    End Sub

    '設定・スクリプトの一行が指す画像とサウンドを作る
    Private Sub AddResources(ByVal name As String, ByVal value As String)
        Dim files As New List(Of String)
        For Each f As String In value.Split(New String() {"<p>"}, StringSplitOptions.None)
            If f.EndsWith(",true") Then f = f.Remove(f.Length - 5)
            If name = "set_stand_img" Then f = f.Remove(f.LastIndexOf(","))
            If f.Contains(".") Then files.Add(f)
        Next
        For Each f As String In files
            If name.Contains("_img") Then
                WriteEncrypted(Path.Combine("Img", f), Placeholder(f))
            ElseIf name.EndsWith("_se") Then
                File.WriteAllBytes(Path.Combine(DataPath, "SE", f), Silence())
            ElseIf name.EndsWith("_bgm") Then
                WriteEncrypted(Path.Combine("BGM", f), Silence())
            ElseIf name.Contains("voice") Then
                WriteEncrypted(Path.Combine("Voice", f), Silence())
            End If
        Next
    End Sub

    '名前ごとに一色の画像
    Private Function Placeholder(ByVal name As String) As Byte()
        Dim h As Integer = 0
        For Each c As Char In name
            h = (h * 31 + AscW(c)) And &HFFFFFF
        Next
        Using bmp As New Bitmap(32, 32), g As Graphics = Graphics.FromImage(bmp), ms As New MemoryStream
            g.Clear(Color.FromArgb(255, (h >> 16) And 255, (h >> 8) And 255, h And 255))
            bmp.Save(ms, ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    '0.1 秒の無音 WAV (8kHz, 8bit, mono)
    Private Function Silence() As Byte()
        Using ms As New MemoryStream, w As New BinaryWriter(ms)
            w.Write(Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + 800) : w.Write(Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write(Encoding.ASCII.GetBytes("data")) : w.Write(800) : w.Write(Enumerable.Repeat(CByte(128), 800).ToArray())
            Return ms.ToArray()
        End Using
    End Function

    'Crypto と同じ鍵・IV の導き方で暗号化して Data 以下に書く
    Private Sub WriteEncrypted(ByVal relPath As String, ByVal data As Byte())
        Dim alg As New RijndaelManaged
        Dim keyBytes As Byte() = Encoding.UTF8.GetBytes(Key)
        alg.Key = Fold(keyBytes, alg.Key.Length)
        alg.IV = Fold(keyBytes, alg.IV.Length)
        Using fs As New FileStream(Path.Combine(DataPath, relPath), FileMode.Create), cs As New CryptoStream(fs, alg.CreateEncryptor, CryptoStreamMode.Write)
            cs.Write(data, 0, data.Length)
        End Using
    End Sub

    Private Function Fold(ByVal bytes As Byte(), ByVal size As Integer) As Byte()
        Dim result(size - 1) As Byte
        For i As Integer = 0 To bytes.Length - 1
            result(i Mod size) = result(i Mod size) Xor bytes(i)
        Next
        Return result
    End Function
End Module
