Imports Jallavik.Framework.Data.Entities
Imports Jallavik.ADR.Entities.Main

Namespace Utilities

	Public Class ManLinqQueryGenerator
		Inherits LinqQueryGenerator(Of adrman)

		Public Sub New(cParentNEW As adrman)

			MyBase.New(cParentNEW)

		End Sub

		Public Overrides Function GenerateQueries() As List(Of System.Collections.IEnumerable)

			' Nothing picks proGenerateQueryAll; any non-Nothing Parameters, even an empty one,
			' picks proGenerateQuerySome.
			If Parameters Is Nothing Then
				Return proGenerateQueryAll(Name)
			Else
				Return proGenerateQuerySome(Name)
			End If

		End Function

		''' <summary>Every entity that sName names (see proGenerateQuery).</summary>
		Protected Overridable Function proGenerateQueryAll(sName As String) As List(Of System.Collections.IEnumerable)
			Return proGenerateQuery(sName, Nothing)
		End Function

		''' <summary>
		''' The entities that sName names, narrowed by the Parameters the archive hands the manager: the company
		''' (GuidAzienda), the employee (GuidDipendente) and the folder (Tag, the type of the documents).
		''' </summary>
		Protected Overridable Function proGenerateQuerySome(sName As String) As List(Of System.Collections.IEnumerable)
			Return proGenerateQuery(sName, Parameters)
		End Function

		''' <summary>
		''' One list of rows for the entity set that sName names ("Azienda", "Dipendente", "Doc", "DocRelazione"...);
		''' after a dot, the document type ("docScheda.CALVIVAN": the DocScheda of CALVIVAN documents). Each row holds
		''' the entity (Item), its set (Entity), its GUID, description (DS) and state (Stato). Nothing for an unknown set.
		''' </summary>
		Protected Overridable Function proGenerateQuery(sName As String, dicParameters As Dictionary(Of String, Object)) As List(Of System.Collections.IEnumerable)
			If String.IsNullOrEmpty(sName) OrElse Parent Is Nothing Then Return Nothing

			Dim asName As String() = sName.Split("."c)
			Dim pSet As Reflection.PropertyInfo = GetType(adrman).GetProperty(asName(0), Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
			If pSet Is Nothing OrElse Not pSet.PropertyType.IsGenericType Then Return Nothing
			Dim tEntity As Type = pSet.PropertyType.GetGenericArguments()(0)
			If Not GetType(EntityBase).IsAssignableFrom(tEntity) Then Return Nothing

			Dim oValue As Object = Nothing
			Dim gAzienda As Guid? = If(dicParameters IsNot Nothing AndAlso dicParameters.TryGetValue("GuidAzienda", oValue) AndAlso TypeOf oValue Is Guid AndAlso CType(oValue, Guid) <> Guid.Empty, CType(oValue, Guid), CType(Nothing, Guid?))
			Dim gDipendente As Guid? = If(dicParameters IsNot Nothing AndAlso dicParameters.TryGetValue("GuidDipendente", oValue) AndAlso TypeOf oValue Is Guid, CType(oValue, Guid), CType(Nothing, Guid?))
			Dim sTipo As String = If(asName.Length > 1, asName(1), If(dicParameters IsNot Nothing AndAlso dicParameters.TryGetValue("Tag", oValue), TryCast(oValue, String), Nothing))

			' Documents (Doc and its parts: a calculation's rows, a sheet's languages) are listed once each, as their
			' Doc under the object name of their type (TipoDoc's Parents: "DocEsenzione", "docScheda.CALVIVAN"), which
			' opens their window and properties; those in the bin (state DEL) only under "Doc.DEL".
			Dim boDocuments As Boolean = tEntity Is GetType(Doc) OrElse GetType(Main.Interfaces.IDocumentEntity).IsAssignableFrom(tEntity)
			Dim boBin As Boolean = boDocuments AndAlso sTipo = "DEL"
			If boBin Then sTipo = Nothing
			Dim lisDocs As New List(Of Doc)
			Dim lisRows As New List(Of Object)
			' The manager's title names what it lists: the documents of a type by the type's name (TipoDoc), all the
			' documents, the bin, or the entity
			Dim sListed As String = If(boBin, "Cestino", If(boDocuments AndAlso String.IsNullOrEmpty(sTipo), "Tutti i documenti", tEntity.Name))
			Dim rowListed As DataRow = If(boDocuments, proTipoDoc(sTipo), Nothing)
			If rowListed IsNot Nothing Then sListed = rowListed("DS").ToString
			Description = Framework.App.BaseApp.GetStringFormat("Gestione elementi per '{0}'", Framework.App.BaseApp.GetString(sListed))
			For Each cEntity As EntityBase In CType(Parent.Set(tEntity), System.Collections.IEnumerable).Cast(Of EntityBase)().ToList()
				If proMatches(cEntity, gAzienda, gDipendente, sTipo) Then
					If boDocuments Then
						Dim cDoc As Doc = If(TypeOf cEntity Is Doc, DirectCast(cEntity, Doc), DirectCast(cEntity, Main.Interfaces.IDocumentEntity).Doc)
						If cDoc Is Nothing OrElse lisDocs.Contains(cDoc) OrElse (cDoc.Stato = "DEL") <> boBin Then Continue For
						lisDocs.Add(cDoc)
						Dim rowTipo As DataRow = proTipoDoc(cDoc.Tipo)
						lisRows.Add(New With {.Item = cDoc, .Entity = If(rowTipo IsNot Nothing, rowTipo("Parents").ToString, tEntity.Name), .Elemento = If(rowTipo IsNot Nothing, rowTipo("DS").ToString, tEntity.Name), .GUID = cDoc.GUID, .DS = cDoc.DSComplete, .Stato = cDoc.GetStatus()})
					Else
						lisRows.Add(New With {.Item = cEntity, .Entity = tEntity.Name, .Elemento = tEntity.Name, .GUID = cEntity.GUID, .DS = cEntity.DSComplete, .Stato = cEntity.GetStatus()})
					End If
				End If
			Next

			Return New List(Of System.Collections.IEnumerable) From {lisRows}
		End Function

		''' <summary>A document type's row of TipoDoc (its name DS, the object name Parents); Nothing for no or an unknown code.</summary>
		Protected Overridable Function proTipoDoc(sTipo As String) As DataRow
			If String.IsNullOrEmpty(sTipo) OrElse Not Framework.App.BaseApp.Current.LocaleDataSet.Tables.Contains("TipoDoc") Then Return Nothing
			Dim rows As DataRow() = Framework.App.BaseApp.Current.LocaleDataSet.Tables("TipoDoc").Select(String.Format("CI = '{0}'", sTipo.Replace("'", "''")))
			Return If(rows.Length > 0, rows(0), Nothing)
		End Function

		''' <summary>
		''' True when the entity belongs to the company (its GUIDP_Azienda, its document's company, or its link to the
		''' company for employees and advisers), to the employee (GUIDP_Dipendente) and to the document type (the
		''' folder "RA" holds every report type RAI, RAA, RAX); an absent filter lets everything through.
		''' </summary>
		Protected Overridable Function proMatches(cEntity As EntityBase, gAzienda As Guid?, gDipendente As Guid?, sTipo As String) As Boolean
			Dim cDoc As Doc = If(TypeOf cEntity Is Doc, DirectCast(cEntity, Doc), If(TypeOf cEntity Is Main.Interfaces.IDocumentEntity, DirectCast(cEntity, Main.Interfaces.IDocumentEntity).Doc, Nothing))

			If gAzienda.HasValue Then
				Dim g As Guid = gAzienda.Value
				Dim pAzienda As Reflection.PropertyInfo = cEntity.GetType().GetProperty("GUIDP_Azienda")
				If TypeOf cEntity Is Dipendente Then
					If Not Parent.relAziendaDipendente.Any(Function(r) r.GUIDP_Azienda = g AndAlso r.GUIDP_Entita = cEntity.GUID) Then Return False
				ElseIf TypeOf cEntity Is Consulente Then
					If Not Parent.relAziendaConsulente.Any(Function(r) r.GUIDP_Azienda = g AndAlso r.GUIDP_Entita = cEntity.GUID) Then Return False
				ElseIf pAzienda IsNot Nothing Then
					If Not g.Equals(pAzienda.GetValue(cEntity)) Then Return False
				ElseIf cDoc IsNot Nothing Then
					If Not g.Equals(cDoc.GUIDP_Azienda) Then Return False
				End If
			End If

			If gDipendente.HasValue Then
				Dim pDipendente As Reflection.PropertyInfo = cEntity.GetType().GetProperty("GUIDP_Dipendente")
				If pDipendente IsNot Nothing AndAlso Not gDipendente.Value.Equals(pDipendente.GetValue(cEntity)) Then Return False
			End If

			If Not String.IsNullOrEmpty(sTipo) AndAlso cDoc IsNot Nothing Then
				If cDoc.Tipo Is Nothing OrElse Not cDoc.Tipo.StartsWith(sTipo, StringComparison.OrdinalIgnoreCase) Then Return False
			End If

			Return True
		End Function

	End Class

End Namespace
