' Shows one customer's credit sales for a chosen period in a grid and lets the user preview, print
' or export them as a PDF report. The search runs through a hidden monitor form: SearchAndShow
' loads it with the period, store and customer filters, runs it modally, then merges its
' gdtbOutTableT rows and matching gdtbOutTableM rows into dtbCredit, sorts them and binds the
' grid. dtbCredit is shared state, rebuilt on each search and read by the report built on every
' function key press. The Shown handler sets up the function key panel, remembers the initial
' period text and runs the first search; the period boxes can be filled from a calendar pop-up and
' are checked on leaving focus.
Option Strict Off
Option Explicit On

Imports H1005FT.ModH1005FT_Main
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Export.Pdf

Public Class FrmH1005FT_クレジット

    ''' <summary>
    ''' Merged, sorted result table; the grid's DataSource and the source for every report built in
    ''' CntFP863_cntFkey_Down.
    ''' </summary>
    Dim dtbCredit As DataTable
    ''' <summary>
    ''' Monitor form that runs the actual search; created in the constructor and disposed in
    ''' FormClosed.
    ''' </summary>
    Dim mFrmモニタ As Frmモニター明細.mFrmモニター明細

    ''' <summary>
    ''' Period text captured in the Shown handler, before any edit; the LostFocus handlers put it
    ''' back when a box is left blank.
    ''' </summary>
    Dim initFrom As String
    Dim initTo As String

    ''' <summary>
    ''' Picks which period box and combo ShowCalender works on.
    ''' </summary>
    Private Enum FromToDate
        FromDate = 0
        ToDate = 1
    End Enum

    ''' <summary>
    ''' The monitor form shares the caller's connection and common DB object, and dtbCredit gets its
    ''' columns here so the schema exists before any search fills it.
    ''' </summary>
    Public Sub New(ByVal objCommDb As clsCommDB.mclsCommDB)
        Call InitializeComponent()

        '共通クラスの設定
        mFrmモニタ = New Frmモニター明細.mFrmモニター明細
        mFrmモニタ.gcnnMate = objCommDb.mcnnMate
        mFrmモニタ.gobjCommDB = objCommDb

        ' Add any initialization after the InitializeComponent() call.
        dtbCredit = New DataTable
        SubdtbCreditSet()
    End Sub

    ''' <summary>
    ''' Removes the control box and fixes the border, so the form is closed only through the F1 key.
    ''' </summary>
    Private Sub FrmH1005FT_クレジット_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'コントロールボックス無し
        Me.ControlBox = False
        'サイズグリップの表示
        Me.SizeGripStyle = Windows.Forms.SizeGripStyle.Hide
        'フォームの境界線と外観を指定
        Me.FormBorderStyle = FormBorderStyle.Fixed3D

    End Sub

    ''' <summary>
    ''' Runs the search and rebinds the grid; it always returns True.
    ''' </summary>
    Private Function SearchAndShow() As Boolean

        With mFrmモニタ
            'サブルーチン初期値セット
            Call .subPara_new()
            '出力ファイル設定
            .gintTABLE = 34  '初期値
            .gblnGeT明細 = True     'T=取得(初期値)/F=取得しない
            .gblnGet合計 = True     'T=取得/F=取得しない
            .gblnFrmDisp = False     'F=表示無し、T=見積データから
            .gblnSort = False     'F=ソート無し、T=見積データから

            .WindowState = FormWindowState.Minimized  '非表示
            '期間設定
            .gPara基本(1).blnWhereFlag = True   '対象:T=有り、F=無し
            ' The period text in yyyy/MM/dd form becomes a yyyyMMdd integer once the slashes are
            ' removed, and CInt throws if anything non-numeric remains.
            .gPara基本(1).lngFrom = CInt(Replace(txt期間From.Text, "/", ""))    '期間選択を可能とする
            .gPara基本(1).lngTo = CInt(Replace(txt期間To.Text, "/", ""))        '期間選択を可能とする
            '売上返品設定
            .gPara基本(28).blnWhereFlag = True   '対象:T=有り、F=無し
            .gPara基本(28).lngFrom = 2  '対象:2=手上げ限定
            .gPara基本(28).lngTo = 2    '対象:2=手上げ限定
            '店舗設定
            If (ModH1005FT_Main.gintIni処理店舗 = 99999) Then
                ' A configured store of 99999 widens the store filter to 0 through 99999, covering
                ' every store number.
                .gPara基本(3).blnWhereFlag = True   '対象:T=有り、F=無し
                .gPara基本(3).lngFrom = 0         '対象:
                .gPara基本(3).lngTo = 99999       '対象:
            Else
                .gPara基本(3).blnWhereFlag = True   '対象:T=有り、F=無し
                ' Any other configured store limits the search to that store alone, with From
                ' equal to To.
                .gPara基本(3).lngFrom = ModH1005FT_Main.gintIni処理店舗       '対象:
                .gPara基本(3).lngTo = ModH1005FT_Main.gintIni処理店舗         '対象:
            End If
            '顧客番号
            .gPara基本(12).blnWhereFlag = True   '対象:T=有り、F=無し
            ' From and To are both the customer number shown in lbl顧客, so only that customer is
            ' searched.
            .gPara基本(12).lngFrom = CLng(lbl顧客.Text)   '対象:
            .gPara基本(12).lngTo = CLng(lbl顧客.Text)     '対象:
            '取得フラグ
            .gPara取得M(2).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(3).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(4).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(5).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(7).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(8).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(9).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(10).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(11).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(13).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(15).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(16).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(18).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(23).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(29).blnGetFlag = True    'T=取得、F=取得しない 
            .gPara取得M(34).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(35).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(38).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(53).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(54).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得M(55).blnGetFlag = True    'T=取得、F=取得しない
            '　見積書用委託No.(57)，分割備考(58)
            .gPara取得M(57).blnGetFlag = True    '委託No
            .gPara取得M(58).blnGetFlag = True    '分割備考

            ' Columns flagged here are fetched into gdtbOutTableT, which
            ' SubDtbOutTableT_To_dtbCredit reads.
            .gPara取得T(2).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得T(3).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得T(4).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得T(5).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得T(6).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得T(9).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得T(10).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得T(11).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得T(15).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得T(17).blnGetFlag = True    'T=取得、F=取得しない
            .gPara取得T(18).blnGetFlag = True    'T=取得、F=取得しない

            '検索処理
            .ShowDialog()

        End With

        ' The T import clears dtbCredit first, so it has to run before the M import, or the M rows
        ' would be wiped.
        Call SubDtbOutTableT_To_dtbCredit()
        Call SubDtbOutTableM_To_dtbCredit()

        ' Rows are copied in DefaultView order into a clone, which becomes the new dtbCredit.
        ' S_DATE is a yyyy/MM/dd string, so the string sort is chronological, newest first. Within
        ' one slip (date, store, register, DENP), TYPE 1 detail rows come before the TYPE 2 row.
        Dim dtv As DataView = dtbCredit.DefaultView
        Dim dt As DataTable = dtbCredit.Clone()


        dtv.Sort = "S_DATE DESC, TENPO, REGNO, DENP, TYPE, TANTO, KUBN"
        For Each drv As DataRowView In dtv
            dt.ImportRow(drv.Row)
        Next
        dtbCredit.Clear()
        dtbCredit = dt

        ' The grid is 18 pixels wider when it holds more than 26 rows.
        If dtbCredit.Rows.Count > 26 Then
            DgvCredit.Width = 1012
        Else
            DgvCredit.Width = 994
        End If

        ' Only the columns defined on the grid are shown; the table's columns don't add new ones.
        DgvCredit.AutoGenerateColumns = False
        '' DataGridViewにデータソースを設定します
        DgvCredit.DataSource = dtbCredit

        ' TYPE 2 rows, the ones taken from gdtbOutTableT, are tinted so they stand apart from the
        ' detail rows below them.
        For Each row As DataGridViewRow In DgvCredit.Rows
            If CInt(row.Cells("TYPE").Value) = 2 Then
                row.DefaultCellStyle.BackColor = Color.LightCyan
            End If
        Next

        DgvCredit.Visible = True
        DgvCredit.Refresh()


        ' Focus to the grid only works when the grid is visible and refreshed, which is why these
        ' steps come first.
        DgvCredit.Focus()

        Return True

    End Function

    '   ファンクションキー
    Private Sub FrmH1005FT_クレジット_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' The panel is reset first, and each key's flag, label, caption and colours are then set
        ' by its index constant.
        Call CntFP863.mcntFP_Init()

        CntFP863.mcntFPintF_FUNC(0) = True

        '   F1   戻る      0
        CntFP863.mcntFPintF_FUNC(F終了) = True
        CntFP863.mcntFPstrL_NAME(F終了) = "F1"
        CntFP863.mcntFPstrB_NAME(F終了) = "戻る"
        CntFP863.mcntFPcolBColor(F終了) = System.Drawing.Color.LightCoral
        CntFP863.mcntFPcolFColor(F終了) = System.Drawing.Color.Black

        '   F5   表示      0
        CntFP863.mcntFPintF_FUNC(F表示) = True
        CntFP863.mcntFPstrL_NAME(F表示) = "F5"
        CntFP863.mcntFPstrB_NAME(F表示) = "表示"
        CntFP863.mcntFPcolBColor(F表示) = gColB表示
        CntFP863.mcntFPcolFColor(F表示) = gColF表示

        '   F6   即印字    1      1
        CntFP863.mcntFPintF_FUNC(F即印字) = True
        CntFP863.mcntFPstrL_NAME(F即印字) = "F6"
        CntFP863.mcntFPstrB_NAME(F即印字) = "即印字"
        CntFP863.mcntFPcolBColor(F即印字) = gColB即印字
        CntFP863.mcntFPcolFColor(F即印字) = gColF即印字

        '   F7   ＰＤＦ    2      2
        CntFP863.mcntFPintF_FUNC(FＰＤＦ) = False
        CntFP863.mcntFPstrL_NAME(FＰＤＦ) = "F7"
        CntFP863.mcntFPstrB_NAME(FＰＤＦ) = "ＰＤＦ"
        CntFP863.mcntFPcolBColor(FＰＤＦ) = gColBＰＤＦ
        CntFP863.mcntFPcolFColor(FＰＤＦ) = gColFＰＤＦ

        '   F12   検索 　  0
        CntFP863.mcntFPintF_FUNC(F実行) = True
        CntFP863.mcntFPstrL_NAME(F実行) = "F12"
        CntFP863.mcntFPstrB_NAME(F実行) = "再検索"
        CntFP863.mcntFPcolBColor(F実行) = gColB実行
        CntFP863.mcntFPcolFColor(F実行) = gColF実行

        ' Draws the panel once all the key settings are in place.
        CntFP863.cntsubFP_Disp(1)

        ' Captured before the first search, so these are the values the LostFocus handlers
        ' restore.
        initFrom = txt期間From.Text
        initTo = txt期間To.Text

        SearchAndShow()
    End Sub

    ' ファンクションキー 起動
    Private Sub FrmH1005FT_クレジット_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Only F1 to F24 are passed on. Keys.F1 is 112, so subtracting 111 turns F1 into 1 and F12
        ' into 12, the panel's key numbering.
        If (e.KeyCode >= System.Windows.Forms.Keys.F1) And (e.KeyCode <= System.Windows.Forms.Keys.F24) Then
            CntFP863.Focus()    '直前にデータソースを更新している場合、DgvCreditにフォーカスを当てる事が出来ない
            Call Me.CntFP863.cntFkey_Down_Chk(e.KeyCode - 111)
        End If

    End Sub

    ' ファンクション　キー
    Private Sub CntFP863_cntFkey_Down(ByVal e As Integer) Handles CntFP863.cntFkey_Down
        Dim frmPrintDemo As mFrmRptPrint
        Dim PrintData As Rptクレジット
        Dim lngRes As Integer

        ' A report and print form are built from the current dtbCredit on every key press,
        ' including F1 and F12, and disposed after the Select.
        PrintData = New Rptクレジット(dtbCredit)
        frmPrintDemo = New mFrmRptPrint(PrintData)


        Select Case e

            ' Closing still falls through to the Dispose below, so the print form is released on
            ' this path too.
            Case F終了              '   F1:取消
                ''戻る
                DgvCredit.Visible = False
                Me.Close()

            Case F表示
                '   F5:表示
                ''表示
                gintPrintType = 1
                frmPrintDemo.ShowDialog()   ' プレビュー表示

            Case F即印字
                '   F6:即印字
                gintPrintType = 2
                frmPrintDemo.ShowDialog()

            Case FＰＤＦ
                '   F7:PDF出力
                lngRes = subPDFFile_Out()

                If lngRes = 0 Then
                    gintPrintType = 3
                    frmPrintDemo.ShowDialog()
                End If

            Case F実行

                ' A new search with the period boxes as they stand; the customer and store filters
                ' are unchanged.
                SearchAndShow()

        End Select

        frmPrintDemo.Dispose()
        frmPrintDemo = Nothing
        e = 0

    End Sub

    ''　T_テーブルをgdtbOutTableTから取り込み
    Private Sub SubDtbOutTableT_To_dtbCredit()

        ' Turns every gdtbOutTableT row into one TYPE 2 row of dtbCredit, with slip totals, card
        ' company, instalment count, per-instalment amount and last instalment month.
        Dim T_DATE As System.DateTime
        Dim i As Integer
        Dim nrowT As DataRow        'TSVJ用のデータセットの行を定義
        Dim orowT As DataRow        'TSVJから受け取るデータセットの行を定義

        dtbCredit.Clear()

        With mFrmモニタ
            For i = 0 To .gdtbOutTableT.Rows.Count - 1      '■TSVJの行のループ
                orowT = .gdtbOutTableT.Rows(i)
                nrowT = dtbCredit.NewRow

                ' The integer date, e.g. yyyyMMdd, gets slashes from the "0000/00/00" format,
                ' giving yyyy/MM/dd.
                nrowT.Item("S_DATE") = Format(CInt(orowT.Item("S_DATE")), "0000/00/00")
                nrowT.Item("TENPO") = Format(CInt(orowT.Item("TENPO")), "#0")
                nrowT.Item("TENPO_NM") = FncTENPO_NM_GET(CInt(orowT.Item("TENPO")))
                nrowT.Item("TANTO") = CLng(orowT.Item("TANTO"))
                nrowT.Item("TANTO_NM") = FncTANTO_NM_GET(CLng(orowT.Item("TANTO")))
                ' KUBN 1 is shown as 売上 and 2 as 返品; any other code shows ？.
                Select Case CInt(orowT.Item("KUBN"))
                    Case 1 : nrowT.Item("KUBN") = "売上"
                    Case 2 : nrowT.Item("KUBN") = "返品"
                    Case Else : nrowT.Item("KUBN") = "？"
                End Select
                nrowT.Item("GAKU") = orowT.Item("DATA1")
                ' The card company name is looked up by code DATA3 under lookup type 1.
                nrowT.Item("CREDIT_FIRM") = FncSname_Nm_Get1(1, CInt(orowT.Item("DATA3")))
                nrowT.Item("KAISU") = orowT.Item("DATA4")
                ' Per-instalment amount is DATA1 divided by DATA4, e.g. 120000 over 12 gives
                ' 10000. A count of zero or less gives 0, so nothing is divided by zero.
                If CDec(orowT.Item("DATA4")) > 0 Then
                    nrowT.Item("BUNGAKU") = (CDec(orowT.Item("DATA1")) / CDec(orowT.Item("DATA4")))
                Else
                    nrowT.Item("BUNGAKU") = 0
                End If
                ' The last instalment month is the sale date plus DATA4 months, so month 3 with 12
                ' instalments gives month 3 of the next year. Only year and month are kept.
                T_DATE = System.DateTime.Parse(Format(CInt(orowT.Item("S_DATE")), "0000/00/00"))
                T_DATE = T_DATE.AddMonths(CInt(orowT.Item("DATA4")))    '■売上日付に回数を加えることで最終日を表示
                nrowT.Item("LAST_MONTH") = T_DATE.ToString("yyyy/MM")
                nrowT.Item("REGNO") = CInt(orowT.Item("REGNO"))
                nrowT.Item("DENP") = CInt(orowT.Item("DENP"))
                nrowT.Item("TYPE") = 2
                dtbCredit.Rows.Add(nrowT)
            Next
        End With

    End Sub
    ''' <summary>
    ''' Adds the detail rows of every slip in gdtbOutTableT. When two T rows share the same key,
    ''' their matching M rows are added once for each of them.
    ''' </summary>
    Private Sub SubDtbOutTableM_To_dtbCredit()
        Dim nrowT As DataRow        'TSVJ用のデータセットの行を定義
        Dim orowT As DataRow        'TSVJから受け取るデータセットの行を定義
        Dim strRow As String = ""
        Dim dataRowT() As DataRow
        Dim i As Integer
        Dim dr As DataRow
        With mFrmモニタ
            For Each dr In .gdtbOutTableT.Rows       '■settingsに沿ったrowを作る

                ' Builds a DataTable.Select filter on the slip key. The values come straight from
                ' the T row, e.g. S_DATE=yyyyMMdd AND TENPO=n.
                strRow = String.Format("S_DATE={0} AND TENPO={1} AND REGNO={2} AND DENP={3}", _
                                       dr.Item("S_DATE"), dr.Item("TENPO"), dr.Item("REGNO"), dr.Item("DENP"))
                dataRowT = .gdtbOutTableM.Select(strRow)
                For i = 0 To dataRowT.Length - 1
                    orowT = dataRowT(i)
                    nrowT = dtbCredit.NewRow
                    nrowT.Item("S_DATE") = Format(CInt(orowT.Item("S_DATE")), "0000/00/00")
                    nrowT.Item("TENPO") = Format(CInt(orowT.Item("TENPO")), "#0")
                    nrowT.Item("TENPO_NM") = FncTENPO_NM_GET(CInt(orowT.Item("TENPO")))
                    ' TANTO holds the JAN code for detail rows. JAN 0 takes the name from the
                    ' department code, and any other value takes the item name for that store and
                    ' JAN.
                    nrowT.Item("TANTO") = CLng(orowT.Item("JAN"))
                    If CLng(orowT.Item("JAN")) = 0 Then
                        nrowT.Item("TANTO_NM") = FncBUMON_NM_GET(CInt(orowT.Item("BUMON")))
                    Else
                        nrowT.Item("TANTO_NM") = FncJAN_NM_GET(CInt(orowT.Item("TENPO")), CLng(orowT.Item("JAN")))
                    End If
                    Select Case CInt(orowT.Item("KUBN"))
                        Case 1 : nrowT.Item("KUBN") = "売上"
                        Case 2 : nrowT.Item("KUBN") = "返品"
                        Case Else : nrowT.Item("KUBN") = "？"
                    End Select
                    ' Detail rows reuse the credit columns: GAKU takes URKEIS, KAISU takes NEBKS
                    ' and BUNGAKU takes URKINS. Card company and last month stay blank.
                    nrowT.Item("GAKU") = orowT.Item("URKEIS")
                    nrowT.Item("CREDIT_FIRM") = ""
                    nrowT.Item("KAISU") = CDec(orowT.Item("NEBKS"))
                    nrowT.Item("BUNGAKU") = orowT.Item("URKINS")
                    nrowT.Item("LAST_MONTH") = ""
                    nrowT.Item("REGNO") = CInt(orowT.Item("REGNO"))
                    nrowT.Item("DENP") = CInt(orowT.Item("DENP"))
                    nrowT.Item("TYPE") = 1
                    dtbCredit.Rows.Add(nrowT)
                Next
            Next

        End With

    End Sub
    ''' <summary>
    ''' Defines dtbCredit's columns, each with a default value. TENPO is Integer even though the
    ''' import loops assign Format strings, which DataRow converts. TYPE tells the two row sources
    ''' apart and drives both the sort and the row colour.
    ''' </summary>
    Private Sub SubdtbCreditSet()
        dtbCredit.Columns.Add("S_DATE", GetType(String))
        dtbCredit.Columns("S_DATE").DefaultValue = "" 'ワークも含む

        dtbCredit.Columns.Add("TENPO", GetType(Integer))
        dtbCredit.Columns("TENPO").DefaultValue = 0 'ワークも含む
        dtbCredit.Columns.Add("TENPO_NM", GetType(String))
        dtbCredit.Columns("TENPO_NM").DefaultValue = "" 'ワークも含む

        dtbCredit.Columns.Add("TANTO", GetType(Long))
        dtbCredit.Columns("TANTO").DefaultValue = 0 'ワークも含む
        dtbCredit.Columns.Add("TANTO_NM", GetType(String))
        dtbCredit.Columns("TANTO_NM").DefaultValue = "" 'ワークも含む

        dtbCredit.Columns.Add("KUBN", GetType(String))
        dtbCredit.Columns("KUBN").DefaultValue = "" 'ワークも含む

        dtbCredit.Columns.Add("GAKU", GetType(Decimal))
        dtbCredit.Columns("GAKU").DefaultValue = 0 'ワークも含む

        dtbCredit.Columns.Add("CREDIT_FIRM", GetType(String))
        dtbCredit.Columns("CREDIT_FIRM").DefaultValue = "" 'ワークも含む

        dtbCredit.Columns.Add("KAISU", GetType(Decimal))
        dtbCredit.Columns("KAISU").DefaultValue = 0 'ワークも含む
        dtbCredit.Columns.Add("BUNGAKU", GetType(Decimal))
        dtbCredit.Columns("BUNGAKU").DefaultValue = 0 'ワークも含む

        dtbCredit.Columns.Add("LAST_MONTH", GetType(String))
        dtbCredit.Columns("LAST_MONTH").DefaultValue = "" 'ワークも含む

        dtbCredit.Columns.Add("REGNO", GetType(Integer))
        dtbCredit.Columns("REGNO").DefaultValue = 0 'ワークも含む
        dtbCredit.Columns.Add("DENP", GetType(Integer))
        dtbCredit.Columns("DENP").DefaultValue = 0 'ワークも含む
        dtbCredit.Columns.Add("TYPE", GetType(Integer))
        dtbCredit.Columns("TYPE").DefaultValue = 0 'ワークも含む
    End Sub

    ''' <summary>
    ''' Asks the common DB object for a save path and shows the matching message on the panel. It
    ''' returns the dialog status unchanged, and the caller goes on only on 0.
    ''' </summary>
    Private Function subPDFFile_Out() As Integer
        Dim intRet As Integer

        ' Full-width and half-width spaces are stripped from the header title, so a title like "A
        ' B" gives "ABＰＤＦ書出し" and the default file name "AB_" plus the program ID and ".PDF".
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH    'ParameterPathを初期表示します
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & ModH1005FT_Main.gstrPGMID & ".PDF"    '書出しファイル初期名を入力します
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"  'ファイルフィルター
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        Call gobjCommDB.pfcCSV_Write_Main()
        intRet = gobjCommDB.mintCSV_Write_Status

        ' Each status has its own message number: 0 uses 29, 1 uses 21, 2 uses 22 and any other
        ' value uses 20. The message is set only if FncGET_MSG succeeds, but the panel is redrawn
        ' in every case.
        Select Case intRet
            Case 0
                With gobjCommDB
                    If .FncGET_MSG(29, 29) Then             '書出しが終わりました。
                        CntFP863.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP863.cntsubFP_Disp(5)

            Case 1
                With gobjCommDB
                    If .FncGET_MSG(21, 21) Then
                        CntFP863.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP863.cntsubFP_Disp(5)

            Case 2
                With gobjCommDB
                    If .FncGET_MSG(22, 22) Then
                        CntFP863.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP863.cntsubFP_Disp(5)

            Case Else
                With gobjCommDB
                    If .FncGET_MSG(20, 20) Then
                        CntFP863.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP863.cntsubFP_Disp(5)

        End Select

        Return intRet

    End Function

    ''' <summary>
    ''' The monitor form lives as long as this form, so it is released only here.
    ''' </summary>
    Private Sub FrmH1005FT_クレジット_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        mFrmモニタ.Dispose()
        mFrmモニタ = Nothing
    End Sub
    ''' <summary>
    ''' Opens the calendar under the chosen period box and writes the picked date back. It always
    ''' returns True.
    ''' </summary>
    Private Function ShowCalender(ByVal fromto As FromToDate) As Boolean
        Dim cbo As ComboBox
        Dim txt As TextBox
        '   (1) サブＦｒｍカレンダー呼び出し
        Dim CalFrm As FrmMCalendar.mFrmMCalendar = New FrmMCalendar.mFrmMCalendar
        Select Case fromto
            Case FromToDate.FromDate
                cbo = cbo期間From
                txt = txt期間From
            Case FromToDate.ToDate
                cbo = cbo期間To
                txt = txt期間To
            Case Else
                cbo = cbo期間From
                txt = txt期間From
        End Select
        With CalFrm
            ' Setting 1 to 7 maps to Sunday through Saturday; any other value leaves the
            ' calendar's own first day unchanged.
            Select Case ModH1005FT_Main.gintIni週開始曜日
                Case 1
                    CalFrm.mclMCalender1.FirstDayOfWeek = Day.Sunday
                Case 2
                    CalFrm.mclMCalender1.FirstDayOfWeek = Day.Monday
                Case 3
                    CalFrm.mclMCalender1.FirstDayOfWeek = Day.Tuesday
                Case 4
                    CalFrm.mclMCalender1.FirstDayOfWeek = Day.Wednesday
                Case 5
                    CalFrm.mclMCalender1.FirstDayOfWeek = Day.Thursday
                Case 6
                    CalFrm.mclMCalender1.FirstDayOfWeek = Day.Friday
                Case 7
                    CalFrm.mclMCalender1.FirstDayOfWeek = Day.Saturday
            End Select
            '■位置基準　設定
            CalFrm.Top = Me.PointToScreen(cbo.Location).Y
            ' Top and Left follow the combo, but the Location set below overrides them and puts
            ' the calendar under the text box.
            CalFrm.Left = Me.PointToScreen(cbo.Location).X
            ' The box text, with slashes removed and reformatted, preselects the calendar when it
            ' is a valid date; otherwise the business start date gintSTART_Date is used.
            If IsDate(Format(Val(Replace(txt.Text, "/", "")), "0000/00/00")) = True Then
                CalFrm.mclMCalender1.SelectionEnd = Format(Val(Replace(txt.Text, "/", "")), "0000/00/00")
            Else
                CalFrm.mclMCalender1.SelectionEnd = Format(gintSTART_Date, "0000/00/00") '■システム日付ではなく業務日付
            End If

            '   (2) サブＦｒｍカレンダー呼び出し(SHIP_DATE取得)
            CalFrm.Text = "年月日の選択"
            CalFrm.Location = txt.PointToScreen(New Point(0, txt.Height))
            CalFrm.ShowDialog(Me)                 '    モーダルコモディレスフォーム

            '   (3) サブＦｒｍカレンダーＯＫか？
            If CalFrm.mblnOutFlag = True Then                      '  キャンセル？
                ' Only an accepted selection overwrites the box; a cancel leaves the text as it
                ' was.
                txt.Text = Format(CalFrm.mdtmOutDate, "yyyy/MM/dd")    '  年月日（見栄え）

            End If
            ' Moving focus off the box fires its LostFocus handler, so a date picked here goes
            ' through the same checks as a typed one.
            Me.SelectNextControl(txt, True, True, True, True)

        End With
        CalFrm.Dispose()
        CalFrm = Nothing
        Me.Refresh()

        Return True
    End Function


    Private Sub txt期間From_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt期間From.DoubleClick
        ShowCalender(FromToDate.FromDate)
    End Sub

    ''' <summary>
    ''' Unlike the To box, leaving this box does not compare From with To.
    ''' </summary>
    Private Sub txt期間From_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt期間From.LostFocus

        If txt期間From.NnsErrValue = True Then
            Exit Sub
        End If

        ' In VB a string equals Nothing when it is empty, so a cleared box gets its initial value
        ' back.
        If txt期間From.Text = Nothing Then
            txt期間From.Text = initFrom
        End If

    End Sub

    Private Sub txt期間To_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt期間To.DoubleClick
        ShowCalender(FromToDate.ToDate)
    End Sub
    Private Sub txt期間To_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt期間To.LostFocus

        If txt期間To.NnsErrValue = True Then
            Exit Sub
        End If

        ' A blank To box is refilled from initTo before the order check, so the comparison below
        ' always has a value.
        If txt期間To.Text = Nothing Then
            txt期間To.Text = initTo         '初期値に値が設定される
            txt期間To.Focus()               '期間Toにフォーカスを設定
        End If
        ' Both boxes are compared as yyyyMMdd integers; From later than To shows message 16 and
        ' sends focus back to To.
        If CInt(Replace(txt期間From.Text, "/", "")) > CInt(Replace(txt期間To.Text, "/", "")) Then
            With gobjCommDB
                '   日付エラー
                If .FncGET_MSG(16, 16) Then                   ' ＥＲＲ出力 
                    CntFP863.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            CntFP863.cntsubFP_Disp(5)
            txt期間To.Focus()               '期間Toにフォーカスを設定
        Else
            ' A valid range clears any earlier error message from the panel.
            CntFP863.mcntFPstrMsg = ""
            CntFP863.cntsubFP_Disp(5)
        End If

    End Sub

    ''' <summary>
    ''' Clicking the period label opens the From calendar, the same as the From combo.
    ''' </summary>
    Private Sub lbl期間_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl期間.MouseClick
        ShowCalender(FromToDate.FromDate)
    End Sub
    Private Sub cbo期間From_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo期間From.Click
        ShowCalender(FromToDate.FromDate)
    End Sub

    Private Sub cbo期間To_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo期間To.Click
        ShowCalender(FromToDate.ToDate)
    End Sub

End Class
