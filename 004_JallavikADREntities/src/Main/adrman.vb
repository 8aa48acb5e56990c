' Entity Framework context over a database of firms, employees, transports, vehicles, containers
' and documents with their reports and revisions, built on a connection made from a connection
' manager. The constructor hands the connection manager to the configuration type named in the
' class attribute, and gives the context ownership of the resulting connection. Each table is
' reached through its own set property. Helper methods propose default values, such as the next
' free document code, which is worked out by reading the codes already stored in the Doc set.
Imports Jallavik.Framework.Data.Sql
Imports System.Data.Entity
Imports Jallavik.Framework.Data

Namespace Main
<DbConfigurationType(GetType(adrmanConfiguration))>
Partial Public Class adrman
    Inherits DbContext

    ''' <summary>
    ''' Picks the data tools registered for the manager's database type and asks them for a
    ''' DbConnection built from the manager's current connection string; the manager itself is only
    ''' read here, never replaced.
    ''' </summary>
    Protected Shared Function proCreateConnectionForContext(ByRef cConnectionMan As clConnectionManager) As System.Data.Common.DbConnection
        Return DataToolsFactory.Current(cConnectionMan.DatabaseType).Activate(Of System.Data.Common.DbConnection)(cConnectionMan.MyConnection.ConnectionString)
    End Function

    Public Sub New(ByRef cConnectionMan As clConnectionManager)
        ' With True as the second argument, DbContext owns the connection it is given, so
        ' disposing the context also disposes that connection and callers must not reuse it
        ' afterwards.
        MyBase.New(adrmanConfiguration.CreateConnectionForContext(cConnectionMan), True)
    End Sub

    ''' <summary>
    ''' Entity Framework discovers these properties and fills them when the context is built;
    ''' Overridable lets it substitute its own implementations, so their declarations should stay as
    ''' they are.
    ''' </summary>
    Public Overridable Property Azienda() As DbSet(Of Azienda)
    Public Overridable Property Consulente() As DbSet(Of Consulente)
    Public Overridable Property Contenitore() As DbSet(Of Contenitore)
    Public Overridable Property ControlloInterno() As DbSet(Of ControlloInterno)
    Public Overridable Property Dipendente() As DbSet(Of Dipendente)
    Public Overridable Property DipendenteFormazione() As DbSet(Of DipendenteFormazione)
    Public Overridable Property Doc() As DbSet(Of Doc)
    Public Overridable Property DocEsenzione() As DbSet(Of DocEsenzione)
    Public Overridable Property DocProcedura() As DbSet(Of DocProcedura)
    Public Overridable Property DocRelazione() As DbSet(Of DocRelazione)
    Public Overridable Property DocRelazioneControlloInterno() As DbSet(Of DocRelazioneControlloInterno)
    Public Overridable Property DocRelazioneDipendente() As DbSet(Of DocRelazioneDipendente)
    Public Overridable Property DocRelazioneDipendenteFormazione() As DbSet(Of DocRelazioneDipendenteFormazione)
    Public Overridable Property DocRelazioneDisposizione() As DbSet(Of DocRelazioneDisposizione)
    Public Overridable Property DocRelazioneEventoParticolare() As DbSet(Of DocRelazioneEventoParticolare)
    Public Overridable Property DocRelazioneIncidente() As DbSet(Of DocRelazioneIncidente)
    Public Overridable Property DocRelazioneIncidenteRiga() As DbSet(Of DocRelazioneIncidenteRiga)
    Public Overridable Property DocRelazioneMisuraSicurezza() As DbSet(Of DocRelazioneMisuraSicurezza)
    Public Overridable Property DocRelazioneOnuPerClasse() As DbSet(Of DocRelazioneOnuPerClasse)
    Public Overridable Property DocRelazioneOnuPerTipoContenitore() As DbSet(Of DocRelazioneOnuPerTipoContenitore)
    Public Overridable Property DocRelazioneRaccomandazione() As DbSet(Of DocRelazioneRaccomandazione)
    Public Overridable Property DocRelazioneVeicolo() As DbSet(Of DocRelazioneVeicolo)
    Public Overridable Property DocRevisione() As DbSet(Of DocRevisione)
    Public Overridable Property DocRicerca() As DbSet(Of DocRicerca)
    Public Overridable Property DocScheda() As DbSet(Of DocScheda)
    Public Overridable Property EventoParticolare() As DbSet(Of EventoParticolare)
    Public Overridable Property fraBLOB() As DbSet(Of fraBLOB)
    Public Overridable Property fraEventLog() As DbSet(Of fraEventLog)
    Public Overridable Property fraImportExportLog() As DbSet(Of fraImportExportLog)
    Public Overridable Property fraVersione() As DbSet(Of fraVersione)
    Public Overridable Property Indirizzo() As DbSet(Of Indirizzo)
    Public Overridable Property MisuraSicurezza() As DbSet(Of MisuraSicurezza)
    Public Overridable Property relAziendaConsulente() As DbSet(Of relAziendaConsulente)
    Public Overridable Property relAziendaDipendente() As DbSet(Of relAziendaDipendente)
    Public Overridable Property relAziendaIndirizzo() As DbSet(Of relAziendaIndirizzo)
    Public Overridable Property relConsulenteIndirizzo() As DbSet(Of relConsulenteIndirizzo)
    Public Overridable Property relDipendenteIndirizzo() As DbSet(Of relDipendenteIndirizzo)
    Public Overridable Property relDipendenteTipoMansione() As DbSet(Of relDipendenteTipoMansione)
    Public Overridable Property relDocProceduraTipoMansione() As DbSet(Of relDocProceduraTipoMansione)
    Public Overridable Property relItemFraBlob() As DbSet(Of relItemFraBLOB)
    Public Overridable Property relTrasportoDipendente() As DbSet(Of relTrasportoDipendente)
    Public Overridable Property relTrasportoIndirizzo() As DbSet(Of relTrasportoIndirizzo)
    Public Overridable Property sysdiagrams() As DbSet(Of sysdiagrams)
    Public Overridable Property TipoContenitore() As DbSet(Of TipoContenitore)
    Public Overridable Property TipoContenitoreDifetto() As DbSet(Of TipoContenitoreDifetto)
    Public Overridable Property TipoEventoParticolare() As DbSet(Of TipoEventoParticolare)
    Public Overridable Property TipoMansione() As DbSet(Of TipoMansione)
    Public Overridable Property TipoUM() As DbSet(Of TipoUM)
    Public Overridable Property TipoVeicolo() As DbSet(Of TipoVeicolo)
    Public Overridable Property Trasporto() As DbSet(Of Trasporto)
    Public Overridable Property TrasportoRiga() As DbSet(Of TrasportoRiga)
    Public Overridable Property Veicolo() As DbSet(Of Veicolo)

    Public Function SetDefault(cDocRelazione As DocRelazione, ByRef dsSource As DataSet) As Boolean
        ' Delegates to the three-argument overload with the last argument fixed to True, so both
        ' entry points give the same result for that setting.
        Return SetDefault(cDocRelazione, dsSource, True)
    End Function

    ''' <summary>
    ''' Proposes the next document code in the form Tipo/year-number, numbered per type and year.
    ''' Example: type "REL" whose highest existing "REL/" code for that year ends in 0003 gives
    ''' "REL/&lt;year&gt;-0004".
    ''' </summary>
    Public Function GetDefaultCI(ByRef cDoc As Doc) As String
        Dim dtData As DateTime
        Dim sFormat As String
        Dim sTipo As String
        Dim nCount As Integer

        ' A missing date or DateTime.MinValue, which an unset field can hold, counts as no date,
        ' and the current local time is used instead; only the year of the chosen date reaches the
        ' code.
        dtData = If(cDoc.dtDoc.HasValue AndAlso cDoc.dtDoc <> DateTime.MinValue, cDoc.dtDoc, Now).Value
        ' Placeholders are type, four-digit year and number; the same pattern with an empty number
        ' gives the search prefix, so prefix and result always agree in layout.
        sFormat = "{0}/{1}-{2}"
        ' An empty or missing type becomes "DOC", so such documents share one series per year.
        sTipo = If(String.IsNullOrEmpty(cDoc.Tipo), "DOC", cDoc.Tipo)
        ' For type REL and year Y this yields "REL/Y-", the text every code in that series begins
        ' with.
        Dim sPrefix As String = String.Format(sFormat, sTipo, dtData.Year.ToString("0000"), String.Empty)
        ' Takes the highest number among stored codes sharing the prefix and adds one, so an empty
        ' series starts at 0001. Documents without a code are skipped by StartsWith.
        nCount = 0
        ' StartsWith is translated into the database query, so only matching codes are fetched;
        ' ToList brings them into memory because Integer.TryParse cannot be translated into the
        ' query.
        For Each sCI As String In Me.Doc.Where(Function(d) d.CI.StartsWith(sPrefix)).Select(Function(d) d.CI).ToList()
            Dim nNum As Integer
            ' The part after the prefix must parse as a whole integer, so "REL/Y-0012" counts as
            ' 12 while a suffix like "12a" is ignored and cannot raise the maximum.
            If Integer.TryParse(sCI.Substring(sPrefix.Length), nNum) AndAlso nNum > nCount Then nCount = nNum
        Next
        nCount += 1
        ' The number is padded to four digits, so 4 becomes "0004"; from 10000 on it prints in
        ' full without padding or wrapping, and the year is padded the same way.
        Return String.Format(sFormat, sTipo, dtData.Year.ToString("0000"), nCount.ToString("0000"))
    End Function

End Class
End Namespace
