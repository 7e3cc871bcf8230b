'****************************************************************
' 代替品：NnsTextBox.NnsTextBox（入力チェック付きテキストボックス）
' フォーカスを失う時、画面側の LostFocus より先に値を調べ、空でない値が「/」を除いて
' NnsMinValue～NnsMaxValue の数値でなければ NnsErrValue を立てる。他の設定値は保持のみ。
'****************************************************************
Namespace NnsTextBox
    Public Class NnsTextBox
        Inherits TextBox

        Public Enum CHAR_MODE
            [Default]
        End Enum

        Public Enum USE_MODE
            F9
        End Enum

        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsFormat As String
        Public Property NnsMaxByte As Integer
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMode As USE_MODE
        Public Property NnsMsg As String
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            Dim strValue As String = Replace(Text, "/", "")
            Dim decValue As Decimal
            NnsErrValue = strValue <> "" AndAlso Not (Decimal.TryParse(strValue, decValue) AndAlso decValue >= NnsMinValue AndAlso decValue <= NnsMaxValue)
            MyBase.OnLostFocus(e)
        End Sub
    End Class
End Namespace
