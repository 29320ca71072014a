' Declares the main game window as a designer-generated partial form, together with the fields its
' members share: helper objects for settings, save data and sound, folder paths, message-window
' fonts and colours, arrays for extracting script events and labels, event-playback pointers and
' flags, choice layout arrays, life counters, judgement results and picture-box arrays, followed
' by the designer's controls and timers. Option Explicit On turns any undeclared variable into a
' compile error. The constructor runs InitializeComponent first, and Dispose releases the
' designer's component container before handing off to the base form.
Option Explicit On

Imports System.Security.Cryptography
Imports System.Runtime.InteropServices

Imports System.Threading


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

	'---共有変数
	Public us As New UserSetting					'ユーザ設定クラスの呼び出し
	''' <summary>
	''' us, sd and ms are created by field initializers, which in VB run before the constructor
	''' body, so all three already exist when InitializeComponent runs and when any later handler
	''' uses them.
	''' </summary>
	Public sd As New SaveData						'セーブデータクラスの呼び出し

	Public ms As New MciSound						'MIDI/MP3再生の呼び出し

	Private PrimaryCode As String = "9bc6ae8992bb8887a8cc"
	Private SecondaryCode As String = "8ab890bcbbc7b7aecdac8a9597ca8b"

	''' <summary>
	''' Public and not assigned by any initializer, so it holds Nothing until some member sets it.
	''' </summary>
	Public CryptoKey As String

	''' <summary>
	''' All three path fields start as Nothing, so they must be assigned before anything combines
	''' them into file paths.
	''' </summary>
	Public TempFolderPath As String					'テンポラリフォルダの絶対パス
	Public DataFolderPath As String					'管理フォルダの絶対パス
	Public LocalAppFolderPath As String				'Local Appフォルダの絶対パス

	''' <summary>
	''' These Font fields are Nothing until assigned, while the Color fields below start as
	''' Color.Empty because Color is a structure.
	''' </summary>
	Private MW_Font As Font							'メッセージウィンドウのフォント
	Private Later_Font As Font
	Private Life_Font As Font

	Private MW_FontColor As Color					'メッセージウィンドウフォント本体の色
	Private MW_ShadowColor As Color					'メッセージウィンドウフォント影の色
	Private MW_RectColor As Color

	'イベントスクリプト抽出用配列定数
	Private AdminEventName() As String
	''' <summary>
	''' A jagged array: each outer entry holds its own inner array, so entries can have different
	''' lengths. AdminLabelFlag has the same shape, so a flag can sit at the same pair of indexes as
	''' its label name. Like AdminEventName, both are Nothing until they are ReDim'd or assigned.
	''' </summary>
	Private AdminLabelName()() As String
	Private AdminLabelFlag()() As Boolean


	''' <summary>
	''' Same element types and jagged shape as the Admin arrays, declared as a separate set so both
	''' can be held at once.
	''' </summary>
	Private TempEventName() As String
	Private TempLabelName()() As String
	Private TempLabelFlag()() As Boolean

	'---Form1 変数
	Public MeStartingFlag As Boolean = False		'タイトル終了後、タスクトレイに使用する
	''' <summary>
	''' Starts at FormNo.GameTittle and is held as a Short rather than as the enum type.
	''' </summary>
	Public ShownForm As Short = FormNo.GameTittle					't_Formの検索用

	''' <summary>
	''' The explicit False matches the Boolean default, so the flag starts cleared either way.
	''' </summary>
	Private BtnClickFlag As Boolean = False			'ボタン重複クリック回避フラグ
	Public ChoiceCharNo As Short					'選択されたキャラクタ

	Private ExtraPlayFlag As Boolean				'ExtraEventプレイ中データチェックフラグ


	Private GamePlayFlag As Boolean					'ゲームプレイ中フラグ

	'ラベル関連-------------------------------------------------
	Private Sign As String							'ラベル識別記号

	Private EventShowFlag As Boolean				'イベント実行中フラグ(Start時'1'をセット)
	Private ExeEventName As String					'再生中イベント名

	Private EventPicFlag As Boolean					'<PIC>有無フラグ(0で立ち絵系描画ルーチン停止)
	Private EventFacePicFlag As Boolean				'<FacePic>有無フラグ(0で立ち絵系描画ルーチン停止)

	''' <summary>
	''' Integer field, so it starts at 0, as MsgPointer does.
	''' </summary>
	Private LinePointer As Integer					'イベント再生ポインタ(実行中のライン番号を記録)

	Private MsgWndDrawFlag As Boolean				'メッセージウィンドウ描画フラグ
	Private MsgPointer As Integer					'文字送りポインタ(描画済み文字列行を記録)


	Private MoreEventFlag As Boolean				'追加イベントフラグ
	Private MoreYesFlag As Boolean					'追加イベント「はい」選択フラグ
	Private MoreNoFlag As Boolean					'追加イベント「いいえ」選択フラグ

	Private EventBGM As String						'イベントのBGMを記録
	'ラベル関連-------------------------------------------------

	'選択肢データ配列
	Private SelectStr(,) As String
	''' <summary>
	''' SelectStr is two-dimensional, while SelectStrSize and SelectStrPoint are one-dimensional.
	''' All three are Nothing until they are dimensioned.
	''' </summary>
	Private SelectStrSize() As Size
	Private SelectStrPoint() As Point

	Private ChoiceSelectNo As Short					'選択肢NO
	Private SelectFlag As Boolean					'選択された数字

	Private Blink As Boolean						'点滅用フラグ
	Private BlinkCount As Short						'点滅用カウント

	'追加イベントメッセージデータ用配列
	Private MoreModStr(2) As String
	''' <summary>
	''' MoreModStr(2) declares an upper bound of 2, not a length, so it and the two arrays below
	''' each have three elements, indexes 0 to 2.
	''' </summary>
	Private MoreStr_Size(2) As Size
	Private MoreStr_Point(2) As Point

	Private MoreChoice As Short						'追加イベント選択数字

	''' <summary>
	''' Both Z-order arrays have three Integer elements, indexes 0 to 2, each starting at 0.
	''' StandPicFlag also has three elements, each starting False.
	''' </summary>
	Private TempStandPic_ZOrder(2) As Integer		'キャラクタZオーダー一時記録用配列
	Private StandPic_ZOrder(2) As Integer			'キャラクタZオーダー用配列

	Private StandPicFlag(2) As Boolean				'キャラクタ表示フラグ

	'------------------------------------------------------------
	'Life関連'初期値6
	Private P_LifeCount As Integer					'プレイヤーLife残数
	''' <summary>
	''' Both life counts are Integer and start at 0 until something assigns them. The designer
	''' declares six life picture boxes per side, suffixed 0 to 5.
	''' </summary>
	Private C_LifeCount As Integer					'コンピュータLife残数


	Private P_LifeIndex As Integer
	Private C_LifeIndex As Integer

	'------------------------------------------------------------
	Private RandamDraw As Integer					'抽選用数値格納

	Private P_ChoiceValue As Short					'プレイヤー選択結果
	Private C_ChoiceValue As Short					'キャラクタ選択結果

	Private LaterValue As Short						'追加判定結果格納(後出し用)

	Private ElapsedTime As Integer					'経過時間(ミリ秒)

	''' <summary>
	''' Both result fields are Short and start at 0, as do the two choice-value fields above.
	''' </summary>
	Private J_JudgmentResult As Short				'じゃんけんの勝敗結果
	Private JudgmentResult As Short					'壱対壱の勝敗結果

	Private P_ChoiceFlag As Boolean					'プレイヤー選択済みフラグ
	Private NextJankenFlag As Boolean
	Private TimeOverFlag As Boolean					'制限時間経過フラグ
	'------------------------------------------------------------

	Private PW_PicFlag As Boolean = False
	''' <summary>
	''' These flags are set to False explicitly, which is also the Boolean default.
	''' </summary>
	Private PW_FacePicFlag As Boolean = False
	Private CW_PicFlag As Boolean = False
	Private CW_FacePicFlag As Boolean = False

	Private DrawPicFlag As Boolean = False
	Private DrawFacePicFlag As Boolean = False

	Private MorePicFlag As Boolean = False
	Private MoreFacePicFlag As Boolean = False
	Private MoreYesPicFlag As Boolean = False
	Private MoreYesFacePicFlag As Boolean = False
	Private MoreNoPicFlag As Boolean = False
	Private MoreNoFacePicFlag As Boolean = False

	'---TopMenu_Form変数
	Public SelectBtnPic() As PictureBox
	''' <summary>
	''' These PictureBox arrays are declared without bounds, so each is Nothing until an array is
	''' assigned to it.
	''' </summary>
	Public Ro_SelectBtnPic() As PictureBox
	Public SelectPic() As PictureBox
	Public Ro_SelectPic() As PictureBox

	Public InfoPic() As PictureBox

	Public DecidPic() As PictureBox

	Public P_LifePic() As PictureBox
	Public C_LifePic() As PictureBox

	Public ChoicePic() As PictureBox
	Public NoChoicePic() As PictureBox
	Public LR_ChoicePic() As PictureBox

	Public TurnsPic() As PictureBox
	Public StandPic() As PictureBox

	'MsgDrawClass
	Dim md_InfoWnd As MsgDraw
	''' <summary>
	''' A class-level Dim declares a Private field, so md_InfoWnd and md_MsgWnd can be reached only
	''' inside MainForm. Both are Nothing until assigned.
	''' </summary>
	Dim md_MsgWnd As MsgDraw

	''' <summary>
	''' InitializeComponent is called first, so anything it sets up exists before the new form is
	''' used.
	''' </summary>
	Public Sub New()
		InitializeComponent()
	End Sub

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the component
        ' container throws.
        Try
            ' AndAlso short-circuits, so the container is left alone when disposing is False and
            ' no Nothing reference is dereferenced.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, handlers declared with Handles are attached to
    ''' whichever control the field currently holds. Assigning a new control to the field moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents Ro_ExitBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents ExitBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents Ro_StartBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents StartBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents TittlePic As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' System.Windows.Forms timers raise Tick through the form's message loop on the UI thread, so
    ''' their handlers can touch controls directly without Invoke.
    ''' </summary>
    Friend WithEvents ExitTimer As System.Windows.Forms.Timer
    Friend WithEvents PlayStartTimer As System.Windows.Forms.Timer
    Friend WithEvents Ro_ExtraBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents ExtraBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents PRPic As System.Windows.Forms.PictureBox
    Friend WithEvents PR_FadeOutTimer As System.Windows.Forms.Timer
    Friend WithEvents ResourceCheckTimer As System.Windows.Forms.Timer
    Friend WithEvents TempLaterWndPic As System.Windows.Forms.PictureBox
    Friend WithEvents TempMoreWndPic As System.Windows.Forms.PictureBox
    Friend WithEvents LaterWndPic As System.Windows.Forms.PictureBox
    Friend WithEvents MoreWndPic As System.Windows.Forms.PictureBox
    Friend WithEvents MainPic As System.Windows.Forms.PictureBox
    Friend WithEvents TempMainPic As System.Windows.Forms.PictureBox
    Friend WithEvents SelectBgPic As System.Windows.Forms.PictureBox
    Friend WithEvents MsgWndPic As System.Windows.Forms.PictureBox
    Friend WithEvents TempMsgWndPic As System.Windows.Forms.PictureBox
    Friend WithEvents LR_ComChoicePic As System.Windows.Forms.PictureBox
    Friend WithEvents C_LeftFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents C_RightFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents C_CenterFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents P_LeftFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents TurnsLeftPic As System.Windows.Forms.PictureBox
    Friend WithEvents RightChoicePic As System.Windows.Forms.PictureBox
    Friend WithEvents LeftChoicePic As System.Windows.Forms.PictureBox
    Friend WithEvents ComChoicePic As System.Windows.Forms.PictureBox
    Friend WithEvents NoChoicePic2 As System.Windows.Forms.PictureBox
    Friend WithEvents NoChoicePic1 As System.Windows.Forms.PictureBox
    Friend WithEvents NoChoicePic0 As System.Windows.Forms.PictureBox
    Friend WithEvents TurnsRightPic As System.Windows.Forms.PictureBox
    Friend WithEvents P_RightFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents ChoicePic2 As System.Windows.Forms.PictureBox
    Friend WithEvents ChoicePic1 As System.Windows.Forms.PictureBox
    Friend WithEvents ChoicePic0 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Six computer-side life boxes, suffixes 0 to 5, with six player-side boxes below them.
    ''' </summary>
    Friend WithEvents C_LifePic5 As System.Windows.Forms.PictureBox
    Friend WithEvents C_LifePic4 As System.Windows.Forms.PictureBox
    Friend WithEvents C_LifePic3 As System.Windows.Forms.PictureBox
    Friend WithEvents C_LifePic2 As System.Windows.Forms.PictureBox
    Friend WithEvents C_LifePic1 As System.Windows.Forms.PictureBox
    Friend WithEvents C_LifePic0 As System.Windows.Forms.PictureBox
    Friend WithEvents P_LifePic5 As System.Windows.Forms.PictureBox
    Friend WithEvents P_LifePic4 As System.Windows.Forms.PictureBox
    Friend WithEvents P_LifePic3 As System.Windows.Forms.PictureBox
    Friend WithEvents P_LifePic2 As System.Windows.Forms.PictureBox
    Friend WithEvents P_LifePic1 As System.Windows.Forms.PictureBox
    Friend WithEvents P_LifePic0 As System.Windows.Forms.PictureBox
    Friend WithEvents StaffrollPic As System.Windows.Forms.PictureBox
    Friend WithEvents TempStaffrollPic As System.Windows.Forms.PictureBox
    Friend WithEvents FramePic As System.Windows.Forms.PictureBox
    Friend WithEvents InfoWndPic As System.Windows.Forms.PictureBox
    Friend WithEvents InfoWndBgPic As System.Windows.Forms.PictureBox
    Friend WithEvents TempInfoWndPic As System.Windows.Forms.PictureBox
    Friend WithEvents InfoFramePic As System.Windows.Forms.PictureBox
    Friend WithEvents TempSelectBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents CharDecidPic As System.Windows.Forms.PictureBox
    Friend WithEvents CharInfoPic As System.Windows.Forms.PictureBox
    Friend WithEvents TempInfoWndBgPic As System.Windows.Forms.PictureBox
    Friend WithEvents SeepTimer1 As System.Windows.Forms.Timer
    Friend WithEvents MsgVoiceWaitTimer As System.Windows.Forms.Timer
    Friend WithEvents SeepTimer2 As System.Windows.Forms.Timer
    ''' <summary>
    ''' A ListBox declared alongside ExeEventScript. Like every control here, it is Nothing until
    ''' the designer code creates it.
    ''' </summary>
    Friend WithEvents EventScript As System.Windows.Forms.ListBox
    Friend WithEvents RandamDrawTimer As System.Windows.Forms.Timer
    Friend WithEvents LR_RandamDrawTimer As System.Windows.Forms.Timer
    Friend WithEvents LimitTimer As System.Windows.Forms.Timer
    Friend WithEvents StaffrollTimer As System.Windows.Forms.Timer
    Friend WithEvents GameOverPic As System.Windows.Forms.PictureBox
    Friend WithEvents CenterStandPic As System.Windows.Forms.PictureBox
    Friend WithEvents LeftStandPic As System.Windows.Forms.PictureBox
    Friend WithEvents RightStandPic As System.Windows.Forms.PictureBox
    Friend WithEvents BackupMainPic As System.Windows.Forms.PictureBox
    Friend WithEvents SelectEffectTimer As System.Windows.Forms.Timer
    Friend WithEvents ExeEventScript As System.Windows.Forms.ListBox
    Friend WithEvents MorePic As System.Windows.Forms.PictureBox
    Friend WithEvents MoreYesPic As System.Windows.Forms.PictureBox
    Friend WithEvents MoreNoPic As System.Windows.Forms.PictureBox
    Friend WithEvents PW_FacePic As System.Windows.Forms.PictureBox
    Friend WithEvents CW_FacePic As System.Windows.Forms.PictureBox
    Friend WithEvents DrawFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents MoreFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents MoreYesFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents MoreNoFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents TempTittleBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents StartPic As System.Windows.Forms.PictureBox
    Friend WithEvents ExitPic As System.Windows.Forms.PictureBox
    Friend WithEvents ExtraPic As System.Windows.Forms.PictureBox
    Friend WithEvents Ro_StartPic As System.Windows.Forms.PictureBox
    Friend WithEvents Ro_ExitPic As System.Windows.Forms.PictureBox
    Friend WithEvents Ro_ExtraPic As System.Windows.Forms.PictureBox
    Friend WithEvents FacePic As System.Windows.Forms.PictureBox
    Friend WithEvents PW_Pic As System.Windows.Forms.PictureBox
    Friend WithEvents CW_Pic As System.Windows.Forms.PictureBox
    Friend WithEvents DrawPic As System.Windows.Forms.PictureBox
    Friend WithEvents TempFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents BackupFacePic As System.Windows.Forms.PictureBox
    Friend WithEvents ComChoiceTimer As System.Windows.Forms.Timer
    Friend WithEvents MoreEffectTimer As System.Windows.Forms.Timer
    Friend WithEvents CLifeCountPic As System.Windows.Forms.PictureBox
    Friend WithEvents PLifeCountPic As System.Windows.Forms.PictureBox
    Friend WithEvents TempLifeCountPic As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The only LinkLabel among these controls. It raises LinkClicked rather than Click when its
    ''' link text is activated.
    ''' </summary>
    Friend WithEvents FreeLicenseLinkLabel As System.Windows.Forms.LinkLabel

End Class
