''' <summary>
''' Shows the detail rows passed in through the 明細 property in a grid, and routes function keys to
''' report display, direct print or PDF output. On load, each row of dtbMeisai is turned into a
''' display row of dtbMain with looked-up names. dtbMain is then replaced by a copy sorted by date
''' descending and the other key columns. On Shown, the function-key panel CntFP863 is set up and
''' the grid is bound to dtbMain. Keys go through the panel, whose cntFkey_Down event picks the
''' action. If 明細 is never set, dtbMeisai stays an empty table and the grid shows no rows.
''' </summary>
Public Class FrmH1005FT_明細
#Region "定数定義"
    ''' <summary>
    ''' These are function numbers for the panel slots and indices into its arrays. KeyDown maps
    ''' F1..F24 to 1..24, so these values line up with F1, F5, F6 and F7.
    ''' </summary>
    Private Const F戻る As Integer = 1
    Private Const F表示 As Integer = 5
    Private Const F即印字 As Integer = 6
    Private Const FＰＤＦ As Integer = 7
#End Region

#Region "変数宣言"
    '明細のテーブル
    Public WriteOnly Property 明細() As DataTable
        Set(ByVal value As DataTable)
            '元表から明細格納テーブルにコピー   
            dtbMeisai = value
        End Set
    End Property

    '元表格納テーブル
    Dim dtbMeisai As New DataTable
#End Region

    '****************************************************************
    '　処理概要　ロード処理
    '****************************************************************
    Private Sub FrmH1005FT_明細_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strSortKey As String
        Dim dtbClone As DataTable
        Dim dtrSource As DataRowView
        Dim dtvSource As DataView
        ' SDATE holds fixed-width text from the "0000/00/00" format, so descending text order is
        ' descending date order. TENPO, TANTO, REGNO, DENP, GYO and JAN sort numerically because
        ' their columns are numeric, while KUBN sorts by its text label.
        strSortKey = "SDATE desc , TENPO, TANTO, KUBN, REGNO, DENP, GYO, JAN"

        '------------------------------------------------------------------------------
        '　フォームの調整
        '------------------------------------------------------------------------------
        ControlBox = False                                                          'コントロールボックス
        Me.SizeGripStyle = SizeGripStyle.Hide                                       'サイズグリップ
        Me.FormBorderStyle = FormBorderStyle.Fixed3D                             'サイズ変更

        '------------------------------------------------------------------------------
        '　処理
        '------------------------------------------------------------------------------
        '１．明細の作成
        '２．ソートする
        '２−１．作成した明細からソート用のViewクラスの変数にコピー
        '２−２．格納用のデータテーブルを構成だけコピー
        '２−３．ソート用のViewクラスの内容を新表テーブルにコピー

        SubDtbMeisai_To_dtbMain()
        ' The view only yields the rows in sorted order; sorting a view does not reorder the table
        ' itself, hence the copy below.
        dtvSource = dtbMain.DefaultView
        ' Clone copies the columns without rows, so the sorted table keeps the schema and later
        ' loads find dtbMain already built and skip SubdtbMain_Set.
        dtbClone = dtbMain.Clone
        dtvSource.Sort = strSortKey
        ' ImportRow copies the rows in view order, so dtbClone's row order is the sorted order the
        ' grid shows.
        For Each dtrSource In dtvSource
            dtbClone.ImportRow(dtrSource.Row)
        Next
        dtbMain.Clear()
        ' dtbMain now refers to the sorted copy; the grid is bound later in Shown, after this
        ' swap, so it sees the sorted rows.
        dtbMain = dtbClone
    End Sub

    '****************************************************************
    '　処理概要　アクティブ処理
    '****************************************************************
    Private Sub FrmH1005FT_明細_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'cntFkeyPanel初期処理
        CntFP863.mcntFP_Init()

        'ファンクションキー初期設定(戻る)
        CntFP863.mcntFPintF_FUNC(0) = True
        ' Index 0 is also turned on. F1 gets a fixed light red, while the other keys take their
        ' colours from shared globals.
        CntFP863.mcntFPintF_FUNC(F戻る) = True
        CntFP863.mcntFPstrL_NAME(F戻る) = "F1"
        CntFP863.mcntFPstrB_NAME(F戻る) = "戻る"
        CntFP863.mcntFPcolBColor(F戻る) = Color.LightCoral
        CntFP863.mcntFPcolFColor(F戻る) = Color.Black

        CntFP863.mcntFPintF_FUNC(F表示) = True
        CntFP863.mcntFPstrL_NAME(F表示) = "F5"
        CntFP863.mcntFPstrB_NAME(F表示) = "表示"
        CntFP863.mcntFPcolBColor(F表示) = gColB表示
        CntFP863.mcntFPcolFColor(F表示) = gColF表示

        CntFP863.mcntFPintF_FUNC(F即印字) = True
        CntFP863.mcntFPstrL_NAME(F即印字) = "F6"
        CntFP863.mcntFPstrB_NAME(F即印字) = "即印字"
        CntFP863.mcntFPcolBColor(F即印字) = gColB即印字
        CntFP863.mcntFPcolFColor(F即印字) = gColF即印字

        ' The F7 slot gets its caption and colours, but its enable flag is False.
        CntFP863.mcntFPintF_FUNC(FＰＤＦ) = False
        CntFP863.mcntFPstrL_NAME(FＰＤＦ) = "F7"
        CntFP863.mcntFPstrB_NAME(FＰＤＦ) = "ＰＤＦ"
        CntFP863.mcntFPcolBColor(FＰＤＦ) = gColBＰＤＦ
        CntFP863.mcntFPcolFColor(FＰＤＦ) = gColFＰＤＦ

        'cntFkeyPanel表示
        CntFP863.cntsubFP_Disp(1)

        ' More than 26 rows widens the grid from 994 to 1012, 18 pixels more; 26 rows or fewer
        ' keep the narrower width.
        If dtbMain.Rows.Count > 26 Then
            DgvMeisai.Width = 1012                             'データグリッドサイズ
        Else
            DgvMeisai.Width = 994                              'データグリッドサイズ
        End If

        'データグリッドの設定
        DgvMeisai.AutoGenerateColumns = False
        ' With AutoGenerateColumns off, only columns already defined on the grid appear, matched
        ' to dtbMain's column names.
        DgvMeisai.DataSource = dtbMain

        DgvMeisai.Visible = True
        DgvMeisai.Refresh()
        'コントロールフォーカス設定
        DgvMeisai.Focus()
    End Sub

    Private Sub FrmH1005FT_明細_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Example: pressing F6 gives Keys.F6 - Keys.F1 + 1 = 6, the same value as F即印字.
        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F24 Then
            'コントロールフォーカス設定
            CntFP863.Focus()
            ' Focus moves to the panel first, then the key number is handed to it; the panel
            ' raises cntFkey_Down, handled below.
            CntFP863.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1)
        End If
    End Sub

    '****************************************************************
    '処理概要：ファンクションキーが押された時に呼ばれる
    '****************************************************************
    Private Sub CntFP863_cntFkey_Down(e As Integer) Handles CntFP863.cntFkey_Down
        Dim frmRptPrintMW As mFrmRptPrint = Nothing
        Dim intPDFRet As Integer
        ' A print-control screen is created on every key, even F1, and is disposed at the end of
        ' this handler whichever branch ran.
        frmRptPrintMW = New mFrmRptPrint                                            'プリント制御画面

        Select Case e
            Case F戻る
                'データグリッドの設定
                DgvMeisai.Visible = False

                ' The grid is hidden before Close, and the Dispose below still runs afterwards.
                Me.Close()

            Case F表示
                ' gintPrintType is set per key before the screen opens: 1 for 表示, 2 for 即印字, 3 for
                ' ＰＤＦ.
                gintPrintType = 1
                frmRptPrintMW.ShowDialog()
            Case F即印字
                gintPrintType = 2
                frmRptPrintMW.ShowDialog()

            Case FＰＤＦ
                intPDFRet = subPDFFile_Out()
                ' Only status 0 from the PDF write opens the print screen. Other statuses have
                ' already shown their message in subPDFFile_Out and stop here.
                If intPDFRet = 0 Then
                    gintPrintType = 3
                    frmRptPrintMW.ShowDialog()
                End If

        End Select

        frmRptPrintMW.Dispose()
        frmRptPrintMW = Nothing
        e = 0
    End Sub

    '********************************************************************************
    '処理概要：dtbMeisaiの明細をdtbMainにコピーする  
    '処理　　：dtbMeisai->dtbMain
    '戻り値　：なし
    '********************************************************************************
    Private Sub SubDtbMeisai_To_dtbMain()
        Dim i As Integer                                                            '汎用
        Dim row1 As DataRow                                                         '明細表読込作業用
        Dim row2 As DataRow

        ' dtbMain gets its columns only when it is Nothing; after the first load it holds the
        ' sorted clone, which already has them.
        If dtbMain Is Nothing Then
            'dtbMainがNULLの場合NEWして作成
            dtbMain = New DataTable
            '新表用の列情報を設定
            SubdtbMain_Set()
        End If


        With dtbMain
            ' Clearing first keeps repeated calls from piling up duplicate rows.
            .Clear()
            For i = 0 To dtbMeisai.Rows.Count - 1
                row2 = dtbMeisai.Rows(i)
                row1 = .NewRow
                ' S_DATE is an integer of year, month and day digits, and the format inserts
                ' slashes into eight digits as 4-2-2 groups. A DBNull here, or in any field below
                ' converted with CInt, CLng or CDec, raises an exception and stops the copy.
                row1("SDATE") = Format(CInt(row2("S_DATE")), "0000/00/00")     '日付  
                ' TENPO is formatted as text and then stored in an Int32 column, where the
                ' DataTable converts it back to a number.
                row1("TENPO") = Format(CInt(row2("TENPO")), "#0")
                row1("TENPOnm") = FncTENPO_NM_GET(CInt(row2("TENPO")))
                row1("TANTO") = CLng(row2("TANTO"))
                row1("TANTOnm") = FncTANTO_NM_GET(CLng(row2("TANTO")))
                ' 1 becomes 売上, 2 becomes 返品, and any other code is shown as ？.
                Select Case CInt((row2("KUBN")))
                    Case 1
                        row1("KUBN") = "売上"
                    Case 2
                        row1("KUBN") = "返品"
                    Case Else
                        row1("KUBN") = "？"
                End Select
                row1("REGNO") = CInt(row2("REGNO"))
                row1("DENP") = CInt(row2("DENP"))
                row1("GYO") = CInt(row2("GYO"))
                row1("BUMON") = Format(CInt(row2("BUMON")), "#0")
                row1("BUMONNM") = FncBUMON_NM_GET(CInt(row2("BUMON")))
                row1("MAKERnm") = FncMAKER_NM_GET(CInt(row2("MAKER")))
                row1("HINBAN") = CStr(row2("HINBAN"))
                ' When gintColor_Select is 0, the name is looked up from COLONO with 8 as the
                ' first argument. Any other value shows the source COLOR text unchanged.
                If gintColor_Select = 0 Then
                    'カラー名称で検索
                    row1("COLORnm") = FncSNAME_NM_GET(8, CInt(row2("COLONO")))
                Else
                    'カラーで検索
                    row1("COLORnm") = CStr(row2("COLOR"))
                End If
                ' Same choice for size: gintSize_Select 0 looks up SIZENO with 6 as the first
                ' argument; otherwise SSIZE is shown as is.
                If gintSize_Select = 0 Then
                    'サイズ名称で検索
                    row1("SIZEnm") = FncSNAME_NM_GET(6, CInt(row2("SIZENO")))
                Else
                    'サイズで検索
                    row1("SIZEnm") = CStr(row2("SSIZE"))
                End If
                row1("JAN") = Format(CLng(row2("JAN")), "#0")
                ' A JAN of 0 takes the department name as the item name instead of the lookup
                ' keyed by store and JAN.
                If CLng(row2("JAN")) = 0 Then
                    row1("JANnm") = FncBUMON_NM_GET(CInt(row2("BUMON")))
                Else
                    row1("JANnm") = FncJAN_NM_GET(CInt(row2("TENPO")), CLng(row2("JAN")))
                End If
                row1("KOSU") = Format(CInt(row2("KOSU")), "#0")

                ' Source column URKEIS fills UKEIS and NEBKS fills NEBI, because the names differ
                ' between the two tables.
                row1("UKEIS") = Format(CInt(row2("URKEIS")), "#0")
                row1("NEBI") = Format(CInt(row2("NEBKS")), "#0")


                row1("URKINS") = CDec(row2("URKINS"))
                '明細表書込み
                .Rows.Add(row1)
            Next i
        End With
    End Sub

    '********************************************************************************
    '処理概要：dtbMainに列情報を設定
    '戻り値　：なし
    '********************************************************************************
    Private Sub SubdtbMain_Set()
        '新表用の列を設定
        dtbMain.Columns.Add("SDATE", GetType(System.String))
        ' These names must match those written by SubDtbMeisai_To_dtbMain, the Load sort key and
        ' the grid's bound columns. The copy loop sets all 21 columns, so these defaults never
        ' show on its rows.
        dtbMain.Columns("SDATE").DefaultValue = ""

        dtbMain.Columns.Add("TENPO", GetType(System.Int32))
        dtbMain.Columns("TENPO").DefaultValue = 0

        dtbMain.Columns.Add("TENPOnm", GetType(System.String))
        dtbMain.Columns("TENPOnm").DefaultValue = ""

        dtbMain.Columns.Add("TANTO", GetType(System.Int32))
        dtbMain.Columns("TANTO").DefaultValue = 0

        dtbMain.Columns.Add("TANTOnm", GetType(System.String))
        dtbMain.Columns("TANTOnm").DefaultValue = ""

        dtbMain.Columns.Add("KUBN", GetType(System.String))
        dtbMain.Columns("KUBN").DefaultValue = ""

        dtbMain.Columns.Add("REGNO", GetType(System.Int32))
        dtbMain.Columns("REGNO").DefaultValue = 0

        dtbMain.Columns.Add("DENP", GetType(System.Int32))
        dtbMain.Columns("DENP").DefaultValue = 0

        dtbMain.Columns.Add("GYO", GetType(System.Int32))
        dtbMain.Columns("GYO").DefaultValue = 0

        dtbMain.Columns.Add("BUMON", GetType(System.Int32))
        dtbMain.Columns("BUMON").DefaultValue = 0

        dtbMain.Columns.Add("BUMONNM", GetType(System.String))
        dtbMain.Columns("BUMONNM").DefaultValue = ""

        dtbMain.Columns.Add("MAKERnm", GetType(System.String))
        dtbMain.Columns("MAKERnm").DefaultValue = ""

        dtbMain.Columns.Add("HINBAN", GetType(System.String))
        dtbMain.Columns("HINBAN").DefaultValue = ""

        dtbMain.Columns.Add("COLORnm", GetType(System.String))
        dtbMain.Columns("COLORnm").DefaultValue = ""

        dtbMain.Columns.Add("SIZEnm", GetType(System.String))
        dtbMain.Columns("SIZEnm").DefaultValue = ""

        ' This Int64 column matches the CLng conversion of JAN in the copy.
        dtbMain.Columns.Add("JAN", GetType(System.Int64))
        dtbMain.Columns("JAN").DefaultValue = 0

        dtbMain.Columns.Add("JANnm", GetType(System.String))
        dtbMain.Columns("JANnm").DefaultValue = ""

        dtbMain.Columns.Add("KOSU", GetType(System.Int32))
        dtbMain.Columns("KOSU").DefaultValue = 0

        dtbMain.Columns.Add("UKEIS", GetType(System.Int32))
        dtbMain.Columns("UKEIS").DefaultValue = 0

        dtbMain.Columns.Add("NEBI", GetType(System.Int32))
        dtbMain.Columns("NEBI").DefaultValue = 0

        ' The amount stays Decimal, the only non-integer numeric column.
        dtbMain.Columns.Add("URKINS", GetType(System.Decimal))
        dtbMain.Columns("URKINS").DefaultValue = 0

    End Sub

#Region "　PDF出力処理 subPDFFile_Out()"
    '********************************************************************************
    ' 機能      :PDF出力処理 subPDFFile_Out()を行う関数
    ' 返り値    :出力処理の状態
    '********************************************************************************
    Private Function subPDFFile_Out() As Integer
        '共通処理クラス(CSV出力仕様：ファイル出力処理
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        ' The title and file name use gHeaderTitle with full-width and half-width spaces removed.
        ' The file name becomes title_program-ID.PDF, and the folder comes from gstrIniPDF_PATH.
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        ' Runs the shared write routine with the settings above; its outcome is read back from
        ' mintCSV_Write_Status.
        gobjCommDB.pfcCSV_Write_Main()

        ' 0 is completion (message 29), 1 uses message 21, 2 is cancellation (22), and any other
        ' value uses message 20. Each case puts its text on the panel only if FncGET_MSG returns
        ' True.
        Select Case gobjCommDB.mintCSV_Write_Status

            Case 0
                'PDFファイル書出完了
                With gobjCommDB
                    If .FncGET_MSG(29, 29) = True Then
                        CntFP863.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                ' cntsubFP_Disp is called with F表示, the value 5, to redraw the panel with the
                ' message.
                CntFP863.cntsubFP_Disp(F表示)

            Case 1
                With gobjCommDB
                    If .FncGET_MSG(21, 21) = True Then
                        CntFP863.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP863.cntsubFP_Disp(F表示)

            Case 2
                'PDFファイル書出中止
                With gobjCommDB
                    If .FncGET_MSG(22, 22) = True Then
                        CntFP863.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP863.cntsubFP_Disp(F表示)

            Case Else
                With gobjCommDB
                    If .FncGET_MSG(20, 20) = True Then
                        CntFP863.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP863.cntsubFP_Disp(F表示)

        End Select

        ' The raw status is returned, and the caller opens the print screen only when it is 0.
        Return gobjCommDB.mintCSV_Write_Status
    End Function

#End Region

End Class
