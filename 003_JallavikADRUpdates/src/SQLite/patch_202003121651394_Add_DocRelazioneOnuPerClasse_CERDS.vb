Imports Jallavik.Framework
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.enDBMSTypes


Namespace SQLite

#Region " Autofix v.5.0 "

''' <summary>
'''     La classe che gestisce l'aggiornamento #3.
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
<AutoFixAttribute(3, "Aggiunta colonna DocRelazioneOnuPerClasse.CERDS", False, "Jallavik.ADR.Entities.Migrations.Configuration", enDBMSTypes.SQLite)>
Public Class patch_202003121651394_Add_DocRelazioneOnuPerClasse_CERDS
    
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
            ' The development code follows the migration name in the file name. It is separate
            ' from the numeric ID.
            Return "202003121651394_Add_DocRelazioneOnuPerClasse_CERDS"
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
            ' The description is empty. The text naming the column DocRelazioneOnuPerClasse.CERDS
            ' is given only through the AutoFixAttribute.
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
            ' This must equal the first argument of the AutoFixAttribute. Among the SQLite patches
            ' shown it follows 2, which adds Consulente.Titolo and DocProcedura.Note.
            Return 3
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

            ' Aggiornamento della tabella DocRelazioneOnuPerClasse
            If RunCommand(" ALTER TABLE ""DocRelazioneOnuPerClasse"" ADD COLUMN ""CERDS"" TEXT; ") >= 0 Then

                ' Log
                App.BaseApp.Current.GlobalLogger.AppendLine("Autofix", Framework.Core.Log.enGlobalLoggerSeverity.Info, "Aggiunta colonna DocRelazioneOnuPerClasse.CERDS")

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
