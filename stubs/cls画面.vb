'****************************************************************
' 代替品：cls画面.mcls画面（画面解像度の設定から印刷画面の大きさ・位置・表示倍率を決める）
'****************************************************************
Namespace cls画面
    Public Class mcls画面
        Public Pint画面解像度 As Integer        '画面の横幅（ピクセル）
        Public PintStartPosition As Integer     '0:中央 1:左上
        Public PintFrmWidth As Integer
        Public PintFrmHeight As Integer
        Public PintVewWidth As Integer
        Public PintVewHeight As Integer
        Public PdecZoom As Decimal

        Public Sub sub画面Check()
            Select Case Pint画面解像度
                Case Is <= 1024
                    PintStartPosition = 1 : PintFrmWidth = 1024 : PintFrmHeight = 738 : PdecZoom = 0.75D
                Case Is <= 1280
                    PintStartPosition = 0 : PintFrmWidth = 1200 : PintFrmHeight = 900 : PdecZoom = 1D
                Case Else
                    PintStartPosition = 0 : PintFrmWidth = 1600 : PintFrmHeight = 1040 : PdecZoom = 1.25D
            End Select
            PintVewWidth = PintFrmWidth - 16
            PintVewHeight = PintFrmHeight - 40
        End Sub
    End Class
End Namespace
