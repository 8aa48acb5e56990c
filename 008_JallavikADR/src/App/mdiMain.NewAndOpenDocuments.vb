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





#End Region



#Region " Dichiarazioni di tutti i Form figli e delle costanti su tipoOpen "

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




#End Region

#Region " Creazione di tutti i Form figli utilizzando delle Funzioni (public) "
    ''' <summary>
    ''' Opens the waste classification wizard (CALVIVAN search), a window of ADR's forms reached by name.
    ''' </summary>
    Public Sub NewRifiuto()
        ' The wizard hands back what it saved: a waste sheet, or a classification (Doc.CLA of its Doc), each opened
        ' in its own window
        Dim cSaved = NewDocumentArgs("docScheda.Wizard.CALVIVAN")
        If cSaved IsNot Nothing Then Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenDOC(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs(cSaved.Object, cSaved.ObjectParent, cSaved.ObjectGUID, cSaved.Parameters))
        boSyncHome = True
    End Sub

    ''' <summary>
    ''' Opens the materia wizard (ONU search), a window of ADR's forms reached by name.
    ''' </summary>
    Public Sub NewMateria()
        OpenScheda(NewDocument("docScheda.Wizard.ONU"))
        boSyncHome = True
    End Sub

    Public Sub NewReportMateria()
        Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenDOC(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("Materia", Global.Jallavik.Framework.Core.StringExtensions.CreateGuid("Materia")))
        boSyncHome = True
    End Sub

    ''' <summary>
    ''' A new exemption calculation: the document's property window makes it (code, date, company), then the
    ''' calculation opens on it, as OpenCalcolo opens a saved one.
    ''' </summary>
    Public Sub NewCalcolo()
        OpenCalcolo(NewDocument("DocEsenzione"))
        boSyncHome = True
    End Sub

    ''' <summary>
    ''' Makes a new document of a kind ("DocEsenzione") in its property window; the window hands back the GUID
    ''' of the document it saved. Guid.Empty when the window was cancelled or could not open (the program's
    ''' message then says why).
    ''' </summary>
    Public Function NewDocument(ByVal sObject As String) As Guid
        Dim cSaved = NewDocumentArgs(sObject)
        Return If(cSaved Is Nothing, Guid.Empty, cSaved.ObjectGUID)
    End Function

    ''' <summary>
    ''' What the property window or wizard of NewDocument names as saved (its kind, parent and GUID); Nothing
    ''' when it was cancelled or could not open.
    ''' </summary>
    Public Function NewDocumentArgs(ByVal sObject As String) As Global.Jallavik.Framework.UI.FormManager.Events.OpenProFormEventArgs
        Dim cArgs As New Global.Jallavik.Framework.UI.FormManager.Events.OpenProFormEventArgs(sObject)
        Dim cPro = Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenPRO(cArgs)
        If Not cPro.Item1 Then BaseApp.Current.EventMan.Display()
        If cPro.Item1 AndAlso cArgs.FormResult = DialogResult.OK AndAlso TypeOf cPro.Item2 Is Global.Jallavik.Framework.UI.FormManager.Interfaces.IFormManagerSupport(Of Global.Jallavik.Framework.UI.FormManager.Events.OpenProFormEventArgs) Then
            Dim cSaved = CType(cPro.Item2, Global.Jallavik.Framework.UI.FormManager.Interfaces.IFormManagerSupport(Of Global.Jallavik.Framework.UI.FormManager.Events.OpenProFormEventArgs)).Parameters
            If cSaved.ObjectGUID <> Guid.Empty Then Return cSaved
        End If
        Return Nothing
    End Function

#End Region

#Region " Metodi per Gestire l'apertura delle Schede Edit "
    ' aggiunta routine di apertura scheda facendo
    ' il controllo sul Documento spiegato se esiste già un frm aperto.
    ' un unico refrashHomeTop() e la variabile boSyncHome devono essere riportati al main menu
    Public Sub OpenScheda(ByVal gGUID As System.Guid)
        ' An empty GUID opens nothing.
        If gGUID = Guid.Empty Then Exit Sub
        Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenDOC(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("docScheda", gGUID))
    End Sub

    ' aggiunta routine di apertura SCHEDA DI CALCOLO facendo
    ' il controllo sul Documento spiegato se esiste già un frm aperto.
    ' un unico refrashHomeTop() e la variabile boSyncHome devono essere riportati al main menu
    Public Sub OpenCalcolo(ByVal gGUID As System.Guid)
        ' An empty GUID opens nothing.
        If gGUID = Guid.Empty Then Exit Sub
        Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenDOC(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DocEsenzione", gGUID))
    End Sub
#End Region

End Class
End Namespace
