' Dockable panel that receives global logger messages and shows them either as RTF in rtfHelp or
' as HTML in htmHelp, depending on its target area. The constructor stores the area, which
' defaults to "Indicate.RTF". Outside design mode, InitializeIndicate builds the two listener
' delegates for that mode and subscribes the panel, and Closed unsubscribes it. Each delegate
' re-invokes itself through clThreadSafeCalls when it is called off the UI thread, then updates
' the severity and text. In HTML mode the text goes through proFormatHTMLText, and Resize
' reapplies it so the height-based style is recomputed.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports Jallavik.ADR.Core.UI.HtmlRenderer
Imports System.Text

Namespace Core
Public Class frmPanelIndicate
    Inherits DockingSuite.Docking.DockContent
    Implements IGlobalLoggerExtendedListener

#Region "Privates"

    ''' <summary>
    ''' Set from each HTML-mode log event and read by proFormatHTMLText to pick the icon. It is
    ''' reset to None when the area's log is cleared.
    ''' </summary>
    Private bySeverity As enGlobalLoggerSeverity
    ''' <summary>
    ''' Holds the raw, unformatted text. The setter compares new values against this field, not
    ''' against the formatted HTML.
    ''' </summary>
    Private sHelpHTMLText As String
    Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) = Nothing
    Private sTargetArea As String
    Private deleLogClearedDelegate As System.EventHandler(Of EventArgs(Of String)) = Nothing

#End Region

#Region "Properties"

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property Severity() As enGlobalLoggerSeverity
        Protected Set(ByVal value As enGlobalLoggerSeverity)
            Me.bySeverity = value
        End Set
        Get
            Return bySeverity
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the box's Rtf. The setter clears the box on empty input, loads the value
    ''' as RTF when it starts with "{\rtf", and shows anything else as plain text. Malformed RTF
    ''' that throws clears the box and is logged.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property HelpRTFText() As String '.ExtendedRichTextBox, RichTextBox
        Protected Get
            If rtfHelp IsNot Nothing Then
                Return rtfHelp.Rtf
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            If (rtfHelp IsNot Nothing) Then
                Try
                    If String.IsNullOrEmpty(value) Then
                        rtfHelp.Text = String.Empty
                    ElseIf value.StartsWith("{\rtf") Then
                        rtfHelp.Rtf = value
                    Else
                        rtfHelp.Text = value
                    End If

                Catch ex As Exception
                    rtfHelp.Text = String.Empty

                    BaseApp.Current.GlobalLogger.Append(ex)

                End Try
            End If
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property HelpHTMLText() As String '.ExtendedRichTextBox, RichTextBox
        Protected Get
            Return sHelpHTMLText
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so storing "" over Nothing does
            ' not reformat. A value equal to the current one is also skipped.
            If sHelpHTMLText <> value Then
                sHelpHTMLText = value
                If (htmHelp IsNot Nothing) Then

                    Try
                        If Not String.IsNullOrEmpty(sHelpHTMLText) Then
                            htmHelp.Text = proFormatHTMLText(sHelpHTMLText)
                        Else
                            htmHelp.Text = String.Empty
                        End If
                    Catch ex As Exception
                        htmHelp.Text = String.Empty

                        BaseApp.Current.GlobalLogger.Append(ex)

                    End Try
                End If
            End If
        End Set
    End Property

#End Region

#Region "Protected Functions"

    ''' <summary>
    ''' Text without "&lt;html&gt;" (case-sensitive) is wrapped in a styled div. A full document
    ''' containing "{0}" is treated as a String.Format template, where {0} is the class, {1} the
    ''' inline style and {2} the height style. Any other braces in such a template make
    ''' String.Format throw, and the setter's catch then clears the view.
    ''' </summary>
    Protected Overridable Function proFormatHTMLText(ByVal sText As String) As String
        If Not sText.Contains("<html>") Then
            Dim sbrHTML As New StringBuilder("<html><body>")
            sbrHTML.AppendFormat("<div class=""{0}"" style=""{1}; {2}"">", "htmlindicatewhite", ADRHtmlRenderingHelper.DefaultClassInLineStyle, ADRHtmlRenderingHelper.DefaultHeightSize(htmHelp, 20))
            ' With severity None the text goes in without the icon table.
            If Me.Severity <> enGlobalLoggerSeverity.None Then
                sbrHTML.AppendLine("<table><tr><th class=""icon"">")
                Select Case Me.Severity
                    Case enGlobalLoggerSeverity.Question : sbrHTML.Append("<img src=""Question32"" />")
                    Case enGlobalLoggerSeverity.Warning : sbrHTML.Append("<img src=""Warning32"" />")
                    Case enGlobalLoggerSeverity.Critical : sbrHTML.Append("<img src=""Critical32"" />")
                    Case enGlobalLoggerSeverity.Fatal : sbrHTML.Append("<img src=""Fatal32"" />")
                    ' Info and every unlisted severity fall back to the Info32 image.
                    Case Else : sbrHTML.Append("<img src=""Info32"" />")
                End Select
                sbrHTML.AppendLine("</th><td>")
                sbrHTML.AppendLine(sText)
                sbrHTML.AppendLine("</td></tr></table>")
            Else
                sbrHTML.AppendLine(sText)
            End If
            sbrHTML.AppendLine("</div></body></html>")
            Return sbrHTML.ToString
        Else
            If sText.Contains("{0}") Then
                Return String.Format(
                    sText,
                    "htmlindicatewhite",
                    ADRHtmlRenderingHelper.DefaultClassInLineStyle,
                    ADRHtmlRenderingHelper.DefaultHeightSize(htmHelp, 20)
                )
            Else
                Return sText
            End If
        End If
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Removing a Resize handler that was never added, as in RTF mode, is a no-op.
    ''' </summary>
    Private Sub frmPanelIndicate_Closed(sender As Object, e As System.EventArgs) Handles Me.Closed
        RemoveHandler Me.Resize, AddressOf Me.frmPanelIndicate_Resize
        BaseApp.Current.GlobalLogger.UnSubscribe(Me)
    End Sub

    Private Sub frmPanelIndicate_Resize(sender As Object, e As System.EventArgs)

        ' The setter formats the text again only when it differs, so the stored text is emptied first:
        ' the HTML then takes the panel's new height.
        Dim sText As String = Me.sHelpHTMLText
        Me.sHelpHTMLText = Nothing
        Me.HelpHTMLText = sText

    End Sub

#End Region

#Region "Constructors and Initializers"
    ''' <summary>
    ''' With no argument the panel uses RTF mode.
    ''' </summary>
    Public Sub New()
        Me.New("Indicate.RTF")
    End Sub
    Public Sub New(ByVal sTargetAreaNEW As String)

        Me.sTargetArea = sTargetAreaNEW
        Me.sHelpHTMLText = String.Empty

        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not BaseApp.DesignMode Then
            Me.InitializeMoreControls()
            Me.InitializeIndicate()

            BaseApp.FixDefaultFont(Me.Controls)
        End If

    End Sub

    Public Sub InitializeIndicate()

        ' Only the exact string "Indicate.HTML" selects HTML mode; every other area uses RTF.
        If Me.TargetArea = "Indicate.HTML" Then

            Me.LogClearedDelegate =
                Sub(ByVal sender As Object, ByVal e As EventArgs(Of String))

                    ' The delegate re-reads its own property, so it calls itself again on the UI
                    ' thread and then takes the Else branch.
                    If clThreadSafeCalls.InvokeRequired Then

                        clThreadSafeCalls.Invoke(Me.LogClearedDelegate, sender, e)

                    Else

                        ' Clear notifications for other areas are ignored.
                        If e.Value = Me.TargetArea Then
                            Me.Severity = enGlobalLoggerSeverity.None
                            Me.HelpHTMLText = String.Empty
                        End If

                    End If
                End Sub

            Me.LogEventTriggeredDelegate =
                 Sub(ByVal sender As Object, ByVal e As ExtendedLogEventArgs)

                     If clThreadSafeCalls.InvokeRequired Then

                         clThreadSafeCalls.Invoke(Me.LogEventTriggeredDelegate, sender, e)

                     Else

                         ' Severity is set before the text so the formatting picks the matching
                         ' icon. If the text is unchanged, the setter skips formatting and the
                         ' icon stays as it was.
                         Me.Severity = e.Severity
                         Me.HelpHTMLText = e.Text

                     End If
                 End Sub

            ' Only HTML output depends on the panel height, so only this mode reformats on Resize.
            AddHandler Me.Resize, AddressOf Me.frmPanelIndicate_Resize

        Else

            Me.LogClearedDelegate =
                Sub(ByVal sender As Object, ByVal e As EventArgs(Of String))

                    If clThreadSafeCalls.InvokeRequired Then

                        clThreadSafeCalls.Invoke(Me.LogClearedDelegate, sender, e)

                    Else

                        If e.Value = Me.TargetArea Then
                            Me.HelpRTFText = String.Empty
                        End If

                    End If
                End Sub

            Me.LogEventTriggeredDelegate =
                 Sub(ByVal sender As Object, ByVal e As ExtendedLogEventArgs)

                     If clThreadSafeCalls.InvokeRequired Then

                         clThreadSafeCalls.Invoke(Me.LogEventTriggeredDelegate, sender, e)

                     Else

                         ' RTF mode ignores the event severity and shows only the text.
                         Me.HelpRTFText = e.Text

                     End If
                 End Sub

        End If

        ' Subscription happens after both delegates are assigned, so they are set by the time the
        ' logger holds the panel.
        BaseApp.Current.GlobalLogger.Subscribe(Me)

    End Sub

#End Region
    Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
        Get
            Return deleLogEventTriggeredDelegate
        End Get
        Protected Set(ByVal value As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs))
            deleLogEventTriggeredDelegate = value
        End Set
    End Property

    ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerExtendedListener.MinimalSeverity
        Get
            ' Always None, whatever the panel's mode.
            Return enGlobalLoggerSeverity.None
        End Get
    End Property

    Property TargetArea As String Implements IGlobalLoggerExtendedListener.TargetArea
        Get
            Return sTargetArea
        End Get
        Protected Set(ByVal value As String)
            sTargetArea = value
        End Set
    End Property

    Property LogClearedDelegate As System.EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerExtendedListener.LogClearedDelegate
        Get
            Return deleLogClearedDelegate
        End Get
        Protected Set(ByVal value As System.EventHandler(Of EventArgs(Of String)))
            deleLogClearedDelegate = value
        End Set
    End Property
End Class
End Namespace
