''' <summary>
''' Keeps one BLL.Perfil value shared project-wide; it stays Nothing until assigned.
''' </summary>
Module Modulo
    Private _perfil As BLL.Perfil

    Public Property perfil() As BLL.Perfil
        Get
            Return _perfil
        End Get
        Set(ByVal value As BLL.Perfil)
            _perfil = value
        End Set
    End Property
End Module
