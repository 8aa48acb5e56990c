Option Explicit On
Option Infer Off
Option Strict On

Namespace Reports
    ''' <summary>
    ''' Risultato che contiene i dati selezionati nell'editor dei loghi
    ''' </summary>
    Public Class clReportPictureResult

#Region "Private Fields"

        ''' <summary>
        ''' Valore di <see cref="SmallLayout">SmallLayout</see>
        ''' </summary>
        Private bySmallLayout As Byte()

        ''' <summary>
        ''' Valore di <see cref="LargeLayout">LargeLayout</see>
        ''' </summary>
        Private byLargeLayout As Byte()

        ''' <summary>
        ''' Valore di <see cref="Description">Description</see>
        ''' </summary>
        Private sDescription As String

        ''' <summary>
        ''' Valore di <see cref="Details">Details</see>
        ''' </summary>
        Private sDetails As String

        ''' <summary>
        ''' Valore di <see cref="CRC32">CRC32</see>
        ''' </summary>
        Private sCRC32 As String

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Logo in layout piccolo
        ''' </summary>
        Public Overridable Property SmallLayout() As Byte()
            Get
                Return bySmallLayout
            End Get
            Protected Friend Set(ByVal value As Byte())
                ' The setter is Protected Friend, so code outside this assembly that is not a
                ' subclass can only read the layouts and texts.
                bySmallLayout = value
            End Set
        End Property

        ''' <summary>
        ''' Logo in layout grande
        ''' </summary>
        Public Overridable Property LargeLayout() As Byte()
            Get
                Return byLargeLayout
            End Get
            Protected Friend Set(ByVal value As Byte())
                byLargeLayout = value
            End Set
        End Property

        ''' <summary>
        ''' Descrezione del logo da memorizzare in archivio PictureManager
        ''' </summary>
        Public Overridable Property Description() As String
            Get
                Return sDescription
            End Get
            Protected Friend Set(ByVal value As String)
                sDescription = value
            End Set
        End Property

        ''' <summary>
        ''' Descrezione tecnica del logo da memorizzare in archivio PictureManager
        ''' </summary>
        Public Overridable Property Details() As String
            Get
                Return sDetails
            End Get
            Protected Friend Set(ByVal value As String)
                sDetails = value
            End Set
        End Property

        ''' <summary>
        ''' CRC32 del logo da memorizzare in archivio PictureManager
        ''' </summary>
        Public Overridable Property CRC32() As String
            Get
                Return sCRC32
            End Get
            Protected Friend Set(ByVal value As String)
                sCRC32 = value
            End Set
        End Property

#End Region

#Region "Friend Constructors"

        ''' <summary>
        ''' Inizializza una nuova istanza della classe <see cref="clReportPictureResult">clReportPictureResult</see>
        ''' </summary>
        ''' <remarks>
        ''' Il costruttore di default è dichiarato Friend non accessibile all'utilizzatore (NON USARE ASSOLUTAMENTE ALTRIMENTI)
        ''' perchè dovrebbe valorizzare dati solo via codice durante la chiamata dell'evento
        ''' </remarks>
        Friend Sub New()
            MyBase.New()
            ' Both layouts stay Nothing until the form constructor copies them in. A result built
            ' with the parameterless constructor therefore carries no image, and readers should
            ' check for Nothing before using the bytes.
            bySmallLayout = Nothing
            byLargeLayout = Nothing
            sDescription = String.Empty
            sDetails = String.Empty
            sCRC32 = String.Empty
        End Sub

        ''' <summary>
        ''' Inizializza una nuova istanza della classe <see cref="clReportPictureResult">clReportPictureResult</see>
        ''' </summary>
        ''' <param name="frmParent">Form di input cui leggere i valorial momento della creazione 
        ''' del risultato</param>
        ''' <remarks>
        ''' Il costruttore di default è dichiarato Friend non accessibile all'utilizzatore (NON USARE ASSOLUTAMENTE ALTRIMENTI)
        ''' perchè dovrebbe valorizzare dati solo via codice durante la chiamata dell'evento
        ''' </remarks>
        Friend Sub New(ByVal frmParent As frmEditorPictures)
            ' Runs the parameterless constructor first, then replaces every field with the form's
            ' current values, including any Nothing the form returns. frmParent must not be
            ' Nothing, or the first read throws NullReferenceException.
            MyClass.New()
            ' Values are read once here. Assigning new values to the form's properties afterwards
            ' does not change this result.
            bySmallLayout = frmParent.SmallLayout
            byLargeLayout = frmParent.LargeLayout
            sDescription = frmParent.Description
            sDetails = frmParent.Details
            sCRC32 = frmParent.CRC32
        End Sub

#End Region

    End Class
End Namespace
