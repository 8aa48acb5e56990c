' Hosts two classification editors on one form: the step-driven uClass and the alternative
' uClassAva, which is built only when first needed, with buClassAVA.Checked deciding which one is
' active. Each editor raises a refresh event, and its handler copies the editor's values into the
' uInfo summary panel while its updates are suspended. The same handler enables the document and
' save buttons only once the classification is usable. The document buttons ask the active editor
' for a new record id, open it through the MDI parent and close this form; save asks the active
' editor to create a search. Load calls Aggiorna, which makes sure dsADR exists, before
' initialising the step-driven editor.
Imports System.ComponentModel
Imports Guifreaks.NavigationBar

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Reports

Namespace Core
Partial Public Class frmClass

    ''' <summary>
    ''' Stays Nothing until the first switch to the alternative mode, when priAvaSwitch creates it
    ''' and docks it into Panel1.
    ''' </summary>
    Private WithEvents uClassAva As UI.ucClassAva

    'Dati
    Private dsADR As adrfuDataSet
    ''' <summary>
    ''' Setting this to Nothing is undone by the next Aggiorna call, which creates a fresh dataset.
    ''' </summary>
    Public Property DataSource() As adrfuDataSet
        Get
            Return dsADR
        End Get
        Set(ByVal value As adrfuDataSet)
            dsADR = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True unless an exception is thrown. The forced flag only picks the status message:
    ''' called with False while the Azienda table has zero rows, boForza becomes True and the
    ''' "ricaricati" message is logged.
    ''' </summary>
    Public Function Aggiorna( _
                    ByVal boForza As Boolean _
                    ) As Boolean
        Dim boRet As Boolean = False

        Try
            If dsADR Is Nothing Then
                dsADR = New adrfuDataSet
            End If

            If Not boForza Then
                boForza = dsADR.Azienda.Rows.Count = 0
            End If

            boRet = True

        Catch ex As Exception
            ' The short message is logged as Critical and the full exception is appended after it;
            ' boRet stays False, so the Finally block logs no status.
            BaseApp.Current.GlobalLogger.AppendLine("Indicate", enGlobalLoggerSeverity.Critical, ex.Message)
            BaseApp.Current.GlobalLogger.Append(ex)

            boRet = False
        Finally
            ' Finally also runs after success, but a status line is written only when the Try
            ' block reached boRet = True.
            If boRet Then
                If boForza Then
                    BaseApp.Current.GlobalLogger.AppendLine("Indicate", enGlobalLoggerSeverity.Stato, BaseApp.GetString("Dati ADR ricaricati correttamente."))
                Else
                    BaseApp.Current.GlobalLogger.AppendLine("Indicate", enGlobalLoggerSeverity.Stato, BaseApp.GetString("Dati ADR caricati correttamente."))
                End If
            End If
        End Try

        Return boRet
    End Function

    Private Sub buClassAVA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buClassAVA.Click
        priAvaSwitch()
    End Sub

    Private Sub tbrDocInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrDocInfo.Click
        ' Collapsing Panel2 hides uInfo, and its updates are suspended so a hidden summary is not
        ' recalculated.
        Me.conMain.Panel2Collapsed = Not Me.tbrDocInfo.Checked
        Me.uInfo.SuspendUpdate = Me.conMain.Panel2Collapsed
    End Sub

    Private Sub buDocRifiuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buNewDocRifiuto.Click, buDocRifiuto.Click
        ' Guid.Empty means the active editor produced no record; the form then stays open.
        Dim guIdDoc As Guid = Guid.Empty

        If Not Me.buClassAVA.Checked Then
            guIdDoc = Me.uClass.CreaScheda
        Else
            guIdDoc = uClassAva.CreaScheda
        End If

        If guIdDoc <> Guid.Empty Then
            ' The cast requires this form to be an MDI child of mdiMain.
            CType(Me.MdiParent, mdiMain).OpenScheda(guIdDoc)
            Me.Close()
        End If
    End Sub

    Private Sub buClassSave_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                    ) Handles buClassSave.Click
        If Not Me.buClassAVA.Checked Then
            Me.uClass.CreaRicerca()
        Else
            Me.uClassAva.CreaRicerca()
        End If
    End Sub

    ''' <summary>
    ''' Fields are shown only once the step that fills them has been reached; the rest show
    ''' NonSpecificato. For example, at P4BisognaScegliereCP the CALVIVAN, CERDS, StatoFisico and CP
    ''' values appear, while Classe, ONU and everything after them stay NonSpecificato. The
    ''' comparisons depend on the enum values rising in step order.
    ''' </summary>
    Private Sub uClass_eAggiornaRiepilogo(ByVal byPasso As UI.enPassoTipo) Handles uClass.eAggiornaRiepilogo
        With Me.uInfo
            'Attendo la fine diel processo per evitare ulteriori evanuatori inutili
            .SuspendUpdate = True

            ' The secondary-CP step updates only CPSec and leaves the other summary fields as they
            ' were.
            If byPasso = UI.enPassoTipo.P10ScelteCPSecondarie Then
                .CPSec = If(Me.uClass.CPSec <> String.Empty, Me.uClass.CPSec, .NonSpecificato)
            Else
                'Rifiuto
                .CALVIVAN = If(byPasso > UI.enPassoTipo.P1BisognaScegliereCALVIVAN, Me.uClass.CALVIVAN, .NonSpecificato)
                .CERDS = If(byPasso > UI.enPassoTipo.P1BisognaScegliereCALVIVAN, Me.uClass.CERDS, .NonSpecificato)
                .StatoFisico = If(byPasso >= UI.enPassoTipo.P3BisognaScegliereMateria, Me.uClass.StatoFisico, .NonSpecificato)

                'CP
                .CP = If(byPasso >= UI.enPassoTipo.P4BisognaScegliereCP, Me.uClass.CP, .NonSpecificato)
                .CPSec = If(Me.uClass.CPSec <> String.Empty, Me.uClass.CPSec, .NonSpecificato)

                'Classificazione
                .Classe = If(byPasso >= UI.enPassoTipo.P5BisognaScegliereONU, Me.uClass.Classe, .NonSpecificato)
                .ONU = If(byPasso >= UI.enPassoTipo.P5BisognaScegliereONU, Me.uClass.ONU, .NonSpecificato)
                .ONUDS = If(byPasso >= UI.enPassoTipo.P6ClassificazioneFinita, Me.uClass.ONUDS, .NonSpecificato)
                .Kemler = If(byPasso >= UI.enPassoTipo.P6ClassificazioneFinita, Me.uClass.Kemler, .NonSpecificato)
                .GI = If(byPasso >= UI.enPassoTipo.P6ClassificazioneFinita, Me.uClass.GI, .NonSpecificato)
                .CodiceRestrizioneGalleria = If(byPasso >= UI.enPassoTipo.P6ClassificazioneFinita, Me.uClass.CodiceRestrizioneGalleria, .NonSpecificato)

                .CodiceClassificazione = If(byPasso >= UI.enPassoTipo.P6ClassificazioneFinita, Me.uClass.CodiceClassificazione, .NonSpecificato)

                'Disposizioni speciali
                .DisposizioniSpeciali = If(byPasso >= UI.enPassoTipo.P6ClassificazioneFinita, Me.uClass.DisposizioniSpeciali, .NonSpecificato)
                .QtaEsenti = If(byPasso >= UI.enPassoTipo.P6ClassificazioneFinita, Me.uClass.QtaEsenti, .NonSpecificato)
                .QtaLimitate = If(byPasso >= UI.enPassoTipo.P6ClassificazioneFinita, Me.uClass.QtaLimitate, .NonSpecificato)

            End If

            ' Only the finished step enables the buttons, so reaching P10ScelteCPSecondarie
            ' disables them again.
            Me.buDocRifiuto.Enabled = byPasso = UI.enPassoTipo.P6ClassificazioneFinita
            Me.buNewDocRifiuto.Visible = Me.buDocRifiuto.Enabled
            buClassSave.Enabled = buDocRifiuto.Enabled
            ' Updates resume only after all fields are set, and only if the panel is visible.
            .SuspendUpdate = Me.conMain.Panel2Collapsed
        End With

    End Sub

    Private Sub uClass_eRequestAva() Handles uClass.eRequestAva
        Me.buClassAVA.Checked = True
        priAvaSwitch()
    End Sub

    Private Sub uClassAva_eAggiornaDivieto( _
                    ByVal sDivieto As String _
                    ) Handles uClassAva.eAggiornaDivieto
        Me.uInfo.Divieto = sDivieto
        ' An empty restriction, or one equal to "1", is the only case that allows creating a
        ' document or saving.
        Me.buDocRifiuto.Enabled = sDivieto = String.Empty Or sDivieto = "1"
        Me.buNewDocRifiuto.Visible = Me.buDocRifiuto.Enabled
        buClassSave.Enabled = buDocRifiuto.Enabled
    End Sub

    ''' <summary>
    ''' The summary is cleared and then filled from every value the alternative editor holds, with
    ''' no step gating; the buttons depend only on ONU being non-empty.
    ''' </summary>
    Private Sub uClassAva_eAggiornaRiepilogo() Handles uClassAva.eAggiornaRiepilogo

        With Me.uInfo
            'Attendo la fine diel processo per evitare ulteriori evanuatori inutili
            .SuspendUpdate = True
            .Clear()

            'Rifiuto
            .CALVIVAN = Me.uClassAva.CALVIVAN
            .CERDS = Me.uClassAva.CERDS
            .StatoFisico = Me.uClassAva.StatoFisico

            'CP
            .CP = Me.uClassAva.CP
            .CPSec = Me.uClassAva.CPSec

            'Classificazione
            .ONU = Me.uClassAva.ONU
            .Classe = Me.uClassAva.Classe
            .ONUDS = Me.uClassAva.ONUDS
            .Kemler = Me.uClassAva.Kemler
            .GI = Me.uClassAva.GI
            .CodiceRestrizioneGalleria = Me.uClassAva.CodiceRestrizioneGalleria

            .CodiceClassificazione = Me.uClassAva.CodiceClassificazione

            'Disposizioni speciali
            .DisposizioniSpeciali = Me.uClassAva.DisposizioniSpeciali
            .QtaEsenti = Me.uClassAva.QtaEsenti
            .QtaLimitate = Me.uClassAva.QtaLimitate

            Me.buDocRifiuto.Enabled = Not String.IsNullOrEmpty(Me.uClassAva.ONU)
            Me.buNewDocRifiuto.Visible = Me.buDocRifiuto.Enabled
            buClassSave.Enabled = buDocRifiuto.Enabled

            .SuspendUpdate = Me.conMain.Panel2Collapsed
        End With

    End Sub

    Private Sub frmClass_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Aggiorna runs first so the dataset exists before the editor is initialised. The
        ' step-driven editor is initialised only when the alternative mode is not active.
        Me.Aggiorna(False)

        If Not Me.buClassAVA.Checked Then
            Me.uClass.Init()
        End If

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        BaseApp.FixDefaultFont(Me.Controls)
        ' Created here so DataSource is never Nothing, even before Load runs.
        Me.dsADR = New adrfuDataSet()

    End Sub

    Private Sub priAvaSwitch()
        ' The disclaimer box is shown only in the alternative mode.
        Me.uInfo.BoxDisclaimer = Me.buClassAVA.Checked

        If Me.buClassAVA.Checked Then
            If Me.uClassAva Is Nothing Then
                Me.uClassAva = New UI.ucClassAva
                Me.uClassAva.Init()
                Me.conMain.Panel1.Controls.Add(Me.uClassAva)
                Me.uClassAva.Dock = System.Windows.Forms.DockStyle.Fill
            End If
            ' Five current choices are carried over from the step-driven editor so the alternative
            ' editor starts from them; CERDS is not among them.
            Me.uClassAva.CALVIVAN = Me.uClass.CALVIVAN
            Me.uClassAva.StatoFisico = Me.uClass.StatoFisico
            Me.uClassAva.CP = Me.uClass.CP
            Me.uClassAva.CPSec = Me.uClass.CPSec
            Me.uClassAva.ONU = Me.uClass.ONU
        Else
            ' The button starts unchecked and only toggles, so this branch follows an earlier
            ' checked pass that created uClassAva. Going back restarts the guided flow from the
            ' CALVIVAN step.
            Me.uClass.Passo(UI.enPassoTipo.P1BisognaScegliereCALVIVAN)
        End If
        ' This relies on uClassAva already existing; the two editors are always shown one at a
        ' time.
        uClassAva.Visible = Me.buClassAVA.Checked
        uClass.Visible = Not Me.uClassAva.Visible
    End Sub

End Class
End Namespace
