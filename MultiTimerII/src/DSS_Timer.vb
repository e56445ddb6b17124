Partial Class DSS_Timer
End Class
