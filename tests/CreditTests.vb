''' <summary>
''' クレジット画面：検索と一覧、期間の入力、機能キー。
''' </summary>
Public Class CreditTests
    ''' <summary>
    ''' Each test builds a master data set, adds credit sales with subUriage and their detail rows
    ''' with subMeisai, runs subSetup, opens the credit screen for customer 1001 and checks
    ''' DgvCredit; every test runs its body through subUI. fncRows turns each grid row into one
    ''' '|'-joined string of FormattedValue. The expectations therefore show what the user sees,
    ''' e.g. the amount column as 120,000 while the split amount stays 10000. The screen is driven
    ''' through its own controls: text fields are left by invoking OnLostFocus, the calendar is
    ''' opened by OnDoubleClick, and the function-key panel is used by button click or
    ''' cntFkey_Down_Chk.
    ''' </summary>
    Private Shared Function fncRows(ByVal frm As FrmH1005FT_クレジット) As String()
        Return frm.DgvCredit.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.FormattedValue))).ToArray
    End Function

    <Fact>
    Public Sub クレジット画面_顧客のクレジット売上と明細を一覧()
        subUI(Sub()
                  Dim ds As DataSet = fncMasterDB()
                  ' The expected sale row splits 120000 over 12 installments as 10000. Its last
                  ' payment month, 2027/11, is the sale month 2026/11 plus 12 months.
                  subUriage(ds, 20261120, 1, 1, 5012, 1, 120000, 1, 12, 1001, 2)
                  subMeisai(ds, 20261120, 1, 1, 5012, 1, 1, 3, "NVY", 3, "L", 111, 1, 90000, 8000, 98000, 1001)
                  subMeisai(ds, 20261120, 1, 1, 5012, 2, 1, 0, "", 0, "", 0, 1, 30000, 0, 30000, 1001)
                  subSetup(ds)
                  Using frm As FrmH1005FT_クレジット = fncShow(CType(fncH1005FT_画面("クレジット", 1001), FrmH1005FT_クレジット))
                      ' Detail rows (last column 1) come before the credit sale itself (last
                      ' column 2). The detail with JAN 0 shows the department name 服飾雑貨 instead of
                      ' a product name.
                      Assert.Equal({"2026/11/20|売上|1|本店|0|服飾雑貨|30000|0|30,000|||1",
                                    "2026/11/20|売上|1|本店|111|全店商品|98000|8000|90,000|||1",
                                    "2026/11/20|売上|1|本店|101|山田 太郎|10000|12|120,000|日本クレジット  |2027/11|2"}, fncRows(frm))
                      ' Only the credit sale row, index 2, is expected in LightCyan, which sets it
                      ' apart from its detail rows.
                      Assert.Equal(Color.LightCyan, frm.DgvCredit.Rows(2).DefaultCellStyle.BackColor)
                      ' The grid width is checked as a fixed 994 pixels, the same value
                      ' MeisaiTests expects for its grid.
                      Assert.Equal(994, frm.DgvCredit.Width)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub 検索条件_期間_決済区分_顧客_店舗()
        subUI(Sub()
                  Dim ds As DataSet = fncMasterDB()
                  subUriage(ds, 20250101, 1, 1, 1, 1, 1000, 1, 1, 1001, 2)      '期間の初日
                  subUriage(ds, 20261216, 10, 1, 2, 1, 2000, 1, 1, 1001, 2)     '期間の末日・店舗10
                  subUriage(ds, 20241231, 1, 1, 3, 1, 3000, 1, 1, 1001, 2)      '期間外
                  subUriage(ds, 20260101, 1, 1, 4, 1, 4000, 1, 1, 1001, 1)      '現金
                  subUriage(ds, 20260101, 1, 1, 5, 1, 5000, 1, 1, 1002, 2)      '他の顧客
                  subUriage(ds, 20260101, 2, 1, 6, 1, 6000, 1, 1, 1001, 2)      '店舗2
                  subSetup(ds)
                  Using frm As FrmH1005FT_クレジット = fncShow(CType(fncH1005FT_画面("クレジット", 1001), FrmH1005FT_クレジット))
                      ' The default period, 2025/01/01 to 2026/12/16, keeps both boundary days and
                      ' drops 2024/12/31. The cash row and the customer-1002 row also drop. Of the
                      ' 2026/01/01 rows only the store-2 one stays, so without a store setting
                      ' every store is searched.
                      Assert.Equal({"2026/12/16", "2026/01/01", "2025/01/01"}, frm.DgvCredit.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("S_DATE").Value)).ToArray)
                  End Using
                  '処理店舗が 99999 でなければその店舗だけ（10 を 9 より大きい数として比べる）
                  subSetup(ds, "10")
                  Using frm As FrmH1005FT_クレジット = fncShow(CType(fncH1005FT_画面("クレジット", 1001), FrmH1005FT_クレジット))
                      ' Separators are removed before comparing, so the formatted 2,000 becomes
                      ' 2000; only the store-10 sale remains.
                      Assert.Equal({"2000"}, frm.DgvCredit.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("GAKU").FormattedValue.ToString.Replace(",", ""))).ToArray)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub 一覧_明細の結び付け_分割金額_最終支払月_並び順()
        subUI(Sub()
                  Dim ds As DataSet = fncMasterDB()
                  subUriage(ds, 20260815, 2, 2, 3107, 1, 100000, 1, 3, 1001, 2)
                  subUriage(ds, 20251225, 2, 1, 2950, 2, -45000, 1, 0, 1001, 2)
                  subMeisai(ds, 20260815, 2, 2, 3107, 1, 1, 0, "", 0, "", 111, 1, 100000, 0, 100000, 1001)
                  subMeisai(ds, 20260815, 2, 2, 9999, 1, 1, 0, "", 0, "", 111, 1, 7777, 0, 7777, 1001)     '売上の無い明細
                  subMeisai(ds, 20251225, 2, 1, 2950, 1, 2, 0, "", 0, "", 111, -1, -45000, 0, 45000, 1001)
                  subSetup(ds)
                  Using frm As FrmH1005FT_クレジット = fncShow(CType(fncH1005FT_画面("クレジット", 1001), FrmH1005FT_クレジット))
                      Dim strRows() As String = fncRows(frm)
                      ' Four rows are expected: each of the two sales with its single detail row,
                      ' newest sale first.
                      Assert.Equal(4, strRows.Length)
                      Assert.DoesNotContain(strRows, Function(s) s.Contains("7,777"))
                      '新しい日付から、同じ伝票では明細（TYPE 1）が先。店舗2の商品名、分割金額は割り切れないまま
                      Assert.Equal("2026/08/15|売上|2|駅前店|111|駅前商品|100000|0|100,000|||1", strRows(0))
                      ' The last payment month, 2026/11, is the sale month August 2026 plus 3
                      ' installments.
                      Assert.StartsWith("2026/08/15|売上|2|駅前店|101|山田 太郎|33333.333333333333333333333333|3|100,000|日本クレジット  |2026/11|2", strRows(1))
                      '回数 0 は分割金額 0、最終支払月は売上の月
                      Assert.Equal("2025/12/25|返品|2|駅前店|101|山田 太郎|0|0|-45,000|日本クレジット  |2025/12|2", strRows(3))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub 期間入力_空欄は初期値_FromがToより後はメッセージ16_数値でない値はそのまま_カレンダーは業務日付で開く()
        subUI(Sub()
                  subSetup(fncMasterDB())
                  Using frm As FrmH1005FT_クレジット = fncShow(CType(fncH1005FT_画面("クレジット", 1001), FrmH1005FT_クレジット))
                      ' Invoking the protected TextBox.OnLostFocus through reflection dispatches
                      ' virtually. NnsTextBox's override therefore sets NnsErrValue before the
                      ' LostFocus event reaches the form.
                      Dim subLeave As Action(Of TextBox) = Sub(txt) GetType(TextBox).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(txt, {EventArgs.Empty})
                      frm.txt期間To.Text = ""
                      subLeave(frm.txt期間To)
                      ' A blank To becomes 2026/12/16, the same business date the calendar later
                      ' opens on.
                      Assert.Equal("2026/12/16", frm.txt期間To.Text)
                      frm.txt期間From.Text = ""
                      subLeave(frm.txt期間From)
                      Assert.Equal("2025/01/01", frm.txt期間From.Text)

                      ' From 2027/01/01 is later than To 2026/12/16. Leaving To shows the error on
                      ' the key panel even though only From changed, so the check compares both
                      ' fields.
                      frm.txt期間From.Text = "20270101"
                      subLeave(frm.txt期間To)
                      Assert.Equal("日付エラー", frm.CntFP863.mcntFPstrMsg)
                      ' Moving From back before To clears the message again.
                      frm.txt期間From.Text = "20260101"
                      subLeave(frm.txt期間To)
                      Assert.Equal("", frm.CntFP863.mcntFPstrMsg)

                      ' Unlike a blank field, a non-numeric value is not replaced: NnsTextBox
                      ' flags it in NnsErrValue and the text is kept as typed.
                      frm.txt期間To.Text = "ABC"
                      subLeave(frm.txt期間To)
                      Assert.True(frm.txt期間To.NnsErrValue)
                      Assert.Equal("ABC", frm.txt期間To.Text)

                      '入力中の欄が数値でなくても、カレンダーは業務日付の月で開く
                      Dim dtmCal As Date = Nothing
                      ' The calendar blocks the OnDoubleClick call until it closes. This WinForms
                      ' timer ticks on the UI thread inside that loop every 100 ms until the
                      ' calendar form appears. It then records SelectionEnd and closes the
                      ' calendar so the call can return.
                      Using tmr As New Timer With {.Interval = 100}
                          AddHandler tmr.Tick, Sub()
                                                   Dim cal As FrmMCalendar.mFrmMCalendar = Application.OpenForms.OfType(Of FrmMCalendar.mFrmMCalendar).FirstOrDefault
                                                   If cal Is Nothing Then Return
                                                   tmr.Stop()
                                                   dtmCal = cal.mclMCalender1.SelectionEnd
                                                   cal.Close()
                                               End Sub
                          tmr.Start()
                          frm.txt期間From.Text = "ABC"
                          ' This call returns only after the timer has closed the calendar, so
                          ' dtmCal is already set when it is checked.
                          GetType(TextBox).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.txt期間From, {EventArgs.Empty})
                      End Using
                      Assert.Equal(#12/16/2026#, dtmCal.Date)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub 機能キー_F12で今の期間で再検索_使えないキーは何もしない_F1で閉じる()
        subUI(Sub()
                  Dim ds As DataSet = fncMasterDB()
                  subUriage(ds, 20260101, 1, 1, 1, 1, 1000, 1, 1, 1001, 2)
                  subUriage(ds, 20250101, 1, 1, 2, 1, 2000, 1, 1, 1001, 2)
                  subSetup(ds)
                  ' There is no Using block here, because F1 is expected to close the form itself.
                  Dim frm As FrmH1005FT_クレジット = fncShow(CType(fncH1005FT_画面("クレジット", 1001), FrmH1005FT_クレジット))
                  Assert.Equal(2, frm.DgvCredit.Rows.Count)
                  ' The new From only takes effect when F12 searches again; it then excludes the
                  ' 2025/01/01 sale.
                  frm.txt期間From.Text = "2025/06/01"
                  ' The F12 button is found by its text, which begins with the key name followed
                  ' by a line break and the function name.
                  frm.CntFP863.Controls.OfType(Of Button).Single(Function(b) b.Text.StartsWith("F12")).PerformClick()
                  Assert.Equal(1, frm.DgvCredit.Rows.Count)
                  Dim intForms As Integer = Application.OpenForms.Count
                  ' Keys 7 and 9 are expected to be unusable on this screen, so they open nothing
                  ' and the form count stays the same.
                  frm.CntFP863.cntFkey_Down_Chk(7)
                  frm.CntFP863.cntFkey_Down_Chk(9)
                  Assert.Equal(intForms, Application.OpenForms.Count)
                  frm.CntFP863.cntFkey_Down_Chk(1)
                  ' Either outcome is accepted for the closed form: disposed, or merely hidden.
                  Assert.True(frm.IsDisposed OrElse Not frm.Visible)
              End Sub)
    End Sub
End Class
