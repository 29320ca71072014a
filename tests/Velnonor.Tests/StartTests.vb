Imports System.IO
Imports System.Windows.Forms
Imports Xunit

<Collection("Player")>
Public Class StartTests
    <Fact>
    Public Sub WithoutGameFolderWarnsAndCloses()
        Game(False)
        OnUi(Sub()
                 Dim f = Form
                 Dim seen = AnswerDialog(Sub(d) Press(d, "OK"))
                 ' Under Mono, Shown still runs after Load has closed the form, and throws there.
                 Assert.Throws(Of ArgumentNullException)(Sub() f.Show())
                 Pump(500)
                 Assert.Equal("警告", seen(0))
                 Assert.Contains("設定ファイルが必要です", seen(1))
                 Assert.True(f.IsDisposed Or Not f.Visible)
             End Sub)
    End Sub
End Class
