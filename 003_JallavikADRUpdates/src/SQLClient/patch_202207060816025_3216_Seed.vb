Imports Jallavik.Framework
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.enDBMSTypes

Namespace SQLClient

#Region " Autofix v.5.7 "

''' <summary>
'''     La classe che gestisce l'aggiornamento #4.
''' </summary>
''' <remarks>
'''     __Revisions__
'''     <list type="table">
'''         <listheader>
'''             <term>Versione</term>
'''             <description>Descrizione modifica</description>
'''         </listheader>
'''         <item>
'''             <term>[MP-5][COM][006.008.017]</term>
'''             <description>
'''                 Classe creata
'''             </description>
'''         </item>
''' 	</list>
''' </remarks>
<AutoFixAttribute(4, "Aggiornamento dei dati iniziali", False, "Jallavik.ADR.Entities.Migrations.Configuration", enDBMSTypes.SQLite)>
Public Class patch_202207060816025_3216_Seed

    Inherits Data.Entities.AutoFixer.Core.absPatchSQLEntityFramework


#Region "Proprieta'"

#Region "Pubbliche"

    ''' <summary>
    '''     Il codice sviluppo dell’aggiornamento
    ''' </summary>
    ''' <returns>
    '''     Il <see cref="String"/> contenente il codice sviluppo 
    '''     dell’aggiornamento.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[MP-5][COM][006.008.017]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property CI As String
        Get
            ' The development code of this seed patch is the name carried by its file. It is a
            ' separate value from the numeric ID below.
            Return "202207060816025_3216_Seed"
        End Get
    End Property

    ''' <summary>
    '''     La descrizione dell’aggiornamento
    ''' </summary>
    ''' <returns>
    '''     Il <see cref="String"/> contenente la descrizione 
    '''     dell’aggiornamento.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[MP-5][COM][006.008.017]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property DS As String
        Get
            ' The description is empty. The text "Aggiornamento dei dati iniziali" is given only
            ' through the AutoFixAttribute.
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    '''     L'ID dell’aggiornamento
    ''' </summary>
    ''' <returns>
    '''     Il <see cref="Integer"/> che identifica l'aggiornamento.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[MP-5][COM][006.008.017]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property ID As Integer
        Get
            ' This must stay equal to the first argument of the AutoFixAttribute on the class,
            ' which is also 4.
            Return 4
        End Get
    End Property

    ''' <summary>
    '''     Il prodotto applicativo a cui si riferisce.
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
    '''             <term>[MP-5][COM][006.008.017]</term>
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

    ''' <summary>
    '''     Ottiene la versione da applicare al “framework” 
    '''     e al campo Versione.
    ''' </summary>
    ''' <param name="byIndice">
    '''     L’indice che individua il componente del 
    '''     framework a cui fa riferimento la versione 
    '''     richiesta. I valori possibili sono:
    '''     <list type="bullet">
    '''         <item>0 = ND</item>
    '''         <item>1 = Data</item>
    '''         <item>2 = Core</item>
    '''         <item>3 = Web</item>
    '''     </list>
    ''' </param>
    ''' <value>
    '''     Il valore <see cref="Byte"/> indicante la versione da 
    '''     assegnare al componente del Framework, secondo le 
    '''     convenzioni.
    ''' </value>
    ''' <returns>
    '''     Il <see cref="Byte"/> indicante la versione da assegnare 
    '''     al componente del Framework, secondo le convenzioni.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[MP-5][COM][006.008.017]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get

            ' Verifica dei parametri
            Select Case byIndice

                ' Data
                Case 1
                    ' Only index 1 returns 6. Case 2 has no body, so it falls through to the final
                    ' Return 4. Every other index, including 0, 3 and any value above 3, also gets
                    ' 4.
                    Return 6

                ' Core / Web
                Case 2

            End Select

            ' Restituzione del valore
            Return 4

        End Get
    End Property

    ''' <summary>
    '''     La versione da applicare al campo VersionDS.
    ''' </summary>
    ''' <value>
    '''     Il valore <see cref="String"/> indicante la versione 
    '''     da assegnare al campo VersionDS del database.
    ''' </value>
    ''' <returns>
    '''     Il <see cref="String"/> indicante la versione da assegnare 
    '''     al campo VersionDS della tabella di versione del database.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[MP-5][COM][006.008.017]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property VersionDS As String
        Get
            ' A fixed version string that does not depend on byIndice.
            Return "6.4.4"
        End Get
    End Property

#End Region

#End Region

#Region "Metodi"

    ''' <summary>
    '''     Esegue l’implementazione dell’aggiornamento.
    ''' </summary>
    ''' <returns>
    '''     True se l'operazione è andata a buon fine, 
    '''     False altrimenti.
    ''' </returns>
    ''' <remarks>
    '''     __Revisions__
    '''     <list type="table">
    '''         <listheader>
    '''             <term>Versione</term>
    '''             <description>Descrizione modifica</description>
    '''         </listheader>
    '''         <item>
    '''             <term>[MP-5][COM][006.008.017]</term>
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


            ' Recupero dei nuovi tipi contenitore
            Dim lstTipoContenitore As New List(Of Generic.Dictionary(Of String, Object))

            ' Each dictionary is one row for TipoContenitore, keyed by column name. A value of the
            ' wrong type shows up only when the row is inserted, not here.
            With lstTipoContenitore

                ' The fixed GUID and ID 30 give this row the same identity on every database the
                ' patch runs on.
                .Add(New Generic.Dictionary(Of String, Object) From
                {{"GUID", New Guid("97186ade-c2ad-4594-b3b1-a179ba29cfed")},
                 {"Stato", "ABI"},
                 {"ID", 30},
                 {"DS", "Recipiente criogenico aperto"},
                 {"Note", "Recipiente criogenico aperto: un recipiente trasportabile, isolato termicamente, per il trasporto di gas liquefatti refrigerati, mantenuto alla pressione atmosferica tramite ventilazione continua del gas liquefatto refrigerato."},
                 {"GUID_TipoUM", New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7")},
                 {"Localizzazione", "IT"}
                })

                ' This row uses ID 31 and the same GUID_TipoUM as the row above. Its GUID differs
                ' from the one above only in the last character, so copy both with care.
                .Add(New Generic.Dictionary(Of String, Object) From
                {{"GUID", New Guid("97186ade-c2ad-4594-b3b1-a179ba29cfee")},
                 {"Stato", "ABI"},
                 {"ID", 31},
                 {"DS", "Recipiente criogenico chiuso"},
                 {"Note", "Recipiente criogenico chiuso: un recipiente a pressione isolato termicamente per il trasporto di gas liquefatti refrigerati di capacità in acqua non superiore a 1000 litri."},
                 {"GUID_TipoUM", New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7")},
                 {"Localizzazione", "IT"}
                })

            End With

            ' Recupero dei nuovi tipi veicolo
            Dim lstTipoVeicolo As New List(Of Generic.Dictionary(Of String, Object))

            ' Vehicle rows carry only GUID, Stato, ID, DS and Localizzazione. They have no Note
            ' and no GUID_TipoUM.
            With lstTipoVeicolo

                ' This row uses ID 24 in TipoVeicolo. The ID sequence is independent of the
                ' TipoContenitore IDs.
                .Add(New Generic.Dictionary(Of String, Object) From
                {{"GUID", New Guid("16942246-e5d5-4ebe-a2fe-0883bdb62e4a")},
                 {"Stato", "ABI"},
                 {"ID", 24},
                 {"DS", "Container cisterna extra-large"},
                 {"Localizzazione", "IT"}
                })

            End With

            ' Impostazione della baseline
            ItemCount = lstTipoContenitore.Count + lstTipoVeicolo.Count
            ' ItemCount covers both lists, here 2 containers plus 1 vehicle, giving 3. ItemCurrent
            ' grows only when InsertInto returns more than zero, so it ends below 3 if any insert
            ' fails. A failed insert only writes an Error line; the loops go on and RunFix still
            ' returns True. Only an exception skips the remaining rows and makes RunFix return
            ' False.
            ItemCurrent = 0

            ' Caricamento dei nuovi tipi contenitore
            For Each drRecord As Generic.Dictionary(Of String, Object) In lstTipoContenitore

                ' Inserimento del record
                If InsertInto("TipoContenitore", drRecord) > 0 Then

                    ' Log
                    App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Framework.Core.Log.enGlobalLoggerSeverity.Info, "Aggiunta tipo contenitore '{0}'", CStr(drRecord("DS")))

                    ' Incremento degli items
                    ItemCurrent += 1

                Else

                    ' Log
                    App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Framework.Core.Log.enGlobalLoggerSeverity.Critical, "Non è stato possibile aggiungere il tipo contenitore '{0}'", CStr(drRecord("DS")))

                End If

            Next

            ' Caricamento dei nuovi tipi veicolo
            For Each drRecord As Generic.Dictionary(Of String, Object) In lstTipoVeicolo

                ' Inserimento del record
                If InsertInto("TipoVeicolo", drRecord) > 0 Then

                    ' Log
                    App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Framework.Core.Log.enGlobalLoggerSeverity.Info, "Aggiunta tipo veicolo '{0}'", CStr(drRecord("DS")))

                    ' Incremento degli items
                    ItemCurrent += 1

                Else

                    ' Log
                    App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Framework.Core.Log.enGlobalLoggerSeverity.Critical, "Non è stato possibile aggiungere il tipo veicolo '{0}'", CStr(drRecord("DS")))

                End If

            Next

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
