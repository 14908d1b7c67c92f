' Stand-in for the licence/activation component (OBTERELActCom64) the add-in imports, written
' from the add-in's side only (not a copy of the real product). It never finds an activation:
' IsActivated answers False for every product, and nothing can change that.
Namespace OBTERELActCom64

    Public Class ActivationCheck
        Public Function IsActivated(ByVal sProduct As String) As Boolean
            Return False
        End Function
    End Class

End Namespace
