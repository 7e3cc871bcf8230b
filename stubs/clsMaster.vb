'****************************************************************
' 代替品：マスター参照クラス
'   clsSNAME.mclsSNAME（名称マスター SNAME）、clsSYOHN.mclsSYOHN（商品マスター SYOHN）、
'   clsKMF.mclsKMF（顧客マスター KMF）、clsTENPO / clsTANTO / clsBUMON / clsMAKER（各マスター表）
' いずれも接続（OracleConnection 代替品）の表を読む。
'****************************************************************
Imports Oracle.DataAccess.Client

Namespace clsSNAME
    Public Class mclsSNAME
        Public mcnnMate As OracleConnection
        Public mintKaisya As Integer
        Public mintMain As Integer
        Public mlngSub As Long
        Public mstrSname_Name As String = ""

        '会社・メイン・サブで名称を検索
        Public Function fncSname_Check() As Boolean
            Dim dr As DataRow = mcnnMate.fncFind("SNAME", "KAISYA", mintKaisya, "MAIN", mintMain, "SUB", mlngSub)
            If dr Is Nothing Then Return False
            mstrSname_Name = dr("NM").ToString
            Return True
        End Function

        '会社（mintKaisya）のメインコード１つ分をサブコード（CD）と名称（NM）の表で返す
        Public Function fncSname_Table(ByVal intMain As Integer) As DataTable
            Dim dtb As New DataTable
            dtb.Columns.Add("CD", GetType(Integer))
            dtb.Columns.Add("NM", GetType(String))
            For Each dr As DataRow In mcnnMate.Tables("SNAME").Rows
                If CInt(dr("KAISYA")) = mintKaisya AndAlso CInt(dr("MAIN")) = intMain Then
                    dtb.Rows.Add(dr("SUB"), dr("NM"))
                End If
            Next
            Return dtb
        End Function
    End Class
End Namespace

Namespace clsSYOHN
    Public Class mclsSYOHN
        Public mcnnMate As OracleConnection
        Public mintKaisya As Integer
        Public mintTenpo As Integer
        Public mlngCd As Long
        Public mstrSyohn_Name As String = ""

        '会社・店舗・JANで商品名を検索（店舗0は全店共通）
        Public Function fncSyohn_Check() As Boolean
            Dim dr As DataRow = mcnnMate.fncFind("SYOHN", "KAISYA", mintKaisya, "TENPO", mintTenpo, "CD", mlngCd)
            If dr Is Nothing Then Return False
            mstrSyohn_Name = dr("NM").ToString
            Return True
        End Function
    End Class
End Namespace

Namespace clsKMF
    Public Class mclsKMF
        Public mcnnMate As OracleConnection
        Public mintKaisya As Integer
        Public mlngCd As Long
        Public mstrKmf_Name As String = ""

        '会社・顧客番号で顧客名を検索
        Public Function fncKmf_Check() As Boolean
            Dim dr As DataRow = mcnnMate.fncFind("KMF", "KAISYA", mintKaisya, "CD", mlngCd)
            If dr Is Nothing Then Return False
            mstrKmf_Name = dr("NM").ToString
            Return True
        End Function
    End Class
End Namespace

Namespace clsTENPO
    Public Class mclsTENPO
        Public mcnnMate As OracleConnection
        Public Function fncTenpo_Table() As DataTable
            Return mcnnMate.Tables("TENPO").Copy
        End Function
    End Class
End Namespace

Namespace clsTANTO
    Public Class mclsTANTO
        Public mcnnMate As OracleConnection
        Public Function fncTanto_Table() As DataTable
            Return mcnnMate.Tables("TANTO").Copy
        End Function
    End Class
End Namespace

Namespace clsBUMON
    Public Class mclsBUMON
        Public mcnnMate As OracleConnection
        Public Function fncBumon_Table() As DataTable
            Return mcnnMate.Tables("BUMON").Copy
        End Function
    End Class
End Namespace

Namespace clsMAKER
    Public Class mclsMAKER
        Public mcnnMate As OracleConnection
        Public Function fncMaker_Table() As DataTable
            Return mcnnMate.Tables("MAKER").Copy
        End Function
    End Class
End Namespace
