Imports System.IO

''' <summary>
''' 帳票：F5 プレビュー（印刷画面）、F6 即印字、出力ログ。
''' </summary>
Public Class ReportTests
    '機能キーを押し、開いた印刷画面のページの文字と画面の大きさ・倍率を取ってから 終了 で閉じる
    Private Shared Function fncPreview(ByVal fp As cntFkeyPanel.cntFkeyPanel) As String()
        ' Stays Nothing if the tick handler never finds the print form, in which case the caller
        ' gets Nothing back.
        Dim strTexts() As String = Nothing
        ' Times the 20-second cap on waiting for the document to get pages.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Polls every 100 ms. The tick handler has to run while cntFkey_Down_Chk(5) below is still
        ' running, because the timer is disposed as soon as that call returns.
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     Dim frm As mFrmRptPrint = Application.OpenForms.OfType(Of mFrmRptPrint).FirstOrDefault
                                     If frm Is Nothing Then Return
                                     Dim doc As GrapeCity.ActiveReports.SectionDocument = frm.Viewer1.Document
                                     ' Keeps polling while the document is missing or has no
                                     ' pages. After 20 seconds it goes on with whatever is there,
                                     ' so the form still gets closed and the test does not hang.
                                     If (doc Is Nothing OrElse doc.Pages.Count = 0) AndAlso sw.Elapsed.TotalSeconds < 20 Then Return
                                     ' Stopped before reading, so a later tick cannot read or
                                     ' click a second time. The result holds the form size as
                                     ' "WxH", then the zoom, then the page count, then every item
                                     ' text of every page in page order.
                                     tmr.Stop()
                                     '画面解像度 1024：1024×738、倍率 0.75
                                     strTexts = {frm.Width & "x" & frm.Height, CStr(frm.Viewer1.ReportViewer.Zoom), CStr(doc.Pages.Count)}.Concat(doc.Pages.SelectMany(Function(p) p.Items.Select(Function(i) i.Text))).ToArray
                                     ' Clicking the close button ends the preview, which lets
                                     ' cntFkey_Down_Chk(5) return. Single throws if no button, or
                                     ' more than one, has this text.
                                     frm.Viewer1.Toolbar.ToolStrip.Items.OfType(Of ToolStripButton).Single(Function(b) b.Text = "F1 終了").PerformClick()
                                 End Sub
            tmr.Start()
            fp.cntFkey_Down_Chk(5)
        End Using
        Return strTexts
    End Function

    Private Shared Function fncCreditDB() As DataSet
        Dim ds As DataSet = fncMasterDB()
        ' One credit sale header for customer 1001 on slip 5012, for 120,000 in 12 instalments.
        subUriage(ds, 20261120, 1, 1, 5012, 1, 120000, 1, 12, 1001, 2)
        ' Its detail line has amount 120000, discount 8000 and list price 128000 for JAN 111.
        ' Store 1 has no product row of its own for that JAN, so the name shown is the store 0
        ' name 全店商品.
        subMeisai(ds, 20261120, 1, 1, 5012, 1, 1, 3, "NVY", 3, "L", 111, 1, 120000, 8000, 128000, 1001)
        Return ds
    End Function

    <Fact>
    Public Sub F5_クレジット帳票のプレビュー()
        subUI(Sub()
                  subSetup(fncCreditDB())
                  Using frm As FrmH1005FT_クレジット = fncShow(CType(fncH1005FT_画面("クレジット", 1001), FrmH1005FT_クレジット))
                      Dim strTexts() As String = fncPreview(frm.CntFP863)
                      ' The size and zoom follow from 画面解像度=1024, which subSetup writes.
                      Assert.Equal({"1024x738", "0.75", "1"}, strTexts.Take(3))
                      ' The expected credit company name keeps the two trailing spaces stored in
                      ' SNAME.
                      Assert.Equal({"クレジット売上一覧", "買上日付", "区分", "店舗", "担当/商品名", "分割金額/定価", "回数/値引", "金額", "クレジット会社", "最終支払月",
                                    "2026/11/20", "売上", "本店", "全店商品", "128000", "8000", "120,000", "", "",
                                    "2026/11/20", "売上", "本店", "山田 太郎", "10000", "12", "120,000", "日本クレジット  ", "2027/11"}, strTexts.Skip(3))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub F5_売上明細帳票のプレビュー_行が多ければ複数ページ()
        subUI(Sub()
                  Dim ds As DataSet = fncMasterDB()
                  ' Only detail lines are added, no headers. They are dated 20260101 to 20260131
                  ' with 1,000 × day, so i = 31 gives 20260131 and 31,000.
                  For i As Integer = 1 To 31
                      subMeisai(ds, 20260100 + i, 1, 1, i, 1, 1, 3, "NVY", 3, "L", 111, 1, 1000 * i, 0, 1000 * i, 1001)
                  Next
                  subSetup(ds)
                  Using frm As FrmH1005FT_明細 = fncShow(CType(fncH1005FT_画面("明細", 1001), FrmH1005FT_明細))
                      Dim strTexts() As String = fncPreview(frm.CntFP863)
                      ' The later check skips 3 + 15 + 30 × 14 = 438 texts, which is page 1
                      ' holding 30 lines. That leaves page 2's headings and the 1 January line,
                      ' whose 1,000 appears twice and is reduced to one by Distinct.
                      Assert.Equal({"1024x738", "0.75", "2"}, strTexts.Take(3))
                      ' Skip(3) drops size, zoom and page count. Take(29) is 15 heading texts (the
                      ' title plus 14 column names) and 14 texts of the first line, which is 31
                      ' January, so lines come newest first.
                      Assert.Equal({"売上明細一覧", "買上日付", "店舗", "担当", "区分", "部門", "メーカー", "品番", "カラー", "サイズ", "商品名称", "数量", "定価", "値引", "金額",
                                    "2026/01/31", "本店", "山田 太郎", "売上", "服飾雑貨", "東洋アパレル", "HB-1", "ネイビー", "L", "全店商品", "1", "31,000", "0", "31,000"}, strTexts.Skip(3).Take(29))
                      '2ページ目にも見出しと残りの行
                      Assert.Equal({"売上明細一覧", "2026/01/01", "1,000"}, strTexts.Skip(3 + 15 + 30 * 14).Where(Function(s) s = "売上明細一覧" OrElse s.EndsWith("/01") OrElse s = "1,000").Distinct)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub F6_即印字で設定のプリンターに印刷()
        subUI(Sub()
                  subSetup(fncCreditDB())
                  ' The PDF is looked for in the PDF folder under the user profile, not in
                  ' strTestDir.
                  Dim strPdfDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
                  ' Set one second back, so a file stamped in the same second as the start still
                  ' counts.
                  Dim dtmStart As Date = Now.AddSeconds(-1)
                  Using frm As FrmH1005FT_クレジット = fncShow(CType(fncH1005FT_画面("クレジット", 1001), FrmH1005FT_クレジット))
                      frm.CntFP863.cntFkey_Down_Chk(6)
                      ' F6 prints without leaving a preview form open.
                      Assert.Empty(Application.OpenForms.OfType(Of mFrmRptPrint))
                  End Using
                  Dim strPdf As String = Nothing
                  subWait(Function()
                              ' Takes the first non-empty PDF written since dtmStart, so older
                              ' files in the folder are ignored. A missing folder just keeps the
                              ' wait going.
                              strPdf = If(Directory.Exists(strPdfDir), Directory.GetFiles(strPdfDir, "*.pdf").FirstOrDefault(Function(f) File.GetLastWriteTime(f) >= dtmStart AndAlso New FileInfo(f).Length > 0), Nothing)
                              Return strPdf IsNot Nothing
                          End Function)
                  ' A pause after the file is first seen non-empty, before it is read.
                  Threading.Thread.Sleep(500)
                  ' With shell execute off, pdftotext must be found on PATH. The trailing "-"
                  ' sends the text to standard output.
                  Dim psi As New ProcessStartInfo("pdftotext", "-layout """ & strPdf & """ -") With {.RedirectStandardOutput = True, .UseShellExecute = False}
                  Dim strText As String
                  Using prc As Process = Process.Start(psi)
                      strText = prc.StandardOutput.ReadToEnd
                  End Using
                  ' Each value only has to appear somewhere, since the layout text spaces items
                  ' differently from the report.
                  For Each strValue As String In {"クレジット売上一覧", "最終支払月", "全店商品", "128000", "山田 太郎", "日本クレジット", "2027/11", "120,000"}
                      Assert.Contains(strValue, strText)
                  Next
              End Sub)
    End Sub

    <Fact>
    Public Sub 出力ごとにログ1行_文書管理連番は増える()
        subUI(Sub()
                  subSetup(fncCreditDB())
                  Using frm As FrmH1005FT_クレジット = fncShow(CType(fncH1005FT_画面("クレジット", 1001), FrmH1005FT_クレジット))
                      ' Each preview adds one log line.
                      fncPreview(frm.CntFP863)
                      fncPreview(frm.CntFP863)
                  End Using
                  ' The last two lines of the log, in file order.
                  Dim strLines() As String = File.ReadAllLines(Path.Combine(strTestDir, "test.log")).Reverse.Take(2).Reverse.ToArray
                  ' For "yyyy/MM/dd HH:mm:ss,H1005FT,…,文書管理連番 :00000042,担当者 : …", splitting on ':'
                  ' makes part 3 "00000042,担当者 " because of the two colons in the time. The text
                  ' before its comma gives 42.
                  Dim intSeq() As Integer = strLines.Select(Function(s) CInt(s.Split(":"c)(3).Split(","c)(0))).ToArray
                  Assert.Equal(intSeq(0) + 1, intSeq(1))
                  For Each strLine As String In strLines
                      ' The pattern fixes the exact label text and the staff code 101 from
                      ' subSetup, padded to 12 digits.
                      Assert.Matches("^\d{4}/\d{2}/\d{2} \d{2}:\d{2}:\d{2},H1005FT,売上明細プレビュー ,文書管理連番 :\d{8},担当者 : 000000000101$", strLine)
                  Next
              End Sub)
    End Sub
End Class
