' Starts the program from the command line: it reads an appSettings file, opens one Oracle
' connection and gives it to the shared master, customer and product objects, then loads master
' tables keyed by CD for name lookups. Main checks the arguments, runs the setup, then builds
' either the credit screen or the detail screen for one customer number. On the detail path the
' monitor form runs first as a modal dialog and fetches that customer's sales rows into a shared
' table, which is then passed to the detail form. The module also holds the settings, function key
' numbers, colours and layout arrays the forms read. The cached name lookups work only after setup
' has put primary keys on the master tables.
Imports System.Drawing
Imports System.Drawing.Text
Imports Frmモニター明細
Imports cntFkeyPanel
Imports System.Security.Cryptography
Imports Frm集計合計
Imports Frm買掛売掛明細

Module ModH1005FT_Main

    Public gstrName As String = "NNS_MATE"
    Public gstrVER As String = ""
    Public gstrPGMID As String = "H1005FT"
    ''' <summary>
    ''' One connection object shared by the classes and forms. It stays closed until subH1005FT_初期設定
    ''' sets its connection string and opens it.
    ''' </summary>
    Public gcnnMate As New Oracle.DataAccess.Client.OracleConnection
    '会社データ
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer                   '複数起動フラグ
    Public gstrIniオラクル As String                    '//DBﾆｯｸﾈｰﾑ

    Public gstrIniCSV_READ_PATH As String               'CSV出力Path
    Public gstrIniCSV_READ_PATHLast As String           'CSV出力Path
    Public gintIniCSV_READ_Last As Integer              'CSV出力Path連番
    Public gstrIniCSV_WRITE_PATH As String              'CSV出力Path
    Public gstrIniCSV_WRITE_PATHLast As String          'CSV出力Path
    Public gintIniCSV_WRITE_Last As Integer             'CSV出力Path連番
    Public gstrIniEXCEL_PATH As String                  'エクセル雛形Path
    Public gstrIniPDF_PATH As String                    'PDF出力Path
    Public gstrIniLOG_PATH As String                    'LOG出力Path
    Public gstrIniLOG As String                         'LOG出力PathName

    Public gintIni端末Level As Integer                  '端末レベル
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer                 'メンテナンスモード
    Public gblnIni実行chk As Boolean                    '確認メッセージ表示チェックボックス（0：表示する、1：表示しない）
    Public gintIniSuperPassWord As Integer              'スーパーユーザーパスワード
    Public gintIniPrintNo As Integer                    '印刷所No
    Public gintIni検索 As Integer                       '検索
    Public gintIni処理店舗 As Integer                   '処理店舗
    Public gstrIniプリンター As String                  '使用プリンター

    Public gintIni週開始曜日 As Integer
    Public gstrAPL_PATH As String
    ''' <summary>
    ''' Business date as a yyyyMMdd-style integer, taken from 業務日付 or from today. The credit screen
    ''' shows it as the end of its period.
    ''' </summary>
    Public gintSTART_Date As Integer           '開始日付
    Public gintSTART_Time As Integer           '開始時刻
    ''' <summary>
    ''' Read from 期首 during setup and shown as the start of the credit screen's period.
    ''' </summary>
    Public gint期首 As Integer
    Public gint締日 As Integer                 '集計期間の初期表示用

    '作業エリア=======================================================
    Public gintColor_Select As Integer          '作業エリア：色コンボバックアップ
    Public gintSize_Select As Integer           '作業エリア：サイズコンボバックアップ
    Public gintMeisai_Disp As Integer           '作業エリア：明細切り返し用（0=集約 1=明細） 
    Public gblnChk_Cancel As Boolean            '確認フォームを閉じる時に、はい、いいえ選択フラグ
    Public gblnERR_On As Boolean                '数値を入力してエラーになった時の連続チェック防止
    Public gconCONTROL As Object                'フォーカスがある時のCONTROL
    Public gHeaderTitle As String               'レポートタイトル
    Public gstrPrinterNm As String              '使用プリンター
    Public gHandle As IntPtr                    'フォームwindowハンドル
    '=================================================================
    Public gintKYAKU_Lable_CD As Integer             'ラベル発行用
    Public gintUriage_Date As Integer
    Public gintAllTenpoDisp As Integer               '全店検索機能対応
    Public gintPrintType As Integer                  '出力区分（1:プレビュー 2:即印字 3:PDF）
    Public gintRbnFlag As Integer                    '出力するデータ
    Public dtbMain As DataTable             'Grid表示文書SQL用
    Public gblnFromTo As Boolean            'From- To入力チェック
    ''' <summary>
    ''' Sales rows returned by the monitor form on the detail path. Set only after that dialog has
    ''' closed.
    ''' </summary>
    Public gdtb売上履歴 As DataTable

    ''' <summary>
    ''' Created when the module is first used. Setup gives it the shared connection and common
    ''' object, and fncH1005FT_画面 reconfigures this same instance and shows it as a dialog.
    ''' </summary>
    Public gFrmモニタ As New mFrmモニター明細          '子・孫画面参照用
    Public gFrm集計合計 As New Frm集計合計.mFrm集計合計          '子・孫画面参照用
    Public gFrm買掛売掛明細 As New Frm買掛売掛明細.mFrm買掛売掛明細
    Public gobjCommDB As New clsCommDB.mclsCommDB
    Public gobjSystm As New clsSYSTM.mclsSYSTM
    Public gobjTenpo As New clsTENPO.mclsTENPO
    Public gobjTanto As New clsTANTO.mclsTANTO
    Public gobjBumon As New clsBUMON.mclsBUMON
    Public gobjSName As New clsSNAME.mclsSNAME
    Public gobjKmf As New clsKMF.mclsKMF
    Public gobjSyohn As New clsSYOHN.mclsSYOHN
    Public gobjMaker As New clsMAKER.mclsMAKER

    Public gobjPassWord As New cls共通.mFrmPassWord
    Public gobj日付管理 As New cls共通.mCls日付管理
    Public gobj顧客JAN As New cls共通.mClsＪＡＮ管理

    Public g日付管理 As New cls共通.mCls日付管理

    Public gobj画面 As New cls画面.mcls画面
    'Pivotテーブル表示用
    Public glngKyaku As Long
    Public gstrKyakuNm As String
    '帳票ヘッダー項目
    Public Structure 帳票ヘッダー項目
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Dim mstrHeaderNm6 As String
        Dim mstrHeaderNm7 As String
        Dim mstrHeaderNm8 As String
        Dim mstrHeaderNm9 As String
        Dim mstrHeaderNm10 As String
        Dim mstrHeaderNm11 As String
        Dim mstrHeaderNm12 As String
        Dim mstrHeaderNm13 As String
        Dim mstrHeaderNm14 As String
        Dim mstrHeaderNm15 As String
        Dim mstrHeaderNm16 As String
        Dim mstrHeaderNm17 As String
        Dim mstrHeaderNm18 As String
        Dim mstrHeaderNm19 As String
        Dim mstrHeaderNm20 As String
        Dim mstrHeaderNm21 As String
        Dim mstrHeaderNm22 As String
        Dim mstrHeaderNm23 As String
        Dim mstrHeaderNm24 As String
        Dim mstrHeaderNm25 As String
        Dim mstrHeaderNm26 As String
        Dim mstrHeaderNm27 As String
        Dim mstrHeaderNm28 As String
        Dim mstrHeaderNm29 As String
        Dim mstrHeaderNm30 As String
    End Structure
    'チェックボックス項目
    Public Structure チェックボックス項目
        Public mintFlag As Integer              'フラグ
        Public mstrGbxNm As String          'グループボックス名前
        Public mintLocationX As Integer         'X座標
        Public mintLocationY As Integer         'Y座標
        Public mintSizeWidth As Integer
        Public mintSizeHeight As Integer

        Public mblnchkNm1Flag As Boolean        'フラグ
        Public mintchkNm1_X As Integer          'X座標
        Public mintchkNm1_Y As Integer          'Y座標
        Public mstrchkNm1 As String             '項目名   
        Public mblnchkNm1_Chk As Boolean

        Public mblnchkNm2Flag As Boolean        'フラグ
        Public mintchkNm2_X As Integer          'X座標
        Public mintchkNm2_Y As Integer          'Y座標
        Public mstrchkNm2 As String             '項目名   
        Public mblnchkNm2_Chk As Boolean

        Public mblnchkNm3Flag As Boolean        'フラグ
        Public mintchkNm3_X As Integer          'X座標
        Public mintchkNm3_Y As Integer          'Y座標
        Public mstrchkNm3 As String             '項目名   
        Public mblnchkNm3_Chk As Boolean

        Public mblnchkNm4Flag As Boolean        'フラグ
        Public mintchkNm4_X As Integer          'X座標
        Public mintchkNm4_Y As Integer          'Y座標
        Public mstrchkNm4 As String             '項目名   
        Public mblnchkNm4_Chk As Boolean

        Public mblnchkNm5Flag As Boolean        'フラグ
        Public mintchkNm5_X As Integer          'X座標
        Public mintchkNm5_Y As Integer          'Y座標
        Public mstrchkNm5 As String             '項目名   
        Public mblnchkNm5_Chk As Boolean

        Public mblnchkNm6Flag As Boolean        'フラグ
        Public mintchkNm6_X As Integer          'X座標
        Public mintchkNm6_Y As Integer          'Y座標
        Public mstrchkNm6 As String             '項目名   
        Public mblnchkNm6_Chk As Boolean

    End Structure
    '実績日付
    Public Structure 実績Date
        Public intSDate As Integer
        Public intEDate As Integer
        Public intSDate_Z As Integer
        Public intEDate_Z As Integer
    End Structure
    'システムコントロール（共通）画面項目用
    Public Structure 項目
        Public mstrName As String               'コントロール名称
        Public mintFlag As Integer              '使用フラグ
        Public mintKey As Integer               'キー
        Public mintPosX As Integer              'Ｘ軸
        Public mintPosY As Integer              'Ｙ軸
        Public mintIndex As Integer             'Index
        Public mintTabStop As Integer           'フォーカス可
        Public mintHome As Integer              'フォーカス
        Public mintOrder As Integer             'ソート用
        Public mintNoteFlag As Integer          'マスター参照使用有無
        Public mstrNoteContents As String       '分類
        Public mintToTxtFlag As Integer         '補助文字表示フラグ（0:無し　1:項目名漢字化）　{部門、大中小分類}
        Public mlngInitFrom As Long             '初期カーソル位置（From)
        Public mlngInitTo As Long               '初期カーソル位置（To)
        Public mintNnsMaxByte As Integer        'Max入力バイト
        Public mintCopyFlag As Integer          'Paste機能(0:Disable  1:Enable)
        Public mstrMemo1 As String              'メモ１
        Public mstrMemo2 As String              'メモ２
    End Structure

    Public Structure Command項目
        Public mstrConnand As String            'コマンド
    End Structure

    '----Function群----
    Public Function FncTENPO_NM_GET(ByVal intCD As Integer) As String
        Dim strTenpo As String = ""
        Dim keys(0) As Object
        Dim drData As DataRow
        keys(0) = intCD

        drData = gdtbTenpo.Rows.Find(keys)
        If drData Is Nothing Then
        Else
            strTenpo = drData("NM").ToString
        End If
        Return strTenpo
    End Function
    ''' <summary>
    ''' Same lookup against the cached staff table with a Long code. An unknown code gives an empty
    ''' string.
    ''' </summary>
    Public Function FncTANTO_NM_GET(ByVal lngCD As Long) As String
        Dim strTanto As String = ""
        Dim keys(0) As Object
        Dim drData As DataRow
        keys(0) = lngCD

        drData = gdtbTanto.Rows.Find(keys)
        If drData Is Nothing Then
        Else
            strTanto = drData("NM").ToString
        End If
        Return strTanto
    End Function
    ''' <summary>
    ''' Same lookup against the cached maker table. An unknown code gives an empty string.
    ''' </summary>
    Public Function FncMAKER_NM_GET(ByVal intCD As Integer) As String
        Dim strMaker As String = ""
        Dim keys(0) As Object
        Dim drData As DataRow
        keys(0) = intCD

        drData = gdtbMaker.Rows.Find(keys)
        If drData Is Nothing Then
        Else
            strMaker = drData("NM").ToString
        End If
        Return strMaker
    End Function
    ''' <summary>
    ''' Picks the cached table by main code: 6 searches the size table and 8 the colour table,
    ''' matching how setup loaded them. For example, FncSNAME_NM_GET(8, 3) returns the NM of colour
    ''' row 3. A sub code of 0, any other main code or a missing row each return an empty string.
    ''' </summary>
    Public Function FncSNAME_NM_GET(ByVal intMain As Integer, ByVal intSUB As Integer) As String
        Dim strSName As String = ""
        Dim dr As DataRow = Nothing
        Dim keys(0) As Object
        keys(0) = intSUB
        If intSUB = 0 Then Return strSName

        Select Case intMain
            Case 6 : dr = gdtbSize.Rows.Find(keys)
            Case 8 : dr = gdtbColor.Rows.Find(keys)
        End Select
        If dr Is Nothing Then
            Return strSName
        Else
            strSName = dr("NM").ToString
        End If
        Return strSName
    End Function
    ''' <summary>
    ''' Same lookup against the cached department table. An unknown code gives an empty string.
    ''' </summary>
    Public Function FncBUMON_NM_GET(ByVal intCD As Integer) As String
        Dim strBMON As String = ""
        Dim keys(0) As Object
        Dim drData As DataRow
        keys(0) = intCD

        drData = gdtbBumon.Rows.Find(keys)
        If drData Is Nothing Then
        Else
            strBMON = drData("NM").ToString
        End If
        Return strBMON
    End Function
    ''' <summary>
    ''' Asks the product object for the name under the given store first, then retries with store 0
    ''' if that fails, so a store-specific name wins. The shared gobjSyohn keeps the last company,
    ''' store and code tried, so after a fallback its store field is 0. If both tries fail, the
    ''' result is an empty string.
    ''' </summary>
    Public Function FncJAN_NM_GET(ByVal intTenpo As Integer, ByVal lngCD As Long) As String
        Dim strSYHN As String = ""
        With gobjSyohn
            .mintKaisya = gintIni会社
            .mintTenpo = intTenpo
            .mlngCd = lngCD

            If .fncSyohn_Check() Then
                strSYHN = .mstrSyohn_Name
            Else
                .mintTenpo = 0
                If .fncSyohn_Check() Then
                    strSYHN = .mstrSyohn_Name
                End If
            End If
        End With
        Return strSYHN
    End Function

    ''' <summary>
    ''' Reads the name through gobjSName rather than the cached tables, so it is not limited to the
    ''' two main codes setup caches. A sub code of 0 returns an empty string before anything is
    ''' asked.
    ''' </summary>
    Public Function FncSname_Nm_Get1(ByVal intmain As Integer, ByVal intSub As Integer) As String

        FncSname_Nm_Get1 = ""

        If intSub = 0 Then Exit Function

        With gobjSName
            .mintKaisya = gintIni会社
            .mintMain = intmain
            .mlngSub = intSub

            If .fncSname_Check Then
                FncSname_Nm_Get1 = .mstrSname_Name
            End If
        End With

    End Function
    ''' <summary>
    ''' Like FncSname_Nm_Get1, but it takes a Long sub code, has no early return for 0, and trims
    ''' the name it returns.
    ''' </summary>
    Public Function GetSName(ByVal MainKey As Integer, ByVal SubKey As Long) As String

        Dim Output As String = ""

        With gobjSName
            .mintKaisya = gintIni会社
            .mintMain = MainKey
            .mlngSub = SubKey

            If .fncSname_Check Then
                Output = .mstrSname_Name.Trim
            End If
        End With

        Return Output

    End Function

    'システムコントロール対象リスト
    Public gintMax項目 As Integer = 83 'マクロをビルドした後に確認(一番大きい項目のmintKeyの値を入れる)
    ''' <summary>
    ''' VB upper bounds are inclusive, so this array and the three below hold 6, 5, 3 and 4
    ''' elements.
    ''' </summary>
    Public gudtCommandData(5) As Command項目
    '帳票ヘッダー機能
    Public gudt帳票ヘッダー項目Data(4) As 帳票ヘッダー項目
    Public gudtチェックボックス項目Data(2) As チェックボックス項目
    Public gudtラジオボックス項目Data(3) As チェックボックス項目
    '機能キーフラグリスト
    Public gFkey(24) As Boolean
    '項目オブジェクト
    Public gudt項目Data(gintMax項目) As 項目
    Public gcntTextBox(gintMax項目) As TextBox
    'フリーコード配列
    Public gstrFreeCodeName(5) As String
    '地区コンボ選択時に使用（地区・自由区分4-6）
    Public Enum FreeKbn
        No91 = 91
        No92 = 92
        No93 = 93
        No94 = 94
        No95 = 95
        No96 = 96
        No97 = 97
    End Enum

    Public Const C_CalendarX_From = 535         '開始日付グループボックス
    Public Const C_CalendarX_To = 768           '開始日付グループボックス
    Public Const C_CalendarWidth = 136          '開始日付グループボックス
    Public Const C_CalendarHeight = 145         '開始日付グループボックス

    Public Const C_ComboBoxX_From = 333         'ラジオボタングループボックス
    Public Const C_ComboBoxX_To = 568           'ラジオボタングループボックス
    Public Const C_ComboBoxWidth = 146          'ラジオボタングループボックス
    Public Const C_ComboBoxWidth_Org = 20       'フリーコンボデフォルト
    Public Const C_ComboBoxHeight = 20          '

    '機能キー番号
    Public Const F終了 As Integer = 1
    Public Const F中止 As Integer = 3
    Public Const F表示 As Integer = 5
    Public Const F即印字 As Integer = 6
    Public Const FＰＤＦ As Integer = 7
    Public Const FＣＳＶ As Integer = 8
    Public Const Fフリー As Integer = 5
    Public Const F新規 As Integer = 6
    Public Const F変更 As Integer = 7
    Public Const F削除 As Integer = 8
    Public Const F出力 As Integer = 9
    Public Const F実績 As Integer = 10
    Public Const F検索 As Integer = 11
    Public Const F実行 As Integer = 12
    Public Const F担当 As Integer = 13
    Public Const F設定 As Integer = 17
    Public Const Fカナ検索 As Integer = 9

    '名称マスター　サブコード
    Public Const C_SUB_地区 As Integer = 90
    Public Const C_SUB_自由区分1 As Integer = 91
    Public Const C_SUB_自由区分2 As Integer = 92
    Public Const C_SUB_自由区分3 As Integer = 93
    Public Const C_SUB_自由区分4 As Integer = 94
    Public Const C_SUB_自由区分5 As Integer = 95
    Public Const C_SUB_自由区分6 As Integer = 96

    '機能キー色
    Public gColF終了 As Color = Color.Black
    Public gColB終了 As Color = Color.LightCoral
    Public gColF中止 As Color = Color.Red
    Public gColB中止 As Color = Color.LightPink
    Public gColF表示 As Color = Color.FromArgb(40, 255, 40)
    Public gColB表示 As Color = Color.FromArgb(190, 255, 190)
    Public gColF即印字 As Color = Color.FromArgb(255, 130, 0)
    Public gColB即印字 As Color = Color.FromArgb(255, 255, 190)
    Public gColFＰＤＦ As Color = Color.FromArgb(255, 0, 130)
    Public gColBＰＤＦ As Color = Color.FromArgb(255, 190, 255)
    Public gColFＣＳＶ As Color = Color.FromArgb(0, 130, 255)
    Public gColBＣＳＶ As Color = Color.FromArgb(190, 255, 255)
    Public gColF実績 As Color = Color.DarkGreen
    Public gColB実績 As Color = Color.LightGreen
    Public gColF実行 As Color = Color.Black
    Public gColB実行 As Color = Color.White
    Public gColF担当者 As Color = Color.Black
    Public gColB担当者 As Color = Color.LightGray
    Public gColF設定 As Color = Color.Black
    Public gColB設定 As Color = Color.LightGray
    '画面色
    Public gColﾗﾍﾞﾙ背景色_A As Color = Color.LightGreen
    Public gColﾗﾍﾞﾙ背景色 As Color = Color.LightBlue
    Public gColDgvﾗﾍﾞﾙ背景色 As Color = Color.Blue
    Public gColﾃｷｽﾄ背景色 As Color = SystemColors.Window
    Public gColﾃﾞｰﾀ背景色 As Color = Color.Transparent
    Public gCol奇数行背景色 As Color = Color.PaleGreen

    Public gcntFP As New cntFkeyPanel.cntFkeyPanel

    ''' <summary>
    ''' Setup replaces these empty tables with the loaded masters. The name lookups depend on the CD
    ''' primary key that setup adds.
    ''' </summary>
    Public gdtbTenpo As New DataTable      '店舗マスター
    Public gdtbTanto As New DataTable      '担当者マスター
    Public gdtbDKubn As New DataTable      '伝票区分マスター
    Public gdtbBumon As New DataTable      '部門マスター
    Public gdtbMaker As New DataTable      'メーカーマスター
    Public gdtbColor As New DataTable      '色マスター
    Public gdtbSize As New DataTable       'サイズマスター

    '子・孫画面　基本パラメータ
    Public gPara基本(25) As mFrmモニター明細.基本項目
    Public gPara取得M(60) As mFrmモニター明細.取得項目     '（マスター系）
    Public gPara取得T(60) As mFrmモニター明細.取得項目     '（トラン系）
    '実績日付
    Public 実績日付(12) As 実績Date

    '----起動処理----
    ''' <summary>
    ''' 起動：H1005FT.exe クレジット|明細 顧客番号
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        Dim lng顧客 As Long
        ' Requires the screen kind クレジット or 明細 followed by an integer customer number, for example
        ' 明細 12345. Anything else prints the usage line to standard error and ends before any
        ' setup or database work. Extra arguments after the second are ignored.
        If args.Length < 2 OrElse (args(0) <> "クレジット" AndAlso args(0) <> "明細") OrElse Not Long.TryParse(args(1), lng顧客) Then
            Console.Error.WriteLine("使い方: H1005FT.exe クレジット|明細 顧客番号")
            Exit Sub
        End If
        Application.EnableVisualStyles()
        ' Reads the running program's own configuration file. Setup must finish, with the
        ' connection open and the tables keyed, before the screen is built, because building it
        ' queries the customer master.
        Call subH1005FT_初期設定(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
        ' Application.Run returns when the returned form closes, which ends the program.
        Application.Run(fncH1005FT_画面(args(0), lng顧客))
    End Sub

    ''' <summary>
    ''' 設定ファイル（appSettings）を読み、データベースを開いて共通クラスに渡し、マスターを読み込む。
    ''' 設定ファイル内の相対パスは設定ファイルの場所から。
    ''' </summary>
    Public Sub subH1005FT_初期設定(ByVal strConfig As String)
        ' Base for relative settings. Path.Combine keeps a value that is already absolute and
        ' otherwise joins it to this directory.
        Dim strDir As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(strConfig))
        Dim cfgMap As New System.Configuration.ExeConfigurationFileMap With {.ExeConfigFilename = strConfig}
        ' Each key read below must exist and numeric ones must parse. Otherwise the read throws
        ' and startup stops.
        Dim cfgSet As System.Configuration.KeyValueConfigurationCollection = System.Configuration.ConfigurationManager.OpenMappedExeConfiguration(cfgMap, System.Configuration.ConfigurationUserLevel.None).AppSettings.Settings

        gintIni会社 = CInt(cfgSet("会社").Value)
        gintIni処理店舗 = CInt(cfgSet("処理店舗").Value)
        glngIni担当者 = CLng(cfgSet("担当者").Value)
        gstrIniプリンター = cfgSet("プリンター").Value
        gstrIniPDF_PATH = IO.Path.Combine(strDir, cfgSet("PDF_PATH").Value)
        gstrIniLOG_PATH = IO.Path.Combine(strDir, cfgSet("LOG_PATH").Value)
        gstrIniLOG = cfgSet("LOG").Value
        gintIni週開始曜日 = CInt(cfgSet("週開始曜日").Value)
        ' An empty 業務日付 falls back to today formatted yyyyMMdd before conversion to an integer.
        gintSTART_Date = CInt(If(cfgSet("業務日付").Value = "", Format(Today, "yyyyMMdd"), cfgSet("業務日付").Value))
        gint期首 = CInt(cfgSet("期首").Value)
        gstrIniオラクル = IO.Path.Combine(strDir, cfgSet("オラクル").Value)
        gobjCommDB.Xml初期設定.Xml画面解像度 = CInt(cfgSet("画面解像度").Value)
        gobjCommDB.mstrLOG_File = IO.Path.Combine(gstrIniLOG_PATH, gstrIniLOG)

        'データベース接続
        gcnnMate.ConnectionString = "Data Source=" & gstrIniオラクル
        gcnnMate.Open()
        ' Every object below receives this same open connection, so these assignments must come
        ' before the table reads that follow.
        gobjCommDB.mcnnMate = gcnnMate
        gFrmモニタ.gcnnMate = gcnnMate
        gFrmモニタ.gobjCommDB = gobjCommDB
        gobjTenpo.mcnnMate = gcnnMate
        gobjTanto.mcnnMate = gcnnMate
        gobjBumon.mcnnMate = gcnnMate
        gobjMaker.mcnnMate = gcnnMate
        gobjSName.mcnnMate = gcnnMate
        gobjKmf.mcnnMate = gcnnMate
        gobjSyohn.mcnnMate = gcnnMate

        'マスター読込（名称検索の Rows.Find 用に CD を主キーに）
        gobjSName.mintKaisya = gintIni会社
        gdtbTenpo = gobjTenpo.fncTenpo_Table()
        gdtbTanto = gobjTanto.fncTanto_Table()
        gdtbBumon = gobjBumon.fncBumon_Table()
        gdtbMaker = gobjMaker.fncMaker_Table()
        ' Main code 8 fills the colour cache and 6 the size cache, matching the two cases in
        ' FncSNAME_NM_GET.
        gdtbColor = gobjSName.fncSname_Table(8)
        gdtbSize = gobjSName.fncSname_Table(6)
        ' Each table needs a CD column. Making it the primary key is what lets Rows.Find work in
        ' the lookup functions.
        For Each dtb As DataTable In New DataTable() {gdtbTenpo, gdtbTanto, gdtbBumon, gdtbMaker, gdtbColor, gdtbSize}
            dtb.PrimaryKey = New DataColumn() {dtb.Columns("CD")}
        Next
    End Sub

    ''' <summary>
    ''' 顧客番号の画面（クレジット / 明細）を作る。明細は顧客の売上明細を検索して渡す。
    ''' </summary>
    Public Function fncH1005FT_画面(ByVal str画面 As String, ByVal lng顧客 As Long) As Form
        ' Stays empty when the customer master has no match; the screen still opens and shows the
        ' number.
        Dim str顧客名 As String = ""
        With gobjKmf
            .mintKaisya = gintIni会社
            .mlngCd = lng顧客
            If .fncKmf_Check() Then str顧客名 = .mstrKmf_Name
        End With

        ' Any value other than クレジット falls through to the detail path. Main lets only 明細 through
        ' besides it.
        If str画面 = "クレジット" Then
            Dim frmCredit As New FrmH1005FT_クレジット(gobjCommDB)
            frmCredit.lbl顧客.Text = CStr(lng顧客)
            frmCredit.lbl顧客名Value.Text = str顧客名
            ' Both integers are shown through the mask 0000/00/00, so 12345678 would appear as
            ' 1234/56/78.
            frmCredit.txt期間From.Text = Format(gint期首, "0000/00/00")
            frmCredit.txt期間To.Text = Format(gintSTART_Date, "0000/00/00")
            Return frmCredit
        End If

        With gFrmモニタ
            ' The shared monitor form is reset, given table number 34 and a detail request, and
            ' has its where flag set with From and To both equal to the customer number, so only
            ' that customer matches.
            Call .subPara_new()
            .gintTABLE = 34
            .gblnGeT明細 = True
            ' Shown minimized as a modal dialog. ShowDialog blocks until the monitor closes, and
            ' only then is its master output table taken as the sales history.
            .WindowState = FormWindowState.Minimized
            .gPara基本(12).blnWhereFlag = True
            .gPara基本(12).lngFrom = lng顧客
            .gPara基本(12).lngTo = lng顧客
            .ShowDialog()
            gdtb売上履歴 = .gdtbOutTableM
        End With
        ' The detail form receives the fetched rows, the customer number and the looked-up name.
        Dim frmMeisai As New FrmH1005FT_明細
        frmMeisai.明細 = gdtb売上履歴
        frmMeisai.lbl顧客.Text = CStr(lng顧客)
        frmMeisai.lbl顧客名Value.Text = str顧客名
        Return frmMeisai
    End Function
End Module
