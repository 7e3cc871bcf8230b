'****************************************************************
' 代替品：FrmMCalendar.mFrmMCalendar（年月日を選ぶカレンダー画面、モーダル）
' 日付を選ぶと mblnOutFlag / mdtmOutDate を設定して閉じ、Escape は何も設定せず閉じる。
'****************************************************************
Namespace FrmMCalendar
    Public Class mFrmMCalendar
        Inherits Form

        Public WithEvents mclMCalender1 As New MonthCalendar With {.MaxSelectionCount = 1, .Font = New Font("MS UI Gothic", 8.0!)}
        Public mblnOutFlag As Boolean
        Public mdtmOutDate As Date

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            StartPosition = FormStartPosition.Manual
            KeyPreview = True
            Controls.Add(mclMCalender1)
            ClientSize = mclMCalender1.Size
        End Sub

        '呼び出し側が設定した日付（SelectionEnd）の月を表示する
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            mclMCalender1.SetDate(mclMCalender1.SelectionEnd)
            MyBase.OnLoad(e)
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
