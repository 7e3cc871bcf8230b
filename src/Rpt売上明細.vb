Imports AR = GrapeCity.ActiveReports.SectionReportModel

''' <summary>
''' 売上明細の帳票（明細画面の F5 表示・F6 即印字）。明細画面が作るモジュールの dtbMain を1行ずつ、見出しは画面の一覧と同じ。
''' </summary>
Public Class Rpt売上明細
    Inherits GrapeCity.ActiveReports.SectionReport

    Public Sub New()
        Call InitializeComponent()
        ' dtbMain is read when the report is built, so the 明細 screen must already have filled and
        ' sorted it.
        Me.DataSource = dtbMain
    End Sub

    Private Sub InitializeComponent()
        'ページヘッダー（位置・大きさはインチ）
        Me.PageHeader.Height = 0.75!
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "売上明細一覧", .Left = 0!, .Top = 0!, .Width = 4.0!, .Height = 0.35!, .Font = New Font("ＭＳ ゴシック", 14.0!, FontStyle.Bold)})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "買上日付", .Left = 0!, .Top = 0.5!, .Width = 0.95!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "店舗", .Left = 0.95!, .Top = 0.5!, .Width = 0.85!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "担当", .Left = 1.8!, .Top = 0.5!, .Width = 0.75!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "区分", .Left = 2.55!, .Top = 0.5!, .Width = 0.45!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "部門", .Left = 3.0!, .Top = 0.5!, .Width = 0.8!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "メーカー", .Left = 3.8!, .Top = 0.5!, .Width = 0.8!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "品番", .Left = 4.6!, .Top = 0.5!, .Width = 0.8!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "カラー", .Left = 5.4!, .Top = 0.5!, .Width = 0.6!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "サイズ", .Left = 6.0!, .Top = 0.5!, .Width = 0.55!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "商品名称", .Left = 6.55!, .Top = 0.5!, .Width = 1.6!, .Height = 0.22!})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "数量", .Left = 8.15!, .Top = 0.5!, .Width = 0.45!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "定価", .Left = 8.6!, .Top = 0.5!, .Width = 0.7!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "値引", .Left = 9.3!, .Top = 0.5!, .Width = 0.6!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.PageHeader.Controls.Add(New AR.Label With {.Text = "金額", .Left = 9.9!, .Top = 0.5!, .Width = 0.7!, .Height = 0.22!, .Alignment = StringAlignment.Far})

        '明細
        Me.Detail.Height = 0.22!
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "SDATE", .Left = 0!, .Top = 0!, .Width = 0.95!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "TENPOnm", .Left = 0.95!, .Top = 0!, .Width = 0.85!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "TANTOnm", .Left = 1.8!, .Top = 0!, .Width = 0.75!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "KUBN", .Left = 2.55!, .Top = 0!, .Width = 0.45!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "BUMONNM", .Left = 3.0!, .Top = 0!, .Width = 0.8!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "MAKERnm", .Left = 3.8!, .Top = 0!, .Width = 0.8!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "HINBAN", .Left = 4.6!, .Top = 0!, .Width = 0.8!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "COLORnm", .Left = 5.4!, .Top = 0!, .Width = 0.6!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "SIZEnm", .Left = 6.0!, .Top = 0!, .Width = 0.55!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "JANnm", .Left = 6.55!, .Top = 0!, .Width = 1.6!, .Height = 0.22!})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "KOSU", .OutputFormat = "#,##0", .Left = 8.15!, .Top = 0!, .Width = 0.45!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "URKINS", .OutputFormat = "#,##0", .Left = 8.6!, .Top = 0!, .Width = 0.7!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "NEBI", .OutputFormat = "#,##0", .Left = 9.3!, .Top = 0!, .Width = 0.6!, .Height = 0.22!, .Alignment = StringAlignment.Far})
        Me.Detail.Controls.Add(New AR.TextBox With {.DataField = "UKEIS", .OutputFormat = "#,##0", .Left = 9.9!, .Top = 0!, .Width = 0.7!, .Height = 0.22!, .Alignment = StringAlignment.Far})
    End Sub
End Class
