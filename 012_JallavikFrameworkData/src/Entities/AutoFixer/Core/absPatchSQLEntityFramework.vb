' Checks for and writes rows in the `__MigrationHistory` table so that a patch can be recorded as
' an Entity Framework migration. `RevisionCheck` counts the rows whose `ContextKey` is `Prodotto`
' and whose `MigrationID` is `CI`. `RevisionApply` inserts that same key pair, together with the
' compressed model bytes and the version text. Both methods open their own connection to the
' "Autofix" entry, built by the `DataToolsFactory` for the manager's database type. On any
' exception they log it as `Critical` and return `False`. The version text comes from `VersionDS`,
' which reads the `Version` indexer one byte at a time.
Imports System.Data.Common
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core

Namespace Entities.AutoFixer.Core

    Public MustInherit Class absPatchSQLEntityFramework
        Inherits absPatchSQL
        ''' <summary>
        ''' Returns `CI` alone when `DS` is null or empty; otherwise it joins both, so `CI` "A" and
        ''' `DS` "B" give "A - 'B'".
        ''' </summary>
        Public Overrides Function ToString() As String
            If (String.IsNullOrEmpty(DS)) Then
                Return CI

            Else
                Return String.Format("{0} - '{1}'", CI, DS)
            End If
        End Function
        ''' <summary>
        ''' Returns `True` only when the count is above zero. A connection error, a missing table or
        ''' a bad scalar is logged and also returns `False`, so callers cannot tell "not applied"
        ''' from "failed".
        ''' </summary>
        Public Overrides Function RevisionCheck() As Boolean
            Dim bRet As Boolean = False

            Try
                Dim cFactory As DataToolsFactory = DataToolsFactory.Current(ConnectionMan.DatabaseType)
                Using cConnection As DbConnection = cFactory.Activate(Of DbConnection)(ConnectionMan.MyConnection("Autofix").ConnectionString)
                    cConnection.Open()
                    Dim sql As String = " SELECT COUNT(MigrationID) FROM __MigrationHistory WHERE ContextKey = @ContextKey AND MigrationID = @MigrationID "
                    Using cCommand As DbCommand = cFactory.Activate(Of DbCommand)(sql, cConnection)
                        ' These two parameters use the same `Prodotto`/`CI` pair that
                        ' `RevisionApply` writes, so a successful apply makes later checks return
                        ' `True`.
                        cCommand.Parameters.Add(cFactory.Activate(Of DbParameter)("@ContextKey", Prodotto))
                        cCommand.Parameters.Add(cFactory.Activate(Of DbParameter)("@MigrationID", CI))
                        bRet = CByte(CInt(cCommand.ExecuteScalar())) > 0
                    End Using

                    ' Closes the connection explicitly before the `Using` block disposes it.
                    If cConnection.State = ConnectionState.Open Then cConnection.Close()
                End Using
            Catch ex As Exception
                bRet = False
                BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return bRet
        End Function

        ''' <summary>
        ''' Returns `True` when the insert affects at least one row. Any exception, such as a
        ''' duplicate key, is logged and returns `False`.
        ''' </summary>
        Public Overrides Function RevisionApply() As Boolean
            Dim bRet As Boolean = False

            Try
                Dim sql As String = ""
                sql &= " INSERT INTO __MigrationHistory "
                sql &= " ( MigrationId, ContextKey, Model, ProductVersion ) "
                sql &= " VALUES "
                sql &= " ( @MigrationId, @ContextKey, @Model, @ProductVersion ) "

                Dim cFactory As DataToolsFactory = DataToolsFactory.Current(ConnectionMan.DatabaseType)
                Using cConnection As DbConnection = cFactory.Activate(Of DbConnection)(ConnectionMan.MyConnection("Autofix").ConnectionString)
                    cConnection.Open()
                    Using cCommand As DbCommand = cFactory.Activate(Of DbCommand)(sql, cConnection)
                        Dim params() As DbParameter = {
                            cFactory.Activate(Of DbParameter)("@MigrationId", CI),
                            cFactory.Activate(Of DbParameter)("@ContextKey", Prodotto),
                            cFactory.Activate(Of DbParameter)("@Model", proGetModelXDocumentCompressed()),
                            cFactory.Activate(Of DbParameter)("@ProductVersion", VersionDS)
                        }

                        cCommand.Parameters.AddRange(params)
                        bRet = cCommand.ExecuteNonQuery() > 0
                    End Using

                    If cConnection.State = ConnectionState.Open Then cConnection.Close()
                End Using
            Catch ex As Exception
                bRet = False
                BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return bRet
        End Function

        ''' <summary>
        ''' Builds a string from index 0 upward, appending `Chr` of each nonzero byte. It stops at
        ''' the first zero byte or after 31 characters. With the default `Version` text of 11
        ''' characters, index 11 returns 0, so the result equals that text.
        ''' </summary>
        Public Overridable ReadOnly Property VersionDS As String
            Get
                Dim byIndice As Byte = 0
                Dim byValue As Byte = 0
                Dim sRet As String = String.Empty
                Do
                    byValue = Me.Version(byIndice)
                    If (byValue > 0) Then
                        sRet &= Chr(byValue)
                        byIndice += 1
                        ' Forcing `byValue` to 0 ends the loop, which caps the result at 31
                        ' characters even if `Version` never returns zero.
                        If (byIndice >= 31) Then byValue = 0
                    End If
                Loop While (byValue <> 0)

                Return sRet
            End Get
        End Property
        ''' <summary>
        ''' Creates a context through `ConnectionMan.DbContextFactory`, takes its GZip-compressed
        ''' model and disposes the context. If anything throws, it returns the fixed fallback bytes
        ''' instead of `Nothing`.
        ''' </summary>
        Protected Overridable Function proGetModelXDocumentCompressed() As Byte()
            Dim byRet() As Byte = Nothing
            Try
                Using cContext = ConnectionMan.DbContextFactory.Create
                    byRet = cContext.GetModelXDocumentCompressed
                End Using
            Catch ex As Exception
                byRet = {60, 120, 109, 108, 62, 60, 47, 120, 109, 108, 62}
            End Try

            Return byRet
        End Function
        ''' <summary>
        ''' Returns the character code at `byIndice` in the fixed version string, or 0 past its end;
        ''' that 0 is the terminator `VersionDS` stops on.
        ''' </summary>
        Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
            Get
                Dim sVersion As String = "6.2.0-61023"
                Dim byValue As Byte = 0

                If byIndice < sVersion.Length Then byValue = CByte(Asc(sVersion.Chars(byIndice)))

                Return byValue
            End Get
        End Property
    End Class

End Namespace
