'****************************************************************
' 代替品：clsCommDB.mclsCommDB（共通DB処理クラス）
' メッセージ表（MSG）の取得、ログ出力、文書管理連番、ファイル書出しダイアログ、初期設定の保持。
'****************************************************************
Namespace clsCommDB
    Public Class mclsCommDB
        Public mcnnMate As Oracle.DataAccess.Client.OracleConnection
        Public mstrMsg_1 As String = ""
        Public mdtmSysdate As Date
        Public mintPrintSEQ_999 As Integer
        'ログ出力ファイル（起動時に設定）。文書管理連番は同じ場所の .seq ファイルに残す
        Public mstrLOG_File As String = ""
        Public Xml初期設定 As New clsXml初期設定

        'ファイル書出しダイアログ
        Public mstrCSV_Write_Title As String = ""
        Public mstrCSV_Write_Path As String = ""
        Public mstrCSV_Write_Name As String = ""
        Public mstrCSV_Write_Filter As String = ""
        Public mstrCSV_Write_Filter_Chk As String = ""
        Public mstrCSV_Write_File_Name As String = ""
        Public mintCSV_Write_Status As Integer      '0:選択 2:中止

        Public Class clsXml初期設定
            Public Xml画面解像度 As Integer
        End Class

        'メッセージ番号 intFrom～intTo の最初のメッセージを mstrMsg_1 に
        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            For Each dr As DataRow In mcnnMate.Tables("MSG").Rows
                If CInt(dr("NO")) >= intFrom AndAlso CInt(dr("NO")) <= intTo Then
                    mstrMsg_1 = dr("MSG").ToString
                    Return True
                End If
            Next
            Return False
        End Function

        Public Sub pfcGetSysdate()
            mdtmSysdate = Now
        End Sub

        '次の文書管理連番（実行をまたいで続く）
        Public Sub pfcGetRrinrSEQ_999()
            Dim strFile As String = IO.Path.ChangeExtension(mstrLOG_File, ".seq")
            mintPrintSEQ_999 = If(IO.File.Exists(strFile), CInt(IO.File.ReadAllText(strFile)), 0) + 1
            IO.File.WriteAllText(strFile, CStr(mintPrintSEQ_999))
        End Sub

        Public Sub psbログ出力(ByVal strMsg As String)
            IO.File.AppendAllText(mstrLOG_File, Format(Now, "yyyy/MM/dd HH:mm:ss") & "," & strMsg & vbCrLf)
        End Sub

        Public Sub pfcCSV_Write_Main()
            Using dlg As New SaveFileDialog With {.Title = mstrCSV_Write_Title, .InitialDirectory = mstrCSV_Write_Path,
                                                  .FileName = mstrCSV_Write_Name, .Filter = mstrCSV_Write_Filter, .DefaultExt = mstrCSV_Write_Filter_Chk}
                If dlg.ShowDialog() = DialogResult.OK Then
                    mstrCSV_Write_File_Name = dlg.FileName
                    mintCSV_Write_Status = 0
                Else
                    mstrCSV_Write_File_Name = ""
                    mintCSV_Write_Status = 2
                End If
            End Using
        End Sub
    End Class
End Namespace
