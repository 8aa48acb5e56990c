' The constructors of these windows: like the ADR windows that have one
' (frmDocEtichetta, frmDocMateria, frmDocRSS, frmONUSearch), each builds its designer controls and then, outside the
' designer, its own controls (proInitControls: grids, trees, header panels, tool bars), which their Sync and
' handlers use; a window with commands of its own then hooks them and fills its tool bars (InitializeCommands, which
' nothing else calls). Without them the compiler's constructor would build only the designer controls.
Imports Jallavik.Framework.App

Namespace Documents

    Partial Class frmDocEsenzione
        ''' <summary>
        ''' Builds the designer controls first and then, only when the program is running, the
        ''' window's own controls, followed by its commands, so that InitializeCommands finds the
        ''' controls proInitControls made.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            ' When BaseApp.DesignMode is set, only InitializeComponent runs, and none of the
            ' window's own setup code is reached.
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

    Partial Class frmDocGlobalLogger
        ''' <summary>
        ''' This window never calls InitializeCommands: it gets its own controls but hooks no
        ''' commands of its own here.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then proInitControls()
        End Sub
    End Class

    Partial Class frmDocManager
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

    Partial Class frmDocProcedura
        ''' <summary>
        ''' Unlike most windows in this file, InitializeCommands runs before proInitControls here,
        ''' and frmDocRelazioneIncidente below keeps the same order.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                ' Its tool bar, made by InitializeCommands, is placed by proInitControls.
                InitializeCommands()
                proInitControls()
            End If
        End Sub
    End Class

    Partial Class frmDocRelazioneIncidente
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                ' Its tool bar, made by InitializeCommands, is placed by proInitControls.
                InitializeCommands()
                proInitControls()
            End If
        End Sub
    End Class

    Partial Class frmDocRicerca
        ''' <summary>
        ''' As with frmDocGlobalLogger and frmDocScheda, only the window's own controls are built,
        ''' and the one-line If keeps the call out of design mode.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then proInitControls()
        End Sub
    End Class

    Partial Class frmDocScheda
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then proInitControls()
        End Sub
    End Class

    Partial Class frmDocTrasporto
        ''' <summary>
        ''' The controls come before the commands, the same order as frmDocEsenzione and
        ''' frmDocManager.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

End Namespace

Namespace Properties

    Partial Class frmProConsulente
        ''' <summary>
        ''' Every property window in this file follows one pattern: designer controls, then its own
        ''' controls, then its commands, and all but the first are skipped in design mode.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

    Partial Class frmProContenitore
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

    Partial Class frmProControlloInterno
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

    Partial Class frmProDipendente
        ''' <summary>
        ''' The controls are built before the commands, so any handler that InitializeCommands
        ''' attaches to a control made by proInitControls finds that control already there.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

    Partial Class frmProDipendenteFormazione
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

    Partial Class frmProDoc
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

    Partial Class frmProEventoParticolare
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

    Partial Class frmProMisuraSicurezza
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

    Partial Class frmProTrasporto
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

    Partial Class frmProVeicolo
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                proInitControls()
                InitializeCommands()
            End If
        End Sub
    End Class

End Namespace
