' The two ways ADRApp.proConnect opens the main database: on SQLite
' (the stored connection string, else the default local file "adrman" in the program's Resources folder) and on a
' database server (the stored connection string, else the connection window). boSave is set when the string that
' works is not the stored one, so that proConnect stores it.
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql

Namespace App

    Partial Public Class ADRApp

        Protected Overridable Function proConnectSQLite(ByVal cnnMain As clConnectionManager, ByRef boSave As Boolean) As Boolean
            cnnMain.DatabaseType = Framework.Data.enDBMSTypes.SQLite
            cnnMain.DefaultDatabaseName = MAIN_DB_KEY
            cnnMain.DefaultDatabasePath = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Resources")

            If Not cnnMain.LoadFromRegistry Then
                cnnMain.MyConnection.ConnectionString = cnnMain.DefaultLocalConnection.ConnectionString
                boSave = True
            End If

            Dim boConnected As Boolean = cnnMain.TestConnection(cnnMain.MyConnection, True)
            If Not boConnected AndAlso Not boSave Then
                Me.GlobalLogger.AppendLine(MAIN_DB_KEY, enGlobalLoggerSeverity.Warning, String.Format("Current connection string not working: '{0}'; trying default", cnnMain.MyConnection.ConnectionString))
                cnnMain.MyConnection.ConnectionString = cnnMain.DefaultLocalConnection.ConnectionString
                boConnected = cnnMain.TestConnection(cnnMain.MyConnection, True)
                boSave = boConnected
            End If

            If Not boConnected Then Me.EventMan.Display()
            Return boConnected
        End Function

        Protected Overridable Function proConnectSQLClient(ByVal cnnMain As clConnectionManager, ByRef boSave As Boolean) As Boolean
            cnnMain.DatabaseType = cnnMain.LoadDatabaseTypeFromRegistry()
            cnnMain.DefaultDatabaseName = MAIN_DB_KEY

            Dim boConnected As Boolean = cnnMain.LoadFromRegistry AndAlso cnnMain.TestConnection(cnnMain.MyConnection, True)
            If Not boConnected Then
                If ShowSplashScreen Then Framework.UI.SplashScreen.SplashScreen.CloseForm()
                boConnected = (cnnMain.LoadFromWindow(Framework.UI.Data.Sql.frmConnect.GetDelegateFactory, True) = DialogResult.OK)
                boSave = boConnected
            End If

            If Not boConnected Then Me.EventMan.Display()
            Return boConnected
        End Function

    End Class

End Namespace
