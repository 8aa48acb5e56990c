' Hosts a two-row edit panel inside a ToolStrip for the Firma and Mansione text values. The
' constructor hands a new TableLayoutPanel to the ToolStripControlHost base and keeps it in
' panMain. InitializeComponent then fills that panel with labels, text boxes and "..." buttons.
' Each text change or button click passes through an Overridable On... method to a custom event
' stored in the inherited Events list, so listeners attach to the item rather than to the inner
' controls.
Imports Jallavik.Framework.App
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Security.Permissions

Namespace UI

''' <summary>
''' Column 0 auto-sizes to fit the right-aligned labels, column 1 takes all remaining width for the
''' text boxes, and column 2 is fixed at 35 pixels for the buttons. Row 0 holds the Firma controls
''' and row 1 the Mansione controls. Label captions come from BaseApp.GetString at run time and from
''' fixed text when BaseApp.DesignMode is set.
''' </summary>
Public Class ucTecnicoMansioneToolStripItem
    Inherits ToolStripControlHost

    ''' <summary>
    ''' Same instance the base class hosts; every child control is added to it.
    ''' </summary>
    Private panMain As TableLayoutPanel
    Private labDocFirma As Label
    Private txtDocFirma As TextBox
    Private labDocMansione As Label
    Private txtDocMansione As TextBox
    ''' <summary>
    ''' Neither button changes any text itself; a click only raises FirmaDefaultClicked or
    ''' MansioneDefaultClicked, so a subscriber must supply the value.
    ''' </summary>
    Private buFirmaDefault As Button
    Private buMansioneDefault As Button

    ''' <summary>
    ''' panMain must be read from Me.Control before InitializeComponent runs, because
    ''' InitializeComponent configures panMain and adds the children to it; with the order reversed,
    ''' panMain would still be Nothing there.
    ''' </summary>
    Public Sub New()

        ' Call the base constructor passing in a TableLayoutPanel instance.
        MyBase.New(New TableLayoutPanel())

        ' Get a strongly typed reference to the hosted control.
        Me.panMain = Me.Control

        InitializeComponent()

    End Sub

#Region " Component Designer generated code "

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  
    ' Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.labDocFirma = New System.Windows.Forms.Label
        Me.txtDocFirma = New System.Windows.Forms.TextBox
        Me.labDocMansione = New System.Windows.Forms.Label
        Me.txtDocMansione = New System.Windows.Forms.TextBox
        Me.buFirmaDefault = New System.Windows.Forms.Button
        Me.buMansioneDefault = New System.Windows.Forms.Button
        Me.panMain.SuspendLayout()
        '
        'panMain
        '
        Me.panMain.BackColor = System.Drawing.Color.Transparent
        Me.panMain.ColumnCount = 3
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.panMain.Controls.Add(Me.labDocFirma, 0, 0)
        Me.panMain.Controls.Add(Me.txtDocFirma, 1, 0)
        Me.panMain.Controls.Add(Me.labDocMansione, 0, 1)
        Me.panMain.Controls.Add(Me.txtDocMansione, 1, 1)
        Me.panMain.Controls.Add(Me.buFirmaDefault, 2, 0)
        Me.panMain.Controls.Add(Me.buMansioneDefault, 2, 1)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 0)
        Me.panMain.Name = "panASEdit"
        Me.panMain.RowCount = 3
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panMain.Size = New System.Drawing.Size(425, 291)
        Me.panMain.TabIndex = 1
        '
        'labDocFirma
        '
        Me.labDocFirma.AutoSize = True
        Me.labDocFirma.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDocFirma.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labDocFirma.Location = New System.Drawing.Point(3, 0)
        Me.labDocFirma.Name = "labDocFirma"
        Me.labDocFirma.Size = New System.Drawing.Size(74, 29)
        Me.labDocFirma.TabIndex = 3
        If Not BaseApp.DesignMode Then
            Me.labDocFirma.Text = BaseApp.GetString("Firma tecnico") & ":"
        Else
            Me.labDocFirma.Text = "Firma tecnico:"
        End If
        Me.labDocFirma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDocFirma
        '
        Me.txtDocFirma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDocFirma.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDocFirma.Location = New System.Drawing.Point(83, 3)
        Me.txtDocFirma.MaxLength = 255
        Me.txtDocFirma.Name = "txtDocFirma"
        Me.txtDocFirma.Size = New System.Drawing.Size(304, 21)
        Me.txtDocFirma.TabIndex = 6
        AddHandler Me.txtDocFirma.TextChanged, AddressOf Me.txtDocFirma_TextChanged
        '
        'labDocMansione
        '
        Me.labDocMansione.AutoSize = True
        Me.labDocMansione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDocMansione.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labDocMansione.Location = New System.Drawing.Point(3, 29)
        Me.labDocMansione.Name = "labDocMansione"
        Me.labDocMansione.Size = New System.Drawing.Size(74, 29)
        Me.labDocMansione.TabIndex = 7
        If Not BaseApp.DesignMode Then
            Me.labDocMansione.Text = BaseApp.GetString("Mansione") & ":"
        Else
            Me.labDocMansione.Text = "Mansione:"
        End If
        Me.labDocMansione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDocMansione
        '
        Me.txtDocMansione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDocMansione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDocMansione.Location = New System.Drawing.Point(83, 32)
        Me.txtDocMansione.MaxLength = 255
        Me.txtDocMansione.Name = "txtDocMansione"
        Me.txtDocMansione.Size = New System.Drawing.Size(304, 21)
        Me.txtDocMansione.TabIndex = 8
        AddHandler Me.txtDocMansione.TextChanged, AddressOf Me.txtDocMansione_TextChanged
        '
        'buFirmaDefault
        '
        Me.buFirmaDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buFirmaDefault.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buFirmaDefault.Location = New System.Drawing.Point(393, 3)
        Me.buFirmaDefault.Name = "buFirmaDefault"
        Me.buFirmaDefault.Size = New System.Drawing.Size(29, 23)
        Me.buFirmaDefault.TabIndex = 10
        Me.buFirmaDefault.Text = "..."
        Me.buFirmaDefault.UseVisualStyleBackColor = True
        AddHandler Me.buFirmaDefault.Click, AddressOf Me.buFirmaDefault_Click
        '
        'buMansioneDefault
        '
        Me.buMansioneDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buMansioneDefault.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buMansioneDefault.Location = New System.Drawing.Point(393, 32)
        Me.buMansioneDefault.Name = "buMansioneDefault"
        Me.buMansioneDefault.Size = New System.Drawing.Size(29, 23)
        Me.buMansioneDefault.TabIndex = 11
        Me.buMansioneDefault.Text = "..."
        Me.buMansioneDefault.UseVisualStyleBackColor = True
        AddHandler Me.buMansioneDefault.Click, AddressOf Me.buMansioneDefault_Click
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        '
        'ucTecnicoMansioneToolStripItem
        '
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Reads and writes txtDocFirma directly, with no backing field. Setting a different value
    ''' fires TextChanged and so FirmaChanged, just as typing does; MaxLength 255 limits typed input
    ''' only.
    ''' </summary>
    Public Property Firma() As String
        Get
            Return Me.txtDocFirma.Text
        End Get
        Set(value As String)
            Me.txtDocFirma.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors Firma for txtDocMansione; a changed value raises MansioneChanged.
    ''' </summary>
    Public Property Mansione() As String
        Get
            Return Me.txtDocMansione.Text
        End Get
        Set(value As String)
            Me.txtDocMansione.Text = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The base subscribes only to the hosted panel; the text box and button handlers are attached
    ''' in InitializeComponent and are not touched by these overrides.
    ''' </summary>
    Protected Overrides Sub OnSubscribeControlEvents(ByVal control As Control)

        ' Call the base method so the basic events are 
        ' subscribed to the hosted control (Label.)
        MyBase.OnSubscribeControlEvents(control)

    End Sub

    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal control _
    As Control)

        ' Call the base method so the basic events are removed 
        ' from the hosted control.
        MyBase.OnUnsubscribeControlEvents(control)

    End Sub

#Region "TextBox Events"

    ''' <summary>
    ''' These handlers re-raise child events with the item itself as sender, not the inner text box
    ''' or button, so a subscriber can set Firma or Mansione on the sender directly.
    ''' </summary>
    Private Sub txtDocFirma_TextChanged(sender As Object, e As System.EventArgs)
        Me.OnFirmaChanged(e)
    End Sub

    Private Sub txtDocMansione_TextChanged(sender As Object, e As System.EventArgs)
        Me.OnMansioneChanged(e)
    End Sub

    Private Sub buFirmaDefault_Click(sender As System.Object, e As System.EventArgs)
        Me.OnFirmaDefaultClicked(e)
    End Sub

    Private Sub buMansioneDefault_Click(sender As System.Object, e As System.EventArgs)
        Me.OnMansioneDefaultClicked(e)
    End Sub


#End Region

    ''' <summary>
    ''' Skips RaiseEvent when no delegate is stored under the key; this also covers an entry left
    ''' holding Nothing after the last handler was removed.
    ''' </summary>
    Protected Overridable Sub OnFirmaChanged(ByVal e As EventArgs)


        ' Check whether there are subscribers to the custom event.
        If Me.Events("FirmaChanged") IsNot Nothing Then

            ' Raise the FirmaChanged event.
            RaiseEvent FirmaChanged(Me, e)

        End If

    End Sub

    ''' <summary>
    ''' Handlers live in the inherited Events list under the key "FirmaChanged"; the same key must
    ''' be used in every accessor and in OnFirmaChanged, or subscribers will not be found.
    ''' </summary>
    Public Custom Event FirmaChanged As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("FirmaChanged"), EventHandler(Of EventArgs))
            If existing Is Nothing Then
                ' The first subscription creates the entry; later ones replace it with the
                ' combined delegate, e.g. adding h1 then h2 stores one delegate that calls h1 then
                ' h2.
                Me.Events.AddHandler("FirmaChanged", value)
            Else
                Me.Events("FirmaChanged") = CType([Delegate].Combine(existing, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("FirmaChanged"), EventHandler(Of EventArgs))
            If existing Is Nothing Then
                ' With no entry, there is nothing to remove and the list stays empty.
                Me.Events.RemoveHandler("FirmaChanged", value)
            Else
                ' Removing the only remaining handler makes Delegate.Remove return Nothing, so the
                ' entry holds Nothing and OnFirmaChanged stops raising. Removing a handler that
                ' was never added leaves the stored delegate unchanged.
                Me.Events("FirmaChanged") = CType([Delegate].Remove(existing, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' Reading the delegate once into a local means that handlers added or removed during
            ' the invocation do not change this call.
            Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("FirmaChanged"), EventHandler(Of EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Same guard as OnFirmaChanged, keyed by "MansioneChanged".
    ''' </summary>
    Protected Overridable Sub OnMansioneChanged(ByVal e As EventArgs)


        ' Check whether there are subscribers to the custom event.
        If Me.Events("MansioneChanged") IsNot Nothing Then

            ' Raise the MansioneChanged event.
            RaiseEvent MansioneChanged(Me, e)

        End If

    End Sub

    ''' <summary>
    ''' Stored under "MansioneChanged"; the accessors follow FirmaChanged step for step.
    ''' </summary>
    Public Custom Event MansioneChanged As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("MansioneChanged"), EventHandler(Of EventArgs))
            If existing Is Nothing Then
                Me.Events.AddHandler("MansioneChanged", value)
            Else
                Me.Events("MansioneChanged") = CType([Delegate].Combine(existing, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("MansioneChanged"), EventHandler(Of EventArgs))
            If existing Is Nothing Then
                Me.Events.RemoveHandler("MansioneChanged", value)
            Else
                Me.Events("MansioneChanged") = CType([Delegate].Remove(existing, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("MansioneChanged"), EventHandler(Of EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raised by a buFirmaDefault click; same guard as OnFirmaChanged.
    ''' </summary>
    Protected Overridable Sub OnFirmaDefaultClicked(ByVal e As EventArgs)


        ' Check whether there are subscribers to the custom event.
        If Me.Events("FirmaDefaultClicked") IsNot Nothing Then

            ' Raise the FirmaDefaultClicked event.
            RaiseEvent FirmaDefaultClicked(Me, e)

        End If

    End Sub

    ''' <summary>
    ''' Keyed by "FirmaDefaultClicked", with the same combine and remove rules as FirmaChanged.
    ''' </summary>
    Public Custom Event FirmaDefaultClicked As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("FirmaDefaultClicked"), EventHandler(Of EventArgs))
            If existing Is Nothing Then
                Me.Events.AddHandler("FirmaDefaultClicked", value)
            Else
                Me.Events("FirmaDefaultClicked") = CType([Delegate].Combine(existing, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("FirmaDefaultClicked"), EventHandler(Of EventArgs))
            If existing Is Nothing Then
                Me.Events.RemoveHandler("FirmaDefaultClicked", value)
            Else
                Me.Events("FirmaDefaultClicked") = CType([Delegate].Remove(existing, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("FirmaDefaultClicked"), EventHandler(Of EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raised by a buMansioneDefault click; same guard as OnFirmaChanged.
    ''' </summary>
    Protected Overridable Sub OnMansioneDefaultClicked(ByVal e As EventArgs)


        ' Check whether there are subscribers to the custom event.
        If Me.Events("MansioneDefaultClicked") IsNot Nothing Then

            ' Raise the MansioneDefaultClicked event.
            RaiseEvent MansioneDefaultClicked(Me, e)

        End If

    End Sub

    ''' <summary>
    ''' Keyed by "MansioneDefaultClicked", with the same combine and remove rules as FirmaChanged.
    ''' </summary>
    Public Custom Event MansioneDefaultClicked As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("MansioneDefaultClicked"), EventHandler(Of EventArgs))
            If existing Is Nothing Then
                Me.Events.AddHandler("MansioneDefaultClicked", value)
            Else
                Me.Events("MansioneDefaultClicked") = CType([Delegate].Combine(existing, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim existing As EventHandler(Of EventArgs) = CType(Me.Events("MansioneDefaultClicked"), EventHandler(Of EventArgs))
            If existing Is Nothing Then
                Me.Events.RemoveHandler("MansioneDefaultClicked", value)
            Else
                Me.Events("MansioneDefaultClicked") = CType([Delegate].Remove(existing, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim handler As EventHandler(Of EventArgs) = CType(Me.Events("MansioneDefaultClicked"), EventHandler(Of EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

End Class

End Namespace
