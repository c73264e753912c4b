''' <summary>処理中の進捗表示画面</summary>
Public Class WaitDialog
    Public WriteOnly Property MainMsg As String
        Set(value As String)
            lblMainMsg.Text = value
            ' Refresh repaints the label at once, so the text shows even while the UI thread is
            ' busy with the long task and is not processing paint messages.
            lblMainMsg.Refresh()
        End Set
    End Property

    Public WriteOnly Property SubMsg As String
        Set(value As String)
            lblSubMsg.Text = value
            lblSubMsg.Refresh()
        End Set
    End Property

    Public WriteOnly Property ProgressMsg As String
        Set(value As String)
            lblProgressMsg.Text = value
            lblProgressMsg.Refresh()
        End Set
    End Property

    Public WriteOnly Property ProgressMax As Integer
        Set(value As Integer)
            pgbProgress.Maximum = value
        End Set
    End Property

    Public WriteOnly Property ProgressMin As Integer
        Set(value As Integer)
            pgbProgress.Minimum = value
        End Set
    End Property

    Public WriteOnly Property ProgressStep As Integer
        Set(value As Integer)
            pgbProgress.Step = value
        End Set
    End Property

    Public WriteOnly Property ProgressValue As Integer
        Set(value As Integer)
            ' ProgressBar throws ArgumentOutOfRangeException for a value outside Minimum..Maximum,
            ' so set ProgressMin and ProgressMax first.
            pgbProgress.Value = value
        End Set
    End Property

    Public Sub PerformStep()
        ' Adds ProgressStep to the value and stops at Maximum instead of throwing; with Min 0, Max
        ' 10 and Step 3, the value goes 3, 6, 9, 10.
        pgbProgress.PerformStep()
    End Sub
End Class
