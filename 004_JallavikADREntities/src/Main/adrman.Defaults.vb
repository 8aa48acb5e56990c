Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities

Namespace Main

    Partial Public Class adrman

        ''' <summary>
        ''' The company of a document: that of its loaded Doc, else that of the stored Doc with its
        ''' GUIDP_Doc; Guid.Empty when it has none.
        ''' </summary>
        Public Function GetDocumentAzienda(cDocument As IDocumentEntity) As Guid
            Dim gAzienda As Guid? = Nothing
            If cDocument Is Nothing Then Return Guid.Empty
            If cDocument.Doc IsNot Nothing Then
                gAzienda = cDocument.Doc.GUIDP_Azienda
            Else
                Dim gDoc As Guid = cDocument.GUIDP_Doc
                gAzienda = Me.Doc.Where(Function(d) d.GUID = gDoc).Select(Function(d) d.GUIDP_Azienda).FirstOrDefault()
            End If
            Return gAzienda.GetValueOrDefault()
        End Function

        ''' <summary>
        ''' Fills a new document with its defaults. A report (DocRelazione) takes its header from its
        ''' company and adviser (DocRelazione.SetDefault) and gets its pages: the vehicles, containers,
        ''' employees, trainings, internal checks and events of its company from this context, and the
        ''' provisions of the DocRelazioneDisposizioneTipo table of dsSource. With bSave the context is
        ''' saved at once; a window that saves on its own command passes False. Other documents have no
        ''' defaults and are left as they are.
        ''' </summary>
        Public Function SetDefault(Of TDocument As {EntityBase, IDocumentEntity})(cDocument As TDocument, ByRef dsSource As DataSet, bSave As Boolean) As Boolean
            If cDocument Is Nothing Then Return False

            Dim cDocRelazione As DocRelazione = TryCast(CObj(cDocument), DocRelazione)
            If cDocRelazione IsNot Nothing Then
                cDocRelazione.SetDefault()

                proAddPages(Main.DocRelazioneVeicolo.GetDefault(cDocRelazione, Me))
                proAddPages(Main.DocRelazioneOnuPerTipoContenitore.GetDefault(cDocRelazione, Me))
                proAddPages(Main.DocRelazioneDipendente.GetDefault(cDocRelazione, Me))
                proAddPages(Main.DocRelazioneDipendenteFormazione.GetDefault(cDocRelazione, Me))
                proAddPages(Main.DocRelazioneControlloInterno.GetDefault(cDocRelazione, Me))
                proAddPages(Main.DocRelazioneEventoParticolare.GetDefault(cDocRelazione, Me))
                If dsSource IsNot Nothing AndAlso dsSource.Tables.Contains(Main.DocRelazioneDisposizione.TABLENAME_TYPE) Then
                    proAddPages(Main.DocRelazioneDisposizione.GetDefault(cDocRelazione, dsSource.Tables(Main.DocRelazioneDisposizione.TABLENAME_TYPE)))
                End If
            End If

            If bSave Then Me.SaveChanges()

            Return True
        End Function

        Private Sub proAddPages(Of TEntityPage As Class)(cPages As TEntityPage())
            If cPages IsNot Nothing AndAlso cPages.Length > 0 Then Me.Set(Of TEntityPage)().AddRange(cPages)
        End Sub

    End Class

End Namespace
