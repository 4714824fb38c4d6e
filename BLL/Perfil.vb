''' <summary>
''' Carries six string values (a name, a main specialty description, nivel and three ids) as
''' read/write properties over private fields, with no validation or derived state.
''' </summary>
Public Class Perfil

    Private _nome As String
    Private _descrEspecPrincipal As String
    Private _nivel As String
    Private _idEmpresaSist As String
    Private _idUsrSist As String
    Private _idPessoa As String

    ''' <summary>
    ''' Leaves every field Nothing until a property is set.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Fills all six fields in parameter order. Because every parameter is a String, swapped
    ''' arguments compile without warning and land in the wrong field.
    ''' </summary>
    Public Sub New(ByVal nome As String, ByVal descrEspecPrincipal As String, ByVal nivel As String, ByVal idEmpresaSist As String, ByVal idUsrSist As String, ByVal idPessoa As String)
        _nome = nome
        _descrEspecPrincipal = descrEspecPrincipal
        _nivel = nivel
        _idEmpresaSist = idEmpresaSist
        _idUsrSist = idUsrSist
        _idPessoa = idPessoa
    End Sub

    ''' <summary>
    ''' Sets only nivel; the other five fields stay Nothing.
    ''' </summary>
    Public Sub New(ByVal nivel As String)
        _nivel = nivel
    End Sub

    Public Property nome() As String
        Set(ByVal value As String)
            _nome = value
        End Set
        Get
            Return _nome
        End Get
    End Property

    Public Property descrEspecPrincipal() As String
        Set(ByVal value As String)
            _descrEspecPrincipal = value
        End Set
        Get
            Return _descrEspecPrincipal
        End Get
    End Property

    ''' <summary>
    ''' nivel is stored as given, and nothing here checks or interprets its value.
    ''' </summary>
    Public Property nivel() As String
        Set(ByVal value As String)
            _nivel = value
        End Set
        Get
            Return _nivel
        End Get
    End Property

    Public Property idEmpresaSist() As String
        Set(ByVal value As String)
            _idEmpresaSist = value
        End Set
        Get
            Return _idEmpresaSist
        End Get
    End Property

    Public Property idUsrSist() As String
        Set(ByVal value As String)
            _idUsrSist = value
        End Set
        Get
            Return _idUsrSist
        End Get
    End Property

    Public Property idPessoa() As String
        Set(ByVal value As String)
            _idPessoa = value
        End Set
        Get
            Return _idPessoa
        End Get
    End Property
End Class
