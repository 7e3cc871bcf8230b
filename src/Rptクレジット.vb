Imports AR = GrapeCity.ActiveReports.SectionReportModel

''' <summary>
''' クレジット売上の帳票（クレジット画面の F5 表示・F6 即印字）。見出しは画面の一覧と同じ、明細は渡された表の1行ずつ。
''' </summary>
Public Class Rptクレジット
    Inherits GrapeCity.ActiveReports.SectionReport

    Public Sub New(ByVal dtb As DataTable)
        Call InitializeComponent()
        ' Each detail box reads its DataField column, so dtb must hold S_DATE, KUBN, TENPO_NM and
        ' the other named columns.
        Me.DataSource = dtb
    End Sub

    Private Sub InitializeComponent()
        'ページヘッダー（位置・大きさはインチ）
        Me.PageHeader.Height = 0.75!
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "クレジット売上一覧", .Left = 0!, .Top = 0!, .Width = 4.0!, .Height = 0.35!, .Font = New Font("ＭＳ ゴシック", 14.0!, FontStyle.Bold)})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "買上日付", .Left = 0!, .Top = 0.5!, .Width = 1.0!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "区分", .Left = 1.0!, .Top = 0.5!, .Width = 0.5!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "店舗", .Left = 1.5!, .Top = 0.5!, .Width = 1.3!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "担当/商品名", .Left = 2.8!, .Top = 0.5!, .Width = 2.1!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "分割金額/定価", .Left = 4.9!, .Top = 0.5!, .Width = 1.2!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "回数/値引", .Left = 6.1!, .Top = 0.5!, .Width = 0.9!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "金額", .Left = 7.0!, .Top = 0.5!, .Width = 1.1!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "クレジット会社", .Left = 8.2!, .Top = 0.5!, .Width = 1.4!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "最終支払月", .Left = 9.6!, .Top = 0.5!, .Width = 0.9!, .Height = 0.22!})

        '明細
        Me.Detail.Height = 0.22!
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "S_DATE", .Left = 0!, .Top = 0!, .Width = 1.0!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "KUBN", .Left = 1.0!, .Top = 0!, .Width = 0.5!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "TENPO_NM", .Left = 1.5!, .Top = 0!, .Width = 1.3!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "TANTO_NM", .Left = 2.8!, .Top = 0!, .Width = 2.1!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "BUNGAKU", .Left = 4.9!, .Top = 0!, .Width = 1.2!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "KAISU", .Left = 6.1!, .Top = 0!, .Width = 0.9!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "GAKU", .OutputFormat = "#,##0", .Left = 7.0!, .Top = 0!, .Width = 1.1!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "CREDIT_FIRM", .Left = 8.2!, .Top = 0!, .Width = 1.4!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "LAST_MONTH", .Left = 9.6!, .Top = 0!, .Width = 0.9!, .Height = 0.22!})
    End Sub
End Class
