Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.App
Imports Jallavik.ADR.Core

Namespace App
 Partial Public Class mdiMain
     Inherits System.Windows.Forms.Form
     Implements IGlobalLoggerExtendedListener

#Region " Windows Form Designer generated code "

#End Region

#Region " Notification Events System"

    ' ** Create the delegate object.  First create an instance 
    ' of the delegate object to hold the event: 
    ''' <summary>
    ''' Both delegates are assigned before Subscribe, so the form is a complete listener by the time
    ''' the global logger registers it.
    ''' </summary>
    Public Sub InitializeIndicate()
        ' Reset the clear event listener
        LogClearedDelegate = Sub(sender, e)
                                 ' When the clear arrives on another thread, the same delegate is
                                 ' re-sent through clThreadSafeCalls.Invoke and this pass returns,
                                 ' so the status label and Navibar are only changed after that
                                 ' hand-off.
                                 If clThreadSafeCalls.InvokeRequired Then
                                     clThreadSafeCalls.Invoke(LogClearedDelegate, sender, e)
                                     Return
                                 End If
                                 ' Any exception while blanking the text, help RTF or image is
                                 ' ignored, so a failed clear never propagates back into the
                                 ' logger.
                                 Try
                                     labInfo.Text = String.Empty
                                     Navibar.HelpRTFText = String.Empty
                                     labInfo.Image = Nothing
                                 Catch ex As Exception
                                 End Try
                             End Sub

        ' Reset the notification event listener on the Log to this form as listener
        LogEventTriggeredDelegate = AddressOf myHandler

        ' Subscribe to the Globallogger
        BaseApp.Current.GlobalLogger.Subscribe(Me)
    End Sub

    ''' <summary>
    ''' Get the global logger minimalSeverity
    ''' </summary>
    Public Overloads ReadOnly Property MinimalSeverity() As enGlobalLoggerSeverity Implements IGlobalLoggerExtendedListener.MinimalSeverity
        Get
            ' Notifications below Message severity are not meant for this form.
            Return enGlobalLoggerSeverity.Message
        End Get
    End Property

    ''' <summary>
    ''' Get the Target Area for the extended logger (notification system)
    ''' </summary>
    Public ReadOnly Property TargetArea() As String Implements IGlobalLoggerExtendedListener.TargetArea
        Get
            ' Two target areas in one string, separated by a semicolon.
            Return "Indicate;Indicate.RTF"
        End Get
    End Property

    ''' <summary>
    ''' Get if we should apply or not the maskFormat function
    ''' </summary>
    Public ReadOnly Property ApplyFormatMask() As Boolean Implements IGlobalLoggerExtendedListener.ApplyFormatMask
        Get
            ' Returning False asks the logger not to apply its mask formatting to text sent here.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Declare the extended log event delegate
    ''' </summary>
    Public Property LogEventTriggeredDelegate() As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
        Get
            Return deleLogEventTriggeredDelegate
        End Get
        Protected Set(ByVal value As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs))
            deleLogEventTriggeredDelegate = value
        End Set
    End Property
    Public Property LogClearedDelegate() As EventHandler(Of Framework.EventArgs(Of String)) Implements IGlobalLoggerExtendedListener.LogClearedDelegate
        Get
            Return deleLogClearedDelegate
        End Get
        Protected Set(ByVal value As EventHandler(Of Framework.EventArgs(Of String)))
            deleLogClearedDelegate = value
        End Set
    End Property

#End Region



#Region " Dichiarazioni di tutti i Form figli e delle costanti su tipoOpen "
    Private WithEvents f_frmChildMioArchivio As Jallavik.ADR.Core.frmArchivio
    Public ReadOnly Property frmChildMioArchivio() As Jallavik.ADR.Core.frmArchivio
        Get
            ' A closed MDI child is disposed, so the form is rebuilt whenever the field is empty
            ' or disposed. The caller always gets a live instance, but it is not shown here.
            If (f_frmChildMioArchivio Is Nothing OrElse f_frmChildMioArchivio.IsDisposed) Then
                f_frmChildMioArchivio = New Jallavik.ADR.Core.frmArchivio
                f_frmChildMioArchivio.MdiParent = Me
                f_frmChildMioArchivio.WindowState = FormWindowState.Maximized
            End If
            Return Me.f_frmChildMioArchivio
        End Get
    End Property

    Private WithEvents f_frmMyHome As Jallavik.ADR.Core.frmHome
    Public ReadOnly Property frmMiaHome() As Jallavik.ADR.Core.frmHome
        Get
            If (f_frmMyHome Is Nothing) OrElse f_frmMyHome.IsDisposed Then
                f_frmMyHome = New Jallavik.ADR.Core.frmHome
                ' Unlike the other children, the home form is owned by this window rather than
                ' parented into it, and it opens in Normal state instead of Maximized.
                f_frmMyHome.Owner = Me
                f_frmMyHome.WindowState = FormWindowState.Normal
            End If
            Return Me.f_frmMyHome
        End Get
    End Property

    Private WithEvents f_frmETI As Jallavik.ADR.Core.frmEti
    Public ReadOnly Property frmChildEtichette() As Jallavik.ADR.Core.frmEti
        Get
            If (f_frmETI Is Nothing) OrElse f_frmETI.IsDisposed Then
                f_frmETI = New Jallavik.ADR.Core.frmEti
                f_frmETI.MdiParent = Me
                f_frmETI.WindowState = FormWindowState.Maximized
            End If
            Return Me.f_frmETI
        End Get
    End Property

    Private WithEvents f_frmRSS As Jallavik.ADR.Core.frmRSSViewer
    Public ReadOnly Property frmChildRSS() As Jallavik.ADR.Core.frmRSSViewer
        Get
            If (f_frmRSS Is Nothing) OrElse f_frmRSS.IsDisposed Then
                f_frmRSS = New Jallavik.ADR.Core.frmRSSViewer
                f_frmRSS.MdiParent = Me
                f_frmRSS.WindowState = FormWindowState.Maximized
            End If
            Return Me.f_frmRSS
        End Get
    End Property

    Private WithEvents f_frmAZI As Jallavik.ADR.Core.frmRubrica
    Public ReadOnly Property frmChildRubrica() As Jallavik.ADR.Core.frmRubrica
        Get
            ' Same lazy pattern: rebuilt only when missing or disposed, otherwise the existing
            ' instance is reused.
            If (f_frmAZI Is Nothing) OrElse f_frmAZI.IsDisposed Then
                f_frmAZI = New Jallavik.ADR.Core.frmRubrica
                f_frmAZI.MdiParent = Me
                f_frmAZI.WindowState = FormWindowState.Maximized
            End If
            Return Me.f_frmAZI
        End Get
    End Property

#End Region

#Region " Creazione di tutti i Form figli utilizzando delle Funzioni (public) "
    ''' <summary>
    ''' No reuse check, so every call opens another maximized instance.
    ''' </summary>
    Public Sub NewRifiuto()
        Dim frmR As New frmClass
        frmR.MdiParent = Me
        frmR.WindowState = FormWindowState.Maximized
        frmR.Show()
        boSyncHome = True
    End Sub

    ''' <summary>
    ''' Each call opens a separate search window, even if one is already open.
    ''' </summary>
    Public Sub NewMateria()
        Dim frmONU As New frmCercaONU
        frmONU.MdiParent = Me
        frmONU.WindowState = FormWindowState.Maximized
        frmONU.Show()
        boSyncHome = True
    End Sub

    Public Sub NewReportMateria()
        Dim frmRONU As New frmReportONU
        frmRONU.MdiParent = Me
        frmRONU.WindowState = FormWindowState.Maximized
        frmRONU.Show()
        boSyncHome = True
    End Sub

    ''' <summary>
    ''' Created without a GUIDDoc, unlike the editors opened through OpenCalcolo.
    ''' </summary>
    Public Sub NewCalcolo()
        Dim frmR As New frmEditCalcolo
        frmR.MdiParent = Me
        frmR.WindowState = FormWindowState.Maximized
        frmR.Show()
        boSyncHome = True
    End Sub

#End Region

#Region " Metodi per Gestire l'apertura delle Schede Edit "
    ' aggiunta routine di apertura scheda facendo
    ' il controllo sul Documento spiegato se esiste già un frm aperto.
    ' un unico refrashHomeTop() e la variabile boSyncHome devono essere riportati al main menu
    Public Sub OpenScheda(ByVal gGUID As System.Guid)
        ' An empty GUID opens nothing.
        If gGUID = Guid.Empty Then Exit Sub
        Dim f_ES As frmEditScheda = Nothing
        ' Scans the open children so that each document GUID has at most one editor. The first
        ' match wins.
        For Each x As Form In MdiChildren
            If TypeOf x Is Jallavik.ADR.Core.frmEditScheda Then
                If CType(x, Jallavik.ADR.Core.frmEditScheda).GUIDDoc = gGUID Then
                    f_ES = CType(x, Jallavik.ADR.Core.frmEditScheda)
                    Exit For
                End If
            End If
        Next
        '-Se f_ES=null allora non è aperto nulla e quindi..lo faccio..
        If f_ES Is Nothing Then
            f_ES = New Jallavik.ADR.Core.frmEditScheda
            f_ES.MdiParent = Me
            ' The GUID is set before Show, so it is already in place when the form first appears
            ' and later OpenScheda calls can match it.
            f_ES.GUIDDoc = gGUID
            f_ES.WindowState = FormWindowState.Maximized
            f_ES.Show()
        Else
            '-Se è già aperto allora lo porto al massimo..come da disegno...
            BaseApp.ForcedShowForm(CType(f_ES, Form))
        End If
    End Sub

    ' aggiunta routine di apertura SCHEDA DI CALCOLO facendo
    ' il controllo sul Documento spiegato se esiste già un frm aperto.
    ' un unico refrashHomeTop() e la variabile boSyncHome devono essere riportati al main menu
    Public Sub OpenCalcolo(ByVal gGUID As System.Guid)
        ' An empty GUID opens nothing.
        If gGUID = Guid.Empty Then Exit Sub
        Dim f_C As frmEditCalcolo = Nothing
        ' Same single-editor rule as OpenScheda, matched on frmEditCalcolo.GUIDDoc.
        For Each x As Form In MdiChildren
            If TypeOf x Is Jallavik.ADR.Core.frmEditCalcolo Then
                If CType(x, Jallavik.ADR.Core.frmEditCalcolo).GUIDDoc = gGUID Then
                    f_C = CType(x, Jallavik.ADR.Core.frmEditCalcolo)
                    Exit For
                End If
            End If
        Next
        '-Se f_C=null allora non è aperto nulla e quindi..lo faccio..
        If f_C Is Nothing Then
            f_C = New Jallavik.ADR.Core.frmEditCalcolo
            f_C.MdiParent = Me
            ' The GUID is assigned before Show, for the same reason as in OpenScheda.
            f_C.GUIDDoc = gGUID
            f_C.WindowState = FormWindowState.Maximized
            f_C.Show()
        Else
            '-Se è già aperto allora lo porto al massimo..come da disegno...
            BaseApp.ForcedShowForm(CType(f_C, Form))
        End If
    End Sub
#End Region

End Class
End Namespace
