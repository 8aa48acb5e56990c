Imports System.Data.Common
Imports System.Text

Imports My.Resources
Imports Jallavik.Framework.App


Namespace Jallavik.Framework.Core.Log
  ''' <summary>
  ''' Classe centralizzata per l'accodamento ed il successivo smistamento dei messaggi di LOG.
  ''' </summary>
  ''' <remarks></remarks>
  Public Class clGlobalLogger

#Region " Ritorna le images associate alle varie severità di LOG "

    ''' <summary>
    ''' Ritorna la stringa associata all'enumerativo
    ''' </summary>
    Public Shared ReadOnly Property SeverityString(ByVal bySeverity As enGlobalLoggerSeverity) As String
      Get
        ' Each DBG severity shares its text with its plain counterpart. None and any unlisted
        ' value give String.Empty.
        Select Case bySeverity
          Case enGlobalLoggerSeverity.DBGInfo, enGlobalLoggerSeverity.Info
            Return BaseApp.GetString("Informazione")
          Case enGlobalLoggerSeverity.Question
            Return BaseApp.GetString("Domanda")
          Case enGlobalLoggerSeverity.DBGWarning, enGlobalLoggerSeverity.Warning
            Return BaseApp.GetString("Avviso")
          Case enGlobalLoggerSeverity.DBGCritical, enGlobalLoggerSeverity.Critical
            Return BaseApp.GetString("Critico")
          Case enGlobalLoggerSeverity.DBGFatal, enGlobalLoggerSeverity.Fatal
            Return BaseApp.GetString("Fatale")
          Case Else
            Return String.Empty
        End Select
      End Get
    End Property

    ''' <summary>
    ''' Ritorna l'image a 16x16 associata all'enumerativo
    ''' </summary>
    Public Shared ReadOnly Property SeverityPictureSize16(ByVal bySeverity As enGlobalLoggerSeverity) As Image
      Get
        ' None and any unlisted value give Nothing, so callers must handle a missing image.
        Select Case bySeverity
          Case enGlobalLoggerSeverity.DBGInfo, enGlobalLoggerSeverity.Info
            Return tbrInfos16
          Case enGlobalLoggerSeverity.Question
            Return tbrHelps16
          Case enGlobalLoggerSeverity.DBGWarning, enGlobalLoggerSeverity.Warning
            Return tbrWarnings16
          Case enGlobalLoggerSeverity.DBGCritical, enGlobalLoggerSeverity.Critical
            Return tbrCriticals16
          Case enGlobalLoggerSeverity.DBGFatal, enGlobalLoggerSeverity.Fatal
            Return tbrFatals16
          Case Else
            Return Nothing
        End Select
      End Get
    End Property

    ''' <summary>
    ''' Ritorna l'image a 32x32 associata all'enumerativo
    ''' </summary>
    Public Shared ReadOnly Property SeverityPictureSize32(ByVal bySeverity As enGlobalLoggerSeverity) As Image
      Get
        Select Case bySeverity
          Case enGlobalLoggerSeverity.DBGInfo, enGlobalLoggerSeverity.Info
            Return tbrInfos32
          Case enGlobalLoggerSeverity.Question
            Return tbrHelps32
          Case enGlobalLoggerSeverity.DBGWarning, enGlobalLoggerSeverity.Warning
            Return tbrWarnings32
          Case enGlobalLoggerSeverity.DBGCritical, enGlobalLoggerSeverity.Critical
            Return tbrCriticals32
          Case enGlobalLoggerSeverity.DBGFatal, enGlobalLoggerSeverity.Fatal
            Return tbrFatals32
          Case Else
            Return Nothing
        End Select
      End Get
    End Property

    ''' <summary>
    ''' Ritorna l'ICON associata all'enumerativo
    ''' </summary>
    Public Shared ReadOnly Property SeverityIcon(ByVal bySeverity As enGlobalLoggerSeverity) As Drawing.Icon
      Get
        ' Unlike the text and images, the icon tells DBG severities apart from plain ones, except
        ' for Fatal, and None has an icon of its own.
        Select Case bySeverity
          Case enGlobalLoggerSeverity.DBGInfo
            Return msg00secureICO
          Case enGlobalLoggerSeverity.Info
            Return msg00infoICO
          Case enGlobalLoggerSeverity.None
            Return msg01secureICO
          Case enGlobalLoggerSeverity.Question
            Return msg01questionICO
          Case enGlobalLoggerSeverity.DBGWarning
            Return msg02secureICO
          Case enGlobalLoggerSeverity.Warning
            Return msg02warningICO
          Case enGlobalLoggerSeverity.DBGCritical
            Return msg03secureICO
          Case enGlobalLoggerSeverity.Critical
            Return msg03criticalICO
          Case enGlobalLoggerSeverity.DBGFatal, enGlobalLoggerSeverity.Fatal
            Return msg04fatalICO
          Case Else
            Return Nothing
        End Select
      End Get
    End Property

#End Region

#Region " Members "

    Private lisListeners As IList(Of IGlobalLoggerBaseListener)
    Private lisProgressListeners As IList(Of IGlobalLoggerExtendedProgressBarListener)
    Private cSettings As clGlobalLoggerSettings
    ''' <summary>
    ''' Until MinimalSeverity is set, this holds the enum's zero value. The filters use "&lt;", so a
    ''' severity equal to the minimum is logged.
    ''' </summary>
    Private byMinimalSeverity As enGlobalLoggerSeverity
    Private sFormatMask As String
    Private dicStopWatches As Dictionary(Of String, Stopwatch)

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Costruttore.
    ''' </summary>
    Public Sub New()
      ' The settings object receives a reference back to this logger.
      Me.cSettings = New clGlobalLoggerSettings(Me)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Ritorna la lista degli ascoltatori
    ''' </summary>
    Public ReadOnly Property Listeners As IList(Of IGlobalLoggerBaseListener)
      Get
        ' Created on first access. The capacity of 10 is only the initial size, not a limit.
        If (Me.lisListeners Is Nothing) Then
          Me.lisListeners = New List(Of IGlobalLoggerBaseListener)(10)
        End If
        Return lisListeners
      End Get
    End Property

    ''' <summary>
    ''' Ritorna la lista degli ascoltatori ai quali eseguire le chiamate per l'aggiornamento delle ProgressBar
    ''' </summary>
    Public ReadOnly Property ProgressListeners As IList(Of IGlobalLoggerExtendedProgressBarListener)
      Get
        If (Me.lisProgressListeners Is Nothing) Then
          Me.lisProgressListeners = New List(Of IGlobalLoggerExtendedProgressBarListener)(10)
        End If
        Return lisProgressListeners
      End Get
    End Property

    ''' <summary>
    ''' Permette di accedere al settings associato al logger, che saranno condivisi da tutte le istanze sottostanti
    ''' </summary>
    Public ReadOnly Property Settings As clGlobalLoggerSettings
      Get
        Return Me.cSettings
      End Get
    End Property

    ''' <summary>
    ''' Tiene traccia della severità minima al di sotto della quale ogni tipo di messaggio verrà ignorato
    ''' Default = enGlobalLoggerSeverity.None.
    ''' </summary>
    Public Property MinimalSeverity As enGlobalLoggerSeverity
      Get
        Return byMinimalSeverity
      End Get
      Set(ByVal value As enGlobalLoggerSeverity)
        byMinimalSeverity = value
      End Set
    End Property

    ''' <summary>
    ''' Tiene traccia dell'eventuale format mask da applicare ai messaggi.
    ''' Ad esempio: "{0,-23}# {3,-15}| {4}".
    ''' </summary>
    Public Property FormatMask As String
      Set(ByVal value As String)
        ' A Nothing or empty mask sends the plain text to formatted listeners.
        sFormatMask = value
      End Set
      Get
        Return sFormatMask
      End Get
    End Property

    ''' <summary>
    ''' Tiene traccia dello Stopwatch(es) utilizzato dalle varie chiamate dei metodi WatchXXX(....)
    ''' </summary>
    Public Default Property StopWatches(sTargetArea As String) As Stopwatch
      Get
        ' The getter never returns Nothing. For an unknown area it creates and stores a stopped
        ' Stopwatch, so merely reading the indexer registers the area. Keys use the default string
        ' comparer, so they are case-sensitive, and a Nothing area makes the Dictionary throw
        ' ArgumentNullException.
        Dim stp As Stopwatch = Nothing
        If (dicStopWatches Is Nothing) Then
          stp = New Stopwatch()
          dicStopWatches = New Dictionary(Of String, Stopwatch)() From {{sTargetArea, stp}}
        Else
          If (Not dicStopWatches.TryGetValue(sTargetArea, stp)) Then
            stp = New Stopwatch()
            dicStopWatches.Add(sTargetArea, stp)
          End If
        End If
        Return stp
      End Get
      Protected Set(value As Stopwatch)
        ' Assigning Nothing stops, resets and removes the area's watch. WatchStop relies on this.
        If (value Is Nothing) Then
          If (dicStopWatches IsNot Nothing) Then
            Dim stp As Stopwatch = Nothing
            If (dicStopWatches.TryGetValue(sTargetArea, stp)) Then
              If (stp.IsRunning) Then
                stp.Stop()
                stp.Reset()
              End If
              dicStopWatches.Remove(sTargetArea)
            End If
          End If
        Else
          If (dicStopWatches Is Nothing) Then
            dicStopWatches = New Dictionary(Of String, Stopwatch)() From {{sTargetArea, value}}
          Else
            ' A replaced watch is stopped before removal so it is not left running. Only a running
            ' watch is reset, so a stopped one keeps its elapsed value.
            Dim stp As Stopwatch = Nothing
            If (dicStopWatches.TryGetValue(sTargetArea, stp)) Then
              If (stp.IsRunning) Then
                stp.Stop()
                stp.Reset()
              End If
              dicStopWatches.Remove(sTargetArea)
            End If
            dicStopWatches.Add(sTargetArea, value)
          End If
        End If
      End Set
    End Property

#End Region

#Region " Insert Methods "

    ''' <summary>
    ''' Inserisce il messaggio 'sText' nei listeners presenti.
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function Insert(ByVal sTargetArea As String, ByVal sText As String) As Boolean
      ' The Insert overloads pass index position 0 or the caller's value, while the Append
      ' overloads pass Integer.MinValue. Only extended listeners see this value, through
      ' ExtendedLogEventArgs.
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.Info, sText, String.Empty, 0)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' nei listeners presenti.
    ''' </summary>
    Public Overridable Function Insert(ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String) As Boolean
      Return Me.proLog(Now, String.Empty, bySeverity, sText, String.Empty, 0)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' nei listeners presenti.
    ''' </summary>
    Public Overridable Function Insert(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String) As Boolean
      Return Me.proLog(Now, sTargetArea, bySeverity, sText, String.Empty, 0)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' nei listeners presenti.
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function Insert(ByVal sTargetArea As String, ByVal sText As String, ByVal iIndexPosition As Integer) As Boolean
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.Info, sText, String.Empty, iIndexPosition)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' nei listeners presenti.
    ''' </summary>
    Public Overridable Function Insert(ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String, ByVal iIndexPosition As Integer) As Boolean
      Return Me.proLog(Now, String.Empty, bySeverity, sText, String.Empty, iIndexPosition)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' nei listeners presenti.
    ''' </summary>
    Public Overridable Function Insert(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String, ByVal iIndexPosition As Integer) As Boolean
      Return Me.proLog(Now, sTargetArea, bySeverity, sText, String.Empty, iIndexPosition)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio ''Environment.Newline' nei listeners presenti
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' L'area target verrà quindi impostata a blank
    ''' </summary>
    Public Overridable Function InsertLine() As Boolean
      Return Me.proLog(Now, String.Empty, enGlobalLoggerSeverity.Info, Environment.NewLine, String.Empty, 0)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio ''Environment.Newline' nei listeners presenti
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function InsertLine(ByVal sTargetArea As String) As Boolean
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.Info, Environment.NewLine, String.Empty, 0)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' + Environment.Newline nei listeners presenti.
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function InsertLine(ByVal sTargetArea As String, ByVal sText As String) As Boolean
      ' This goes through the five-argument proLog, so FormatMask is applied here, unlike in the
      ' Insert overloads above.
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.Info, sText & Environment.NewLine, 0)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' + Environment.Newline nei listeners presenti.
    ''' L'area target verrà quindi impostata a blank
    ''' </summary>
    Public Overridable Function InsertLine(ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String) As Boolean
      Return Me.proLog(Now, String.Empty, bySeverity, sText & Environment.NewLine, 0)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' + Environment.Newline nei listeners presenti.
    ''' </summary>
    Public Overridable Function InsertLine(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String) As Boolean
      Return Me.proLog(Now, sTargetArea, bySeverity, sText & Environment.NewLine, 0)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio ''Environment.Newline' nei listeners presenti.
    ''' La severità di chiamata viene impostata di default 'enGlobalLoggerSeverity.Info'
    ''' L'area target verrà quindi impostata a blank
    ''' </summary>
    Public Overridable Function InsertLine(ByVal iIndexPosition As Integer) As Boolean
      Return Me.proLog(Now, String.Empty, enGlobalLoggerSeverity.Info, Environment.NewLine, String.Empty, iIndexPosition)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio ''Environment.Newline' nei listeners presenti.
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function InsertLine(ByVal sTargetArea As String, ByVal iIndexPosition As Integer) As Boolean
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.Info, Environment.NewLine, String.Empty, iIndexPosition)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' + Environment.Newline nei listeners presenti.
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function InsertLine(ByVal sTargetArea As String, ByVal sText As String, ByVal iIndexPosition As Integer) As Boolean
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.Info, sText & Environment.NewLine, iIndexPosition)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' + Environment.Newline nei listeners presenti.
    ''' L'area target verrà quindi impostata a blank
    ''' </summary>
    Public Overridable Function InsertLine(ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String, ByVal iIndexPosition As Integer) As Boolean
      Return Me.proLog(Now, String.Empty, bySeverity, sText & Environment.NewLine, iIndexPosition)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' + Environment.Newline nei listeners presenti.
    ''' </summary>
    Public Overridable Function InsertLine(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String, ByVal iIndexPosition As Integer) As Boolean
      Return Me.proLog(Now, sTargetArea, bySeverity, sText & Environment.NewLine, iIndexPosition)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' nei listeners utilizzando il metodo string.format(str,args)
    ''' </summary>
    Public Overridable Function InsertFormat(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sMask As String, ByVal ParamArray sPara() As String) As Boolean
      ' Componi il messaggio utilizzando la mask e gli argomenti dei parametri
      Dim sFormat As String = String.Format(sMask, sPara)

      ' Inserisci nel LOG
      Return Me.proLog(Now, sTargetArea, bySeverity, sFormat, String.Empty, 0)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' nei listeners utilizzando il metodo string.format(str,args)
    ''' </summary>
    Public Overridable Function InsertFormat(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sMask As String, ByVal iIndexPosition As Integer, ByVal ParamArray sPara() As String) As Boolean
      ' Componi il messaggio utilizzando la mask e gli argomenti dei parametri
      Dim sFormat As String = String.Format(sMask, sPara)

      ' Inserisci nel LOG
      Return Me.proLog(Now, sTargetArea, bySeverity, sFormat, String.Empty, iIndexPosition)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' nei listeners utilizzando il metodo string.format(str,args)
    ''' </summary>
    Public Overridable Function InsertFormatLine(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sMask As String, ByVal ParamArray sPara() As String) As Boolean
      ' Componi il messaggio utilizzando la mask e gli argomenti dei parametri
      Dim sFormat As String = String.Format(sMask, sPara)

      ' Inserisci nel LOG
      Return Me.proLog(Now, sTargetArea, bySeverity, sFormat & Environment.NewLine, 0)
    End Function

    ''' <summary>
    ''' Inserisce il messaggio 'sText' nei listeners utilizzando il metodo string.format(str,args)
    ''' </summary>
    Public Overridable Function InsertFormatLine(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sMask As String, ByVal iIndexPosition As Integer, ByVal ParamArray sPara() As String) As Boolean
      ' Componi il messaggio utilizzando la mask e gli argomenti dei parametri
      Dim sFormat As String = String.Format(sMask, sPara)

      ' Inserisci nel LOG
      Return Me.proLog(Now, sTargetArea, bySeverity, sFormat & Environment.NewLine, iIndexPosition)
    End Function

#End Region

#Region " Append Methods "

    ''' <summary>
    ''' Appende un messaggio complesso (non di testo) ai listeners
    ''' </summary>
    Public Overridable Function Append() As Boolean
      ' The text is empty but passes through the five-argument proLog, so formatted listeners get
      ' the mask filled with an empty {4}.
      Return Me.proLog(Now, String.Empty, enGlobalLoggerSeverity.Info, String.Empty, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende un messaggio complesso (non di testo) ai listeners
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String) As Boolean
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.Info, String.Empty, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende un messaggio complesso (non di testo) ai listeners
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity) As Boolean
      Return Me.proLog(Now, sTargetArea, bySeverity, String.Empty, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende un messaggio 'Testo' da stampare sul LOG
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal sText As String) As Boolean
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.Info, sText, String.Empty, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende un messaggio 'Testo' da stampare sul LOG
    ''' </summary>
    Public Overridable Function Append(ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String) As Boolean
      Return Me.proLog(Now, String.Empty, bySeverity, sText, String.Empty, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende un messaggio 'Testo' da stampare sul LOG
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String) As Boolean
      Return Me.proLog(Now, sTargetArea, bySeverity, sText, String.Empty, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende un messaggio 'Testo'+Environment.Newline da stampare sul LOG
    ''' </summary>
    Public Overridable Function AppendLine() As Boolean
      Return Me.proLog(Now, String.Empty, enGlobalLoggerSeverity.Info, Environment.NewLine, String.Empty, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende un messaggio 'Testo'+Environment.Newline da stampare sul LOG
    ''' </summary>
    Public Overridable Function AppendLine(ByVal sTargetArea As String) As Boolean
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.Info, Environment.NewLine, String.Empty, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende un messaggio 'Testo'+Environment.Newline da stampare sul LOG
    ''' </summary>
    Public Overridable Function AppendLine(ByVal sTargetArea As String, ByVal sText As String) As Boolean
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.Info, sText & Environment.NewLine, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende un messaggio 'Testo'+Environment.Newline da stampare sul LOG
    ''' </summary>
    Public Overridable Function AppendLine(ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String) As Boolean
      Return Me.proLog(Now, String.Empty, bySeverity, sText & Environment.NewLine, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende un messaggio 'Testo'+Environment.Newline da stampare sul LOG
    ''' </summary>
    Public Overridable Function AppendLine(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String) As Boolean
      Return Me.proLog(Now, sTargetArea, bySeverity, sText & Environment.NewLine, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende a un messaggio nei listeners utilizzando il metodo string.format(str,args)
    ''' </summary>
    Public Overridable Function AppendFormat(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sMask As String, ByVal ParamArray sPara() As String) As Boolean
      ' Componi il messaggio utilizzando la mask e gli argomenti dei parametri
      Dim sFormat As String = String.Format(sMask, sPara)

      ' Inserisci nel LOG
      Return Me.proLog(Now, sTargetArea, bySeverity, sFormat, String.Empty, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Appende un messaggio nei listeners utilizzando il metodo string.format(str,args)
    ''' </summary>
    Public Overridable Function AppendFormatLine(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sMask As String, ByVal ParamArray sPara() As String) As Boolean
      ' Componi il messaggio utilizzando la mask e gli argomenti dei parametri
      Dim sFormat As String = String.Format(sMask, sPara)

      ' Inserisci nel LOG
      Return Me.proLog(Now, sTargetArea, bySeverity, sFormat & Environment.NewLine, Integer.MinValue)
    End Function

#End Region

#Region " Append Methods (complex object) "

#Region " IDictionary(of Object, Object) "

    ''' <summary>
    ''' Appende un oggetto DICTIONARY(Of Object, Object) alla coda del LOG
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function Append(ByVal dic As Dictionary(Of Object, Object)) As Boolean
      Return Me.Append(String.Empty, enGlobalLoggerSeverity.Info, dic)
    End Function

    ''' <summary>
    ''' Appende un oggetto DICTIONARY(Of Object, Object) alla coda del LOG
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal dic As Dictionary(Of Object, Object)) As Boolean
      Return Me.Append(sTargetArea, enGlobalLoggerSeverity.Info, dic)
    End Function

    ''' <summary>
    ''' Appende un oggetto DICTIONARY(Of Object, Object) alla coda del LOG
    ''' </summary>
    Public Overridable Function Append(ByVal bySeverity As enGlobalLoggerSeverity, ByVal dic As Dictionary(Of Object, Object)) As Boolean
      Return Me.Append(String.Empty, bySeverity, dic)
    End Function

    ''' <summary>
    ''' Appende un oggetto IDictioniary(Of Object, Object) alla coda del LOG
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal dic As Dictionary(Of Object, Object)) As Boolean
      ' Chiama il metodo protetto
      Return Me.proAppend(sTargetArea, bySeverity, dic, Nothing)
    End Function

    ''' <summary>
    ''' Appende un oggetto IDictioniary(Of Object, Object) alla coda del LOG
    ''' </summary>
    Protected Overridable Function proAppend(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal dic As Dictionary(Of Object, Object), ByRef sb As StringBuilder) As Boolean
      ' The ByRef sb is the contract between the outer and nested calls. When it is Nothing, this
      ' is the top call: it creates the builder and sends the whole text as one message. When it
      ' is set, this is a nested call: it only appends to the caller's builder, emits nothing and
      ' returns True. The result is False for a filtered severity, a null or empty dictionary, or
      ' any exception.
      Dim boReturn As Boolean = False
      Try
        ' Scarta le chiamate di inserimento effettuate con severità minore di quella minima
        If (bySeverity < Me.MinimalSeverity) Then Return False

        ' Controlla il parametro formale
        If (dic Is Nothing OrElse dic.Count <= 0) Then
          Return False
        End If

        '-----------------------------------------------------
        ' Prepara il formato del messaggio e l'intestazione
        '-----------------------------------------------------
        Dim sFmt As String = "{0,-SIZE} : {1} {2}", iMaxLenKey As Integer = 1
        ' The key column is as wide as the longest key, with a minimum of 1, and null keys count
        ' as empty. For keys "Id" and "Source" the format becomes "{0,-6} : {1} {2}", giving "Id
        ' : 5 " followed by a line break.
        For Each obj In dic.Keys
          Dim sKey As String = If(obj Is Nothing, String.Empty, obj.ToString())
          If (sKey.Length > iMaxLenKey) Then iMaxLenKey = sKey.Length
        Next
        sFmt = sFmt.Replace("SIZE", iMaxLenKey.ToString())

        '-----------------------------------------------------
        ' Crea la lista di componenti da inserire nella coda
        '-----------------------------------------------------
        If (sb Is Nothing) Then
          sb = New StringBuilder(1024)
        Else
          boReturn = True
        End If

        '-----------------------------------------------------
        ' Inserisce nei listeners la collezione di parametri
        '-----------------------------------------------------
        For Each dicEntry In dic
          ' Crea le stringhe da stampare a LOG
          Dim sKey As String = If(dicEntry.Key Is Nothing, String.Empty, dicEntry.Key.ToString()), objVal = dicEntry.Value
          ' Null values print as "<null>". Because {2} is the line break after a space, every line
          ' ends with a trailing space.
          Dim sVal As String = If(objVal Is Nothing, "<null>", objVal.ToString())

          ' Appende la coppia a LOG
          sb.AppendFormat(sFmt, sKey, sVal, Environment.NewLine)

          ' Appende anche un eventuale oggetto complesso
          If (objVal IsNot Nothing) Then
            ' Only values whose runtime type is Dictionary(Of Object, Object) or List(Of Object)
            ' are expanded, and other collections print through ToString. Nested lines follow the
            ' parent line with no indentation and use their own key width. The nested call
            ' re-checks severity and emptiness, so an empty nested collection adds nothing.
            If (TypeOf objVal Is Dictionary(Of Object, Object)) Then
              Me.proAppend(sTargetArea, bySeverity, CType(objVal, Dictionary(Of Object, Object)), sb)
            ElseIf (TypeOf objVal Is List(Of Object)) Then
              Me.proAppend(sTargetArea, bySeverity, CType(objVal, List(Of Object)), sb)
            End If
          End If
        Next

        '-----------------------------------------------------
        ' Appende il tutto alla coda
        '-----------------------------------------------------
        If (Not boReturn) Then
          '' Inserisce la strina staccata alla coda
          boReturn = Me.Append(sTargetArea, bySeverity, sb.ToString())
        End If
      Catch ex As Exception
        ' An exception in a nested call is caught inside that call, so the outer call carries on
        ' with its remaining entries.
        boReturn = False
      End Try

      Return boReturn
    End Function

#End Region

#Region " IList(Of Object) "

    ''' <summary>
    ''' Appende un oggetto LIST(Of Object) alla coda del LOG
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function Append(ByVal lis As List(Of Object)) As Boolean
      Return Me.Append(String.Empty, enGlobalLoggerSeverity.Info, lis)
    End Function

    ''' <summary>
    ''' Appende un oggetto LIST(Of Object) alla coda del LOG
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal lis As List(Of Object)) As Boolean
      Return Me.Append(sTargetArea, enGlobalLoggerSeverity.Info, lis)
    End Function

    ''' <summary>
    ''' Appende un oggetto LIST(Of Object) alla coda del LOG
    ''' </summary>
    Public Overridable Function Append(ByVal bySeverity As enGlobalLoggerSeverity, ByVal lis As List(Of Object)) As Boolean
      Return Me.Append(String.Empty, bySeverity, lis)
    End Function

    ''' <summary>
    ''' Appende un oggetto LIST(Of Object) alla coda del LOG
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal lis As List(Of Object)) As Boolean
      ' Chiama il metodo protetto
      Return Me.proAppend(sTargetArea, bySeverity, lis, Nothing)
    End Function

    ''' <summary>
    ''' Appende un oggetto LIST(Of Object) alla coda del LOG
    ''' </summary>
    Protected Overridable Function proAppend(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal lis As List(Of Object), ByRef sb As StringBuilder) As Boolean
      ' Same ByRef sb contract as the dictionary overload. The index width is the digit count of
      ' lis.Count. For 12 items the width is 2, giving "0 ) first" through "11) last". For exactly
      ' 10 items the width is also 2, although the highest index is 9.
      Dim boReturn As Boolean = False
      Try
        ' Scarta le chiamate di inserimento effettuate con severità minore di quella minima
        If (bySeverity < Me.MinimalSeverity) Then Return False

        ' Controlla il parametro formale
        If (lis Is Nothing OrElse lis.Count <= 0) Then
          Return False
        End If

        '-----------------------------------------------------
        ' Prepara il formato del messaggio e l'intestazione
        '-----------------------------------------------------
        Dim iMaxLenKey As Integer = lis.Count.ToString().Length,
            sFmt As String = "{0,-SIZE}) {1} {2}".Replace("SIZE", iMaxLenKey.ToString())

        '-----------------------------------------------------
        ' Crea la lista di componenti da inserire nella coda
        '-----------------------------------------------------
        If (sb Is Nothing) Then
          sb = New StringBuilder(1024)
        Else
          boReturn = True
        End If

        '-----------------------------------------------------
        ' Inserisce nei listeners la collezione di parametri
        '-----------------------------------------------------
        Dim i As Integer = 0
        ' Indices start at 0. Nested dictionaries and lists are expanded inline, as in the
        ' dictionary overload.
        For Each obj In lis
          ' Crea le stringhe da stampare a LOG
          Dim sVal As String = If(obj Is Nothing, "<null>", obj.ToString())

          ' Appende la coppia a LOG
          sb.AppendFormat(sFmt, i.ToString(), sVal, Environment.NewLine)

          ' Appende anche un eventuale oggetto complesso
          If (obj IsNot Nothing) Then
            If (TypeOf obj Is Dictionary(Of Object, Object)) Then
              Me.proAppend(sTargetArea, bySeverity, CType(obj, Dictionary(Of Object, Object)), sb)
            ElseIf (TypeOf obj Is List(Of Object)) Then
              Me.proAppend(sTargetArea, bySeverity, CType(obj, List(Of Object)), sb)
            End If
          End If

          ' Incrementa l'indice
          i += 1
        Next

        '-----------------------------------------------------
        ' Appende il tutto alla coda
        '-----------------------------------------------------
        If (Not boReturn) Then
          '' Inserisce la strina staccata alla coda
          boReturn = Me.Append(sTargetArea, bySeverity, sb.ToString())
        End If
      Catch ex As Exception
        boReturn = False
      End Try

      Return boReturn
    End Function

#End Region

#End Region

#Region " Append Methods (Exception) "

    ''' <summary>
    ''' Appende un Messaggio di tipo eccezione scrivendone il contenuto della proprietà 'ex&'
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Critical'
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function Append(ByVal ex As Exception) As Boolean
      Return Me.Append(String.Empty, enGlobalLoggerSeverity.Critical, String.Empty, ex)
    End Function

    ''' <summary>
    ''' Appende un Messaggio di tipo eccezione scrivendone il contenuto della proprietà 'ex&'
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Critical'.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal ex As Exception) As Boolean
      Return Me.Append(sTargetArea, enGlobalLoggerSeverity.Critical, String.Empty, ex)
    End Function

    ''' <summary>
    ''' Appende un Messaggio di tipo eccezione scrivendone il contenuto della proprietà 'ex&'
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function Append(ByVal bySeverity As enGlobalLoggerSeverity, ByVal ex As Exception) As Boolean
      Return Me.Append(String.Empty, bySeverity, String.Empty, ex)
    End Function

    ''' <summary>
    ''' Appende un Messaggio di tipo eccezione scrivendone il contenuto della proprietà 'ex&'
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal ex As Exception) As Boolean
      Return Me.Append(sTargetArea, bySeverity, String.Empty, ex)
    End Function

    ''' <summary>
    ''' Appende un Messaggio di tipo eccezione scrivendone il contenuto della proprietà 'ex&'
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal sText As String, ByVal ex As Exception) As Boolean
      ' The result is True only if the header, details and inner exception were all delivered. And
      ' rather than AndAlso is used, so each part is still logged after an earlier one fails. A
      ' null ex logs nothing and returns False.
      Dim boReturn As Boolean = False
      Try
        ' Scarta le chiamate di inserimento effettuate con severità minore di quella minima
        If (bySeverity < Me.MinimalSeverity) Then Return False

        ' Controlla la presenza dell'oggetto
        If (ex IsNot Nothing) Then
          ' Compone messaggio di default se non presente
          If (String.IsNullOrEmpty(sText)) Then
            ' The default banner starts with a line break so it begins on its own line.
            sText = Environment.NewLine & "_____ Exception Caught _____"
          End If

          ' Compone area task_method di default se non presente
          If (String.IsNullOrEmpty(sTargetArea) AndAlso ex.TargetSite IsNot Nothing) Then
            ' The default area, "Exception;Namespace.Type.Method", contains ";", so proLog matches
            ' it by substring. A listener with area "Exception" receives all of these. When
            ' TargetSite is Nothing, the area stays empty and reaches only listeners with an empty
            ' area.
            sTargetArea = String.Format("{0};{1}.{2}", "Exception", ex.TargetSite.DeclaringType.FullName, ex.TargetSite.Name)
          End If

          '---------------------------------------------------------
          ' Scrive le proprietà principali dell'oggetto Exception
          '---------------------------------------------------------
          ' Inserisce HEADER MESSAGGIO
          boReturn = Me.AppendLine(sTargetArea, bySeverity, sText)

          ' Crea la collezione di valori
          Dim dic As New Dictionary(Of Object, Object)() From {
            {"Message", ex.Message},
            {"Source", ex.Source},
            {"StackTrace", ex.StackTrace}
          }

          ' HTTP status details are added only for ProtocolError with an HttpWebResponse.
          ' StatusCode is stored as the enum, so it prints by name, for example "NotFound".
          Dim exWeb As System.Net.WebException
          If (TypeOf ex Is System.Net.WebException) Then
            exWeb = CType(ex, System.Net.WebException)
            If (exWeb.Status = System.Net.WebExceptionStatus.ProtocolError AndAlso exWeb.Response IsNot Nothing AndAlso TypeOf exWeb.Response Is System.Net.HttpWebResponse) Then
              dic.Add("Status code", DirectCast(exWeb.Response, System.Net.HttpWebResponse).StatusCode)
              dic.Add("Status description", DirectCast(exWeb.Response, System.Net.HttpWebResponse).StatusDescription)
            End If
          End If

          ' Inserisce i dettagli
          boReturn = Me.Append(sTargetArea, bySeverity, dic) And boReturn

          '----------------------------------------------
          ' Appende un eventuale inner - exception
          '----------------------------------------------
          If (ex.InnerException IsNot Nothing) Then
            ' The inner exception is logged recursively with the area already filled in from the
            ' outer one, so the whole chain stays under one area. Each level adds its own banner
            ' and detail block.
            boReturn = Me.Append(sTargetArea, bySeverity, "_____ Inner Exception _____", ex.InnerException) And boReturn
          End If
        End If
      Catch ex2 As Exception
        boReturn = False
      End Try

      Return boReturn
    End Function

#End Region

#Region " Append Methods (DataTable/DataSet) "

    ''' <summary>
    ''' Appende un oggetto 'DataTable' completo di contenuto alla coda del LOG
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal table As DataTable) As Boolean
      Return Me.Append(sTargetArea, enGlobalLoggerSeverity.Info, table, False)
    End Function

    ''' <summary>
    ''' Appende un oggetto 'DataTable' completo di contenuto alla coda del LOG
    ''' </summary>
    Public Overridable Function Append(ByVal bySeverity As enGlobalLoggerSeverity, ByVal table As DataTable) As Boolean
      Return Me.Append(String.Empty, bySeverity, table, False)
    End Function

    ''' <summary>
    ''' Appende un oggetto 'DataTable' completo di contenuto alla coda del LOG
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal table As DataTable) As Boolean
      Return Me.Append(sTargetArea, bySeverity, table, False)
    End Function

    ''' <summary>
    ''' Appende un oggetto 'DataTable' completo di contenuto alla coda del LOG
    ''' </summary>
    Public Overridable Function Append(sTargetArea As String, bySeverity As enGlobalLoggerSeverity, table As DataTable, boDiff As Boolean) As Boolean
      ' This renders a text grid. Each column is as wide as the longest of its name and its
      ' printed values. For columns Id (1, 2) and Name ("Anna", "Bo") the output is "+--+----+",
      ' "|Id|Name|", "+--+----+", "| 1|Anna|", "| 2|Bo  |", "+--+----+". The result is False for a
      ' filtered severity, a null table, no columns, or an exception. A table with columns but no
      ' rows prints the header only.
      Dim boReturn As Boolean = False
      Try
        ' Scarta le chiamate di inserimento effettuate con severità minore di quella minima
        If (bySeverity < Me.MinimalSeverity) Then Return False

        ' Controlla la presenza dell'oggetto
        If (table IsNot Nothing AndAlso table.Columns.Count > 0) Then
          '---------------------------------------------------------
          ' prepara i separatori di cella e riga di test
          '---------------------------------------------------------
          ' Separatore di riga
          Dim sRowSeparator As String = "+", sFmtLine As String = "|"

          ' Inizializza il contatore delle colonne a '0'
          Dim iColPos As Integer = 0

          ' Prepara il container dei dati: inserire le righe di testo
          Dim lisList As New List(Of List(Of String))(table.Rows.Count)

          ' Crea la lista delle righe da stampare
          Dim drs As DataRow() =
            If(boDiff, table.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent),
                                        table.Select(Nothing, Nothing))

          '---------------------------------------------------------
          ' Prepara l'HEADER:
          ' Itera sulle colonne per stabilire la lunghezza massima
          '---------------------------------------------------------
          For Each dc As DataColumn In table.Columns
            ' Setup locale 
            Dim iRowPos As Integer = 1,
                iMaxValueLen As Integer = dc.ColumnName.Length,
                iMaxIndexLen As Integer = table.Rows.Count,
                sFmtHead As String = String.Empty

            ' Setup della lista dei valori
            Dim lisValues As List(Of String) = If(lisList.Count <= 0, New List(Of String)(table.Columns.Count), lisList(0))

            ' Aggiunge il valore della colonna
            lisValues.Add(dc.ColumnName)

            ' Se è la prima colonna comprendente l'HEADER inseriscila in lista
            If (lisList.Count = 0) Then
              ' The grid is built column by column. lisList(0) is the header row, and each column
              ' appends one cell to every row list. The row lists are created while the first
              ' column is processed, and later columns reach them by iRowPos, so each row ends up
              ' with one cell per placeholder.
              lisList.Add(lisValues)
            End If

            ' Itera sui valori di riga della colonna corrente
            For Each dr As DataRow In drs
              ' Assegna i valori di default alle variabili stringa
              Dim sOrigValue As String = "<null>",
                  sNewValue As String = "<null>"

              '---------------------------------------------
              ' VALORE ORIGINALE 'diff table'
              '---------------------------------------------
              If (boDiff) Then
                ' With boDiff only Added, Deleted and modified rows are selected, and unchanged
                ' rows never appear. Each selected row gives two lines: the original value, or "="
                ' when it equals the new one, then the new value.
                If (dr.RowState <> DataRowState.Added) Then
                  ' An Added row has no Original version, and reading it throws, hence "<added!>".
                  sOrigValue = If(dr.IsNull(dc, DataRowVersion.Original), "<null>", dr(dc, DataRowVersion.Original).ToString())
                Else
                  sOrigValue = "<added!>"
                End If

                ' Pulisce la stringa da eventuali caratteri fastidiosi
                If (sOrigValue.Contains(Environment.NewLine)) Then sOrigValue = sOrigValue.Replace(Environment.NewLine, String.Empty)
                ' Only the full Environment.NewLine sequence and tabs are removed, so each row
                ' stays on one line and widths match. Other control characters, such as a lone
                ' line feed, stay in the cell.
                If (sOrigValue.Contains(ControlChars.Tab)) Then sOrigValue = sOrigValue.Replace(ControlChars.Tab, String.Empty)

                ' Aggiusta la lunghezza massima delle colonne
                If (sOrigValue.Length > iMaxValueLen) Then iMaxValueLen = sOrigValue.Length
              End If

              '---------------------------------------------
              ' NUOVO VALORE
              '---------------------------------------------
              If (dr.RowState = DataRowState.Deleted) Then
                ' A Deleted row has no current version to read, hence "<deleted!>".
                sNewValue = "<deleted!>"
              Else
                sNewValue = If(dr.IsNull(dc), "<null>", dr(dc).ToString())
              End If

              ' Pulisce la stringa da eventuali caratteri fastidiosi
              If (sNewValue.Contains(Environment.NewLine)) Then sNewValue = sNewValue.Replace(Environment.NewLine, String.Empty)
              If (sNewValue.Contains(ControlChars.Tab)) Then sNewValue = sNewValue.Replace(ControlChars.Tab, String.Empty)

              ' Aggiusta la lunghezza massima delle colonne
              If (sNewValue.Length > iMaxValueLen) Then iMaxValueLen = sNewValue.Length

              '---------------------------------------------
              ' AGGIORNA L'INDEX MAX 'un solo inserimento'
              '---------------------------------------------
              ' Se il valore è numerico,
              If (IsNumeric(sNewValue)) Then
                ' Sottrae la riga in quanto inserita come primo valore dell'elenco (INDEX)
                iMaxIndexLen -= 1
              End If

              '---------------------------------------------
              ' INSERIMENTO VALORE 'diff table'
              '---------------------------------------------
              If (boDiff) Then
                ' Setup della lista dei valori
                Dim lisDiffValues As List(Of String) = If(lisList.Count <= iRowPos, New List(Of String)(table.Columns.Count), lisList(iRowPos))

                ' Aggiunge il valore della colonna
                lisDiffValues.Add(If(sOrigValue = sNewValue, "=", sOrigValue))

                ' Se è la prima colonna comprendente l'HEADER inseriscila in lista
                If (lisList.Count <= iRowPos) Then
                  lisList.Add(lisDiffValues)
                End If

                ' Incrementa l'indice di riga
                iRowPos += 1
              End If

              '---------------------------------------------
              ' INSERIMENTO NUOVO VALORE
              '---------------------------------------------
              ' Setup della lista dei valori
              Dim lisNewValues As List(Of String) = If(lisList.Count <= iRowPos, New List(Of String)(table.Columns.Count), lisList(iRowPos))

              ' Aggiunge Il valore della colonna
              lisNewValues.Add(sNewValue)

              ' Se è la prima colonna comprendente l'HEADER inseriscila in lista
              If (lisList.Count <= iRowPos) Then
                lisList.Add(lisNewValues)
              End If

              ' Incrementa l'indice di riga
              iRowPos += 1
            Next

            '-------------------------------------------------
            ' Appende l'HEADER per i vari tipi di tabella
            '-------------------------------------------------
            ' colonna con soli valori numerici: allineamento a destra
            If (iMaxIndexLen = 0) Then
              ' A column is right-aligned only when iMaxIndexLen reaches 0. It starts at
              ' table.Rows.Count and drops by one for each numeric new value in the selected rows.
              ' A "<null>" cell is not numeric, so any null leaves the column left-aligned. With
              ' boDiff, fewer rows than Rows.Count may be selected.
              sFmtHead = "{" & iColPos & "," & iMaxValueLen & "}|"
            Else
              ' The minus sign pads on the right, so text columns are left-aligned to
              ' iMaxValueLen.
              sFmtHead = "{" & iColPos & ",-" & iMaxValueLen & "}|"
            End If

            '----------------------------------------------------------
            ' Aggiorna la riga di blocco indipendentemente dal tipo
            '----------------------------------------------------------
            sRowSeparator &= New String("-"c, iMaxValueLen) & "+"

            '-----------------------------
            ' Aggiorna le varie formattazioni per HEADER e separatore
            '----------------------------------
            sFmtLine &= sFmtHead

            ' Incrementa il counter della colonna
            iColPos += 1
          Next

          '---------------------------------------------------------
          ' Prepara il contenuto della tabella: comprende HEADER
          '---------------------------------------------------------
          Dim iRow As Integer = 0,
              sb As New StringBuilder(1024)

          '------------------------------------
          ' Appende la prima riga di blocco
          '------------------------------------
          sb.AppendLine(sRowSeparator)

          ' Cell values go in as format arguments, not into the format itself, so braces in the
          ' data are printed as they are.
          For Each row In lisList
            ' Appende la riga di testo formattata
            sb.AppendFormat(sFmtLine, row.ToArray())
            sb.AppendLine()

            ' Appende una riga di blocco dopo la descrizione HEADER
            If (iRow = 0) Then
              ' A separator is drawn only after the header row, plus the ones before and after the
              ' grid.
              sb.AppendLine(sRowSeparator)
            End If

            ' Incrementa l'indice di riga
            iRow += 1
          Next

          '------------------------------------
          ' Appende l'ultima riga di blocco
          '------------------------------------
          sb.AppendLine(sRowSeparator)

          '---------------------------------------------------------
          ' Inserisce la strina formattata alla coda
          '---------------------------------------------------------
          boReturn = Me.Append(sTargetArea, bySeverity, sb.ToString())
        End If
      Catch ex As Exception
        boReturn = False
      End Try

      Return boReturn
    End Function

    ''' <summary>
    ''' Appende un oggetto 'DataSet' di classe 'DataSet' alla coda del LOG
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' Da utilizzarsi per deserializzare oggetti 'DataSet'
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal ds As DataSet) As Boolean
      Return Me.Append(sTargetArea, enGlobalLoggerSeverity.Info, ds, False)
    End Function

    ''' <summary>
    ''' Appende un oggetto 'DataSet' tipizzato alla coda del LOG
    ''' Da utilizzarsi per deserializzare oggetti 'DataSet TYPE'
    ''' </summary>
    Public Overridable Function Append(ByVal bySeverity As enGlobalLoggerSeverity, ByVal ds As DataSet) As Boolean
      Return Me.Append(String.Empty, bySeverity, ds, False)
    End Function

    ''' <summary>
    ''' Appende un oggetto 'DataSet' alla coda del LOG
    ''' Da utilizzarsi per deserializzare oggetti 'DataSet' e 'DataSet TYPE'
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal ds As DataSet) As Boolean
      Return Me.Append(sTargetArea, bySeverity, ds, False)
    End Function

    ''' <summary>
    ''' Appende una elenco delle tabelle presenti nel 'DataSet' ds passato come parametro
    ''' Notare che questo metodo scrive solo i valori delle tabelle aventi almeno 1 riga e 1 colonna
    ''' </summary>
    Public Overridable Function Append(sTargetArea As String, bySeverity As enGlobalLoggerSeverity, ds As DataSet, boDiff As Boolean) As Boolean
      ' Every table gets a heading line such as "Datatable: Orders - Cols: 3 - Rows: 0", even an
      ' empty one. Only tables with at least one row and one column get a grid. The result is True
      ' as soon as ds has a table, whether or not any listener received the lines.
      Dim boReturn As Boolean = False
      Try
        ' Scarta le chiamate di inserimento effettuate con severità minore di quella minima
        If (bySeverity < Me.MinimalSeverity) Then Return False

        ' Controlla la presenza dell'oggetto
        If (ds IsNot Nothing AndAlso ds.Tables.Count > 0) Then
          '--------------------------------------------
          ' Scorre le tabelle
          '--------------------------------------------
          For Each table As DataTable In ds.Tables
            ' Recupera alcuni valori generici
            Dim iRows As Integer = table.Rows.Count,
                iCols As Integer = table.Columns.Count

            '---------------------------------------------------
            ' Appende l'intestazione della tabella
            '---------------------------------------------------
            Me.AppendFormatLine(sTargetArea, bySeverity, "Datatable: {0} - Cols: {1} - Rows: {2}", table.TableName, CStr(iCols), CStr(iRows))

            '---------------------------------------------
            ' Inserisce solo le tabelle contenenti righe
            '---------------------------------------------
            If (iRows > 0 AndAlso iCols > 0) Then
              ' The result of each table is not collected.
              Me.Append(sTargetArea, bySeverity, table, boDiff)
            End If
          Next

          ' Ritorna TRUE
          boReturn = True
        End If
      Catch ex As Exception
        boReturn = False
      End Try

      ' False also when ds is Nothing or has no tables, with nothing logged.
      Return boReturn
    End Function


#End Region

#Region " Append Methods (Command/DataReader) "

    ''' <summary>
    ''' Scrive a LOG il contenuto dei paramentri associati al comando passato come parametro.
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function Append(ByVal cmd As DbCommand) As Boolean
      Return Me.Append(String.Empty, enGlobalLoggerSeverity.Info, cmd)
    End Function

    ''' <summary>
    ''' Scrive a LOG il contenuto dei paramentri associati al comando passato come parametro.
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal cmd As DbCommand) As Boolean
      Return Me.Append(sTargetArea, enGlobalLoggerSeverity.Info, cmd)
    End Function

    ''' <summary>
    ''' Scrive a LOG il contenuto dei paramentri associati al comando passato come parametro.
    ''' </summary>
    Public Overridable Function Append(ByVal bySeverity As enGlobalLoggerSeverity, ByVal cmd As DbCommand) As Boolean
      Return Me.Append(String.Empty, bySeverity, cmd)
    End Function

    ''' <summary>
    ''' Scrive a LOG il contenuto dei paramentri associati al comando passato come parametro.
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal cmd As DbCommand) As Boolean
      ' CommandText goes out through AppendLine, so FormatMask applies to it. Parameter values go
      ' out unformatted through the dictionary. Null values print "<null>", and DBNull.Value
      ' prints as an empty string.
      Dim boReturn As Boolean = False
      Try
        ' Scarta le chiamate di inserimento effettuate con severità minore di quella minima
        If (bySeverity < Me.MinimalSeverity) Then Return False

        ' Controlla il parametro formale; inserisce il comando ove presente
        If (cmd IsNot Nothing) Then
          '' Inserisce HEADER
          boReturn = Me.AppendLine(sTargetArea, bySeverity, cmd.CommandText)

          '------------------------------------------
          ' Inserisce le transazioni
          '------------------------------------------
          If (cmd.Transaction IsNot Nothing) Then
            ' Only the isolation level is logged, not the connection.
            boReturn = Me.AppendFormatLine(sTargetArea, bySeverity, "Transaction.IsolationLevel={0}", cmd.Transaction.IsolationLevel.ToString()) And boReturn
          End If

          '------------------------------------------
          ' Inserisce i parametri del comando
          '------------------------------------------
          If (cmd.Parameters IsNot Nothing AndAlso cmd.Parameters.Count > 0) Then
            ' Oggetto DICTIONARY
            Dim dic As New Dictionary(Of Object, Object)(cmd.Parameters.Count)
            ' Parameters are keyed by name. A duplicate name makes Add throw, and the call returns
            ' False after CommandText has already been logged.
            For Each p As DbParameter In cmd.Parameters
              dic.Add(p.ParameterName, p.Value)
            Next

            ' Inserisce i dettagli
            boReturn = Me.Append(sTargetArea, bySeverity, dic) And boReturn
          End If
        End If
      Catch ex As Exception
        boReturn = False
      End Try

      Return boReturn
    End Function

    ''' <summary>
    ''' Scrive a LOG il contenuto del DataReader passato come parametro.
    ''' La severità di chiamata viene impostata di default a 'enGlobalLoggerSeverity.Info'
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal rdr As DbDataReader) As Boolean
      Return Me.Append(sTargetArea, enGlobalLoggerSeverity.Info, rdr)
    End Function

    ''' <summary>
    ''' Scrive a LOG il contenuto del DataReader passato come parametro.
    ''' </summary>
    Public Overridable Function Append(ByVal bySeverity As enGlobalLoggerSeverity, ByVal rdr As DbDataReader) As Boolean
      Return Me.Append(String.Empty, bySeverity, rdr)
    End Function

    ''' <summary>
    ''' Scrive a LOG il contenuto del DataReader passato come parametro.
    ''' </summary>
    Public Overridable Function Append(ByVal sTargetArea As String, ByVal bySeverity As enGlobalLoggerSeverity, ByVal rdr As DbDataReader) As Boolean
      ' This overload has no Try and no severity check before Load. Load consumes the reader's
      ' current result set even when the message is later filtered, and exceptions from Load reach
      ' the caller. The table is named after the target area.
      Dim table As New DataTable(sTargetArea)
      table.Load(rdr)
      Return Me.Append(sTargetArea, bySeverity, table, False)
    End Function

#End Region

#Region " Watch Methods "

    ''' <summary>
    ''' Scrive sul LOG un messaggio 'sText' e avvia lo stopwatch associato all'area target
    ''' </summary>
    Public Overridable Function WatchStart(ByVal sTargetArea As String, ByVal sText As String) As Boolean
      Dim sw As Stopwatch = Me.StopWatches(sTargetArea)
      If (sw IsNot Nothing) Then
        ' Only a running watch is restarted from zero. A stopped watch with elapsed time, one
        ' stored through the protected setter, resumes from that time, because Stopwatch.Start
        ' does not clear it.
        If (sw.IsRunning) Then
          sw.Stop()
          sw.Reset()
        End If
        sw.Start()
      End If
      ' The watch starts before logging and regardless of the outcome. The message uses DBGInfo,
      ' so it is dropped when DBGInfo is below MinimalSeverity while the watch still runs.
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.DBGInfo, sText & Environment.NewLine, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Setup ElapsedTimeSpan
    ''' </summary>
    Public Overridable Function WatchElapsedTimeSpan(ByVal sTargetArea As String) As TimeSpan
      Dim ts As TimeSpan
      Dim sw As Stopwatch = Me.StopWatches(sTargetArea)
      If (sw IsNot Nothing) Then
        ' An area never started begins timing here, so a first WatchElapsed without WatchStart
        ' reports nearly zero.
        If Not sw.IsRunning Then sw.Start()
        ts = sw.Elapsed
      Else
        ts = TimeSpan.Zero
      End If
      Return ts
    End Function

    ''' <summary>
    ''' Scrive sul LOG un messaggio 'sText' preceduto dal tempo trascorso dello stopwatch
    ''' </summary>
    Public Overridable Function WatchElapsed(ByVal sTargetArea As String, ByVal sText As String) As Boolean
      Dim ts As TimeSpan = Me.WatchElapsedTimeSpan(sTargetArea)
      Dim sMsg As String = "[{0}] - {1} {2}"
      ' Example output for 1.5 seconds: "[00:00:01.5000000] - Loaded " followed by a line break.
      Return Me.proLog(Now, sTargetArea, enGlobalLoggerSeverity.DBGInfo, String.Format(sMsg, ts.ToString(), sText, Environment.NewLine), Integer.MinValue)
    End Function

    ''' <summary>
    ''' Flush dello stopwatch associato al target area...
    ''' </summary>
    Public Overridable Function WatchStop(ByVal sTargetArea As String) As Boolean
      ' Always True, also when the area had no watch.
      Me.StopWatches(sTargetArea) = Nothing
      Return True
    End Function

    ''' <summary>
    ''' Scrive sul LOG un messaggio 'sText' preceduto dal tempo trascorso dello stopwatch
    ''' Flush dello stopwatch associato al target area...
    ''' </summary>
    Public Overridable Function WatchStop(ByVal sTargetArea As String, ByVal sText As String) As Boolean
      ' The watch is removed only when the elapsed message reached at least one listener.
      ' Otherwise it keeps running and the call returns False.
      If (Me.WatchElapsed(sTargetArea, sText)) Then
        Return Me.WatchStop(sTargetArea)
      Else
        Return False
      End If
    End Function

#End Region

#Region " Clear Methods "

    ''' <summary>
    ''' Invia un segnale 'Reset / Clear' della coda del LOG all'aggretor utilizzato
    ''' </summary>
    Public Overridable Function Clear() As Boolean
      Return Me.Clear(String.Empty)
    End Function

    ''' <summary>
    ''' Invia un segnale 'Reset / Clear' della coda del LOG all'aggretor utilizzato
    ''' </summary>
    Public Overridable Function Clear(ByVal sTargetArea As String) As Boolean
      Dim boReturn As Boolean = False
      Dim iRaised As Integer = 0
      Try
        Dim e As EventArgs = Nothing
        If (Me.lisListeners IsNot Nothing AndAlso Me.lisListeners.Count > 0) Then
          For Each ltn As IGlobalLoggerBaseListener In Me.lisListeners
            ' A listener matches when its TargetArea is empty or contains sTargetArea as a
            ' substring. Every string contains "", so Clear() reaches all listeners. Listener
            ' MinimalSeverity is not consulted for clears.
            If (String.IsNullOrEmpty(ltn.TargetArea) OrElse ltn.TargetArea.Contains(sTargetArea)) Then
              Dim del As EventHandler(Of EventArgs(Of String)) = ltn.LogClearedDelegate
              If (del IsNot Nothing) Then
                If (e Is Nothing) Then e = New EventArgs(Of String)(sTargetArea)
                If (Me.proInvoke(del, e)) Then
                  iRaised += 1
                End If
              End If
            End If
          Next
        End If
      Catch ex As Exception
        boReturn = False
        iRaised = 0
      Finally
        ' True only when at least one clear delegate ran without throwing.
        boReturn = iRaised > 0
      End Try
      Return boReturn
    End Function

#End Region

#Region " ProgressBar Methods "

    ''' <summary>
    ''' Crea una nuova ProgressBar (VuoI bloccare l'utente ?) con titolo 'sTargetArea' e valore massimo 'iMaxValue'.
    ''' </summary>
    ''' <param name="sTargetArea"></param>
    ''' <param name="iMaxValue"></param>
    ''' <returns></returns>
    Public Function PushProgressBar(ByVal sTargetArea As String, ByVal iMaxValue As Integer) As Guid
      Return Me.PushProgressBar(sTargetArea, iMaxValue, String.Empty)
    End Function

    ''' <summary>
    ''' Crea una nuova ProgressBar (VuoI bloccare l'utente ?) con titolo 'sTargetArea' e valore massimo 'iMaxValue'.
    ''' Visualizza contestualmente il messaggio 'sText'
    ''' </summary>
    Public Function PushProgressBar(sTargetArea As String, iMaxValue As Integer, sText As String) As Guid
      ' Item1 is the Guid to pass to LogProgressBar and PopProgressBar. It is Guid.Empty when no
      ' progress listener is subscribed or none has a push delegate.
      Return Me.proProgress(sTargetArea, Guid.Empty, iMaxValue, 0, sText, True).Item1
    End Function

    ''' <summary>
    ''' Incrementa di un valore unitario la ProgressBar associata al valore 'gguid'
    ''' </summary>
    ''' <param name="gGUID"></param>
    ''' <returns></returns>
    Public Function LogProgressBar(ByVal gGUID As Guid, ByVal sText As String) As Boolean
      Return Me.LogProgressBar(gGUID, sText, 0)
    End Function

    ''' <summary>
    ''' Incrementa di 'iIncrementValue' la ProgressBar associata al valore 'gguid'
    ''' </summary>
    ''' <param name="gGUID"></param>
    ''' <param name="iIncrementValue"></param>
    ''' <returns></returns>
    Public Function LogProgressBar(ByVal gGUID As Guid, ByVal sText As String, ByVal iIncrementValue As Integer) As Boolean
      Return Me.LogProgressBar(gGUID, sText, iIncrementValue, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Incrementa di 'iIncrementValue' la ProgressBar associata al valore 'gguid'
    ''' Resetta eventualmente il valore massimo della progress bar.
    ''' </summary>
    ''' <param name="gGUID"></param>
    ''' <param name="iIncrementValue"></param>
    ''' <returns></returns>
    Public Function LogProgressBar(ByVal gGUID As Guid, ByVal sText As String, ByVal iIncrementValue As Integer, ByVal iMaxValue As Integer) As Boolean
      ' Integer.MinValue in iMaxValue is passed unchanged in MaxValue. The shorter overloads use
      ' it when no new maximum is given.
      Return Me.proProgress(String.Empty, gGUID, iMaxValue, iIncrementValue, sText, False).Item2
    End Function

    ''' <summary>
    ''' Setup della ProgressBar nella chiamata 'iniziale (Start)'.
    ''' Questa funzione va utilizzata solo con chiamate dove il parametro 'iMaxValue' è distrinsecamente valorizzato ad un valore
    ''' corretto, ossia diverso dal valore minimo per interi (Integer.MinValue).
    ''' </summary>
    ''' <param name="sTargetArea"></param>
    ''' <param name="sText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LogFirstProgressBar(ByVal sTargetArea As String, ByVal sText As String) As Boolean
      Return Me.LogFirstProgressBar(sTargetArea, sText, 0, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Setup della ProgressBar nella chiamata 'iniziale (Start)'.
    ''' Questa funzione va utilizzata solo con chiamate dove il parametro 'iMaxValue' è distrinsecamente valorizzato ad un valore
    ''' corretto, ossia diverso dal valore minimo per interi (Integer.MinValue).
    ''' </summary>
    ''' <param name="sTargetArea"></param>
    ''' <param name="sText"></param>
    ''' <param name="iIncrementValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LogFirstProgressBar(ByVal sTargetArea As String, ByVal sText As String, ByVal iIncrementValue As Integer) As Boolean
      Return Me.LogFirstProgressBar(sTargetArea, sText, iIncrementValue, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Setup della ProgressBar nella chiamata 'iniziale (Start)'.
    ''' Questa funzione va utilizzata solo con chiamate dove il parametro 'iMaxValue' è distrinsecamente valorizzato ad un valore
    ''' corretto, ossia diverso dal valore minimo per interi (Integer.MinValue).
    ''' </summary>
    ''' <param name="sTargetArea"></param>
    ''' <param name="sText"></param>
    ''' <param name="iIncrementValue"></param>
    ''' <param name="iMaxValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LogFirstProgressBar(ByVal sTargetArea As String, ByVal sText As String, ByVal iIncrementValue As Integer, ByVal iMaxValue As Integer) As Boolean
      Return Me.proProgress(sTargetArea, Guid.Empty, iMaxValue, iIncrementValue, sText, False).Item2
    End Function

    ''' <summary>
    ''' Setup della ProgressBar nella chiamata 'finale (Stop)'.
    ''' Questa funzione va utilizzata solo con chiamate dove il parametro 'iMaxValue' è distrinsecamente valorizzato ad un valore
    ''' corretto, ossia diverso dal valore minimo per interi (Integer.MinValue).
    ''' </summary>
    ''' <param name="sTargetArea"></param>
    ''' <param name="sText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LogLastProgressBar(ByVal sTargetArea As String, ByVal sText As String) As Boolean
      Return Me.LogLastProgressBar(sTargetArea, sText, 0, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Setup della ProgressBar nella chiamata 'finale (Stop)'.
    ''' Questa funzione va utilizzata solo con chiamate dove il parametro 'iMaxValue' è distrinsecamente valorizzato ad un valore
    ''' corretto, ossia diverso dal valore minimo per interi (Integer.MinValue).
    ''' </summary>
    ''' <param name="sTargetArea"></param>
    ''' <param name="sText"></param>
    ''' <param name="iIncrementValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LogLastProgressBar(ByVal sTargetArea As String, ByVal sText As String, ByVal iIncrementValue As Integer) As Boolean
      Return Me.LogLastProgressBar(sTargetArea, sText, iIncrementValue, Integer.MinValue)
    End Function

    ''' <summary>
    ''' Setup della ProgressBar nella chiamata 'finale (Stop)'.
    ''' </summary>
    ''' <param name="sTargetArea"></param>
    ''' <param name="sText"></param>
    ''' <param name="iIncrementValue"></param>
    ''' <param name="iMaxValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LogLastProgressBar(ByVal sTargetArea As String, ByVal sText As String, ByVal iIncrementValue As Integer, ByVal iMaxValue As Integer) As Boolean
      ' This Guid is built from the maximum value of every field and marks the final call.
      ' LogFirstProgressBar passes Guid.Empty, and the other calls pass the Guid from
      ' PushProgressBar, so only the Guid tells the listener which kind of call it is.
      Dim gLast = New Guid(Integer.MaxValue, Short.MaxValue, Short.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue)
      Return Me.proProgress(sTargetArea, gLast, iMaxValue, iIncrementValue, sText, False).Item2
    End Function

    ''' <summary>
    ''' Rimuove la ProgressBar associata al valore 'gguid'
    ''' </summary>
    ''' <param name="gGUID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PopProgressBar(ByVal gGUID As Guid) As Boolean
      Dim boReturn As Boolean = False
      Dim iRaised As Integer = 0
      Try
        ' Traccia l'evento
        If (Me.lisProgressListeners IsNot Nothing AndAlso Me.lisProgressListeners.Count > 0) Then
          '---------------------------------------------------
          ' Inserisce i valori nella lista degli ascoltatori
          '---------------------------------------------------
          Dim e As CancelEventArgs(Of Guid) = Nothing
          For Each ltn As IGlobalLoggerExtendedProgressBarListener In Me.lisProgressListeners
            If (ltn IsNot Nothing) Then
              '' Richiama questo aggiornamento solo per le ProgressBar
              Dim del As EventHandler(Of CancelEventArgs(Of Guid)) = ltn.PopEventProgressBarDelegate()

              '' Verifica il delegate da richiamare
              If (del IsNot Nothing) Then
                '' Istanzia l'oggetto solo in caso di più listeners
                If (e Is Nothing) Then e = New CancelEventArgs(Of Guid)(gGUID)

                ' Lancia il notify
                e.Cancel = False
                ' This delegate is called directly rather than through proInvoke. An exception
                ' from one listener stops the loop, skips the remaining listeners and makes the
                ' whole call return False. Cancel is reset before each call because the args are
                ' shared, and a listener that sets Cancel is not counted.
                del.Invoke(Me, e)

                ' Incrementa i contatori se l'evento veniva raised correttamente
                If (Not e.Cancel) Then iRaised += 1
              End If
            End If
          Next
        End If
      Catch ex As Exception
        boReturn = False
        iRaised = 0
      Finally
        boReturn = iRaised > 0
      End Try
      Return boReturn
    End Function

#End Region

#Region " Suscribe / UnSuscribe Methods "

    ''' <summary>
    ''' Avvisa il logger che una nuova 'listener' è ora pronta a ricevere messaggi.
    ''' Ritorna un valore BOOLEANO associato al buon esito/insuccesso dell'aggiunta alla lista degli ascoltatori
    ''' </summary>
    Public Overridable Function Subscribe(ByVal listener As IGlobalLoggerBaseListener) As Boolean
      If (listener Is Nothing) Then
        Throw New ArgumentNullException("listener")
      End If

      ' Inserisce il listener nella lista degli elementi in ascolto per inserimento valori ProgressBar
      If (TypeOf listener Is IGlobalLoggerExtendedProgressBarListener) Then
        ' A progress-capable listener goes into both lists, so it also receives ordinary log
        ' messages. Contains keeps duplicates out of both lists.
        If (Not Me.ProgressListeners.Contains(CType(listener, IGlobalLoggerExtendedProgressBarListener))) Then
          Me.ProgressListeners.Add(CType(listener, IGlobalLoggerExtendedProgressBarListener))
        End If
      End If

      ' Inserisce il listener nella lista degli elementi in ascolto per inserimento valori
      If (Not Me.Listeners.Contains(listener)) Then
        ' Returns True for any non-null listener, including one already subscribed.
        Me.Listeners.Add(listener)
      End If

      ' Ritorna il risultato dell'operazione
      Return True
    End Function

    ''' <summary>
    ''' Avvisa il logger che una 'listener' non è più pronta a ricevere messaggi.
    ''' La listener viene rimossa correttamente dalla lista degli ascoltatori.
    ''' Ritorna un valore BOOLEANO associato al buon esito/insuccesso della rimozione dalla lista degli ascoltatori
    ''' </summary>
    Public Overridable Function UnSubscribe(ByVal listener As IGlobalLoggerBaseListener) As Boolean
      ' The result reflects only the main list. A listener found in neither list gives False.
      Dim boReturn As Boolean = False
      If (listener IsNot Nothing) Then
        ' Rimuove il listener dalla lista degli elementi in ascolto per inserimento valori ProgressBar
        If (TypeOf listener Is IGlobalLoggerExtendedProgressBarListener) Then
          If (Me.ProgressListeners.Contains(CType(listener, IGlobalLoggerExtendedProgressBarListener))) Then
            Me.ProgressListeners.Remove(CType(listener, IGlobalLoggerExtendedProgressBarListener))
          End If
        End If

        '' Rimuove il listener dalla lista degli elementi in ascolto per inserimento valori
        If (Me.Listeners.Contains(listener)) Then
          Me.Listeners.Remove(listener)
          boReturn = True
        End If
      End If
      Return boReturn
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Implementa l'inserimento di un messaggio all'interno della coda tramite il raising degli eventi
    ''' </summary>
    Protected Overridable Function proLog(ByVal dtTimeStamp As DateTime,
                                          ByVal sTargetArea As String,
                                          ByVal bySeverity As enGlobalLoggerSeverity,
                                          ByVal sText As String,
                                          ByVal iIndexPosition As Integer) As Boolean
      ' This overload fills in Me.FormatMask. The six-argument overload, called with String.Empty,
      ' sends sText unformatted even to listeners with ApplyFormatMask set. As a result, the plain
      ' Insert, Append, InsertFormat and AppendFormat overloads and the text-less Line overloads
      ' ignore FormatMask, while the Line overloads that take text and the FormatLine overloads
      ' apply it.
      Return proLog(dtTimeStamp, sTargetArea, bySeverity, sText, Me.FormatMask, iIndexPosition)
    End Function

    ''' <summary>
    ''' Implementa l'inserimento di un messaggio all'interno della coda tramite il raising degli eventi
    ''' </summary>
    Protected Overridable Function proLog(ByVal dtTimeStamp As DateTime,
                                          ByVal sTargetArea As String,
                                          ByVal bySeverity As enGlobalLoggerSeverity,
                                          ByVal sText As String,
                                          ByVal sMask As String,
                                          ByVal iIndexPosition As Integer) As Boolean
      ' The severity filter runs before Trace.Write, so filtered messages never reach Trace. Every
      ' message that passes is traced with its raw text, even when no listener is subscribed or
      ' matched. lisListeners is read directly, so logging never allocates the list.
      Dim boReturn As Boolean = False, iRaised As Integer = 0, sMessage As String = String.Empty

      ' Scarta le chiamate di inserimento effettuate con severità minore di quella minima
      If (bySeverity < Me.MinimalSeverity) Then Return False

      '-----------------------------------------------
      ' TRACE
      '-----------------------------------------------
      Trace.Write(sText)

      '--------------------------------------------------------------
      ' Traccia l'evento nei listeners con severità consentita
      '--------------------------------------------------------------
      Try
        Dim esMain As EventArgs(Of String) = Nothing,
            eMain As ExtendedLogEventArgs = Nothing

        ' Controlla la presenza di listeners
        If (Me.lisListeners IsNot Nothing AndAlso Me.lisListeners.Count > 0) Then
          '' Inserisce i valori nella lista degli ascoltatori
          For Each ltn As IGlobalLoggerBaseListener In Me.lisListeners
            ' Manage the first condition
            If (ltn Is Nothing OrElse ltn.MinimalSeverity > bySeverity) Then
              ' SKIP: listener è NULLO oppure la severità settata in minimalSeverity del listener è maggiore della severità dell'evento
              Continue For
            End If

            ' Eseguire solo se le stringhe associate all'area dele forme "Pippo;Pluto"
            If (Not String.IsNullOrEmpty(ltn.TargetArea)) Then
              ' A listener area that contains ";" is split into pieces, and the listener matches
              ' if any piece matches. An event area without ";" must equal a piece exactly, while
              ' an event area with ";" only has to contain the piece as a substring. For example,
              ' listener "Db;Ui" receives events "Db" and "Exception;App.DbLoader.Run" but not
              ' event "Dbx". A listener area without ";" must equal an event area without ";", or
              ' be a substring of an event area with ";". An empty listener area receives every
              ' area. An event with an empty area reaches only listeners whose area is empty.
              If (ltn.TargetArea.Contains(";")) Then
                ' Imposta la variabile al valore di FALSE
                Dim boMatch As Boolean = False

                '' Crea un array di strining splittando per ";"
                Dim sTargetAreaListeners As String() = ltn.TargetArea.Split(";", 16, StringSplitOptions.RemoveEmptyEntries)
                ' Split keeps at most 16 pieces, so from the sixteenth area on, the remaining text
                ' stays in one piece, separators included, and is compared as a whole.
                For Each sListener As String In sTargetAreaListeners
                  '' Inserisce a LOG se la stringa dell'evento non contiene il separatore ";"
                  If Not sTargetArea.Contains(";") Then
                    boMatch = sListener = sTargetArea
                  Else
                    '' - Inserisce a LOG se la stringa dell'evento contiene solo alcuni elementi della stringa del listener
                    '' - Inserisce a LOG se la stringa dell'evento è presente della stringa del listener in qualsiasi punto
                    boMatch = sTargetArea.Contains(sListener)
                  End If

                  ' Manage the first condition
                  If (boMatch) Then
                    ' OK: almeno un elemento del target ricevuto nell'evento è presente nella collezione dei targets del listener
                    Exit For
                  End If
                Next

                ' Manage the second condition
                If (Not boMatch) Then
                  Continue For
                End If
              Else
                '' Compare the target list WITHOUT separator (;)
                If (Not sTargetArea.Contains(";") AndAlso (ltn.TargetArea <> sTargetArea)) Then
                  ' SKIP: evento senza token ";" e area di ricerca completamente diversa da quella associata al listener 
                  Continue For
                End If

                '' Compare the target list WITH separator (;)
                If (sTargetArea.Contains(";") AndAlso (Not sTargetArea.Contains(ltn.TargetArea))) Then
                  ' SKIP: evento con token ";" e area di ricerca di cui almeno un elemento non è associato a quella del listener
                  Continue For
                End If
              End If
            End If

            '-------------------------------------------------------------------------------
            ' Il listener è presente nell'area di interesse dell'evento. 
            '-------------------------------------------------------------------------------
            ' Esegui il raising dell'evento se il parametro NON È NULLO
            If TypeOf ltn Is IGlobalLoggerSimplyListener Then
              ' A listener implementing both the simple and the extended interface passes through
              ' both branches, so it is invoked twice and counted twice.
              Dim lsimp As IGlobalLoggerSimplyListener = CType(ltn, IGlobalLoggerSimplyListener)

              ' Recupera il raising del delegate associato al listener
              Dim del As LogEventTriggeredEventHandler(Of EventArgs(Of String)) = lsimp.LogEventTriggeredDelegate

              ' Listener classico
              If (del IsNot Nothing) Then
                '' Setup della stringa formattata SOLO in presenza di uno o più listeners
                If (lsimp.ApplyFormatMask) Then
                  '' Serve il setup della stringa formattata SOLO in presenza di uno o più listeners
                  If (String.IsNullOrEmpty(sMessage)) Then
                    ' sMessage is built at most once per call and reused by the later listeners.
                    ' The mask receives {0} timestamp, {1} severity as Byte, {2} severity enum,
                    ' {3} target area and {4} text. With "{0,-23}# {3,-15}| {4}" the timestamp is
                    ' padded to 23 characters and the area to 15. A mask that String.Format
                    ' rejects, or a severity outside the Byte range for CByte, throws into the
                    ' Catch below.
                    sMessage = If(String.IsNullOrEmpty(sMask), sText, String.Format(sMask, dtTimeStamp, CByte(bySeverity), bySeverity, sTargetArea, sText))
                  End If

                  '' Setup dell'argomento: istanza condivisa rispetto all'istanza di riga
                  If (esMain Is Nothing OrElse esMain.Value <> sMessage) Then
                    ' The same args instance is handed to consecutive listeners. It is rebuilt
                    ' only when the text differs, which happens when formatted and unformatted
                    ' listeners alternate.
                    esMain = New EventArgs(Of String)(sMessage)
                  End If

                  ' Insert of a string formatted message
                  If (Me.proInvoke(del, esMain)) Then
                    iRaised += 1
                  End If
                Else
                  '' Setup dell'argomento: istanza condivisa rispetto all'istanza di riga
                  If (esMain Is Nothing OrElse esMain.Value <> sText) Then
                    esMain = New EventArgs(Of String)(sText)
                  End If

                  ' Insert of a unstring formatted message
                  If (Me.proInvoke(del, esMain)) Then
                    iRaised += 1
                  End If
                End If
              End If
            End If

            ' Esegui il raising dell'evento se il parametro NON È NULLO
            If TypeOf ltn Is IGlobalLoggerExtendedListener Then
              Dim lext As IGlobalLoggerExtendedListener = CType(ltn, IGlobalLoggerExtendedListener)

              ' list iteration must transform polymorphic call to concrete call
              Dim del As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) = lext.LogEventTriggeredDelegate

              '' Listener classico
              If (del IsNot Nothing) Then
                '' Serve il setup della stringa formattata SOLO in presenza di uno o più listeners
                If (String.IsNullOrEmpty(sMessage)) Then
                  sMessage = If(String.IsNullOrEmpty(sMask), sText, String.Format(sMask, dtTimeStamp, CByte(bySeverity), bySeverity, sTargetArea, sText))
                End If

                '' Setup dell'argomento: istanza condivisa rispetto all'istanza di riga
                If (eMain Is Nothing) Then
                  ' One ExtendedLogEventArgs is created per call and the same instance reaches
                  ' every extended listener, so a change made by one listener is seen by the next.
                  ' It carries the raw sText and the formatted sMessage separately, plus
                  ' iIndexPosition.
                  eMain = New ExtendedLogEventArgs(dtTimeStamp, sTargetArea, bySeverity, sText, sMessage, iIndexPosition)
                End If

                ' INSERIMENTO: invio delle informazioni separatamente...
                If (Me.proInvoke(del, eMain)) Then
                  iRaised += 1
                End If
              End If
            End If
          Next
        End If

      Catch ex As Exception
        boReturn = False
        iRaised = 0
      Finally
        ' The result is True only when at least one delegate ran without throwing. The Catch
        ' zeroes the counter, so an error in matching or formatting reports False even if earlier
        ' listeners already got the message, and listeners later in the list are not reached.
        boReturn = iRaised > 0
      End Try

      Return boReturn
    End Function

    ''' <summary>
    ''' Implementa il Setup di una progress bar associata al valore gguid
    ''' Va impostata l'area target correttamente per entrambe le chiamate, prima dell'invio della chiamata in Me.lisProgressListeners
    ''' Ritorna un oggetto TUPLE formato da un valore Guid e da un valore Boolean
    ''' </summary>
    Protected Overridable Function proProgress(ByVal sTargetArea As String,
                                               ByVal gGUID As Guid,
                                               ByVal iMaxValue As Integer,
                                               ByVal iIncrementValue As Integer,
                                               ByVal sText As String,
                                               ByVal boCreate As Boolean) As Tuple(Of Guid, Boolean)

      Dim boReturn As Boolean = False, gReturn As Guid = Guid.Empty, iRaised As Integer = 0
      Try
        ' Traccia l'evento
        If (Me.lisProgressListeners IsNot Nothing AndAlso Me.lisProgressListeners.Count > 0) Then
          '---------------------------------------------------
          ' Inserisce i valori nella lista degli ascoltatori
          '---------------------------------------------------
          Dim e As ProgressBarLogEventArgs = Nothing
          ' Unlike proLog, area filtering here is skipped when either the call's area or the
          ' listener's area is empty. LogProgressBar passes String.Empty, so it reaches every
          ' progress listener whose delegate is set. The null check on ltn is here, not in the
          ' matching code.
          For Each ltn As IGlobalLoggerExtendedProgressBarListener In Me.lisProgressListeners
            If (ltn IsNot Nothing) Then
              '' Richiama questo aggiornamento solo per le ProgressBar
              Dim del As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs) = If(boCreate, ltn.PushEventProgressBarDelegate(), ltn.LogEventProgressBarDelegate())

              '-------------------------------------------------------------------------------
              ' Il listener è presente nell'area di interesse dell'evento. 
              '-------------------------------------------------------------------------------
              ' Esegui il raising dell'evento se il parametro NON È NULLO
              If (del IsNot Nothing) Then
                ' Eseguire solo se le stringhe associate all'area delle forme "Pippo;Pluto"
                If (Not String.IsNullOrEmpty(sTargetArea) AndAlso Not String.IsNullOrEmpty(ltn.TargetArea)) Then
                  '' Verifica la presenza del carattere separatore
                  If (ltn.TargetArea.Contains(";")) Then
                    '' Imposta la variabile al valore di FALSE
                    Dim boMatch As Boolean = False

                    '' Crea un array di strining splittando per ";"
                    Dim sTargetAreaListeners As String() = ltn.TargetArea.Split(";", 16, StringSplitOptions.RemoveEmptyEntries)
                    For Each sListener As String In sTargetAreaListeners
                      '' Inserisce a LOG se la stringa dell'evento non contiene il separatore ";"
                      If Not sTargetArea.Contains(";") Then
                        boMatch = sListener = sTargetArea
                      Else
                        '' - Inserisce a LOG se la stringa dell'evento contiene solo alcuni elementi della stringa del listener
                        '' - Inserisce a LOG se la stringa dell'evento è presente della stringa del listener in qualsiasi punto
                        boMatch = sTargetArea.Contains(sListener)
                      End If

                      ' Manage the first condition
                      If (boMatch) Then
                        ' OK: almeno un elemento del target ricevuto nell'evento è presente nella collezione dei targets del listener
                        Exit For
                      End If
                    Next

                    ' Manage the second condition
                    If (Not boMatch) Then
                      Continue For
                    End If
                  Else
                    '' Compare the target list WITHOUT separator (;)
                    If (Not sTargetArea.Contains(";") AndAlso (ltn.TargetArea <> sTargetArea)) Then
                      ' SKIP: evento senza token ";" e area di ricerca completamente diversa da quella associata al listener 
                      Continue For
                    End If

                    '' Compare the target list WITH separator (;)
                    If (sTargetArea.Contains(";") AndAlso (Not sTargetArea.Contains(ltn.TargetArea))) Then
                      ' SKIP: evento con token ";" e area di ricerca di cui almeno un elemento non è associato a quella del listener
                      Continue For
                    End If
                  End If
                End If

                '' Serve il setup della stringa formattata SOLO in presenza di uno o più listeners
                gReturn = If(boCreate, Guid.NewGuid(), gGUID)

                '' Crea un oggetto tipizzato e settalo (evita la multideclaration nella chiamata)
                e = New ProgressBarLogEventArgs(gReturn, sTargetArea)
                ' gReturn is assigned just above, inside the loop. With boCreate every matching
                ' listener gets its own new Guid, and the tuple returns the one given to the last
                ' matching listener. With no listener matched, Item1 is Guid.Empty and Item2 is
                ' False.
                e.IncrementValue = iIncrementValue
                e.MaxValue = iMaxValue
                e.Text = sText

                ' Invia le info separatamente dal GlobalLogger
                If (Me.proInvoke(del, e)) Then
                  iRaised += 1
                End If
              End If
            End If
          Next
        End If
      Catch ex As Exception
        boReturn = False
        iRaised = 0
      Finally
        boReturn = iRaised > 0
      End Try
      Return New Tuple(Of Guid, Boolean)(gReturn, boReturn)
    End Function

    ''' <summary>
    ''' Implementa il precalling prima del raising di un evento
    ''' Ritorna TRUE o FALSE nell'eventualità di eccezioni.
    ''' </summary>
    Protected Overridable Function proInvoke(ByVal del As EventHandler(Of EventArgs(Of String)), ByVal args As EventArgs(Of String)) As Boolean
      Return proInvoke(del, args, False)
    End Function

    ''' <summary>
    ''' Implementa il precalling prima del raising di un evento
    ''' Ritorna TRUE o FALSE nell'eventualità di eccezioni.
    ''' </summary>
    Protected Overridable Function proInvoke(ByVal del As EventHandler(Of EventArgs(Of String)), ByVal args As EventArgs(Of String), ByVal throwIfError As Boolean) As Boolean
      ' With throwIfError False, the filter swallows any exception from the delegate and the call
      ' reports False. With True, the exception reaches the caller.
      Dim boReturn As Boolean = False
      Try
        del.Invoke(Me, args)
        boReturn = True
      Catch ex As Exception When (Not throwIfError)
        boReturn = False
      End Try
      Return boReturn
    End Function

    ''' <summary>
    ''' Implementa il precalling prima del raising di un evento
    ''' Ritorna TRUE o FALSE nell'eventualità di eccezioni.
    ''' </summary>
    Protected Overridable Function proInvoke(ByVal del As LogEventTriggeredEventHandler(Of EventArgs(Of String)), ByVal args As EventArgs) As Boolean
      Return proInvoke(del, args, False)
    End Function

    ''' <summary>
    ''' Implementa il precalling prima del raising di un evento
    ''' Ritorna TRUE o FALSE nell'eventualità di eccezioni.
    ''' </summary>
    Protected Overridable Function proInvoke(ByVal del As LogEventTriggeredEventHandler(Of EventArgs(Of String)), ByVal args As EventArgs, ByVal throwIfError As Boolean) As Boolean
      Dim boReturn As Boolean = False
      Try
        ' CType on args throws InvalidCastException for the wrong runtime type. Inside the Try,
        ' that counts as a failed invoke when throwIfError is False.
        del.Invoke(Me, CType(args, EventArgs(Of String)))
        boReturn = True
      Catch ex As Exception When (Not throwIfError)
        boReturn = False
      End Try
      Return boReturn
    End Function

    ''' <summary>
    ''' Implementa il precalling prima del raising di un evento
    ''' Ritorna TRUE o FALSE nell'eventualità di eccezioni.
    ''' </summary>
    Protected Overridable Function proInvoke(ByVal del As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs), ByVal args As EventArgs) As Boolean
      Return proInvoke(del, args, False)
    End Function

    ''' <summary>
    ''' Implementa il precalling prima del raising di un evento
    ''' Ritorna TRUE o FALSE nell'eventualità di eccezioni.
    ''' </summary>
    Protected Overridable Function proInvoke(ByVal del As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs), ByVal args As EventArgs, ByVal throwIfError As Boolean) As Boolean
      Dim boReturn As Boolean = False
      Try
        del.Invoke(Me, CType(args, ExtendedLogEventArgs))
        boReturn = True
      Catch ex As Exception When (Not throwIfError)
        boReturn = False
      End Try
      Return boReturn
    End Function

    ''' <summary>
    ''' Implementa il precalling prima del raising di un evento
    ''' Ritorna TRUE o FALSE nell'eventualità di eccezioni.
    ''' </summary>
    Protected Overridable Function proInvoke(ByVal del As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs), ByVal args As EventArgs) As Boolean
      Return proInvoke(del, args, False)
    End Function

    ''' <summary>
    ''' Implementa il precalling prima del raising di un evento
    ''' Ritorna TRUE o FALSE nell'eventualità di eccezioni.
    ''' </summary>
    Protected Overridable Function proInvoke(ByVal del As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs), ByVal args As EventArgs, ByVal throwIfError As Boolean) As Boolean
      Dim boReturn As Boolean = False
      Try
        del.Invoke(Me, CType(args, ProgressBarLogEventArgs))
        boReturn = True
      Catch ex As Exception When (Not throwIfError)
        boReturn = False
      End Try
      Return boReturn
    End Function

    ''' <summary>
    ''' Implementa la ricerca della nomenclatura 'Nome.Metodo()' a partire dallo sTack.
    ''' </summary>
    Protected Overridable Function proGetDefaultTargetArea() As String
      '------------------------------------------------------------------------
      ' Analisi dello stack e dedizione dell'area di LOG di default
      '------------------------------------------------------------------------
      Dim sRet As String = String.Empty
      Try
        ' Recupera informazioni complete dello stack di chiamate
        Dim stackStack As New StackTrace
        Dim sTmpClass As String = String.Empty,
              sTmpMethod As String = String.Empty

        ' Discrimina la chiamata effettiva verso il caricatore
        Dim frameHead As StackFrame,
            metBase As System.Reflection.MethodBase
        ' Frame 0 is this method. The walk stops at the first frame whose declaring type's simple
        ' name is not "clGlobalLogger". A subclass has another name, so its own methods count as
        ' the caller. The result looks like "frmMain.btnLoad_Click".
        For i As Integer = 0 To stackStack.FrameCount
          ' Recupera dati e metodo
          frameHead = stackStack.GetFrame(i)
          metBase = frameHead.GetMethod()

          '' Recupera i dati e popola area e sotto-area
          sTmpClass = metBase.DeclaringType.Name
          If sTmpClass <> "clGlobalLogger" Then
            ' Recupera dati
            sTmpMethod = metBase.Name

            ' Manage the exit here.. 
            Exit For
          End If
        Next

        '' Setup del valore di area da utilizzare
        sRet = String.Format("{0}.{1}", sTmpClass, sTmpMethod)
      Catch ex As Exception
        ' Any failure, such as a frame without a DeclaringType, ends up as "<unknown>" through
        ' Finally.
        sRet = String.Empty
      Finally
        ' Assegna il valore "unknown" se sRet è vuoto
        If (String.IsNullOrEmpty(sRet)) Then sRet = "<unknown>"
      End Try
      Return sRet
    End Function

#End Region

  End Class

End Namespace
