' The form in which the callers reach a connection manager: BaseApp.Current(key), the same as
' BaseApp.Current.ConnectionMan(key).
Imports Jallavik.Framework.Data.Sql

Namespace Jallavik.Framework.App

    Partial Public MustInherit Class BaseApp

        ''' <summary>The connection manager of that key of the running application (created on first use).</summary>
        Public Shared ReadOnly Property Current(ByVal sConnectionKey As String) As clConnectionManager
            Get
                Return BaseApp.Current().ConnectionMan(sConnectionKey)
            End Get
        End Property

    End Class

End Namespace
