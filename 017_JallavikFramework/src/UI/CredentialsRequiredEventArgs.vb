' Holds the data for a cancellable credentials request: a user name, a flag saying whether that
' name may be edited, a password and prompt text, plus the inherited Cancel flag. The constructors
' chain, so each one applies the parameterless defaults before its own values.
Namespace Jallavik.Framework.UI
  ''' <summary>
  ''' Class definition for password required event arguments, it has the 
  ''' properties Username, UsernameReadOnly and Password, the 
  ''' constructor allows passing values for these properties.
  ''' </summary>
  Public Class CredentialsRequiredEventArgs
    Inherits System.ComponentModel.CancelEventArgs
    Private sUserName As String
    Public Property UserName() As String
      Get
        Return sUserName
      End Get
      Set(ByVal value As String)
        sUserName = value
      End Set
    End Property

    Private boUserNameReadOnly As Boolean
    Public Property UserNameReadOnly() As Boolean
      Get
        Return boUserNameReadOnly
      End Get
      Set(ByVal value As Boolean)
        boUserNameReadOnly = value
      End Set
    End Property

    Private sPassword As String
    Public Property Password() As String
      Get
        Return sPassword
      End Get
      Set(ByVal value As String)
        sPassword = value
      End Set
    End Property

    Private sPrompt As String
    Public Property Prompt() As String
      Get
        Return sPrompt
      End Get
      Set(ByVal value As String)
        sPrompt = value
      End Set
    End Property

    Public Sub New()
      ' Passing False means Cancel starts unset, so a handler must set it to cancel.
      MyBase.New(False)
      ' The strings start as String.Empty rather than Nothing, so readers need no null check
      ' unless a caller assigns Nothing.
      UserName = String.Empty
      UserNameReadOnly = False
      Password = String.Empty
      Prompt = String.Empty
    End Sub

    Public Sub New(sUserNameNew As String)
      ' The defaults run first, and only UserName is then overwritten.
      Me.New()
      UserName = sUserNameNew
    End Sub

    Public Sub New(sUserNameNew As String, boUserNameReadOnlyNew As Boolean)
      ' For example, New("user1", True) ends with UserName "user1", UserNameReadOnly True, and
      ' Password and Prompt empty.
      Me.New(sUserNameNew)
      UserNameReadOnly = boUserNameReadOnlyNew
    End Sub

  End Class
End Namespace
