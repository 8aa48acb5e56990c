Imports System

Namespace Files.Sharing
	#Region " TaskCompletedEventArgs "

	''' <summary>
	''' Event arguments for a completed transfer task.
	''' </summary>
	''' <remarks>
	''' </remarks>
	Public Class TaskCompletedEventArgs
		Inherits EventArgs

		' Constructor and destructor.

		''' <summary>
		''' Create a new object supplying all the needed parameters.
		''' </summary>
		Public Sub New(ByVal gguidnew As Guid)
			' AbsoluteURL starts empty and ErrorException starts as Nothing. RelativeURL and
			' LocalFile stay Nothing until they are assigned.
			gGUID = gguidnew
			sAbsoluteURL = String.Empty
			exError = Nothing
		End Sub

		' Properties interface

		''' <summary> Public access to the GUID of this task. </summary>
		Public ReadOnly Property GUID() As Guid
			Get
				' Fixed at construction and identifies the task the event refers to.
				Return gGUID
			End Get
		End Property

		''' <summary> Public access to sAbsoluteURL string. </summary>
		Public Property AbsoluteURL() As String
			Get
				Return sAbsoluteURL
			End Get
			Set(ByVal newValue As String)
				sAbsoluteURL = newValue
			End Set
		End Property

		''' <summary> Public access to sRelativeURL string. </summary>
		Public Property RelativeURL() As String
			Get
				Return sRelativeURL
			End Get
			Set(ByVal newValue As String)
				sRelativeURL = newValue
			End Set
		End Property

		''' <summary> Public access to sLocalFile string. </summary>
		Public Property LocalFile() As String
			Get
				Return sLocalFile
			End Get
			Set(ByVal newValue As String)
				sLocalFile = newValue
			End Set
		End Property

		''' <summary> Public access to the exception attached to this error. </summary>
		Public Property ErrorException() As Exception
			Get
				' Nothing means no error is attached to this completion.
				Return exError
			End Get
			Set(ByVal newValue As Exception)
				exError = newValue
			End Set
		End Property

		''' <summary> True when the task ended without an attached error. </summary>
		Public ReadOnly Property Succeeded() As Boolean
			Get
				Return exError Is Nothing
			End Get
		End Property

		''' <summary> The message of the attached error, or an empty string. </summary>
		Public ReadOnly Property Message() As String
			Get
				Return If(exError Is Nothing, String.Empty, exError.Message)
			End Get
		End Property

		' Data members

		Private gGUID As Guid
		Private sAbsoluteURL As String
		Private sRelativeURL As String
		Private sLocalFile As String
		Private exError As Exception

	End Class

	#End Region
End Namespace
