' Gives typed access to the shared form manager: Current takes the instance exposed by the base
' FormManager.Current and converts it to T1 with CType, so callers get the derived manager type
' without casting themselves.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Logger
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Tabs
Namespace FormManager
#Region " Class FormManager<T1> "

    ''' <summary>
    ''' Rappresenta un implementazione particolare della classe <see cref="Jallavik.Framework.UI.FormManager.FormManager">Manager dei form accessibili</see>.
    ''' </summary>
    Public Class FormManager(Of T1 As FormManager)
        Public Shared ReadOnly Property Current() As T1
            Get
                ' CType on a reference type throws InvalidCastException when the current manager
                ' is not a T1.
                Return CType(FormManager.Current, T1)
            End Get
        End Property
    End Class

#End Region
End Namespace
