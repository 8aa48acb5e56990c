' Declares a wizard page event delegate and a byte-backed status enum for RANU action outcomes,
' with OK at 1, the retry variants at 11 and 12, and aborted and failed at 254 and 255.
Option Explicit On
Option Strict On

Imports System
Imports System.Windows.Forms
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.Common
Imports Microsoft.SqlServer
Imports UnixFS = Microsoft.Win32
Imports InteropFS = System.Runtime.InteropServices


#Region " TEST CONFIGURATION COPY "

Namespace Jallavik.Framework.UI.Wizard
   Public Delegate Sub PageEventHandler(ByVal sender As Object, ByVal e As PageEventArgs)
End Namespace


#End Region

Namespace Jallavik.Framework.Data.Sql



   Public Enum enRANUActionStatus As Byte
      ''' <summary>
      ''' Unknown takes the implicit value 0, the enum's default.
      ''' </summary>
      Unknown
      OK = 1
      ReTry = 11
      AskUserAndRetry = 12
      Aborted = 254
      Failed = 255
   End Enum

End Namespace
