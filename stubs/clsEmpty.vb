'****************************************************************
' 代替品：起動時にモジュールが作るだけで、どの処理からも使われない共通クラスと画面（中身なし）
'   clsSYSTM.mclsSYSTM、cls共通.mFrmPassWord / mCls日付管理 / mClsＪＡＮ管理、
'   Frm集計合計.mFrm集計合計、Frm買掛売掛明細.mFrm買掛売掛明細
'****************************************************************
Namespace clsSYSTM
    Public Class mclsSYSTM
    End Class
End Namespace

Namespace cls共通
    Public Class mFrmPassWord
        Inherits Form
    End Class

    Public Class mCls日付管理
    End Class

    Public Class mClsＪＡＮ管理
    End Class
End Namespace

Namespace Frm集計合計
    Public Class mFrm集計合計
        Inherits Form
    End Class
End Namespace

Namespace Frm買掛売掛明細
    Public Class mFrm買掛売掛明細
        Inherits Form
    End Class
End Namespace
