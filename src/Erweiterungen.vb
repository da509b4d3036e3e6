Imports System.Runtime.CompilerServices

''' <summary>
''' Erweiterungsmethoden für Typen, die das Programm nicht selbst definiert.
''' </summary>
Public Module Erweiterungen

    ''' <summary>
    ''' Trace() ohne Text: protokolliert alleinig den Namen des Aufrufers.
    ''' </summary>
    <Extension()>
    Public Sub Trace(logger As NLog.Logger, <CallerMemberName> Optional aufrufer As String = "")
        logger.Trace(aufrufer)
    End Sub

    ''' <summary>
    ''' True, wenn der Wert nicht True ist; Nothing zählt wie bei ReturnValue.ToBoolean als False.
    ''' </summary>
    <Extension()>
    Public Function IsFalse(wert As Boolean?) As Boolean
        Return Not wert.GetValueOrDefault()
    End Function

End Module
