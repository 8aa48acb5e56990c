Imports Jallavik.Framework
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.enDBMSTypes

Namespace SQLClient

#Region " Autofix v.5.8 "

''' <summary>
'''     La classe che gestisce l'aggiornamento #5.
''' </summary>
''' <remarks>
'''     __Revisions__
'''     <list type="table">
'''         <listheader>
'''             <term>Versione</term>
'''             <description>Descrizione modifica</description>
'''         </listheader>
'''         <item>
'''             <term>[MP-5][COM][006.009.030]</term>
'''             <description>
'''                 Classe creata
'''             </description>
'''         </item>
''' 	</list>
''' </remarks>
<AutoFixAttribute(5, "Aggiornamento dei dati iniziali", False, "Jallavik.ADR.Entities.Migrations.Configuration", enDBMSTypes.SQLite)>
Public Class patch_202212300958307_3238_Seed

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
    '''             <term>[MP-5][COM][006.009.030]</term>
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
            Return "202212300958307_3238_Seed"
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
    '''             <term>[MP-5][COM][006.009.030]</term>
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
    '''             <term>[MP-5][COM][006.009.030]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property ID As Integer
        Get
            ' This must stay equal to the first argument of the AutoFixAttribute on the class,
            ' which is also 5.
            Return 5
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
    '''             <term>[MP-5][COM][006.009.030]</term>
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
    '''             <term>[MP-5][COM][006.009.030]</term>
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
                    ' Return 4, as does every other index.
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
    '''             <term>[MP-5][COM][006.009.030]</term>
    '''             <description>
    '''                 Proprieta' creata
    '''             </description>
    '''         </item>
    ''' 	</list>
    ''' </remarks>
    Public Overrides ReadOnly Property VersionDS As String
        Get
            ' This is the same fixed version string as patch 4, and it does not depend on
            ' byIndice.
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
    '''             <term>[MP-5][COM][006.009.030]</term>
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

            ' Recupero dei nuovi campioni
            Dim lstTipoContenitoreRIX As New List(Of Generic.Dictionary(Of String, Object))

            ' These rows go into TipoContenitore, the same table patch 4 fills. Each row is tagged
            ' with Tipo "RIX".
            With lstTipoContenitoreRIX

                ' This row uses ID 16. It shares its GUID_TipoUM with ID 18, while ID 17 uses the
                ' value the patch 4 containers use.
                .Add(New Generic.Dictionary(Of String, Object) From
                {{"GUID", New Guid("3f05c416-d2ab-4aa8-bba0-44c3819c3f38")},
                 {"Stato", "ABI"},
                 {"ID", 16},
                 {"DS", "Cisterna mobile"},
                 {"Tipo", "RIX"},
                 {"GUID_TipoUM", New Guid("cb97731d-b224-4c76-b711-b711349ad229")},
                 {"Localizzazione", "IT"}
                })

                ' This row uses ID 17. Its Note is stored as written.
                .Add(New Generic.Dictionary(Of String, Object) From
                {{"GUID", New Guid("ffb9b86e-5c88-4fc9-b381-b9f80e3e66a4")},
                 {"Stato", "ABI"},
                 {"ID", 17},
                 {"DS", "MEMU"},
                 {"Tipo", "RIX"},
                 {"GUID_TipoUM", New Guid("1465d2da-18f0-41f0-84c6-8e36042f30d7")},
                 {"Localizzazione", "IT"},
                 {"Note", "(ADR 2023)"}
                })

                ' This row uses ID 18. Its GUID differs from the ID 16 row only in the last
                ' character, so keep the two distinct when editing.
                .Add(New Generic.Dictionary(Of String, Object) From
                {{"GUID", New Guid("3f05c416-d2ab-4aa8-bba0-44c3819c3f39")},
                 {"Stato", "ABI"},
                 {"ID", 18},
                 {"DS", "Contenitore-cisterna extra-large"},
                 {"Tipo", "RIX"},
                 {"GUID_TipoUM", New Guid("cb97731d-b224-4c76-b711-b711349ad229")},
                 {"Localizzazione", "IT"},
                 {"Note", "(ADR 2023)"}
                })

            End With

            ' Impostazione della baseline
            ItemCount = lstTipoContenitoreRIX.Count
            ' ItemCount is 3 here. ItemCurrent counts only inserts that returned more than zero,
            ' so a shortfall means some rows were not added. A failed insert is only logged, and
            ' RunFix returns False only on an exception.
            ItemCurrent = 0

            ' Caricamento dei nuovi tipi contenitore
            For Each drRecord As Generic.Dictionary(Of String, Object) In lstTipoContenitoreRIX

                ' Inserimento del record
                If InsertInto("TipoContenitore", drRecord) > 0 Then

                    ' Log
                    App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Framework.Core.Log.enGlobalLoggerSeverity.Info, "Aggiunto tipo contenitore '{0}'", CStr(drRecord("DS")))

                    ' Incremento degli items
                    ItemCurrent += 1

                Else

                    ' Log
                    App.BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", Framework.Core.Log.enGlobalLoggerSeverity.Critical, "Non è stato possibile aggiungere il tipo contenitore '{0}'", CStr(drRecord("DS")))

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
