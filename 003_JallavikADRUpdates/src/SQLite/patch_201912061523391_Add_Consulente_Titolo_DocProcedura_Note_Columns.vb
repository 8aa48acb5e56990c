Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.enDBMSTypes

Namespace SQLite

#Region " Autofix v.5.0 "

''' <summary>
'''     La classe che gestisce l'aggiornamento #2.
''' </summary>
''' <remarks>
'''     __Revisions__
'''     <list type="table">
'''         <listheader>
'''             <term>Versione</term>
'''             <description>Descrizione modifica</description>
'''         </listheader>
'''         <item>
'''             <term>[MP-1][COM][005.000.002]</term>
'''             <description>
'''                 Classe creata
'''             </description>
'''         </item>
''' 	</list>
''' </remarks>
<AutoFixAttribute(2, "Aggiunta colonne Consulente.Titolo e DocProcedura.Note", False, "Jallavik.ADR.Entities.Migrations.Configuration", enDBMSTypes.SQLite)>
Public Class patch_201912061523391_Add_Consulente_Titolo_DocProcedura_Note_Columns
    
    Inherits Data.Entities.AutoFixer.Core.absPatchSQLEntityFramework


#Region "Proprieta'"

#Region "Pubbliche"

    ''' <summary>
    '''     Il codice sviluppo dell'aggiornamento.
    ''' </summary>
    ''' <returns>
    '''     Il <see cref="String"/> contenente il codice sviluppo 
    '''     dell'aggiornamento.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[MP-1][COM][005.000.002]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property CI As String
        Get
            ' This code follows the class name, not the file name, which writes the same date and
            ' time with separators and an extra digit.
            Return "201912061523391_Add_Consulente_Titolo_DocProcedura_Note_Columns"
        End Get
    End Property

    ''' <summary>
    '''     La descrizione dell'aggiornamento.
    ''' </summary>
    ''' <returns>
    '''     Il <see cref="String"/> contenente la descrizione 
    '''     dell'aggiornamento.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[MP-1][COM][005.000.002]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property DS As String
        Get
            ' The description is empty. The text naming both new columns is given only through the
            ' AutoFixAttribute.
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    '''     L'identificativo dell'aggiornamento.
    ''' </summary>
    ''' <returns>
    '''     Il <see cref="Int32"/> che identifica il codice 
    '''     dell'aggiornamento.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[MP-1][COM][005.000.002]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property ID As Integer
        Get
            ' This must equal the first argument of the AutoFixAttribute, which is also 2.
            Return 2
        End Get
    End Property

    ''' <summary>
    '''     Il prodotto applicativo a cui si riferisce l'aggiornamento.
    ''' </summary>
    ''' <returns>
    '''     Il <see cref="String"/> che identifica il prodotto 
    '''     applicativo.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[MP-1][COM][005.000.002]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property Prodotto As String
        Get
            ' This must be the same product string passed to the AutoFixAttribute.
            Return "Jallavik.ADR.Entities.Migrations.Configuration"
        End Get
    End Property

#End Region

#End Region

#Region "Metodi"

    ''' <summary>
    '''     Esegue l'implementazione dell'aggiornamento.
    ''' </summary>
    ''' <returns>
    '''     True se l'operazione è andata a buon fine, False altrimenti.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[MP-1][COM][005.000.002]</term>
    '''             <description>
    '''                 Metodo creato
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides Function RunFix() As Boolean

        ' Variabili
        Dim blnErrori As Boolean = True

        ' Verifica
        Try

            ' Aggiornamento della tabella Consulente
            If RunCommand(" ALTER TABLE ""Consulente"" ADD COLUMN ""Titolo"" TEXT; ") >= 0 Then

                ' Log
                App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", Framework.Core.Log.enGlobalLoggerSeverity.Info, "Aggiunta colonna Consulente.Titolo")

            End If

            ' Aggiornamento della tabella DocProcedura
            If RunCommand(" ALTER TABLE ""DocProcedura"" ADD COLUMN ""Note"" TEXT; ") >= 0 Then

                ' Log
                App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", Framework.Core.Log.enGlobalLoggerSeverity.Info, "Aggiunta colonna DocProcedura.Note")

            End If

            ' Aggiornamento della tabella fraBLOB
            If BaseApp.Current.LocaleDataSet.Tables().Contains("fraBLOB") Then

                ' La singola nuova riga
                Dim drBlob As DataRow = BaseApp.Current.LocaleDataSet.Tables().Item("fraBLOB").Rows.Find(New Guid("b4fd940d-7725-ed49-ab19-47c24cdcc71e"))

                ' Rows.Find returns Nothing when no fraBLOB row has this key, and then nothing is
                ' inserted or logged. Rows.Find throws if the fraBLOB DataTable has no primary
                ' key, and that exception makes RunFix return False. Any exception raised earlier
                ' in this block also skips this step.
                If Not drBlob Is Nothing Then

                    ' Esecuzione dell'istruzione
                    If InsertRowInto(drBlob) >= 0 Then

                        ' Log
                        App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", Framework.Core.Log.enGlobalLoggerSeverity.Info, "Aggiunta nuova riga 'b4fd940d-7725-ed49-ab19-47c24cdcc71e' nella tabella fraBlob")

                    End If

                End If

            End If

        Catch ex As Exception

            ' Log
            App.BaseApp.Current.GlobalLogger.Append("Autofix", Framework.Core.Log.enGlobalLoggerSeverity.Fatal, ex)

            ' Errore
            blnErrori = False

        End Try

        ' Restituzione del valore
        Return blnErrori

    End Function

#End Region

End Class

#End Region

End Namespace
