Imports System.IO

''' <summary>
''' テスト用：小さなデータベースと設定ファイルを作って起動と同じ初期設定を行い、
''' テスト本体はフォームを作る1本のスレッドで実行する。
''' </summary>
Friend Module TestDB
    ''' <summary>
    ''' The process ID in the name keeps separate test processes apart. Tests within one process
    ''' share this folder, and each subSetup overwrites db.xml and the config.
    ''' </summary>
    Friend ReadOnly strTestDir As String = Path.Combine(Path.GetTempPath(), "H1005FT_test_" & Process.GetCurrentProcess().Id)
    ''' <summary>
    ''' The queue of test bodies consumed in order by the single UI thread.
    ''' </summary>
    Private ReadOnly mqueUI As New Concurrent.BlockingCollection(Of Action)
    ''' <summary>
    ''' Created on the first subUI call and reused by every later one.
    ''' </summary>
    Private mthdUI As Threading.Thread

    '見本データベースのスキーマにマスターだけを入れたデータベース
    Friend Function fncMasterDB() As DataSet
        Dim ds As New DataSet
        ' Rows.Add is positional, so every Add below must follow the column order of this schema
        ' file next to the test binaries.
        ds.ReadXmlSchema(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "H1005FT_DB.xml"))
        ds.Tables("TENPO").Rows.Add(1, "本店")
        ds.Tables("TENPO").Rows.Add(2, "駅前店")
        ds.Tables("TENPO").Rows.Add(10, "郊外店")
        ' Staff 101 is also the code hard-wired in subUriage and subMeisai and in the 担当者 setting.
        ds.Tables("TANTO").Rows.Add(101, "山田 太郎")
        ds.Tables("BUMON").Rows.Add(4, "服飾雑貨")
        ds.Tables("MAKER").Rows.Add(10, "東洋アパレル")
        ' A sub 0 row, which only GetSName finds.
        ds.Tables("SNAME").Rows.Add(1, 1, 0, "未設定")
        ds.Tables("SNAME").Rows.Add(1, 1, 1, "日本クレジット  ")
        ds.Tables("SNAME").Rows.Add(1, 6, 3, "L")
        ds.Tables("SNAME").Rows.Add(1, 8, 3, "ネイビー")
        ' Store 0 holds the fallback name for any store without its own row.
        ds.Tables("SYOHN").Rows.Add(1, 0, 111, "全店商品")
        ds.Tables("SYOHN").Rows.Add(1, 2, 111, "駅前商品")
        ds.Tables("KMF").Rows.Add(1, 1001, "青木 一郎")
        ds.Tables("MSG").Rows.Add(16, "日付エラー")
        Return ds
    End Function

    '売上（ヘッダー）：日付・店舗・レジ・伝票・区分・金額・クレジット会社・回数・顧客・決済区分
    Friend Sub subUriage(ByVal ds As DataSet, ByVal intDate As Integer, ByVal intTenpo As Integer, ByVal intRegno As Integer, ByVal intDenp As Integer,
                         ByVal intKubn As Integer, ByVal decGaku As Decimal, ByVal intFirm As Integer, ByVal intKaisu As Integer, ByVal lngKokyaku As Long, ByVal intKesai As Integer)
        ' Staff is fixed at 101 for every header.
        ds.Tables("TSVJ_T").Rows.Add(intDate, intTenpo, intRegno, intDenp, 101, intKubn, decGaku, intFirm, intKaisu, lngKokyaku, intKesai)
    End Sub

    '売上明細：日付・店舗・レジ・伝票・行・区分・色・色（生）・サイズ・サイズ（生）・JAN・数量・金額・値引・定価・顧客
    Friend Sub subMeisai(ByVal ds As DataSet, ByVal intDate As Integer, ByVal intTenpo As Integer, ByVal intRegno As Integer, ByVal intDenp As Integer, ByVal intGyo As Integer,
                         ByVal intKubn As Integer, ByVal intColor As Integer, ByVal strColor As String, ByVal intSize As Integer, ByVal strSize As String,
                         ByVal lngJan As Long, ByVal intKosu As Integer, ByVal decKin As Decimal, ByVal decNebiki As Decimal, ByVal decTeika As Decimal, ByVal lngKokyaku As Long)
        ' Department 4, maker 10 and product code HB-1 are fixed, so every detail line shows 服飾雑貨
        ' and 東洋アパレル.
        ds.Tables("TSVJ_M").Rows.Add(intDate, intTenpo, intRegno, intDenp, intGyo, 101, intKubn, 4, 10, "HB-1", intColor, strColor, intSize, strSize, lngJan, intKosu, decKin, decNebiki, decTeika, lngKokyaku)
    End Sub

    'データベースと設定ファイルを書いて初期設定（起動と同じ subH1005FT_初期設定）
    Friend Sub subSetup(ByVal ds As DataSet, Optional ByVal str処理店舗 As String = "99999")
        Directory.CreateDirectory(strTestDir)
        ' The schema is written too, so column types survive when the file is read back.
        ds.WriteXml(Path.Combine(strTestDir, "db.xml"), XmlWriteMode.WriteSchema)
        Dim strSettings() As String = {"会社=1", "処理店舗=" & str処理店舗, "担当者=101", "プリンター=PDF", "PDF_PATH=.", "LOG_PATH=.", "LOG=test.log",
                                       "週開始曜日=2", "業務日付=20261216", "期首=20250101", "オラクル=db.xml", "画面解像度=1024"}
        Dim strConfig As String = Path.Combine(strTestDir, "H1005FT.config")
        ' Each "key=value" is split into the two format arguments of one add element.
        File.WriteAllText(strConfig, "<?xml version=""1.0"" encoding=""utf-8""?><configuration><appSettings>" &
                          String.Concat(strSettings.Select(Function(s) String.Format("<add key=""{0}"" value=""{1}"" />", s.Split("="c)))) &
                          "</appSettings></configuration>")
        subH1005FT_初期設定(strConfig)
    End Sub

    'メッセージを処理しながら条件が満たされるまで待つ（最大20秒）
    Friend Sub subWait(ByVal fnc As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' The condition is checked before the first pause. DoEvents lets timers and forms on this
        ' thread keep running.
        Do Until fnc() OrElse sw.Elapsed.TotalSeconds > 20
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        ' The condition is evaluated once more, so any side effect in fnc, such as setting strPdf,
        ' runs again here.
        Assert.True(fnc(), "待ち時間切れ")
    End Sub

    'テスト本体を UI スレッド（STA、1本）で実行する
    Friend Sub subUI(ByVal act As Action)
        ' The lock makes concurrent first calls create only one thread.
        SyncLock mqueUI
            If mthdUI Is Nothing Then
                ' A background thread, so a hung test body cannot keep the process alive. It runs
                ' each queued body in turn until the process ends.
                mthdUI = New Threading.Thread(Sub()
                                                  For Each a As Action In mqueUI.GetConsumingEnumerable()
                                                      a()
                                                  Next
                                              End Sub) With {.IsBackground = True}
                ' Windows Forms needs an STA thread.
                mthdUI.SetApartmentState(Threading.ApartmentState.STA)
                mthdUI.Start()
            End If
        End SyncLock
        Dim exUI As Exception = Nothing
        Using evtDone As New Threading.ManualResetEventSlim
            ' Every exception is caught, so evtDone is always set and the caller is always
            ' released.
            mqueUI.Add(Sub()
                           Try
                               act()
                           Catch ex As Exception
                               exUI = ex
                           End Try
                           evtDone.Set()
                       End Sub)
            ' Blocks the caller until its body has run. A body that never returns also holds up
            ' every later test.
            evtDone.Wait()
        End Using
        ' Rethrows on the caller's thread with the original stack trace kept.
        If exUI IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(exUI).Throw()
    End Sub

    'フォームを表示して Shown の処理が終わるまで待つ
    Friend Function fncShow(Of T As Form)(ByVal frm As T) As T
        frm.Show()
        ' Waits at most 20 seconds for the form to become visible.
        subWait(Function() frm.Visible)
        ' Pumps messages for about 200 ms, so the Shown handlers finish before the test touches
        ' the form.
        For i As Integer = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
        Return frm
    End Function
End Module
