'****************************************************************
' 代替品：GrapeCity.ActiveReports（市販の帳票エンジン。ここでは入手できない）
' エンジンの再現ではない簡易版：セクション（ページヘッダー・明細）に置いたラベルとテキストボックス
' （DataField、位置と大きさはインチ）を DataSource の DataTable の行で A4 横のページに並べ、
' 同じ描画（System.Drawing）でビューアーへの表示とプリンターへの印刷を行う。PDF 出力は行わない。
'****************************************************************
Imports System.Drawing.Printing

Namespace GrapeCity.ActiveReports
    Public Class SectionReport
        Public DataSource As Object
        Public ReadOnly PageHeader As New SectionReportModel.Section
        Public ReadOnly Detail As New SectionReportModel.Section
        Public ReadOnly Document As New SectionDocument

        Public Sub Run()
            Run(False)
        End Sub

        'ページヘッダーを各ページの上に、明細を行ごとに下へ並べる
        Public Sub Run(ByVal syncDocument As Boolean)
            ' This stub accepts only a DataTable here and ignores syncDocument, unlike
            ' ActiveReports, which also takes other data sources such as a DataView.
            Dim dtb As DataTable = CType(DataSource, DataTable)
            Dim intRows As Integer = CInt(Math.Floor((SectionPage.HEIGHT - SectionPage.MARGIN * 2 - PageHeader.Height) / Detail.Height))
            Dim pg As SectionPage = Nothing
            Document.Pages.Clear()
            For i As Integer = 0 To Math.Max(dtb.Rows.Count, 1) - 1
                If i Mod intRows = 0 Then
                    pg = New SectionPage
                    Document.Pages.Add(pg)
                    PageHeader.subLayout(pg, Nothing, SectionPage.MARGIN)
                End If
                If i < dtb.Rows.Count Then
                    Detail.subLayout(pg, dtb.Rows(i), SectionPage.MARGIN + PageHeader.Height + (i Mod intRows) * Detail.Height)
                End If
            Next
            Document.subChanged()
        End Sub
    End Class

    Public Class SectionDocument
        Public ReadOnly Pages As New List(Of SectionPage)
        Public ReadOnly Printer As SectionPrinter
        Friend Event PagesChanged()

        Public Sub New()
            Printer = New SectionPrinter(Me)
        End Sub

        Friend Sub subChanged()
            RaiseEvent PagesChanged()
        End Sub

        ''' <summary>
        ''' This stub ignores the progress-dialog and printing-thread arguments, whereas
        ''' ActiveReports uses them to show print progress and to print on a separate thread.
        ''' </summary>
        Public Sub Print(ByVal showPrintDialog As Boolean, ByVal showPrintProgressDialog As Boolean, ByVal usePrintingThread As Boolean)
            If showPrintDialog Then
                Using dlg As New PrintDialog With {.Document = Printer, .AllowSomePages = True}
                    If dlg.ShowDialog() <> DialogResult.OK Then Return
                End Using
            End If
            Printer.Print()
        End Sub
    End Class

    'ページ：位置（インチ）付きの文字の並び
    Public Class SectionPage
        ''' <summary>
        ''' Every page is A4 landscape with 0.4-inch margins, whatever the report sets, unlike
        ''' ActiveReports, which takes page size and orientation from the report's PageSettings.
        ''' </summary>
        Friend Const WIDTH As Single = 11.69!
        Friend Const HEIGHT As Single = 8.27!
        Friend Const MARGIN As Single = 0.4!
        Public ReadOnly Items As New List(Of SectionPageItem)

        Private Shared ReadOnly mgrpMeasure As Graphics = Graphics.FromImage(New Bitmap(1, 1))

        'sngScale：描画単位の1インチあたりの数（画像はdpi、印刷は1/100インチ単位で100）
        '（Mono の印刷では枠指定の DrawString が描かれないため、位置指定で描き、枠に収まらない文字は末尾を「…」に）
        Friend Sub subDraw(ByVal g As Graphics, ByVal sngScale As Single)
            For Each it As SectionPageItem In Items
                Dim strText As String = it.Text
                Dim sz As SizeF = fncSize(strText, it.Font)
                ' Text too wide for its box is cut and ended with "…" in this stub, where an
                ' ActiveReports TextBox can wrap or grow instead.
                Do While sz.Width > it.Bounds.Width AndAlso strText.Length > 1
                    strText = strText.Substring(0, strText.Length - 2) & "…"
                    sz = fncSize(strText, it.Font)
                Loop
                g.DrawString(strText, it.Font, Brushes.Black, If(it.Alignment = StringAlignment.Far, it.Bounds.Right - sz.Width, it.Bounds.X) * sngScale,
                             (it.Bounds.Y + (it.Bounds.Height - sz.Height) / 2) * sngScale)
            Next
        End Sub

        '文字の大きさ（インチ）
        Private Shared Function fncSize(ByVal strText As String, ByVal fnt As Font) As SizeF
            Dim sz As SizeF = mgrpMeasure.MeasureString(strText, fnt)
            Return New SizeF(sz.Width / mgrpMeasure.DpiX, sz.Height / mgrpMeasure.DpiY)
        End Function
    End Class

    Public Class SectionPageItem
        Public Text As String
        Public Bounds As RectangleF
        Public Alignment As StringAlignment
        Public Font As Font
    End Class

    '印刷：PrintDialog にそのまま渡せる PrintDocument
    Public Class SectionPrinter
        Inherits PrintDocument

        Private ReadOnly mdoc As SectionDocument
        Private mintPage As Integer
        Private mintLast As Integer

        Friend Sub New(ByVal doc As SectionDocument)
            mdoc = doc
            DefaultPageSettings.Landscape = True
        End Sub

        Public Property PrinterName As String
            Get
                Return PrinterSettings.PrinterName
            End Get
            Set(ByVal value As String)
                PrinterSettings.PrinterName = value
                DefaultPageSettings.Landscape = True
            End Set
        End Property

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            mintPage = 0
            mintLast = mdoc.Pages.Count
            If PrinterSettings.PrintRange = PrintRange.SomePages Then
                mintPage = Math.Max(PrinterSettings.FromPage, 1) - 1
                mintLast = Math.Min(PrinterSettings.ToPage, mintLast)
            End If
            MyBase.OnBeginPrint(e)
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            'Mono の印刷（CUPS）では Display 単位の1が1ポイントになるため、1/100 インチに縮めて描く
            e.Graphics.PageUnit = GraphicsUnit.Display
            e.Graphics.ScaleTransform(0.72!, 0.72!)
            mdoc.Pages(mintPage).subDraw(e.Graphics, 100)
            mintPage += 1
            e.HasMorePages = mintPage < mintLast
            MyBase.OnPrintPage(e)
        End Sub
    End Class
End Namespace

Namespace GrapeCity.ActiveReports.SectionReportModel
    Public Class Section
        Public Height As Single
        Public ReadOnly Controls As New List(Of ARControl)

        Friend Sub subLayout(ByVal pg As SectionPage, ByVal dr As DataRow, ByVal sngTop As Single)
            For Each c As ARControl In Controls
                pg.Items.Add(New SectionPageItem With {.Text = c.fncText(dr), .Alignment = c.Alignment, .Font = c.Font,
                                                       .Bounds = New RectangleF(SectionPage.MARGIN + c.Left, sngTop + c.Top, c.Width, c.Height)})
            Next
        End Sub
    End Class

    Public MustInherit Class ARControl
        Public Left As Single
        Public Top As Single
        Public Width As Single
        Public Height As Single
        Public Text As String = ""
        Public Alignment As StringAlignment = StringAlignment.Near
        Public Font As New Font("ＭＳ ゴシック", 9.0!)

        Friend Overridable Function fncText(ByVal dr As DataRow) As String
            Return Text
        End Function
    End Class

    Public Class Label
        Inherits ARControl
    End Class

    'DataField の列の値を OutputFormat で表示する
    Public Class TextBox
        Inherits ARControl
        Public DataField As String = ""
        Public OutputFormat As String = ""

        Friend Overrides Function fncText(ByVal dr As DataRow) As String
            If dr Is Nothing OrElse DataField = "" Then Return Text
            Dim objValue As Object = dr(DataField)
            If OutputFormat <> "" AndAlso TypeOf objValue Is IFormattable Then Return DirectCast(objValue, IFormattable).ToString(OutputFormat, Nothing)
            Return objValue.ToString
        End Function
    End Class
End Namespace

Namespace GrapeCity.ActiveReports.Viewer.Win
    'ドキュメントの全ページを縦に並べて表示するビューアー
    Public Class Viewer
        Inherits UserControl

        Public ReadOnly ReportViewer As New ViewerSettings(Me)
        Public ReadOnly Toolbar As New ViewerToolbar
        Public ReadOnly TableOfContents As New Panel
        Private mdoc As SectionDocument
        Private ReadOnly mpnlPages As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown,
                                                                .WrapContents = False, .BackColor = Color.DarkGray}

        Public Sub New()
            SetStyle(ControlStyles.Selectable, True)
            Controls.Add(mpnlPages)
            Controls.Add(Toolbar.ToolStrip)
            AddHandler mpnlPages.Click, Sub() Focus()
        End Sub

        Public Property Document As SectionDocument
            Get
                Return mdoc
            End Get
            Set(ByVal value As SectionDocument)
                If mdoc IsNot Nothing Then RemoveHandler mdoc.PagesChanged, AddressOf subShowPages
                mdoc = value
                AddHandler mdoc.PagesChanged, AddressOf subShowPages
                subShowPages()
            End Set
        End Property

        Friend Sub subShowPages()
            mpnlPages.Controls.Clear()
            If mdoc Is Nothing Then Return
            Dim sngDpi As Single = 96 * ReportViewer.Zoom
            For Each pg As SectionPage In mdoc.Pages
                Dim bmp As New Bitmap(CInt(SectionPage.WIDTH * sngDpi), CInt(SectionPage.HEIGHT * sngDpi))
                bmp.SetResolution(sngDpi, sngDpi)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    pg.subDraw(g, sngDpi)
                End Using
                Dim pic As New PictureBox With {.Image = bmp, .SizeMode = PictureBoxSizeMode.AutoSize, .Margin = New Padding(8)}
                AddHandler pic.Click, Sub() Focus()
                mpnlPages.Controls.Add(pic)
            Next
            '表示し直したら画面全体を再描画させる
            FindForm()?.Invalidate(True)
        End Sub
    End Class

    Public Class ViewerSettings
        Private ReadOnly mViewer As Viewer
        Private msngZoom As Single = 1.0!
        ''' <summary>
        ''' This stub only stores these fields and never reads them, so setting them changes nothing
        ''' on screen, unlike the ActiveReports viewer.
        ''' </summary>
        Public CurrentPage As Integer
        Public MultiplePageCols As Integer
        Public MultiplePageRows As Integer
        Public ViewType As Global.GrapeCity.Viewer.Common.Model.ViewType

        Friend Sub New(ByVal viewer As Viewer)
            mViewer = viewer
        End Sub

        Public Property Zoom As Single
            Get
                Return msngZoom
            End Get
            Set(ByVal value As Single)
                If value = msngZoom Then Return
                msngZoom = value
                mViewer.subShowPages()
            End Set
        End Property
    End Class

    Public Class ViewerToolbar
        ''' <summary>
        ''' The toolbar starts empty in this stub, while the ActiveReports viewer toolbar comes with
        ''' its own navigation and print buttons.
        ''' </summary>
        Public ReadOnly ToolStrip As New ToolStrip With {.Dock = DockStyle.Top}
    End Class
End Namespace

Namespace GrapeCity.Viewer.Common.Model
    Public Enum ViewType
        Normal
    End Enum
End Namespace

Namespace GrapeCity.ActiveReports.Export.Pdf.Section
    <Flags>
    Public Enum PdfPermissions
        None = 0
    End Enum

    Public Class PdfSecurity
        Public Permissions As PdfPermissions
    End Class

    'PDF 出力は代替品では行わない（F7 ＰＤＦ は画面側で使用不可）
    Public Class PdfExport
        Public ReadOnly Security As New PdfSecurity

        Public Sub Export(ByVal document As SectionDocument, ByVal filePath As String)
            ' This stub always throws, unlike ActiveReports, which writes the document to filePath
            ' as a PDF.
            Throw New NotSupportedException("PDF 出力はこの代替品では行えません。")
        End Sub
    End Class
End Namespace
