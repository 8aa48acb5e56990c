Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data.Entities
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports BrightIdeasSoftware
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.Core

Namespace Core.UI

	''' <summary>
	''' Classe delegata al formatting delle colonne rappresentanti
	''' date, entità e relazioni verso indirizzi, mansioni e autisti.
	''' </summary>
	Public Class DataListViewEntityFormatter

#Region "Attributi e Proprietà"

		''' <summary>
		''' Recupera il controllo lista cui è associato il formatting
		''' </summary>
		Private grdParent As ucDataListView
		Public Overridable Property Parent() As ucDataListView
			Get
				Return Me.grdParent
			End Get
			Protected Set(ByVal Value As ucDataListView)
				' Assigning the same list again does nothing, so the handler is never attached
				' twice. The old list is unhooked before the new one is hooked.
				If (Me.grdParent IsNot Value) Then
					If (Me.grdParent IsNot Nothing) Then
						RemoveHandler Me.grdParent.CustomAspectToStringConverting, AddressOf Me.grdParent_CustomAspectToStringConverting
					End If
					If (Value IsNot Nothing) Then
						AddHandler Value.CustomAspectToStringConverting, AddressOf Me.grdParent_CustomAspectToStringConverting
					End If
					Me.grdParent = Value
				End If
			End Set
		End Property

#End Region

#Region "Metodi Protetti"

		''' <summary>
		''' Recupero la stringa da visualizzare a partire da
		''' un elenco di relazioni provenienti da diverse entità e verso indirizzi
		''' </summary>
		''' <typeparam name="TEntity">L'entità dalla quale la relazione parte</typeparam>
		''' <param name="rels">La lista delle relazioni</param>
		''' <returns>La stringa con tutti gli indirizzi riassunti</returns>
		Protected Overridable Function proGetFormat(Of TEntity As EntityBase)(ByVal rels As IEnumerable(Of IRelEntitaIndirizzo(Of TEntity))) As String

			Return proGetFormat(Of TEntity)(rels, String.Empty)

		End Function

		''' <summary>
		''' Recupero la stringa da visualizzare a partire da
		''' un elenco di relazioni provenienti da diverse entità e verso indirizzi
		''' </summary>
		''' <typeparam name="TEntity">L'entità dalla quale la relazione parte</typeparam>
		''' <param name="rels">La lista delle relazioni</param>
		''' <param name="sSeparator">Il separatore tra le diverse parti</param>
		''' <returns>La stringa con tutti gli indirizzi riassunti</returns>
		Protected Overridable Function proGetFormat(Of TEntity As EntityBase)(ByVal rels As IEnumerable(Of IRelEntitaIndirizzo(Of TEntity)), ByVal sSeparator As String) As String

			' The builder is created only for the first non-empty item, so no leading separator is
			' written. Null input, or input with only empty items, returns String.Empty.
			Dim sb As System.Text.StringBuilder = Nothing

			If (rels IsNot Nothing) Then
				' An empty or Nothing separator becomes ";".
				If String.IsNullOrEmpty(sSeparator) Then sSeparator = ";"

				Dim sDSIndirizzo As String
				For Each rel In rels

					sDSIndirizzo = rel.DSComplete

					If (Not String.IsNullOrEmpty(sDSIndirizzo)) Then

						If (sb Is Nothing) Then
							sb = New System.Text.StringBuilder(sDSIndirizzo)
						Else
							' The separator is followed by a space. With the default ";", items A
							' and B give "A; B".
							sb.AppendFormat("{0} {1}", sSeparator, sDSIndirizzo)
						End If

					End If
				Next
			End If

			If (sb IsNot Nothing) Then
				Return sb.ToString()
			End If

			Return String.Empty

		End Function

		''' <summary>
		''' Recupera le mansioni abilitate per il dipendente
		''' </summary>
		''' <param name="rels">Le relazioni del dipendente con le mansioni</param>
		''' <returns>L'elenco delle mansioni abilitate separate da ";"</returns>
		Protected Overridable Function proGetFormat(ByVal rels As IEnumerable(Of relDipendenteTipoMansione)) As String

			Return proGetFormat(rels, String.Empty)

		End Function

		''' <summary>
		''' Recupera le mansioni abilitate per il dipendente
		''' </summary>
		''' <param name="rels">Le relazioni del dipendente con le mansioni</param>
		''' <param name="sSeparator">Il separatore tra i vari elementi</param>
		''' <returns>L'elenco delle mansioni abilitate separate dal separatore specificato</returns>
		Protected Overridable Function proGetFormat(ByVal rels As IEnumerable(Of relDipendenteTipoMansione), ByVal sSeparator As String) As String

			Dim sb As System.Text.StringBuilder = Nothing

			If (rels IsNot Nothing) Then
				If String.IsNullOrEmpty(sSeparator) Then sSeparator = ";"

				Dim sDS As String
				For Each rel In rels
					If (rel.TipoMansione IsNot Nothing AndAlso
						rel.TipoMansione.Stato = "ABI") Then
						sDS = rel.TipoMansione.DS

						If (Not String.IsNullOrEmpty(sDS)) Then
							If (sb Is Nothing) Then
								sb = New System.Text.StringBuilder(sDS)
							Else
								sb.AppendFormat("{0} {1}", sSeparator, sDS)
							End If
						End If
					End If
				Next
			End If

			If (sb IsNot Nothing) Then
				Return sb.ToString()
			End If

			Return String.Empty

		End Function

		''' <summary>
		''' Recupera gli autisti associati ad un trasporto
		''' </summary>
		''' <param name="rels">Le relazioni del trasporto con i dipendenti</param>
		''' <returns>L'elenco delle persone associate</returns>
		Protected Overridable Function proGetFormat(ByVal rels As IEnumerable(Of relTrasportoDipendente)) As String

			Return proGetFormat(rels, String.Empty)

		End Function

		''' <summary>
		''' Recupera gli autisti associati ad un trasporto
		''' </summary>
		''' <param name="rels">Le relazioni del trasporto con i dipendenti</param>
		''' <param name="sSeparator">Il separatore tra i vari elementi</param>
		''' <returns>L'elenco delle persone associate</returns>
		Protected Overridable Function proGetFormat(ByVal rels As IEnumerable(Of relTrasportoDipendente), ByVal sSeparator As String) As String

			Dim sb As System.Text.StringBuilder = Nothing

			If (rels IsNot Nothing) Then
				If String.IsNullOrEmpty(sSeparator) Then sSeparator = ";"

				Dim sDSAutista As String
				For Each rel In rels
					If (rel.Dipendente IsNot Nothing) Then
						sDSAutista = rel.Dipendente.DSComplete

						If (Not String.IsNullOrEmpty(sDSAutista)) Then
							If (sb Is Nothing) Then
								sb = New System.Text.StringBuilder(sDSAutista)
							Else
								sb.AppendFormat("{0} {1}", sSeparator, sDSAutista)
							End If
						End If
					End If
				Next
			End If
			If (sb IsNot Nothing) Then
				Return sb.ToString()
			End If

			Return String.Empty

		End Function

#End Region

#Region "Eventi"

		''' <summary>
		''' Runs for every cell value the parent list turns into text. A Nothing value leaves e
		''' untouched. Otherwise e.Format is always set, in the Finally block, even when a branch
		''' throws.
		''' </summary>
		Private Sub grdParent_CustomAspectToStringConverting(ByVal sender As System.Object, ByVal e As DataListViewValueCancelEventArgs)

			If (e.Value IsNot Nothing) Then

				Dim bIsManaged As Boolean = True
				Dim sFormat As String = String.Empty

				Try
					If (TypeOf e.Value Is DateTime) Then

						Dim dt As DateTime = DirectCast(e.Value, DateTime)
						' DateTime.MinValue is treated as "no date" and shown as the localized
						' "n.d." text, not as the year 1 date.
						If (dt = DateTime.MinValue) Then
							sFormat = BaseApp.GetString("n.d.")
						Else
							sFormat = dt.ToShortDateString()
						End If

					ElseIf (TypeOf e.Value Is HashSet(Of relTrasportoIndirizzo)) Then

						' Only an exact HashSet matches these type tests. Any other collection of
						' the same relations falls through to ToString(). Each address set is
						' sorted by Ordine before joining, so addresses keep their stored order,
						' not the set's enumeration order.
						Dim rels As IOrderedEnumerable(Of relTrasportoIndirizzo) = DirectCast(e.Value, IEnumerable(Of relTrasportoIndirizzo)).OrderBy(Function(r) r.Ordine)
						sFormat = proGetFormat(Of Trasporto)(rels)

					ElseIf (TypeOf e.Value Is HashSet(Of relAziendaIndirizzo)) Then

						Dim rels As IOrderedEnumerable(Of relAziendaIndirizzo) = DirectCast(e.Value, IEnumerable(Of relAziendaIndirizzo)).OrderBy(Function(r) r.Ordine)
						sFormat = proGetFormat(Of Azienda)(rels)

					ElseIf (TypeOf e.Value Is HashSet(Of relDipendenteIndirizzo)) Then

						Dim rels As IOrderedEnumerable(Of relDipendenteIndirizzo) = DirectCast(e.Value, IEnumerable(Of relDipendenteIndirizzo)).OrderBy(Function(r) r.Ordine)
						sFormat = proGetFormat(Of Dipendente)(rels)

					ElseIf (TypeOf e.Value Is HashSet(Of relConsulenteIndirizzo)) Then

						Dim rels As IOrderedEnumerable(Of relConsulenteIndirizzo) = DirectCast(e.Value, IEnumerable(Of relConsulenteIndirizzo)).OrderBy(Function(r) r.Ordine)
						sFormat = proGetFormat(Of Consulente)(rels)

					ElseIf (TypeOf e.Value Is Dipendente) Then
						sFormat = DirectCast(e.Value, Dipendente).DSComplete

					ElseIf (TypeOf e.Value Is Consulente) Then
						sFormat = DirectCast(e.Value, Consulente).DSComplete

					ElseIf (TypeOf e.Value Is HashSet(Of relDipendenteTipoMansione)) Then
						sFormat = proGetFormat(DirectCast(e.Value, HashSet(Of relDipendenteTipoMansione)))

					ElseIf (TypeOf e.Value Is HashSet(Of relTrasportoDipendente)) Then
						sFormat = proGetFormat(DirectCast(e.Value, HashSet(Of relTrasportoDipendente)))

					Else
						' Unhandled types, and types whose branch threw, fall back to
						' e.Value.ToString() in Finally. A handled type that yields an empty
						' string stays empty.
						bIsManaged = False
					End If

				Catch ex As Exception

					' Logged and marked unmanaged, so the cell still shows ToString() instead of
					' failing the list draw.
					bIsManaged = False
					BaseApp.Current.GlobalLogger.Append(ex)

				Finally

					If (String.IsNullOrEmpty(sFormat) AndAlso
						 Not bIsManaged) Then

						' Ad ogni modo forzo la conversione in stringa
						sFormat = e.Value.ToString()

					End If

					e.Format = sFormat

				End Try

			End If

		End Sub

#End Region

#Region "Costruttori e distruttori del Form"

		''' <summary>
		''' Costruttore dell'oggetto di formatting
		''' </summary>
		''' <param name="grdParentNEW">Il controllo cui è associato il formatting</param>
		Public Sub New(ByVal grdParentNEW As ucDataListView)

			' Hooks the conversion event at construction, so formatting starts as soon as the
			' object exists.
			Me.Parent = grdParentNEW

		End Sub

#End Region

	End Class

End Namespace

Namespace Core.UI.Grid

	''' <summary>
	''' Classe per visualizzare blob all'interno della cella e tile
	''' </summary>
	Public Class clItemBlobTileRenderer
		Inherits BaseRenderer

#Region "Attributi e Proprietà"

		Private cBLOB As clBLOBMan
		Private cParent As ucGrdItemBlob
		Private ilImageListParent As ImageList = Nothing
		Public ReadOnly Property ImageListParent() As ImageList
			Get
				' Resolved once and then kept. The custom renderer list wins over the large list,
				' which wins over the small one. If all are Nothing, the lookup is retried on the
				' next access.
				If (Me.ilImageListParent Is Nothing) Then
					If (Me.cParent.CustomRendererImageList IsNot Nothing) Then
						Me.ilImageListParent = Me.cParent.CustomRendererImageList
					ElseIf (Me.cParent.LargeImageList IsNot Nothing) Then
						Me.ilImageListParent = Me.cParent.LargeImageList
					ElseIf (Me.cParent.SmallImageList IsNot Nothing) Then
						Me.ilImageListParent = Me.cParent.SmallImageList
					End If
				End If

				Return Me.ilImageListParent
			End Get
		End Property


		Private dicCache As Dictionary(Of Guid, Image) = Nothing
		Default Public Property Cache(ByVal gGUID As Guid) As Image
			Get
				Dim img As Image = Nothing

				' A missing key, or no dictionary yet, returns Nothing.
				If (Me.dicCache IsNot Nothing AndAlso
					 Me.dicCache.Count > 0 AndAlso
					 Not Me.dicCache.TryGetValue(gGUID, img)) Then
					img = Nothing
				End If

				Return img
			End Get
			Protected Set(ByVal Value As Image)

				' Assigning Nothing removes the entry. It never creates the dictionary just to
				' hold nothing.
				If (Me.dicCache Is Nothing) Then

					If (Value IsNot Nothing) Then
						Me.dicCache = New Dictionary(Of Guid, Image) From {
							{gGUID, Value}
						}
					End If
				Else

					If (Me.dicCache.ContainsKey(gGUID)) Then
						If (Value Is Nothing) Then
							Me.dicCache.Remove(gGUID)
						Else
							Me.dicCache(gGUID) = Value
						End If
					Else
						If (Value IsNot Nothing) Then
							Me.dicCache.Add(gGUID, Value)
						End If
					End If

				End If

			End Set
		End Property

		Private dicCacheIndex As Dictionary(Of String, Integer) = Nothing
		Public ReadOnly Property CacheIndex(ByVal sTipo As String) As Integer
			Get
				Dim i As Integer = -1
				Dim bIsCached As Boolean = False

				' Keys are normalized to one capital and the rest lower case, so "ZZZ" is looked
				' up as "Zzz". Strings of length 0 or 1 are used as given.
				If (sTipo.Length >= 2) Then
					sTipo = sTipo.Substring(0, 1).ToUpperInvariant() & sTipo.Substring(1).ToLowerInvariant()
				End If

				If (Me.dicCacheIndex IsNot Nothing AndAlso
					 Me.dicCacheIndex.Count > 0) Then
					If (Not Me.dicCacheIndex.TryGetValue(sTipo, i)) Then
						bIsCached = False
					Else
						bIsCached = True
					End If
				End If

				' Cercala dalla lista delle icone disponibili
				If (Not bIsCached) Then
					' A key absent from the image list is cached as -1 too, so the failed lookup
					' happens only once per key.
					i = Me.ImageListParent.Images.IndexOfKey(sTipo)

					If (Me.dicCacheIndex Is Nothing) Then
						Me.dicCacheIndex = New Dictionary(Of String, Integer) From {
								{sTipo, i}
						}
					Else
						Me.dicCacheIndex.Add(sTipo, i)
					End If
				End If

				Return (i)
			End Get
		End Property


		Private sNeedLoadingPictures As String = String.Empty
		Private hsRequestedPictures As New HashSet(Of String)()
		''' <summary>
		''' Recupera la lista delle immagini marcate per necessità di caricamento
		''' </summary>
		Public Property NeedLoadingPictures() As String
			Get
				Return Me.sNeedLoadingPictures
			End Get
			Private Set(ByVal Value As String)
				' The Idle handler is always removed before it may be added again. This keeps at
				' most one subscription, and an empty list leaves none.
				If (Me.sNeedLoadingPictures <> Value) Then
					Me.sNeedLoadingPictures = Value
					RemoveHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle
					If (Not String.IsNullOrEmpty(Me.sNeedLoadingPictures)) Then
						AddHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle
					End If
				End If
			End Set
		End Property

#End Region

#Region "Metodi Pubblici"

		''' <summary>
		''' Tile view draws title and preview; every other view draws only the preview. Any
		''' exception is swallowed and reported as False, as if nothing had been drawn.
		''' </summary>
		Public Overrides Function OptionalRender(ByVal g As Graphics, ByVal r As Rectangle) As Boolean
			Dim bHasBeenDrawn As Boolean = False
			Try


				If (Me.ListView.View = System.Windows.Forms.View.Tile) Then
					bHasBeenDrawn = Me.proDrawTile(g, r)
				Else
					bHasBeenDrawn = Me.proDrawImageCell(g, r)
				End If
			Catch ex As Exception
				bHasBeenDrawn = False
			End Try

			Return (bHasBeenDrawn)
		End Function

		''' <summary>
		''' Every point of the cell reports the Button hit location.
		''' </summary>
		Protected Overrides Sub HandleHitTest(ByVal g As System.Drawing.Graphics, ByVal hti As BrightIdeasSoftware.OlvListViewHitTestInfo, ByVal X As Integer, ByVal Y As Integer)
			hti.HitTestLocation = HitTestLocation.Button
		End Sub

#End Region

#Region "Metodi Privati"

		''' <summary>
		''' Fornisce la rappresentazione per una vista in tile
		''' </summary>
		''' <param name="g">L'area grafica di destinazione</param>
		''' <param name="itemBounds">L'area dell'elemento da disegnare</param>
		''' <returns>True se l'elemento è stato disegnato</returns>
		Protected Overridable Function proDrawTile(ByVal g As System.Drawing.Graphics, ByVal itemBounds As Rectangle) As Boolean

			Dim bHasBeenDrawn As Boolean = False

			If (Me.RowObject IsNot Nothing AndAlso
				 TypeOf Me.RowObject Is relItemFraBLOB) Then

				Dim iBlob As relItemFraBLOB = DirectCast(Me.RowObject, relItemFraBLOB)

				If (iBlob IsNot Nothing) Then

					' Crea un buffer sull'area grafica per evitare flickering durante il refresh
					Dim bg As BufferedGraphics = BufferedGraphicsManager.Current.Allocate(g, itemBounds)
					Try

					' Calcola lo stato di selezione dell'oggetto nella lista
					Dim bSelected As Boolean = (Me.IsItemSelected And (Not Me.ListView.HideSelection Or Me.ListView.Focused))

					' Utilizza il buffer come area di lavoro
					g = bg.Graphics

					' Prima di cominciare l'area di lavoro deve essere inizializzata
					If (bSelected) Then
						g.Clear(Me.ListView.HighlightBackgroundColor)
					Else
						g.Clear(Me.ListView.BackColor)
					End If

					' Impostazioni iniziali per favorire la qualità del rendering dell'area grafica
					g.SmoothingMode = ObjectListView.SmoothingMode
					g.PixelOffsetMode = PixelOffsetMode.HighQuality
					g.InterpolationMode = InterpolationMode.HighQualityBicubic
					g.CompositingQuality = CompositingQuality.HighQuality
					g.TextRenderingHint = ObjectListView.TextRenderingHint

					' Disegna
					Dim iIconIndex As Integer
					Dim img As Image
					Dim sTipo As String = "ZZZ"
					Dim sTitolo As String

					' The cache is keyed by the BLOB GUID, so rows sharing a BLOB share one
					' decoded image.
					img = Me.Cache(iBlob.GUIDP_fraBLOB)
					sTitolo = If(iBlob.DS Is Nothing, String.Empty, iBlob.DS)

					Dim area As Rectangle = itemBounds

					' Disegna l'immagine del BLOB
					If (img Is Nothing) Then

						Dim oBlob As fraBLOB = iBlob.fraBLOB

						' The BLOB is not loaded yet, so its GUID is appended to the ";"-separated
						' pending list. Setting that list hooks Application.Idle. Each draw of a
						' row still unloaded appends its GUID again until the idle run has taken it.
						If (oBlob Is Nothing AndAlso Not Me.hsRequestedPictures.Contains(iBlob.GUIDP_fraBLOB.ToString())) Then
							If (String.IsNullOrEmpty(Me.NeedLoadingPictures)) Then
								Me.NeedLoadingPictures = iBlob.GUIDP_fraBLOB.ToString()
							Else
								Me.NeedLoadingPictures = String.Format("{0};{1}", Me.NeedLoadingPictures, iBlob.GUIDP_fraBLOB.ToString())
							End If
						End If

						If (oBlob IsNot Nothing AndAlso
							 oBlob.Anteprima IsNot Nothing) Then
							img = cBLOB.ConvertToImage(oBlob.Anteprima)
						End If

						' Only decoded previews are cached. A missing preview is retried on every
						' draw.
						If (img IsNot Nothing) Then
							Me.Cache(iBlob.GUIDP_fraBLOB) = img
						End If
					End If

					If (img IsNot Nothing) Then
						Dim rect As New Rectangle(itemBounds.X + 1, itemBounds.Y + 1, itemBounds.Height - 2, itemBounds.Height - 2)
						g.DrawImage(img, rect)

						area = New Rectangle(itemBounds.X + itemBounds.Height, itemBounds.Y + 1, itemBounds.Width - itemBounds.Height, itemBounds.Height - 2)
					Else
						' Without a preview, the image list entry under "ZZZ" is drawn instead. If
						' that key is absent the index is -1, nothing is drawn, and the title
						' keeps the whole item area.
						iIconIndex = Me.CacheIndex(sTipo)
						If (iIconIndex >= 0) Then
							Me.ImageListParent.Draw(g, itemBounds.X + 1, itemBounds.Y + 1, itemBounds.Height - 2, itemBounds.Height - 2, iIconIndex)
							area = New Rectangle(itemBounds.X + itemBounds.Height, itemBounds.Y + 1, itemBounds.Width - itemBounds.Height, itemBounds.Height - 2)
						End If
					End If

					' Disegna il titolo in linea singola
					If Not String.IsNullOrEmpty(sTitolo) Then
						Dim sf As StringFormat = Nothing

						Try
							sf = New StringFormat()
							' Single line, vertically centred, cut at a word with an ellipsis when
							' it does not fit.
							sf.Trimming = StringTrimming.EllipsisWord
							sf.Alignment = StringAlignment.Near
							sf.LineAlignment = StringAlignment.Center
							g.DrawString(sTitolo, Me.Font, Me.TextBrush, area, sf)
						Finally
							If (sf IsNot Nothing) Then
								sf.Dispose()
							End If
						End Try
					End If

					' Rilascia il buffer
					bg.Render()
					Finally
					bg.Dispose()
					End Try

					' Reported as drawn even when neither image nor icon was available.
					bHasBeenDrawn = True

				End If

			End If
			Return bHasBeenDrawn
		End Function

		''' <summary>
		''' Same preview logic as the tile, without the title and without off-screen buffering. It
		''' fills the cell and draws straight on g.
		''' </summary>
		Protected Overridable Function proDrawImageCell(ByVal g As System.Drawing.Graphics, ByVal itemBounds As Rectangle) As Boolean

			Dim bHasBeenDrawn As Boolean = False

			If (Me.RowObject IsNot Nothing AndAlso
				 TypeOf Me.RowObject Is relItemFraBLOB) Then

				Dim iBlob As relItemFraBLOB = DirectCast(Me.RowObject, relItemFraBLOB)

				If (iBlob IsNot Nothing) Then

					' Calcola lo stato di selezione dell'oggetto nella lista
					Using bg As New SolidBrush(If(Me.IsItemSelected And (Not Me.ListView.HideSelection Or Me.ListView.Focused), Me.ListView.HighlightBackgroundColor, Me.ListView.BackColor))
						g.FillRectangle(bg, itemBounds)
					End Using

					' Impostazioni iniziali per favorire la qualità del rendering dell'area grafica
					g.SmoothingMode = ObjectListView.SmoothingMode
					g.PixelOffsetMode = PixelOffsetMode.HighQuality
					g.InterpolationMode = InterpolationMode.HighQualityBicubic
					g.CompositingQuality = CompositingQuality.HighQuality
					g.TextRenderingHint = ObjectListView.TextRenderingHint

					' Disegna
					Dim iIconIndex As Integer
					Dim img As Image
					Dim sTipo As String = "ZZZ"

					img = Me.Cache(iBlob.GUIDP_fraBLOB)

					' Disegna l'immagine del BLOB
					If (img Is Nothing) Then

						Dim oBlob As fraBLOB = iBlob.fraBLOB

						If (oBlob Is Nothing AndAlso Not Me.hsRequestedPictures.Contains(iBlob.GUIDP_fraBLOB.ToString())) Then
							If (String.IsNullOrEmpty(Me.NeedLoadingPictures)) Then
								Me.NeedLoadingPictures = iBlob.GUIDP_fraBLOB.ToString()
							Else
								Me.NeedLoadingPictures = String.Format("{0};{1}", Me.NeedLoadingPictures, iBlob.GUIDP_fraBLOB.ToString())
							End If
						End If

						If (oBlob IsNot Nothing AndAlso
							 oBlob.Anteprima IsNot Nothing) Then
							img = cBLOB.ConvertToImage(oBlob.Anteprima)
						End If

						If (img IsNot Nothing) Then
							Me.Cache(iBlob.GUIDP_fraBLOB) = img
						End If
					End If

					If (img IsNot Nothing) Then
						Dim rect As New Rectangle(itemBounds.X + 1, itemBounds.Y + 1, itemBounds.Height - 2, itemBounds.Height - 2)
						g.DrawImage(img, rect)
					Else
						iIconIndex = Me.CacheIndex(sTipo)
						If (iIconIndex >= 0) Then
							Me.ImageListParent.Draw(g, itemBounds.X + 1, itemBounds.Y + 1, itemBounds.Height - 2, itemBounds.Height - 2, iIconIndex)
						End If
					End If

					bHasBeenDrawn = True

				End If

			End If
			Return bHasBeenDrawn
		End Function

		''' <summary>
		''' Controlla l'elenco delle immagini per idle
		''' </summary>
		Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)

			' Unhooked first, so this runs once per scheduling. It clears the pending list, which
			' also keeps the handler off, and invalidates the parent so rows are drawn again and
			' can pick up loaded previews.
			RemoveHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle

			Dim bSuccess As Boolean = False

			Try
				bSuccess = True
			Catch ex As Exception
				bSuccess = False
			Finally
				If (bSuccess) Then

					' Pulisci l'elenco delle immagini a caricamento pendente
					Me.hsRequestedPictures.UnionWith(Me.NeedLoadingPictures.Split(";"c))
					Me.NeedLoadingPictures = String.Empty

					' Effettua il redraw della lista per visualizzare 
					' le immagini aggiornate
					cParent.Invalidate()
				Else

					' In caso di errori riagagio l'handler
					AddHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle
				End If
			End Try

		End Sub

#End Region

#Region "Costruttori e Distruttori del Form"

		''' <summary>
		''' Costruttore dell'oggetto di custom rendering
		''' </summary>
		''' <param name="cParent_new">la lista associata alla cella 
		''' da renderizzare</param>
		Public Sub New(ByRef cParent_new As ucGrdItemBlob)
			MyBase.New()

			Me.cParent = cParent_new
			' Each renderer owns its own converter for preview bytes.
			Me.cBLOB = New clBLOBMan()

		End Sub

#End Region

	End Class

End Namespace
