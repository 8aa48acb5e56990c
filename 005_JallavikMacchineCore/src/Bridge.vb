' Holds shared, non-instantiable helpers that give the application its stylesheet and icon images,
' show modal dialogs for privacy text, help and HTML tips, start an update check, and route
' navigation requests to the form manager. The dialog and update helpers catch every exception and
' append it to the global logger instead of letting it reach the caller. The two routing handlers
' take key/value parameters from a navigation event, build an open request, and set the event's
' Cancel flag from the form manager's answer; they do not catch errors themselves.
Imports System.Diagnostics.CodeAnalysis
Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms

Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo, Jallavik.Framework.UI.Navajo.Core.Events, Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Macchine.Core.Export.HTML.Tips
Imports Jallavik.Macchine.Core.WinManager.Events

Public NotInheritable Class Bridge

#Region "App Resources"
    Public Shared ReadOnly Property StyleSheet As String
        Get
            ' The stylesheet is read again from the string resources on every access, so the font
            ' substitution below works on a fresh copy each time.
            Dim Result = BaseApp.GetString("nduja")

            'Substitute the default font
            If Environment.OSVersion.Version.Major > 5 Then
                ' Replace is case-sensitive and changes every occurrence, so only the exact
                ' spelling "Verdana" is swapped.
                Result = Result.Replace("Verdana", System.Drawing.SystemFonts.MessageBoxFont.Name)
            End If

            Return Result
        End Get
    End Property

    Public Shared ReadOnly Property Info As Image
        Get
            Return Resources.Resources.tbrInfos16
        End Get
    End Property

    Public Shared ReadOnly Property Question As Image
        Get
            Return Resources.Resources.tbrHelps16
        End Get
    End Property

    Public Shared ReadOnly Property Critical As Image
        Get
            Return Resources.Resources.StatoDELs16
        End Get
    End Property

    Public Shared ReadOnly Property Warning As Image
        Get
            Return Resources.Resources.StatoBLOs16
        End Get
    End Property

    Public Shared ReadOnly Property Logo256 As Image
        Get
            Return Resources.Resources.CEM4v4s256
        End Get
    End Property

    Public Shared ReadOnly Property StatoCellaRWZ As Image
        Get
            Return Resources.Resources.statoRWZs10
        End Get
    End Property

    Public Shared ReadOnly Property StatoCellaROZ As Image
        Get
            Return Resources.Resources.statoROZs10
        End Get
    End Property

    Public Shared ReadOnly Property StatoCellaZZR As Image
        Get
            Return Resources.Resources.statoZZRs10
        End Get
    End Property

    Public Shared ReadOnly Property StatoCellaZZX As Image
        Get
            Return Resources.Resources.statoZZXs10
        End Get
    End Property

#End Region

#Region "Critical Sections"
    Public Shared Sub ShowPrivacy()
        Try
            Using frmMSG As New frmMsgBoxExtraInfo
            With frmMSG
                ' The privacy text is shown as read-only, so the dialog only displays it.
                .Info = Jallavik.Framework.App.BaseApp.GetString(Nothing, "privacy", String.Empty)
                .ReadOnlyInfo = True
            End With
            frmMSG.ShowDialog()
            End Using
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    'HACK [Sollevare TasteSpicy ad un livello piu' alto che consenta di chiamare CheckUpdates() senza prima dover castare IBase]
    <Obsolete("Implementare direttamente l'interfaccia IBaseHtmlRenderEventSupport per le classi che ereditano da absBaseSpicyGUI")>
    Public Shared Sub CheckUpdates()
        Try
            ' If TasteSpicy is not an absBaseSpicyGUI, CType throws InvalidCastException, which is
            ' logged below and no check runs.
            Dim GUI = CType(BaseApp.Current.TasteSpicy, Nduja.Core.absBaseSpicyGUI)

            ' The severity is set before the check starts and is never restored afterwards.
            GUI.DisplaySeverity = Framework.Core.Log.enGlobalLoggerSeverity.Info
            GUI.CheckUpdates(Nothing)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The constructor is private and every member is Shared, so the class is used only through its
    ''' type name.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub

    Public Shared Sub ShowHelp()
        Help.ShowHelp(clThreadSafeCalls.MainForm, BaseApp.HelpFile)
    End Sub

    Public Shared Sub ShowHelp(ByVal sTopic As String)
        ' The topic gets ".htm" appended, so a topic of "Setup" opens the page "Setup.htm" in the
        ' help file.
        Help.ShowHelp(clThreadSafeCalls.MainForm, BaseApp.HelpFile,
                      HelpNavigator.Topic, sTopic & ".htm")
    End Sub

#Region "Tips"
    Public Shared Sub ShowHtmlResourceToolTip(sTopic As String)
        Try
            ' sTopic is a resource key; if it has no text or an empty one, no dialog is shown.
            Dim sTitle = BaseApp.GetString(sTopic)
            If Not String.IsNullOrEmpty(sTitle) Then
                Using frmTip As New Framework.UI.App.frmMsgBoxExtraInfoHtml
                With frmTip
                    Dim sbHtml = New StringBuilder("<html><body>")
                    sbHtml.AppendFormat("<div class=""{0}"" style=""{1}"">",
                                        "htmltooltip",
                                        absPreviewHTML(Of DataRow).DefaultClassInLineStyle)
                    ' The resource text goes into the HTML as it is, without encoding, so markup
                    ' inside it is rendered.
                    sbHtml.AppendLine(sTitle)
                    sbHtml.AppendLine("</body></html>")

                    ' The base stylesheet is set before Info so the tip's content uses the shared
                    ' preview styles.
                    .BaseStylesheet = absPreviewHTML(Of DataRow).DefaultStyleSheet
                    .Info = sbHtml.ToString()
                    .ShowDialog()
                End With
                End Using
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
#End Region

#Region "Manager Routing"

    Public Shared Sub WinManager_OpenDoc(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object))
        ' A missing or empty sObject means nothing is opened and e.Cancel keeps its previous
        ' value.
        Dim sObject = If(e.Parameters.ContainsKey("sObject"), e.Parameters("sObject"), String.Empty)

        If Not String.IsNullOrEmpty(sObject) Then
            Dim evt As OpenDocFormEventArgs = Nothing

            If e.Parameters.ContainsKey("gGUID") Then
                ' Guid.Parse throws FormatException on a malformed gGUID, and this handler does
                ' not catch it.
                Dim gGuid = Guid.Parse(e.Parameters("gGUID"))
                evt = New OpenDocFormEventArgs(sObject, gGuid)
            Else
                evt = New OpenDocFormEventArgs(sObject)
            End If

            ' Cancel is the inverse of Open's result, so navigation goes ahead only when the form
            ' manager accepted the request.
            e.Cancel = Not Framework.UI.FormManager.FormManager.Current.Open(evt)
        End If
    End Sub

    Public Shared Sub WinManager_OpenPro(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object))
        Dim sObject = If(e.Parameters.ContainsKey("sObject"), e.Parameters("sObject"), String.Empty)

        If Not String.IsNullOrEmpty(sObject) Then
            Dim evt As OpenProFormConsumerEventArgs = Nothing

            If e.Parameters.ContainsKey("gGUID") Then
                Dim gGuid = Guid.Parse(e.Parameters("gGUID"))
                evt = New OpenProFormConsumerEventArgs(sObject, gGuid)
            Else
                evt = New OpenProFormConsumerEventArgs(sObject)
            End If

            'Brutal Copy
            For Each prm In e.Parameters
                ' The routing keys are not copied again; for example, parameters sObject, gGUID,
                ' key and filter leave only filter in evt.Parameters.
                Select Case prm.Key
                    Case "sObject", "gGUID", "key"
                        'Do nothing
                    Case Else
                        evt.Parameters.Add(prm.Key, prm.Value)
                End Select
            Next

            e.Cancel = Not Framework.UI.FormManager.FormManager.Current.Open(evt)

            If Not e.Cancel Then
                'Necessita di richiesta di reload per riflettere modifiche pregresse
                Framework.UI.FormManager.FormManager.Current.OnReload(evt)
                ' The page reload runs after OnReload, and only when the open succeeded.
                sender.ReloadCurrentPage()
            End If
        End If
    End Sub
#End Region

End Class
