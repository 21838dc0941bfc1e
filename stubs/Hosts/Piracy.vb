' Stand-in for the PiracyDotNET licence component. There is no licence here: every check refuses.

Namespace PiracyDotNET

    Public Class Piracy

        ''' <summary>
        ''' The licence check. It always refuses: returns False and leaves the demo and registered
        ''' flags False. The interactive form (showForm True, Product Registration) refuses too.
        ''' </summary>
        Public Function CheckRego(ByVal appPath As String, ByVal appTitle As String, ByRef isDemo As Boolean, ByRef versionCode As String, ByRef isRegistered As Boolean, ByVal showForm As Boolean) As Boolean
            isDemo = False
            isRegistered = False
            Console.Error.WriteLine("Licence check refused: no licence component is available.")
            Return False
        End Function

    End Class

End Namespace
