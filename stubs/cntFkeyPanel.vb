'****************************************************************
' 代替品：cntFkeyPanel.cntFkeyPanel（画面下部のファンクションキーパネル）
' 名前のあるキー F1～F12 をボタンで示し（使えないキーは無効表示）、メッセージ行を持つ。
' 使えるキーだけがキー入力・クリックで cntFkey_Down を起こす。
'****************************************************************
Namespace cntFkeyPanel
    Public Class cntFkeyPanel
        Inherits UserControl

        Public mcntFPintF_FUNC(24) As Boolean        '0:パネル有効 n:キーn有効
        Public mcntFPstrL_NAME(24) As String         'キー名（F1…）
        Public mcntFPstrB_NAME(24) As String         '機能名
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""

        Public Event cntFkey_Down(ByVal e As Integer)

        Private ReadOnly mbtnKey(12) As Button
        Private ReadOnly mlblMsg As New Label With {.Dock = DockStyle.Top, .Height = 24, .ForeColor = Color.Red, .TextAlign = ContentAlignment.MiddleLeft}

        Public Sub New()
            For i As Integer = 1 To 12
                mbtnKey(i) = New Button With {.Tag = i, .Visible = False, .TabStop = False,
                                              .Location = New Point(8 + (i - 1) * 80 + ((i - 1) \ 4) * 16, 30), .Size = New Size(76, 50)}
                AddHandler mbtnKey(i).Click, Sub(sender As Object, e As EventArgs) cntFkey_Down_Chk(CInt(DirectCast(sender, Button).Tag))
                Controls.Add(mbtnKey(i))
            Next
            Controls.Add(mlblMsg)
        End Sub

        Public Sub mcntFP_Init()
            Array.Clear(mcntFPintF_FUNC, 0, 25)
            Array.Clear(mcntFPstrL_NAME, 0, 25)
            Array.Clear(mcntFPstrB_NAME, 0, 25)
            mcntFPstrMsg = ""
        End Sub

        '1:キー表示 5:メッセージ表示
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1
                    For i As Integer = 1 To 12
                        With mbtnKey(i)
                            .Visible = mcntFPstrL_NAME(i) <> ""
                            .Text = mcntFPstrL_NAME(i) & vbCrLf & mcntFPstrB_NAME(i)
                            .BackColor = mcntFPcolBColor(i)
                            .Enabled = mcntFPintF_FUNC(0) AndAlso mcntFPintF_FUNC(i)
                            .ForeColor = If(.Enabled, mcntFPcolFColor(i), SystemColors.GrayText)
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
            End Select
        End Sub

        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey >= 1 AndAlso intKey <= 24 AndAlso mcntFPintF_FUNC(0) AndAlso mcntFPintF_FUNC(intKey) Then
                RaiseEvent cntFkey_Down(intKey)
            End If
        End Sub
    End Class
End Namespace
