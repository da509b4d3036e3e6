''' <summary>
''' Declares the class only; no members are defined in this code.
''' </summary>
Public Class ZusatzkatalogauswahlFormular
End Class
