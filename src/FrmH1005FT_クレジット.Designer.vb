<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmH1005FT_クレジット
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following method is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lbl顧客番号 = New System.Windows.Forms.Label
        Me.lbl顧客名Value = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lbl期間から = New System.Windows.Forms.Label
        Me.cbo期間To = New System.Windows.Forms.ComboBox
        Me.cbo期間From = New System.Windows.Forms.ComboBox
        Me.txt期間To = New NnsTextBox.NnsTextBox
        Me.txt期間From = New NnsTextBox.NnsTextBox
        Me.lbl期間 = New System.Windows.Forms.Label
        Me.lbl顧客 = New System.Windows.Forms.Label
        Me.DgvCredit = New System.Windows.Forms.DataGridView
        Me.CntFP863 = New cntFkeyPanel.cntFkeyPanel
        Me.S_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KUBN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TENPO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TENPO_NM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TANTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TANTO_NM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BUNGAKU = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KAISU = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CREDIT_FIRM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LAST_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Type = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1.SuspendLayout()
        CType(Me.DgvCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl顧客番号
        '
        Me.lbl顧客番号.BackColor = System.Drawing.Color.LightBlue
        Me.lbl顧客番号.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl顧客番号.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl顧客番号.ForeColor = System.Drawing.Color.Black
        Me.lbl顧客番号.Location = New System.Drawing.Point(12, 9)
        Me.lbl顧客番号.Name = "lbl顧客番号"
        Me.lbl顧客番号.Size = New System.Drawing.Size(100, 20)
        Me.lbl顧客番号.TabIndex = 96
        Me.lbl顧客番号.Tag = "1"
        Me.lbl顧客番号.Text = "顧客番号："
        Me.lbl顧客番号.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl顧客名Value
        '
        Me.lbl顧客名Value.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lbl顧客名Value.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl顧客名Value.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl顧客名Value.ForeColor = System.Drawing.Color.Black
        Me.lbl顧客名Value.Location = New System.Drawing.Point(240, 9)
        Me.lbl顧客名Value.Name = "lbl顧客名Value"
        Me.lbl顧客名Value.Size = New System.Drawing.Size(380, 20)
        Me.lbl顧客名Value.TabIndex = 98
        Me.lbl顧客名Value.Tag = "1"
        Me.lbl顧客名Value.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.lbl顧客名Value.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lbl期間から)
        Me.Panel1.Controls.Add(Me.cbo期間To)
        Me.Panel1.Controls.Add(Me.cbo期間From)
        Me.Panel1.Controls.Add(Me.txt期間To)
        Me.Panel1.Controls.Add(Me.txt期間From)
        Me.Panel1.Controls.Add(Me.lbl期間)
        Me.Panel1.Controls.Add(Me.lbl顧客)
        Me.Panel1.Controls.Add(Me.lbl顧客名Value)
        Me.Panel1.Controls.Add(Me.lbl顧客番号)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1012, 44)
        Me.Panel1.TabIndex = 99
        '
        'lbl期間から
        '
        Me.lbl期間から.BackColor = System.Drawing.Color.Transparent
        Me.lbl期間から.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl期間から.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl期間から.ForeColor = System.Drawing.Color.Black
        Me.lbl期間から.Location = New System.Drawing.Point(832, 9)
        Me.lbl期間から.Name = "lbl期間から"
        Me.lbl期間から.Size = New System.Drawing.Size(25, 20)
        Me.lbl期間から.TabIndex = 103
        Me.lbl期間から.Tag = "4"
        Me.lbl期間から.Text = "～"
        Me.lbl期間から.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbo期間To
        '
        Me.cbo期間To.FormattingEnabled = True
        Me.cbo期間To.Location = New System.Drawing.Point(943, 9)
        Me.cbo期間To.Name = "cbo期間To"
        Me.cbo期間To.Size = New System.Drawing.Size(20, 20)
        Me.cbo期間To.TabIndex = 104
        Me.cbo期間To.TabStop = False
        Me.cbo期間To.Tag = "5"
        '
        'cbo期間From
        '
        Me.cbo期間From.FormattingEnabled = True
        Me.cbo期間From.Location = New System.Drawing.Point(812, 9)
        Me.cbo期間From.Name = "cbo期間From"
        Me.cbo期間From.Size = New System.Drawing.Size(20, 20)
        Me.cbo期間From.TabIndex = 101
        Me.cbo期間From.TabStop = False
        Me.cbo期間From.Tag = "4"
        '
        'txt期間To
        '
        Me.txt期間To.BackColor = System.Drawing.SystemColors.Window
        Me.txt期間To.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt期間To.Location = New System.Drawing.Point(857, 9)
        Me.txt期間To.MaxLength = 8
        Me.txt期間To.Name = "txt期間To"
        Me.txt期間To.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Default
        Me.txt期間To.NnsDecimal = 0
        Me.txt期間To.NnsDefault = ""
        Me.txt期間To.NnsErrValue = False
        Me.txt期間To.NnsExitCheck = True
        Me.txt期間To.NnsFormat = ""
        Me.txt期間To.NnsMaxByte = 8
        Me.txt期間To.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txt期間To.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt期間To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.F9
        Me.txt期間To.NnsMsg = ""
        Me.txt期間To.NnsNextFocus = True
        Me.txt期間To.NnsOnlyChar = ""
        Me.txt期間To.NnsSelAll = True
        Me.txt期間To.Nnsﾏｲﾅｽ = False
        Me.txt期間To.Size = New System.Drawing.Size(86, 20)
        Me.txt期間To.TabIndex = 106
        Me.txt期間To.Tag = "5"
        Me.txt期間To.Text = "9999/99/99"
        Me.txt期間To.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt期間From
        '
        Me.txt期間From.BackColor = System.Drawing.SystemColors.Window
        Me.txt期間From.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt期間From.Location = New System.Drawing.Point(726, 9)
        Me.txt期間From.MaxLength = 8
        Me.txt期間From.Name = "txt期間From"
        Me.txt期間From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Default
        Me.txt期間From.NnsDecimal = 0
        Me.txt期間From.NnsDefault = ""
        Me.txt期間From.NnsErrValue = False
        Me.txt期間From.NnsExitCheck = True
        Me.txt期間From.NnsFormat = ""
        Me.txt期間From.NnsMaxByte = 8
        Me.txt期間From.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txt期間From.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt期間From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.F9
        Me.txt期間From.NnsMsg = ""
        Me.txt期間From.NnsNextFocus = True
        Me.txt期間From.NnsOnlyChar = ""
        Me.txt期間From.NnsSelAll = True
        Me.txt期間From.Nnsﾏｲﾅｽ = False
        Me.txt期間From.Size = New System.Drawing.Size(86, 20)
        Me.txt期間From.TabIndex = 105
        Me.txt期間From.Tag = "4"
        Me.txt期間From.Text = "9999/99/99"
        Me.txt期間From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl期間
        '
        Me.lbl期間.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl期間.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl期間.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl期間.ForeColor = System.Drawing.Color.Black
        Me.lbl期間.Location = New System.Drawing.Point(626, 9)
        Me.lbl期間.Name = "lbl期間"
        Me.lbl期間.Size = New System.Drawing.Size(100, 20)
        Me.lbl期間.TabIndex = 102
        Me.lbl期間.Tag = "4"
        Me.lbl期間.Text = "期間："
        Me.lbl期間.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl顧客
        '
        Me.lbl顧客.BackColor = System.Drawing.Color.White
        Me.lbl顧客.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl顧客.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl顧客.ForeColor = System.Drawing.Color.Black
        Me.lbl顧客.Location = New System.Drawing.Point(112, 9)
        Me.lbl顧客.Name = "lbl顧客"
        Me.lbl顧客.Size = New System.Drawing.Size(128, 20)
        Me.lbl顧客.TabIndex = 100
        Me.lbl顧客.Tag = "1"
        Me.lbl顧客.Text = "1234567890123"
        Me.lbl顧客.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DgvCredit
        '
        Me.DgvCredit.AllowUserToAddRows = False
        Me.DgvCredit.AllowUserToDeleteRows = False
        Me.DgvCredit.AllowUserToResizeRows = False
        Me.DgvCredit.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvCredit.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DgvCredit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DgvCredit.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.S_DATE, Me.KUBN, Me.TENPO, Me.TENPO_NM, Me.TANTO, Me.TANTO_NM, Me.BUNGAKU, Me.KAISU, Me.GAKU, Me.CREDIT_FIRM, Me.LAST_MONTH, Me.Type})
        Me.DgvCredit.Location = New System.Drawing.Point(0, 44)
        Me.DgvCredit.MultiSelect = False
        Me.DgvCredit.Name = "DgvCredit"
        Me.DgvCredit.RowHeadersVisible = False
        Me.DgvCredit.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DgvCredit.RowTemplate.Height = 21
        Me.DgvCredit.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvCredit.Size = New System.Drawing.Size(1012, 572)
        Me.DgvCredit.TabIndex = 100
        '
        'CntFP863
        '
        Me.CntFP863.Location = New System.Drawing.Point(0, 616)
        Me.CntFP863.Name = "CntFP863"
        Me.CntFP863.Size = New System.Drawing.Size(1015, 100)
        Me.CntFP863.TabIndex = 101
        '
        'S_DATE
        '
        Me.S_DATE.DataPropertyName = "S_DATE"
        Me.S_DATE.HeaderText = "買上日付"
        Me.S_DATE.Name = "S_DATE"
        Me.S_DATE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.S_DATE.Width = 80
        '
        'KUBN
        '
        Me.KUBN.DataPropertyName = "KUBN"
        Me.KUBN.HeaderText = "区分"
        Me.KUBN.Name = "KUBN"
        Me.KUBN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.KUBN.Width = 60
        '
        'TENPO
        '
        Me.TENPO.DataPropertyName = "TENPO"
        Me.TENPO.HeaderText = "店舗CD"
        Me.TENPO.Name = "TENPO"
        Me.TENPO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TENPO.Visible = False
        '
        'TENPO_NM
        '
        Me.TENPO_NM.DataPropertyName = "TENPO_NM"
        Me.TENPO_NM.HeaderText = "店舗"
        Me.TENPO_NM.Name = "TENPO_NM"
        Me.TENPO_NM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TENPO_NM.Width = 150
        '
        'TANTO
        '
        Me.TANTO.DataPropertyName = "TANTO"
        Me.TANTO.HeaderText = "担当CD"
        Me.TANTO.Name = "TANTO"
        Me.TANTO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TANTO.Visible = False
        '
        'TANTO_NM
        '
        Me.TANTO_NM.DataPropertyName = "TANTO_NM"
        Me.TANTO_NM.HeaderText = "担当/商品名"
        Me.TANTO_NM.Name = "TANTO_NM"
        Me.TANTO_NM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TANTO_NM.Width = 150
        '
        'BUNGAKU
        '
        Me.BUNGAKU.DataPropertyName = "BUNGAKU"
        Me.BUNGAKU.HeaderText = "分割金額/定価"
        Me.BUNGAKU.Name = "BUNGAKU"
        Me.BUNGAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.BUNGAKU.Width = 105
        '
        'KAISU
        '
        Me.KAISU.DataPropertyName = "KAISU"
        Me.KAISU.HeaderText = "回数/値引"
        Me.KAISU.Name = "KAISU"
        Me.KAISU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.KAISU.Width = 105
        '
        'GAKU
        '
        Me.GAKU.DataPropertyName = "GAKU"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "#,##0"
        Me.GAKU.DefaultCellStyle = DataGridViewCellStyle1
        Me.GAKU.HeaderText = "金額"
        Me.GAKU.Name = "GAKU"
        Me.GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GAKU.Width = 110
        '
        'CREDIT_FIRM
        '
        Me.CREDIT_FIRM.DataPropertyName = "CREDIT_FIRM"
        Me.CREDIT_FIRM.HeaderText = "クレジット会社"
        Me.CREDIT_FIRM.Name = "CREDIT_FIRM"
        Me.CREDIT_FIRM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CREDIT_FIRM.Width = 150
        '
        'LAST_MONTH
        '
        Me.LAST_MONTH.DataPropertyName = "LAST_MONTH"
        Me.LAST_MONTH.HeaderText = "最終支払月"
        Me.LAST_MONTH.Name = "LAST_MONTH"
        Me.LAST_MONTH.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.LAST_MONTH.Width = 80
        '
        'Type
        '
        Me.Type.DataPropertyName = "TYPE"
        Me.Type.HeaderText = "Type"
        Me.Type.Name = "Type"
        Me.Type.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Type.Visible = False
        '
        'FrmH1005FT_クレジット
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1012, 713)
        Me.ControlBox = False
        Me.Controls.Add(Me.CntFP863)
        Me.Controls.Add(Me.DgvCredit)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "FrmH1005FT_クレジット"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmH1005FT_クレジット"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DgvCredit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl顧客番号 As System.Windows.Forms.Label
    Friend WithEvents lbl顧客名Value As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl顧客 As System.Windows.Forms.Label
    Friend WithEvents DgvCredit As System.Windows.Forms.DataGridView
    Friend WithEvents CntFP863 As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents lbl期間から As System.Windows.Forms.Label
    Friend WithEvents cbo期間To As System.Windows.Forms.ComboBox
    Friend WithEvents cbo期間From As System.Windows.Forms.ComboBox
    Friend WithEvents txt期間To As NnsTextBox.NnsTextBox
    Friend WithEvents txt期間From As NnsTextBox.NnsTextBox
    Friend WithEvents lbl期間 As System.Windows.Forms.Label
    Friend WithEvents S_DATE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KUBN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TENPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TENPO_NM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TANTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TANTO_NM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BUNGAKU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KAISU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GAKU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CREDIT_FIRM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LAST_MONTH As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Type As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
