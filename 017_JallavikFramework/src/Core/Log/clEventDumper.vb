' Builds a plain-text diagnostic report and a key/value snapshot of the running application, the
' machine, the current Windows and framework users, and the last error held by the application's
' event manager. GetDump writes fixed sections in a set order, each through proInfoAppTitle and
' proInfoAppData. These two methods share the iTitle and iData counters, so every title is
' numbered and every line with a value gets a "title.item" prefix. Open forms that implement
' IGlobalLoggerDumper are collected while the forms are listed, and their content is appended in
' the last section. GetSystemInformation collects a smaller set into a dictionary instead of text,
' and both methods pass connection strings through HideConnectionSecrets before recording them.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Structures
Imports System.Diagnostics
Imports System.Text
Imports System.Reflection
Imports Jallavik.Framework.Core.Time
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Data.Sql
Imports System.Security.Principal
Imports Jallavik.Framework.Core.Collections

Namespace Jallavik.Framework.Core.Log
    ''' <summary>
    ''' The numbering counters are instance fields, so a dump's numbers are correct only because
    ''' GetDump resets them before writing. Subclasses can override the two formatting methods to
    ''' change the layout while the section sequence stays the same.
    ''' </summary>
    Public Class clEventDumper
        Implements IDisposable
        'serve per avere la conta dei titoli (proD sotto)
        Private iTitle As Integer = 0
        ''' <summary>
        ''' Counts the lines with a value under the current title. Every new title resets it to 0,
        ''' so the first such line after title 3 is labelled "3.1".
        ''' </summary>
        Private iData As Integer = 0
        ''' <summary>
        ''' Width in characters of the dash rule drawn under every title.
        ''' </summary>
        Private Const SIZE_TITLE As Byte = 80

        ''' <summary>
        ''' The whole report is built inside one Try. Sections that are likely to fail have their
        ''' own inner Try so the dump can continue past them. Any other exception stops the
        ''' remaining sections, but the text gathered so far is kept. The Finally block appends
        ''' "EOF", so every returned report ends with that marker, even one cut short by an error.
        ''' </summary>
        Public Function GetDump() As String
            Dim sRes As New System.Text.StringBuilder(1024)

            Try
                ' Stays Nothing unless some open form implements the dumper interface. It is
                ' filled in the forms section and read in the final logs section, so the forms
                ' must be listed before the logs section runs.
                Dim lisDumper As List(Of IGlobalLoggerDumper) = Nothing
#Region "INFO APPLICAZIONE"
                ' Resetting here makes each call on the same instance start its numbering again at
                ' (1).
                iTitle = 0
                iData = 0
                proInfoAppTitle(sRes, "Application Data")
                proInfoAppData(sRes, "Assembly Name", My.Application.Info.AssemblyName)
                proInfoAppData(sRes, "Company Name", My.Application.Info.CompanyName)
                proInfoAppData(sRes, "Directory Path", My.Application.Info.DirectoryPath)

                ' The product name comes from the application object's public name, not from the
                ' assembly metadata.
                proInfoAppData(sRes, "Product Name", BaseApp.Current.PublicName)

                proInfoAppData(sRes, "Version", My.Application.Info.Version.ToString)
                proInfoAppData(sRes, "Culture", My.Application.Culture.ToString)
                proInfoAppData(sRes, "UI Culture", My.Application.UICulture.ToString)
                ' Only the profile line depends on the key being non-empty. In both branches the
                ' connection string is looked up through BaseApp.Current with ConnectionKey, and
                ' its password entries are stripped before it is written.
                If Not String.IsNullOrEmpty(BaseApp.Current.ConnectionKey) Then
                    proInfoAppData(sRes, "Connection Profile", BaseApp.Current.ConnectionKey)
                    proInfoAppData(sRes, "Connection", HideConnectionSecrets(BaseApp.Current(BaseApp.Current.ConnectionKey).MyConnection.ConnectionString))
                Else
                    proInfoAppData(sRes, "Connection", HideConnectionSecrets(BaseApp.Current(BaseApp.Current.ConnectionKey).MyConnection.ConnectionString))
                End If
                proInfoAppData(sRes, "Command Line", Environment.CommandLine)
                ' CStr turns the version values into text because proInfoAppData takes a String
                ' value.
                proInfoAppData(sRes, "Database version", CStr(BaseApp.Current(BaseApp.Current.ConnectionKey).Version))
                proInfoAppData(sRes, "Required database version", CStr(BaseApp.Current(BaseApp.Current.ConnectionKey).VersionRequired))

                proInfoAppTitle(sRes, "Computer Data")
                ' Shown as "available / total", both figures in bytes as reported by
                ' My.Computer.Info.
                proInfoAppData(sRes, "Physical Memory", My.Computer.Info.AvailablePhysicalMemory & " / " & My.Computer.Info.TotalPhysicalMemory)
                proInfoAppData(sRes, "Virtual Memory", My.Computer.Info.AvailableVirtualMemory & " / " & My.Computer.Info.TotalVirtualMemory)
                proInfoAppData(sRes, "OS Full Name", My.Computer.Info.OSFullName)
                proInfoAppData(sRes, "OS Platform", My.Computer.Info.OSPlatform)
                proInfoAppData(sRes, "OS Version", My.Computer.Info.OSVersion)
                proInfoAppData(sRes, "Name", My.Computer.Name)
                proInfoAppData(sRes, ".NET Framework Name", BaseApp.Current.EventMan.NETProductName)
                proInfoAppData(sRes, ".NET Framework Version", BaseApp.Current.EventMan.NETProductVersion)
                ' When there is no version object the value is empty, so proInfoAppData writes the
                ' label alone without a number.
                proInfoAppData(sRes, "Internet Explorer Version", If(BaseApp.Current.EventMan.IEVersion IsNot Nothing, BaseApp.Current.EventMan.IEVersion.ToString(), String.Empty))
                ' Has its own Try so a failure while enumerating server instances does not abort
                ' the dump. The title is written first, so it stays in the report even if nothing
                ' follows it.
                Try
                    proInfoAppTitle(sRes, "SQL Server Data")
                    Dim lisSQLServer As IList(Of clSQLServerInfo) = New clEmbeddedSQLInstall().EnumerateSQLServerInfo()
                    If Not (lisSQLServer Is Nothing) AndAlso lisSQLServer.Count > 0 Then
                        For Each SQLServer As clSQLServerInfo In lisSQLServer
                            proInfoAppData(sRes, "Server", SQLServer.Server)
                            proInfoAppData(sRes, "Instance Name", SQLServer.InstanceName)
                            proInfoAppData(sRes, "Version", SQLServer.Version.ToString)
                            proInfoAppData(sRes, "Edition", SQLServer.Edition)
                            proInfoAppData(sRes, "Complete Version", SQLServer.CompleteVersion)
                            ' An empty field and value write just a tab, which leaves a blank
                            ' separator line between instances.
                            proInfoAppData(sRes, String.Empty, String.Empty)
                        Next
                    Else
                        ' The value is empty, so this message appears as an unnumbered line.
                        proInfoAppData(sRes, "Cannot find data", String.Empty)
                    End If
                Catch ex As Exception
                    'ok andiamo avanti
                End Try

                ' Declared outside the Try so the Finally block can reach it. Only an identity
                ' obtained here from GetCurrent is owned and disposed; the thread principal's
                ' identity is left alone.
                Dim objOwnedIdentity As WindowsIdentity = Nothing
                Try
                    proInfoAppTitle(sRes, "User Data")
                    Dim objSiteIdentity As WindowsIdentity = Nothing
                    ' The thread principal is preferred when it is an authenticated
                    ' WindowsIdentity. Otherwise the report falls back to the Windows identity of
                    ' the process session.
                    If Threading.Thread.CurrentPrincipal.Identity.IsAuthenticated AndAlso TypeOf (Threading.Thread.CurrentPrincipal.Identity) Is WindowsIdentity Then
                        objSiteIdentity = DirectCast(Threading.Thread.CurrentPrincipal.Identity, WindowsIdentity)
                        proInfoAppData(sRes, "Identity", "Current Thread")
                    Else
                        objOwnedIdentity = WindowsIdentity.GetCurrent
                        objSiteIdentity = objOwnedIdentity
                        proInfoAppData(sRes, "Identity", "Current Windows Session")
                    End If

                    If Not (objSiteIdentity Is Nothing) Then
                        ' The Boolean is converted to the text "True" or "False" when it is passed
                        ' as the String value.
                        proInfoAppData(sRes, "Is Authenticated", objSiteIdentity.IsAuthenticated)
                        If objSiteIdentity.IsAuthenticated Then
                            proInfoAppData(sRes, "Name", objSiteIdentity.Name)
                            proInfoAppData(sRes, "Authentication Type:", objSiteIdentity.AuthenticationType)
                            proInfoAppData(sRes, "Is Anonymous", objSiteIdentity.IsAnonymous)
                            proInfoAppData(sRes, "Is Guest", objSiteIdentity.IsGuest)
                            proInfoAppData(sRes, "Is System", objSiteIdentity.IsSystem)
                            proInfoAppData(sRes, "Owner SID", objSiteIdentity.Owner.ToString)
                            proInfoAppData(sRes, "User SID", objSiteIdentity.User.ToString)
                            proInfoAppData(sRes, "Impersonation Level", objSiteIdentity.ImpersonationLevel.ToString)

                            ' Groups are written as unnumbered lines because their value is empty.
                            ' Each line shows the group reference's ToString text.
                            proInfoAppTitle(sRes, "User Groups")
                            For Each objUserGroup As IdentityReference In objSiteIdentity.Groups
                                proInfoAppData(sRes, objUserGroup.ToString, String.Empty)
                            Next objUserGroup
                        End If
                    End If

                Catch ex As Exception
                    'ok andiamo avanti
                Finally
                    ' Only the identity created by GetCurrent is disposed here, whether the
                    ' section finished or threw.
                    If Not (objOwnedIdentity Is Nothing) Then
                        objOwnedIdentity.Dispose()
                    End If
                End Try
#End Region

#Region "INFO UTENTE ATTUALE"

                ' The framework user sections are written only when the event manager is set to
                ' use framework users.
                If (BaseApp.Current.EventMan.UseFrameworkUsers) Then
                    'pubblico le autorizzazioni utente
                    If (Not clUtente.CurrentUser Is Nothing AndAlso clUtente.CurrentUser.IsSync) Then
                        proInfoAppTitle(sRes, "Jallavik Framework User Data")
                        proInfoAppData(sRes, "GUID", clUtente.CurrentUser.UserGUID.ToString())
                        proInfoAppData(sRes, "Owner GUID", clUtente.CurrentUser.OwnerGUID.ToString())
                        proInfoAppData(sRes, "Is Logged", clUtente.CurrentUser.IsLogged)
                        proInfoAppData(sRes, "Username", clUtente.CurrentUser("CI", String.Empty))
                        proInfoAppData(sRes, "Role", clUtente.CurrentUser.Ruolo.ToString)
                        ' Appending a space makes the value non-empty, so the line is always
                        ' numbered and labelled, even when the stored value is empty.
                        proInfoAppData(sRes, "Is Internal", clUtente.CurrentUser("SYS", String.Empty) & " ")
                        proInfoAppData(sRes, "Name", clUtente.CurrentUser("Nominativo", String.Empty) & " ")
                        proInfoAppData(sRes, "Login Date", clUtente.CurrentUser.UltimoAccesso.ToString())

                        ' The three builders are created lazily, so a header appears only when at
                        ' least one authorization of that kind exists.
                        Dim sGranted As StringBuilder = Nothing
                        Dim sDenied As StringBuilder = Nothing
                        Dim sNotApplicable As StringBuilder = Nothing

                        For Each objAutorizzazione As clAutorizzazioneUtente In clUtente.CurrentUser.ListaAutorizzazioni()
                            Select Case objAutorizzazione.Valore
                                Case enValoreAutorizzazione.Consenti
                                    If (sGranted Is Nothing) Then
                                        sGranted = New StringBuilder(1024)
                                        ' The title number is taken from the shared iTitle when
                                        ' the builder is created, not when its text is appended.
                                        ' For example, if the first authorization is granted and
                                        ' the second denied, GRANTED gets number n and DENIED gets
                                        ' n+1, yet DENIED is printed first.
                                        proInfoAppTitle(sGranted, "Authorizations GRANTED")
                                    End If

                                    proInfoAppData(sGranted, objAutorizzazione.ToString, String.Empty)
                                Case enValoreAutorizzazione.Nega
                                    If (sDenied Is Nothing) Then
                                        sDenied = New StringBuilder(1024)
                                        proInfoAppTitle(sDenied, "Authorizations DENIED")
                                    End If

                                    proInfoAppData(sDenied, objAutorizzazione.ToString, String.Empty)
                                Case enValoreAutorizzazione.NonApplicato
                                    If (sNotApplicable Is Nothing) Then
                                        sNotApplicable = New StringBuilder(1024)
                                        proInfoAppTitle(sNotApplicable, "Authorizations NOT APPLIED")
                                    End If

                                    proInfoAppData(sNotApplicable, objAutorizzazione.ToString, String.Empty)
                            End Select
                        Next

                        ' The sections are appended in this order: denied, then granted, then not
                        ' applied, whatever order they were created in.
                        If Not sDenied Is Nothing Then
                            sRes.Append(sDenied.ToString)
                        End If

                        If Not sGranted Is Nothing Then
                            sRes.Append(sGranted.ToString)
                        End If

                        If Not sNotApplicable Is Nothing Then
                            sRes.Append(sNotApplicable.ToString)
                        End If
                    End If
                    ' Requires both a system user and a synchronised current user. Each system
                    ' rule becomes one unnumbered line ending with its value name in upper case.
                    If Not (clUtente.SystemUser Is Nothing) AndAlso Not (clUtente.CurrentUser Is Nothing) AndAlso clUtente.CurrentUser.IsSync Then
                        proInfoAppTitle(sRes, "System Rules")

                        For Each objAutorizzazione As clAutorizzazioneUtente In clUtente.SystemUser.ListaAutorizzazioni()
                            proInfoAppData(sRes, objAutorizzazione.ToString & " - " & objAutorizzazione.Valore.ToString().ToUpper(), String.Empty)
                        Next objAutorizzazione
                    End If

                End If
#End Region

#Region "INFO ERRORE"

                ' Every line in this section reads from the event manager's LastError record.
                proInfoAppTitle(sRes, "Error")

                proInfoAppData(sRes, "Date Stamp", BaseApp.Current.EventMan.LastError.dtStamp.ToString())
                proInfoAppData(sRes, "ID", BaseApp.Current.EventMan.LastError.IDRif.ToString())

                proInfoAppData(sRes, "Title WIN", BaseApp.Current.EventMan.LastError.TitleWIN)
                proInfoAppData(sRes, "Title Prompt", BaseApp.Current.EventMan.LastError.TitlePrompt)
                proInfoAppData(sRes, "Original Prompt", BaseApp.Current.EventMan.LastError.OriginalPrompt)
                ' The label gets a single-space value so it is numbered. The prompt itself follows
                ' on its own unnumbered line, so text that spans several lines is kept intact.
                proInfoAppData(sRes, "Displayed Prompt", " ")
                proInfoAppData(sRes, BaseApp.Current.EventMan.LastError.DisplayedPrompt, String.Empty)
                proInfoAppData(sRes, "Button Pressed", BaseApp.Current.EventMan.LastError.ButtonPressed.ToString)
                proInfoAppData(sRes, "WIN Style", BaseApp.Current.EventMan.LastError.WinStyle.ToString)
                proInfoAppData(sRes, "Severity", BaseApp.Current.EventMan.LastError.Severity.ToString)
                ' Same pattern as the prompt: a numbered label, then the raw debug text on the
                ' next line.
                proInfoAppData(sRes, "Debug Info", " ")
                proInfoAppData(sRes, BaseApp.Current.EventMan.LastError.DebugInfo, String.Empty)
                proInfoAppData(sRes, "Area", BaseApp.Current.EventMan.LastError.Area)

                ' Walks the exception and its inner chain, writing one block of details per
                ' exception.
                If Not BaseApp.Current.EventMan.LastError.LastException Is Nothing Then
                    Dim ex As Exception = BaseApp.Current.EventMan.LastError.LastException
                    Dim iNumException As Integer = 0
                    proInfoAppTitle(sRes, "Exception")
                    Try
                        While Not ex Is Nothing
                            proInfoAppData(sRes, "Type", ex.GetType.ToString)
                            proInfoAppData(sRes, "Message", ex.Message)
                            proInfoAppData(sRes, "TargetSite", ex.TargetSite.ToString)
                            proInfoAppData(sRes, "Source", ex.Source)
                            ' The extra detail text built by the event manager is written as an
                            ' unnumbered line under the standard fields.
                            proInfoAppData(sRes, BaseApp.Current.EventMan.OnExceptionAppendDetail(ex, Nothing), String.Empty)
                            proInfoAppData(sRes, "Stack Trace", " ")
                            proInfoAppData(sRes, ex.StackTrace, String.Empty)
                            'ciclo fra tutte le inner exceptions
                            ex = ex.InnerException
                            If Not ex Is Nothing Then
                                proInfoAppTitle(sRes, "Inner Exception")
                                iNumException += 1
                            End If

                            ' Caps the walk. When the 101st inner exception is reached, the
                            ' counter becomes 101, its title is written, then the count is printed
                            ' and the loop ends without its details.
                            If (iNumException > 100) Then
                                'evito di incappare in evnetuali anelli
                                proInfoAppData(sRes, "Too Many Exceptions!!", iNumException.ToString)
                                ex = Nothing
                            End If
                        End While
                    Catch ex_ As Exception
                        'ok andiamo avanti
                    End Try
                End If

                ' This is the stack of the thread calling GetDump, not the stack of the recorded
                ' error.
                proInfoAppTitle(sRes, "Current System.Environment.StackTrace")
                proInfoAppData(sRes, Environment.StackTrace, String.Empty)
#End Region

                proInfoAppTitle(sRes, "Application Forms")
                ' Each form is written with its Name as the label and its caption as the value; a
                ' form with an empty caption gives an unnumbered line.
                For Each objForm As Form In Application.OpenForms
                    proInfoAppData(sRes, objForm.Name, objForm.Text)

                    'se la form implementa il logger dumper, lo inserisco nella lista
                    If TypeOf (objForm) Is IGlobalLoggerDumper Then
                        If (lisDumper Is Nothing) Then
                            lisDumper = New List(Of IGlobalLoggerDumper) From {objForm}
                        Else
                            lisDumper.Add(objForm)
                        End If
                    End If
                Next objForm

#Region "Event Manager Session Data"
                proInfoAppTitle(sRes, "Event Manager Session Activity")
                ' The counter values are converted to text when they are passed as the String
                ' value.
                proInfoAppData(sRes, "Generated", BaseApp.Current.EventMan.CounterGenerated)
                proInfoAppData(sRes, "Saved", BaseApp.Current.EventMan.CounterSaved)
                proInfoAppData(sRes, "Displayed", BaseApp.Current.EventMan.CounterDisplayed)
                proInfoAppData(sRes, "Security Errors", BaseApp.Current.EventMan.CounterAccessErrors)
                proInfoAppData(sRes, "Handled Exceptions", BaseApp.Current.EventMan.CounterExHandled)
                proInfoAppData(sRes, "Unhandled Exceptions", BaseApp.Current.EventMan.CounterExUnHandled)
#End Region

#Region "Dll Version"
                proInfoAppTitle(sRes, "Assembly List")

                ' Only DLLs directly in the application directory are listed, not those in
                ' subfolders.
                For Each sFile As String In IO.Directory.GetFiles(My.Application.Info.DirectoryPath, "*.dll")
                    Try
                        ' LoadFile loads each file into the current process to read its name and
                        ' version. A file that cannot be loaded as an assembly is caught and
                        ' written as its bare path.
                        Dim objAsm As Assembly = Assembly.LoadFile(sFile)
                        If (Not objAsm Is Nothing) Then
                            Dim objFileName As AssemblyName = objAsm.GetName

                            If Not (objFileName Is Nothing) Then
                                proInfoAppData(sRes, objFileName.Name, objFileName.Version.ToString)
                            End If
                        End If
                    Catch ex As Exception
                        proInfoAppData(sRes, sFile, String.Empty)
                    End Try
                Next sFile

#End Region

#Region "Threads"
                proInfoAppTitle(sRes, "Application Threads")
                Try
                    ' The whole section shares one Try, so an error while reading any thread
                    ' property ends the thread list, but the dump continues. Each thread block
                    ' ends with a blank line.
                    Dim objThreads As ProcessThreadCollection = Process.GetCurrentProcess.Threads
                    proInfoAppData(sRes, Process.GetCurrentProcess.ProcessName, String.Empty)
                    For Each objThread As ProcessThread In objThreads
                        proInfoAppData(sRes, "ID", objThread.Id)
                        proInfoAppData(sRes, "Base Priority", objThread.BasePriority)
                        proInfoAppData(sRes, "Current Priority", objThread.CurrentPriority)
                        proInfoAppData(sRes, "Start Time", objThread.StartTime.ToString())
                        proInfoAppData(sRes, "Thread State", objThread.ThreadState.ToString)
                        proInfoAppData(sRes, "Total Processor Time (seconds)", objThread.TotalProcessorTime.TotalSeconds.ToString)
                        proInfoAppData(sRes, "User Processor Time (seconds)", objThread.UserProcessorTime.TotalSeconds.ToString)
                        proInfoAppData(sRes, String.Empty, String.Empty)
                    Next objThread
                Catch ex As Exception

                End Try

#End Region

#Region "Processes"
                proInfoAppTitle(sRes, "Local Processes")
                Try
                    ' The inner Try has no Catch: its Finally disposes the current Process, and
                    ' any exception goes to the outer Catch, leaving the remaining processes
                    ' unlisted.
                    For Each objProcess As Process In Process.GetProcesses()
                        Try
                            proInfoAppData(sRes, objProcess.ProcessName, String.Empty)
                            proInfoAppData(sRes, "ID", objProcess.Id)
                            proInfoAppData(sRes, "Responding", objProcess.Responding.ToString)
                            proInfoAppData(sRes, "Start Time", objProcess.StartTime.ToString())
                            ' The appended space keeps the line numbered when a process has no
                            ' window title.
                            proInfoAppData(sRes, "Main Window Title", objProcess.MainWindowTitle & " ")
                            proInfoAppData(sRes, "Total Processor Time", objProcess.TotalProcessorTime.ToString)
                            proInfoAppData(sRes, String.Empty, String.Empty)
                        Finally
                            objProcess.Dispose()
                        End Try
                    Next
                Catch ex As Exception

                End Try
#End Region

#Region "CURRENT USER CONFIGURATION"
                If (BaseApp.Current.EventMan.UseFrameworkUsers) Then
                    If Not (clUtente.CurrentUser Is Nothing) AndAlso clUtente.CurrentUser.IsSync Then
                        ' The export may return Nothing or an empty array; both cases skip the
                        ' section entirely.
                        Dim dtrOptions As DataRow() = clUtente.CurrentUser.EsportaConfigurazione(String.Empty, DataViewRowState.None)

                        If Not dtrOptions Is Nothing AndAlso dtrOptions.Count > 0 Then
                            proInfoAppTitle(sRes, "User Configuration")
                            For Each row As DataRow In dtrOptions
                                ' Each configuration row becomes its own numbered title, built
                                ' from its ID and Dato columns, followed by its Valore text as an
                                ' unnumbered line.
                                proInfoAppTitle(sRes, row("ID").ToString & " - " & row("Dato").ToString)
                                proInfoAppData(sRes, row("Valore").ToString, String.Empty)
                            Next
                        End If
                    End If

                    If Not (clUtente.SystemUser Is Nothing) AndAlso Not (clUtente.CurrentUser Is Nothing) AndAlso clUtente.CurrentUser.IsSync Then
                        Dim dtrOptions As DataRow() = clUtente.SystemUser.EsportaConfigurazione(String.Empty, DataViewRowState.None)

                        If Not dtrOptions Is Nothing AndAlso dtrOptions.Count > 0 Then
                            proInfoAppTitle(sRes, "System User Configuration")
                            For Each row As DataRow In dtrOptions
                                proInfoAppTitle(sRes, row("ID").ToString & " - " & row("Dato").ToString)
                                proInfoAppData(sRes, row("Valore").ToString, String.Empty)
                            Next
                        End If
                    End If
                End If
#End Region

#Region "GLOBAL LOGS"
                ' Written last, using the dumpers gathered from the open forms: a title from each
                ' dumper, then its content as an unnumbered block.
                If Not (lisDumper Is Nothing) AndAlso lisDumper.Count > 0 Then
                    proInfoAppTitle(sRes, "Logs")
                    For Each objDumper As IGlobalLoggerDumper In lisDumper
                        If Not objDumper Is Nothing Then
                            proInfoAppTitle(sRes, objDumper.DumpTitle)
                            proInfoAppData(sRes, objDumper.DumpContent, String.Empty)
                        End If
                    Next objDumper
                End If
#End Region
            Catch ex As Exception
                ' Runs only when an exception escapes the sections. It keeps the partial report
                ' and appends a separator and the exception text.
                sRes.AppendLine()
                sRes.AppendLine("----")
                sRes.AppendLine()
                sRes.AppendFormat("Durante la generazione di questo log si sono verificate ulteriori eccezioni: {0}", ex.ToString)
            Finally
                ' Runs in every case, so the report always ends with "EOF".
                sRes.AppendLine("EOF")
            End Try
            Return sRes.ToString
        End Function

        ''' <summary>
        ''' Keys are the text of the source expressions, and values keep their native types
        ''' (numbers, Booleans, a nested dictionary) instead of text. The body shares one Try with
        ''' an empty Catch, so a failure returns the dictionary with whatever entries were added
        ''' before it. Every key is distinct, so Add does not throw on a duplicate key.
        ''' </summary>
        Public Function GetSystemInformation() As IDictionary(Of String, Object)

            Dim dicRes As Dictionary(Of String, Object) = New Dictionary(Of String, Object)(35)

            Try
                dicRes.Add("Now.UTCUnixTimeStamp", Now.FromDateTimeToUTCUnixTimeStamp())

                dicRes.Add("My.Application.Info.AssemblyName", My.Application.Info.AssemblyName)
                dicRes.Add("My.Application.Info.CompanyName", My.Application.Info.CompanyName)
                dicRes.Add("My.Application.Info.DirectoryPath", My.Application.Info.DirectoryPath)

                dicRes.Add("My.Application.Info.ProductName", BaseApp.Current.PublicName)

                dicRes.Add("My.Application.Info.Version.ToString", My.Application.Info.Version.ToString)
                dicRes.Add("My.Application.Culture.ToString", My.Application.Culture.ToString)
                dicRes.Add("My.Application.UICulture.ToString", My.Application.UICulture.ToString)

                If Not String.IsNullOrEmpty(BaseApp.Current.ConnectionKey) Then
                    dicRes.Add("BaseApp.Current.ConnectionKey", BaseApp.Current.ConnectionKey)
                    dicRes.Add("BaseApp.Current.ConnectionMan.MyConnection.ConnectionString", HideConnectionSecrets(BaseApp.Current(BaseApp.Current.ConnectionKey).MyConnection.ConnectionString))
                Else
                    dicRes.Add("BaseApp.Current.ConnectionMan.MyConnection.ConnectionString", HideConnectionSecrets(BaseApp.Current(BaseApp.Current.ConnectionKey).MyConnection.ConnectionString))
                End If

                ' Unlike GetDump, the version values are stored as they are, without conversion to
                ' text.
                dicRes.Add("BaseApp.Current.EventMan.DBVersion", BaseApp.Current(BaseApp.Current.ConnectionKey).Version)
                dicRes.Add("BaseApp.Current.EventMan.DBVersionRequired", BaseApp.Current(BaseApp.Current.ConnectionKey).VersionRequired)
                dicRes.Add("BaseApp.Current.EventMan.NETProductName", BaseApp.Current.EventMan.NETProductName)
                dicRes.Add("BaseApp.Current.EventMan.NETProductVersion", BaseApp.Current.EventMan.NETProductVersion)
                ' CObj gives both branches of If the common type Object, so either the version
                ' object or an empty string can be stored.
                dicRes.Add("BaseApp.Current.EventMan.IEVersion.ToString", If(BaseApp.Current.EventMan.IEVersion IsNot Nothing, CObj(BaseApp.Current.EventMan.IEVersion), String.Empty))

                dicRes.Add("My.Computer.Info.Name", My.Computer.Name)
                dicRes.Add("My.Computer.Info.TotalPhysicalMemory", My.Computer.Info.TotalPhysicalMemory)
                dicRes.Add("My.Computer.Info.TotalVirtualMemory", My.Computer.Info.TotalVirtualMemory)
                dicRes.Add("My.Computer.Info.OSFullName", My.Computer.Info.OSFullName)
                dicRes.Add("My.Computer.Info.OSPlatform", My.Computer.Info.OSPlatform)
                dicRes.Add("My.Computer.Info.OSVersion", My.Computer.Info.OSVersion)

                Dim iScreenCount As Integer = Screen.AllScreens.Count()

                dicRes.Add("Screen.AllScreens.Count", iScreenCount)
                dicRes.Add("Screen.PrimaryScreen.DeviceName", Screen.PrimaryScreen.DeviceName)
                dicRes.Add("Screen.PrimaryScreen.Bounds.Width", Screen.PrimaryScreen.Bounds.Width)
                dicRes.Add("Screen.PrimaryScreen.Bounds.Height", Screen.PrimaryScreen.Bounds.Height)

                dicRes.Add("Environment.CommandLine", Environment.CommandLine)
                dicRes.Add("Environment.HasShutdownStarted", Environment.HasShutdownStarted)
                dicRes.Add("Environment.Is64BitOperatingSystem", Environment.Is64BitOperatingSystem)
                dicRes.Add("Environment.Is64BitProcess", Environment.Is64BitProcess)
                dicRes.Add("Environment.ProcessorCount", Environment.ProcessorCount)
                dicRes.Add("Environment.UserDomainName", Environment.UserDomainName)
                dicRes.Add("Environment.UserInteractive", Environment.UserInteractive)
                dicRes.Add("Environment.UserName", Environment.UserName)

                ' Each instance becomes a nested dictionary keyed by position, and the count key
                ' is written as 0 when no instances are found.
                Dim lisSQLServer As IList(Of clSQLServerInfo) = New clEmbeddedSQLInstall().EnumerateSQLServerInfo()

                If Not (lisSQLServer Is Nothing) AndAlso lisSQLServer.Count > 0 Then
                    dicRes.Add("lisSQLServer.Count", lisSQLServer.Count)

                    Dim iIndex = 0
                    For Each objSQLServer As clSQLServerInfo In lisSQLServer
                        Dim dicSQLInfo As Dictionary(Of String, Object) = New Dictionary(Of String, Object)(5)
                        dicSQLInfo.Add("Server", objSQLServer.Server)
                        dicSQLInfo.Add("InstanceName", objSQLServer.InstanceName)
                        dicSQLInfo.Add("Version.ToString", objSQLServer.Version.ToString)
                        dicSQLInfo.Add("Edition", objSQLServer.Edition)
                        dicSQLInfo.Add("CompleteVersion", objSQLServer.CompleteVersion)
                        ' For example, two instances produce the keys "lisSQLServer(0)" and
                        ' "lisSQLServer(1)", next to "lisSQLServer.Count" = 2.
                        dicRes.Add("lisSQLServer(" & iIndex & ")", dicSQLInfo)
                        iIndex = iIndex + 1
                    Next
                Else
                    dicRes.Add("lisSQLServer.Count", 0)
                End If
            Catch ex As Exception

            End Try

            Return dicRes
        End Function

        ''' <summary>
        ''' Starts a new numbered section. It increments iTitle, resets iData, and writes a blank
        ''' line, then "(n) - title", then an 80-dash rule. The first call of a dump writes "(1) -
        ''' Application Data".
        ''' </summary>
        Protected Overridable Sub proInfoAppTitle(ByRef sb As StringBuilder, ByVal sTitle As String)
            iTitle += 1
            iData = 0
            sb.AppendLine()
            sb.AppendFormat("({0}) - {1}", iTitle, sTitle)
            sb.AppendLine()
            sb.AppendLine(StrDup(SIZE_TITLE, "-"))
        End Sub

        ''' <summary>
        ''' An empty value writes a tab and the field alone, unnumbered. Otherwise the field is
        ''' prefixed with "title.item-", padded with dots to 40 characters, and followed by ": " and
        ''' the value. For example, with iTitle 2 and field "Name", the label "2.1-Name" is 8
        ''' characters long and gets 32 dots. Labels of 40 or more characters get no padding.
        ''' </summary>
        Protected Overridable Sub proInfoAppData(ByRef sb As StringBuilder, ByVal sField As String, ByVal sValue As String)
            Dim iOptLen As Integer = 0

            ' In Visual Basic, comparing Nothing with an empty string gives True, so Nothing
            ' values also take the unnumbered path.
            If Not (sValue = String.Empty) Then
                iData += 1
                sField = iTitle & "." & iData & "-" & sField
                iOptLen = 40 - sField.Length
                If iOptLen > 0 Then
                    sField &= StrDup(iOptLen, ".")
                End If

                sField &= ": "

                sb.AppendLine(vbTab & sField & sValue)
            Else
                sb.AppendLine(vbTab & sField)
            End If
        End Sub

        ''' <summary>
        ''' Parses the string with DbConnectionStringBuilder, whose keys are case-insensitive, and
        ''' removes the Password and Pwd entries before rebuilding it. If parsing fails it returns
        ''' an empty string, so the raw text is never returned in that case.
        ''' </summary>
        Private Function HideConnectionSecrets(ByVal sConnection As String) As String
            Try
                Dim objBuilder As New System.Data.Common.DbConnectionStringBuilder()
                objBuilder.ConnectionString = sConnection
                objBuilder.Remove("Password")
                objBuilder.Remove("Pwd")
                Return objBuilder.ConnectionString
            Catch ex As Exception
                Return String.Empty
            End Try
        End Function


#Region "IDisposable Support"
        ''' <summary>
        ''' Becomes True after the first Dispose call.
        ''' </summary>
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
            End If
            Me.disposedValue = True
        End Sub


        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace
