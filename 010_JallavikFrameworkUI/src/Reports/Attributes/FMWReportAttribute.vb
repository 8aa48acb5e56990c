Option Explicit On
Option Infer Off
Option Strict On

Namespace Reports.Attributes
    ''' <summary>
    ''' Attributo di configurazione per l'associazione di report Crystal in Report Manager
    ''' </summary>
    <AttributeUsage(AttributeTargets.[Class] Or AttributeTargets.Struct, Inherited:=True, AllowMultiple:=True)>
    Public Class FMWReportAttribute
        Inherits Attribute
        Implements IComparable(Of FMWReportAttribute)

#Region "Private variables"

        ''' <summary>
        ''' Valore di <see cref="DBVersionRequired">DBVersionRequired</see>
        ''' </summary>
        Private iDBVersionRequired As Integer

        ''' <summary>
        ''' Valore di <see cref="RecordSelectionFormula">RecordSelectionFormula</see>
        ''' </summary>
        Private sRecordSelectionFormula As String

        ''' <summary>
        ''' Valore di <see cref="ReportClassName">ReportClassName</see>
        ''' </summary>
        Private sReportClassName As String

        ''' <summary>
        ''' Valore di <see cref="ReportDefaultFileName">ReportDefaultFileName</see>
        ''' </summary>
        Private sReportDefaultFileName As String

        ''' <summary>
        ''' Valore di <see cref="ReportDescription">ReportDescription</see>
        ''' </summary>
        Private sReportDescription As String

        ''' <summary>
        ''' Valore di <see cref="ReportLocalisation">ReportLocalisation</see>
        ''' </summary>
        Private sReportLocalisation As String

        ''' <summary>
        ''' Valore di <see cref="ReportObject">ReportObject</see>
        ''' </summary>
        Private sReportObject As String

        ''' <summary>
        ''' Valore di <see cref="ReportOverride">ReportOverride</see>
        ''' </summary>
        Private boReportOverride As Boolean

        ''' <summary>
        ''' Valore di <see cref="ReportPreview">ReportPreview</see>
        ''' </summary>
        Private sReportPreview As String

        ''' <summary>
        ''' Valore di <see cref="ReportTitle">ReportTitle</see>
        ''' </summary>
        Private sReportTitle As String

        ''' <summary>
        ''' Valore di <see cref="ReportDefaultOrder">ReportDefaultOrder</see>
        ''' </summary>
        Private iReportDefaultOrder As Integer

#End Region

#Region "Properties"

        ''' <summary>
        ''' Versione meta dati richiesta
        ''' </summary>
        Public Overridable Property DBVersionRequired() As Integer
            Get
                Return iDBVersionRequired
            End Get
            Protected Set(ByVal value As Integer)
                ' The setter is Protected, so in an attribute declaration this value can only come
                ' from a constructor argument; named arguments need a public writable property.
                ' The same holds for every property here except ReportDefaultOrder.
                iDBVersionRequired = value
            End Set
        End Property

        ''' <summary>
        ''' Formula usata per l'identificazione dei dati da visualizzare
        ''' </summary>
        ''' <remarks>
        ''' Non sono stati usati <c>@Fbn</c> per specificare i nomi delle funzioni in quanto questo
        ''' collegamento massivo si rivela più veloce.<br />
        ''' Lo svantaggio implicito è che sarà più complesso gestire
        ''' le modifiche.
        ''' </remarks>
        Public Overridable Property RecordSelectionFormula() As String
            Get
                Return sRecordSelectionFormula
            End Get
            Protected Set(ByVal value As String)
                sRecordSelectionFormula = value
            End Set
        End Property

        ''' <summary>
        ''' Nome della classe di estrazione dati
        ''' </summary>
        Public Overridable Property ReportClassName() As String
            Get
                Return sReportClassName
            End Get
            Protected Set(ByVal value As String)
                sReportClassName = value
            End Set
        End Property

        ''' <summary>
        ''' Nome del file delle personalizzazioni
        ''' </summary>
        Public Overridable Property ReportDefaultFileName() As String
            Get
                Return sReportDefaultFileName
            End Get
            Protected Set(ByVal value As String)
                sReportDefaultFileName = value
            End Set
        End Property

        ''' <summary>
        ''' Descrizione del report
        ''' </summary>
        Public Overridable Property ReportDescription() As String
            Get
                Return sReportDescription
            End Get
            Protected Set(ByVal value As String)
                sReportDescription = value
            End Set
        End Property

        ''' <summary>
        ''' Localizzazione del report nella struttura Report Manager
        ''' </summary>
        Public Overridable Property ReportLocalisation() As String
            Get
                Return sReportLocalisation
            End Get
            Protected Set(ByVal value As String)
                sReportLocalisation = value
            End Set
        End Property

        ''' <summary>
        ''' Oggetto del report. Nel caso in cui siano estratte proprietà temporanee diventa il temporaneo
        ''' </summary>
        ''' <remarks>
        ''' E' possibili usare <c>[KRPT]</c> per indicare il <c>Report Manager</c><br />
        ''' Si tratta ovviamente del nome fisico del <c>Table Object</c>
        ''' </remarks>
        Public Overridable Property ReportObject() As String
            Get
                ' This property is Overridable, so a derived attribute that overrides this getter
                ' also changes the ordering done by CompareTo.
                Return sReportObject
            End Get
            Protected Set(ByVal value As String)
                sReportObject = value
            End Set
        End Property

        ''' <summary>
        ''' <c>True</c> se il report è interessato da un'espansione
        ''' </summary>
        Public Overridable Property ReportOverride() As Boolean
            Get
                Return boReportOverride
            End Get
            Protected Set(ByVal value As Boolean)
                boReportOverride = value
            End Set
        End Property

        ''' <summary>
        ''' Percorso del report manager per individuare l'immagine che rappresenta l'anteprima.<br />
        ''' La definizione è relativa al percorso di base per le immagini di anteprima dei report.
        ''' </summary>
        Public Overridable Property ReportPreview() As String
            Get
                Return sReportPreview
            End Get
            Protected Set(ByVal value As String)
                sReportPreview = value
            End Set
        End Property

        ''' <summary>
        ''' Titolo del report
        ''' </summary>
        Public Overridable Property ReportTitle() As String
            Get
                Return sReportTitle
            End Get
            Protected Set(ByVal value As String)
                sReportTitle = value
            End Set
        End Property

        ''' <summary>
        ''' Ordine per il report
        ''' </summary>
        Public Overridable Property ReportDefaultOrder() As Integer
            Get
                Return iReportDefaultOrder
            End Get
            Set(ByVal value As Integer)
                ' The setter is Public, so a declaration may also give ReportDefaultOrder as a
                ' named argument. Named arguments are applied after the constructor and replace
                ' the value it stored. No range is enforced here; any Integer is kept.
                iReportDefaultOrder = value
            End Set
        End Property

#End Region

#Region "Protected Constructor"

        ''' <summary>
        ''' Inizializza una nuova istanza della classe <see cref="FMWReportAttribute">FMWReportAttribute</see>
        ''' </summary>
        ''' <remarks>
        ''' Questo costruttore è segnato come <c>Protected</c> proprio perchè
        ''' <b>non deve essere accessibile all'utente</b>.
        ''' Il costruttore è usato principalmente dalla <c>class factory (fabbrica di classi)</c>
        ''' </remarks>
        Protected Sub New()
            '
            ' ...........................................................................
            ' costruttore di default
            ' ...........................................................................
            '
            MyBase.New()
            '
            ' impostazione torna valori standard in assenza di parametri
            '
            boReportOverride = False
            ' These are the defaults used when a constructor omits values: no override, version 0,
            ' order 0 and empty strings. This constructor is Protected, so it cannot be used in an
            ' attribute declaration, only by derived classes.
            iDBVersionRequired = 0
            sReportClassName = String.Empty
            sReportObject = String.Empty
            sReportTitle = String.Empty
            sReportDescription = String.Empty
            sReportPreview = String.Empty
            sRecordSelectionFormula = String.Empty
            sReportDefaultFileName = String.Empty
            sReportLocalisation = String.Empty
            iReportDefaultOrder = 0

        End Sub

#End Region

#Region "Public Constructors"

        ''' <summary>
        ''' Inizializza una nuova istanza della classe <see cref="FMWReportAttribute">FMWReportAttribute</see>
        ''' </summary>
        ''' <param name="ClassName">Nome della classe di estrazione dati</param>
        ''' <param name="Object">Nome dell'oggetto di estrazione dei dati</param>
        ''' <param name="Title">Titolo da visualizzare nel report preview</param>
        ''' <param name="Description">Descrizione da mostrare nel report preview</param>
        ''' <param name="Preview">Nome del file, nella cartella di anteprime predefinita che contiene l'immagine da visualizzare nel report preview</param>
        ''' <param name="SelectionFormula">Formula per la selezione dei dati per il report</param>
        ''' <param name="DefaultFileName">Nome del file che contiene le personalizzazioni da usare&nbsp;come default</param>
        ''' <param name="Localisation">Composizione gerarchica del report all'interno del report manager</param>
        ''' <remarks>
        ''' <b>Deve essere accessibile all'utente</b>
        ''' <para>
        ''' <b>Attenzione</b> il parametro <c>Locazione</c> è formattato gerarchicamente separatore <c>|</c>
        ''' </para>
        ''' </remarks>
        Public Sub New(ByVal ClassName As String, ByVal [Object] As String, ByVal Title As String, ByVal Description As String, ByVal Preview As String, Optional ByVal SelectionFormula As String = "", Optional ByVal DefaultFileName As String = "", Optional ByVal Localisation As String = "")
            '
            ' chiamata al costruttore esteso
            '
            Me.New(False, 0, ClassName, [Object], Title, Description, Preview, SelectionFormula, DefaultFileName, Localisation, 0)
        End Sub

        ''' <summary>
        ''' Inizializza una nuova istanza della classe <see cref="FMWReportAttribute">FMWReportAttribute</see>
        ''' </summary>
        ''' <param name="ClassName">Nome della classe di estrazione dati</param>
        ''' <param name="Object">Nome dell'oggetto di estrazione dei dati</param>
        ''' <param name="Title">Titolo da visualizzare nel report preview</param>
        ''' <param name="Description">Descrizione da mostrare nel report preview</param>
        ''' <param name="Preview">Nome del file, nella cartella di anteprime predefinita che contiene l'immagine da visualizzare nel report preview</param>
        ''' <param name="SelectionFormula">Formula per la selezione dei dati per il report</param>
        ''' <param name="DefaultFileName">Nome del file che contiene le personalizzazioni da usare&nbsp;come default</param>
        ''' <param name="Localisation">Composizione gerarchica del report all'interno del report manager</param>
        ''' <param name="DefaultOrder">Ordine predefinito per la visualizzazione.</param>
        ''' <remarks>
        ''' <b>Deve essere accessibile all'utente</b>
        ''' <para>
        ''' <b>Attenzione</b> il parametro <c>Locazione</c> è formattato gerarchicamente separatore <c>|</c>
        ''' </para>
        ''' <para>
        ''' Il parametro DefaultOrder specifica un ordine specifidfico per l'ordinamento del report. Lo stesso valore deve essere specifidfic
        ''' nella risorsa .resx per la traduzione. In questo modo il report Manager li ordinerà automaticamente.
        ''' Il valore di default dovrà essere 0. Nel caso di valori specifici si potrà andare da 100 a 999.
        ''' Per EasyIdeas si useranno sempre valori &lt; 100 .
        ''' </para>
        ''' </remarks>
        Public Sub New(ByVal ClassName As String, ByVal [Object] As String, ByVal Title As String, ByVal Description As String, ByVal Preview As String, ByVal SelectionFormula As String, ByVal DefaultFileName As String, ByVal Localisation As String, ByVal DefaultOrder As Integer)
            '
            ' chiamata al costruttore esteso
            '
            Me.New(False, 0, ClassName, [Object], Title, Description, Preview, SelectionFormula, DefaultFileName, Localisation, DefaultOrder)
        End Sub


        ''' <summary>
        ''' Inizializza una nuova istanza della classe <see cref="FMWReportAttribute">FMWReportAttribute</see>
        ''' </summary>
        ''' <param name="DBVersionRequired">Versione meta dati necessaria</param>
        ''' <param name="ClassName">Nome della classe di estrazione dati</param>
        ''' <param name="Object">Nome dell'oggetto di estrazione dei dati</param>
        ''' <param name="Title">Titolo da visualizzare nel report preview</param>
        ''' <param name="Description">Descrizione da mostrare nel report preview</param>
        ''' <param name="Preview">Nome del file, nella cartella di anteprime predefinita che contiene l'immagine da visualizzare nel report preview</param>
        ''' <param name="SelectionFormula">Formula per la selezione dei dati per il report</param>
        ''' <param name="DefaultFileName">Nome del file che contiene le personalizzazioni da usare&nbsp;come default</param>
        ''' <param name="Localisation">Composizione gerarchica del report all'interno del report manager</param>
        ''' <remarks>
        ''' <b>Deve essere accessibile all'utente</b>
        ''' <para>
        ''' <b>Attenzione</b> il parametro <c>Locazione</c> è formattato gerarchicamente separatore <c>|</c>
        ''' </para>
        ''' </remarks>
        Public Sub New(ByVal DBVersionRequired As Integer, ByVal ClassName As String, ByVal [Object] As String, ByVal Title As String, ByVal Description As String, ByVal Preview As String, Optional ByVal SelectionFormula As String = "", Optional ByVal DefaultFileName As String = "", Optional ByVal Localisation As String = "")
            '
            ' chiamata al costruttore esteso
            '
            Me.New(False, DBVersionRequired, ClassName, [Object], Title, Description, Preview, SelectionFormula, DefaultFileName, Localisation, 0)
        End Sub

        ''' <summary>
        ''' Inizializza una nuova istanza della classe <see cref="FMWReportAttribute">FMWReportAttribute</see>
        ''' </summary>
        ''' <param name="DBVersionRequired">Versione meta dati necessaria</param>
        ''' <param name="ClassName">Nome della classe di estrazione dati</param>
        ''' <param name="Object">Nome dell'oggetto di estrazione dei dati</param>
        ''' <param name="Title">Titolo da visualizzare nel report preview</param>
        ''' <param name="Description">Descrizione da mostrare nel report preview</param>
        ''' <param name="Preview">Nome del file, nella cartella di anteprime predefinita che contiene l'immagine da visualizzare nel report preview</param>
        ''' <param name="SelectionFormula">Formula per la selezione dei dati per il report</param>
        ''' <param name="DefaultFileName">Nome del file che contiene le personalizzazioni da usare&nbsp;come default</param>
        ''' <param name="Localisation">Composizione gerarchica del report all'interno del report manager</param>
        ''' <param name="DefaultOrder">Ordine predefinito per la visualizzazione.</param>
        ''' <remarks>
        ''' <b>Deve essere accessibile all'utente</b>
        ''' <para>
        ''' <b>Attenzione</b> il parametro <c>Locazione</c> è formattato gerarchicamente separatore <c>|</c>
        ''' </para>
        ''' <para>
        ''' Il parametro DefaultOrder specifica un ordine specifidfico per l'ordinamento del report. Lo stesso valore deve essere specifidfic
        ''' nella risorsa .resx per la traduzione. In questo modo il report Manager li ordinerà automaticamente.
        ''' Il valore di default dovrà essere 0. Nel caso di valori specifici si potrà andare da 100 a 999.
        ''' Per EasyIdeas si useranno sempre valori &lt; 100 .
        ''' </para>
        ''' </remarks>
        Public Sub New(ByVal DBVersionRequired As Integer, ByVal ClassName As String, ByVal [Object] As String, ByVal Title As String, ByVal Description As String, ByVal Preview As String, ByVal SelectionFormula As String, ByVal DefaultFileName As String, ByVal Localisation As String, ByVal DefaultOrder As Integer)
            '
            ' chiamata al costruttore esteso
            '
            Me.New(False, DBVersionRequired, ClassName, [Object], Title, Description, Preview, SelectionFormula, DefaultFileName, Localisation, DefaultOrder)
        End Sub

        ''' <summary>
        ''' Inizializza una nuova istanza della classe <see cref="FMWReportAttribute">FMWReportAttribute</see>
        ''' </summary>
        ''' <param name="Override"><c>True</c> Per forzare l'aggiunta/modifica del report sovrascrivendo eventuali 
        ''' settaggi automatici</param>
        ''' <param name="ClassName">Nome della classe di estrazione dati</param>
        ''' <param name="Object">Nome dell'oggetto di estrazione dei dati</param>
        ''' <param name="Title">Titolo da visualizzare nel report preview</param>
        ''' <param name="Description">Descrizione da mostrare nel report preview</param>
        ''' <param name="Preview">Nome del file, nella cartella di anteprime predefinita che contiene l'immagine da visualizzare nel report preview</param>
        ''' <param name="SelectionFormula">Formula per la selezione dei dati per il report</param>
        ''' <param name="DefaultFileName">Nome del file che contiene le personalizzazioni da usare&nbsp;come default</param>
        ''' <param name="Localisation">Composizione gerarchica del report all'interno del report manager</param>
        ''' <remarks>
        ''' <b>Deve essere accessibile all'utente</b>
        ''' <para>
        ''' Per settare l'override (forzatura totale degli aggiornamenti) impostare {Override} a <c>True</c>:
        ''' in questo modo eventuali modifiche fatte tramite Report Manager potrebbero essere stovrascritte e perse.
        ''' </para>
        ''' <para>
        ''' <b>Attenzione</b> il parametro <c>Locazione</c> è formattato gerarchicamente separatore <c>|</c>
        ''' </para>
        ''' </remarks>
        Public Sub New(ByVal [Override] As Boolean, ByVal ClassName As String, ByVal [Object] As String, ByVal Title As String, ByVal Description As String, ByVal Preview As String, ByVal SelectionFormula As String, ByVal DefaultFileName As String, ByVal Localisation As String)
            '
            ' chiamata al costruttore esteso
            '
            Me.New([Override], 0, ClassName, [Object], Title, Description, Preview, SelectionFormula, DefaultFileName, Localisation, 0)
        End Sub

        ''' <summary>
        ''' Inizializza una nuova istanza della classe <see cref="FMWReportAttribute">FMWReportAttribute</see>
        ''' </summary>
        ''' <param name="Override"><c>True</c> Per forzare l'aggiunta/modifica del report sovrascrivendo eventuali 
        ''' settaggi automatici</param>
        ''' <param name="DBVersionRequired">Versione meta dati necessaria</param>
        ''' <param name="ClassName">Nome della classe di estrazione dati</param>
        ''' <param name="Object">Nome dell'oggetto di estrazione dei dati</param>
        ''' <param name="Title">Titolo da visualizzare nel report preview</param>
        ''' <param name="Description">Descrizione da mostrare nel report preview</param>
        ''' <param name="Preview">Nome del file, nella cartella di anteprime predefinita che contiene l'immagine da visualizzare nel report preview</param>
        ''' <param name="SelectionFormula">Formula per la selezione dei dati per il report</param>
        ''' <param name="DefaultFileName">Nome del file che contiene le personalizzazioni da usare&nbsp;come default</param>
        ''' <param name="Localisation">Composizione gerarchica del report all'interno del report manager</param>
        ''' <remarks>
        ''' <b>Deve essere accessibile all'utente</b>
        ''' <para>
        ''' Per settare l'override (forzatura totale degli aggiornamenti) impostare {Override} a <c>True</c>:
        ''' in questo modo eventuali modifiche fatte tramite Report Manager potrebbero essere stovrascritte e perse.
        ''' </para>
        ''' <para>
        ''' <b>Attenzione</b> il parametro <c>Locazione</c> è formattato gerarchicamente separatore <c>|</c>
        ''' </para>
        ''' </remarks>
        Public Sub New(ByVal [Override] As Boolean, ByVal DBVersionRequired As Integer, ByVal ClassName As String, ByVal [Object] As String, ByVal Title As String, ByVal Description As String, ByVal Preview As String, ByVal SelectionFormula As String, ByVal DefaultFileName As String, ByVal Localisation As String)
            '
            ' chiamata al costruttore esteso
            '
            Me.New([Override], DBVersionRequired, ClassName, [Object], Title, Description, Preview, SelectionFormula, DefaultFileName, Localisation, 0)
        End Sub

        ''' <summary>
        ''' Inizializza una nuova istanza della classe <see cref="FMWReportAttribute">FMWReportAttribute</see>
        ''' </summary>
        ''' <param name="Override"><c>True</c> Per forzare l'aggiunta/modifica del report sovrascrivendo eventuali 
        ''' settaggi automatici</param>
        ''' <param name="DBVersionRequired">Versione meta dati necessaria</param>
        ''' <param name="ClassName">Nome della classe di estrazione dati</param>
        ''' <param name="Object">Nome dell'oggetto di estrazione dei dati</param>
        ''' <param name="Title">Titolo da visualizzare nel report preview</param>
        ''' <param name="Description">Descrizione da mostrare nel report preview</param>
        ''' <param name="Preview">Nome del file, nella cartella di anteprime predefinita che contiene l'immagine da visualizzare nel report preview</param>
        ''' <param name="SelectionFormula">Formula per la selezione dei dati per il report</param>
        ''' <param name="DefaultFileName">Nome del file che contiene le personalizzazioni da usare&nbsp;come default</param>
        ''' <param name="Localisation">Composizione gerarchica del report all'interno del report manager</param>
        ''' <param name="DefaultOrder">Ordine predefinito per la visualizzazione.</param>
        ''' <remarks>
        ''' <b>Deve essere accessibile all'utente</b>
        ''' <para>
        ''' Per settare l'override (forzatura totale degli aggiornamenti) impostare {Override} a <c>True</c>:
        ''' in questo modo eventuali modifiche fatte tramite Report Manager potrebbero essere stovrascritte e perse.
        ''' </para>
        ''' <para>
        ''' <b>Attenzione</b> il parametro <c>Locazione</c> è formattato gerarchicamente separatore <c>|</c>
        ''' </para>
        ''' <para>
        ''' Il parametro DefaultOrder specifica un ordine specifidfico per l'ordinamento del report. Lo stesso valore deve essere specifidfic
        ''' nella risorsa .resx per la traduzione. In questo modo il report Manager li ordinerà automaticamente.
        ''' Il valore di default dovrà essere 0. Nel caso di valori specifici si potrà andare da 100 a 999.
        ''' Per EasyIdeas si useranno sempre valori &lt; 100 .
        ''' </para>
        ''' </remarks>
        Public Sub New(ByVal [Override] As Boolean, ByVal DBVersionRequired As Integer, ByVal ClassName As String, ByVal [Object] As String, ByVal Title As String, ByVal Description As String, ByVal Preview As String, ByVal SelectionFormula As String, ByVal DefaultFileName As String, ByVal Localisation As String, ByVal DefaultOrder As Integer)
            '
            ' chiamata al costruttore senza parametri
            '
            Me.New()
            '
            ' impostazione parametri con quelli forniti
            '
            boReportOverride = [Override]
            ' Every public overload ends here, passing False for Override and 0 for whichever of
            ' version and order it omits. The Override and DBVersionRequired overloads differ only
            ' by a Boolean or Integer first parameter. With Option Strict On, a True or False
            ' literal selects the Override ones and a number selects the version ones. Arguments
            ' are stored unchecked, so a Nothing string replaces the empty default and stays
            ' Nothing.
            iDBVersionRequired = DBVersionRequired
            sReportClassName = ClassName
            sReportObject = [Object]
            sReportTitle = Title
            sReportDescription = Description
            ' Stored as given; nothing here checks that the preview file exists.
            sReportPreview = Preview
            sRecordSelectionFormula = SelectionFormula
            sReportDefaultFileName = DefaultFileName
            ' Stored as a single string; the hierarchy separated by | is neither split nor
            ' validated here.
            sReportLocalisation = Localisation
            ' Not range-checked. The value 0 is what the overloads without DefaultOrder pass.
            iReportDefaultOrder = DefaultOrder
        End Sub

#End Region

#Region "IComparable"

        ''' <summary>
        ''' Orders only by ReportObject, so attributes with the same object compare equal whatever
        ''' their class name, title or ReportDefaultOrder. AllowMultiple lets one class carry
        ''' several of these attributes, and sorting them groups them by object name.
        ''' </summary>
        Public Function CompareTo(ByVal other As FMWReportAttribute) As Integer Implements IComparable(Of FMWReportAttribute).CompareTo
            ' String.CompareTo uses the current culture. A Nothing other, or a Nothing
            ' ReportObject on this instance, throws NullReferenceException. A Nothing ReportObject
            ' on other returns a positive result, sorting this instance after it.
            Return ReportObject.CompareTo(other.ReportObject)
        End Function

#End Region

    End Class
End Namespace
