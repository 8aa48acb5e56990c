' Holds the report data attached to a document and maps it to the "DocRelazione" table: company
' fields (A_), consultant fields (B_), period and delivery fields (C_ and the delivery flags),
' plus ten child collections. SetDefault fills these fields from the linked Doc, its Azienda and
' its Consulente, so Doc must be loaded before it is called. GetSupportedLocalisation picks an
' "IT" or "EN" code. The two default-notes methods use that code to filter DataTable rows by their
' Locale column, then build relation items that point at this entity's GUID. Several NotMapped,
' XmlIgnore properties are only different views over one stored value and are neither persisted
' nor serialized.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization

Namespace Main
   <Table("DocRelazione")>
   Public Class DocRelazione
      Inherits Framework.Data.Entities.EntityBase
      Implements Interfaces.IDocumentEntity

      Public Const TABLENAME_NOTESTYPE As String = "DocRelazioneNoteTipo"
      Public Const TABLENAME_PAGESTYPE As String = "DocRelazionePages"

      ''' <summary>
      ''' Forwards to the base key so the inherited GUID also satisfies IDocumentEntity.GUID; both
      ''' names read and write the same value.
      ''' </summary>
      Public Overrides Property GUID As Guid Implements Interfaces.IDocumentEntity.GUID
         Get
            Return MyBase.GUID
         End Get
         Set(ByVal value As Guid)
            MyBase.GUID = value
         End Set
      End Property

      Public Property GUIDP_Doc As Guid Implements Interfaces.IDocumentEntity.GUIDP_Doc


      <StringLength(100)>
      Public Property A_NomeImpresa As String
      Public Property A_Indirizzo As String
      <StringLength(255)>
      Public Property A_CapoImpresa As String
      <StringLength(50)>
      Public Property A_MCMT As String
      Public Property A_FlagSecurity As Boolean?

      <StringLength(200)>
      Public Property B_Nominativo As String
      Public Property B_Indirizzo As String
      Public Property B_FlagInterno As Boolean?
      ''' <summary>
      ''' Reads True only when B_FlagInterno holds True. A null flag reads False here and in
      ''' B_FlagInternoNo, so both views can be False at once; setting this to False stores False,
      ''' not null.
      ''' </summary>
      <NotMapped, XmlIgnore>
      Public Property B_FlagInternoSi As Boolean
         Get
            Dim retValue As Boolean = False
            If B_FlagInterno.HasValue Then retValue = B_FlagInterno.Value = True
            Return retValue
         End Get

         Set(ByVal value As Boolean)
            B_FlagInterno = value
         End Set
      End Property
      ''' <summary>
      ''' Mirror of B_FlagInternoSi: reads True only when the stored flag is False, and the setter
      ''' stores the negation, so setting this to True stores False.
      ''' </summary>
      <NotMapped, XmlIgnore>
      Public Property B_FlagInternoNo As Boolean
         Get
            Dim retValue As Boolean = False
            If B_FlagInterno.HasValue Then retValue = B_FlagInterno.Value = False
            Return retValue
         End Get

         Set(ByVal value As Boolean)
            B_FlagInterno = Not value
         End Set
      End Property
      <StringLength(50)>
      Public Property B_CFP As String
      <StringLength(50)>
      Public Property B_CFPRilasciato As String
      Public Property B_dtInizio As Date?
      Public Property B_dtScadenza As Date?
      Public Property B_dtInizioMandato As Date?

      Public Property C_dtInizio As Date?
      Public Property C_dtFine As Date?
      Public Property C_dtScadenza As Date?
      Public Property C_dtConsegnaDirezione As Date?
      Public Property C_dtRicevuta As Date?
      <StringLength(50)>
      Public Property C_ConoscenzaDirezione As String

      Public Property flagConsegnaImpresa As Boolean
      ''' <summary>
      ''' Nullable view over a non-nullable column: the getter never returns Nothing, and assigning
      ''' Nothing stores False.
      ''' </summary>
      <NotMapped, XmlIgnore>
      Public Property flagConsegnaImpresaNullable As Boolean?
         Get
            Return flagConsegnaImpresa
         End Get

         Set(ByVal value As Boolean?)
            If value.HasValue Then
               flagConsegnaImpresa = value.Value
            Else
               flagConsegnaImpresa = False
            End If
         End Set
      End Property

      Public Property flagConsegnaAutorita As Boolean
      ''' <summary>
      ''' Same nullable view as flagConsegnaImpresaNullable; a null assignment becomes False.
      ''' </summary>
      <NotMapped, XmlIgnore>
      Public Property flagConsegnaAutoritaNullable As Boolean?
         Get
            Return flagConsegnaAutorita
         End Get

         Set(ByVal value As Boolean?)
            If value.HasValue Then
               flagConsegnaAutorita = value.Value
            Else
               flagConsegnaAutorita = False
            End If
         End Set
      End Property
      <StringLength(30)>
      Public Property MezzoConsegna As String
      <StringLength(1024)>
      Public Property NoteConsegna As String
      ''' <summary>
      ''' When not Nothing, this code overrides the application-wide localisation in
      ''' GetSupportedLocalisation.
      ''' </summary>
      <StringLength(2)>
      Public Property Localizzazione As String Implements Interfaces.IDocumentEntity.Localizzazione
      ''' <summary>
      ''' XmlIgnore keeps the navigation properties out of XML serialization; only the scalar fields
      ''' are written.
      ''' </summary>
      <XmlIgnore>
      Public Overridable Property Doc As Entities.Main.Doc Implements Interfaces.IDocumentEntity.Doc
      <XmlIgnore>
      Public Overridable Property DocRelazioneControlloInterno As ICollection(Of Entities.Main.DocRelazioneControlloInterno)
      <XmlIgnore>
      Public Overridable Property DocRelazioneDipendente As ICollection(Of Entities.Main.DocRelazioneDipendente)
      <XmlIgnore>
      Public Overridable Property DocRelazioneDipendenteFormazione As ICollection(Of Entities.Main.DocRelazioneDipendenteFormazione)
      <XmlIgnore>
      Public Overridable Property DocRelazioneDisposizione As ICollection(Of Entities.Main.DocRelazioneDisposizione)
      <XmlIgnore>
      Public Overridable Property DocRelazioneEventoParticolare As ICollection(Of Entities.Main.DocRelazioneEventoParticolare)
      <XmlIgnore>
      Public Overridable Property DocRelazioneMisuraSicurezza As ICollection(Of Entities.Main.DocRelazioneMisuraSicurezza)
      <XmlIgnore>
      Public Overridable Property DocRelazioneOnuPerClasse As ICollection(Of Entities.Main.DocRelazioneOnuPerClasse)
      <XmlIgnore>
      Public Overridable Property DocRelazioneOnuPerTipoContenitore As ICollection(Of Entities.Main.DocRelazioneOnuPerTipoContenitore)
      <XmlIgnore>
      Public Overridable Property DocRelazioneRaccomandazione As ICollection(Of Entities.Main.DocRelazioneRaccomandazione)
      <XmlIgnore>
      Public Overridable Property DocRelazioneVeicolo As ICollection(Of Entities.Main.DocRelazioneVeicolo)

      ''' <summary>
      ''' Starts every child collection as an empty HashSet, so callers can Add without a null
      ''' check; an item the set considers equal to one already present is kept only once.
      ''' </summary>
      Sub New()
         ' Raccolte
         DocRelazioneControlloInterno = New HashSet(Of Entities.Main.DocRelazioneControlloInterno)
         DocRelazioneDipendente = New HashSet(Of Entities.Main.DocRelazioneDipendente)
         DocRelazioneDipendenteFormazione = New HashSet(Of Entities.Main.DocRelazioneDipendenteFormazione)
         DocRelazioneDisposizione = New HashSet(Of Entities.Main.DocRelazioneDisposizione)
         DocRelazioneEventoParticolare = New HashSet(Of Entities.Main.DocRelazioneEventoParticolare)
         DocRelazioneMisuraSicurezza = New HashSet(Of Entities.Main.DocRelazioneMisuraSicurezza)
         DocRelazioneOnuPerClasse = New HashSet(Of Entities.Main.DocRelazioneOnuPerClasse)
         DocRelazioneOnuPerTipoContenitore = New HashSet(Of Entities.Main.DocRelazioneOnuPerTipoContenitore)
         DocRelazioneRaccomandazione = New HashSet(Of Entities.Main.DocRelazioneRaccomandazione)
         DocRelazioneVeicolo = New HashSet(Of Entities.Main.DocRelazioneVeicolo)
      End Sub

      ''' <summary>
      ''' Precedence is this entity's Localizzazione, then BaseApp.Localisation, then "IT", and any
      ''' result other than IT or EN becomes EN. For example, "de" gives "DE" and then "EN", while
      ''' Localizzazione Nothing with an application value of "it" gives "IT".
      ''' </summary>
      Public Function GetSupportedLocalisation() As String Implements Interfaces.IDocumentEntity.GetSupportedLocalisation
         Dim localSearch As String = If(BaseApp.Localisation, String.Empty).ToUpperInvariant
         ' An empty but non-null Localizzazione still replaces the application value here, so it
         ' ends up as "IT" on the next line.
         If Me.Localizzazione IsNot Nothing Then localSearch = Me.Localizzazione.ToUpperInvariant
         If String.IsNullOrEmpty(localSearch) Then localSearch = "IT"
         If localSearch <> "IT" AndAlso localSearch <> "EN" Then localSearch = "EN"

         Return localSearch
      End Function

      <Obsolete("Preferire la funzione GetDefaultSystemNotesAndRelations")>
      Public Function GetDefaultSystemNotesRelations(ByRef table As DataTable) As relItemFraBLOB()

         Dim result As List(Of relItemFraBLOB) = Nothing
         Try

            Dim localSearch As String = GetSupportedLocalisation()

            ' localSearch can only be "IT" or "EN" at this point, so the quoted filter string is
            ' always one of two fixed expressions.
            Dim selectedRows As DataRow() = table.Select($"Locale = '{localSearch}'")

            ' Falls back to the Italian rows when the locale has none. If those are empty too, the
            ' loop never runs and the method returns Nothing.
            If selectedRows.Length = 0 Then
               selectedRows = table.Select("Locale = 'IT'")
            End If

            For Each selectedRow In selectedRows
               Dim relItem As relItemFraBLOB = New relItemFraBLOB(selectedRow)
               relItem.GUIDP_Item = Me.GUID

               If result Is Nothing Then
                  result = New List(Of relItemFraBLOB) From {relItem}
               Else
                  result.Add(relItem)
               End If
            Next
         Catch ex As Exception
            ' Any failure, such as a missing Locale column or a row the relItemFraBLOB constructor
            ' rejects, discards the items built so far.
            result = Nothing
         End Try

         ' Returns Nothing rather than an empty array when nothing was built.
         If result IsNot Nothing Then Return result.ToArray
         Return Nothing
      End Function


      ''' <summary>
      ''' For each relation row of the resolved locale, finds its blob row by primary key, copies it
      ''' under a new GUID, and builds a relation linking that copy to this entity. Relation rows
      ''' whose blob is not found are skipped. Rows.Find needs tableBlob to have a primary key
      ''' defined; otherwise it throws, and the catch turns the whole result into Nothing.
      ''' </summary>
      Public Function GetDefaultSystemNotesAndRelations(ByRef tableRel As DataTable, ByRef tableBlob As DataTable) As Tuple(Of relItemFraBLOB(), fraBLOB())

         Dim result As List(Of relItemFraBLOB) = Nothing
         Dim resultBlob As List(Of fraBLOB) = Nothing
         Try

            Dim localSearch As String = GetSupportedLocalisation()
            Dim selectedRows As DataRow() = tableRel.Select($"Locale = '{localSearch}'")
            If selectedRows.Length = 0 Then selectedRows = tableRel.Select("Locale = 'IT'")

            For Each selectedRow In selectedRows
               ' A DBNull or non-Guid value here throws and is caught below, so one bad row
               ' empties the entire result.
               Dim guidFraBlob As Guid = selectedRow("GUIDP_fraBLOB")

               Dim rowBlob As DataRow = tableBlob.Rows.Find(guidFraBlob)
               If rowBlob IsNot Nothing Then
                  ' Gives the copied blob its own key, distinct from the template row, and the
                  ' relation is pointed at that key so the pair stays linked. Repeated calls
                  ' therefore produce different GUIDs.
                  Dim newGuid As Guid = Guid.NewGuid

                  Dim blob As fraBLOB = New fraBLOB(rowBlob)
                  blob.GUID = newGuid

                  Dim relItem As relItemFraBLOB = New relItemFraBLOB(selectedRow)
                  relItem.GUIDP_fraBLOB = newGuid
                  relItem.GUIDP_Item = Me.GUID

                  If result Is Nothing Then
                     result = New List(Of relItemFraBLOB) From {relItem}
                  Else
                     result.Add(relItem)
                  End If

                  If resultBlob Is Nothing Then
                     resultBlob = New List(Of fraBLOB) From {blob}
                  Else
                     resultBlob.Add(blob)
                  End If

               End If
            Next
         Catch ex As Exception
            result = Nothing
            resultBlob = Nothing
         End Try

         ' Both lists are filled in the same branch, so they are either both Nothing or both
         ' populated. The result is Nothing when no matching row had a blob.
         If result IsNot Nothing And resultBlob IsNot Nothing Then
            Return New Tuple(Of relItemFraBLOB(), fraBLOB())(result.ToArray, resultBlob.ToArray)
         Else
            Return Nothing
         End If
      End Function

      ''' <summary>
      ''' Does nothing without Doc. Most fields are overwritten only when the source has a value, so
      ''' an empty source keeps the current value. The exceptions are B_Nominativo, B_FlagInterno
      ''' and B_dtInizioMandato, which are assigned as they come.
      ''' </summary>
      Public Overridable Sub SetDefault()

         If Me.Doc Is Nothing Then Exit Sub

         ' Azienda
         ' --------------
         Dim guidAzienda As Guid = Guid.Empty
         If Me.Doc.Azienda IsNot Nothing Then

            Dim azienda = Me.Doc.Azienda
            Dim strIndirizzo As Text.StringBuilder = Nothing

            ' A_NomeImpresa
            If Not String.IsNullOrEmpty(azienda.NomeImpresa) Then
               Me.A_NomeImpresa = azienda.NomeImpresa
            End If


            ' A_Indirizzo
            Dim strAziendaIndirizzo As String
            ' Joins the non-empty company addresses: "X" then "Y" gives "X; Y", because the format
            ' "{0} {1}" with ";" inserts a semicolon and a space. Empty entries are skipped.
            For Each aziendaIndirizzo As relAziendaIndirizzo In azienda.relAziendaIndirizzo
               strAziendaIndirizzo = aziendaIndirizzo.DSComplete
               If Not String.IsNullOrEmpty(strAziendaIndirizzo) Then
                  If strIndirizzo Is Nothing Then
                     strIndirizzo = New Text.StringBuilder(strAziendaIndirizzo)
                  Else
                     strIndirizzo.AppendFormat("{0} {1}", ";", strAziendaIndirizzo)
                  End If
               End If
            Next

            ' A_Indirizzo stays as it was when the company has no non-empty address.
            If strIndirizzo IsNot Nothing AndAlso Not String.IsNullOrEmpty(strIndirizzo.ToString) Then
               Me.A_Indirizzo = strIndirizzo.ToString
            End If

            ' A_CapoImpresa
            If Not String.IsNullOrEmpty(azienda.CapoImpresa) Then
               Me.A_CapoImpresa = azienda.CapoImpresa
            End If

            ' A_MCMT
            If Not String.IsNullOrEmpty(azienda.MTCT) Then
               Me.A_MCMT = azienda.MTCT
            End If

            ' Remembered so the consultant block can find this company's relation; it stays Empty
            ' when there is no Azienda, and that lookup is then skipped.
            guidAzienda = azienda.GUID

         End If

         ' Consulente
         ' ----------
         If Me.Doc.Consulente IsNot Nothing Then
            Dim consulente = Me.Doc.Consulente
            Dim strIndirizzo As Text.StringBuilder = Nothing

            ' B_Nominativo
            Me.B_Nominativo = consulente.DSComplete

            ' B_Indirizzo
            Dim strAziendaIndirizzo As String
            For Each consulenteIndirizzo As relConsulenteIndirizzo In consulente.relConsulenteIndirizzo
               strAziendaIndirizzo = consulenteIndirizzo.DSComplete
               If Not String.IsNullOrEmpty(strAziendaIndirizzo) Then
                  If strIndirizzo Is Nothing Then
                     strIndirizzo = New Text.StringBuilder(strAziendaIndirizzo)
                  Else
                     strIndirizzo.AppendFormat("{0} {1}", ";", strAziendaIndirizzo)
                  End If
               End If
            Next

            If strIndirizzo IsNot Nothing AndAlso Not String.IsNullOrEmpty(strIndirizzo.ToString) Then
               Me.B_Indirizzo = strIndirizzo.ToString
            End If

            ' CFP
            If Not String.IsNullOrEmpty(consulente.CFP) Then
               Me.B_CFP = consulente.CFP
            End If

            ' CFPRilasciato
            If Not String.IsNullOrEmpty(consulente.CFPRilasciato) Then
               Me.B_CFPRilasciato = consulente.CFPRilasciato
            End If

            ' dtInizio
            If consulente.dtInizio.HasValue Then
               Me.B_dtInizio = consulente.dtInizio
            End If

            ' dtScadenza
            If consulente.dtScadenza.HasValue Then
               Me.B_dtScadenza = consulente.dtScadenza
            End If

            ' If several relations match the company, the last one in the collection wins. Its
            ' flag and start date are copied even when they are null.
            If guidAzienda <> Guid.Empty Then
               For Each relaz As relAziendaConsulente In consulente.relAziendaConsulente
                  If relaz.GUIDP_Azienda = guidAzienda Then
                     Me.B_FlagInterno = relaz.flagInterno
                     Me.B_dtInizioMandato = relaz.dtInizio
                  End If
               Next
            End If

         End If


         ' For "RAA" documents, the period is filled only when both C_dtInizio and C_dtFine are
         ' empty and the document has a date. C_dtFine becomes that date and C_dtInizio becomes 1
         ' January of the same year, so a document from year N yields the range 1 January N to the
         ' document date. If only one of the two is set, neither changes.
         If Me.Doc.Tipo = "RAA" Then
            If Not Me.C_dtInizio.HasValue Then
               If Not Me.C_dtFine.HasValue Then
                  ' Per ora accetto solo la data del documento 
                  If Me.Doc.dtDoc.HasValue Then
                     If Me.Doc.dtDoc.HasValue Then
                        Me.C_dtFine = Me.Doc.dtDoc
                        Me.C_dtInizio = New Date(Me.Doc.dtDoc.Value.Year, 1, 1)
                     End If
                  End If
               End If
            End If

         Else
            ' For other types, only C_dtFine is filled, and it is set to Nothing when the document
            ' has no date; C_dtInizio is left as it is.
            If Not Me.C_dtFine.HasValue Then
               Me.C_dtFine = Me.Doc.dtDoc
            End If
         End If


      End Sub

   End Class

End Namespace
