' Renders a read-only HTML summary of a selected waste item and dangerous-goods substance, and
' answers clicks on its links with HTML tooltips. In the property-driven path each setter stores a
' raw value in dicProperties under its localized label. It may also store replacement HTML for
' that label in dicFieldsCALVIVAN or dicFieldsONU, then calls Aggiorna, which walks the labels
' seeded by priInitList. In the row-driven path Generate copies the selected rows into
' LocaleDataSet through proRetrieveData and then draws tables from those configuration rows. Both
' paths overwrite Text, so any setter that re-renders replaces a page built by Generate. Navigate
' handles object.adr, data.adr and localdataset.adr links, caching the latter two.
Imports System.Text
Imports Jallavik.Framework.UI.HtmlRenderer.WinForms
Imports Jallavik.Framework.UI.HtmlRenderer
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Framework.UI.Navajo.Base

Namespace Core.UI

  ''' <summary>
  ''' Summary panel for the selected waste item (CALVIVAN) and substance (ONU). There are two render
  ''' paths. Aggiorna builds the HTML from the field dictionaries filled through the properties.
  ''' Generate builds it from SelectedCALVIVAN/SelectedONU and the column-description tables in
  ''' LocaleDataSet. Both paths write the result to Text.
  ''' </summary>
  Public Class ucClassRiepilogoHtml
    Inherits HtmlPanel
    Implements Framework.UI.Menu.ISupportsEdit

#Region " Attributes "

    'sincronizzazione con DB
    Private dicProperties As Dictionary(Of String, String)

    ''' <summary>
    ''' Its keys are the localized labels seeded by priInitList and decide which fields the waste
    ''' box of Aggiorna can show. A non-empty value is HTML shown instead of the raw value, such as
    ''' the link CP builds.
    ''' </summary>
    Private dicFieldsCALVIVAN As Dictionary(Of String, String)
    ''' <summary>
    ''' Same role for the substance box. A key starting with a space has its HTML value written as
    ''' is, with no label, for example the Divieto banner.
    ''' </summary>
    Private dicFieldsONU As Dictionary(Of String, String)

    ''' <summary>
    ''' Maps the Guid carried by an object.adr link to the table, filter and column Navigate must
    ''' read for the tooltip; it is created on first use through UrlDestination.
    ''' </summary>
    Private dicUrlDestination As Dictionary(Of Guid, strUrlDestination)

    'Object scheme URI
    Private upObjectURI As UriPattern

    ''' <summary>
    ''' Navigate uses these patterns to split data.adr and localdataset.adr links into their select,
    ''' from, where and equals parts; they stay Nothing in design mode.
    ''' </summary>
    Private upDataURIPattern As UriPattern
    Private upLocalDatasetURIPattern As UriPattern

    ''' <summary>
    ''' Shared tooltip for every link; it stays Nothing in design mode, so a Navigate call there
    ''' fails at tip.Show and the exception is only logged.
    ''' </summary>
    Private tip As HtmlToolTip

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Backing fields are assigned directly instead of through the public properties, because most
    ''' setters call Aggiorna and would render before the dictionaries exist.
    ''' </summary>
    Public Sub New()
      MyBase.New()

      upDataURIPattern = Nothing
      upLocalDatasetURIPattern = Nothing

      tip = Nothing
      dsDataSource = Nothing
      rowSelectedONU = Nothing
      rowSelectedCALVIVAN = Nothing
      boBoxDisclaimer = False
      sNullFieldText = String.Empty
      sNullSelectionText = String.Empty

      dicUrlCache = Nothing
      dicProperties = New Dictionary(Of String, String)
      dicFieldsCALVIVAN = New Dictionary(Of String, String)
      dicFieldsONU = New Dictionary(Of String, String)
      dicUrlDestination = Nothing

      upObjectURI = UriPattern.Create("http://object.adr/{Finestra}?Guid={Guid}")

      boBoxRifiuto = True
      boBoxMateria = True

      boSuspendUpdate = False

      sNoSelectionMessage = String.Empty

      ' Patterns, localized texts, the field keys and the tooltip are set up only at run time,
      ' where the localized string lookups are available.
      If Not Framework.App.BaseApp.DesignMode Then
        upDataURIPattern = UriPattern.Create("http://data.adr/{action}?select={select}&from={from}&where={where}&equals={value}")
        upLocalDatasetURIPattern = UriPattern.Create("http://localdataset.adr/{action}?select={select}&from={from}&where={where}&equals={value}")

        sNullFieldText = Framework.App.BaseApp.GetString("(nessun valore)")
        sNullSelectionText = Framework.App.BaseApp.GetString("Nessun elemento selezionato")

        ' Must follow the creation of the two field dictionaries above, since it adds every label
        ' to them.
        priInitList()

        'Tooltip
        tip = New HtmlToolTip()
        tip.BaseStylesheet = Framework.App.BaseApp.GetString("nodetooltip")
        tip.TooltipCssClass = BaseHtmlRenderingHelper.Current.TooltipCssClass
        tip.UseFading = True
        tip.UseAnimation = True
        tip.OwnerDraw = True
        tip.ShowAlways = True
        ' The tooltip uses the panel's own image handler, so images named in tooltip HTML are
        ' resolved the same way as in the page.
        AddHandler tip.ImageLoad, AddressOf ucClassRiepilogoHtml_ImageLoad
      End If
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Controls the waste box of the Aggiorna page only; Generate decides its boxes from the
    ''' selected rows and does not read this.
    ''' </summary>
    Public Property BoxRifiuto As Boolean
      Set(value As Boolean)
        If boBoxRifiuto <> value Then
          boBoxRifiuto = value
          Aggiorna()
        End If
      End Set
      Get
        Return boBoxRifiuto
      End Get
    End Property
    Private boBoxRifiuto As Boolean

    Public Property BoxMateria As Boolean
      Set(value As Boolean)
        If boBoxMateria <> value Then
          boBoxMateria = value
          Aggiorna()
        End If
      End Set
      Get
        Return boBoxMateria
      End Get
    End Property
    Private boBoxMateria As Boolean

    ''' <summary>
    ''' While True, Aggiorna() returns without rendering; only Aggiorna(True) still draws. Setting
    ''' it back to False renders once, so setting twenty fields between True and False costs one
    ''' render instead of twenty.
    ''' </summary>
    Public Property SuspendUpdate As Boolean
      Set(value As Boolean)
        If boSuspendUpdate <> value Then
          boSuspendUpdate = value
          Aggiorna()
        End If
      End Set
      Get
        Return boSuspendUpdate
      End Get
    End Property
    Private boSuspendUpdate As Boolean

    ''' <summary>
    ''' Shown only when dicProperties holds no value at all; when it is empty, the boxes are drawn
    ''' even with nothing in them.
    ''' </summary>
    Public Property NoSelectionMessage As String
      Set(value As String)
        If sNoSelectionMessage <> value Then
          sNoSelectionMessage = value
          Aggiorna()
        End If
      End Set
      Get
        Return sNoSelectionMessage
      End Get
    End Property
    Private sNoSelectionMessage As String

#Region " Campi visibili "

#Region " Gestione rifiuto "

    ''' <summary>
    ''' Each field property keeps its raw value in dicProperties under the localized label, and that
    ''' label must match the key added by priInitList, because Aggiorna only iterates the seeded
    ''' keys.
    ''' </summary>
    Public Property CALVIVAN As String
      Set(value As String)
        ' SetValue reports True only when the stored value really changed, so assigning the same
        ' value again does not re-render.
        If SetValue(Framework.App.BaseApp.GetString("CALVIVAN"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("CALVIVAN"))
      End Get
    End Property

    Public Property CERDS As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Denominazione"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Denominazione"))
      End Get
    End Property

    Public Property StatoFisico As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Stato fisico"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Stato fisico"))
      End Get
    End Property

    ''' <summary>
    ''' The getter returns the raw code while the box shows the link stored in dicFieldsCALVIVAN
    ''' under the same label.
    ''' </summary>
    Public Property CP As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("C.P. Principale"), value) Then
          ' An empty or placeholder value clears the link so Aggiorna falls back: the placeholder
          ' is shown in italics, an empty field not at all. Since SetValue failed for unchanged
          ' values, no new link is created on repeated assignment.
          If String.IsNullOrEmpty(value) Or value = sNullFieldText Then
            dicFieldsCALVIVAN(Framework.App.BaseApp.GetString("C.P. Principale")) = String.Empty
          Else
            Dim sRes As String = "<a href=""{0}"">{1}</a>"
            ' Single quotes are doubled so the code stays inside the quoted literal of the filter
            ' that Navigate later passes to DataTable.Select; for example O'X becomes CI='O''X'.
            ' The link opens a tooltip with the DS column of the matching adrPericolo row.
            Dim sURL As String = priCreateURL("adrPericolo", "CI='" & Replace(value, "'", "''") & "'", "DS")

            sRes = String.Format("<a href=""{0}"">{1}</a>", sURL, value)

            dicFieldsCALVIVAN(Framework.App.BaseApp.GetString("C.P. Principale")) = sRes
          End If

          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("C.P. Principale"))
      End Get
    End Property

    ''' <summary>
    ''' Accepts several codes joined by '&amp;' and shows each as its own tooltip link.
    ''' </summary>
    Public Property CPSec As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("C.P. Secondaria"), value) Then
          If String.IsNullOrEmpty(value) Or value = sNullFieldText Then
            dicFieldsCALVIVAN(Framework.App.BaseApp.GetString("C.P. Secondaria")) = String.Empty
          Else
            Dim sRes As String = String.Empty
            ' Empty pieces are dropped and pieces are not trimmed: "3&&8" gives "3" and "8", while
            ' "3 & 8" gives "3 " and " 8", and the spaces end up in the filter.
            Dim sVal() As String = value.Split(New Char() {"&"c}, StringSplitOptions.RemoveEmptyEntries)

            For Each sVal1 In sVal
              Dim sURL As String = priCreateURL("adrPericolo", "CI='" & Replace(sVal1, "'", "''") & "'", "DS")

              ' The first link goes in without a separator and later ones are prefixed with a
              ' comma, so "3&8" renders as link 3, link 8.
              If sRes = String.Empty Then
                sRes = String.Format("<a href=""{0}"">{1}</a>", sURL, sVal1)
              Else
                sRes += String.Format(", <a href=""{0}"">{1}</a>", sURL, sVal1)
              End If
            Next

            dicFieldsCALVIVAN(Framework.App.BaseApp.GetString("C.P. Secondaria")) = sRes
          End If

          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("C.P. Secondaria"))
      End Get
    End Property
#End Region

#Region " Gestione materia "
    Public Property ONU As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("ONU [1]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("ONU [1]"))
      End Get
    End Property

    ''' <summary>
    ''' Same scheme as CP, but the tooltip reads the DS column of the matching adrClasse row.
    ''' </summary>
    Public Property Classe As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Classe [3a]"), value) Then
          If String.IsNullOrEmpty(value) Or value = sNullFieldText Then
            dicFieldsONU(Framework.App.BaseApp.GetString("Classe [3a]")) = String.Empty
          Else
            Dim sRes As String = "<a href=""{0}"">{1}</a>"
            Dim sURL As String = priCreateURL("adrClasse", "CI='" & Replace(value, "'", "''") & "'", "DS")

            sRes = String.Format("<a href=""{0}"">{1}</a>", sURL, value)

            dicFieldsONU(Framework.App.BaseApp.GetString("Classe [3a]")) = sRes
          End If

          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Classe [3a]"))
      End Get
    End Property

    Public Property ONUDS As String
      Set(value As String)
        ' Nothing clears the name, and the placeholder text is stored as given. Any other value is
        ' stored in upper case, so setting the same name in a different case is not a change.
        If value IsNot Nothing AndAlso value <> NullFieldText Then value = value.ToUpperInvariant
        If SetValue(Framework.App.BaseApp.GetString("Denominazione [2]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Denominazione [2]"))
      End Get
    End Property

    Public Property CodiceClassificazione As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Codice classificazione [3b]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Codice classificazione [3b]"))
      End Get
    End Property

    Public Property GI As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("G.I. [4]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("G.I. [4]"))
      End Get
    End Property

    Public Property DisposizioniSpeciali As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Disposizioni speciali [6]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Disposizioni speciali [6]"))
      End Get
    End Property

    Public Property QtaLimitate As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Quantità limitate [7a]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Quantità limitate [7a]"))
      End Get
    End Property


    Public Property QtaEsenti As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Quantità esenti [7b]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Quantità esenti [7b]"))
      End Get
    End Property

    Public Property ImballaggioIstruzioni As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Istruzioni di imballaggio [8]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Istruzioni di imballaggio [8]"))
      End Get
    End Property

    Public Property ImballaggioDisposizioniSpeciali As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Disposizioni speciali di imballaggio [9a]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Disposizioni speciali di imballaggio [9a]"))
      End Get
    End Property

    Public Property ImballaggioDisposizioniInComune As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Disposizioni relative all'imballaggio in comune [9b]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Disposizioni relative all'imballaggio in comune [9b]"))
      End Get
    End Property

    Public Property CisterneIstruzioni As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Istruzioni di trasporto in cisterne mobili e contenitori per il trasporto alla rinfusa [10]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Istruzioni di trasporto in cisterne mobili e contenitori per il trasporto alla rinfusa [10]"))
      End Get
    End Property

    Public Property CisterneDisposizioniSpeciali As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Disposizioni speciali relative alle cisterne mobili e contenitori per il trasporto alla rinfusa [11]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Disposizioni speciali relative alle cisterne mobili e contenitori per il trasporto alla rinfusa [11]"))
      End Get
    End Property

    Public Property CisterneADRCodice As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Codici cisterna per le cisterne ADR [12]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Codici cisterna per le cisterne ADR [12]"))
      End Get
    End Property

    Public Property CisterneADRDisposizioniSpeciali As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Disposizioni speciali per le cisterne ADR [13]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Disposizioni speciali per le cisterne ADR [13]"))
      End Get
    End Property

    Public Property VeicoliTrasportoInCisterna As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Veicolo per trasporto in cisterne [14]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Veicolo per trasporto in cisterne [14]"))
      End Get
    End Property

    Public Property CodiceRestrizioneGalleria As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Codice restrizione galleria [15a]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Codice restrizione galleria [15a]"))
      End Get
    End Property

    Public Property DisposizioniSpecialiColli As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Colli [16]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Colli [16]"))
      End Get
    End Property

    Public Property DisposizioniSpecialiRinfusa As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Alla rinfusa [17]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Alla rinfusa [17]"))
      End Get
    End Property

    Public Property DisposizioniSpecialiCaricoScarico As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Carico e scarico [18]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Carico e scarico [18]"))
      End Get
    End Property

    Public Property DisposizioniSpecialiEsercizio As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Esercizio [19]"), value) Then
          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Esercizio [19]"))
      End Get
    End Property

    ''' <summary>
    ''' Same scheme as CP, but the tooltip reads the DS column of the matching adrKemler row.
    ''' </summary>
    Public Property Kemler As String
      Set(value As String)
        If SetValue(Framework.App.BaseApp.GetString("Kemler [20]"), value) Then
          If String.IsNullOrEmpty(value) Or value = sNullFieldText Then
            dicFieldsONU(Framework.App.BaseApp.GetString("Kemler [20]")) = String.Empty
          Else
            Dim sRes As String = "<a href=""{0}"">{1}</a>"
            Dim sURL As String = priCreateURL("adrKemler", "CI='" & Replace(value, "'", "''") & "'", "DS")

            sRes = String.Format("<a href=""{0}"">{1}</a>", sURL, value)

            dicFieldsONU(Framework.App.BaseApp.GetString("Kemler [20]")) = sRes
          End If

          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(Framework.App.BaseApp.GetString("Kemler [20]"))
      End Get
    End Property

    Public Property Divieto As String
      Set(value As String)
        ' The label is stored with a leading space, so the ONU box emits this entry's HTML without
        ' a label and the CALVIVAN box skips it.
        If SetValue(" " & Framework.App.BaseApp.GetString("Divieto"), value) Then
          ' "1" and an empty value mean no banner; the raw value is still stored, so the getter
          ' returns "1".
          If String.IsNullOrEmpty(value) Or value = "1" Then
            dicFieldsONU(" " & Framework.App.BaseApp.GetString("Divieto")) = String.Empty
          Else
            Dim sRes As String = "<p><b><img src=""{0}"" />{1}</b></p>"

            ' The image names Face01 to Face03 are resolved when the panel loads images, through
            ' the ImageLoad handler.
            Select Case value
              Case "0"
                sRes = String.Format(sRes, "Face01", Framework.App.BaseApp.GetString("Il trasporto di questa materia non è soggetto a normativa ADR."))
              Case "2"
                sRes = String.Format(sRes, "Face02", Framework.App.BaseApp.GetString("Per questa materia non è consentito il trasporto."))
              Case "255"
                sRes = String.Format(sRes, "Face03", Framework.App.BaseApp.GetString("Questa materia è soggetta a particolari disposizioni che determinano una gestione straordinaria del trasporto. Per maggiori informazioni si consiglia di contattare Jallavik s.r.l."))
            End Select

            dicFieldsONU(" " & Framework.App.BaseApp.GetString("Divieto")) = sRes
          End If

          Aggiorna()
        End If
      End Set
      Get
        Return GetValue(" " & Framework.App.BaseApp.GetString("Divieto"))
      End Get
    End Property
#End Region

#End Region
#End Region

    ''' <summary>
    ''' A field that was never set and one that was cleared both read as an empty string.
    ''' </summary>
    Public Function GetValue(sField As String) As String
      Dim sRes As String

      If dicProperties.ContainsKey(sField) Then
        sRes = dicProperties(sField)
      Else
        sRes = String.Empty
      End If

      Return sRes
    End Function

    ''' <summary>
    ''' Null or empty removes the field, returning True only if it existed. Otherwise it adds or
    ''' replaces, returning True only when the text differs. Example: "3" then "3" gives True then
    ''' False; then "" gives True.
    ''' </summary>
    Public Function SetValue(sField As String, sNewValue As String) As Boolean
      Dim boOk As Boolean = False

      If String.IsNullOrEmpty(sNewValue) Then
        If dicProperties.ContainsKey(sField) Then
          dicProperties.Remove(sField)
          boOk = True
        End If
      Else
        If dicProperties.ContainsKey(sField) Then
          If dicProperties(sField) <> sNewValue Then
            dicProperties(sField) = sNewValue
            boOk = True
          End If
        Else
          dicProperties.Add(sField, sNewValue)
          boOk = True
        End If
      End If

      Return boOk
    End Function

    ''' <summary>
    ''' Does nothing when no field holds a value, so it never re-renders an already empty panel.
    ''' </summary>
    Public Sub Clear()
      If dicProperties.Count > 0 Then
        dicFieldsCALVIVAN.Clear()
        dicFieldsONU.Clear()

        ' The field dictionaries must be emptied before re-seeding, because priInitList uses
        ' Dictionary.Add, which throws on a key that is already present.
        priInitList()

        dicProperties.Clear()

        Aggiorna()
      End If
    End Sub

    ''' <summary>
    ''' Sets every labelled field to sClear, for example NullFieldText to show all fields as "no
    ''' value", and removes the space-prefixed entries. Link HTML is left in place, but Aggiorna
    ''' checks the placeholder before the link, so the placeholder wins.
    ''' </summary>
    Public Sub Clear(sClear As String)
      ' The loop writes only to dicProperties, so enumerating dicFieldsCALVIVAN.Keys directly is
      ' allowed here.
      For Each sField In dicFieldsCALVIVAN.Keys
        If Not sField.StartsWith(" ") Then
          SetValue(sField, sClear)
        Else
          SetValue(sField, String.Empty)
        End If
      Next

      ' A snapshot of the keys is taken because the loop assigns into dicFieldsONU, and changing a
      ' dictionary while enumerating it invalidates the enumerator.
      For Each sField In dicFieldsONU.Keys.ToList()
        If Not sField.StartsWith(" ") Then
          SetValue(sField, sClear)
        Else
          SetValue(sField, String.Empty)
          ' The banner HTML must be emptied as well, because Aggiorna writes space-prefixed HTML
          ' whether or not the raw value exists.
          dicFieldsONU(sField) = String.Empty
        End If
      Next

      ' Unlike Clear(), this re-renders even when nothing changed.
      Aggiorna()
    End Sub

    ''' <summary>
    ''' Called by every setter; it respects SuspendUpdate.
    ''' </summary>
    Public Function Aggiorna() As Boolean
      Return Aggiorna(False)
    End Function

    ''' <summary>
    ''' Rebuilds the whole page from dicProperties and the two field dictionaries and assigns it to
    ''' Text. Returns True only when a page was rendered normally: False when skipped, or when an
    ''' exception replaced it with the error page.
    ''' </summary>
    Public Function Aggiorna(boForza As Boolean) As Boolean
      Dim boOk As Boolean = False

      Try
        ' Skipped in design mode in every case, and while suspended unless forced.
        If Not Framework.App.BaseApp.DesignMode AndAlso (Not Me.boSuspendUpdate Or boForza) Then
          Dim sb As New StringBuilder(1024)

          sb.AppendLine("<html>")
          sb.AppendLine("<head>")
          sb.AppendLine("<link rel=""Stylesheet"" href=""StileRiepilogo"" />")

          sb.AppendLine("</head>")
          ' The background matches the system button face colour; see priConvertColorHex for the
          ' format.
          sb.AppendFormat("<body bgcolor={0}>", priConvertColorHex(SystemColors.ButtonFace))
          sb.AppendLine()

          ' The information box replaces both data boxes only when no field has a value and a
          ' message was given; otherwise empty boxes are drawn.
          If dicProperties.Count = 0 And Not String.IsNullOrEmpty(Me.NoSelectionMessage) Then
            sb.Append("<blockquote class=captioninf><img src=""Info"" /> ")
            sb.Append(Framework.App.BaseApp.GetString("Nessun elemento selezionato"))
            sb.AppendLine("</blockquote>")

            sb.AppendLine("<blockquote class=grayhole>")
            sb.AppendFormat("<p>{0}</p>", Me.NoSelectionMessage)
            sb.AppendLine("</blockquote>")
          Else
            If Me.BoxRifiuto Then
              sb.Append("<blockquote class=captioncer><img src=""Rifiuto"" /> ")
              sb.Append(Framework.App.BaseApp.GetString("Dati rifiuto"))
              sb.AppendLine("</blockquote>")

              sb.AppendLine("<blockquote class=grayhole>")
              ' Per label: a placeholder value is shown in italics, else the replacement HTML if
              ' any, else the raw value; a label with neither is omitted. Labels starting with a
              ' space are skipped in this box.
              For Each sField In dicFieldsCALVIVAN.Keys
                Dim sVal As String = GetValue(sField)
                Dim sVal1 As String = dicFieldsCALVIVAN(sField)

                If Not sField.StartsWith(" ") Then
                  ' Checked first, so a placeholder is shown even if an earlier link is still
                  ' stored for the field.
                  If sVal = sNullFieldText Then
                    sb.AppendFormat("<p><b>{0}</b>: <i>{1}</i></p>", sField, sVal)
                    sb.AppendLine()
                  ElseIf Not String.IsNullOrEmpty(sVal1) Then
                    sb.AppendFormat("<p><b>{0}</b>: {1}</p>", sField, sVal1)
                    sb.AppendLine()
                  ElseIf Not String.IsNullOrEmpty(sVal) Then
                    sb.AppendFormat("<p><b>{0}</b>: {1}</p>", sField, sVal)
                    sb.AppendLine()
                  End If
                End If
              Next
              sb.AppendLine("</blockquote>")
            End If

            If Me.BoxMateria Then
              sb.Append("<blockquote class=captiononu><img src=""Materia"" /> ")
              sb.Append(Framework.App.BaseApp.GetString("Dati materia"))
              sb.AppendLine("</blockquote>")

              sb.AppendLine("<blockquote class=grayhole>")

              ' Same rules as the waste box, plus the space-prefixed entries handled below.
              For Each sField In dicFieldsONU.Keys
                Dim sVal As String = GetValue(sField)
                Dim sVal1 As String = dicFieldsONU(sField)

                If Not sField.StartsWith(" ") Then
                  If sVal = sNullFieldText Then
                    sb.AppendFormat("<p><b>{0}</b>: <i>{1}</i></p>", sField, sVal)
                    sb.AppendLine()
                  ElseIf Not String.IsNullOrEmpty(sVal1) Then
                    sb.AppendFormat("<p><b>{0}</b>: {1}</p>", sField, sVal1)
                    sb.AppendLine()
                  ElseIf Not String.IsNullOrEmpty(sVal) Then
                    sb.AppendFormat("<p><b>{0}</b>: {1}</p>", sField, sVal)
                    sb.AppendLine()
                  End If
                Else
                  ' Space-prefixed entries carry complete HTML, such as the Divieto paragraph, and
                  ' are written without a label.
                  If Not String.IsNullOrEmpty(sVal1) Then
                    sb.AppendLine(sVal1)
                  End If
                End If
              Next

              sb.AppendLine("</blockquote>")
            End If
          End If

          ' Drawn after the data boxes whether or not anything is selected.
          If Me.BoxDisclaimer Then
            sb.Append("<blockquote class=captionwar><img src=""Warning"" /> ")
            sb.Append(Framework.App.BaseApp.GetString("Attenzione!"))
            sb.AppendLine("</blockquote>")

            sb.AppendLine("<blockquote class=grayhole>")
            sb.AppendFormat("<p><b>{0}</b></p>", Framework.App.BaseApp.GetString("Disclaimer1"))
            sb.AppendLine("<p>  <br></p>")
            sb.AppendFormat("<p>{0}</p>", Framework.App.BaseApp.GetString("Disclaimer2"))
            sb.AppendLine("</blockquote>")
          End If

          sb.AppendLine("</body>")
          sb.AppendLine("</html>")

          Me.Text = sb.ToString()

          boOk = True
        End If
      Catch ex As Exception
        ' Failures are logged and the panel shows an error page with the exception message instead
        ' of staying stale.
        boOk = False

        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        Dim sb As New StringBuilder(1024)

        ' The inner handler and Finally make sure the closing tags are written even if a localized
        ' string lookup fails while the error page is built.
        Try
          sb.AppendLine("<html>")
          sb.AppendLine("<head>")
          sb.AppendLine("<link rel=""Stylesheet"" href=""StileRiepilogo"" />")
          sb.AppendLine("</head>")
          sb.AppendLine("<body bgcolor=" & priConvertColorHex(SystemColors.ButtonFace) & ">")

          sb.Append("<blockquote class=captionwar><img src=""Warning"" /> ")
          sb.Append(Framework.App.BaseApp.GetString("Attenzione!"))
          sb.AppendLine("</blockquote><p>")

          sb.AppendLine("<blockquote class=grayhole>")
          sb.Append(Framework.App.BaseApp.GetString("Si è verificata un'eccezione non gestita in fase di aggiornamento del pannello."))
          sb.AppendLine("</p><p>  <br></p>")
          ' The message is inserted as text into the HTML without encoding.
          sb.AppendLine(ex.Message)
          sb.AppendLine("<p>  <br></p><p>")
          sb.Append(Framework.App.BaseApp.GetString("Se il problema persiste, contattare Jallavik s.r.l."))
          sb.AppendLine("</p></blockquote>")

        Catch ex1 As Exception
          sb.AppendLine(ex1.Message)
        Finally
          sb.AppendLine("</body>")
          sb.AppendLine("</html>")
        End Try

        Me.Text = sb.ToString()
      End Try

      Return boOk
    End Function

#Region " Gestione interfaccia "

    ''' <summary>
    ''' Seeds the labels the Aggiorna path can show, with empty replacement HTML. Calling it again
    ''' without clearing both dictionaries throws, because Dictionary.Add rejects a duplicate key.
    ''' </summary>
    Private Sub priInitList()
      dicFieldsCALVIVAN.Add(Framework.App.BaseApp.GetString("CALVIVAN"), String.Empty)
      dicFieldsCALVIVAN.Add(Framework.App.BaseApp.GetString("Denominazione"), String.Empty)
      dicFieldsCALVIVAN.Add(Framework.App.BaseApp.GetString("Stato fisico"), String.Empty)

      dicFieldsCALVIVAN.Add(Framework.App.BaseApp.GetString("C.P. Principale"), String.Empty)
      dicFieldsCALVIVAN.Add(Framework.App.BaseApp.GetString("C.P. Secondaria"), String.Empty)

      dicFieldsONU.Add(Framework.App.BaseApp.GetString(" Divieto"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("ONU [1]"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Classe [3a]"), String.Empty)

      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Denominazione [2]"), String.Empty)

      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Codice classificazione [3b]"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("G.I. [4]"), String.Empty)

      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Disposizioni speciali [6]"), String.Empty)

      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Quantità limitate [7a]"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Quantità esenti [7b]"), String.Empty)

      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Istruzioni di imballaggio [8]"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Disposizioni speciali di imballaggio [9a]"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Disposizioni relative all'imballaggio in comune [9b]"), String.Empty)

      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Istruzioni di trasporto in cisterne mobili e contenitori per il trasporto alla rinfusa [10]"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Disposizioni speciali relative alle cisterne mobili e contenitori per il trasporto alla rinfusa [11]"), String.Empty)

      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Codici cisterna per le cisterne ADR [12]"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Disposizioni speciali per le cisterne ADR [13]"), String.Empty)

      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Veicolo per trasporto in cisterne [14]"), String.Empty)

      ' No property in this class sets this label, so it only shows after a direct SetValue call
      ' with the same localized text.
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Categoria di trasporto [15]"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Codice restrizione galleria [15a]"), String.Empty)

      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Colli [16]"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Alla rinfusa [17]"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Carico e scarico [18]"), String.Empty)
      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Disposizioni speciali relative al trasporto - Esercizio [19]"), String.Empty)

      dicFieldsONU.Add(Framework.App.BaseApp.GetString("Kemler [20]"), String.Empty)
    End Sub

    ''' <summary>
    ''' Each byte is written in lowercase hexadecimal without padding: (240, 240, 240) gives
    ''' #f0f0f0, while a component below 16 adds a single digit, as in (240, 5, 240) giving #f05f0.
    ''' </summary>
    Private Function priConvertColorHex(col As Color) As String
      Dim hex As String = "#"
      Dim values As Byte() = {col.R, col.G, col.B}

      For Each value In values
        hex += Convert.ToString(value, 16)
      Next

      Return hex
    End Function

    ''' <summary>
    ''' Builds an object.adr tooltip link and records what it must show. sSelect must be a
    ''' DataTable.Select filter with literals already quoted, and sColumn the column whose text
    ''' appears in the tooltip.
    ''' </summary>
    Private Function priCreateURL(sTable As String, sSelect As String, sColumn As String) As String
      Dim sRes As String = String.Empty
      Dim sDestination As New strUrlDestination
      Dim dic As New Dictionary(Of String, String)
      Dim sURI As String = upObjectURI.ToString()
      Dim guidURI As Guid = Guid.NewGuid()

      sDestination.TableName = sTable
      sDestination.Filter = sSelect
      sDestination.ColumnName = sColumn

      ' Registered before the link exists, so Navigate can resolve the Guid once it is clicked.
      ' Each call adds a new entry even for the same target.
      Me.UrlDestination.Add(guidURI, sDestination)

      dic.Add("Finestra", "tooltip")
      dic.Add("Guid", guidURI.ToString)

      Dim resolver As IResolver = New clDictionaryResolver(dic)

      sRes = UriTemplate.Expand(sURI, resolver)

      'Restituisco la stringa di URL completo
      Return sRes
    End Function

    ''' <summary>
    ''' Wraps text into paragraphs: after each word its length is added to a counter, and once the
    ''' counter reaches 50 a paragraph break follows. Spaces are not counted.
    ''' </summary>
    Private Function priTestoACapo(sInput As String) As String
      Dim sRes As String = "<p>"

      Try
        Dim words = sInput.Split(" ")
        Dim iCounter As Integer = 0

        For Each word In words
          sRes += word + " "
          iCounter += word.Length

          ' Example: words of 30, 25 and 4 letters give "<p>w1 w2 </p><p>w3 </p>", because 30 + 25
          ' = 55 reaches the limit after the second word.
          If iCounter >= 50 Then
            sRes += "</p><p>"
            iCounter = 0
          End If
        Next

        sRes += "</p>"
      Catch ex As Exception
        ' On failure, for example a null input, the text is returned unchanged without paragraph
        ' tags.
        sRes = sInput

        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      'Restituisco la stringa pronta all'uso
      Return sRes
    End Function

#End Region

#Region " Codice ex-Win Forms Control "

#Region " Properties "

    ''' <summary>
    ''' Read by data.adr tooltips and by the label lookups in the substance box; setting it does not
    ''' re-render.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
      <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
      <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property DataSource() As System.Data.DataSet
      Get
        Return Me.dsDataSource
      End Get
      Set(ByVal value As System.Data.DataSet)
        Me.dsDataSource = value
      End Set
    End Property
    Private dsDataSource As DataSet

    ''' <summary>
    ''' Changing the selected row does not re-render; Generate must be called afterwards. The same
    ''' holds for SelectedCALVIVAN.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
      <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
      <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SelectedONU() As System.Data.DataRow
      Get
        Return rowSelectedONU
      End Get
      Set(ByVal value As System.Data.DataRow)
        If Not rowSelectedONU Is value Then
          rowSelectedONU = value
        End If
      End Set
    End Property
    Private rowSelectedONU As DataRow

    <System.ComponentModel.Browsable(False)> _
      <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
      <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SelectedCALVIVAN() As System.Data.DataRow
      Get
        Return rowSelectedCALVIVAN
      End Get
      Set(ByVal value As System.Data.DataRow)
        If Not rowSelectedCALVIVAN Is value Then
          rowSelectedCALVIVAN = value
        End If
      End Set
    End Property
    Private rowSelectedCALVIVAN As DataRow

    ''' <summary>
    ''' Unlike the selection properties, a change re-renders through Aggiorna, which replaces a page
    ''' built by Generate with the property-driven page.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property BoxDisclaimer() As Boolean
      Set(value As Boolean)
        If boBoxDisclaimer <> value Then
          boBoxDisclaimer = value
          Aggiorna()
        End If
      End Set
      Get
        Return boBoxDisclaimer
      End Get
    End Property
    Private boBoxDisclaimer As Boolean

    ''' <summary>
    ''' Setting it does not re-render. Setters and Aggiorna compare raw values with it at the moment
    ''' they run, and the Generate boxes show it for entries that have a description but no value.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
      <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
      <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property NullFieldText() As String
      Get
        Return Me.sNullFieldText
      End Get
      Set(ByVal value As String)
        Me.sNullFieldText = value
      End Set
    End Property
    Private sNullFieldText As String

    ''' <summary>
    ''' Text shown by Generate when neither row is selected.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
      <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
      <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property NullSelectionText() As String
      Get
        Return Me.sNullSelectionText
      End Get
      Set(ByVal value As String)
        Me.sNullSelectionText = value
      End Set
    End Property
    Private sNullSelectionText As String

#End Region

#Region " Methods "

#Region " Methods - Public "

    ''' <summary>
    ''' Builds the page from SelectedCALVIVAN/SelectedONU. It returns False only when an exception was
    ''' logged, and leaves Text unchanged in that case.
    ''' </summary>
    Public Function Generate() As Boolean
      Dim boOk As Boolean = False

      Try
        Dim sb As New StringBuilder("<html>")

        ' The tag objects write into sb through this container; each tag is given its parent when
        ' created, and the nested Using blocks mirror that nesting.
        Using wrt As New Framework.UI.Navajo.Core.clNavajoTagContainer(sb)
          Using head As New tagHead(wrt)
            Using link As New tagLink(head, enLinkRel.StyleSheet, "StileRiepilogo")
            End Using
          End Using

          Using body As New tagBody(wrt)
            ' With no selection only the information box and NullSelectionText are drawn, and the
            ' configuration tables are not touched.
            If SelectedCALVIVAN Is Nothing AndAlso SelectedONU Is Nothing Then
              Using bq1 As New tagBlockquote(body, "captioninf")
                Using img As New tagImg("Info", Framework.App.BaseApp.GetString("Nessun elemento selezionato"), bq1)
                End Using

                bq1.Tags.Append(Framework.App.BaseApp.GetString("Nessun elemento selezionato"))
              End Using

              Using bq1 As New tagBlockquote(body, "grayhole")
                Using p As New tagP(bq1)
                  p.Tags.Append(NullSelectionText, enStringContent.Dirty)
                End Using
              End Using
            Else
              ' Must run before the boxes, because they read the Value column this call fills.
              proRetrieveData()

              ' Each box depends only on whether its row is selected; BoxRifiuto and BoxMateria
              ' are not consulted in this path.
              If SelectedCALVIVAN IsNot Nothing Then
                'CALVIVAN
                proGenerateCALVIVANBox(body)
              End If

              If SelectedONU IsNot Nothing Then
                proGenerateONUBox(body)
              End If
            End If

            ' The disclaimer follows the same BoxDisclaimer flag as Aggiorna.
            If Me.BoxDisclaimer Then
              Using bq1 As New tagBlockquote(body, "captionwar")
                Using img As New tagImg("Warning", Framework.App.BaseApp.GetString("Attenzione!"), bq1)
                End Using

                bq1.Tags.Append(Framework.App.BaseApp.GetString("Attenzione!"))
              End Using

              Using bq1 As New tagBlockquote(body, "grayhole")
                Using p As New tagP(bq1)
                  Using f As New tagF(enFStyle.Bold, bq1)
                    f.Tags.Append(Framework.App.BaseApp.GetString("Disclaimer1"))
                  End Using
                End Using

                Using p As New tagP(bq1)
                  p.Tags.Append(Framework.App.BaseApp.GetString("Disclaimer2"))
                End Using
              End Using
            End If
          End Using
        End Using

        ' The StringBuilder was created holding "<html>", so the page is completed here after all
        ' tags are closed.
        sb.AppendLine("</html>")

        Me.Text = sb.ToString()

        boOk = True
      Catch ex As Exception
        boOk = False

        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return boOk

    End Function

    ''' <summary>
    ''' An invalid URL string makes the Uri constructor throw; it is logged and False is returned.
    ''' </summary>
    Public Function Navigate(ByVal sURL As String) As Boolean
      Dim boOk As Boolean = False

      Try
        boOk = Navigate(New Uri(sURL))
      Catch ex As Exception
        boOk = False

        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return boOk
    End Function

    ''' <summary>
    ''' Returns True when the click was handled, which LinkClicked passes on as e.Handled. Any
    ''' exception is logged and the return value keeps the last assignment.
    ''' </summary>
    Public Function Navigate(uTarget As Uri) As Boolean
      Dim boOk As Boolean = False

      Try
        If uTarget.Host = "data.adr" Or uTarget.Host = "localdataset.adr" Then
          ' A page built earlier for the same Uri is reused without querying the dataset again.
          Dim sVal As String = Me.UrlCache(uTarget)

          If String.IsNullOrEmpty(sVal) Then
            ' data.adr links are read from DataSource and localdataset.adr links from
            ' LocaleDataSet, each parsed with its own pattern.
            Dim dic As Dictionary(Of String, String) = If(uTarget.Host = "data.adr", upDataURIPattern.Parse(uTarget.ToString()), upLocalDatasetURIPattern.Parse(uTarget.ToString()))
            Dim ds As DataSet = If(uTarget.Host = "data.adr", Me.DataSource, Framework.App.BaseApp.Current.LocaleDataSet)
            Dim sCaption As String = String.Empty
            Dim sIcon As String = String.Empty
            Dim sValue As String = Framework.App.BaseApp.GetString("Nessuna informazione trovata per questo elemento.")

            ' The equals part is both the caption and the lookup value; without it the caption is
            ' the generic "Informazione" text.
            If Not dic.TryGetValue("value", sCaption) Then
              sCaption = Framework.App.BaseApp.GetString("Informazione")
            End If

            If ds IsNot Nothing Then
              Dim sTableName As String = String.Empty

              ' Each step must succeed (table exists, select column exists, where column exists);
              ' otherwise the tooltip keeps the "no information found" text.
              If dic.TryGetValue("from", sTableName) AndAlso ds.Tables.Contains(sTableName) Then
                Dim dt As DataTable = ds.Tables(sTableName)
                Dim sColumn As String = String.Empty

                If dic.TryGetValue("select", sColumn) AndAlso dt.Columns.Contains(sColumn) Then
                  Dim sROwIndex As String = String.Empty

                  If dic.TryGetValue("where", sROwIndex) AndAlso dt.Columns.Contains(sROwIndex) Then
                    ' Builds a filter such as CI = '3' from where=CI and equals=3, doubling quotes
                    ' in the value. Only the first matching row is used.
                    Dim sWhere As String = String.Format("{0} = '{1}'", sROwIndex, Replace(sCaption, "'", "''"))
                    Dim rows As DataRow() = dt.Select(sWhere)

                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                      Dim row As DataRow = rows(0)

                      If Not row.IsNull(sColumn) Then
                        sValue = row(sColumn).ToString.Trim
                      End If

                      ' A Header column replaces the caption, so the tooltip title comes from the
                      ' data rather than the raw code.
                      If dt.Columns.Contains("Header") AndAlso Not row.IsNull("Header") Then
                        sCaption = row("Header").ToString
                      End If

                      If dt.Columns.Contains("Nome") AndAlso Not row.IsNull("Nome") Then
                        ' A Nome column adds a second image named label:2: followed by the name,
                        ' drawn between the caption and the text.
                        sIcon = String.Format("label:{0}:{1}", 2, row("Nome").ToString)
                      End If
                    End If
                  End If
                End If
              End If
            End If

            Dim sb As New StringBuilder(1024)

            Using wrt As New Framework.UI.Navajo.Core.clNavajoTagContainer(sb)
              Using img As New tagImg("Info", sCaption, wrt)
              End Using

              Using f As New tagF(enFStyle.Bold, wrt)
                f.Tags.Append(sCaption, enStringContent.Dirty)
              End Using

              If Not String.IsNullOrEmpty(sIcon) Then
                Using img As New tagImg(sIcon, sValue, wrt)
                End Using
              End If

              Using p As New tagP(wrt)
                p.Tags.Append(sValue, enStringContent.Dirty)
              End Using
            End Using

            ' The result is never empty at this point, so it is always stored in the cache and
            ' then shown.
            sVal = sb.ToString

            Me.UrlCache(uTarget) = sVal
          End If

          If Not String.IsNullOrEmpty(sVal) Then
            tip.Show(sVal, Me)

            boOk = True
          End If
        ElseIf uTarget.Host = "object.adr" Then
          ' Marked as handled before any lookup, so the click counts as handled even when nothing
          ' can be shown.
          boOk = True

          Dim dic As Dictionary(Of String, String) = upObjectURI.Parse(uTarget.ToString())

          ' The check looks for "tooltip" among all parsed values, which here is the window
          ' segment of the link.
          If dic.ContainsValue("tooltip") AndAlso dic.ContainsKey("Guid") Then
            Dim sVal As String = "<img src=""Info"" /><b> {0}</b><p>{1}</p>"
            Dim sCaption As String = Framework.App.BaseApp.GetString("Informazione")
            Dim sValue As String = Framework.App.BaseApp.GetString("Nessuna informazione trovata per questo elemento.")

            Dim guidURI As Guid = Guid.Empty
            Dim sDestination As New strUrlDestination

            ' An unknown Guid, missing table, missing column or no matching row leaves the default
            ' text, and the tooltip is still shown with it.
            If Guid.TryParse(dic.Item("Guid"), guidURI) Then
              If Me.UrlDestination.TryGetValue(guidURI, sDestination) AndAlso Framework.App.BaseApp.Current.LocaleDataSet.Tables.Contains(sDestination.TableName) Then
                Dim dt As DataTable = Framework.App.BaseApp.Current.LocaleDataSet.Tables(sDestination.TableName)

                If dt.Columns.Contains(sDestination.ColumnName) Then
                  Dim rows As DataRow() = dt.Select(sDestination.Filter)

                  If rows IsNot Nothing AndAlso rows.Length > 0 Then
                    Dim row As DataRow = rows(0)

                    If Not row.IsNull(sDestination.ColumnName) Then
                      sValue = row(sDestination.ColumnName).ToString
                    End If
                  End If
                End If
              End If
            End If

            ' Not cached, unlike data links, so the lookup runs on every click.
            tip.Show(String.Format(sVal, sCaption, sValue), Me)
          End If
        End If
      Catch ex As Exception
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      ' Links with any other host return False, leaving e.Handled unset.
      Return boOk
    End Function

#End Region

#Region " Methods - Protected "

    ''' <summary>
    ''' Tooltip pages by link, used by Navigate for data.adr and localdataset.adr links. Reading a
    ''' missing key returns an empty string.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Protected Overridable Default Property UrlCache(uKey As Uri) As String
      Get
        Dim sVal As String = String.Empty

        If dicUrlCache IsNot Nothing AndAlso dicUrlCache.Count > 0 Then
          If Not dicUrlCache.TryGetValue(uKey, sVal) Then
            sVal = String.Empty
          End If
        End If

        Return sVal
      End Get
      Set(value As String)
        ' The first write creates the dictionary with the entry. Later writes replace the entry,
        ' and an empty value just removes it, so the getter reports it as missing.
        If dicUrlCache Is Nothing Then
          dicUrlCache = New System.Collections.Generic.Dictionary(Of Uri, String) From {{uKey, value}}
        Else
          If dicUrlCache.ContainsKey(uKey) Then
            dicUrlCache.Remove(uKey)
          End If

          If Not String.IsNullOrEmpty(value) Then
            dicUrlCache.Add(uKey, value)
          End If
        End If
      End Set
    End Property
    Private dicUrlCache As Dictionary(Of Uri, String)

    ''' <summary>
    ''' Copies the selected rows' values into the Value column of the adrOnuColumns and
    ''' adrCalvivanColumns tables in LocaleDataSet, one entry per configured column CI, in Order. These
    ''' tables are shared through the application, so the values stay there after this call.
    ''' </summary>
    Protected Overridable Function proRetrieveData() As Boolean
      Dim boOk As Boolean = False

      Try
        ' When SelectedONU is Nothing the adrOnuColumns values keep what an earlier call wrote;
        ' Generate then draws no substance box, so they are not shown.
        If Me.SelectedONU IsNot Nothing Then
          Dim dtONU As DataTable = Me.SelectedONU.Table

          ' An empty filter selects all configuration rows, sorted by the Order column, each
          ' naming in CI the source column to copy.
          For Each rowColumn As DataRow In Framework.App.BaseApp.Current.LocaleDataSet.Tables("adrOnuColumns").Select(String.Empty, " Order ASC ")
            Dim sCol As String = If(rowColumn.IsNull("CI"), String.Empty, rowColumn("CI").ToString.Trim)

            ' A blank CI, or a CI that is not a column of the selected row's table, gives an empty
            ' Value, so the box shows NullFieldText if the entry has a description and omits it
            ' otherwise.
            If Not String.IsNullOrEmpty(sCol) AndAlso dtONU.Columns.Contains(sCol) Then
              'Se lo trovo, metto il valore nella riga
              Dim sVal As String = If(Me.SelectedONU.IsNull(sCol), String.Empty, Me.SelectedONU(sCol).ToString.Trim)
              'Applico lo schema ed estrago il valore da abbinare
              rowColumn.Item("Value") = sVal
            Else
              rowColumn.Item("Value") = String.Empty
            End If
          Next
        End If

        ' Same copy for the waste row into adrCalvivanColumns; a null selection again leaves
        ' earlier values in place.
        If Me.SelectedCALVIVAN IsNot Nothing Then
          Dim dtCalvivan As DataTable = Me.SelectedCALVIVAN.Table

          For Each rowColumn As DataRow In Framework.App.BaseApp.Current.LocaleDataSet.Tables("adrCalvivanColumns").Select(String.Empty, " Order ASC ")
            Dim sCol As String = If(rowColumn.IsNull("CI"), String.Empty, rowColumn("CI").ToString.Trim)

            If Not String.IsNullOrEmpty(sCol) AndAlso dtCalvivan.Columns.Contains(sCol) Then
              'Se lo trovo, metto il valore nella riga
              Dim sVal As String = If(Me.SelectedCALVIVAN.IsNull(sCol), String.Empty, Me.SelectedCALVIVAN(sCol).ToString.Trim)
              'Applico lo schema ed estrago il valore da abbinare
              rowColumn.Item("Value") = sVal
            Else
              rowColumn.Item("Value") = String.Empty
            End If
          Next
        End If
      Catch ex As Exception
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return boOk
    End Function


    ''' <summary>
    ''' One table row per adrCalvivanColumns entry in Order. A header row is inserted whenever Group
    ''' differs from the previous entry's group.
    ''' </summary>
    Protected Overridable Function proGenerateCALVIVANBox(body As tagBody) As Boolean
      Using bq1 As New tagBlockquote(body, "captioncer")
        Using img As New tagImg("Rifiuto", Framework.App.BaseApp.GetString("Dati rifiuto"), bq1)
        End Using

        bq1.Tags.Append(Framework.App.BaseApp.GetString("Dati rifiuto"))
      End Using

      Using bq1 As New tagBlockquote(body, "grayhole")
        Using table As New tagTable(bq1)
          Using tel As New tagTElement(enTElement.TBody, table)
            ' sCurrGroup starts empty, so the first entry gets a heading only when its Group is
            ' set. Example: Groups A, A, B, blank give headings before the first A and before B,
            ' and a blank separator before the last entry.
            Dim sCurrGroup As String = String.Empty

            For Each rowCol As DataRow In Framework.App.BaseApp.Current.LocaleDataSet.Tables("adrCalvivanColumns").Select(String.Empty, " Order ASC ")
              Dim iOrd As Integer = If(rowCol.IsNull("Order"), Integer.MinValue, CInt(rowCol("Order")))
              Dim sDS As String = If(rowCol.IsNull("DS"), String.Empty, rowCol("DS").ToString.Trim)
              Dim sGroup As String = If(rowCol.IsNull("Group"), String.Empty, rowCol("Group").ToString.Trim)
              Dim sVal As String = If(rowCol.IsNull("Value"), String.Empty, rowCol("Value").ToString.Trim)

              If sCurrGroup <> sGroup Then
                Using tr As New tagTr(tel)
                  If String.IsNullOrEmpty(sGroup) Then
                    Using th As New tagTh(2, tr, "group")
                    End Using
                  Else
                    Using th As New tagTh(2, tr, "group groupline")
                      th.Tags.Append(sGroup)
                    End Using
                  End If
                End Using
              End If

              ' An entry with neither value nor description draws no row, but still updates
              ' sCurrGroup at the end of the loop.
              If Not String.IsNullOrEmpty(sVal) Or Not String.IsNullOrEmpty(sDS) Then
                'Gestioni a parte
                Dim sNumber As String = If(rowCol.IsNull("Number"), String.Empty, rowCol("Number").ToString.Trim)

                Using tr As New tagTr(tel)
                  Using th As New tagTh(tr, "cellh icon")
                    If Not String.IsNullOrEmpty(sNumber) Then
                      'è una riga da mettere in dentro il box di testo aggiungo la formattazione
                      Dim sHeader As String = If(rowCol.IsNull("Header"), String.Empty, rowCol("Header").ToString.Trim)
                      Dim sFooter As String = If(rowCol.IsNull("Footer"), String.Empty, rowCol("Footer").ToString.Trim)

                      ' With both Header and Footer the number becomes a localdataset.adr tooltip
                      ' link: Navigate finds the adrOnuColumns row whose CI equals this entry's
                      ' CI, shows its Footer and uses its Header as caption. Otherwise the number
                      ' is plain text.
                      If Not String.IsNullOrEmpty(sHeader) AndAlso Not String.IsNullOrEmpty(sFooter) Then
                        Dim sCI As String = If(rowCol.IsNull("CI"), String.Empty, rowCol("CI").ToString.Trim)
                        Dim sURL As String = String.Format("http://localdataset.adr/tooltip?select=Footer&from=adrOnuColumns&where=CI&equals={0}", sCI)

                        Using anchor As New tagA(New Uri(String.Format(sURL, sVal)), th, "number")
                          anchor.Tags.Append(sNumber)
                        End Using
                      Else
                        th.Tags.Append(sNumber)
                      End If
                    End If
                  End Using

                  Using td As New tagTd(tr, "celld data")
                    If Not String.IsNullOrEmpty(sDS) Then
                      Using f As New tagF(enFStyle.Bold, td)
                        f.Tags.Append(sDS & ":")
                      End Using
                    End If

                    If Not String.IsNullOrEmpty(sVal) Then
                      'gestione caso particolare
                      Dim sUrlPattern As String = If(rowCol.IsNull("UrlPattern"), String.Empty, rowCol("UrlPattern").ToString.Trim)

                      ' Without a UrlPattern the value is written as plain content.
                      If String.IsNullOrEmpty(sUrlPattern) Then
                        td.Tags.Append(sVal, enStringContent.Dirty)
                      Else
                        ' String.Format puts the value in place of {0} in the configured pattern.
                        ' If the result is not a valid Uri, the constructor throws, Generate logs
                        ' it, and Text keeps its previous page.
                        Using anchor As New tagA(New Uri(String.Format(sUrlPattern, sVal)), td)
                          anchor.Tags.Append(sVal, enStringContent.Dirty)
                        End Using
                      End If
                    Else
                      ' A row kept only for its description shows NullFieldText in the null style.
                      Using f As New tagF(enFStyle.Null, td, "null")
                        f.Tags.Append(Me.NullFieldText)
                      End Using
                    End If
                  End Using
                End Using
              End If

              sCurrGroup = sGroup
            Next
          End Using
        End Using
      End Using

      Return True
    End Function

    ''' <summary>
    ''' Same layout as the CALVIVAN box, with two special entries: Order 0 is a status banner, and Orders
    ''' 6 to 9 are hazard labels shown with an image.
    ''' </summary>
    Protected Overridable Function proGenerateONUBox(body As tagBody) As Boolean
      Using bq1 As New tagBlockquote(body, "captiononu")
        Using img As New tagImg("Materia", Framework.App.BaseApp.GetString("Dati materia"), bq1)
        End Using

        bq1.Tags.Append(Framework.App.BaseApp.GetString("Dati materia"))
      End Using

      Using bq1 As New tagBlockquote(body, "grayhole")
        Using table As New tagTable(bq1)
          Using tel As New tagTElement(enTElement.TBody, table)
            Dim sCurrGroup As String = String.Empty

            For Each rowCol As DataRow In Framework.App.BaseApp.Current.LocaleDataSet.Tables("adrOnuColumns").Select(String.Empty, " Order ASC ")
              Dim iOrd As Integer = If(rowCol.IsNull("Order"), Integer.MinValue, CInt(rowCol("Order")))
              Dim sDS As String = If(rowCol.IsNull("DS"), String.Empty, rowCol("DS").ToString.Trim)
              Dim sGroup As String = If(rowCol.IsNull("Group"), String.Empty, rowCol("Group").ToString.Trim)
              Dim sVal As String = If(rowCol.IsNull("Value"), String.Empty, rowCol("Value").ToString.Trim)

              If sCurrGroup <> sGroup Then
                Using tr As New tagTr(tel)
                  If String.IsNullOrEmpty(sGroup) Then
                    Using th As New tagTh(2, tr, "group")
                    End Using
                  Else
                    Using th As New tagTh(2, tr, "group groupline")
                      th.Tags.Append(sGroup)
                    End Using
                  End If
                End Using
              End If

              ' Order 0 is the transport-status entry: "0", "2" and "255" draw a face image and
              ' the matching message, while "1" or an empty value draws nothing. Its group heading
              ' was already written above.
              If iOrd = 0 Then
                If Not String.IsNullOrEmpty(sVal) AndAlso sVal <> "1" Then
                  'Gestioni a parte
                  Dim sPath As String = String.Empty
                  Dim sCaption As String = String.Empty

                  Select Case sVal
                    Case "0"
                      sPath = "resource:16:Face01"
                      sCaption = Framework.App.BaseApp.GetString("Il trasporto di questa materia non è soggetto a normativa ADR.")
                    Case "2"
                      sPath = "resource:16:Face02"
                      sCaption = Framework.App.BaseApp.GetString("Per questa materia non è consentito il trasporto.")
                    Case "255"
                      sPath = "resource:16:Face03"
                      sCaption = Framework.App.BaseApp.GetString("Questa materia è soggetta a particolari disposizioni che determinano una gestione straordinaria del trasporto. Per maggiori informazioni si consiglia di contattare Jallavik s.r.l.")
                  End Select

                  Using tr As New tagTr(tel)
                    If Not String.IsNullOrEmpty(sPath) Then
                      Using th As New tagTh(tr, "cellh face")
                        Using img As New tagImg(sPath, sCaption, th)
                        End Using
                      End Using
                    End If

                    If Not String.IsNullOrEmpty(sCaption) Then
                      Using th As New tagTh(tr)
                        th.Tags.Append(sCaption)
                      End Using
                    End If
                  End Using
                End If
              ElseIf iOrd >= 6 AndAlso iOrd <= 9 Then
                ' Orders 6 to 9 hold label codes; each non-empty code becomes a row with the label
                ' image and its description.
                If Not String.IsNullOrEmpty(sVal) Then
                  'Gestioni a parte
                  Dim sCaption As String = String.Empty
                  Dim sText As String = sVal
                  Dim sWhere As String = String.Format(" CI = '{0}' ", Replace(sVal, "'", "''"))
                  ' DataSource must be set and contain an Etichetta table; otherwise the exception
                  ' ends Generate, which logs it and leaves Text unchanged.
                  Dim rows As DataRow() = Me.DataSource.Tables("Etichetta").Select(sWhere)

                  If rows IsNot Nothing AndAlso rows.Length > 0 Then
                    Dim row As DataRow = rows(0)

                    ' With a matching label the image is label:1: followed by its Nome, and the
                    ' text comes from the column named by the localized "DS". Without a match only
                    ' the raw code is shown and no image is drawn.
                    sCaption = String.Format("label:{0}:{1}", 1, row("Nome").ToString)
                    sText = CStr(row(Framework.App.BaseApp.GetString("DS")))
                  End If

                  Using tr As New tagTr(tel)
                    ' The label is drawn as a nested table inside a single cell of the outer row,
                    ' image on the left and text on the right.
                    Using td As New tagTd(2, tr)
                      Using table1 As New tagTable(td)
                        Using tel1 As New tagTElement(enTElement.TBody, table1)
                          Using tr1 As New tagTr(tel1)
                            Using th As New tagTh(tr1, "cellh")
                              If Not String.IsNullOrEmpty(sCaption) Then
                                'gestione caso particolare
                                Dim sUrlPattern As String = If(rowCol.IsNull("UrlPattern"), String.Empty, rowCol("UrlPattern").ToString.Trim)

                                ' With a UrlPattern the image is wrapped in a link built the same
                                ' way as the value links of other entries.
                                If String.IsNullOrEmpty(sUrlPattern) Then
                                  'inserisce immagine nel testo
                                  Using img As New tagImg(sCaption, sVal, th)
                                  End Using
                                Else
                                  Using anchor As New tagA(New Uri(String.Format(sUrlPattern, sVal)), th)
                                    Using img As New tagImg(sCaption, sVal, anchor)
                                    End Using
                                  End Using
                                End If
                              End If
                            End Using

                            Using td1 As New tagTd(tr1, "celld data")
                              td1.Tags.Append(sText, enStringContent.Dirty)
                            End Using
                          End Using
                        End Using
                      End Using
                    End Using
                  End Using
                End If
              Else
                ' All other Orders, including entries with no Order (read as Integer.MinValue),
                ' use the same row layout as the waste box.
                If Not String.IsNullOrEmpty(sVal) Or Not String.IsNullOrEmpty(sDS) Then
                  'Gestioni a parte
                  Dim sNumber As String = If(rowCol.IsNull("Number"), String.Empty, rowCol("Number").ToString.Trim)

                  Using tr As New tagTr(tel)
                    Using th As New tagTh(tr, "cellh icon")
                      If Not String.IsNullOrEmpty(sNumber) Then
                        'è una riga da mettere in dentro il box di testo aggiungo la formattazione
                        Dim sHeader As String = If(rowCol.IsNull("Header"), String.Empty, rowCol("Header").ToString.Trim)
                        Dim sFooter As String = If(rowCol.IsNull("Footer"), String.Empty, rowCol("Footer").ToString.Trim)

                        If Not String.IsNullOrEmpty(sHeader) AndAlso Not String.IsNullOrEmpty(sFooter) Then
                          Dim sCI As String = If(rowCol.IsNull("CI"), String.Empty, rowCol("CI").ToString.Trim)
                          Dim sURL As String = String.Format("http://localdataset.adr/tooltip?select=Footer&from=adrOnuColumns&where=CI&equals={0}", sCI)

                          Using anchor As New tagA(New Uri(String.Format(sURL, sVal)), th, "number")
                            anchor.Tags.Append(sNumber)
                          End Using
                        Else
                          th.Tags.Append(sNumber)
                        End If
                      End If
                    End Using

                    Using td As New tagTd(tr, "celld data")
                      If Not String.IsNullOrEmpty(sDS) Then
                        Using f As New tagF(enFStyle.Bold, td)
                          f.Tags.Append(sDS & ":")
                        End Using
                      End If

                      If Not String.IsNullOrEmpty(sVal) Then
                        'gestione caso particolare
                        Dim sUrlPattern As String = If(rowCol.IsNull("UrlPattern"), String.Empty, rowCol("UrlPattern").ToString.Trim)

                        If String.IsNullOrEmpty(sUrlPattern) Then
                          td.Tags.Append(sVal, enStringContent.Dirty)
                        Else
                          Using anchor As New tagA(New Uri(String.Format(sUrlPattern, sVal)), td)
                            anchor.Tags.Append(sVal, enStringContent.Dirty)
                          End Using
                        End If
                      Else
                        Using f As New tagF(enFStyle.Null, td, "null")
                          f.Tags.Append(Me.NullFieldText)
                        End Using
                      End If
                    End Using
                  End Using
                End If
              End If

              sCurrGroup = sGroup
            Next
          End Using
        End Using
      End Using

      Return True
    End Function

#End Region

#End Region

#End Region

#Region " Gestione link "

    ''' <summary>
    ''' Created on first access, so priCreateURL and Navigate never see Nothing.
    ''' </summary>
    Protected ReadOnly Property UrlDestination() As Dictionary(Of Guid, strUrlDestination)
      Get
        If Me.dicUrlDestination Is Nothing Then
          Me.dicUrlDestination = New Dictionary(Of Guid, strUrlDestination)
        End If

        Return dicUrlDestination
      End Get
    End Property

    ''' <summary>
    ''' One tooltip target: TableName is looked up in LocaleDataSet, Filter is passed to
    ''' DataTable.Select, and the first matching row's ColumnName value is shown.
    ''' </summary>
    Protected Structure strUrlDestination
      Public TableName As String
      Public Filter As String
      Public ColumnName As String
    End Structure

#End Region

#Region " Eventi "

    ''' <summary>
    ''' Marking the click handled when Navigate succeeds, so the renderer does not handle a handled
    ''' link itself.
    ''' </summary>
    Private Sub ucClassRiepilogoHtml_Navigating(ByVal sender As Object, ByVal e As Framework.UI.HtmlRenderer.Core.Entities.HtmlLinkClickedEventArgs) Handles Me.LinkClicked
      e.Handled = Me.Navigate(e.Link)
    End Sub

    ''' <summary>
    ''' The shared helper is asked first; only images it leaves unhandled fall through to the two
    ''' images this control supplies from its resources.
    ''' </summary>
    Private Sub ucClassRiepilogoHtml_ImageLoad(ByVal sender As Object, ByVal e As Framework.UI.HtmlRenderer.Core.Entities.HtmlImageLoadEventArgs) Handles Me.ImageLoad
      Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.Current.OnImageLoad(sender, e)

      If Not e.Handled Then
        Dim img As Image = Nothing

        Select Case e.Src
          Case "Rifiuto"
            img = My.Resources.Rifiutos16
          Case "Materia"
            img = My.Resources.Materias16
        End Select

        If img IsNot Nothing Then
          e.Callback(img)
          e.Handled = True
        End If
      End If
    End Sub

    ''' <summary>
    ''' Both render paths link a stylesheet named StileRiepilogo; its text comes from the localized
    ''' strings, and other names are left to the renderer.
    ''' </summary>
    Private Sub ucClassRiepilogoHtml_StylesheetLoad(ByVal sender As Object, ByVal e As Framework.UI.HtmlRenderer.Core.Entities.HtmlStylesheetLoadEventArgs) Handles Me.StylesheetLoad
      Dim sStyleSheet As String = String.Empty

      Select Case e.Src
        Case "StileRiepilogo"
          sStyleSheet = Framework.App.BaseApp.GetString("StileRiepilogo")

          ' On Windows versions reporting a major version above 5, Verdana in the stylesheet is
          ' swapped for the system message box font.
          If Environment.OSVersion.Version.Major > 5 Then
            sStyleSheet = sStyleSheet.Replace("Verdana", SystemFonts.MessageBoxFont.Name)
          End If
      End Select

      If Not String.IsNullOrEmpty(sStyleSheet) Then
        e.SetStyleSheet = sStyleSheet
      End If
    End Sub

#End Region
#Region "Supporto per Menu e Shortcut"
    ''' <summary>
    ''' Undo and Redo are hidden from the edit menu for this panel.
    ''' </summary>
    Public ReadOnly Property EditActionNotVisible As Boolean Implements Framework.UI.Menu.ISupportsEdit.UndoVisible, Framework.UI.Menu.ISupportsEdit.RedoVisible
      Get
        Return False
      End Get
    End Property

    ''' <summary>
    ''' One property answers False for every edit action the panel cannot perform, since its content
    ''' is read-only.
    ''' </summary>
    Public ReadOnly Property CanNotEditAction As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCut, Framework.UI.Menu.ISupportsEdit.CanDelete, Framework.UI.Menu.ISupportsEdit.CanPaste, Framework.UI.Menu.ISupportsEdit.CanRedo, Framework.UI.Menu.ISupportsEdit.CanShowProperties, Framework.UI.Menu.ISupportsEdit.CanUndo
      Get
        Return False
      End Get
    End Property

    ''' <summary>
    ''' Empty on purpose: the menu never enables these actions, so a call does nothing.
    ''' </summary>
    Public Sub UnsupportedEditAction() Implements Framework.UI.Menu.ISupportsEdit.ShowProperties, Framework.UI.Menu.ISupportsEdit.Redo, Framework.UI.Menu.ISupportsEdit.Paste, Framework.UI.Menu.ISupportsEdit.Undo, Framework.UI.Menu.ISupportsEdit.Delete, Framework.UI.Menu.ISupportsEdit.Cut

    End Sub

    ''' <summary>
    ''' Copy is always offered; what is copied depends on the current selection in the HTML
    ''' container.
    ''' </summary>
    Public ReadOnly Property CanCopy As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCopy
      Get
        Return True
      End Get
    End Property

    ''' <summary>
    ''' Copy is performed by sending a Ctrl+C key press to the base panel's HTML container; any
    ''' exception is ignored, so a failed copy is silent.
    ''' </summary>
    Public Sub Copy() Implements Framework.UI.Menu.ISupportsEdit.Copy
      If CanCopy Then
        Dim e As New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Control + System.Windows.Forms.Keys.C)
        Try
          Me._htmlContainer.HandleKeyDown(Me, e)
        Catch ex As Exception
        End Try
      End If
    End Sub

    ''' <summary>
    ''' Select All follows whether the base panel allows text selection.
    ''' </summary>
    Public ReadOnly Property CanSelectAll As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanSelectAll
      Get
        Return Me.IsSelectionEnabled
      End Get
    End Property

    ''' <summary>
    ''' Same technique as Copy, sending Ctrl+A; it runs only when both selection and copying are
    ''' enabled.
    ''' </summary>
    Public Sub SelectAll() Implements Framework.UI.Menu.ISupportsEdit.SelectAll
      If Me.CanSelectAll AndAlso Me.CanCopy Then
        Dim e As New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Control + System.Windows.Forms.Keys.A)
        Try
          Me._htmlContainer.HandleKeyDown(Me, e)

        Catch ex As Exception
        End Try
      End If
    End Sub
#End Region

  End Class

End Namespace
