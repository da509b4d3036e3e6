''' <summary>
''' Declares the events raised when an assessment is newly created, edited or closed.
''' </summary>
Public Interface IBeurteilung

    Event BeurteilungNeuAngelegt(sender As Object, e As BeurteilungBearbeitetEventArgs)
    Event BeurteilungBearbeitet(sender As Object, e As BeurteilungBearbeitetEventArgs)
    Event BeurteilungGeschlossen(sender As Object, e As BeurteilungBearbeitetEventArgs)

End Interface
