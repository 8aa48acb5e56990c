' Keeps a timestamped text log for the auto-updater and tells subscribers when it changes.
' Assigning Log appends a line instead of replacing the text, and assigning a null or empty string
' discards the whole log. LogChanged keeps its handlers in the class's Events list under the key
' "LogChanged" and combines the delegates by hand. The Log setter raises it after each append or
' clear.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Web
Imports System.Drawing
Imports System.Security.Cryptography.X509Certificates

Imports MyDownloader.Core
Imports MyDownloader.Core.Common
Imports MyDownloader.Extension.PersistedList

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.AutoUpdater.Core
    ''' <summary>
    ''' Base class used to manage autoupdates
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public MustInherit Class absAutoupdater
        Private sbLog As StringBuilder = Nothing

        Public Custom Event LogChanged As EventHandler
            AddHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("LogChanged"), EventHandler)
                If cHandler Is Nothing Then
                    Events.AddHandler("LogChanged", value)
                Else
                    ' Later subscribers are chained onto the stored delegate, so one raise calls
                    ' all of them in the order they were added.
                    Events.Item("LogChanged") = CType([Delegate].Combine(cHandler, value), EventHandler)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("LogChanged"), EventHandler)
                If cHandler Is Nothing Then
                    Events.RemoveHandler("LogChanged", value)
                Else
                    ' Delegate.Remove yields Nothing once the last handler is gone, so the next
                    ' AddHandler takes the first branch again.
                    Events.Item("LogChanged") = CType([Delegate].Remove(cHandler, value), EventHandler)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                Dim cHandler As EventHandler = CType(Events.Item("LogChanged"), EventHandler)
                If cHandler IsNot Nothing Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event


#Region "Log"
        Public Overridable Property Log As String
            Get
                ' Reading the log before anything was written creates the builder and returns an
                ' empty string.
                If sbLog Is Nothing Then
                    sbLog = New StringBuilder(1024)
                    Return String.Empty
                Else
                    Return sbLog.ToString
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    sbLog = Nothing
                Else
                    If sbLog Is Nothing Then
                        sbLog = New StringBuilder(1024)
                    End If
                    ' Each entry becomes its own line, such as "Download done" stored as the
                    ' current date and time, " - ", then the text.
                    sbLog.AppendLine(CStr(Date.Now) & " - " & value)
                End If

                ' The event is raised after a clear as well, so a listener that shows the log sees
                ' it empty.
                If Events.Item("LogChanged") IsNot Nothing Then
                    RaiseEvent LogChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property
#End Region 'Log

    End Class
End Namespace
