' Hosts a two-row panel inside a tool strip so a technician's signature (Firma) and job title
' (Mansione) can be typed or restored to a default. Edits in either text box are re-raised as
' FirmaChanged or MansioneChanged, while each "..." button asks its handlers for a value through a
' cancellable event and writes the result back into the matching box. All four events are stored
' in the component's shared Events list under string keys, and the hosted panel must exist before
' InitializeMoreComponent builds the labels, boxes and buttons inside it.
#Region "Imports"

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Formatting
Imports Jallavik.Framework.UI.Res.Localization
Imports System.ComponentModel

#End Region

Namespace UI.Bars
''' <summary>
''' 
'''Permette l'inserimento del del Tecnico redigente e della relativa mansione
''' </summary>
''' <description/>
''' <limitations/>
''' <remarks/>
Partial Public Class ucTecnicoMansioneToolStripItem
    Inherits ToolStripControlHost

#Region "Controls"

    ''' <summary>
    ''' The same instance the base class hosts as Me.Control; the constructor assigns it by casting,
    ''' so the two references never differ.
    ''' </summary>
    Private panMain As System.Windows.Forms.TableLayoutPanel

    Private labDocFirma As System.Windows.Forms.Label

    Private txtDocFirma As System.Windows.Forms.TextBox

    Private labDocMansione As System.Windows.Forms.Label

    Private txtDocMansione As System.Windows.Forms.TextBox

    Private buFirmaDefault As System.Windows.Forms.Button

    Private buMansioneDefault As System.Windows.Forms.Button

#End Region

#Region "EventHandler"

    ''' <summary>
    '''   Raises the FirmaChanged event.
    ''' </summary>
    ''' <param name="e">Provides data for TextChanged Event.</param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnFirmaChanged(ByVal e As EventArgs)
        ' Checking the Events list first skips the RaiseEvent block entirely when nobody has
        ' subscribed.
        If Events("FirmaChanged") IsNot Nothing Then
            RaiseEvent FirmaChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    '''   Occurs when the Firma text changed.
    ''' </summary>
    ''' <remarks></remarks>
    Public Custom Event FirmaChanged As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            ' Handlers live in the inherited EventHandlerList rather than a delegate field, so the
            ' key literal must be identical in add, remove and raise; the list matches keys by
            ' reference, which works because identical string literals are interned.
            Dim e As EventHandler(Of EventArgs) = DirectCast(Events("FirmaChanged"), EventHandler(Of EventArgs))
            If e Is Nothing Then
                Events.AddHandler("FirmaChanged", value)
            Else
                ' With a delegate already stored, the new handler is combined onto it and the
                ' combined chain is written back under the same key.
                Events("FirmaChanged") = [Delegate].Combine(e, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            ' Removal mirrors AddHandler: when a chain exists, the handler is taken out of it and
            ' the shorter chain (possibly Nothing) is stored back.
            Dim e As EventHandler(Of EventArgs) = DirectCast(Events("FirmaChanged"), EventHandler(Of EventArgs))
            If e Is Nothing Then
                Events.RemoveHandler("FirmaChanged", value)
            Else
                Events("FirmaChanged") = [Delegate].Remove(e, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' Reads the current chain at raise time, so handlers added or removed after
            ' construction are honoured.
            Dim g As EventHandler(Of EventArgs) = DirectCast(Events("FirmaChanged"), EventHandler(Of EventArgs))
            If g IsNot Nothing Then
                g.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    '''   Raises the MansioneChanged event.
    ''' </summary>
    ''' <param name="e">Provides data for TextChanged Event.</param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnMansioneChanged(ByVal e As EventArgs)
        ' Same guard as OnFirmaChanged, keyed on "MansioneChanged".
        If Events("MansioneChanged") IsNot Nothing Then
            RaiseEvent MansioneChanged(Me, e)
        End If
    End Sub

    ''' <summary>
    '''   Occurs when the Mansione text changed.
    ''' </summary>
    ''' <remarks></remarks>
    Public Custom Event MansioneChanged As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            ' Same storage pattern as FirmaChanged, under the "MansioneChanged" key.
            Dim e As EventHandler(Of EventArgs) = DirectCast(Events("MansioneChanged"), EventHandler(Of EventArgs))
            If e Is Nothing Then
                Events.AddHandler("MansioneChanged", value)
            Else
                Events("MansioneChanged") = [Delegate].Combine(e, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim e As EventHandler(Of EventArgs) = DirectCast(Events("MansioneChanged"), EventHandler(Of EventArgs))
            If e Is Nothing Then
                Events.RemoveHandler("MansioneChanged", value)
            Else
                Events("MansioneChanged") = [Delegate].Remove(e, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim g As EventHandler(Of EventArgs) = DirectCast(Events("MansioneChanged"), EventHandler(Of EventArgs))
            If g IsNot Nothing Then
                g.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raises the FirmaDefaultClicked event.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function OnFirmaDefaultClicked() As String
        ' Empty is the result whenever no handler is attached, so a click with no subscribers
        ' clears the signature box.
        Dim strValue As String = String.Empty

        ' Handlers run only if at least one is registered; otherwise the arguments object is never
        ' built.
        If Events("FirmaDefaultClicked") IsNot Nothing Then
            Const blnCancel As Boolean = False
            ' Handlers start with an empty Value and may replace it or set Cancel.
            Dim e As New CancelEventArgs(Of String)(strValue)
            e.Cancel = blnCancel

            RaiseEvent FirmaDefaultClicked(Me, e)
            ' A cancelled request also yields empty rather than keeping the current text, e.g. a
            ' handler that sets Value to a name and then Cancel = True still leaves the box
            ' cleared.
            strValue = If(e.Cancel, String.Empty, e.Value)
        End If

        Return strValue
    End Function

    ''' <summary>
    ''' Occurs when the default firma button is clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Public Custom Event FirmaDefaultClicked As EventHandler(Of CancelEventArgs(Of String))
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of String)))
            Dim e As EventHandler(Of CancelEventArgs(Of String)) = DirectCast(Events("FirmaDefaultClicked"), EventHandler(Of CancelEventArgs(Of String)))
            If e Is Nothing Then
                Events.AddHandler("FirmaDefaultClicked", value)
            Else
                Events("FirmaDefaultClicked") = [Delegate].Combine(e, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of String)))
            Dim e As EventHandler(Of CancelEventArgs(Of String)) = DirectCast(Events("FirmaDefaultClicked"), EventHandler(Of CancelEventArgs(Of String)))
            If e Is Nothing Then
                Events.RemoveHandler("FirmaDefaultClicked", value)
            Else
                Events("FirmaDefaultClicked") = [Delegate].Remove(e, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
            Dim g As EventHandler(Of CancelEventArgs(Of String)) = DirectCast(Events("FirmaDefaultClicked"), EventHandler(Of CancelEventArgs(Of String)))
            If g IsNot Nothing Then
                g.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raises the MansioneDefaultClicked event.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function OnMansioneDefaultClicked() As String
        ' Mirrors OnFirmaDefaultClicked: empty when there is no handler or on Cancel, otherwise
        ' the Value the handlers leave.
        Dim strValue As String = String.Empty

        If Events("MansioneDefaultClicked") IsNot Nothing Then
            Const blnCancel As Boolean = False
            Dim e As New CancelEventArgs(Of String)(strValue)
            e.Cancel = blnCancel

            RaiseEvent MansioneDefaultClicked(Me, e)
            ' Cancel again maps to empty, so the Mansione box is cleared, not left unchanged.
            strValue = If(e.Cancel, String.Empty, e.Value)
        End If

        Return strValue
    End Function

    ''' <summary>
    ''' Occurs when the default mansione button is clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Public Custom Event MansioneDefaultClicked As EventHandler(Of CancelEventArgs(Of String))
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of String)))
            Dim e As EventHandler(Of CancelEventArgs(Of String)) = DirectCast(Events("MansioneDefaultClicked"), EventHandler(Of CancelEventArgs(Of String)))
            If e Is Nothing Then
                Events.AddHandler("MansioneDefaultClicked", value)
            Else
                Events("MansioneDefaultClicked") = [Delegate].Combine(e, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of String)))
            Dim e As EventHandler(Of CancelEventArgs(Of String)) = DirectCast(Events("MansioneDefaultClicked"), EventHandler(Of CancelEventArgs(Of String)))
            If e Is Nothing Then
                Events.RemoveHandler("MansioneDefaultClicked", value)
            Else
                Events("MansioneDefaultClicked") = [Delegate].Remove(e, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
            Dim g As EventHandler(Of CancelEventArgs(Of String)) = DirectCast(Events("MansioneDefaultClicked"), EventHandler(Of CancelEventArgs(Of String)))
            If g IsNot Nothing Then
                g.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region "Properties"

    ''' <summary>
    ''' Firma del tecnico
    ''' </summary>
    ''' <returns></returns>
    '''
    ''' <value></value>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(False)>
    Public Property Firma() As String
        Get
            ' Reads straight from the text box; no separate field keeps the value.
            Return txtDocFirma.Text
        End Get
        Set(ByVal value As String)
            ' Writing Text fires TextChanged when the text differs, which raises FirmaChanged, so
            ' setting this property from code notifies subscribers just like typing.
            txtDocFirma.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Mansione del tecnico
    ''' </summary>
    ''' <returns></returns>
    '''
    ''' <value></value>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(False)>
    Public Property Mansione() As String
        Get
            ' Reads straight from the Mansione text box.
            Return txtDocMansione.Text
        End Get
        Set(ByVal value As String)
            ' As with Firma, assigning here raises MansioneChanged through the text box's
            ' TextChanged handler when the text changes.
            txtDocMansione.Text = value
        End Set
    End Property

#End Region

#Region "Public Constructors"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ucTecnicoMansioneToolStripItem"/> class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The base ToolStripControlHost needs the hosted control at construction, so the panel is
        ' created inline here.
        MyBase.New(New System.Windows.Forms.TableLayoutPanel())

        ' panMain must be set before InitializeMoreComponent runs, since every layout step there
        ' goes through this field.
        panMain = CType(Me.Control, System.Windows.Forms.TableLayoutPanel)

        ' Creates and wires the child controls; calling it before panMain is assigned would fail
        ' on the first panMain access.
        InitializeMoreComponent()
    End Sub

#End Region

#Region "Public Methods"

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnSubscribeControlEvents(ByVal control As Control)
        ' Only defers to the base class; the text and button events are wired directly in
        ' InitializeMoreComponent instead.
        MyBase.OnSubscribeControlEvents(control)

    End Sub

    ''' <summary>
    ''' </summary>
    ''' <param name="control"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal control As Control)
        ' Only defers to the base class; the handlers added in InitializeMoreComponent are not
        ' detached here.
        MyBase.OnUnsubscribeControlEvents(control)
    End Sub

#End Region

#Region "Handles"

    ''' <summary>
    ''' Text changed)
    ''' </summary>
    ''' <param name="sender"/>
    ''' <param name="e">Argomento dell'evento</param>
    ''' <remarks></remarks>
    Private Sub txtDocFirma_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Forwards the same EventArgs, so FirmaChanged subscribers receive this control as sender
        ' but the original arguments.
        OnFirmaChanged(e)
    End Sub

    ''' <summary>
    ''' Text changed
    ''' </summary>
    ''' <param name="sender"/>
    ''' <param name="e">Argomento dell'evento</param>
    ''' <remarks></remarks>
    Private Sub txtDocMansione_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Forwards to MansioneChanged with the original arguments.
        OnMansioneChanged(e)
    End Sub


    ''' <summary>
    ''' Se premuto ripristina tecnico redigente di default
    ''' </summary>
    ''' <param name="sender">Control's handle that raises the event</param>
    ''' <param name="e">Event's argument</param>
    ''' <remarks></remarks>
    Private Sub buFirmaDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' E.g. one handler sets Value to "Rossi" without cancelling: the function returns "Rossi",
        ' Firma becomes "Rossi" and FirmaChanged fires if the text differed.
        Dim strValue As String = OnFirmaDefaultClicked()

        Firma = strValue
    End Sub

    ''' <summary>
    ''' Se premuto ripristina mansione di default
    ''' </summary>
    ''' <param name="sender">Control's handle that raises the event</param>
    ''' <param name="e">Event's argument</param>
    ''' <remarks></remarks>
    Private Sub buMansioneDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same flow for Mansione; with no MansioneDefaultClicked handler the box is emptied.
        Dim strValue As String = OnMansioneDefaultClicked()

        Mansione = strValue
    End Sub

#End Region

#Region "Componenti"

#Region "InitializeMoreComponent"

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' This method is called automatically from the constructor of the sub class, <see cref="ucTecnicoMansioneToolStripItem"/> class.
    ''' </remarks>
    Private Sub InitializeMoreComponent()

        ' The child controls are created here rather than in a designer file, so their fields stay
        ' Nothing until the constructor reaches this method.
        labDocFirma = New System.Windows.Forms.Label()
        txtDocFirma = New System.Windows.Forms.TextBox()
        labDocMansione = New System.Windows.Forms.Label()
        txtDocMansione = New System.Windows.Forms.TextBox()
        buFirmaDefault = New System.Windows.Forms.Button()
        buMansioneDefault = New System.Windows.Forms.Button()

        ' Layout is suspended while columns, rows and children are configured, so the panel
        ' computes its layout once at the end.
        panMain.SuspendLayout()
        '
        'panASEdit
        '
        panMain.BackColor = System.Drawing.Color.Transparent
        ' Column 0 auto-sizes to the labels, column 1 takes all remaining width for the text
        ' boxes, and column 2 is fixed at 35 pixels for the 29-pixel-wide buttons.
        panMain.ColumnCount = 3
        panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))

        ' Children are placed by (column, row): row 0 holds the signature label, box and button,
        ' row 1 the Mansione trio.
        panMain.Controls.Add(labDocFirma, 0, 0)
        panMain.Controls.Add(txtDocFirma, 1, 0)
        panMain.Controls.Add(labDocMansione, 0, 1)
        panMain.Controls.Add(txtDocMansione, 1, 1)
        panMain.Controls.Add(buFirmaDefault, 2, 0)
        panMain.Controls.Add(buMansioneDefault, 2, 1)
        panMain.Dock = System.Windows.Forms.DockStyle.Fill
        panMain.Location = New System.Drawing.Point(0, 0)
        panMain.Name = "panASEdit"
        ' The first two auto-size rows hold the fields and the percent row takes the leftover
        ' height, keeping the fields at the top.
        panMain.RowCount = 3
        panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))

        panMain.Size = New System.Drawing.Size(425, 291)
        panMain.TabIndex = 1
        '
        'labDocFirma
        '
        labDocFirma.AutoSize = True
        labDocFirma.Dock = System.Windows.Forms.DockStyle.Fill
        labDocFirma.ImeMode = System.Windows.Forms.ImeMode.NoControl
        labDocFirma.Location = New System.Drawing.Point(3, 0)
        labDocFirma.Name = "labDocFirma"
        labDocFirma.Size = New System.Drawing.Size(74, 29)
        labDocFirma.TabIndex = 3
        ' Outside design mode the caption comes from BaseApp.GetString with a colon appended; in
        ' the designer a fixed literal is shown instead.
        labDocFirma.Text = If(
            Not BaseApp.DesignMode,
            BaseApp.GetString("Firma tecnico") & ":",
            "Firma tecnico:")
        labDocFirma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDocFirma
        '
        txtDocFirma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtDocFirma.Dock = System.Windows.Forms.DockStyle.Fill
        txtDocFirma.Location = New System.Drawing.Point(83, 3)
        ' Caps typed input at 255 characters.
        txtDocFirma.MaxLength = 255
        txtDocFirma.Name = "txtDocFirma"
        txtDocFirma.Size = New System.Drawing.Size(304, 21)
        txtDocFirma.TabIndex = 6
        ' This handler is what turns edits, including assignments through the Firma property, into
        ' FirmaChanged.
        AddHandler txtDocFirma.TextChanged, AddressOf txtDocFirma_TextChanged
        '
        'labDocMansione
        '
        labDocMansione.AutoSize = True
        labDocMansione.Dock = System.Windows.Forms.DockStyle.Fill
        labDocMansione.ImeMode = System.Windows.Forms.ImeMode.NoControl
        labDocMansione.Location = New System.Drawing.Point(3, 29)
        labDocMansione.Name = "labDocMansione"
        labDocMansione.Size = New System.Drawing.Size(74, 29)
        labDocMansione.TabIndex = 7
        ' Same localized-or-literal choice as the signature label, keyed on "Mansione".
        labDocMansione.Text = If(
            Not BaseApp.DesignMode,
            BaseApp.GetString("Mansione") & ":",
            "Mansione:")
        labDocMansione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDocMansione
        '
        txtDocMansione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtDocMansione.Dock = System.Windows.Forms.DockStyle.Fill
        txtDocMansione.Location = New System.Drawing.Point(83, 32)
        txtDocMansione.MaxLength = 255
        txtDocMansione.Name = "txtDocMansione"
        txtDocMansione.Size = New System.Drawing.Size(304, 21)
        txtDocMansione.TabIndex = 8
        ' Links Mansione edits to MansioneChanged.
        AddHandler txtDocMansione.TextChanged, AddressOf txtDocMansione_TextChanged
        '
        'buFirmaDefault
        '
        buFirmaDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        buFirmaDefault.ImeMode = System.Windows.Forms.ImeMode.NoControl
        buFirmaDefault.Location = New System.Drawing.Point(393, 3)
        buFirmaDefault.Name = "buFirmaDefault"
        buFirmaDefault.Size = New System.Drawing.Size(29, 23)
        buFirmaDefault.TabIndex = 10
        buFirmaDefault.Text = "..."
        buFirmaDefault.UseVisualStyleBackColor = True
        ' Clicking "..." runs the FirmaDefaultClicked request and writes its result into the box.
        AddHandler buFirmaDefault.Click, AddressOf buFirmaDefault_Click
        '
        'buMansioneDefault
        '
        buMansioneDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        buMansioneDefault.ImeMode = System.Windows.Forms.ImeMode.NoControl
        buMansioneDefault.Location = New System.Drawing.Point(393, 32)
        buMansioneDefault.Name = "buMansioneDefault"
        buMansioneDefault.Size = New System.Drawing.Size(29, 23)
        buMansioneDefault.TabIndex = 11
        buMansioneDefault.Text = "..."
        buMansioneDefault.UseVisualStyleBackColor = True
        ' Clicking "..." runs the MansioneDefaultClicked request and writes its result into the
        ' Mansione box.
        AddHandler buMansioneDefault.Click, AddressOf buMansioneDefault_Click

        ' Resume without an immediate layout, then force a single pass, so the configured sizes
        ' take effect once.
        panMain.ResumeLayout(False)
        panMain.PerformLayout()
        '
        'Font
        '
        Font = System.Drawing.SystemFonts.MessageBoxFont

    End Sub

#End Region

#End Region

End Class
End Namespace
