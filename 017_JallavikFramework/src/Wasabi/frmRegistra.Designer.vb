Namespace Jallavik.Framework.Wasabi
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistra
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub


    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistra))
        Me.wizMain = New Jallavik.Framework.UI.Wizard.Wizard()
        Me.pagCodiceSblocco = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.panCodiceSblocco = New System.Windows.Forms.TableLayoutPanel()
        Me.labInfoLine01 = New System.Windows.Forms.Label()
        Me.labCodiceProdotto = New System.Windows.Forms.Label()
        Me.txtCodiceProdotto = New System.Windows.Forms.TextBox()
        Me.labCodiceAccesso = New System.Windows.Forms.Label()
        Me.txtCodiceAccesso = New System.Windows.Forms.MaskedTextBox()
        Me.labCodiceWasabi = New System.Windows.Forms.Label()
        Me.labInfoLine02 = New System.Windows.Forms.Label()
        Me.panWasabi = New System.Windows.Forms.TableLayoutPanel()
        Me.txtWasabi01 = New System.Windows.Forms.TextBox()
        Me.labLine1 = New System.Windows.Forms.Label()
        Me.txtWasabi02 = New System.Windows.Forms.TextBox()
        Me.labLine2 = New System.Windows.Forms.Label()
        Me.txtWasabi03 = New System.Windows.Forms.TextBox()
        Me.labLine3 = New System.Windows.Forms.Label()
        Me.txtWasabi04 = New System.Windows.Forms.TextBox()
        Me.labInfoLine03 = New System.Windows.Forms.Label()
        Me.heaStep2 = New Jallavik.Framework.UI.Wizard.Header()
        Me.pagDatiAzienda = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.panDatiAzienda = New System.Windows.Forms.TableLayoutPanel()
        Me.labNome = New System.Windows.Forms.Label()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.labRagioneSociale = New System.Windows.Forms.Label()
        Me.txtRagioneSociale = New System.Windows.Forms.TextBox()
        Me.heaStep1 = New Jallavik.Framework.UI.Wizard.Header()
        Me.pagMainFinish = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.infoFinish = New Jallavik.Framework.UI.Wizard.InfoPage()
        Me.pagMainWelcome = New Jallavik.Framework.UI.Wizard.WizardPage()
        Me.infoWelcome = New Jallavik.Framework.UI.Wizard.InfoPage()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.wizMain.SuspendLayout()
        Me.pagCodiceSblocco.SuspendLayout()
        Me.panCodiceSblocco.SuspendLayout()
        Me.panWasabi.SuspendLayout()
        Me.pagDatiAzienda.SuspendLayout()
        Me.panDatiAzienda.SuspendLayout()
        Me.pagMainFinish.SuspendLayout()
        Me.pagMainWelcome.SuspendLayout()
        Me.SuspendLayout()
        '
        'wizMain
        '
        resources.ApplyResources(Me.wizMain, "wizMain")
        Me.wizMain.Controls.Add(Me.pagMainFinish)
        Me.wizMain.Controls.Add(Me.pagCodiceSblocco)
        Me.wizMain.Controls.Add(Me.pagDatiAzienda)
        Me.wizMain.Controls.Add(Me.pagMainWelcome)
        Me.hlpProv.SetHelpKeyword(Me.wizMain, resources.GetString("wizMain.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.wizMain, CType(resources.GetObject("wizMain.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.wizMain, resources.GetString("wizMain.HelpString"))
        Me.wizMain.Name = "wizMain"
        Me.wizMain.Pages.AddRange(New Jallavik.Framework.UI.Wizard.WizardPage() {Me.pagMainWelcome, Me.pagDatiAzienda, Me.pagCodiceSblocco, Me.pagMainFinish})
        '
        'pagCodiceSblocco
        '
        resources.ApplyResources(Me.pagCodiceSblocco, "pagCodiceSblocco")
        Me.pagCodiceSblocco.Controls.Add(Me.panCodiceSblocco)
        Me.pagCodiceSblocco.Controls.Add(Me.heaStep2)
        Me.hlpProv.SetHelpKeyword(Me.pagCodiceSblocco, resources.GetString("pagCodiceSblocco.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.pagCodiceSblocco, CType(resources.GetObject("pagCodiceSblocco.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.pagCodiceSblocco, resources.GetString("pagCodiceSblocco.HelpString"))
        Me.pagCodiceSblocco.IsFinishPage = False
        Me.pagCodiceSblocco.Name = "pagCodiceSblocco"
        '
        'panCodiceSblocco
        '
        resources.ApplyResources(Me.panCodiceSblocco, "panCodiceSblocco")
        Me.panCodiceSblocco.Controls.Add(Me.labInfoLine01, 0, 0)
        Me.panCodiceSblocco.Controls.Add(Me.labCodiceProdotto, 0, 1)
        Me.panCodiceSblocco.Controls.Add(Me.txtCodiceProdotto, 1, 1)
        Me.panCodiceSblocco.Controls.Add(Me.labCodiceAccesso, 0, 3)
        Me.panCodiceSblocco.Controls.Add(Me.txtCodiceAccesso, 1, 3)
        Me.panCodiceSblocco.Controls.Add(Me.labCodiceWasabi, 0, 7)
        Me.panCodiceSblocco.Controls.Add(Me.labInfoLine02, 1, 4)
        Me.panCodiceSblocco.Controls.Add(Me.panWasabi, 1, 7)
        Me.panCodiceSblocco.Controls.Add(Me.labInfoLine03, 0, 6)
        Me.hlpProv.SetHelpKeyword(Me.panCodiceSblocco, resources.GetString("panCodiceSblocco.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panCodiceSblocco, CType(resources.GetObject("panCodiceSblocco.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panCodiceSblocco, resources.GetString("panCodiceSblocco.HelpString"))
        Me.panCodiceSblocco.Name = "panCodiceSblocco"
        '
        'labInfoLine01
        '
        resources.ApplyResources(Me.labInfoLine01, "labInfoLine01")
        Me.labInfoLine01.BackColor = System.Drawing.Color.Transparent
        Me.panCodiceSblocco.SetColumnSpan(Me.labInfoLine01, 2)
        Me.hlpProv.SetHelpKeyword(Me.labInfoLine01, resources.GetString("labInfoLine01.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labInfoLine01, CType(resources.GetObject("labInfoLine01.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labInfoLine01, resources.GetString("labInfoLine01.HelpString"))
        Me.labInfoLine01.ImageKey = Nothing
        Me.labInfoLine01.Name = "labInfoLine01"
        '
        'labCodiceProdotto
        '
        resources.ApplyResources(Me.labCodiceProdotto, "labCodiceProdotto")
        Me.labCodiceProdotto.BackColor = System.Drawing.Color.Transparent
        Me.hlpProv.SetHelpKeyword(Me.labCodiceProdotto, resources.GetString("labCodiceProdotto.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labCodiceProdotto, CType(resources.GetObject("labCodiceProdotto.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labCodiceProdotto, resources.GetString("labCodiceProdotto.HelpString"))
        Me.labCodiceProdotto.ImageKey = Nothing
        Me.labCodiceProdotto.Name = "labCodiceProdotto"
        '
        'txtCodiceProdotto
        '
        resources.ApplyResources(Me.txtCodiceProdotto, "txtCodiceProdotto")
        Me.hlpProv.SetHelpKeyword(Me.txtCodiceProdotto, resources.GetString("txtCodiceProdotto.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtCodiceProdotto, CType(resources.GetObject("txtCodiceProdotto.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtCodiceProdotto, resources.GetString("txtCodiceProdotto.HelpString"))
        Me.txtCodiceProdotto.Name = "txtCodiceProdotto"
        Me.txtCodiceProdotto.ReadOnly = True
        '
        'labCodiceAccesso
        '
        resources.ApplyResources(Me.labCodiceAccesso, "labCodiceAccesso")
        Me.labCodiceAccesso.BackColor = System.Drawing.Color.Transparent
        Me.hlpProv.SetHelpKeyword(Me.labCodiceAccesso, resources.GetString("labCodiceAccesso.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labCodiceAccesso, CType(resources.GetObject("labCodiceAccesso.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labCodiceAccesso, resources.GetString("labCodiceAccesso.HelpString"))
        Me.labCodiceAccesso.ImageKey = Nothing
        Me.labCodiceAccesso.Name = "labCodiceAccesso"
        '
        'txtCodiceAccesso
        '
        resources.ApplyResources(Me.txtCodiceAccesso, "txtCodiceAccesso")
        Me.hlpProv.SetHelpKeyword(Me.txtCodiceAccesso, resources.GetString("txtCodiceAccesso.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtCodiceAccesso, CType(resources.GetObject("txtCodiceAccesso.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtCodiceAccesso, resources.GetString("txtCodiceAccesso.HelpString"))
        Me.txtCodiceAccesso.Name = "txtCodiceAccesso"
        Me.txtCodiceAccesso.ReadOnly = True
        Me.txtCodiceAccesso.Text = Nothing
        '
        'labCodiceWasabi
        '
        resources.ApplyResources(Me.labCodiceWasabi, "labCodiceWasabi")
        Me.labCodiceWasabi.BackColor = System.Drawing.Color.Transparent
        Me.hlpProv.SetHelpKeyword(Me.labCodiceWasabi, resources.GetString("labCodiceWasabi.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labCodiceWasabi, CType(resources.GetObject("labCodiceWasabi.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labCodiceWasabi, resources.GetString("labCodiceWasabi.HelpString"))
        Me.labCodiceWasabi.ImageKey = Nothing
        Me.labCodiceWasabi.Name = "labCodiceWasabi"
        '
        'labInfoLine02
        '
        resources.ApplyResources(Me.labInfoLine02, "labInfoLine02")
        Me.hlpProv.SetHelpKeyword(Me.labInfoLine02, resources.GetString("labInfoLine02.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labInfoLine02, CType(resources.GetObject("labInfoLine02.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labInfoLine02, resources.GetString("labInfoLine02.HelpString"))
        Me.labInfoLine02.ImageKey = Nothing
        Me.labInfoLine02.Name = "labInfoLine02"
        '
        'panWasabi
        '
        resources.ApplyResources(Me.panWasabi, "panWasabi")
        Me.panWasabi.Controls.Add(Me.txtWasabi01, 0, 0)
        Me.panWasabi.Controls.Add(Me.labLine1, 1, 0)
        Me.panWasabi.Controls.Add(Me.txtWasabi02, 2, 0)
        Me.panWasabi.Controls.Add(Me.labLine2, 3, 0)
        Me.panWasabi.Controls.Add(Me.txtWasabi03, 4, 0)
        Me.panWasabi.Controls.Add(Me.labLine3, 5, 0)
        Me.panWasabi.Controls.Add(Me.txtWasabi04, 6, 0)
        Me.hlpProv.SetHelpKeyword(Me.panWasabi, resources.GetString("panWasabi.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panWasabi, CType(resources.GetObject("panWasabi.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panWasabi, resources.GetString("panWasabi.HelpString"))
        Me.panWasabi.Name = "panWasabi"
        '
        'txtWasabi01
        '
        resources.ApplyResources(Me.txtWasabi01, "txtWasabi01")
        Me.hlpProv.SetHelpKeyword(Me.txtWasabi01, resources.GetString("txtWasabi01.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtWasabi01, CType(resources.GetObject("txtWasabi01.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtWasabi01, resources.GetString("txtWasabi01.HelpString"))
        Me.txtWasabi01.Name = "txtWasabi01"
        '
        'labLine1
        '
        resources.ApplyResources(Me.labLine1, "labLine1")
        Me.hlpProv.SetHelpKeyword(Me.labLine1, resources.GetString("labLine1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labLine1, CType(resources.GetObject("labLine1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labLine1, resources.GetString("labLine1.HelpString"))
        Me.labLine1.ImageKey = Nothing
        Me.labLine1.Name = "labLine1"
        '
        'txtWasabi02
        '
        resources.ApplyResources(Me.txtWasabi02, "txtWasabi02")
        Me.hlpProv.SetHelpKeyword(Me.txtWasabi02, resources.GetString("txtWasabi02.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtWasabi02, CType(resources.GetObject("txtWasabi02.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtWasabi02, resources.GetString("txtWasabi02.HelpString"))
        Me.txtWasabi02.Name = "txtWasabi02"
        '
        'labLine2
        '
        resources.ApplyResources(Me.labLine2, "labLine2")
        Me.hlpProv.SetHelpKeyword(Me.labLine2, resources.GetString("labLine2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labLine2, CType(resources.GetObject("labLine2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labLine2, resources.GetString("labLine2.HelpString"))
        Me.labLine2.ImageKey = Nothing
        Me.labLine2.Name = "labLine2"
        '
        'txtWasabi03
        '
        resources.ApplyResources(Me.txtWasabi03, "txtWasabi03")
        Me.hlpProv.SetHelpKeyword(Me.txtWasabi03, resources.GetString("txtWasabi03.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtWasabi03, CType(resources.GetObject("txtWasabi03.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtWasabi03, resources.GetString("txtWasabi03.HelpString"))
        Me.txtWasabi03.Name = "txtWasabi03"
        '
        'labLine3
        '
        resources.ApplyResources(Me.labLine3, "labLine3")
        Me.hlpProv.SetHelpKeyword(Me.labLine3, resources.GetString("labLine3.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labLine3, CType(resources.GetObject("labLine3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labLine3, resources.GetString("labLine3.HelpString"))
        Me.labLine3.ImageKey = Nothing
        Me.labLine3.Name = "labLine3"
        '
        'txtWasabi04
        '
        resources.ApplyResources(Me.txtWasabi04, "txtWasabi04")
        Me.hlpProv.SetHelpKeyword(Me.txtWasabi04, resources.GetString("txtWasabi04.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtWasabi04, CType(resources.GetObject("txtWasabi04.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtWasabi04, resources.GetString("txtWasabi04.HelpString"))
        Me.txtWasabi04.Name = "txtWasabi04"
        '
        'labInfoLine03
        '
        resources.ApplyResources(Me.labInfoLine03, "labInfoLine03")
        Me.panCodiceSblocco.SetColumnSpan(Me.labInfoLine03, 2)
        Me.hlpProv.SetHelpKeyword(Me.labInfoLine03, resources.GetString("labInfoLine03.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labInfoLine03, CType(resources.GetObject("labInfoLine03.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labInfoLine03, resources.GetString("labInfoLine03.HelpString"))
        Me.labInfoLine03.ImageKey = Nothing
        Me.labInfoLine03.Name = "labInfoLine03"
        '
        'heaStep2
        '
        resources.ApplyResources(Me.heaStep2, "heaStep2")
        Me.heaStep2.BackColor = System.Drawing.SystemColors.Control
        Me.heaStep2.CausesValidation = False
        Me.hlpProv.SetHelpKeyword(Me.heaStep2, resources.GetString("heaStep2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.heaStep2, CType(resources.GetObject("heaStep2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.heaStep2, resources.GetString("heaStep2.HelpString"))
        Me.heaStep2.Image = CType(resources.GetObject("heaStep2.Image"), System.Drawing.Image)
        Me.heaStep2.Name = "heaStep2"
        '
        'pagDatiAzienda
        '
        resources.ApplyResources(Me.pagDatiAzienda, "pagDatiAzienda")
        Me.pagDatiAzienda.Controls.Add(Me.panDatiAzienda)
        Me.pagDatiAzienda.Controls.Add(Me.heaStep1)
        Me.hlpProv.SetHelpKeyword(Me.pagDatiAzienda, resources.GetString("pagDatiAzienda.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.pagDatiAzienda, CType(resources.GetObject("pagDatiAzienda.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.pagDatiAzienda, resources.GetString("pagDatiAzienda.HelpString"))
        Me.pagDatiAzienda.IsFinishPage = False
        Me.pagDatiAzienda.Name = "pagDatiAzienda"
        '
        'panDatiAzienda
        '
        resources.ApplyResources(Me.panDatiAzienda, "panDatiAzienda")
        Me.panDatiAzienda.Controls.Add(Me.labNome, 0, 0)
        Me.panDatiAzienda.Controls.Add(Me.txtNome, 0, 1)
        Me.panDatiAzienda.Controls.Add(Me.labRagioneSociale, 0, 2)
        Me.panDatiAzienda.Controls.Add(Me.txtRagioneSociale, 0, 3)
        Me.hlpProv.SetHelpKeyword(Me.panDatiAzienda, resources.GetString("panDatiAzienda.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panDatiAzienda, CType(resources.GetObject("panDatiAzienda.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panDatiAzienda, resources.GetString("panDatiAzienda.HelpString"))
        Me.panDatiAzienda.Name = "panDatiAzienda"
        '
        'labNome
        '
        resources.ApplyResources(Me.labNome, "labNome")
        Me.labNome.BackColor = System.Drawing.Color.Transparent
        Me.hlpProv.SetHelpKeyword(Me.labNome, resources.GetString("labNome.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labNome, CType(resources.GetObject("labNome.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labNome, resources.GetString("labNome.HelpString"))
        Me.labNome.ImageKey = Nothing
        Me.labNome.Name = "labNome"
        '
        'txtNome
        '
        resources.ApplyResources(Me.txtNome, "txtNome")
        Me.hlpProv.SetHelpKeyword(Me.txtNome, resources.GetString("txtNome.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtNome, CType(resources.GetObject("txtNome.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtNome, resources.GetString("txtNome.HelpString"))
        Me.txtNome.Name = "txtNome"
        '
        'labRagioneSociale
        '
        resources.ApplyResources(Me.labRagioneSociale, "labRagioneSociale")
        Me.labRagioneSociale.BackColor = System.Drawing.Color.Transparent
        Me.hlpProv.SetHelpKeyword(Me.labRagioneSociale, resources.GetString("labRagioneSociale.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labRagioneSociale, CType(resources.GetObject("labRagioneSociale.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labRagioneSociale, resources.GetString("labRagioneSociale.HelpString"))
        Me.labRagioneSociale.ImageKey = Nothing
        Me.labRagioneSociale.Name = "labRagioneSociale"
        '
        'txtRagioneSociale
        '
        resources.ApplyResources(Me.txtRagioneSociale, "txtRagioneSociale")
        Me.hlpProv.SetHelpKeyword(Me.txtRagioneSociale, resources.GetString("txtRagioneSociale.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtRagioneSociale, CType(resources.GetObject("txtRagioneSociale.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtRagioneSociale, resources.GetString("txtRagioneSociale.HelpString"))
        Me.txtRagioneSociale.Name = "txtRagioneSociale"
        '
        'heaStep1
        '
        resources.ApplyResources(Me.heaStep1, "heaStep1")
        Me.heaStep1.BackColor = System.Drawing.SystemColors.Control
        Me.heaStep1.CausesValidation = False
        Me.hlpProv.SetHelpKeyword(Me.heaStep1, resources.GetString("heaStep1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.heaStep1, CType(resources.GetObject("heaStep1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.heaStep1, resources.GetString("heaStep1.HelpString"))
        Me.heaStep1.Image = CType(resources.GetObject("heaStep1.Image"), System.Drawing.Image)
        Me.heaStep1.Name = "heaStep1"
        '
        'pagMainFinish
        '
        resources.ApplyResources(Me.pagMainFinish, "pagMainFinish")
        Me.pagMainFinish.Controls.Add(Me.infoFinish)
        Me.hlpProv.SetHelpKeyword(Me.pagMainFinish, resources.GetString("pagMainFinish.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.pagMainFinish, CType(resources.GetObject("pagMainFinish.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.pagMainFinish, resources.GetString("pagMainFinish.HelpString"))
        Me.pagMainFinish.IsFinishPage = True
        Me.pagMainFinish.Name = "pagMainFinish"
        '
        'infoFinish
        '
        resources.ApplyResources(Me.infoFinish, "infoFinish")
        Me.infoFinish.BackColor = System.Drawing.Color.White
        Me.hlpProv.SetHelpKeyword(Me.infoFinish, resources.GetString("infoFinish.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.infoFinish, CType(resources.GetObject("infoFinish.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.infoFinish, resources.GetString("infoFinish.HelpString"))
        Me.infoFinish.Image = My.Resources.frmWizardGeneric
        Me.infoFinish.Name = "infoFinish"
        '
        'pagMainWelcome
        '
        resources.ApplyResources(Me.pagMainWelcome, "pagMainWelcome")
        Me.pagMainWelcome.Controls.Add(Me.infoWelcome)
        Me.hlpProv.SetHelpKeyword(Me.pagMainWelcome, resources.GetString("pagMainWelcome.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.pagMainWelcome, CType(resources.GetObject("pagMainWelcome.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.pagMainWelcome, resources.GetString("pagMainWelcome.HelpString"))
        Me.pagMainWelcome.IsFinishPage = False
        Me.pagMainWelcome.Name = "pagMainWelcome"
        '
        'infoWelcome
        '
        resources.ApplyResources(Me.infoWelcome, "infoWelcome")
        Me.infoWelcome.BackColor = System.Drawing.Color.White
        Me.hlpProv.SetHelpKeyword(Me.infoWelcome, resources.GetString("infoWelcome.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.infoWelcome, CType(resources.GetObject("infoWelcome.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.infoWelcome, resources.GetString("infoWelcome.HelpString"))
        Me.infoWelcome.Image = My.Resources.frmWizardGeneric
        Me.infoWelcome.Name = "infoWelcome"
        '
        'hlpProv
        '
        resources.ApplyResources(Me.hlpProv, "hlpProv")
        '
        'frmRegistra
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.wizMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.Name = "frmRegistra"
        Me.wizMain.ResumeLayout(False)
        Me.pagCodiceSblocco.ResumeLayout(False)
        Me.panCodiceSblocco.ResumeLayout(False)
        Me.panCodiceSblocco.PerformLayout()
        Me.panWasabi.ResumeLayout(False)
        Me.panWasabi.PerformLayout()
        Me.pagDatiAzienda.ResumeLayout(False)
        Me.panDatiAzienda.ResumeLayout(False)
        Me.panDatiAzienda.PerformLayout()
        Me.pagMainFinish.ResumeLayout(False)
        Me.pagMainWelcome.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wizMain As Jallavik.Framework.UI.Wizard.Wizard
    Friend WithEvents pagMainWelcome As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents pagDatiAzienda As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents pagCodiceSblocco As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents pagMainFinish As Jallavik.Framework.UI.Wizard.WizardPage
    Friend WithEvents infoWelcome As Jallavik.Framework.UI.Wizard.InfoPage
    Friend WithEvents heaStep1 As Jallavik.Framework.UI.Wizard.Header
    Friend WithEvents heaStep2 As Jallavik.Framework.UI.Wizard.Header
    Friend WithEvents panDatiAzienda As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labNome As System.Windows.Forms.Label
    Friend WithEvents txtNome As System.Windows.Forms.TextBox
    Friend WithEvents labRagioneSociale As System.Windows.Forms.Label
    Friend WithEvents txtRagioneSociale As System.Windows.Forms.TextBox
    Friend WithEvents panCodiceSblocco As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labInfoLine01 As System.Windows.Forms.Label
    Friend WithEvents labCodiceProdotto As System.Windows.Forms.Label
    Friend WithEvents labCodiceAccesso As System.Windows.Forms.Label
    Friend WithEvents txtCodiceProdotto As System.Windows.Forms.TextBox
    Friend WithEvents txtCodiceAccesso As System.Windows.Forms.MaskedTextBox
    Friend WithEvents labInfoLine02 As System.Windows.Forms.Label
    Friend WithEvents labCodiceWasabi As System.Windows.Forms.Label
    Friend WithEvents panWasabi As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labLine1 As System.Windows.Forms.Label
    Friend WithEvents txtWasabi01 As System.Windows.Forms.TextBox
    Friend WithEvents txtWasabi02 As System.Windows.Forms.TextBox
    Friend WithEvents labLine2 As System.Windows.Forms.Label
    Friend WithEvents txtWasabi03 As System.Windows.Forms.TextBox
    Friend WithEvents labLine3 As System.Windows.Forms.Label
    Friend WithEvents txtWasabi04 As System.Windows.Forms.TextBox
    Friend WithEvents labInfoLine03 As System.Windows.Forms.Label
    Friend WithEvents infoFinish As Jallavik.Framework.UI.Wizard.InfoPage
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
End Class
End Namespace
