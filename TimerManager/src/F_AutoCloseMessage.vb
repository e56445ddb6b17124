' Closes the form by itself: Load starts tmSleep at 2000 ms, and its first Tick stops the timer
' and closes the form.
Option Strict On
Option   Explicit    On

Public Class F_AutoCloseMessage

    Private Sub F_AutoCloseMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tmSleep.Interval = 2000
        tmSleep.Start()
    End Sub

    Private Sub tmSleep_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmSleep.Tick
        tmSleep.Stop()
        Me.Close()
    End Sub

End Class
