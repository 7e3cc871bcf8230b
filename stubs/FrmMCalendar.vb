'****************************************************************
' 代替品：FrmMCalendar.mFrmMCalendar（年月日を選ぶカレンダー画面、モーダル）
' 日付を選ぶと mblnOutFlag / mdtmOutDate を設定して閉じ、Escape は何も設定せず閉じる。
'****************************************************************
Namespace FrmMCalendar
    Public Class mFrmMCalendar
        Inherits Form

        Public WithEvents mclMCalender1 As New MonthCalendar With {.MaxSelectionCount = 1}
        Public mblnOutFlag As Boolean
        Public mdtmOutDate As Date

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            StartPosition = FormStartPosition.Manual
            KeyPreview = True
            Controls.Add(mclMCalender1)
            ClientSize = mclMCalender1.Size
        End Sub

        Private Sub mclMCalender1_DateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles mclMCalender1.DateSelected
            mblnOutFlag = True
            mdtmOutDate = e.Start
            Close()
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Escape Then Close()
            MyBase.OnKeyDown(e)
        End Sub
    End Class
End Namespace
