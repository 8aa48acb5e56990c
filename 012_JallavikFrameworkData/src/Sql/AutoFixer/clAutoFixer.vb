' Applies database patches for the SQL connection manager and checks how many version rows exist
' for the product. RevisionCheck opens its own connection to the AREA connection string of Parent
' and counts the fraVersione rows for Product. RunFix loads patch types from the application
' directory when none are registered, applies every structural patch and then every non-structural
' one, each bound to Parent, and writes the session log to the database through a saver. Its
' result is True only when patches were found and each one applied succeeded.
Imports System.Data.Common
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common.AutoFixer
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core

Namespace Sql.AutoFixer

    Partial Public Class clAutoFixer
        Inherits absAutoFixer

#Region " Property protette esposte "

        ''' <summary>
        ''' Every patch RunFix creates is assigned to an absPatchSQL variable, so a registered type
        ''' not deriving from it fails the conversion and the outer Catch returns False.
        ''' </summary>
        Protected Overrides ReadOnly Property PreferredPatchType() As System.Type
            Get
                Return GetType(absPatchSQL)
            End Get
        End Property

#End Region

#Region " implementazione interfaccia definita in absAutoFixer di IAutoFixer di clAutoFixerSQL "

        Public Overrides Function RevisionCheck() As Integer

            ' Stays 0 both when no row matches and when any step throws, the error being logged as
            ' Critical.
            Dim iResult As Integer = 0

            Try

                Dim cMyDataFactory As DataToolsFactory = DataToolsFactory.Current(Parent.DatabaseType)

                'creo la connessione con il DB del Servicer SQL
                Using cConnectMain As DbConnection = cMyDataFactory.Activate(Of DbConnection)(Parent.MyConnection(AREA).ConnectionString)

                    ' Apro la connessione
                    cConnectMain.Open()

                    ' Doubling each single quote keeps Product inside the literal, so a'b is sent
                    ' as 'a''b'.
                    Dim sSQLStatement As String = String.Format(" SELECT COUNT(ID) FROM fraVersione WHERE Prodotto = '{0}' ", Replace(Me.Product, "'", "''"))

                    Using cMyDataCommand As DbCommand = cMyDataFactory.Activate(Of DbCommand)(sSQLStatement, cConnectMain)
                        iResult = CInt(cMyDataCommand.ExecuteScalar)
                    End Using

                    ' Chiudo la connessione
                    If cConnectMain.State = ConnectionState.Open Then
                        cConnectMain.Close()
                    End If

                End Using

            Catch ex As Exception
                iResult = 0
                BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Critical, ex)
            End Try


            Return iResult

        End Function

        Public Overrides Function RunFix() As Boolean

            Dim bReturnValue As Boolean = True

            Dim cLogger As clGlobalLogger = BaseApp.Current.GlobalLogger

            Using cSaver As New clGlobalLoggerSaverExtended(cLogger, Parent)
                Try

                    With cSaver
                        .SetMinimalSeverity = enGlobalLoggerSeverity.Info
                        .SetTargetArea = String.Empty
                        .SaverMode = enGlobalLoggerSaverMode.SaverCurrentSessionMode
                        .SaverDestination = "DB"
                        .SessionDate = Now
                    End With

                    BaseApp.Current.GlobalLogger.AppendLine(AREA, enGlobalLoggerSeverity.Warning, BaseApp.GetString("Lettura delle librerie di patch..."))

                    ' Patch types are read from the application directory only when none are
                    ' registered yet, so a repeated call reuses them.
                    If Me.PatchTypes.Values.Count = 0 Then Me.AddPatchTypes(My.Application.Info.DirectoryPath)

                    Me.ItemCount = Me.PatchTypes.Count

                    BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Warning, BaseApp.GetString("Trovate {0} patch!"), Me.ItemCount)

                    BaseApp.Current.GlobalLogger.AppendLine(AREA)

                    If Me.ItemCount > 0 Then

                        ' ItemCurrent grows by one per applied patch across both loops, so after a
                        ' full run it equals ItemCount.
                        Me.ItemCurrent = 0

                        ' Two passes over the same keys: structural patches first so the
                        ' structures exist before the non-structural patches run.
                        For Each cPatchKey As AutoFixAttribute In Me.PatchTypes.Keys

                            'Questa patch è strutturale ??
                            If cPatchKey.IsStructural Then

                                'Occorre definire prima le strutture !!!!
                                Dim cPatch As absPatchSQL = Activator.CreateInstance(Me.PatchTypes(cPatchKey), True)

                                ' Set connection manager
                                cPatch.ConnectionMan = Parent

                                ' bReturnValue is combined with each patch result, so after both
                                ' passes it is True only if every patch applied succeeded.
                                bReturnValue = Me.ApplyPatch(cPatch, cPatchKey) And bReturnValue

                                ' Flushes the log after each patch unless silent mode is on; the
                                ' Finally flushes it in every case.
                                If Not Framework.App.BaseApp.Current.EventMan.SilentMode Then cSaver.Save()

                                Me.ItemCurrent += 1
                            End If

                        Next

                        BaseApp.Current.GlobalLogger.AppendLine(AREA)

                        For Each cPatchKey As AutoFixAttribute In Me.PatchTypes.Keys

                            'Questa patch non è strutturale ? Per cui NON occore definire prima le strutture!!!
                            If Not cPatchKey.IsStructural Then

                                ' The True argument lets CreateInstance use a non-public
                                ' parameterless constructor; each run gets a fresh instance.
                                Dim cPatch As absPatchSQL = Activator.CreateInstance(Me.PatchTypes(cPatchKey), True)

                                ' Set connection manager
                                cPatch.ConnectionMan = Parent

                                ' And does not short-circuit, so ApplyPatch still runs for every
                                ' patch after a failure.
                                bReturnValue = Me.ApplyPatch(cPatch, cPatchKey) And bReturnValue

                                If Not Framework.App.BaseApp.Current.EventMan.SilentMode Then cSaver.Save()

                                Me.ItemCurrent += 1

                            End If

                        Next

                    Else

                        BaseApp.Current.GlobalLogger.AppendLine(AREA, enGlobalLoggerSeverity.Warning, BaseApp.GetString("Non sono state trovate patch installabili."))

                        bReturnValue = False
                    End If

                Catch ex As Exception
                    ' An exception skips every patch not yet applied.
                    bReturnValue = False
                    BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Critical, ex)
                Finally
                    cSaver.Save()
                    ' Fixed is set even when patches failed or none were found.
                    Me.Fixed = True
                End Try
            End Using

            Return bReturnValue
        End Function

#End Region

#Region " metodi publici costruttore "
        Public Sub New(ByRef cParentNew As clConnectionManager)
            MyBase.New(cParentNew)
        End Sub
#End Region

    End Class


End Namespace
