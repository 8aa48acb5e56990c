Imports System.Data.Entity

Namespace Jallavik.Framework.Data.Entities.Events

    ''' <summary>
    ''' Event data for copying an entity. Only CopyIndex can be set publicly. The other values are
    ''' fixed by the constructor and can be changed only by derived classes.
    ''' </summary>
    Public Class SupportEditCopyEntityEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Rappresenta la nuova entità radice che contiene l'entità in via di duplicazione (per i casi di entità annidate)
        ''' </summary>
        Private objNewParent As Object

        ''' <summary>
        ''' Rappresenta il nuovo parente da impostare nella nuova entità in via di duplicazione
        ''' </summary>
        Public Property NewParent() As Object
            Get
                Return objNewParent
            End Get
            Protected Set(value As Object)
                objNewParent = value
            End Set
        End Property

        ''' <summary>
        ''' Rappresenta il contesto in cui è destinata a salvarsi la nuova entità.
        ''' </summary>
        ''' <remarks>Questo parametro può differire dal contesto puntato dall'oggetto oggeto da duplicare (che lo è in un contesto differente) in quanto, ad esempio, una finestra di Services può essere puntata in una zona, ma avere configurato un ruolo che punti ad un'altra zona. Quando quindi, dalla azione si va a prendere la preference da duplicare e si duplica, il contesto da salvare si ricaverà da questa proprietà e non per forza dalla proprietà della preference da duplicare.</remarks> 
        Public Property DestinationContext() As DbContext
            Get
                Return cDestinationContext
            End Get
            Protected Set(value As DbContext)
                cDestinationContext = value
            End Set
        End Property
        Private cDestinationContext As DbContext

        ''' <summary>
        ''' Rappresenta il numero progressivo di copia a cui appartiene lo specifico oggetto che sta per essere copiato. La proprietà viene impostata dalla service di Services y lo scopo è poter passare alle <paramref>LinkedActions</paramref>, l'informazione riguardante il tutto.
        ''' <remarks>Le azioni collegate potrebbero utilizzare tale informazione per scegliere se duplicarsi o ignorare lì evento di copia.</remarks>
        ''' </summary>
        Public Property CopyIndex() As Integer
            Get
                ' CopyIndex is the only value a handler can change. Handlers that run later see
                ' the new value.
                Return iCopyIndex
            End Get
            Set(value As Integer)
                iCopyIndex = value
            End Set
        End Property
        Private iCopyIndex As Integer

        ''' <summary>
        ''' Rappresenta il dataset che raccoglie i dati dell'oggetto sorgente che si sta duplicando. Il valore di questa property viene impostato "a priori", prima che l'evento venga lanciato e prima che le azioni collegate possano interagire.
        ''' </summary>
        ''' <remarks>Il dataset è costruito come da proprietà <see cref="LinkedActions" /> del servicer. Praticamente se <see cref="LinkedActions" /> contiene ad esempio "Roles", il dataset che verrà ricevuto qui con <paramref name="dsSelection" /> conterrà le contribution dell'oggetto passato tramite <paramref name="objModel" /> nella tabella dataset "Roles".</remarks>
        Public Overridable Property SourceSelection() As DataSet
            Get
                Return dsSourceSelection
            End Get
            Protected Set(value As DataSet)
                dsSourceSelection = value
            End Set
        End Property
        Private dsSourceSelection As DataSet

        Public Sub New(cDestinationContextNEW As DbContext)
            ' The shorter constructors set CopyIndex to 1 and leave NewParent and SourceSelection
            ' as Nothing, so handlers must cope with Nothing in both.
            Me.New(cDestinationContextNEW, Nothing, 1, Nothing)
        End Sub

        Public Sub New(cDestinationContextNEW As DbContext, objNewParentNEW As Object)
            Me.New(cDestinationContextNEW, objNewParentNEW, 1, Nothing)
        End Sub

        Public Sub New(cDestinationContextNEW As DbContext, objNewParentNEW As Object, dsSourceSelectionNEW As DataSet)
            Me.New(cDestinationContextNEW, objNewParentNEW, 1, dsSourceSelectionNEW)
        End Sub

        ''' <summary>
        ''' No argument is checked. A Nothing destination context is stored as it is and only fails
        ''' when a handler uses it.
        ''' </summary>
        Public Sub New(cDestinationContextNEW As DbContext, objNewParentNEW As Object, iCopyIndexNEW As Integer, dsSourceSelectionNEW As DataSet)
            Me.cDestinationContext = cDestinationContextNEW
            Me.objNewParent = objNewParentNEW
            Me.iCopyIndex = iCopyIndexNEW
            Me.dsSourceSelection = dsSourceSelectionNEW
        End Sub
    End Class


End Namespace
