' Shows a section report in a viewer form and, depending on gintPrintType, previews it, prints it
' at once, or exports it to PDF. Each output is logged with the document sequence number and the
' staff code. The report comes from the constructor and defaults to a new Rpt売上明細. In preview,
' toolbar buttons and the F9 and F1 keys run a print dialog over the rendered document or close
' the form. Window size and zoom follow the shared screen settings whenever the form is
' invalidated.
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Printing

Imports System
Imports GrapeCity.ActiveReports

Public Class mFrmRptPrint
    Const mstrPGMID As String = "H1005FT"

    Public Delegate Sub CreatereportDelegate()

    Private WithEvents btn1 As New ToolStripButton("F1 終了")
    Private WithEvents btn2 As New ToolStripButton("F9 印刷")

    ''' <summary>
    ''' The report shown by this form; every output path renders this instance.
    ''' </summary>
    Private mRpt As GrapeCity.ActiveReports.SectionReport

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        mRpt = New Rpt売上明細
    End Sub

    Public Sub New(ByVal rpt As GrapeCity.ActiveReports.SectionReport)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        mRpt = rpt
    End Sub

    ''' <summary>
    ''' Runs on every invalidation, so size, position and zoom are reapplied from gobj画面 each time.
    ''' PintStartPosition 0 centres the form, 1 pins it to the top-left corner, and other values
    ''' leave the position as it is.
    ''' </summary>
    Private Sub mFrmRptPrint_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles Me.Invalidated
        With gobj画面

            .Pint画面解像度 = gobjCommDB.Xml初期設定.Xml画面解像度
            .sub画面Check()
            Select Case .PintStartPosition
                Case 0
                    Me.StartPosition = FormStartPosition.CenterScreen
                Case 1
                    Me.StartPosition = FormStartPosition.Manual
                    Me.Location = New Point(0, 0)
            End Select
            Me.Size = New Size(.PintFrmWidth, .PintFrmHeight)
            Me.Viewer1.Height = .PintVewHeight
            Me.Viewer1.Width = .PintVewWidth
            Me.Viewer1.ReportViewer.Zoom = gobj画面.PdecZoom

        End With
    End Sub

    Private Sub mFrmRptPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The date and sequence are fetched first so each log line below carries this output's
        ' sequence number as eight digits, for example 42 as 00000042.
        Call gobjCommDB.pfcGetSysdate()    'SYSTEM日付の取得
        '文書管理連番の取得
        Call gobjCommDB.pfcGetRrinrSEQ_999()
        '表示前にプレビュー形式とする場合
        Select Case gintPrintType
            Case Is = 1 'プレビュ
                ' The worker thread only Invokes subCreateRun back onto the viewer's UI thread.
                ' The report therefore runs there once that thread can process the call, not on
                ' the worker.
                Dim CreateThread As Threading.Thread = New Threading.Thread(AddressOf Thread1)
                CreateThread.IsBackground = True
                CreateThread.SetApartmentState(Threading.ApartmentState.STA)        'マルチスレッドによる描画
                CreateThread.Start()
                gobjCommDB.psbログ出力("H1005FT,売上明細プレビュー ,文書管理連番 :" & Format(gobjCommDB.mintPrintSEQ_999, "00000000") & ",担当者 : " & Format(glngIni担当者, "000000000000"))
            Case Is = 2 '即印字
                Dim mblnPrint As Boolean
                mblnPrint = False
                ' The viewer is bound to the document before Run so the rendered pages end up in
                ' the viewer's document.
                Viewer1.Document = mRpt.Document
                ' NON skips printer selection. Otherwise the configured name must exactly match an
                ' installed printer; a name that is not installed leaves mblnPrint False and falls
                ' through to the Print call below, which passes True for its first two arguments.
                If gstrIniプリンター = "NON" Then
                    mRpt.Run(False)
                    mRpt.Document.Print(True, True, False)
                    mblnPrint = True
                Else
                    For Each prt As String In PrinterSettings.InstalledPrinters
                        If prt = gstrIniプリンター Then
                            mRpt.Document.Printer.PrinterName = gstrIniプリンター
                            mRpt.Run(False)
                            mRpt.Document.Print(False, False, False)
                            mblnPrint = True
                            Exit For
                        End If
                    Next
                End If
                If mblnPrint = False Then
                    mRpt.Run(False)
                    mRpt.Document.Print(True, True, False)

                End If

                ' Direct printing and PDF export close the form from Load, so the viewer does not
                ' stay open in those modes.
                Me.Close()
                gobjCommDB.psbログ出力("H1005FT,売上明細即印字 ,文書管理連番 :" & Format(gobjCommDB.mintPrintSEQ_999, "00000000") & ",担当者 : " & Format(glngIni担当者, "000000000000"))
            Case Is = 3 'PDF出力
                Viewer1.Document = mRpt.Document
                mRpt.Run()                                                              '条件設定
                ' The export path is the common object's write file name, which this form does not
                ' set.
                PdfExport1.Export(mRpt.Document, gobjCommDB.mstrCSV_Write_File_Name)    'ファイル出力
                Me.Close()
                gobjCommDB.psbログ出力("H1005FT,売上明細ＰＤＦ ,文書管理連番 :" & Format(gobjCommDB.mintPrintSEQ_999, "00000000") & ",担当者 : " & Format(glngIni担当者, "000000000000"))
        End Select

    End Sub

    ''' <summary>
    ''' スレッド１処理開始
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Thread1()
        Viewer1.Invoke(New CreatereportDelegate(AddressOf subCreateRun))
    End Sub
    ''' <summary>
    ''' スレッド１処理(レポートの作成処理で比較的時間のかかる処理を呼び出す)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subCreateRun()
        '' Viewer.Document設定の後にReport実行
        Viewer1.Document = mRpt.Document
        mRpt.Run()
    End Sub

    ''' <summary>
    ''' フォーム表示後イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        With Me
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
            Me.BringToFront()

            Dim ts As ToolStrip = Me.Viewer1.Toolbar.ToolStrip
            ' Print is added before exit, so the two buttons appear in that order after the
            ' viewer's own tools.
            ts.Items.Add(Me.btn2)
            ts.Items.Add(Me.btn1)
        End With
    End Sub

    ''' <summary>
    ''' KEYスキャン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Viewer1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Viewer1.KeyDown

        If e.KeyCode = Keys.F1 Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F9 Then
            subPRINT_Go()
        End If
    End Sub

    Private Sub btn2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn2.Click
        subPRINT_Go()
    End Sub

    Private Sub btn1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn1.Click
        Me.Close()
    End Sub

    Private Sub subPRINT_Go()
        ' Repaints the form before the modal print dialog opens. Cancelling leaves the form open;
        ' OK prints the viewer's document and closes the form.
        Me.Refresh()
        Dim pdlgs As New PrintDialog()
        pdlgs.Document = Viewer1.Document.Printer
        pdlgs.AllowPrintToFile = False

        ' With more than one page, the dialog opens with a page range of all pages, for example 1
        ' to 3 for three pages. A single-page document keeps the dialog's defaults.
        If 1 < Viewer1.Document.Pages.Count Then
            pdlgs.AllowSomePages = True
            pdlgs.PrinterSettings.PrintRange = PrintRange.SomePages
            pdlgs.PrinterSettings.FromPage = 1
            pdlgs.PrinterSettings.ToPage = Viewer1.Document.Pages.Count
        End If

        If pdlgs.ShowDialog() = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()

            'プリント処理
            Viewer1.Document.Print(False, False, False)


            Me.Cursor = Cursors.Default
            pdlgs = Nothing
            Me.Close()
        End If
        pdlgs = Nothing
    End Sub
    Private Sub onEndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Me.Close()
    End Sub

End Class
