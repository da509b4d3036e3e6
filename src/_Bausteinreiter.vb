Partial Class _Bausteinreiter
    Inherits Basiselement
End Class
