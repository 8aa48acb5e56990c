' Records migration state for one SQL patch in the __MigrationHistory table, using the connection
' named "Autofixer" from the patch's connection manager. RevisionCheck looks for a row keyed by
' Prodotto and CI, and RevisionApply inserts that row. RevisionApply fills Model from
' proGetModelXDocumentCompressed and ProductVersion from VersionDS. VersionDS rebuilds a string by
' reading the Version indexer one character code at a time until it yields 0.
Imports System.Data.Common
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Entities

Namespace Jallavik.Framework.AutoUpdater.Core

    Public MustInherit Class absPatchSQLEntityFramework
        Inherits absPatchSQL


        ''' <summary>
        ''' True only when at least one history row matches both Prodotto as ContextKey and CI as
        ''' MigrationId. Any failure, such as a missing table or connection, is logged as critical
        ''' and gives False, so callers treat the patch as not yet applied.
        ''' </summary>
        Public Overrides Function RevisionCheck() As Boolean
            Dim ris As Boolean = False

            Try
                Dim fct As Data.DataToolsFactory = Data.DataToolsFactory.Current(ConnectionMan.DatabaseType)

                Using conn As DbConnection = fct.Activate(Of DbConnection)(ConnectionMan.MyConnection("Autofixer").ConnectionString)
                    conn.Open()

                    Dim strSQL As String = " SELECT COUNT(MigrationID) FROM __MigrationHistory WHERE ContextKey = @ContextKey AND MigrationID = @MigrationId "

                    Using cmd As DbCommand = fct.Activate(Of DbCommand)(strSQL, conn)
                        cmd.Parameters.Add(fct.Activate(Of DbParameter)("@ContextKey", Prodotto))
                        cmd.Parameters.Add(fct.Activate(Of DbParameter)("@MigrationId", CI))
                        ' ExecuteScalar returns the COUNT of matching rows, and any count above
                        ' zero means the patch is already recorded.
                        ris = CByte(CInt(cmd.ExecuteScalar)) > 0
                    End Using

                    If conn.State = ConnectionState.Open Then conn.Close()
                End Using

            Catch ex As Exception
                ris = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return ris
        End Function

        ''' <summary>
        ''' Inserts one history row for this patch and returns True when the insert reports at least
        ''' one affected row. Where the table is keyed on MigrationId and ContextKey, a second
        ''' insert for the same patch and product raises an error, which is logged and returns
        ''' False.
        ''' </summary>
        Public Overrides Function RevisionApply() As Boolean
            Dim result As Boolean = False

            Try
                Dim strSQL As String = " INSERT INTO __MigrationHistory " & _
                                       " ( MigrationId, ContextKey, Model, ProductVersion ) " & _
                                       " VALUES " & _
                                       " ( @MigrationId, @ContextKey, @Model, @ProductVersion ) "

                Dim fct As Data.DataToolsFactory = Data.DataToolsFactory.Current(ConnectionMan.DatabaseType)

                Using conn As DbConnection = fct.Activate(Of DbConnection)(ConnectionMan.MyConnection("Autofixer").ConnectionString)
                    conn.Open()

                    Using cmd As DbCommand = fct.Activate(Of DbCommand)(strSQL, conn)
                        ' MigrationId and ContextKey take the same values that RevisionCheck
                        ' filters on, so a row written here makes a later RevisionCheck return
                        ' True.
                        Dim arPar() As DbParameter = {fct.Activate(Of DbParameter)("@MigrationId", CI), _
                                                      fct.Activate(Of DbParameter)("@ContextKey", Prodotto), _
                                                      fct.Activate(Of DbParameter)("@Model", proGetModelXDocumentCompressed), _
                                                      fct.Activate(Of DbParameter)("@ProductVersion", VersionDS)}

                        cmd.Parameters.AddRange(arPar)
                        result = cmd.ExecuteNonQuery > 0
                    End Using

                    If conn.State = ConnectionState.Open Then conn.Close()
                End Using

            Catch ex As Exception
                result = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return result
        End Function

        ''' <summary>
        ''' Contiene la versione (identica a quella del DataServiceBase)
        ''' </summary>
        Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
            Get
                Dim versione As String = "6.2.0-61023"

                Dim bRet As Byte = 0

                ' Indices at or past the end of the literal return 0, and VersionDS reads that 0
                ' as the end of the string.
                If byIndice < versione.Length Then
                    'son tutti caratteri singoli, 
                    'non c'e' rischio che vengano troncati nell'input
                    bRet = Asc(versione.Chars(byIndice))
                End If

                Return bRet
            End Get
        End Property

        ''' <summary>
        ''' For the 11-character literal, indices 0 to 10 give its character codes, and index 11
        ''' gives 0 and stops the loop. So the same 11 characters come back as a String.
        ''' </summary>
        Public Overridable ReadOnly Property VersionDS() As String
            Get
                'le versioni sono della forma 3.4.1.21000 
                'dove l'ultima componente e' la BuildRevision.
                'Prima era un Long e lo scrivevamo con 1.3.4.21000
                'Ora E' UNA STRINGA! USIAMO Version(Byte) anche se e' OBSOLETO,
                'MA DOBBIAMO MANTENERGLI IL NOME XKE' E' NELLO USRC DEL DB.
                Dim bVers As Byte = 0
                Dim bD As Byte = 0
                Dim strVers As String = String.Empty

                Do
                    bD = Version(bVers)
                    If bD > 0 Then
                        strVers &= Chr(bD)

                        bVers += 1

                        ' After the 31st character bVers reaches 31 and bD is forced to 0, so the
                        ' loop ends even when an override of Version never returns 0.
                        If bVers >= 31 Then
                            'Probabilmente non abbiamo la versione nella stringa
                            bD = 0
                        End If
                    End If
                Loop While (bD <> 0)

                Return strVers
            End Get
        End Property

        ''' <summary>
        ''' Asks a context from the connection manager's DbContextFactory for its compressed model
        ''' and disposes the context afterwards.
        ''' </summary>
        Protected Overridable Function proGetModelXDocumentCompressed() As Byte()
            Dim arModelXDocumentCompressed() As Byte = Nothing

            Try
                Using cContext = ConnectionMan.DbContextFactory.Create
                    arModelXDocumentCompressed = cContext.GetModelXDocumentCompressed
                End Using
            Catch ex As Exception
                ' Any failure falls back to this fixed byte array, so RevisionApply still has a
                ' non-null value for the Model column.
                arModelXDocumentCompressed = New Byte() {60, 120, 109, 108, 62, 60, 47, 120, 109, 108, 62}
            End Try

            Return arModelXDocumentCompressed
        End Function

    End Class

End Namespace
