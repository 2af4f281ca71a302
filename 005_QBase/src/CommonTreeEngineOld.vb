''' <summary>
''' Empty class whose only member is a public parameterless constructor that does no work.
''' </summary>
Public Class CommonTreeEngineOld

    Public Sub New()
    End Sub

End Class
