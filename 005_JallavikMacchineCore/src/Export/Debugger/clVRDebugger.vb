Imports System.Data
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Macchine.Datasets

Namespace Export.Debugger
    ''' <summary>
    ''' <para>
    ''' VISTA REQUISITI:
    '''   Nella visualizzazione per requisiti non c'è alcuna complessità. Semplicemente il contenuto di ogni scheda viene 
    '''   riversata, invariato, all'interno del cliente. Non occorre, quindi, effettuare alcun tipo di sintesi tra contenuti 
    '''   di più documenti applicabili in quanto ogni documento applicabile ha allegata una propria scheda.
    '''   Qualora il requisito vale multidocumento, l'azione di "confronto", verifica e correzione dei contenuti delle schede 
    '''   è totalmente a carico del cliente. La Jallavik massimizza la qualità delle relazioni tra documenti e requisiti mettendo 
    '''   a disposizione del cliente un singolo documento scheda per ogni documento applicabile.
    ''' 
    ''' VISTA DOCUMENTALE:
    '''   Nella visualizzazione per documenti, invece, uno stesso documento può comparire applicato a più requisiti.
    '''   Qualora a fronte di uno stesso documento vi fossero più contenuti collegati per i rispettivi requisiti, questi 
    '''   dovrebbero essere opportunamente SINTETIZZATI nella scheda documentale.
    ''' </para>
    ''' 
    ''' <para>
    '''   Strategia di Business Framework sui vincoli di sintesi:
    '''     1) DEFAULT (no SINTESI). Per ogni singolo requisito collegato al documento, un documento fisico viene inserito all'interno 
    '''        della REPORT SEZ. 3 - SCHEDE DOCUMENTALI. Per il metodo di uscita per documenti, nella REPORT SEZ. 3, le schede vengono 
    '''        perfettamente replicate per numero e ordinamento dei requisiti. Per il metodo di uscita per requisiti, casomai, viene 
    '''        riportata per ogni documento un'indicazione testuale dei requisiti associati.
    '''     2) SINTESI (obiettivo NORMALE). A fronte di documenti associati a più requisiti dalla applicazione, se il responsabile
    '''        verifica di detta applicazione appura alcuni contenuti ripetuti all'interno delle schede dei vari requisiti a cui 
    '''        è applicabile, questi possono essere aggregati in un'unica scheda. Il metodo di uscita per documenti, infatti,
    '''        mette a disposizione 3 campi destinati a contenere eventuali separazioni strutturali all'interno della scheda originale,
    '''        tabella per tabella, in modo da confluire in un'unica scheda documentale.
    '''   La possibilità di sintetizzare in un'unica scheda di valutazione contenuti provenienti da schede di valutazione afferenti a 
    '''   requisiti diversi costituisce l'azione più significativa e, allo stesso tempo, rischiosa del processo di ritorno di una 
    '''   revisione. Al termine del processo di revisione, però, la Jallavik spinge la propria tecnologia a SINTETIZZARE TUTTI I 
    '''   CONTENUTI DA DOVUNQUE PROVENIENTI IN TUTTE LE SCHEDE DOCUMENTALI PRODOTTE, a maggior chiarezza e miglior leggibilità. 
    '''   Lo slogan non obbligatorio ma auspicabile per il processo di aggiornamento documentale diviene pertanto: "obiettivo SINTESI". 
    '''     3) TIPOLOGIA / DENOMINAZIONE (facoltativo). Un documento, lo abbiamo detto in precedenza, può gestire più applicazioni.
    '''        Per venire incontro alle esigenze dell'utente evoluto, la maggior parte delle operazioni del processo di revisione
    '''        possono essere effettuate su più documenti contemporaneamente. Per risultare veloci, queste operazioni non possono prevedere
    '''        ad un'analisi puntuale di ogni scheda documentale che intercorre tra i documenti tra.
    '''   Pertanto, mentre la SINTESI tra schede è facoltativa in fase di revisione delle applicazioni, si rende obbligatoria nel momento
    '''   in cui si creano RIDONDANZE. Ossia quando si realizza una reazione di nuovi documenti in aggiunta a quelli già collegamenti 
    '''   per gli stessi requisiti selezionati. In questo caso, infatti, il programma provvede all'accorpamento automatico delle schede
    '''   che vengono DUPLICATE in all'interno della SCHEDA DOCUMENTALE.
    '''   Questo comportamento, che prevede un'analisi più complessa e raffinata del funzionamento interno del programma, introduce
    '''   l'utilizzo di alcuni criteri particolari.
    '''   Poiché la duplicazione può avvenire sia una tantum collegando preventivamente i documenti ai requisiti coinvolti nelle nuove
    '''   applicazioni oppure anche staticamente durante le operazioni di associazione documenti/requisiti di un altro processo verificatore
    '''   per mezzo dell'accorpamento sottointeso per gestione "TIPOLOGIA/DENOMINAZIONE", la prima volta che l'utente elabora i documenti
    '''   selezionati al termine di un processo in questa condizione verificatore andrà incontro ad errori di "AZIONE CONTRADDITORIA/FATAL".
    '''   In questo modo si forza l'utente a prendere maggior consapevolezza di questo processo prima di iniziare ad utilizzarlo. Solo al secondo
    '''   tentativo consecutivo, infatti, il programma lo permetterà.
    '''   Questo automatismo può essere disattivato per alcuni documenti generati. Quando un documento "verrà cambiato" come prossima
    '''   revisione, il programma sarà in grado di mantenere traccia di questa impostazione a patto che si mantenga anche una gestione
    '''   "TIPOLOGIA/DENOMINAZIONE" coerente. Per ottenere questo risultato, il programma implementa la gestione "TIPOLOGIA/DENOMINAZIONE"
    '''   di una "COERENZA" di tipologia documentale come prossima revisione ed una "COERENZA" di denominazione come prossima revisione.
    '''   La prima viene gestita in via automatica, infatti, i vincoli tipologici tra i documenti modificati dall'utente e il documento
    '''   che viene cambiato forzano automaticamente l'applicazione di una prossima revisione verso documenti coerenti per tipologia.
    '''   Sulla denominazione, invece, questo controllo risulta di più difficile realizzazione e quindi il programma lascia la facoltà
    '''   all'utente di applicare la coerenza nominativa nel caso in cui si voglia scatenare il processo di unione delle schede.
    ''' </para>
    ''' </summary>
    Partial Public Class clVRDebugger(Of TDataRow As cemfuDataSet.docFTVRRow)
        Inherits absDebugger(Of TDataRow)


        ' Il debugger inizializertà, infatti, un oggetto di debug interno che verrà effettuato il wrapping del driving dei metodi 
        ' di debug e grazie al quale custodiremo, anche temporaneamente, la compatibiltià dei risultati ottenuti con la precedente
        ' classe clDebuggerVR(Of TDataRow As {cemfuDataSet.docFTPORow, New}).

#Region " Attributes "

        ' STATE.
        ' -> Objects.
        Private cInternalDebugger As clVRSchedaDebugger(Of cemfuDataSet.docFTVRSchedaRow)

#End Region

#Region " Properties "

        ''' <summary>
        ''' Every member below goes to the internal scheda debugger when there is one and to the
        ''' base otherwise. Calls through IDocumentDebugger reach these overrides because the base
        ''' members are Overridable.
        ''' </summary>
        Public Overrides Property CI() As String
            Get
                If (cInternalDebugger IsNot Nothing) Then
                    Return cInternalDebugger.CI
                Else
                    Return MyBase.CI
                End If
            End Get
            Set(ByVal value As String)
                If (cInternalDebugger IsNot Nothing) Then
                    cInternalDebugger.CI = value
                Else
                    MyBase.CI = value
                End If
            End Set
        End Property

        Public Overrides Property ReportTitle() As String
            Get
                If (cInternalDebugger IsNot Nothing) Then
                    Return cInternalDebugger.ReportTitle
                Else
                    Return MyBase.ReportTitle
                End If
            End Get
            Set(ByVal value As String)
                If (cInternalDebugger IsNot Nothing) Then
                    cInternalDebugger.ReportTitle = value
                Else
                    MyBase.ReportTitle = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Results comes from the internal debugger, so its rows describe scheda rows, not the
        ''' docFTVR source.
        ''' </summary>
        Public Overrides Property Results() As DataTable
            Get
                If (cInternalDebugger IsNot Nothing) Then
                    Return cInternalDebugger.Results
                Else
                    Return MyBase.Results
                End If
            End Get
            Protected Set(ByVal value As DataTable)
                ' Ignored while the internal debugger exists, so the table it returns cannot be
                ' replaced from here.
                If (cInternalDebugger Is Nothing) Then MyBase.Results = value
            End Set
        End Property
        ''' <summary>
        ''' Error codes come from the internal debugger, so it decides which severities raise an
        ''' event.
        ''' </summary>
        Default Public Overrides ReadOnly Property ErrorCode(ByVal bySeverity As enGlobalLoggerSeverity) As Integer
            Get
                If (cInternalDebugger IsNot Nothing) Then
                    Return cInternalDebugger.ErrorCode(bySeverity)
                Else
                    Return MyBase.ErrorCode(bySeverity)
                End If
            End Get
        End Property
        ''' <summary>
        ''' Parameters are stored in the internal debugger, so values set here never reach the base
        ''' dictionary while it exists.
        ''' </summary>
        Public Overrides Property Parameters(ByVal sKey As String) As Object
            Get
                If (cInternalDebugger IsNot Nothing) Then
                    Return cInternalDebugger.Parameters(sKey)
                Else
                    Return MyBase.Parameters(sKey)
                End If
            End Get
            Set(ByVal value As Object)
                If (cInternalDebugger IsNot Nothing) Then
                    cInternalDebugger.Parameters(sKey) = value
                Else
                    MyBase.Parameters(sKey) = value
                End If
            End Set
        End Property

#End Region

#Region " Methods and Functions [Public] "

        ''' <summary>
        ''' Source is not forwarded: the internal debugger runs on its own rows, not on the array
        ''' given to this constructor.
        ''' </summary>
        Public Overrides Function FastDebug() As Boolean
            If (cInternalDebugger IsNot Nothing) Then
                Return cInternalDebugger.FastDebug
            Else
                Return MyBase.FastDebug
            End If
        End Function

        Public Overrides Function FullDebug() As Boolean
            If (cInternalDebugger IsNot Nothing) Then
                Return cInternalDebugger.FullDebug
            Else
                Return MyBase.FullDebug
            End If
        End Function

#End Region

#Region " Constructors & the Like "

        ''' <summary>
        ''' The base constructor stores the source first; while proInitSchedaDebugger runs the
        ''' internal debugger is still Nothing, so any member used there acts on the base.
        ''' </summary>
        Public Sub New(ByVal rowsSourceNEW() As TDataRow)
            MyBase.New(rowsSourceNEW)

            ' If this returns Nothing the class behaves exactly as absDebugger with the default
            ' checks.
            cInternalDebugger = proInitSchedaDebugger()
        End Sub

        ''' <summary>
        ''' The two applications of a requirement (VR1, VR2) that the window has selected; Nothing stays out.
        ''' </summary>
        Public Sub New(ByVal rowVR1 As TDataRow, ByVal rowVR2 As TDataRow)
            Me.New((New TDataRow() {rowVR1, rowVR2}).Where(Function(r) r IsNot Nothing).ToArray())
        End Sub

#End Region

    End Class
End Namespace
