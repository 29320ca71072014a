' Draws game pictures into PictureBox controls with GDI+. LoadPicture fills a box with a decrypted
' image file, and MonotoneEffect returns a gray or sepia copy of an image. FadeOut plays a
' ten-frame fade, and DrawFadedImage composes each frame off screen; its mode-0 background comes
' from MonotoneEffect. The routines that take a PictureBox size their bitmaps from its current
' Width and Height, so the box must be laid out first.
Imports System

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Public Class PictureDraw
	'ピクチャーボックスＰに画像FileNameを描画
	Public Shared Function LoadPicture(ByVal p As PictureBox, ByVal FileName As String) As Boolean
		Dim g As System.Drawing.Graphics
		Dim pos As Integer
		Dim trnsFlag As Boolean = False

		'ピクチャークリア
		p.Refresh()
		' A fresh bitmap replaces the box's image before anything else, so on every failure path p
		' shows a blank picture of its current size.
		p.Image = New Bitmap(p.Width, p.Height)
		'Graphicsオブジェクトを作成
		g = System.Drawing.Graphics.FromImage(p.Image)

		' The literal string "Nothing", not a null reference, means no picture: the box stays
		' blank and False is returned.
		If FileName <> "Nothing" Then
			'フラグ取得
			pos = FileName.LastIndexOf(",true")
			' A ",true" suffix requests transparency. Remove(pos) cuts from the last occurrence to
			' the end, so "a.bmp,true" becomes "a.bmp".
			If pos > -1 Then
				'フラグから空白取り除き
				FileName = FileName.Remove(pos)
				'フラグは立っている
				trnsFlag = True
			End If

			Dim TmpImg As Bitmap = Nothing
			Dim DecryptedFile As String

			'復号ファイル名
			DecryptedFile = MainForm.TempFolderPath & "\" & FileName
			Try
				'復号
				Crypto.Decryption(MainForm.DataFolderPath & "\" & "Img", FileName, MainForm.CryptoKey)

				'ビットマップファイルのオープン
				TmpImg = System.Drawing.Bitmap.FromFile(DecryptedFile.Replace("\", "/"))

				'透過フラグがたっていればピクチャー上の〔0,0〕にある色を透過処理
				If trnsFlag = True Then TmpImg.MakeTransparent(TmpImg.GetPixel(0, 0))

				'ビットフットから画像を表示
				g.DrawImage(TmpImg, 0, 0, p.Width, p.Height)

				' Returning here still runs Finally, which disposes TmpImg and g only after
				' DrawImage has copied the pixels into p.Image.
				Return True
			Catch ex As Exception
				' Any exception from decryption, loading or drawing lands here.
				MessageBox.Show("指定ファイル（" & FileName & "）を表示できません" & vbCrLf & _
								"ファイルは有効なイメージファイルではありません", _
							   "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return False
			Finally
				' Runs on success and failure alike, so no bitmap stays open and no decrypted copy
				' stays in the temp folder.
				'ディスポーズ
				If TmpImg IsNot Nothing Then TmpImg.Dispose()
				g.Dispose()

				'復号ファイル削除
				If My.Computer.FileSystem.FileExists(DecryptedFile) Then My.Computer.FileSystem.DeleteFile(DecryptedFile)
			End Try
		Else
			g.Dispose()
			Return False
		End If
	End Function

	''' <summary>
	''' Returns a new bitmap of OrgImg's size, owned by the caller, and leaves OrgImg unchanged. In
	''' a GDI+ ColorMatrix, the entry at row i, column j weights input channel i into output channel
	''' j.
	''' </summary>
	Public Shared Function MonotoneEffect(ByVal OrgImg As Image, ByVal EffectMode As Byte) As Bitmap
		Dim pictImage As System.Drawing.Bitmap, pictGraphic _
		 As System.Drawing.Graphics
		Dim imgaImageArt As _
		 System.Drawing.Imaging.ImageAttributes
		Dim matColorMatrix As System.Drawing.Imaging.ColorMatrix


		pictImage = New Bitmap(OrgImg.Width, OrgImg.Height)
		pictGraphic = System.Drawing.Graphics.FromImage(pictImage)
		' 画像の効果設定用オブジェクトを作成
		imgaImageArt = New System.Drawing.Imaging.ImageAttributes()
		' 色変換マトリックスを作成
		matColorMatrix = New System.Drawing.Imaging.ColorMatrix()
		' 色変換マトリックスを編集
		If EffectMode = 0 Then
			' In mode 0 every output channel is 0.4*(R+G+B), a gray lifted above the plain
			' average: (100,50,0) becomes (60,60,60).
			matColorMatrix.Matrix00 = 0.4
			matColorMatrix.Matrix01 = 0.4
			matColorMatrix.Matrix02 = 0.4
			matColorMatrix.Matrix10 = 0.4
			matColorMatrix.Matrix11 = 0.4
			matColorMatrix.Matrix12 = 0.4
			matColorMatrix.Matrix20 = 0.4
			matColorMatrix.Matrix21 = 0.4
			matColorMatrix.Matrix22 = 0.4
			matColorMatrix.Matrix33 = 1
			matColorMatrix.Matrix44 = 1
		Else
			' Any other mode gives sepia: white (255,255,255) yields R and G above 255, which are
			' clamped to 255, and B near 239.
			matColorMatrix.Matrix00 = 0.393
			matColorMatrix.Matrix01 = 0.349
			matColorMatrix.Matrix02 = 0.272
			matColorMatrix.Matrix10 = 0.769
			matColorMatrix.Matrix11 = 0.686
			matColorMatrix.Matrix12 = 0.534
			matColorMatrix.Matrix20 = 0.189
			matColorMatrix.Matrix21 = 0.168
			matColorMatrix.Matrix22 = 0.131
			matColorMatrix.Matrix33 = 1
			matColorMatrix.Matrix44 = 1
		End If

		' 編集したマトリックスを設定
		imgaImageArt.SetColorMatrix(matColorMatrix)
		' 色変換してピクチャを描画
		pictGraphic.DrawImage(OrgImg, New Rectangle(New Point, _
		 OrgImg.Size), 0, 0, OrgImg.Width, OrgImg.Height, _
		 GraphicsUnit.Pixel, imgaImageArt)
		pictGraphic.Dispose()
		imgaImageArt.Dispose()

		Return pictImage
	End Function


	''' <summary>
	''' Draws ten frames straight onto the control surface with alpha 0.9 down to 0.0, sleeping 50
	''' ms between frames, so the calling thread is blocked for about half a second. FadedImg is
	''' both the fading image and the source of the background, so mode 0 fades toward its own sepia
	''' copy and other modes fade to black.
	''' </summary>
	Public Shared Sub FadeOut(ByVal p As PictureBox, ByVal FadedImg As Image, ByVal FadedMode As Short)
		Dim g As Graphics
		Dim Width As Integer
		Dim Height As Integer

		'グラフィックオブジェクト取得
		g = p.CreateGraphics

		Width = p.Width
		Height = p.Height

		For I As Integer = 9 To 0 Step -1
			Console.WriteLine(I * 0.1!)
			DrawFadedImage(g, FadedImg, I * 0.1!, Width, Height, FadedImg, FadedMode)
			System.Threading.Thread.Sleep(50)
		Next I

		' The caller's image is disposed here and must not be used after FadeOut returns.
		FadedImg.Dispose()
		g.Dispose()
	End Sub

	''' <summary>
	''' Each frame is built in an off-screen bitmap and copied to g with one DrawImage, so the
	''' background and the faded image reach the screen together.
	''' </summary>
	Public Shared Sub DrawFadedImage(ByVal g As Graphics, ByVal img As Image, ByVal alpha As Single, ByVal p_Width As Integer, ByVal p_Height As Integer, ByVal FadedImg As Image, ByVal FadedMode As Short)
		Dim bgr As Bitmap
		Dim gImg As Graphics

		Dim cm As ImageAttributes
		Dim mat As System.Drawing.Imaging.ColorMatrix

		'Bitmapオブジェクト作成
		bgr = New Bitmap(p_Width, p_Height)
		'Graphicsオブジェクト取得
		gImg = Graphics.FromImage(bgr)

		If FadedMode = 0 Then
			Using Sepia As Bitmap = MonotoneEffect(FadedImg, 1)
				gImg.DrawImage(Sepia, 0, 0, p_Width, p_Height)
			End Using
		Else
			gImg.Clear(Color.Black)
		End If

		' 色変換マトリックスを作成
		mat = New System.Drawing.Imaging.ColorMatrix()

		' 色変換マトリックスを編集
		mat.Matrix00 = 1
		mat.Matrix11 = 1
		mat.Matrix22 = 1
		' Matrix33 scales each pixel's alpha; at 0.3 an opaque pixel becomes 30% opaque over the
		' background.
		mat.Matrix33 = alpha
		mat.Matrix44 = 1

		'変換マトリックスの設定
		cm = New ImageAttributes
		cm.SetColorMatrix(mat)
		
		gImg.DrawImage(img, New Rectangle(0, 0, p_Width, p_Height), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, cm)

		g.DrawImage(bgr, 0, 0)

		gImg.Dispose()
		bgr.Dispose()
		cm.Dispose()
	End Sub

	Public Shared Sub DrawBackColor(ByVal p As PictureBox)
		Dim g As Graphics
		Dim Rect As RectangleF

		'ピクチャークリア
		p.Image = New Bitmap(p.Width, p.Height)
		'Graphicsオブジェクトの作成
		g = Graphics.FromImage(p.Image)

		Rect = New RectangleF(0, 0, p.Width, p.Height)

		g.FillRectangle(Brushes.Black, Rect)

		g.Dispose()
	End Sub

End Class
