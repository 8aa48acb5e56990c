' ADR's icon manager, on the framework's absIconManager (ADRApp.proInit installs it as the icon manager; the archive
' nodes import its namespace). Its pictures are read from this assembly's resource sets named after RessFile (none:
' missing art, so the splash and icons come back empty). A row's icon is the library icon keyed by its table name and
' state.
Imports Jallavik.Framework.UI.Icons

Namespace Icons

    Public Class clIconManager
        Inherits absIconManager

        Public Overrides ReadOnly Property RessFile() As String
            Get
                Return "Jallavik.ADR.Icons.Icons"
            End Get
        End Property

        Public Overrides ReadOnly Property LastSplashScreenIndex() As Integer
            Get
                Return 1
            End Get
        End Property

        Protected Overrides Function GetManager(ByVal sRessFile As String) As System.Resources.ResourceManager
            Return New System.Resources.ResourceManager(sRessFile, GetType(clIconManager).Assembly)
        End Function

        ''' <summary>
        ''' Integer.MinValue when the library holds no icon for the row's table and state; -1 when the lookup throws.
        ''' </summary>
        Public Overrides Function GetIconIndexFromLibraryForRow(ByVal row As DataRow, ByVal state As DataRowState) As Integer
            Dim iResult As Integer = Integer.MinValue
            Try
                Dim sState As String = "ZZZ"
                If row.Table.Columns.Contains("Stato") AndAlso Not row.IsNull("Stato") Then sState = row("Stato").ToString
                Dim il As ImageList = Me.Library(enIconSize.Size16x16)
                If il IsNot Nothing Then
                    Dim iIndex As Integer = il.Images.IndexOfKey(row.Table.TableName & sState)
                    If iIndex < 0 Then iIndex = il.Images.IndexOfKey(row.Table.TableName & "ZZZ")
                    If iIndex >= 0 Then iResult = iIndex
                End If
            Catch ex As Exception
                iResult = -1
            End Try
            Return iResult
        End Function

    End Class

End Namespace
