' Declares a generic handler delegate whose event-args type is any EventArgs subclass.
Imports System.Data.SqlClient
Imports System.Data.Common


Namespace Jallavik.Framework.Data.Sql


Public Delegate Sub BackupRestoreRANUActionEventHandler(Of TEventArgs As EventArgs)(ByVal sender As Object, ByVal e As TEventArgs)


End Namespace
