''' <summary>
''' 起動（設定・接続・マスター読込・画面の作成）と、モジュールの名称検索の規則。
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub 起動_クレジット画面に顧客番号と名前と期間()
        subUI(Sub()
                  subSetup(fncMasterDB())
                  ' The form is not shown, so these values are the ones set while it is built.
                  Using frm As FrmH1005FT_クレジット = CType(fncH1005FT_画面("クレジット", 1001), FrmH1005FT_クレジット)
                      Assert.Equal("1001", frm.lbl顧客.Text)
                      Assert.Equal("青木 一郎", frm.lbl顧客名Value.Text)
                      ' Both dates come from 期首=20250101 and 業務日付=20261216 written by subSetup.
                      Assert.Equal("2025/01/01", frm.txt期間From.Text)
                      Assert.Equal("2026/12/16", frm.txt期間To.Text)
                  End Using
                  ' Every master table loaded at start-up must be keyed on the single column CD.
                  For Each dtb As DataTable In {gdtbTenpo, gdtbTanto, gdtbBumon, gdtbMaker, gdtbColor, gdtbSize}
                      Assert.Equal("CD", dtb.PrimaryKey.Single().ColumnName)
                  Next
              End Sub)
    End Sub

    <Fact>
    Public Sub 起動_画面名か顧客番号が無ければ使い方だけ()
        subUI(Sub()
                  ' The form count taken before, to prove that neither call opens a form.
                  Dim intForms As Integer = Application.OpenForms.Count
                  Dim swErr As New IO.StringWriter
                  Dim twOld As IO.TextWriter = Console.Error
                  ' Usage text goes to standard error. It is captured here and restored in
                  ' Finally, so a failure cannot leave later tests writing into swErr.
                  Console.SetError(swErr)
                  Try
                      ModH1005FT_Main.Main({"クレジット"})
                      ModH1005FT_Main.Main({"売上", "1001"})
                  Finally
                      Console.SetError(twOld)
                  End Try
                  ' Each of the two calls must write exactly one line starting with 使い方. Splitting
                  ' on LF with empty entries removed counts lines whether they end in CRLF or LF.
                  Assert.Equal(2, swErr.ToString.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Count(Function(s) s.StartsWith("使い方")))
                  Assert.Equal(intForms, Application.OpenForms.Count)
              End Sub)
    End Sub

    <Fact>
    Public Sub 名称検索_マスター表から()
        subUI(Sub()
                  subSetup(fncMasterDB())
                  Assert.Equal("郊外店", FncTENPO_NM_GET(10))
                  ' A missing code gives an empty string rather than an exception.
                  Assert.Equal("", FncTENPO_NM_GET(99))
                  Assert.Equal("山田 太郎", FncTANTO_NM_GET(101))
                  Assert.Equal("服飾雑貨", FncBUMON_NM_GET(4))
                  Assert.Equal("東洋アパレル", FncMAKER_NM_GET(10))
                  'メイン 6 はサイズ、8 は色、他は無し。サブ 0 は検索しない
                  Assert.Equal("L", FncSNAME_NM_GET(6, 3))
                  Assert.Equal("ネイビー", FncSNAME_NM_GET(8, 3))
                  ' An SNAME row for main 1, sub 1 exists, yet the result is empty because only
                  ' mains 6 and 8 are looked up.
                  Assert.Equal("", FncSNAME_NM_GET(1, 1))
                  Assert.Equal("", FncSNAME_NM_GET(8, 0))
                  Assert.Equal("", FncSNAME_NM_GET(8, 99))
              End Sub)
    End Sub

    <Fact>
    Public Sub 名称検索_名称マスターと商品マスターから()
        subUI(Sub()
                  subSetup(fncMasterDB())
                  '店舗の商品名、無ければ店舗 0（全店）の商品名
                  Assert.Equal("駅前商品", FncJAN_NM_GET(2, 111))
                  ' Store 1 has no row for JAN 111, so the store 0 row is used.
                  Assert.Equal("全店商品", FncJAN_NM_GET(1, 111))
                  Assert.Equal("", FncJAN_NM_GET(1, 999))
                  'FncSname_Nm_Get1 はサブ 0 を検索せず名称をそのまま、GetSName はサブ 0 も検索して前後の空白を除く
                  Assert.Equal("日本クレジット  ", FncSname_Nm_Get1(1, 1))
                  Assert.Equal("", FncSname_Nm_Get1(1, 0))
                  Assert.Equal("日本クレジット", GetSName(1, 1))
                  ' The sub 0 row exists in SNAME; GetSName reaches it, while FncSname_Nm_Get1
                  ' returned "" above.
                  Assert.Equal("未設定", GetSName(1, 0))
                  Assert.Equal("", GetSName(1, 5))
              End Sub)
    End Sub
End Class
