' Extends the base console for this product with its startup and with two console commands, one
' that resets the demo period and one that backs up the database. Init runs first: it picks the UI
' language, loads the localised data set, reads the authorization library from the Resources
' folder, then loads the system user's saved authorizations. Both command overrides run the base
' implementation first and continue only when it returns 0. After that they return 3 for a
' connection or backup failure and 4 when saving the configuration fails.
Imports Jallavik.Macchine.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Core.ConsoleSupport
Imports Jallavik.Macchine.App.Constants
Imports System.IO
Imports System.Console

#Region " CEM Imports "
#End Region

Namespace Global.Jallavik.Macchine.App

    Friend Class CEMConsole
        Inherits BaseConsole

#Region " Init "

        ''' <summary>
        ''' Returns True only when every step up to the end completes. A failed authorization
        ''' library load returns False at once, and any exception outside the inner Try blocks also
        ''' yields False.
        ''' </summary>
        Public Overrides Function Init() As Boolean
            Dim o As Boolean = False

            Try

                ''# Condivisione variabili lingua tra Win e Web
                If String.IsNullOrEmpty(BaseApp.Localisation) Then
                    ' Only an Italian UI culture selects "it". Any other culture, for example
                    ' de-DE, falls back to "en".
                    If My.Application.UICulture.TwoLetterISOLanguageName.ToLowerInvariant = "it" Then
                        BaseApp.Localisation = "it"
                    Else
                        BaseApp.Localisation = "en"
                    End If
                End If

                If Not String.IsNullOrEmpty(BaseApp.Localisation) Then
                    ' If the culture change throws, the localisation is cleared and logged and
                    ' startup continues, so the log below may report an empty value.
                    Try
                        My.Application.ChangeUICulture(BaseApp.Localisation)
                    Catch ex As Exception
                        BaseApp.Localisation = String.Empty
                        BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                End If

                BaseApp.Current.GlobalLogger.AppendFormatLine(BaseApp.Current.ProductInternalCode, enGlobalLoggerSeverity.Info, "Current localisation set to: '{0}'", BaseApp.Localisation)

                '' cerco il fileset della localizzazione "LocalDataSet"
                BaseApp.Current.LocaleDataSet = BaseApp.GetResource(Of System.Data.DataSet)("LocalDataSet")

                ' The file name comes from a string resource, so each localisation can point to a
                ' different file under Resources.
                Dim aut_path As String = Path.Combine(My.Application.Info.DirectoryPath, "Resources", BaseApp.GetString("Authorizations.aut"))

                Using str As New IO.FileStream(aut_path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                    ' A missing file makes the FileStream constructor throw, which the outer Catch
                    ' turns into a False result.
                    o = clUtente.SystemUser.LoadLibreriaAutorizzazioni(str)
                    str.Close()
                End Using
                If Not o Then Return False
                BaseApp.Current.GlobalLogger.AppendFormatLine(BaseApp.Current.ProductInternalCode, enGlobalLoggerSeverity.Info, "Authorization library loaded from file: {0}", aut_path)

                '' alla fine carico le impostazioni utente di sistema
                Try
                    Dim f As String = clUtente.SystemUserPath
                    If IO.File.Exists(f) Then
                        Using ppp As New IO.FileStream(f, FileMode.Open, FileAccess.Read, FileShare.Read)
                            clUtente.SystemUser.LoadAutorizzazioni(ppp)
                            ppp.Close()
                        End Using
                        BaseApp.Current.GlobalLogger.AppendFormatLine(BaseApp.Current.ProductInternalCode, enGlobalLoggerSeverity.Info, "System users authorizations loaded from file: {0}", f)
                    Else
                        clUtente.SystemUser.SetAuthorizationDefault()
                    End If
                Catch ex As Exception
                    clUtente.SystemUser.SetAuthorizationDefault()
                    BaseApp.Current.GlobalLogger.Append(BaseApp.Current.ProductInternalCode, ex)
                End Try

                o = True

            Catch ex As Exception
                o = False
            End Try

            Return o
        End Function

#End Region

        ''' <summary>
        ''' Works only when the base result is 0. It then needs a connection profile that loads from
        ''' the registry (otherwise 3) and a successful "ResetDemoDate" command (otherwise 4).
        ''' </summary>
        Protected Overrides Function proNdjRedemo(ByVal sPassword As String) As Integer
            Dim iRet As Integer = MyBase.proNdjRedemo(sPassword)

            If iRet = 0 Then
                Dim sConnectionKey As String = BaseApp.Current.ConnectionKey
                If BaseApp.Current.ConnectionMan(sConnectionKey).LoadFromRegistry Then
                    Dim oDO As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = New Global.Jallavik.DataObjects.Library.DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath).Create("UtenteConfigurazione")
                    Using oCmd As New Global.Jallavik.DataObjects.Library.DataObjectCommand("ResetDemoDate", AboutConfigKeys.UPDATER_DEMO_KEY, New String() {"UtenteConfigurazione"})
                        ' The configuration entry is assigned before the command executes, and the
                        ' command result is then read back through ReturnValue.
                        clUtente.SystemUser.Configurazione(AboutConfigKeys.UPDATER_DEMO_KEY) = Nduja.EncodeDemoDefaultKey()
                        oDO.Execute(Nothing, oCmd)

                        ' CBool treats a zero or False ReturnValue as failure; the early Return
                        ' inside Using still disposes the command.
                        If Not CBool(oCmd.ReturnValue) Then
                            iRet = 4
                            WriteError(enGlobalLoggerSeverity.Info, "An unexpected error occurred when trying to save the configuration.")
                            Return iRet
                        End If

                        WriteError(enGlobalLoggerSeverity.Info, "The Demo period has been reset successfully.")
                    End Using

                Else

                    iRet = 3
                    ' Substitutes a placeholder so the error message never shows a blank profile
                    ' name.
                    If String.IsNullOrEmpty(sConnectionKey) Then sConnectionKey = "<empty>"
                    WriteError(enGlobalLoggerSeverity.Info, String.Format("Database connection error.{0}The connection string for profile '{1}' is missing or not valid.", Environment.NewLine, sConnectionKey))

                End If

            End If

            Return iRet
        End Function

        ''' <summary>
        ''' Effettua il backup database mediante SQL
        ''' </summary>
        Protected Overrides Function proBackupDatabaseSQL(ByVal sConnectionKey As String, ByRef sSetName As String, ByRef sSetDescription As String, _
                                 ByVal sSetDevice As String, ByVal boOverrideSet As Boolean) As Integer

            ' sSetName and sSetDescription are ByRef, so any values the base method sets are the
            ' ones copied into the backup object below.
            Dim iRet As Integer = MyBase.proBackupDatabaseSQL(sConnectionKey, sSetName, sSetDescription, sSetDevice, boOverrideSet)
            If iRet = 0 Then
                Dim oRANU As New clRANU
                Dim udtStatus As enRANUActionStatus = Nothing
                oRANU.SetName = sSetName
                oRANU.SetDescription = sSetDescription
                oRANU.SetDevice = sSetDevice
                ' Turning AskTryDefault off keeps the backup from prompting, which suits an
                ' unattended console run.
                oRANU.AskTryDefault = False
                oRANU.OverrideSet = boOverrideSet

                WriteLine()
                WriteLine("Trying to backup the database...")
                WriteLine()
                ' Progress output is shown in dark gray, and ResetColor restores the console
                ' colours once BackupDatabase returns.
                ForegroundColor = ConsoleColor.DarkGray
                udtStatus = oRANU.BackupDatabase(New clConsoleBackupRestoreProgress())
                ResetColor()

                If udtStatus = enRANUActionStatus.OK Then
                    WriteError(enGlobalLoggerSeverity.Info, "Backup successfully completed.")
                Else
                    WriteError(enGlobalLoggerSeverity.Info, "An error occurred while trying to backup the database.")
                    ' Any status other than OK maps to exit code 3, the same code the demo reset
                    ' uses for connection failures.
                    iRet = 3
                End If
            End If

            Return iRet
        End Function

        ''' <summary>
        ''' Hands the command-line arguments to BaseConsole unchanged.
        ''' </summary>
        Public Sub New(ByVal args() As String)
            MyBase.New(args)
        End Sub

    End Class

End Namespace
