Option Explicit On
Option Infer Off
Option Strict On

Namespace Reports
    ''' <summary>
    ''' Parametri di configurazioni per l'editor dei loghi
    ''' </summary>
    ''' <remarks>
    ''' Questa classe è uguale all'equivalente classe della versione VB6
    ''' </remarks>
    Public Class clReportPictureConfig

#Region "Private Fields"

        ''' <summary>
        ''' Valore di <see cref="Description">Description</see>
        ''' </summary>
        Private sDescription As String

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Descrizione del logo
        ''' </summary>
        Public Overridable Property Description() As String
            Get
                Return sDescription
            End Get
            Set(ByVal value As String)
                ' Accepts Nothing as given. Only the constructor guarantees an empty string, so
                ' readers should not assume Description is never Nothing.
                sDescription = value
            End Set
        End Property

#End Region

#Region "Public Constructors"

        ''' <summary>
        ''' Inizializza una nuova istanza della classe <see cref="clReportPictureConfig">clReportPictureConfig</see>
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Starts empty rather than Nothing, so Description can be read and compared before
            ' anything assigns it.
            sDescription = String.Empty
        End Sub

#End Region

    End Class
End Namespace
