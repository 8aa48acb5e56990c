Imports Jallavik.Framework.App
Imports System.ComponentModel
Imports Jallavik.Framework.UI.HtmlRenderer
Imports Jallavik.Framework.UI.HtmlRenderer.WinForms
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.HtmlRenderer.Core

Namespace App
Public Class frmMsgBoxExtraInfoHtml

    ''' <summary>
    ''' Extra information to be displayed
    ''' </summary>
    ''' <returns></returns>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Info As String = String.Empty

    ''' <summary>
    ''' Stylesheet definition to label.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property BaseStylesheet As String = String.Empty
    ''' <summary>
    ''' Cancel button visibility.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CancelVisible As Boolean = False
    ''' <summary>
    ''' Properties are read only here, so they must be set before the form is shown; later changes
    ''' are not applied.
    ''' </summary>
    Private Sub frmMsgBoxExtraInfo_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' An empty stylesheet keeps the panel's designer value of Nothing rather than replacing
        ' it.
        If (Not String.IsNullOrEmpty(BaseStylesheet)) Then
            labInfo.BaseStylesheet = BaseStylesheet
        End If

        labInfo.Text = Info

        buCancel.Visible = CancelVisible

    End Sub
    ''' <summary>
    ''' Icon, image loading and font setup are skipped in design mode.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        If (Not BaseApp.DesignMode) Then
            'Set the default icon
            Icon = clGlobalLogger.SeverityIcon(enGlobalLoggerSeverity.Info)
            'Link image events
            AddHandler labInfo.ImageLoad, AddressOf BaseHtmlRenderingHelper.Current.OnImageLoad

            'Fix default font
            BaseApp.FixDefaultFont(Controls)

        End If
    End Sub
End Class
End Namespace
