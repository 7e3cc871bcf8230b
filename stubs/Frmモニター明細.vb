'****************************************************************
' 代替品：Frmモニター明細.mFrmモニター明細（売上データの検索画面）
' 基本項目の条件（1:日付 3:店舗 12:顧客 28:決済区分）で接続の売上表を検索し、
' ShowDialog の読込時に結果を gdtbOutTableM（明細）/ gdtbOutTableT（合計）に入れて自ら閉じる。
'****************************************************************
Namespace Frmモニター明細
    Public Class mFrmモニター明細
        Inherits Form

        Public Structure 基本項目
            Public blnWhereFlag As Boolean
            Public lngFrom As Long
            Public lngTo As Long
        End Structure

        Public Structure 取得項目
            Public blnGetFlag As Boolean
        End Structure

        Public gcnnMate As Oracle.DataAccess.Client.OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB
        Public gPara基本(30) As 基本項目
        Public gPara取得M(60) As 取得項目
        Public gPara取得T(60) As 取得項目
        Public gintTABLE As Integer                 '34:売上
        Public gblnGeT明細 As Boolean
        Public gblnGet合計 As Boolean
        Public gblnFrmDisp As Boolean
        Public gblnSort As Boolean
        Public gdtbOutTableM As New DataTable
        Public gdtbOutTableT As New DataTable

        '基本項目の番号と検索する列
        Private ReadOnly mdic検索列 As New Dictionary(Of Integer, String) From {{1, "S_DATE"}, {3, "TENPO"}, {12, "KOKYAKU"}, {28, "KESAI"}}

        Public Sub subPara_new()
            gPara基本 = New 基本項目(30) {}
            gPara取得M = New 取得項目(60) {}
            gPara取得T = New 取得項目(60) {}
            gintTABLE = 0
            gblnGeT明細 = False
            gblnGet合計 = False
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            gdtbOutTableM = fnc検索(gblnGeT明細, "TSVJ_M")
            gdtbOutTableT = fnc検索(gblnGet合計, "TSVJ_T")
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Function fnc検索(ByVal blnGet As Boolean, ByVal strTable As String) As DataTable
            If Not blnGet OrElse gintTABLE <> 34 Then Return New DataTable
            Dim dtbIn As DataTable = gcnnMate.Tables(strTable)
            Dim dtbOut As DataTable = dtbIn.Clone
            For Each dr As DataRow In dtbIn.Rows
                Dim blnHit As Boolean = True
                For Each kv As KeyValuePair(Of Integer, String) In mdic検索列
                    If gPara基本(kv.Key).blnWhereFlag AndAlso dtbIn.Columns.Contains(kv.Value) Then
                        blnHit = blnHit AndAlso CLng(dr(kv.Value)) >= gPara基本(kv.Key).lngFrom AndAlso CLng(dr(kv.Value)) <= gPara基本(kv.Key).lngTo
                    End If
                Next
                If blnHit Then dtbOut.ImportRow(dr)
            Next
            Return dtbOut
        End Function
    End Class
End Namespace
