Imports System.ComponentModel
Imports System.Windows.Forms
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Models
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Forms.UI.Bars


Namespace UI.Trees
''' <summary>Consente di navigare nella struttura del processo di marcatura.</summary>
''' <remarks>Controlla l'insieme delle diverse tipologie di documenti utilizzate
'''          per il corretto funzionamento del processo di marcatura.
''' </remarks>
Partial Public Class ucProcessoMarcatura
    Implements ISupportContextMenuClick


#Region " Protected Routed Event "
    ''' <summary>Evento generato all'esecuzione di un comando dell'interfaccia.</summary>
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
        AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' Handlers live in the control's Events list under this key. The same key text must be
            ' used in AddHandler, RemoveHandler, RaiseEvent and the presence checks, otherwise
            ' subscribers are silently missed.
            Dim hndEvent As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If hndEvent Is Nothing Then
                Me.Events.AddHandler("ExecuteUICommand", value)
            Else
                ' Combine keeps earlier subscribers; they are invoked in subscription order.
                Me.Events("ExecuteUICommand") = CType([Delegate].Combine(hndEvent, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim hndEvent As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If hndEvent Is Nothing Then
                ' With no stored delegate there is nothing to remove, so the list is left
                ' unchanged.
                Me.Events.RemoveHandler("ExecuteUICommand", value)
            Else
                ' Removing the last subscriber stores Nothing, which every presence check treats
                ' as no subscribers.
                Me.Events("ExecuteUICommand") = CType([Delegate].Remove(hndEvent, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
            ' The delegate is read once into a local, so a handler that unsubscribes during the
            ' call does not change the current invocation.
            Dim hndEvent As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If hndEvent IsNot Nothing Then
                ' All subscribers get the same args object, so a later handler sees a Cancel set
                ' by an earlier one.
                hndEvent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>Esegue un comando dell'interfaccia a partire dal nome e dal valore.</summary>
    ''' <param name="sender">Oggetto che genera il comando.</param>
    ''' <param name="sName">Nome del comando.</param>
    ''' <param name="objValue">Valore associato al comando.</param>
    ''' <returns>Vero se il comando non è stato annullato, falso altrimenti.</returns>
    Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
        ' Dichiarazioni.
        Dim boResult As Boolean = False
        ' With no subscribers the result is False, the same as a cancelled command, so callers
        ' cannot tell "nobody listens" from "cancelled".
        If Me.Events("ExecuteUICommand") IsNot Nothing Then
            Dim eventArgs As New ExecuteUICommandCancelEventArgs(sName, objValue)
            ' Delegates to the overload below, which raises the event and reads Cancel.
            boResult = OnExecuteUICommand(sender, eventArgs)
        End If
        Return boResult
    End Function
    ''' <summary>Esegue un comando dell'interfaccia.</summary>
    ''' <param name="sender">Oggetto che genera il comando.</param>
    ''' <param name="e">Argomenti del comando.</param>
    ''' <returns>Vero se il comando non è stato annullato, falso altrimenti.</returns>
    Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        ' Dichiarazioni.
        Dim boResult As Boolean = False
        ' A Nothing args object returns False without raising. And evaluates both checks, which is
        ' harmless here since neither has side effects.
        If Not (Me.Events("ExecuteUICommand") Is Nothing) And Not (e Is Nothing) Then
            RaiseEvent ExecuteUICommand(sender, e)
            ' Read after all subscribers ran, so the last handler to set Cancel decides the
            ' result.
            boResult = Not e.Cancel
        End If
        Return boResult
    End Function
#End Region
#Region " Private Routed Event "
    ''' <summary>Evento generato dopo una variazione della collezione di nodi.</summary>
    ''' <param name="sender">Oggetto che genera l'evento.</param>
    ''' <param name="e">i parametri dell'evento.</param>
    Public Custom Event NodesChanged As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs)
        AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            ' Same keyed storage as ExecuteUICommand; the key must match the one checked in
            ' model_NodesChanged.
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesChanged"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If hndEvent Is Nothing Then
                Me.Events.AddHandler("NodesChanged", value)
            Else
                Me.Events("NodesChanged") = CType([Delegate].Combine(hndEvent, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesChanged"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If hndEvent Is Nothing Then
                Me.Events.RemoveHandler("NodesChanged", value)
            Else
                Me.Events("NodesChanged") = CType([Delegate].Remove(hndEvent, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesChanged"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If hndEvent IsNot Nothing Then
                hndEvent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>Evento generato dopo un cambiamento strutturale della collezione.</summary>
    ''' <param name="sender">Oggetto che genera l'evento.</param>
    ''' <param name="e">i parametri dell'evento.</param>
    Public Custom Event StructureChanged As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs)
        AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            ' Key must match the one checked in model_StructureChanged.
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs) = CType(Me.Events("StructureChanged"), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            If hndEvent Is Nothing Then
                Me.Events.AddHandler("StructureChanged", value)
            Else
                Me.Events("StructureChanged") = CType([Delegate].Combine(hndEvent, value), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs) = CType(Me.Events("StructureChanged"), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            If hndEvent Is Nothing Then
                Me.Events.RemoveHandler("StructureChanged", value)
            Else
                Me.Events("StructureChanged") = CType([Delegate].Remove(hndEvent, value), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreePathEventArgs)
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs) = CType(Me.Events("StructureChanged"), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            If hndEvent IsNot Nothing Then
                hndEvent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>Evento generato dopo che un nodo è stato inserito nella collezione.</summary>
    ''' <param name="sender">Oggetto che genera l'evento.</param>
    ''' <param name="e">i parametri dell'evento.</param>
    Public Custom Event NodesInserted As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs)
        AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            ' Key must match the one checked in model_NodesInserted.
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesInserted"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If hndEvent Is Nothing Then
                Me.Events.AddHandler("NodesInserted", value)
            Else
                Me.Events("NodesInserted") = CType([Delegate].Combine(hndEvent, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesInserted"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If hndEvent Is Nothing Then
                Me.Events.RemoveHandler("NodesInserted", value)
            Else
                Me.Events("NodesInserted") = CType([Delegate].Remove(hndEvent, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesInserted"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If hndEvent IsNot Nothing Then
                hndEvent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>Evento generato dopo che un nodo è stato rimosso dalla collezione.</summary>
    ''' <param name="sender">Oggetto che genera l'evento.</param>
    ''' <param name="e">i parametri dell'evento.</param>
    Public Custom Event NodesRemoved As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs)
        AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            ' Key must match the one checked in model_NodesRemoved.
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesRemoved"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If hndEvent Is Nothing Then
                Me.Events.AddHandler("NodesRemoved", value)
            Else
                Me.Events("NodesRemoved") = CType([Delegate].Combine(hndEvent, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesRemoved"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If hndEvent Is Nothing Then
                Me.Events.RemoveHandler("NodesRemoved", value)
            Else
                Me.Events("NodesRemoved") = CType([Delegate].Remove(hndEvent, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
            Dim hndEvent As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesRemoved"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If hndEvent IsNot Nothing Then
                hndEvent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region
#Region " Private Property Exposure "
    ''' <summary>
    ''' Default 22-point font from the message-box family. Because a value is set here,
    ''' EmptyMessageFont falls back to Parent.Font only after it is explicitly set to Nothing.
    ''' </summary>
    Private fntEmptyMessageFont As Font = New Font(SystemFonts.MessageBoxFont.FontFamily, 22.0F, FontStyle.Regular)
    Private boNeedCustomDraw As Boolean = False
    Private sbrSelection As SolidBrush = Nothing
    Private Function getSelectionBrush() As SolidBrush
        Dim clrSelection As Color = BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.Selected)
        If Me.sbrSelection Is Nothing OrElse Me.sbrSelection.Color <> clrSelection Then
            If Me.sbrSelection IsNot Nothing Then Me.sbrSelection.Dispose()
            Me.sbrSelection = New SolidBrush(clrSelection)
        End If
        Return Me.sbrSelection
    End Function
    ''' <summary>Istanza protetta usata per memorizzare il riferimento alla collezione
    '''          di eventuali convertitori dei nodi.
    ''' </summary>
    ''' <remarks>Il convertitore è utilizzato per la creazione di nodi adatti per contentere
    '''          la rappresentazione dei dati delle tabelle. Il metodo usa la factory 
    '''          presente nell'istanza per la creazione dei nodi.
    ''' </remarks>
    Private cConverter As BaseNodeConverter = Nothing
    ''' <summary>Istanza protetta usata per memorizzare il riferimento alla collezione
    '''          di nodi alla base.
    ''' </summary>
    ''' <remarks>Il modello utilizzato è l'evoluzione del modello base
    '''          di Aga. Il riferimento all'evoluzione è incapsulato nella proprietà
    '''          Model, pertanto questo moulo non avrà bisogno di sapere il tipo del
    '''          modello dati specifico.</remarks>
    Private cModel As Aga.Controls.Tree.ITreeModel = Nothing
    ''' <summary>Sotto-proprietà protetta usata per memorizzare il tipo di accesso 
    '''          alla gestione dei dati.</summary>
    ''' <remarks>Controlla l'operatività della maschera in funzione della tipologia.
    '''          A seconda della modalità, alcuni o tutti i comandi disponibili saranno
    '''          resi attivi/inattivi.
    ''' </remarks>
    Private byAccessType As enTipoAccesso = enTipoAccesso.Nessuno

    ''' <summary>
    ''' Five pixels. Used both as the margin subtracted from the second column width and as the
    ''' multiplier of the rounded corner size, 5 * 5 = 25.
    ''' </summary>
    Private Const BORDER_WIDTH As Integer = &H5
#End Region
#Region " Private Event Exposure "
    ''' <summary>Evento generato dalla gerarchia per esporre i cambiamenti
    ''' delle informazioni presenti nella struttura dei dati.</summary>
    ''' <param name="sender">Oggetto che genera l'evento.</param>
    ''' <param name="e">i parametri dell'evento.</param>
    ''' <remarks>analizzare attentamente l'effetto del ri-lancio dell'evento.</remarks>
    Private Sub model_NodesChanged(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
        ' Re-raised with the model's sender, not this control, so subscribers receive the model as
        ' sender.
        If Me.Events("NodesChanged") IsNot Nothing Then
            RaiseEvent NodesChanged(sender, e)
        End If
    End Sub
    ''' <summary>Evento generato dalla gerarchia per esporre i cambiamenti
    ''' strutturali delle informazioni presenti nella struttura dei dati.</summary>
    ''' <param name="sender">Oggetto che genera l'evento.</param>
    ''' <param name="e">i parametri dell'evento.</param>
    ''' <remarks>analizzare attentamente l'effetto del ri-lancio dell'evento.</remarks>
    Private Sub model_StructureChanged(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreePathEventArgs)
        If Me.Events("StructureChanged") IsNot Nothing Then
            RaiseEvent StructureChanged(sender, e)
        End If
    End Sub
    ''' <summary>Evento generato dalla gerarchia per esporre un inserimento alle
    ''' informazioni presenti nella struttura dei dati.</summary>
    ''' <param name="sender">Oggetto che genera l'evento.</param>
    ''' <param name="e">i parametri dell'evento.</param>
    ''' <remarks>analizzare attentamente l'effetto del ri-lancio dell'evento.</remarks>
    Private Sub model_NodesInserted(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
        If Me.Events("NodesInserted") IsNot Nothing Then
            RaiseEvent NodesInserted(sender, e)
        End If
    End Sub
    ''' <summary>Evento generato dalla gerarchia per esporre una rimozione delle
    ''' informazioni presenti nella struttura dei dati.</summary>
    ''' <param name="sender">Oggetto che genera l'evento.</param>
    ''' <param name="e">i parametri dell'evento.</param>
    ''' <remarks>analizzare attentamente l'effetto del ri-lancio dell'evento.</remarks>
    Private Sub model_NodesRemoved(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
        If Me.Events("NodesRemoved") IsNot Nothing Then
            RaiseEvent NodesRemoved(sender, e)
        End If
    End Sub
#End Region
#Region " Public Property Exposure "
    ''' <summary>Espone un'istanza di convertitore dalle risorse della gerarchia.</summary>
    ''' <returns>Una istanza di convertitore interna alla gerarchia.</returns>
    ''' <remarks>Aggiornamento di proprietà visuale di lettura.</remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Converter() As BaseNodeConverter
        Get
            ' Created on first use and then shared by every load, so converter settings persist
            ' between calls.
            If cConverter Is Nothing Then cConverter = New BaseNodeConverter
            Return cConverter
        End Get
    End Property
    ''' <summary>Modello dati della struttura visualizzata.</summary>
    ''' <value>Nuovo modello da associare alla struttura.</value>
    ''' <returns>Modello dati correntemente associato alla struttura.</returns>
    ''' <remarks>
    ''' Alla sostituzione del modello vengono spostati i gestori degli eventi della collezione.
    ''' </remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Model() As Aga.Controls.Tree.ITreeModel
        Get
            Return cModel
        End Get
        Protected Set(ByVal sValue As Aga.Controls.Tree.ITreeModel)
            ' Reference comparison: assigning the model already in use does nothing, so handlers
            ' are never attached twice to the same model.
            If (cModel IsNot sValue) Then
                ' Old handlers are detached first, so a replaced model no longer forwards its
                ' events through this control.
                If cModel IsNot Nothing Then
                    RemoveHandler cModel.NodesChanged, AddressOf model_NodesChanged
                    RemoveHandler cModel.StructureChanged, AddressOf model_StructureChanged
                    RemoveHandler cModel.NodesInserted, AddressOf model_NodesInserted
                    RemoveHandler cModel.NodesRemoved, AddressOf model_NodesRemoved
                End If
                ' Nothing is accepted; it only detaches the old model and clears the view.
                If sValue IsNot Nothing Then
                    AddHandler sValue.NodesChanged, AddressOf model_NodesChanged
                    AddHandler sValue.StructureChanged, AddressOf model_StructureChanged
                    AddHandler sValue.NodesInserted, AddressOf model_NodesInserted
                    AddHandler sValue.NodesRemoved, AddressOf model_NodesRemoved
                End If
                ' The view is updated last, once the event wiring already matches the new model.
                cModel = sValue
                ' Modifico infine la vista.
                Me.tvStruttura.Model = cModel
            End If
        End Set
    End Property
    ''' <summary>Tipo di accesso alla gestione dei dati.</summary>
    ''' <value>Scelta fra le opzioni di accesso ammesso previste nell'applicazione.</value>
    ''' <returns>Modalità corrente di operazione della maschera.</returns>
    ''' <remarks>Controlla l'operatività della maschera in funzione della tipologia.
    '''          A seconda della modalità, alcuni o tutti i comandi disponibili saranno
    '''          resi attivi/inattivi. 
    ''' </remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AccessType() As enTipoAccesso
        Get
            Return Me.byAccessType
        End Get
        Set(ByVal byValue As enTipoAccesso)
            ' Memorizzo il valore.
            Me.byAccessType = byValue
            ' Until this property is first assigned, the control keeps its designer state rather
            ' than the Case Else state. Only Read and Write are handled explicitly.
            Select Case Me.byAccessType
                ' Read hides the toolbar and stops forwarding its commands, but the check column
                ' stays editable; so does All, the access a machine's window gives it when editable.
                Case enTipoAccesso.ReadOnlyAccess, enTipoAccesso.Admin
                    ' Disabilito qualsiasi tipo di azione: è un browse.
                    Me.barStruttura.Visible = False
                    ' Cessione della responsabilità di gestioni dei comandi.
                    RemoveHandler Me.barStruttura.ExecuteUICommand, AddressOf ucProcessoMarcatura_ExecuteUICommand
                    ' La colonna della spunta resta modificabile.
                    Me.colCheck.EditEnabled = True
                    ' The Window background marks the tree as usable in both Read and Write.
                    Me.tvStruttura.BackColor = System.Drawing.SystemColors.Window
                ' Write is the only mode that shows the toolbar and routes its commands through
                ' this control. Toolbar commands not marked Managed are re-raised as this
                ' control's ExecuteUICommand; managed ones stop there.
                Case enTipoAccesso.WriteOnlyAccess
                    ' Abilito qualsiasi tipo di azione: è una re-implementazione.
                    Me.barStruttura.Visible = True
                    Me.barStruttura.CommandVisible(enGenericTreeStructureEditCommandTypes.Tool) = True
                    Me.barStruttura.CommandVisible(enGenericTreeStructureEditCommandTypes.Edit) = True
                    ' The layout keys are only ever set here, so switching away from Write leaves
                    ' them assigned on the hidden toolbar.
                    Me.barStruttura.AddMenuLayout = "VRX.PRO.TREE.SCX"
                    Me.barStruttura.ToolMenuLayout = "VRX.PRO.TOOL.SCX"
                    ' Assunzione della responsabilità di gestioni dei comandi.
                    RemoveHandler Me.barStruttura.ExecuteUICommand, AddressOf ucProcessoMarcatura_ExecuteUICommand
                    AddHandler Me.barStruttura.ExecuteUICommand, AddressOf ucProcessoMarcatura_ExecuteUICommand
                    ' La colonna della spunta resta modificabile.
                    Me.colCheck.EditEnabled = True
                    ' Faccio capire che può essere modificato.
                    Me.tvStruttura.BackColor = System.Drawing.SystemColors.Window
                ' Every other value, including the initial NonSpecificato, hides the toolbar,
                ' locks the check column and shows a ButtonFace background.
                Case Else
                    ' Disabilito qualsiasi tipo di azione: è un'implementazione / reset.
                    Me.barStruttura.Visible = False
                    ' Cessione della responsabilità di gestioni dei comandi.
                    RemoveHandler Me.barStruttura.ExecuteUICommand, AddressOf ucProcessoMarcatura_ExecuteUICommand
                    ' La colonna della spunta deve essere protetta.
                    Me.colCheck.EditEnabled = False
                    ' Faccio capire che non può essere modificato.
                    Me.tvStruttura.BackColor = System.Drawing.SystemColors.ButtonFace
            End Select
        End Set
    End Property
    ''' <summary>Messaggio mostrato quando la struttura non è disponibile.</summary>
    ''' <value>Testo che si vuole memorizzare come testo di informazione della casella da cui dipende.</value>
    ''' <returns>Corrente messaggio memorizzato come default della casella di testo.</returns>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property EmptyMessage() As String
        Get
            Return Me.sEmptyMessage
        End Get
        Set(ByVal sValue As String)
            ' Prelevo in memoria l'informazione.
            Me.sEmptyMessage = sValue
            ' Ridisegno il contenuto della struttura.
            If (BaseApp.DesignMode = False) AndAlso (Me.NeedCustomDraw = True) Then
                ' Repaints happen only at runtime and only while custom drawing is active. Update
                ' paints now instead of waiting for the message queue.
                Me.Invalidate()
                Me.Update()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Empty by default, so custom drawing stays off until a message or a picture is set.
    ''' </summary>
    Private sEmptyMessage As String = String.Empty
    ''' <summary>Immagine mostrata quando la struttura non è disponibile.</summary>
    ''' <value>Oggetto immagine come default memorizzato come background nella casella di testo.</value>
    ''' <returns>Corrente immagine memorizzata come default della casella di testo.</returns>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property EmptyMessagePicture() As System.Drawing.Image
        Get
            Return Me.imaEmptyMessagePicture
        End Get
        Set(ByVal imaValue As Image)
            ' Prelevo in memoria l'informazione.
            Me.imaEmptyMessagePicture = imaValue
            ' Ridisegno il contenuto della struttura.
            If (BaseApp.DesignMode = False) AndAlso (Me.NeedCustomDraw = True) Then
                ' As with EmptyMessage, changing the picture while the tree is shown does not
                ' repaint.
                Me.Invalidate()
                Me.Update()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only a reference is kept; this control never disposes the image.
    ''' </summary>
    Private imaEmptyMessagePicture As Image = Nothing
    ''' <summary>Font da applicare quando non esiste alcuna struttura nodi.</summary>
    ''' <returns>Elemento font della struttura oppure quello del padre (di default).</returns>
    ''' <remarks>I parametri di default sono quelli della MessageBox.</remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property EmptyMessageFont() As Font
        Get
            ' The fallback needs a parent; with Parent still Nothing this read throws.
            If Me.fntEmptyMessageFont Is Nothing Then
                Return Me.Parent.Font
            Else
                Return Me.fntEmptyMessageFont
            End If
        End Get
        Set(ByVal fntValue As Font)
            Me.fntEmptyMessageFont = fntValue
        End Set
    End Property
#End Region
    ''' <summary>Carica le righe indicate nello schema di struttura.</summary>
    ''' <returns>Vero se il caricamento è andato a buon fine, falso altrimenti.</returns>
    ''' <remarks>L'evento di <c>CurrentChanged</c> è ricorsivo se non correttamente gestito, 
    '''          pertanto la disattivazione è eseguita in modo esplicito da storico.
    ''' </remarks>
    Public Function LoadTable() As Boolean
        ' Dichiarazioni.
        Return Me.LoadTable(Nothing, String.Empty)
    End Function
    ''' <summary>Carica le righe indicate nello schema di struttura.</summary>
    ''' <param name="tableSource">tabella (completa) da caricare nella struttura.</param>
    ''' <returns>Vero se il caricamento è andato a buon fine, falso altrimenti.</returns>
    ''' <remarks>L'evento di <c>CurrentChanged</c> è ricorsivo se non correttamente gestito, 
    '''          pertanto la disattivazione è eseguita in modo esplicito da storico.
    ''' </remarks>
    Public Function LoadTable(ByVal tableSource As DataTable) As Boolean
        Return Me.LoadTable(tableSource, String.Empty)
    End Function
    ''' <summary>Carica le righe indicate nello schema di struttura.</summary>
    ''' <param name="tableSource">tabella da caricare nella struttura.</param>
    ''' <param name="sFilter">Espressione filtro SQL dei campi interessati cui siottiene una visualizzazione.</param>
    ''' <returns>Vero se il caricamento è andato a buon fine, falso altrimenti.</returns>
    ''' <remarks>L'evento di <c>CurrentChanged</c> è ricorsivo se non correttamente gestito, 
    '''          pertanto la disattivazione è eseguita in modo esplicito da storico.
    ''' </remarks>
    Public Function LoadTable(ByVal tableSource As DataTable, ByVal sFilter As String) As Boolean
        ' Dichiarazioni.
        LoadTable = False
        ' Prelevo la lista delle righe della tabella piatta associata.
        Try
            ' A Nothing table loads nothing and returns False. An empty table still builds a root
            ' and returns True. Rows are selected with the optional filter, where an empty filter
            ' selects all, and sorted by ID then CI, so both columns must exist. Any exception,
            ' including a malformed filter, is logged and gives False.
            If tableSource Is Nothing = False Then
                ' Carico il contenuto della tabella piatta associata.
                Dim arrRows() As DataRow = tableSource.Select(sFilter, " ID ASC, CI ASC ")
                ' Creo il nodo radice e associo il modello al controllo di visualizzazione.
                Dim nodeRoot As NodeProcessoMarcatura = CType(Me.Converter.Factory.Create(tableSource.TableName, "TipoSchemaProcesso"), NodeProcessoMarcatura)
                ' The model is built here but assigned to Model only after the rows are converted.
                ' The forwarding handlers are attached in the Model setter, so node insertions
                ' made while filling are never re-raised as NodesInserted or StructureChanged by
                ' this control. Subscribers see only the swap of the whole model.
                Dim mdlView As New BaseProcessoMarcaturaTreeModel(nodeRoot)
                ' The level column is set on the shared converter before every conversion, because
                ' the same instance serves all loads.
                Me.Converter.ColumnLevel = "Livello"
                ' If conversion throws, Model still holds the previous model, but Finally turns on
                ' custom drawing and hides the tree because the result is False.
                Me.Converter.FromDataRowsToTree(nodeRoot, arrRows)
                ' inserisco il modello da usare per la gestione
                Model = mdlView
                ' Mostro infine tutta la struttura decredata.
                Me.tvStruttura.ExpandAll()
                ' Messaggio positivo.
                LoadTable = True
            End If
        Catch exError As Exception
            ' Segnalo l'errore.
            LoadTable = False
            ' Appendo l'informazione.
            BaseApp.Current.GlobalLogger.Append(exError)
        Finally
            ' Tutto a posto oppure si è presentato un errore: riabilito la visualizzazione.
            Me.NeedCustomDraw = (LoadTable = False)
        End Try
    End Function
    ''' <summary>Carica le righe indicate nello schema di default.</summary>
    ''' <returns>Tabella con le righe trovate, Nothing altrimenti.</returns>
    ''' <remarks>Estrae tutto lo schema di default dei processi di marcatura.</remarks>
    Public Function LoadTipoSchemaProcessoDefault() As DataTable
        ' An empty table name means TipoSchemaProcesso.
        Return Me.LoadTipoSchemaProcessoDefault(String.Empty, String.Empty)
    End Function
    ''' <summary>Carica le righe indicate nello schema di default.</summary>
    ''' <param name="sFilter">Espressione filtro SQL dei campi interessati cui siottiene una visualizzazione.</param>
    ''' <returns>Tabella con le righe trovate, Nothing altrimenti.</returns>
    ''' <remarks>Estrae solo lo schema dei processi con una condizione SQL di tipo di default.</remarks>
    Public Function LoadTipoSchemaProcessoDefault(sFilter As String) As DataTable
        Return Me.LoadTipoSchemaProcessoDefault(String.Empty, sFilter)
    End Function
    ''' <summary>Carica le righe indicate nello schema di default.</summary>
    ''' <param name="sTableName">Nome della tabella da cui estrarre le informazioni richieste.</param>
    ''' <param name="sFilter">Espressione filtro SQL dei campi interessati cui siottiene una visualizzazione.</param>
    ''' <returns>Tabella con le righe trovate, Nothing altrimenti.</returns>
    ''' <remarks>Estrae solo lo schema dei processi con una condizione SQL di tipo di default.</remarks>
    Public Function LoadTipoSchemaProcessoDefault(sTableName As String, sFilter As String) As DataTable
        ' Dichiarazioni
        Dim tbl As DataTable = Nothing
        ' Trattamento dell'errore.
        Try
            ' Controllo se è stato indicato il nome della tabella di default.
            If String.IsNullOrEmpty(sTableName) = True Then
                ' Indico il nome della tabella di default.
                sTableName = "TipoSchemaProcesso"
            End If
            ' Controllo che la tabella sia presente e cerco le righe delle informazioni richieste.
            If BaseApp.Current.LocaleDataSet.Tables.Contains(sTableName) = True Then
                ' Assegno la tabella corretta e cerco le relative righe.
                Dim tblTarget As DataTable = BaseApp.Current.LocaleDataSet.Tables(sTableName)
                ' Matching rows are copied in ID order into a clone of the table. The copies are
                ' new rows in the Added state, apart from the application dataset. The result is
                ' Nothing when the table is missing, no row matches, or an error is logged, so
                ' callers never receive an empty table.
                Dim arrRows As DataRow() = tblTarget.Select(sFilter, " ID ASC")
                ' Controllo che ci siano delle righe e le copio.
                If arrRows IsNot Nothing = True AndAlso arrRows.Length > 0 Then
                    ' Copio la struttura.
                    tbl = tblTarget.Clone
                    ' Copio i dati.
                    For Each rowSource As DataRow In arrRows
                        ' Aggiungo l'elemento.
                        tbl.Rows.Add(rowSource.ItemArray)
                    Next
                End If
            End If
        Catch ex As Exception
            ' Segnalo l'errore.
            tbl = Nothing
            ' Appendo l'informazione.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        ' Restitusco l'informazione.
        Return tbl
    End Function
#Region " Custom Drawing Area "
    ''' <summary>Flag di visualizzazione normale o personalizzato della struttura nodi.</summary>
    ''' <value>Comando di visualizzazione personalizzato.</value>
    ''' <returns>Vero se bisogna far visualizzare un'area di testo contenente delle informazioni (scritte e/o immagini) relative a problematiche nel corso del caricamento dei dati dalla struttura dei nodi.</returns>
    ''' <remarks>Il flag è attivo solo se esiste un messaggio o un'immagine da mostrare.</remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overridable Property NeedCustomDraw() As Boolean
        Get
            ' The stored flag counts only when there is something to draw. With neither message
            ' nor picture this returns False, even after a failed load.
            If (String.IsNullOrEmpty(EmptyMessage) = False) Or (EmptyMessagePicture IsNot Nothing) Then
                Return Me.boNeedCustomDraw
            Else
                Return False
            End If
        End Get
        Set(ByVal bValue As Boolean)
            ' Memorizzo il valore.
            If Me.boNeedCustomDraw <> bValue Then
                ' The setter compares with the stored field, not the getter, and toggles tree
                ' visibility whether or not a message or picture exists. After a failed load with
                ' nothing to show, the tree is hidden and nothing is painted in its place.
                Me.boNeedCustomDraw = bValue
                ' Se attivato il flag del testo alternativo -> visibilità del controllo della struttura disabilitata.
                Me.tvStruttura.Visible = (Me.boNeedCustomDraw = False)
                ' Ridisegno il contenuto della struttura.
                If (BaseApp.DesignMode = False) AndAlso (Me.boNeedCustomDraw = True) Then
                    ' Repaint is forced only when switching on; switching off relies on the tree
                    ' becoming visible again.
                    Me.Invalidate()
                    Me.Update()
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Text rectangle from the current paint. The picture is placed under it, so the text must be
    ''' laid out before the picture in the same pass.
    ''' </summary>
    Private rectEmptyMessageRectangle As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Picture rectangle, reset to Empty when there is no picture.
    ''' </summary>
    Private rectEmptyMessagePictureRectangle As Rectangle = Rectangle.Empty
    ''' <summary>La struttura a nodi deve essere ridisegnata. Intercetto la
    ''' restituzione del messaggio di aggiornamento della struttura del controllo
    ''' grafico.</summary>
    ''' <param name="m">Pacchetto messaggi ricevuto dal sistema operativo.</param>
    ''' <remarks>La soluzione più semplice è ridisegnare il controllo subito dopo che ha finito
    ''' tutta la sua routine di *paint*, senza ricominciare da capo a disegnare nuovamente la
    ''' struttura ad albero.</remarks>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Avvio il comportamento di default: da rimandare per primi, l'componente potrebbe aggiornare variabili.
        MyBase.WndProc(m)
        ' Controllo che attivazione o messaggio per radiografare gli eventi.
        If Me.NeedCustomDraw = True Then
            ' Se richiesto, intercetto l'evento e modifico l'output.
            Const WM_PAINT As Integer = &HF
            ' The base has already painted, so the message is drawn over it; only WM_PAINT
            ' triggers this.
            Select Case m.Msg
                Case WM_PAINT
                    ' The border is never requested from here; proCustomPaintBackgroundBorderEx
                    ' runs only if a derived class passes True.
                    Dim grPaint As Graphics = Graphics.FromHwnd(Me.Handle)
                    Try
                        Me.proCustomPaint(grPaint, False)
                    Finally
                        grPaint.Dispose()
                    End Try
            End Select
        End If
    End Sub
    ''' <summary>Calcola la dimensione effettiva del contenuto-area utile del controllo di visualizzazione
    ''' da usare per l'inserimento della struttura <c>TreeView</c>.</summary>
    ''' <param name="grOutput">Grafica da analizzare.</param>
    ''' <returns>Nuovo rettangolo di visualizzazione effettivo.</returns>
    ''' <remarks>Agisco con un offset fisso per lasciare un minimo di separazione tra il margine, per
    ''' meglio posizionare le operazioni del disegno e della visualizzazione finale.</remarks>
    Protected Overridable Function getVisibleRectangle(ByVal grOutput As Graphics) As Rectangle
        ' Dichiarazioni.
        Dim rectOutput As Rectangle = Rectangle.Empty
        ' Inset by 1 pixel on every side: a 400 x 300 clip gives (1, 1, 398, 298).
        Dim x As Integer = CInt(grOutput.VisibleClipBounds.X + 1)
        Dim y As Integer = CInt(grOutput.VisibleClipBounds.Y + 1)
        Dim cx As Integer = CInt(grOutput.VisibleClipBounds.Width - 2)
        Dim cy As Integer = CInt(grOutput.VisibleClipBounds.Height - 2)

        ' Controllo se ha la barra strumenti e devo togliere la larghezza dell'altezza.
        If Me.barStruttura.Visible = True Then
            ' A visible toolbar 25 pixels high moves the area to y = 26 and shrinks its height to
            ' 273.
            y += Me.barStruttura.Height
            cy -= Me.barStruttura.Height
        End If

        ' Controllo che ci sia effettivamente visibilità.
        If cx <= 0 Then cx = 1
        ' Width and height are clamped to 1, so later centring never works with zero or negative
        ' sizes.
        If cy <= 0 Then cy = 1

        rectOutput = New Rectangle(x, y, cx, cy)

        ' Risultato finale.
        Return rectOutput
    End Function
    ''' <summary>Disegna il controllo di visualizzazione di sfondo.</summary>
    ''' <param name="grOutput">Area su cui disegnare.</param>
    ''' <param name="boBorder">Vero se disegnare un bordo con inclusa una zona grafica contenente
    ''' le indicazioni per l'inserimento di nuove righe, falso altrimenti (solo sfondo).</param>
    Protected Overridable Sub proCustomPaint(ByRef grOutput As Graphics, ByVal boBorder As Boolean)
        ' Valuto le condizioni operative.
        If Me.NeedCustomDraw = True Then
            ' Ridisegno il controllo di visualizzazione di sfondo all'interno del suo rettangolo di visibilità minimale.
            Dim rectVisible As New Rectangle(CInt(grOutput.VisibleClipBounds.X), CInt(grOutput.VisibleClipBounds.Y), CInt(grOutput.VisibleClipBounds.Width), CInt(grOutput.VisibleClipBounds.Height))
            ' Cancello l'area grafica di sfondo.
            Using sbr As New SolidBrush(MyBase.Parent.BackColor)
                ' Erased with the parent's back colour. Parent must be set, and this method has no
                ' Try, so a failure here propagates out of WndProc.
                grOutput.FillRectangle(sbr, rectVisible)
            End Using
            ' Dichiarazioni.
            Dim rectVisibleArea As Rectangle = Me.getVisibleRectangle(grOutput)
            ' Imposto (nuovamente) la qualità del disegno.
            grOutput.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            ' Order is border, then text, then picture, because the picture position reads the
            ' text rectangle computed just before it.
            If boBorder Then
                ' Ridisegno il rettangolo con il messaggio ed eventualmente l'immagine contenuta.
                Me.proCustomPaintBackgroundBorderEx(grOutput, rectVisibleArea)
            End If
            ' Ridisegno il rettangolo con il messaggio ed eventualmente l'immagine contenuta.
            If Not String.IsNullOrEmpty(Me.EmptyMessage) Then
                ' Ridisegno la struttura di testo.
                proCustomPaintText(grOutput, rectVisibleArea)
            Else
                ' Azzero la dimensione per l'analisi successiva.
                rectEmptyMessageRectangle = Rectangle.Empty
            End If
            ' Ridisegno il rettangolo con il messaggio ed eventualmente l'immagine contenuta.
            If Me.EmptyMessagePicture IsNot Nothing Then
                ' Ridisegno la struttura dell'immagine.
                Me.proCustomPaintImage(grOutput, rectVisibleArea)
            Else
                ' Azzero la dimensione per l'analisi successiva.
                rectEmptyMessagePictureRectangle = Rectangle.Empty
            End If
        End If
    End Sub
    ''' <summary>Disegna il rettangolo contenitore del messaggio.</summary>
    ''' <param name="grOutput">Area su cui disegnare.</param>
    ''' <param name="rectVisibleRectangle">Area visibile totale in cui disegnare il messaggio.</param>
    Protected Overridable Sub proCustomPaintBackgroundBorderEx(ByRef grOutput As Graphics, ByRef rectVisibleRectangle As Rectangle)
        ' Valuto le condizioni operative.
        Try
            ' Calcolo il bordo relativo a ciascun rettangolo per il nuovo disegno.
            Dim nDotWidth As Integer = 5
            ' Dashes are 5 long with 5-pixel gaps, inset 5 from the edges. Corners are arcs of
            ' diameter 5 * BORDER_WIDTH = 25. Drawing errors are swallowed without logging.
            Dim nDotHeight As Integer = 5
            Dim nDotOffset As Integer = 5
            ' Example for (1, 1, 398, 298): x0 = 399, y0 = 299, x0i = 394, y0i = 294, x1 = y1 = 6,
            ' x0d = 374, y0d = 274.
            Dim x0 As Integer = rectVisibleRectangle.X + rectVisibleRectangle.Width
            Dim y0 As Integer = rectVisibleRectangle.Y + rectVisibleRectangle.Height
            Dim x0i As Integer = x0 - nDotOffset
            Dim y0i As Integer = y0 - nDotOffset
            Dim x1 As Integer = rectVisibleRectangle.X + nDotOffset
            Dim y1 As Integer = rectVisibleRectangle.Y + nDotOffset
            Dim x1d As Integer = nDotOffset * BORDER_WIDTH
            Dim x0d As Integer = x0 - x1d
            Dim y0d As Integer = y0 - x1d
            ' Creo la linea.
            Using pns As New Pen(SystemColors.ButtonShadow, 5)
                pns.DashStyle = Drawing2D.DashStyle.Dash
                pns.DashPattern = New Single() {nDotWidth, nDotHeight}
                ' Disegno le linee di ri-chiusura del disegno.
                grOutput.DrawLine(pns, x1 + x1d, rectVisibleRectangle.Y, x0i - x1d, rectVisibleRectangle.Y)
                ' The straight sides leave room for the corner arcs. For example, the top side
                ' runs from x 31 to 369 at y 1, while the arcs cover 1 to 26 and 374 to 399.
                grOutput.DrawLine(pns, x0, y1 + x1d, x0, y0i - x1d)
                grOutput.DrawLine(pns, x1 + x1d, y0, x0i - x1d, y0)
                grOutput.DrawLine(pns, rectVisibleRectangle.X, y1 + x1d, rectVisibleRectangle.X, y0i - x1d)
            End Using
            ' Creo le quattro fette di arco per chiudere il cerchio.
            Using pen As New Pen(SystemColors.ButtonShadow, 5)
                ' Angles run clockwise from the positive x axis: 180 to 270 top left, 270 to 360
                ' top right, 0 to 90 bottom right, and 90 to 180 bottom left.
                grOutput.DrawArc(pen, rectVisibleRectangle.X, rectVisibleRectangle.Y, x1d, x1d, 180, 90)
                grOutput.DrawArc(pen, x0d, rectVisibleRectangle.Y, x1d, x1d, 270, 90)
                grOutput.DrawArc(pen, x0d, y0d, x1d, x1d, 0, 90)
                grOutput.DrawArc(pen, rectVisibleRectangle.X, y0d, x1d, x1d, 90, 90)
            End Using
        Catch exError As Exception
        End Try
    End Sub
    ''' <summary>Disegna il messaggio informativo.</summary>
    ''' <param name="grOutput">Area su cui disegnare.</param>
    ''' <param name="rectVisibleRectangle">Area visibile totale in cui disegnare il messaggio.</param>
    Protected Overridable Sub proCustomPaintText(ByRef grOutput As Graphics, ByRef rectVisibleRectangle As Rectangle)
        ' Valuto le condizioni operative.
        Try
            ' Dichiarazioni.
            Dim grpMessagePath As Drawing2D.GraphicsPath = Nothing
            Dim sngMsgSize As SizeF = SizeF.Empty
            ' Gray is the box background when no theme manager exists.
            Dim clrBackgroundColor As Color = Color.Gray
            ' Predispongo le procedure.
            Using strMessageFormat As New StringFormat()
                ' Impostazioni iniziali: centrato su tutto il rettangolo.
                strMessageFormat.Alignment = StringAlignment.Center
                strMessageFormat.LineAlignment = StringAlignment.Center
                ' The text is drawn in the parent's ForeColor through this pen's brush, so a
                ' parent is required.
                Using penBorder As New Pen(MyBase.Parent.ForeColor)
                    ' Gestione colori da temi.
                    If BaseApp.Current.ThemeMan IsNot Nothing Then
                        ' Disegno con il tema attivo.
                        grOutput.TextRenderingHint = BaseApp.Current.ThemeMan.PreferredTextRenderingHint(ApplicationUIElement.Selected)
                        ' With a theme, the box uses the Secondary application colour and the
                        ' Primary text rendering hint.
                        clrBackgroundColor = BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.BackGround)
                    Else
                        ' Disegno senza tema.
                        grOutput.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
                    End If
                    ' Misuro il messaggio.
                    sngMsgSize = grOutput.MeasureString(Me.EmptyMessage, Me.EmptyMessageFont, rectVisibleRectangle.Size, strMessageFormat)
                    ' Measured within the visible size, so long text wraps. Six pixels are added,
                    ' three on each side, as padding inside the rounded box.
                    Dim nWidth As Integer = CInt(sngMsgSize.Width + 6)
                    Dim nHeight As Integer = CInt(sngMsgSize.Height + 6)
                    ' Calcolazione delle coordinate.
                    Dim x As Integer = CInt(((rectVisibleRectangle.Width - nWidth) / 2) + rectVisibleRectangle.X)
                    ' Controllo se devo ritoccare verso l'alto.
                    Dim y As Integer = rectVisibleRectangle.Y
                    ' The 3-pixel gap reserved here must match the one added in
                    ' proCustomPaintImage.
                    If Me.EmptyMessagePicture IsNot Nothing Then
                        ' The text, picture and a 3-pixel gap are centred as one block. Example:
                        ' text measured 200 x 40 in (1, 1, 398, 298) becomes 206 x 46 at x = 97.
                        ' With a 49-pixel picture the block is 46 + 3 + 49 = 98 high, so y = (298
                        ' - 98) / 2 + 1 = 101, and the picture starts at 101 + 46 + 3 = 150.
                        y = CInt(((rectVisibleRectangle.Height - (nHeight + 3 + Me.EmptyMessagePicture.Height)) / 2) + rectVisibleRectangle.Y)
                    Else
                        ' Without a picture: y = (298 - 46) / 2 + 1 = 127.
                        y = CInt(((rectVisibleRectangle.Height - (nHeight)) / 2) + rectVisibleRectangle.Y)
                    End If
                    ' Costruisco la struttura di scelta del formato.
                    Me.rectEmptyMessageRectangle = New Rectangle(x, y, nWidth, nHeight)
                    ' Disegno la prima pennellata.
                    grpMessagePath = RoundedRectangle.Create(Me.rectEmptyMessageRectangle, 5)
                    ' The fill comes before the outline, so the black edge stays visible over the
                    ' fill.
                    Using sbgBackgound As New SolidBrush(clrBackgroundColor)
                        grOutput.FillPath(sbgBackgound, grpMessagePath)
                    End Using
                    ' Pens.Black is owned by the system and must not be disposed.
                    grOutput.DrawPath(Pens.Black, grpMessagePath)
                    grpMessagePath.Dispose()
                    ' Disegno la struttura con il messaggio.
                    grOutput.DrawString(Me.EmptyMessage, Me.EmptyMessageFont, penBorder.Brush, Me.rectEmptyMessageRectangle, strMessageFormat)
                End Using
            End Using
        Catch exError As Exception
        End Try
    End Sub
    ''' <summary>Disegna l'angolo che contiene l'immagine relativa al messaggio.</summary>
    ''' <param name="grOutput">Area su cui disegnare.</param>
    ''' <param name="rectVisibleRectangle">Area visibile totale in cui disegnare il messaggio.</param>
    Protected Overridable Sub proCustomPaintImage(ByRef grOutput As Graphics, ByRef rectVisibleRectangle As Rectangle)
        ' Valuto le condizioni operative.
        Try
            ' Calcolazione delle coordinate.
            Dim x As Integer = CInt(((rectVisibleRectangle.Width - Me.EmptyMessagePicture.Width) / 2) + rectVisibleRectangle.X)
            ' Controllo se devo ritoccare verso il basso.
            Dim y As Integer = 0
            ' When text was drawn, the picture goes 3 pixels below it; otherwise it is centred
            ' alone in the area.
            If Me.rectEmptyMessageRectangle.IsEmpty = False Then
                y = Me.rectEmptyMessageRectangle.Bottom + 3
            Else
                ' La riga sotto sarà o tutto il rettangolo o solo una parte.
                y = CInt(((rectVisibleRectangle.Height - (Me.EmptyMessagePicture.Height)) / 2) + rectVisibleRectangle.Y)
            End If
            ' Costruisco la struttura di scelta del formato.
            Me.rectEmptyMessagePictureRectangle = New Rectangle(x, y, Me.EmptyMessagePicture.Width, Me.EmptyMessagePicture.Height)
            ' Disegno la prima pennellata.
            grOutput.DrawImage(Me.EmptyMessagePicture, Me.rectEmptyMessagePictureRectangle.Location)
        Catch exError As Exception
        End Try
    End Sub
#End Region
#Region " Events Handlers "
    ''' <summary>Gestione semplificata del disegno stilizzato.</summary>
    ''' <param name="sender">Oggetto che ha generato l'evento.</param>
    ''' <param name="e">Argomenti dell'evento.</param>
    ''' <remarks>Gestione dei colori per evidenziare la selezione.</remarks>
    Private Sub tvStruttura_DrawControl(ByVal sender As Object, ByVal e As Aga.Controls.Tree.NodeControls.DrawEventArgs)
        ' Controllo che esista il gestore del tema.
        If BaseApp.Current.ThemeMan IsNot Nothing Then
            ' Stabilisco quali sono i colori da usare.
            If e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active Or e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Inactive Then
                ' This applies only with a theme manager; otherwise the tree keeps its own
                ' selection colours. Active selection also switches the text to this control's
                ' ForeColor, while inactive selection changes only the background.
                If e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active Then
                    e.BackgroundBrush = Me.getSelectionBrush()
                    e.TextColor = Me.ForeColor
                Else
                    e.BackgroundBrush = Me.getSelectionBrush()
                End If
            End If
        End If
    End Sub
    ''' <summary>Evento generato dopo un cambiamento delle dimensioni.</summary>
    ''' <param name="sender">Oggetto che ha generato l'evento.</param>
    ''' <param name="e">Argomenti dell'evento.</param>
    ''' <remarks>Se è attiva la gestione dello schermo a colonne, gestisco il vincolo
    ''' per la colonna del file alle dimensione del padre.</remarks>
    Private Sub tvStruttura_Resize(ByVal sender As Object, ByVal e As EventArgs)
        ' Controllo se c'è necessità di modificare la larghezza della seconda colonna.
        If Me.tvStruttura.UseColumns = True Then
            ' Calcolo la dimensione minima che lasci il controllo visibile.
            Dim nWidth As Integer = Me.tvStruttura.ClientRectangle.Width - BORDER_WIDTH - Me.colFirst.Width
            ' Forzo il controllo che ci sia una dimensione minima alla larghezza della colonna eventuale.
            If nWidth < Me.colSecond.MinColumnWidth Then nWidth = Me.colSecond.MinColumnWidth
            ' Assegno la dimensione minima alla colonna da disegnare.
            Me.colSecond.Width = nWidth
        End If
    End Sub
    ''' <summary>Gestione dell'evento di disegno delle singole righe.</summary>
    ''' <param name="sender">Oggetto che ha generato l'evento.</param>
    ''' <param name="e">Argomenti dell'evento.</param>
    ''' <remarks>Implemento le condizioni e gestisco il cambiamento del colore in funzione
    ''' dell'attivazione del singolo controllo.</remarks>
    Private Sub tvStruttura_RowDraw(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeViewRowDrawEventArgs)
        ' Controllo che esista il gestore del tema.
        If BaseApp.Current.ThemeMan IsNot Nothing Then
            ' Valuto lo stile e il cambiamento delle condizioni operative.
            If e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active Or e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Inactive Then
                ' Disegno e coloro il controllo grafico.
                Dim rectBack As New Rectangle(Me.tvStruttura.OffsetX, e.RowRect.Y, Me.tvStruttura.ClientRectangle.Width, e.RowRect.Height)
                ' The fill starts at OffsetX and spans the client width, so the highlight covers
                ' every column of the row.
                If e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active Then
                    Using sbrHot As New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.Selected))
                        e.Graphics.FillRectangle(sbrHot, rectBack)
                    End Using
                Else
                    Using sbrHot As New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.Selected))
                        e.Graphics.FillRectangle(sbrHot, rectBack)
                    End Using
                End If
            End If
        End If
    End Sub
    ''' <summary>Consente di inserire una nuova implementazione rispetto a quella base prevista nel 
    ''' comando di command bar.</summary>
    ''' <param name="sender">Oggetto che ha generato l'evento.</param>
    ''' <param name="e">Argomenti dell'evento.</param>
    Private Sub ucProcessoMarcatura_ExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
        ' Esamino la provenienza dell'informazione e la gestisco.
        If e.Managed = False Then
            ' Comando gestito in modo diretto.
            Me.OnExecuteUICommand(sender, e)
        Else
            ' Comando gestito internamente al controllo.
        End If
    End Sub
#End Region
#Region " New "
    ''' <summary>Costruttore iniziale di istanza.</summary>
    ''' <remarks>Permette la costruzione/utilizzo dell'istanza nei designer del prodotto.</remarks>
    Public Sub New()
        ' Inizializzazione componenti designer.
        InitializeComponent()
        ' Controllo se sono in modalità di editor.
        If BaseApp.DesignMode = False Then
            ' Internazionalizzo.
            Me.colFirst.Header = BaseApp.GetString("Documento")
            ' Headers are localized only at runtime; the designer shows the literal header text.
            Me.colSecond.Header = BaseApp.GetString("Descrizione")
            ' Preparo il font di visualizzazione da passare alle finestre di dialogo.
            BaseApp.FixDefaultFont(Me.Controls) ' mette a posto la proprieta' Font dei controlli interni
            ' Gestore custom draw
            AddHandler tvStruttura.DrawControl, AddressOf tvStruttura_DrawControl
            ' Theme drawing, row drawing and column resizing are hooked only outside design mode.
            AddHandler tvStruttura.RowDraw, AddressOf tvStruttura_RowDraw
            ' On resize, the second column takes the remaining width: 400 - 5 - 280 = 115. Below
            ' its 100 minimum it stays at 100, and the columns then exceed the client width.
            AddHandler tvStruttura.Resize, AddressOf tvStruttura_Resize
            ' Assegnamento indice icone di stato.
            Me.colStateIco.ImageList = absIconManager.Current.Library(enIconSize.Size16x16)
        End If
    End Sub
#End Region
End Class
End Namespace
