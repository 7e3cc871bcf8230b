''' <summary>
''' 明細画面：起動時の検索、dtbMain の作成と一覧。
''' </summary>
Public Class MeisaiTests
    ''' <summary>
    ''' Each test fills a master data set with detail rows via subMeisai, runs subSetup and opens
    ''' the detail screen for customer 1001. It then inspects the shared dtbMain table that the
    ''' screen builds and binds to DgvMeisai. fncMain joins each dtbMain row's raw ItemArray with
    ''' '|', so expected values are unformatted (12800) while the grid shows 12,800. The second test
    ''' sets gintColor_Select and gintSize_Select before opening the screen and restores them in
    ''' Finally.
    ''' </summary>
    Private Shared Function fncMain() As String()
        Return dtbMain.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray
    End Function

    <Fact>
    Public Sub 明細画面_顧客の売上明細を一覧()
        subUI(Sub()
                  Dim ds As DataSet = fncMasterDB()
                  subMeisai(ds, 20250620, 10, 1, 610, 1, 1, 3, "NVY", 3, "L", 111, 2, 36000, 0, 18000, 1001)
                  subMeisai(ds, 20261001, 2, 1, 5001, 1, 1, 3, "NVY", 0, "", 111, 1, 12800, 200, 13000, 1001)
                  subMeisai(ds, 20261001, 2, 1, 5001, 1, 1, 3, "NVY", 0, "", 111, 1, 99999, 0, 99999, 1002)  '他の顧客
                  subSetup(ds)
                  Using frm As FrmH1005FT_明細 = fncShow(CType(fncH1005FT_画面("明細", 1001), FrmH1005FT_明細))
                      ' The customer name comes from the master for 1001; the row of customer 1002
                      ' must not be listed below.
                      Assert.Equal("青木 一郎", frm.lbl顧客名Value.Text)
                      ' Newest date comes first. JAN 111 shows store 2's own name 駅前商品 but the
                      ' all-store name 全店商品 for store 10. An empty size input gives an empty size
                      ' name.
                      Assert.Equal({"2026/10/01|2|駅前店|101|山田 太郎|売上|1|5001|1|4|服飾雑貨|東洋アパレル|HB-1|ネイビー||111|駅前商品|1|12800|200|13000",
                                    "2025/06/20|10|郊外店|101|山田 太郎|売上|1|610|1|4|服飾雑貨|東洋アパレル|HB-1|ネイビー|L|111|全店商品|2|36000|0|18000"}, fncMain())
                      ' The grid is bound to the very dtbMain instance, not a copy, so grid rows
                      ' and table rows match one for one.
                      Assert.Same(dtbMain, frm.DgvMeisai.DataSource)
                      Assert.Equal(2, frm.DgvMeisai.Rows.Count)
                      ' The grid formats 金額 with separators although dtbMain holds 12800.
                      Assert.Equal("12,800", frm.DgvMeisai.Rows(0).Cells("金額").FormattedValue)
                      Assert.Equal(994, frm.DgvMeisai.Width)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub 明細の規則_色とサイズは名称か入力のまま_JAN0は部門_区分_並び順()
        subUI(Sub()
                  Dim ds As DataSet = fncMasterDB()
                  subMeisai(ds, 20260101, 1, 1, 2, 1, 3, 3, "NVY", 3, "L寸", 0, 1, 500, 0, 500, 1001)
                  subMeisai(ds, 20260101, 1, 1, 1, 2, 1, 3, "NVY", 3, "L寸", 111, 1, 800, 0, 800, 1001)
                  subMeisai(ds, 20260101, 1, 1, 1, 1, 2, 3, "NVY", 3, "L寸", 111, 1, 700, 0, 700, 1001)
                  subMeisai(ds, 20261231, 1, 1, 9, 1, 1, 3, "NVY", 3, "L寸", 111, 1, 900, 0, 900, 1001)
                  subSetup(ds)
                  Try
                      ' With color 1 and size 0, the color is expected as entered (NVY) and the
                      ' size as its master name (L).
                      gintColor_Select = 1
                      gintSize_Select = 0
                      ' The JAN 0 row shows the department name 服飾雑貨. Its ？ kind sorts it ahead of
                      ' the slip-1 rows on 2026/01/01 despite its slip number 2.
                      Using frm As FrmH1005FT_明細 = fncShow(CType(fncH1005FT_画面("明細", 1001), FrmH1005FT_明細))
                          '新しい日付から、同じ日は店舗・担当・区分（表示の文字）・レジ・伝票・行の順
                          Assert.Equal({"2026/12/31|売上|9|NVY|L|全店商品",
                                        "2026/01/01|？|2|NVY|L|服飾雑貨",
                                        "2026/01/01|売上|1|NVY|L|全店商品",
                                        "2026/01/01|返品|1|NVY|L|全店商品"},
                                       dtbMain.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r("SDATE"), r("KUBN"), r("DENP"), r("COLORnm"), r("SIZEnm"), r("JANnm"))).ToArray)
                      End Using
                      gintColor_Select = 0
                      ' The swapped settings give the color name ネイビー and the size as entered, L寸,
                      ' on every row.
                      gintSize_Select = 1
                      Using frm As FrmH1005FT_明細 = fncShow(CType(fncH1005FT_画面("明細", 1001), FrmH1005FT_明細))
                          Assert.Equal({"ネイビー|L寸"}, dtbMain.Rows.Cast(Of DataRow).Select(Function(r) r("COLORnm").ToString & "|" & r("SIZEnm").ToString).Distinct.ToArray)
                      End Using
                  Finally
                      ' These are reset in Finally so that a failed assertion does not leave the
                      ' globals set for other tests.
                      gintColor_Select = 0
                      gintSize_Select = 0
                  End Try
              End Sub)
    End Sub
End Class
