Namespace Jallavik.Framework.Core

  ''' <summary>
  ''' Class ExceptionThrownEventArgs.
  ''' Event arguments carrying the exception that has been thrown.
  ''' </summary>
  ''' <remarks></remarks>
  Public Class ExceptionThrownEventArgs
    Inherits System.EventArgs

    '
    ' Variables
    '
    Private exException As System.Exception

    '
    ' Properties
    '

    ''' <summary>
    ''' Get / Set the thrown exception
    ''' </summary>
    ''' <value>Thrown exception</value>
    ''' <returns>Thrown exception</returns>
    ''' <remarks></remarks>
    Public Overridable Property Exception As System.Exception
      Get
        Return exException
      End Get
      Protected Set(value As System.Exception)
        exException = value
      End Set
    End Property

    '
    ' Constructors
    '

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="newException">The thrown exception</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef newException As System.Exception)
      MyBase.New()

      ' The reference is copied at construction, so later reassigning the caller's variable does
      ' not change this value. Nothing is accepted without a check.
      exException = newException

    End Sub

  End Class

End Namespace
