' Cancelable event arguments for an authorization request. They carry the required authorization,
' fixed at construction, plus a settable authorizing user and a feedback value that handlers can
' fill in. Cancel comes from CancelEventArgs.
Namespace Jallavik.Framework.Users
  Public Class RequestUserAuthorizationEventArgs
    Inherits System.ComponentModel.CancelEventArgs

    Public Property UserFeedBack() As enAutorizzazioneElevata
      Get
        Return byUserFeedBack
      End Get
      Set(ByVal value As enAutorizzazioneElevata)
        byUserFeedBack = value
      End Set
    End Property

    Public Property UserAuthorizing() As clUtente
      Get
        Return cUserAuthorizing
      End Get
      Set(ByVal value As clUtente)
        cUserAuthorizing = value
      End Set
    End Property

    Public ReadOnly Property RequiredAuthorization() As clAutorizzazioneUtente
      Get
        Return cRequiredAuthorization
      End Get
    End Property

    Public Sub New(ByVal cAut As clAutorizzazioneUtente)
      Me.New(cAut, Nothing)
    End Sub

    ''' <summary>
    ''' Feedback always starts as NonApplicato, so a handler that sets nothing leaves that value;
    ''' the one-argument constructor passes Nothing as the user.
    ''' </summary>
    Public Sub New(ByVal cAut As clAutorizzazioneUtente, ByVal cUser As clUtente)
      cRequiredAuthorization = cAut
      cUserAuthorizing = cUser
      byUserFeedBack = enAutorizzazioneElevata.NonApplicato
    End Sub

    Private byUserFeedBack As enAutorizzazioneElevata
    Private cUserAuthorizing As clUtente
    Private cRequiredAuthorization As clAutorizzazioneUtente

  End Class
End Namespace
