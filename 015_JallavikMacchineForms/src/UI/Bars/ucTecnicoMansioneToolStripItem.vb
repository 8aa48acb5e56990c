Imports System.ComponentModel

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu

Namespace UI.Bars
''' <summary>
''' Toolbar item hosting a two-row table (signature, job role), each with a text box and a "..."
''' button; every edit and default request goes to the host through ExecuteUICommand.
''' </summary>
Public Class ucTecnicoMansioneToolStripItem
	Inherits ToolStripControlHost
	Implements ISupportContextMenuClick

#Region "Command Events"

	Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
		Dim bHandled As Boolean = False

		' The args object is built only when someone listens, so with no subscribers nothing is
		' raised at all.
		If Me.Events("ExecuteUICommand") IsNot Nothing Then
			Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
			RaiseEvent ExecuteUICommand(sender, e)
			' Handled means at least one subscriber ran and none set Cancel; with no subscribers
			' the result is always False.
			bHandled = Not e.Cancel
		End If

		Return bHandled
	End Function

	''' <summary>
	''' Used by the default buttons, which read the subscriber's answer back from the same args
	''' instance; a Nothing args returns False.
	''' </summary>
	Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
		Dim bHandled As Boolean = False

		If Me.Events("ExecuteUICommand") IsNot Nothing AndAlso e IsNot Nothing Then
			RaiseEvent ExecuteUICommand(sender, e)
			bHandled = Not e.Cancel
		End If

		Return bHandled
	End Function

	Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
		AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			' The first subscriber goes in through Events.AddHandler; later ones are combined into
			' the stored delegate so every subscriber is invoked in order.
			Dim handler = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If handler Is Nothing Then
				Me.Events.AddHandler("ExecuteUICommand", value)
			Else
				Me.Events("ExecuteUICommand") = System.Delegate.Combine(handler, value)
			End If
		End AddHandler

		RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			Dim handler = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If handler Is Nothing Then
				Me.Events.RemoveHandler("ExecuteUICommand", value)
			Else
				' Removing the last subscriber leaves Nothing stored under the key, so the
				' listener checks above see "no subscribers" again.
				Me.Events("ExecuteUICommand") = System.Delegate.Remove(handler, value)
			End If
		End RemoveHandler

		RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
			Dim handler = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If handler IsNot Nothing Then
				handler(sender, e)
			End If
		End RaiseEvent
	End Event

#End Region

	''' <summary>
	''' Hidden from the designer and never serialized; the value exists only at run time in the text
	''' box.
	''' </summary>
	<Browsable(False)>
	<Localizable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property Firma() As String
		Get
            Return Me.txtDocFirma.Text
        End Get
		Set(ByVal value As String)
            txtDocFirma.Text = value
        End Set
	End Property

	<Browsable(False)>
	<Localizable(False)>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property Mansione() As String
		Get
            Return Me.txtDocMansione.Text
        End Get
		Set(ByVal value As String)
            txtDocMansione.Text = value
        End Set
	End Property

	Protected Overrides Sub OnSubscribeControlEvents(ByVal control As Control)
		MyBase.OnSubscribeControlEvents(control)
	End Sub

	Protected Overrides Sub OnUnsubscribeControlEvents(ByVal control As Control)
		MyBase.OnUnsubscribeControlEvents(control)
	End Sub

	Private Sub txtDocFirma_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
		' Raised on every text change, keystrokes included; the handled result is ignored and
		' sender is the text box, not this item.
		OnExecuteUICommand(sender, "FirmaScheda", Firma)
	End Sub

	Private Sub txtDocMansione_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
		OnExecuteUICommand(sender, "MansioneScheda", Mansione)
	End Sub

    Private Sub buFirmaDefault_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim args As ExecuteUICommandCancelEventArgs = New ExecuteUICommandCancelEventArgs("FirmaSchedaDefault", Nothing)
        ' The host supplies the default by setting args.Value; it is applied, trimmed, only when
        ' handled and non-Nothing. Assigning Firma triggers TextChanged, so the host also receives
        ' a FirmaScheda command with the new text.
        If (OnExecuteUICommand(sender, args) AndAlso args.Value IsNot Nothing) Then
            Firma = args.Value.ToString().Trim()
        End If
    End Sub

    Private Sub buMansioneDefault_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim args As ExecuteUICommandCancelEventArgs = New ExecuteUICommandCancelEventArgs("MansioneSchedaDefault", Nothing)
        ' Same pattern as the signature default, with MansioneSchedaDefault and MansioneScheda.
        If (OnExecuteUICommand(sender, args) AndAlso args.Value IsNot Nothing) Then
            Mansione = args.Value.ToString().Trim()
        End If
    End Sub

#Region " UI Generated Code "

    Public Sub New()
		' The hosted control is the table created here; panMain is that same instance, so all
		' layout below targets the hosted control.
		MyBase.New(New TableLayoutPanel())
		Me.panMain = CType(Me.Control, System.Windows.Forms.TableLayoutPanel)
		InitializeMoreComponent()
	End Sub

	Private WithEvents txtDocFirma As System.Windows.Forms.TextBox
	Private WithEvents labDocFirma As System.Windows.Forms.Label
	Private WithEvents labDocMansione As System.Windows.Forms.Label
	Private WithEvents txtDocMansione As System.Windows.Forms.TextBox
	Private WithEvents buFirmaDefault As System.Windows.Forms.Button
	Private WithEvents buMansioneDefault As System.Windows.Forms.Button
	Private WithEvents panMain As System.Windows.Forms.TableLayoutPanel

	Private Sub InitializeMoreComponent()

		Me.labDocFirma = New System.Windows.Forms.Label()
		Me.txtDocFirma = New System.Windows.Forms.TextBox()
		Me.labDocMansione = New System.Windows.Forms.Label()
		Me.txtDocMansione = New System.Windows.Forms.TextBox()
		Me.buFirmaDefault = New System.Windows.Forms.Button()
		Me.buMansioneDefault = New System.Windows.Forms.Button()

		'
		'panASEdit
		'
		Me.panMain.SuspendLayout()
		Me.panMain.BackColor = System.Drawing.Color.Transparent
		' Column 0 sizes to the labels, column 1 takes all remaining width, column 2 is fixed at
		' 35 for the button.
		Me.panMain.ColumnCount = 3
		Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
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
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
		' The third row absorbs any extra height, keeping the two input rows at their natural
		' size.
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
		' At design time the literal label is shown; at run time the text comes from
		' BaseApp.GetString with a colon appended.
		Me.labDocFirma.Text = If(BaseApp.DesignMode, "Firma tecnico:", BaseApp.GetString("Firma tecnico") & ":")
		Me.labDocFirma.TextAlign = System.Drawing.ContentAlignment.MiddleRight

		'
		'txtDocFirma
		'
        Me.txtDocFirma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtDocFirma.Dock = System.Windows.Forms.DockStyle.Fill
		Me.txtDocFirma.Location = New System.Drawing.Point(83, 3)
		' MaxLength limits only typed input; a longer default assigned through Firma is kept
		' whole.
		Me.txtDocFirma.MaxLength = 255
		Me.txtDocFirma.Name = "txtDocFirma"
		Me.txtDocFirma.Size = New System.Drawing.Size(304, 21)
		Me.txtDocFirma.TabIndex = 6
		' Wired explicitly here rather than with Handles, so these handlers exist only after
		' InitializeMoreComponent runs.
		AddHandler Me.txtDocFirma.TextChanged, New System.EventHandler(AddressOf Me.txtDocFirma_TextChanged)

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
		Me.labDocMansione.Text = If(BaseApp.DesignMode, "Mansione:", BaseApp.GetString("Mansione") & ":")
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
		AddHandler Me.txtDocMansione.TextChanged, New System.EventHandler(AddressOf Me.txtDocMansione_TextChanged)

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
		AddHandler Me.buFirmaDefault.Click, New System.EventHandler(AddressOf Me.buFirmaDefault_Click)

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
        AddHandler Me.buMansioneDefault.Click, New System.EventHandler(AddressOf Me.buMansioneDefault_Click)

        Me.Font = System.Drawing.SystemFonts.MessageBoxFont

    End Sub
#End Region

End Class

End Namespace
