''' <summary>
''' Argomenti della generazione dell'Evento di richiesta
''' della scelta utente del comportamento da seguire durante
''' l'applicazione di una regola.
''' </summary>
Public Class RequestUserFeedBackEventArgs
    Inherits EventArgs

#Region "Fields"

    ''' <summary>
    ''' Both dictionaries are kept by reference; the properties have no setter, but their entries
    ''' stay editable by handlers.
    ''' </summary>
    Private dicExternalData As Dictionary(Of String, Object)
    Private dicDatabaseData As Dictionary(Of String, Object)
    Private iUserFeedBack As enUserFeedback
    Private boSkipFeedBack As Boolean

#End Region

#Region "Properties"

    Public ReadOnly Property ExternalData() As Dictionary(Of String, Object)
        Get
            Return dicExternalData
        End Get
    End Property

    Public ReadOnly Property DatabaseData() As Dictionary(Of String, Object)
        Get
            Return dicDatabaseData
        End Get
    End Property

    ''' <summary>
    ''' Handlers set this to tell the raiser which enUserFeedback choice to apply; it starts as
    ''' whatever the constructor received.
    ''' </summary>
    Public Property UserFeedBack() As enUserFeedback
        Get
            Return iUserFeedBack
        End Get
        Set(ByVal value As enUserFeedback)
            iUserFeedBack = value
        End Set
    End Property

    ''' <summary>
    ''' Read and written like UserFeedBack; the two-argument constructor starts it False.
    ''' </summary>
    Public Property SkipFeedBack() As Boolean
        Get
            Return boSkipFeedBack
        End Get
        Set(ByVal value As Boolean)
            boSkipFeedBack = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Costruttore dell'oggetto
    ''' </summary>
    Public Sub New(ByVal dicExt As Dictionary(Of String, Object), _
                   ByVal dicDB As Dictionary(Of String, Object))

        ' Defaults the choice to enUserFeedback.Skip with SkipFeedBack False, so a handler that
        ' does nothing leaves Skip in place.
        Me.New(dicExt, dicDB, enUserFeedback.Skip, False)
    End Sub

    ''' <summary>
    ''' Costruttore dell'oggetto
    ''' </summary>
    Public Sub New(ByVal dicExt As Dictionary(Of String, Object), _
                   ByVal dicDB As Dictionary(Of String, Object), _
                   ByVal iUser As enUserFeedback, _
                   ByVal boSkip As Boolean)
        MyBase.New()

        ' Null dictionaries are accepted and stored unchanged, since no check is made here.
        dicExternalData = dicExt
        dicDatabaseData = dicDB
        iUserFeedBack = iUser
        boSkipFeedBack = boSkip
    End Sub

#End Region

End Class
