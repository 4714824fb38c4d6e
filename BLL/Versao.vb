''' <summary>
''' Exposes one fixed version string as a constant and through a shared function.
''' </summary>
Public Class Versao
    Public Const VERSAO As String = "1.0.0"

    Public Shared Function getVersion() As String
        Return VERSAO
    End Function

End Class
