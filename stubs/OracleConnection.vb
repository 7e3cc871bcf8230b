'****************************************************************
' 代替品：Oracle.DataAccess.Client.OracleConnection（Oracle データベースへの接続）
' ここには Oracle が無いため、ConnectionString の Data Source が指す DataSet XML ファイル
' （スキーマ付き、列は型付き）を Open で読み込み、他の代替品はその表を読む。
'****************************************************************
Namespace Oracle.DataAccess.Client
    ''' <summary>
    ''' Unlike ODP.NET, Open opens no database session and only fills Tables, which the real class
    ''' lacks.
    ''' </summary>
    Public Class OracleConnection
        Public ConnectionString As String = ""

        'データベースの表
        Public Tables As DataTableCollection = New DataSet().Tables

        Public Sub Open()
            Dim csb As New System.Data.Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim ds As New DataSet
            ds.ReadXml(CStr(csb("Data Source")), XmlReadMode.ReadSchema)
            Tables = ds.Tables
        End Sub

        '列名と値の組（列名, 値, 列名, 値 …）がすべて一致する最初の行、無ければ Nothing
        Public Function fncFind(ByVal strTable As String, ByVal ParamArray objKeys() As Object) As DataRow
            For Each dr As DataRow In Tables(strTable).Rows
                Dim blnHit As Boolean = True
                For i As Integer = 0 To objKeys.Length - 1 Step 2
                    blnHit = blnHit AndAlso CDec(dr(CStr(objKeys(i)))) = CDec(objKeys(i + 1))
                Next
                If blnHit Then Return dr
            Next
            Return Nothing
        End Function
    End Class
End Namespace
