''' <summary>
''' Holds screen layout, colors, text, sound names and game state as Shared fields with no methods,
''' so there is one copy per process that any code can read or overwrite, and a value set at one
''' point stays visible everywhere until replaced. Fields without an initializer start at their type
''' default: 0 for numbers, False for Booleans, Nothing for Strings and for arrays declared with
''' empty parentheses, and zero for Size and Point. Arrays declared with an upper bound, such as
''' InfoMsg(2), exist from the start with one more element than the bound.
''' </summary>
Public Class GameSetting
    '基本状況を扱う変数
    Public Shared VersionInfo As Integer = 100                 'バージョン

    '画面設定を扱う変数
    Public Shared ScreenRatio As Short = 0           'スクリーン比率
    ''' <summary>
    ''' Neither resolution field has an initializer, so both read 0 until assigned.
    ''' </summary>
    Public Shared Resol_Width As Integer        　　　　　　　　        　'画面解像度(横)
    Public Shared Resol_Height As Integer          　　　　　　　 　   '画面解像度(縦)
    ''' <summary>
    ''' A Double with no initializer, so it reads 0.0 until set; any size multiplied by it before
    ''' then comes out as 0.
    ''' </summary>
    Public Shared DrawRatio As Double                                    '描画比率

    'タイトル画面で扱う変数
    Public Shared StartBtn_Left As Integer            'スタートボタンLeft
    Public Shared StartBtn_Top As Integer             'スタートボタンTop
    Public Shared ExitBtn_Left As Integer             'Exitボタンleft
    Public Shared ExitBtn_Top As Integer 　　　　　 　'Exitボタンtop  
    ''' <summary>
    ''' The Extra button coordinates get an explicit 0, the same value the Start and Exit
    ''' coordinates get by default.
    ''' </summary>
    Public Shared ExtraBtn_Left As Integer = 0               'Extraボタンleft
    Public Shared ExtraBtn_Top As Integer = 0             'Extraボタンtop
    ''' <summary>
    ''' A single width and height pair exists for the Start, Exit and Extra buttons; only their
    ''' positions are held separately.
    ''' </summary>
    Public Shared Btn_Width As Integer               'ボタン幅　　　 
    Public Shared Btn_Height As Integer　　　　　　   'ボタン高さ
    ''' <summary>
    ''' Strings without an initializer are Nothing, not an empty string; VB concatenation treats
    ''' Nothing as empty, but calling a String method on it throws.
    ''' </summary>
    Public Shared TittleBGM As String              　 'タイトルBGM
    Public Shared TittleSE As String                 'タイトルSE

    'その他の変数
    Public Shared StaffRollBGM As String            'スタッフロールBGM
    Public Shared PlayMode As Short                 '戦闘モード
    Public Shared SelectFormFlag As Boolean         'メニュー選択フォーム導入フラグ
    Public Shared EntryCount As Short               '参加人数カウンタ
    Public Shared ExtraFlag As Boolean              '特殊状況反映フラグ
    Public Shared VoiceFlag As Boolean              'ボイス使用管理フラグ
    Public Shared StaffrollMode As Short            'スタッフロール管理フラグ
    ''' <summary>
    ''' Declared with no size, so the array itself is Nothing until one is assigned; reading an
    ''' element or its Length before then throws NullReferenceException.
    ''' </summary>
    Public Shared StaffrollMsg() As String          'スタッフロール用テキスト
    Public Shared PRFlag As Boolean = False         'PR画像表示管理機能
    Public Shared TrialMode As Boolean              '体験版管理フラグ

    'メニュー選択関係
    Public Shared SelectBtn_Left() As Integer = {0, 0, 0}   'メニュー選択ボタンLeft
    ''' <summary>
    ''' Three elements, indices 0 to 2, one per menu selection button, the same shape as
    ''' SelectBtn_Left.
    ''' </summary>
    Public Shared SelectBtn_Top() As Integer = {0, 0, 0}    'メニュー選択ボタンTop
    ''' <summary>
    ''' Width and height start at 1 rather than 0, as do the InfoPic, DecidPic and InfoWnd sizes
    ''' below, so none of these sizes reads as zero before it is set.
    ''' </summary>
    Public Shared SelectBtn_Width As Integer = 1            'メニュー選択ボタンWidth
    Public Shared SelectBtn_Height As Integer = 1           'メニュー選択ボタンHeight

    Public Shared InfoPic_Left As Integer = 0               '情報ウィンドウLeft
    Public Shared InfoPic_Top As Integer = 0                '情報ウィンドウTop
    Public Shared InfoPic_Width As Integer = 1              '情報ウィンドウWidth
    Public Shared InfoPic_Height As Integer = 1             '情報ウィンドウHeight

    Public Shared DecidPic_Left As Integer = 0              '決定時処理画面Left
    Public Shared DecidPic_Top As Integer = 0               '決定時処理画面Top
    Public Shared DecidPic_Width As Integer = 1             '決定時処理画面Width
    Public Shared DecidPic_Height As Integer = 1            '決定時処理画面Height
    
    Public Shared InfoWnd_Left As Integer = 0               'テキストウィンドウLeft
    Public Shared InfoWnd_Top As Integer = 0                'テキストウィンドウTop 
    Public Shared InfoWnd_Width As Integer = 1              'テキストウィンドウ横 
    Public Shared InfoWnd_Height As Integer = 1             'テキストウィンドウ縦 

    Public Shared SelectBgColor_A As Byte                   '選択背景色(アルファ)
    Public Shared SelectBgColor_R As Byte                   '選択背景色(R)
    Public Shared SelectBgColor_G As Byte                   '選択背景色(G)
    Public Shared SelectBgColor_B As Byte                   '選択背景色(B)

    ''' <summary>
    ''' Defaults give a white background with alpha 0; combined as ARGB, that default is fully
    ''' transparent until IW_BgColor_A is raised.
    ''' </summary>
    Public Shared IW_BgColor_A As Byte = 0                 '情報ウィンドウ背景色(アルファ)
    Public Shared IW_BgColor_R As Byte = 255               '情報ウィンドウ背景色(R)
    Public Shared IW_BgColor_G As Byte = 255               '情報ウィンドウ背景色(G)
    Public Shared IW_BgColor_B As Byte = 255               '情報ウィンドウ背景色(B)
    Public Shared IW_Margin As Integer                      '文字表示余白幅
    ''' <summary>
    ''' Text defaults to opaque black: alpha 255 with all three color channels at 0.
    ''' </summary>
    Public Shared IW_FontColor_A As Byte = 255             'メッセージウィンドウ文字色(アルファ)
    Public Shared IW_FontColor_R As Byte = 0               'メッセージウィンドウ文字色(R)
    Public Shared IW_FontColor_G As Byte = 0               'メッセージウィンドウ文字色(G)
    Public Shared IW_FontColor_B As Byte = 0               'メッセージウィンドウ文字色(B)
    ''' <summary>
    ''' With no initializer this holds FontStyle.Regular, value 0, until set; LifeFontStyle further
    ''' down starts at Bold instead.
    ''' </summary>
    Public Shared IW_FontStyle As FontStyle                 'ウィンドウ使用文字(太字 or 標準)

    ''' <summary>
    ''' Shadow color defaults to opaque grey, 128 on each channel, paired with IW_ShadowOpt, which
    ''' starts False.
    ''' </summary>
    Public Shared IW_ShadowColor_A As Byte = 255           'ウィンドウ文字影部分の色(アルファ)
    Public Shared IW_ShadowColor_R As Byte = 128           'ウィンドウ文字影部分の色(R)
    Public Shared IW_ShadowColor_G As Byte = 128           'ウィンドウ文字影部分の色(G)
    Public Shared IW_ShadowColor_B As Byte = 128           'ウィンドウ文字影部分の色(B)
    Public Shared IW_ShadowOpt As Boolean = False           'ウィンドウ文字に影をつけるかどうか

    Public Shared SelectBGM As String                       '選択・実行時に流すBGM
    Public Shared SelectSE As String                        '選択・実行時に流す効果音

    Public Shared InfoPic_Enabled As Boolean                '情報ウィンドウの有効・無効
    Public Shared InfoWnd_Enabled As Boolean                'テキストウィンドウの有効・無効
    ''' <summary>
    ''' InfoMsg(2) and InfoVoice(2) each have three elements, indices 0 to 2, matching the three
    ''' entries of SelectBtn_Left and SelectBtn_Top; each element starts as Nothing.
    ''' </summary>
    Public Shared InfoMsg(2) As String                      '選択時に流すメッセージ
    Public Shared InfoVoice(2) As String                    '選択時に流すボイス
    ''' <summary>
    ''' Starts in the order 2, 1, 0, while SelectBtn_ZOrder on the next line is three zeros until
    ''' filled; since both are arrays, assigning one to the other makes them share one array rather
    ''' than copying its values.
    ''' </summary>
    Public Shared TempSelectBtn_ZOrder() As Integer = {2, 1, 0}  'テンプレ予備用ボタンスイッチ
    Public Shared SelectBtn_ZOrder(2) As Integer             '選択ボタンのzオーダー
    ''' <summary>
    ''' Both selection button switches start True, unlike most Boolean fields here, which start
    ''' False.
    ''' </summary>
    Public Shared SelectBtn_MonoEffect As Boolean = True    'モノクロ切り替えエフェクト
    Public Shared SelectBtn_Visible As Boolean = True       '選択ボタンの表示切替

    'ジャンケンメイン画面で使用する変数
    Public Shared Life_Size As Size                         'ライフ画像サイズ
    ''' <summary>
    ''' Size and Point are value types, so these fields start at width and height 0 or at X 0, Y 0,
    ''' and assigning one copies it rather than sharing it.
    ''' </summary>
    Public Shared LifeCount_Size As Size                    'ライフカウントサイズ
    Public Shared MsgWnd_Size As Size                       'メッセージウィンドウサイズ
    Public Shared MoreWnd_Size As Size                      'MORE-TIME確認ウィンドウサイズ
    Public Shared LaterWnd_Size As Size                     'LATER-TIME確認ウィンドウサイズ
    Public Shared FacePic_Size As Size                      '顔グラフィックサイズ
    Public Shared P_Choice_Size As Size                     '選択肢画像サイズ
    Public Shared C_Choice_Size As Size                     '選択ランダム画像サイズ
    Public Shared LR_ComChoice_Size As Size                 '選択肢ランダム画像サイズ
    Public Shared Staffroll_Size As Size                    'スタッフロール用ウィンドウサイズ

    ''' <summary>
    ''' Upper bound 5 gives six points each for player and COM, indices 0 to 5; LifeCount_Point(1)
    ''' holds two points and P_Choice_Point(2) three.
    ''' </summary>
    Public Shared P_Life_Point(5) As Point                   'プレイヤーライフ配置座標
    Public Shared C_Life_Point(5) As Point                   'COMライフ配置座標
    Public Shared LifeCount_Point(1) As Point                'ライフカウント配置座標
    Public Shared MsgWnd_Point As Point                        'メッセージウィンドウ配置座標
    Public Shared MoreWnd_Point As Point                       'MORE-TIME確認ウィンドウ配置座標
    Public Shared LaterWnd_Point As Point                      'LATER-TIME確認ウィンドウ配置座標
    Public Shared FacePic_Point As Point                       '顔グラフィック配置座標
    Public Shared P_Choice_Point(2) As Point                   '選択肢配置座標
    Public Shared LR_Choice_Point(1) As Point                  '選択肢ランダム画像配置座標
    Public Shared C_Choice_Point As Point                      '選択ランダム画像配置座標
    Public Shared LR_ComChoice_Point As Point                  'CPUの2択時配置座標
    Public Shared Staffroll_Point As Point                     'スタッフロール用ウィンドウ配置座標

    ''' <summary>
    ''' Unlike the IW_ colors, the MW_ background and text colors have no initializers, so every
    ''' channel, alpha included, starts at 0; the MW_ shadow fields below get the same defaults as
    ''' the IW_ shadow.
    ''' </summary>
    Public Shared MW_BgColor_A As Byte                  'メッセージウィンドウの色(アルファ)
    Public Shared MW_BgColor_R As Byte                  'メッセージウィンドウの色(R)
    Public Shared MW_BgColor_G As Byte                  'メッセージウィンドウの色(G)
    Public Shared MW_BgColor_B As Byte                  'メッセージウィンドウの色(B)
    Public Shared MW_Margin As Integer                  '文字表示余白幅
    Public Shared MW_FontColor_A As Byte                'メッセージウィンドウ文字色(アルファ)
    Public Shared MW_FontColor_R As Byte                'メッセージウィンドウ文字色(R)
    Public Shared MW_FontColor_G As Byte                'メッセージウィンドウ文字色(G)
    Public Shared MW_FontColor_B As Byte                'メッセージウィンドウ文字色(B)
    Public Shared MW_FontStyle As FontStyle                 'ウィンドウ使用文字(太字 or 標準)
    Public Shared MW_ShadowColor_A As Byte = 255        'ウィンドウ文字影部分の色(アルファ)  
    Public Shared MW_ShadowColor_R As Byte = 128        'ウィンドウ文字影部分の色(R)
    Public Shared MW_ShadowColor_G As Byte = 128        'ウィンドウ文字影部分の色(G)
    Public Shared MW_ShadowColor_B As Byte = 128        'ウィンドウ文字影部分の色(B)
    Public Shared MW_ShadowOpt As Boolean = False       'ウィンドウ文字に影をつけるかどうか

    Public Shared MainBGM As String                     'ジャンケンバック用BGM
    Public Shared MoreBGM As String                     'MORE-TIME確認BGM
    Public Shared ChoiceSE As String                    '選択肢変化SE
    Public Shared ClickSE As String                     'クリックSE
    Public Shared GameOverBGM As String                 'ゲームオーバーBGM

    Public Shared StartingMsg As String                 '開始時表示メッセージ
    ''' <summary>
    ''' JankenMsg1, PW_NextMsg, CW_NextMsg and MoreMsg, and the voice arrays that match them, are
    ''' declared without a size and stay Nothing until an array is assigned.
    ''' </summary>
    Public Shared JankenMsg1() As String                 'ジャンケン開始時表示メッセージ
    Public Shared JankenMsg2 As String                  'ジャンケン開始時表示メッセージ(引き分け時)
    Public Shared JankenMsg3 As String                  'ジャンケン開始時表示メッセージ(相手あいこ時)
    Public Shared TurnsMsg1 As String                   'ターン表示(プレイヤー先攻時)
    Public Shared TurnsMsg2 As String                   'ターン表示(COM先攻時)
    Public Shared LaterMsg1 As String                   'LATER-TIME表示メッセージ(プレイヤー勝利時)
    Public Shared LaterMsg2 As String                   'LATER-TIME表示メッセージ(COM勝利時)
    Public Shared LaterMsg3 As String                   'LATER-TIME表示メッセージ(プレイヤー先攻あいこ時)
    Public Shared LaterMsg4 As String                   'LATER-TIME表示メッセージ(相手先攻あいこ時)
    Public Shared TimeOverMsg As String                 'タイムオーバー時メッセージ
    Public Shared PW_Msg As String                      'プレイヤー勝利時メッセージ
    Public Shared CW_Msg As String                      'COM勝利時メッセージ
    Public Shared PW_NextMsg() As String                'プレイヤー勝利時コール
    Public Shared CW_NextMsg() As String                'COM勝利時コール
    Public Shared DrawMsg As String                     'あいこ時コール
    Public Shared MoreMsg() As String                   'MORE-TIME確認メッセージ
    Public Shared MoreYesMsg As String                  'MORE-TIME YES時コール
    Public Shared MoreNoMsg As String                   'MORE-TIME NO時コール
    Public Shared StartingVoice As String               '開始時表示音声レコード識別番号
    Public Shared JankenVoice1() As String               'ジャンケン開始時音声
    Public Shared JankenVoice2 As String                'ジャンケン開始時音声(引き分け時)
    Public Shared JankenVoice3 As String                'ジャンケン開始時音声(相手あいこ時)
    Public Shared TurnsVoice1 As String                 'ターン表示音声レコード識別番号(プレイヤー先攻時)
    Public Shared TurnsVoice2 As String                 'ターン表示音声レコード識別番号(COM先攻時)
    Public Shared TimeOverVoice As String               'タイムオーバー音声レコード識別番号
    Public Shared PW_Voice As String                    'プレイヤー勝利時音声レコード識別番号
    Public Shared CW_Voice As String                    'COM勝利時音声レコード識別番号
    Public Shared PW_NextVoice() As String              'プレイヤー勝利時コール
    Public Shared CW_NextVoice() As String              'COM勝利時コール
    Public Shared DrawVoice As String                   'あいこ時コール
    Public Shared MoreVoice() As String                 'MORE-TIME確認
    Public Shared MoreYesVoice As String                'MORE-TIME YES時コール
    Public Shared MoreNoVoice As String                 'MORE-TIME NO時コール
    ''' <summary>
    ''' Indices 0 and 1 hold the two answer labels and index 2 holds the question text.
    ''' </summary>
    Public Shared MoreStr() As String = {"はい", "いいえ", "勝負を受けますか？"}   'MORE-TIME選択肢

    Public Shared RouteSetting　As String                   '分岐設定文字列
    ''' <summary>
    ''' Alpha 255 makes this rectangle color opaque by default, unlike the IW_ background, which
    ''' starts at alpha 0.
    ''' </summary>
    Public Shared MW_RectColor_A As Byte = 255              'メッセージウィンドウ矩形(限定ウィンドウ)の色(アルファ)
    Public Shared MW_RectColor_R As Byte = 255　            'メッセージウィンドウ矩形(限定ウィンドウ)の色(R)
    Public Shared MW_RectColor_G As Byte = 165              'メッセージウィンドウ矩形(限定ウィンドウ)の色(G)
    Public Shared MW_RectColor_B As Byte = 0                'メッセージウィンドウ矩形(限定ウィンドウ)の色(B)
    ''' <summary>
    ''' Starts at 1 and LifeImgSize at 3; both keep these values until changed.
    ''' </summary>
    Public Shared LifeOpt As Short = 1                      'ライフカウント制御
    Public Shared LifeImgSize As Short = 3                  'ライフカウント画像サイズ
    Public Shared LifeFontStyle As FontStyle = FontStyle.Bold       'ライフカウントに用いる文字列

    ''' <summary>
    ''' Both life values are Shorts that start at 0, so a check made before they are set sees 0.
    ''' </summary>
    Public Shared P_LifeValue As Short      　　　　'プレイヤーライフ
    Public Shared C_LifeValue As Short      　　　　'COMライフ

    Public Shared OpeningFlag As Boolean             '初期メッセージ読み込みフラグ
    Public Shared JankenMode As Short                '勝負モード(戦闘結果情報を格納)
    ''' <summary>
    ''' EventFlag1 to EventFlag5 start at 0 while EventFlag6 to EventFlag10 start at -1, so telling
    ''' an unset flag apart means comparing with 0 for the first five and with -1 for the last five.
    ''' </summary>
    Public Shared EventFlag1 As Short                'イベントフラグ格納変数
    Public Shared EventFlag2 As Short                'イベントフラグ格納変数
    Public Shared EventFlag3 As Short                'イベントフラグ格納変数
    Public Shared EventFlag4 As Short                'イベントフラグ格納変数
    Public Shared EventFlag5 As Short                'イベントフラグ格納変数
    Public Shared EventFlag6 As Short = -1           'イベントフラグ格納変数
    Public Shared EventFlag7 As Short = -1           'イベントフラグ格納変数
    Public Shared EventFlag8 As Short = -1           'イベントフラグ格納変数 　※-1は初期値(例外を生じさせる)なので，引数としては使用禁止
    Public Shared EventFlag9 As Short = -1           'イベントフラグ格納変数
    Public Shared EventFlag10 As Short = -1          'イベントフラグ格納変数
    Public Shared MoreFlag As Boolean                'MORE-TIME用変数(値の増分を行う)
    Public Shared SubEndingFlag As Boolean           'サブエンディング発動フラグ
    Public Shared WaitTime As Integer                'タイマー作動用変数
    Public Shared FaceFlag As Boolean                '顔画像表示制御
    Public Shared EventBGMFlag As Boolean            'EventImage用フラグ(BGM反映有無)
    Public Shared HideControlFlag As Boolean         'フォーム制御隠蔽フラグ　※JankenAnimeの上位変数
    ''' <summary>
    ''' Starts True, while the other flags in this group start False.
    ''' </summary>
    Public Shared EventImgCopy As Boolean = True     'プレイヤーの画像を数をカウントするフラグ

    ''' <summary>
    ''' Stand picture size defaults to 240 by 480, twice as tall as wide; StandPic_Point(2) holds
    ''' three positions, each (0,0) until set.
    ''' </summary>
    Public Shared StandPic_Width As Integer = 240          '立ち絵サイズ(横)
    Public Shared StandPic_Height As Integer = 480　　　   '立ち絵サイズ(縦)
    Public Shared StandPic_Point(2) As Point               '立ち絵配置座標
End Class
