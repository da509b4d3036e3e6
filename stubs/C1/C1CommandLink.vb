' Stand-in for ComponentOne C1CommandLink (not the real library): the program only creates it, so it does nothing.
Imports System.ComponentModel

Namespace C1.Win.C1Command

    Public Class C1CommandLink
        Inherits Component
    End Class

End Namespace
