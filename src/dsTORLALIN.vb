Partial Class dsTORLALIN
End Class
