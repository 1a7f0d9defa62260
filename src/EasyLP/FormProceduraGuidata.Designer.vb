Partial Class FormProceduraGuidata
    Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		components = New ComponentModel.Container()
		Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FormProceduraGuidata))
		MenuStrip1 = New MenuStrip()
		FileToolStripMenuItem = New ToolStripMenuItem()
		EsciToolStripMenuItem = New ToolStripMenuItem()
		LinguaToolStripMenuItem = New ToolStripMenuItem()
		HelpT121ToolStripMenuItem = New ToolStripMenuItem()
		InformazioniToolStripMenuItem = New ToolStripMenuItem()
		VerificaAggiornamentoToolStripMenuItem = New ToolStripMenuItem()
		TabControl1 = New TabControl()
		TabPage1 = New DratefenTabPage()
		LabelTitolo = New Label()
		btnT121 = New Button()
		btnT120 = New Button()
		btnK120RTD = New Button()
		btnK121 = New Button()
		TabPage2 = New DratefenTabPage()
		cmbModbusCom = New ComboBox()
		btnRicercaAut = New Button()
		btnStopRicAut = New Button()
		pBarRicercaAut = New ProgressBar()
		btnOffline = New Button()
		TabPage3 = New DratefenTabPage()
		Label1 = New Label()
		txtVersione = New TextBox()
		txtNumSerie = New TextBox()
		txtTAG = New TextBox()
		btnEditTag = New Button()
		TabPage4 = New DratefenTabPage()
		btnNuovaCfg = New Button()
		btnLoadFile = New Button()
		btnModCfg = New Button()
		btnTestCfg = New Button()
		btnLinT121 = New Button()
		btnLinK121 = New Button()
		btnLoadS311A = New Button()
		pBar2 = New ProgressBar()
		btnSendS311A = New Button()
		pBar3 = New ProgressBar()
		TabPage9 = New DratefenTabPage()
		ComboBox7 = New ComboBox()
		dip1 = New ucDratefenDIPSW1()
		dip2 = New ucDratefenDIPSW1()
		Btn_InviaCfg = New Button()
		pBar1 = New ProgressBar()
		btnSaveCfgFile = New Button()
		btnChangeCfg = New Button()
		btnReport1 = New Button()
		TabPage10 = New DratefenTabPage()
		Inpt_type = New ComboBox()
		cmbTempUnit = New ComboBox()
		lblNfili = New Label()
		cmbNfili = New ComboBox()
		lblNfiliWarningT121 = New Label()
		lblGiunto = New Label()
		cmbCJC = New ComboBox()
		Label11 = New Label()
		txtInizioScala = New TextBox()
		txtFondoScala = New TextBox()
		lblUnitInizioScala = New Label()
		lblUnitFondoScala = New Label()
		btnOutScale = New Button()
		lblOffset = New Label()
		txtOffset = New TextBox()
		lblOffsetUnit = New Label()
		btnCorrezione = New Button()
		TabPage11 = New DratefenTabPage()
		Label16 = New Label()
		cmbTestJ3open = New ComboBox()
		cmbOutInv = New ComboBox()
		cmbOutOver = New ComboBox()
		cmbOutFault = New ComboBox()
		cmbFilter = New ComboBox()
		LabelVersioneFW = New Label()
		ComboBoxVersioneFW = New ComboBox()
		Button11 = New Button()
		Labelfail = New Label()
		mAOut_on_fail = New NumericUpDown()
		LabelFailFlag = New Label()
		TabPage12 = New DratefenTabPage()
		Label22 = New Label()
		txtValMis = New TextBox()
		txtOutmA = New TextBox()
		txtOutPerc = New TextBox()
		lblValMis = New Label()
		pBarTest = New ProgressBar()
		lblCJCtest = New Label()
		txtCJC = New TextBox()
		lblCJCUnit = New Label()
		cmbTestTempUnit = New ComboBox()
		btnAutMan = New Button()
		lblTestAutMan = New Label()
		Label26 = New Label()
		lblTestSensore = New Label()
		lblTestInizioScala = New Label()
		lblTestFondoScala = New Label()
		lblTestNfili = New Label()
		lblTestUscita = New Label()
		lblTestFiltro = New Label()
		pnlFlagInterno = New Panel()
		pnlFlag3 = New Panel()
		pnlFlag8 = New Panel()
		pnlFlag9 = New Panel()
		pnlFlag10 = New Panel()
		pnlFlag11 = New Panel()
		pnlFlag12 = New Panel()
		pnlFlag14 = New Panel()
		pnlFlag15 = New Panel()
		Label28 = New Label()
		txtStato = New TextBox()
		btnReport2 = New Button()
		TabPage13 = New DratefenTabPage()
		cmbSensoreT120 = New ComboBox()
		cmbUnitaMisuraT120 = New ComboBox()
		cmbNfiliT120 = New ComboBox()
		lblNfiliWarningT120 = New Label()
		cmbFiltroHzT120 = New ComboBox()
		lblInizioScalaT120 = New Label()
		lblFineScalaT120 = New Label()
		txtInizioScalaT120 = New TextBox()
		txtFineScalaT120 = New TextBox()
		btnScalaT120 = New Button()
		lblOffsetT120 = New Label()
		txtOffsetT120 = New TextBox()
		btnOffsetT120 = New Button()
		TabPage14 = New DratefenTabPage()
		Label105 = New Label()
		cmbOutModeT120 = New ComboBox()
		cmbOutOverT120 = New ComboBox()
		cmbOutFaultT120 = New ComboBox()
		cmbOutFilterT120 = New ComboBox()
		TabPage15 = New DratefenTabPage()
		Label127 = New Label()
		txtMisuraTT120 = New TextBox()
		txtUscitamATT120 = New TextBox()
		txtUscitaPercTT120 = New TextBox()
		lblUnitaMisuraTT120 = New Label()
		pBarT120 = New ProgressBar()
		cmbUnitaMisuraTT120 = New ComboBox()
		pnlTT120 = New Panel()
		btnAutManTT120 = New Button()
		lblAutManTT120 = New Label()
		Label87 = New Label()
		lblSensoreTT120 = New Label()
		lblInizioScalaTT120 = New Label()
		lblFineScalaTT120 = New Label()
		lblNfiliTT120 = New Label()
		lblUscitaTT120 = New Label()
		lblFiltroTT120 = New Label()
		pnlFlagInternoT120 = New Panel()
		pnlFlag3T120 = New Panel()
		pnlFlag8T120 = New Panel()
		pnlFlag9T120 = New Panel()
		pnlFlag10T120 = New Panel()
		pnlFlag11T120 = New Panel()
		pnlFlag12T120 = New Panel()
		Label131 = New Label()
		TabPage16 = New DratefenTabPage()
		cmbSensoreK120 = New ComboBox()
		cmbUnitaMisuraK120 = New ComboBox()
		cmbNfiliK120 = New ComboBox()
		cmbFiltroHzK120 = New ComboBox()
		lblInizioScalaK120 = New Label()
		lblFineScalaK120 = New Label()
		txtInizioScalaK120 = New TextBox()
		txtFineScalaK120 = New TextBox()
		btnScalaK120 = New Button()
		lblOffsetK120 = New Label()
		txtOffsetK120 = New TextBox()
		btnOffsetK120 = New Button()
		TabPage17 = New DratefenTabPage()
		Label142 = New Label()
		cmbUscitaModoK120 = New ComboBox()
		cmbUscitaOverK120 = New ComboBox()
		cmbUscitaFaultK120 = New ComboBox()
		cmbUscitaFiltroK120 = New ComboBox()
		TabPage18 = New DratefenTabPage()
		Label164 = New Label()
		txtMisuraTK120 = New TextBox()
		txtUscitamATK120 = New TextBox()
		txtUscitaPercTK120 = New TextBox()
		lblUnitaMisuraTK120 = New Label()
		pBarK120 = New ProgressBar()
		cmbUnitaMisuraTK120 = New ComboBox()
		pnlAutManTK120 = New Panel()
		btnAutManTK120 = New Button()
		lblAutManTK120 = New Label()
		Label160 = New Label()
		lblSensoreTK120 = New Label()
		lblInizioScalaTK120 = New Label()
		lblFineScalaTK120 = New Label()
		lblNfiliTK120 = New Label()
		lblUscitaTK120 = New Label()
		lblFiltroTK120 = New Label()
		pnlFlagInternoTK120 = New Panel()
		pnlFlag3TK120 = New Panel()
		pnlFlag8TK120 = New Panel()
		pnlFlag9TK120 = New Panel()
		pnlFlag10TK120 = New Panel()
		pnlFlag11TK120 = New Panel()
		pnlFlag12TK120 = New Panel()
		Label144 = New Label()
		TabPage19 = New DratefenTabPage()
		Inpt_typeK121 = New ComboBox()
		cmbTempUnitK121 = New ComboBox()
		lblNfiliK121 = New Label()
		cmbNfiliK121 = New ComboBox()
		lblGiuntoK121 = New Label()
		cmbCJCK121 = New ComboBox()
		Label181 = New Label()
		txtInizioScalaK121 = New TextBox()
		txtFondoScalaK121 = New TextBox()
		lblUnitInizioScalaK121 = New Label()
		lblUnitFondoScalaK121 = New Label()
		btnOutScaleK121 = New Button()
		lblOffsetK121 = New Label()
		txtOffsetK121 = New TextBox()
		lblOffsetUnitK121 = New Label()
		btnCorrezioneK121 = New Button()
		TabPage20 = New DratefenTabPage()
		Label175 = New Label()
		cmbTestJ3openK121 = New ComboBox()
		cmbOutInvK121 = New ComboBox()
		cmbOutOverK121 = New ComboBox()
		cmbOutFaultK121 = New ComboBox()
		cmbFilterK121 = New ComboBox()
		TabPage21 = New DratefenTabPage()
		Label262 = New Label()
		txtValMisK121 = New TextBox()
		txtOutmAK121 = New TextBox()
		txtOutPercK121 = New TextBox()
		lblValMisK121 = New Label()
		pBarTestK121 = New ProgressBar()
		lblCJCtestK121 = New Label()
		txtCJCK121 = New TextBox()
		lblCJCUnitK121 = New Label()
		cmbTestTempUnitK121 = New ComboBox()
		btnAutManK121 = New Button()
		lblTestAutManK121 = New Label()
		Label264 = New Label()
		lblTestSensoreK121 = New Label()
		lblTestInizioScalaK121 = New Label()
		lblTestFondoScalaK121 = New Label()
		lblTestNfiliK121 = New Label()
		lblTestUscitaK121 = New Label()
		lblTestFiltroK121 = New Label()
		pnlFlagInternoK121 = New Panel()
		pnlFlag3K121 = New Panel()
		pnlFlag8K121 = New Panel()
		pnlFlag9K121 = New Panel()
		pnlFlag10K121 = New Panel()
		pnlFlag11K121 = New Panel()
		pnlFlag12K121 = New Panel()
		pnlFlag14K121 = New Panel()
		pnlFlag15K121 = New Panel()
		Label247 = New Label()
		btnHome = New Button()
		btnTornaMenuCfg = New Button()
		btnHelp = New Button()
		btnIndietro = New Button()
		btnAvanti = New Button()
		Timer1 = New Timer(components)
		Timer2 = New Timer(components)
		Timer3 = New Timer(components)
		Timer4 = New Timer(components)
		Timer5 = New Timer(components)
		MenuStrip1.SuspendLayout()
		TabControl1.SuspendLayout()
		CType(mAOut_on_fail, ComponentModel.ISupportInitialize).BeginInit()
		SuspendLayout()
		'
		'MenuStrip1
		'
		MenuStrip1.Items.AddRange(New ToolStripItem() {FileToolStripMenuItem, LinguaToolStripMenuItem, HelpT121ToolStripMenuItem, InformazioniToolStripMenuItem, VerificaAggiornamentoToolStripMenuItem})
		'
		'FileToolStripMenuItem
		'
		FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {EsciToolStripMenuItem})
		FileToolStripMenuItem.Text = "File"
		'
		'EsciToolStripMenuItem
		'
		resources.ApplyResources(EsciToolStripMenuItem, "EsciToolStripMenuItem")
		'
		'LinguaToolStripMenuItem
		'
		resources.ApplyResources(LinguaToolStripMenuItem, "LinguaToolStripMenuItem")
		'
		'HelpT121ToolStripMenuItem
		'
		resources.ApplyResources(HelpT121ToolStripMenuItem, "HelpT121ToolStripMenuItem")
		'
		'InformazioniToolStripMenuItem
		'
		resources.ApplyResources(InformazioniToolStripMenuItem, "InformazioniToolStripMenuItem")
		'
		'VerificaAggiornamentoToolStripMenuItem
		'
		resources.ApplyResources(VerificaAggiornamentoToolStripMenuItem, "VerificaAggiornamentoToolStripMenuItem")
		'
		'TabControl1
		'
		TabControl1.Appearance = TabAppearance.Buttons
		TabControl1.Controls.AddRange(New Control() {TabPage1, TabPage2, TabPage3, TabPage4, TabPage9, TabPage10, TabPage11, TabPage12, TabPage13, TabPage14, TabPage15, TabPage16, TabPage17, TabPage18, TabPage19, TabPage20, TabPage21})
		TabControl1.Dock = DockStyle.Fill
		TabControl1.ItemSize = New Size(0, 1)
		TabControl1.SizeMode = TabSizeMode.Fixed
		'
		'TabPage1
		'
		TabPage1.Controls.AddRange(New Control() {LabelTitolo, btnT121, btnT120, btnK120RTD, btnK121})
		'
		'LabelTitolo
		'
		LabelTitolo.AutoSize = True
		LabelTitolo.Font = New Font("Microsoft Sans Serif", 14.25!, FontStyle.Bold)
		LabelTitolo.Location = New Point(20, 20)
		resources.ApplyResources(LabelTitolo, "LabelTitolo")
		'
		'btnT121
		'
		btnT121.Location = New Point(20, 100)
		btnT121.Size = New Size(170, 60)
		btnT121.Text = "T121"
		'
		'btnT120
		'
		btnT120.Location = New Point(210, 100)
		btnT120.Size = New Size(170, 60)
		btnT120.Text = "T120"
		'
		'btnK120RTD
		'
		btnK120RTD.Location = New Point(400, 100)
		btnK120RTD.Size = New Size(170, 60)
		btnK120RTD.Text = "K120 RTD"
		'
		'btnK121
		'
		btnK121.Location = New Point(590, 100)
		btnK121.Size = New Size(170, 60)
		btnK121.Text = "K121"
		'
		'TabPage2
		'
		TabPage2.Controls.AddRange(New Control() {cmbModbusCom, btnRicercaAut, btnStopRicAut, pBarRicercaAut, btnOffline})
		'
		'cmbModbusCom
		'
		cmbModbusCom.DropDownStyle = ComboBoxStyle.DropDownList
		cmbModbusCom.Location = New Point(20, 20)
		'
		'btnRicercaAut
		'
		btnRicercaAut.Location = New Point(20, 60)
		btnRicercaAut.Size = New Size(150, 23)
		resources.ApplyResources(btnRicercaAut, "btnRicercaAut")
		'
		'btnStopRicAut
		'
		btnStopRicAut.Location = New Point(180, 60)
		btnStopRicAut.Text = "Stop"
		'
		'pBarRicercaAut
		'
		pBarRicercaAut.Location = New Point(20, 95)
		pBarRicercaAut.Size = New Size(235, 23)
		'
		'btnOffline
		'
		btnOffline.Location = New Point(20, 140)
		btnOffline.Size = New Size(150, 23)
		resources.ApplyResources(btnOffline, "btnOffline")
		'
		'TabPage3
		'
		TabPage3.Controls.AddRange(New Control() {Label1, txtVersione, txtNumSerie, txtTAG, btnEditTag})
		'
		'Label1
		'
		Label1.AutoSize = True
		Label1.Location = New Point(20, 23)
		resources.ApplyResources(Label1, "Label1")
		'
		'txtVersione
		'
		txtVersione.Location = New Point(160, 20)
		txtVersione.ReadOnly = True
		'
		'txtNumSerie
		'
		txtNumSerie.Location = New Point(160, 47)
		txtNumSerie.ReadOnly = True
		'
		'txtTAG
		'
		txtTAG.Location = New Point(160, 74)
		txtTAG.MaxLength = 16
		txtTAG.ReadOnly = True
		txtTAG.Size = New Size(150, 20)
		'
		'btnEditTag
		'
		btnEditTag.Location = New Point(320, 72)
		resources.ApplyResources(btnEditTag, "btnEditTag")
		'
		'TabPage4
		'
		TabPage4.Controls.AddRange(New Control() {btnNuovaCfg, btnLoadFile, btnModCfg, btnTestCfg, btnLinT121, btnLinK121, btnLoadS311A, pBar2, btnSendS311A, pBar3})
		'
		'btnNuovaCfg
		'
		btnNuovaCfg.Location = New Point(20, 20)
		btnNuovaCfg.Size = New Size(250, 30)
		resources.ApplyResources(btnNuovaCfg, "btnNuovaCfg")
		'
		'btnLoadFile
		'
		btnLoadFile.Location = New Point(20, 60)
		btnLoadFile.Size = New Size(250, 30)
		resources.ApplyResources(btnLoadFile, "btnLoadFile")
		'
		'btnModCfg
		'
		btnModCfg.Location = New Point(20, 100)
		btnModCfg.Size = New Size(250, 30)
		resources.ApplyResources(btnModCfg, "btnModCfg")
		'
		'btnTestCfg
		'
		btnTestCfg.Location = New Point(20, 140)
		btnTestCfg.Size = New Size(250, 30)
		resources.ApplyResources(btnTestCfg, "btnTestCfg")
		'
		'btnLinT121
		'
		btnLinT121.Location = New Point(20, 180)
		btnLinT121.Size = New Size(250, 30)
		resources.ApplyResources(btnLinT121, "btnLinT121")
		'
		'btnLinK121
		'
		btnLinK121.Location = New Point(290, 180)
		btnLinK121.Size = New Size(250, 30)
		resources.ApplyResources(btnLinK121, "btnLinK121")
		'
		'btnLoadS311A
		'
		btnLoadS311A.Location = New Point(20, 240)
		btnLoadS311A.Size = New Size(250, 30)
		resources.ApplyResources(btnLoadS311A, "btnLoadS311A")
		'
		'pBar2
		'
		pBar2.Location = New Point(290, 243)
		pBar2.Size = New Size(250, 23)
		'
		'btnSendS311A
		'
		btnSendS311A.Location = New Point(20, 280)
		btnSendS311A.Size = New Size(250, 30)
		resources.ApplyResources(btnSendS311A, "btnSendS311A")
		'
		'pBar3
		'
		pBar3.Location = New Point(290, 283)
		pBar3.Size = New Size(250, 23)
		'
		'TabPage9
		'
		TabPage9.Controls.AddRange(New Control() {ComboBox7, dip1, dip2, Btn_InviaCfg, pBar1, btnSaveCfgFile, btnChangeCfg, btnReport1})
		'
		'ComboBox7
		'
		ComboBox7.DropDownStyle = ComboBoxStyle.DropDownList
		ComboBox7.Items.AddRange(New Object() {"4-20 mA", "0-1 V", "0.25-1.25 V"})
		ComboBox7.Location = New Point(20, 20)
		'
		'dip1
		'
		dip1.Location = New Point(400, 20)
		dip1.Visible = False
		'
		'dip2
		'
		dip2.Location = New Point(400, 90)
		dip2.Visible = False
		'
		'Btn_InviaCfg
		'
		Btn_InviaCfg.Location = New Point(20, 70)
		Btn_InviaCfg.Size = New Size(250, 30)
		resources.ApplyResources(Btn_InviaCfg, "Btn_InviaCfg")
		'
		'pBar1
		'
		pBar1.Location = New Point(20, 105)
		pBar1.Size = New Size(250, 23)
		'
		'btnSaveCfgFile
		'
		btnSaveCfgFile.Location = New Point(20, 150)
		btnSaveCfgFile.Size = New Size(250, 30)
		resources.ApplyResources(btnSaveCfgFile, "btnSaveCfgFile")
		'
		'btnChangeCfg
		'
		btnChangeCfg.Location = New Point(20, 190)
		btnChangeCfg.Size = New Size(250, 30)
		resources.ApplyResources(btnChangeCfg, "btnChangeCfg")
		'
		'btnReport1
		'
		btnReport1.Location = New Point(20, 230)
		btnReport1.Size = New Size(250, 30)
		btnReport1.Text = "Report"
		'
		'TabPage10
		'
		TabPage10.Controls.AddRange(New Control() {Inpt_type, cmbTempUnit, lblNfili, cmbNfili, lblNfiliWarningT121, lblGiunto, cmbCJC, Label11, txtInizioScala, txtFondoScala, lblUnitInizioScala, lblUnitFondoScala, btnOutScale, lblOffset, txtOffset, lblOffsetUnit, btnCorrezione})
		'
		'Inpt_type
		'
		Inpt_type.DropDownStyle = ComboBoxStyle.DropDownList
		Inpt_type.Items.AddRange(New Object() {"Pt100", "Pt500", "Pt1000", "Ni100", "TC J", "TC K", "TC R", "TC S", "TC T", "TC B", "TC E", "TC N"})
		Inpt_type.Location = New Point(160, 20)
		'
		'cmbTempUnit
		'
		cmbTempUnit.DropDownStyle = ComboBoxStyle.DropDownList
		cmbTempUnit.Items.AddRange(New Object() {"°C", "°F"})
		cmbTempUnit.Location = New Point(160, 47)
		'
		'lblNfili
		'
		lblNfili.Location = New Point(20, 77)
		resources.ApplyResources(lblNfili, "lblNfili")
		'
		'cmbNfili
		'
		cmbNfili.DropDownStyle = ComboBoxStyle.DropDownList
		cmbNfili.Items.AddRange(New Object() {resources.GetString("cmbNfili.Items"), resources.GetString("cmbNfili.Items1"), resources.GetString("cmbNfili.Items2")})
		cmbNfili.Location = New Point(160, 74)
		'
		'lblNfiliWarningT121
		'
		lblNfiliWarningT121.AutoSize = True
		lblNfiliWarningT121.Location = New Point(290, 77)
		resources.ApplyResources(lblNfiliWarningT121, "lblNfiliWarningT121")
		'
		'lblGiunto
		'
		lblGiunto.Location = New Point(20, 104)
		resources.ApplyResources(lblGiunto, "lblGiunto")
		'
		'cmbCJC
		'
		cmbCJC.DropDownStyle = ComboBoxStyle.DropDownList
		cmbCJC.Items.AddRange(New Object() {resources.GetString("cmbCJC.Items"), resources.GetString("cmbCJC.Items1"), resources.GetString("cmbCJC.Items2")})
		cmbCJC.Location = New Point(160, 101)
		'
		'Label11
		'
		Label11.AutoSize = True
		Label11.Location = New Point(20, 131)
		resources.ApplyResources(Label11, "Label11")
		'
		'txtInizioScala
		'
		txtInizioScala.Location = New Point(160, 128)
		'
		'txtFondoScala
		'
		txtFondoScala.Location = New Point(160, 155)
		'
		'lblUnitInizioScala
		'
		lblUnitInizioScala.Location = New Point(265, 131)
		lblUnitInizioScala.Text = "°C"
		'
		'lblUnitFondoScala
		'
		lblUnitFondoScala.Location = New Point(265, 158)
		lblUnitFondoScala.Text = "°C"
		'
		'btnOutScale
		'
		btnOutScale.Location = New Point(380, 140)
		btnOutScale.Size = New Size(100, 23)
		resources.ApplyResources(btnOutScale, "btnOutScale")
		'
		'lblOffset
		'
		lblOffset.Location = New Point(20, 195)
		lblOffset.Text = "Offset"
		'
		'txtOffset
		'
		txtOffset.Location = New Point(160, 192)
		'
		'lblOffsetUnit
		'
		lblOffsetUnit.Location = New Point(265, 195)
		lblOffsetUnit.Text = "°C"
		'
		'btnCorrezione
		'
		btnCorrezione.Location = New Point(380, 190)
		btnCorrezione.Size = New Size(100, 23)
		resources.ApplyResources(btnCorrezione, "btnCorrezione")
		'
		'TabPage11
		'
		TabPage11.Controls.AddRange(New Control() {Label16, cmbTestJ3open, cmbOutInv, cmbOutOver, cmbOutFault, cmbFilter, LabelVersioneFW, ComboBoxVersioneFW, Button11, Labelfail, mAOut_on_fail, LabelFailFlag})
		'
		'Label16
		'
		Label16.AutoSize = True
		Label16.Location = New Point(20, 23)
		resources.ApplyResources(Label16, "Label16")
		'
		'cmbTestJ3open
		'
		cmbTestJ3open.DropDownStyle = ComboBoxStyle.DropDownList
		cmbTestJ3open.Items.AddRange(New Object() {resources.GetString("cmbOutOver.Items"), resources.GetString("cmbOutOver.Items1")})
		cmbTestJ3open.Location = New Point(160, 20)
		'
		'cmbOutInv
		'
		cmbOutInv.DropDownStyle = ComboBoxStyle.DropDownList
		cmbOutInv.Items.AddRange(New Object() {resources.GetString("cmbOutInv.Items"), resources.GetString("cmbOutInv.Items1")})
		cmbOutInv.Location = New Point(160, 47)
		'
		'cmbOutOver
		'
		cmbOutOver.DropDownStyle = ComboBoxStyle.DropDownList
		cmbOutOver.Items.AddRange(New Object() {resources.GetString("cmbOutOver.Items"), resources.GetString("cmbOutOver.Items1")})
		cmbOutOver.Location = New Point(160, 74)
		'
		'cmbOutFault
		'
		cmbOutFault.DropDownStyle = ComboBoxStyle.DropDownList
		cmbOutFault.Items.AddRange(New Object() {resources.GetString("cmbOutFault.Items"), resources.GetString("cmbOutFault.Items1"), resources.GetString("cmbOutFault.Items2")})
		cmbOutFault.Location = New Point(160, 101)
		'
		'cmbFilter
		'
		cmbFilter.DropDownStyle = ComboBoxStyle.DropDownList
		cmbFilter.Items.AddRange(New Object() {resources.GetString("cmbFilter.Items"), resources.GetString("cmbFilter.Items1"), resources.GetString("cmbFilter.Items2"), resources.GetString("cmbFilter.Items3")})
		cmbFilter.Location = New Point(160, 128)
		'
		'LabelVersioneFW
		'
		LabelVersioneFW.AutoSize = True
		LabelVersioneFW.Location = New Point(20, 158)
		resources.ApplyResources(LabelVersioneFW, "LabelVersioneFW")
		'
		'ComboBoxVersioneFW
		'
		ComboBoxVersioneFW.DropDownStyle = ComboBoxStyle.DropDownList
		ComboBoxVersioneFW.Items.AddRange(New Object() {"< 2.00", ">= 2.00"})
		ComboBoxVersioneFW.Location = New Point(160, 155)
		'
		'Button11
		'
		Button11.Location = New Point(290, 153)
		resources.ApplyResources(Button11, "Button11")
		'
		'Labelfail
		'
		Labelfail.AutoSize = True
		Labelfail.Location = New Point(20, 185)
		resources.ApplyResources(Labelfail, "Labelfail")
		'
		'mAOut_on_fail
		'
		mAOut_on_fail.Enabled = False
		mAOut_on_fail.Location = New Point(160, 182)
		mAOut_on_fail.Maximum = New Decimal(New Integer() {25000, 0, 0, 0})
		mAOut_on_fail.Value = New Decimal(New Integer() {3400, 0, 0, 0})
		'
		'LabelFailFlag
		'
		LabelFailFlag.AutoSize = True
		LabelFailFlag.Location = New Point(290, 185)
		resources.ApplyResources(LabelFailFlag, "LabelFailFlag")
		'
		'TabPage12
		'
		TabPage12.Controls.AddRange(New Control() {Label22, txtValMis, txtOutmA, txtOutPerc, lblValMis, pBarTest, lblCJCtest, txtCJC, lblCJCUnit, cmbTestTempUnit, btnAutMan, lblTestAutMan, Label26, lblTestSensore, lblTestInizioScala, lblTestFondoScala, lblTestNfili, lblTestUscita, lblTestFiltro, pnlFlagInterno, pnlFlag3, pnlFlag8, pnlFlag9, pnlFlag10, pnlFlag11, pnlFlag12, pnlFlag14, pnlFlag15, Label28, txtStato, btnReport2})
		'
		'Label22
		'
		Label22.AutoSize = True
		Label22.Location = New Point(20, 23)
		resources.ApplyResources(Label22, "Label22")
		'
		'txtValMis
		'
		txtValMis.Location = New Point(160, 20)
		'
		'txtOutmA
		'
		txtOutmA.Location = New Point(160, 47)
		'
		'txtOutPerc
		'
		txtOutPerc.Location = New Point(160, 74)
		'
		'lblValMis
		'
		lblValMis.Location = New Point(265, 23)
		lblValMis.Text = "°C"
		'
		'pBarTest
		'
		pBarTest.Location = New Point(160, 101)
		'
		'lblCJCtest
		'
		lblCJCtest.Location = New Point(20, 131)
		resources.ApplyResources(lblCJCtest, "lblGiunto")
		'
		'txtCJC
		'
		txtCJC.Location = New Point(160, 128)
		'
		'lblCJCUnit
		'
		lblCJCUnit.Location = New Point(265, 131)
		lblCJCUnit.Text = "°C"
		'
		'cmbTestTempUnit
		'
		cmbTestTempUnit.DropDownStyle = ComboBoxStyle.DropDownList
		cmbTestTempUnit.Items.AddRange(New Object() {"°C", "°F"})
		cmbTestTempUnit.Location = New Point(160, 155)
		'
		'btnAutMan
		'
		btnAutMan.Location = New Point(20, 190)
		btnAutMan.Text = "Auto/Man"
		'
		'lblTestAutMan
		'
		lblTestAutMan.Location = New Point(105, 195)
		'
		'Label26
		'
		Label26.AutoSize = True
		Label26.Location = New Point(400, 20)
		resources.ApplyResources(Label26, "Label26")
		'
		'lblTestSensore
		'
		lblTestSensore.Location = New Point(400, 45)
		'
		'lblTestInizioScala
		'
		lblTestInizioScala.Location = New Point(400, 70)
		'
		'lblTestFondoScala
		'
		lblTestFondoScala.Location = New Point(400, 95)
		'
		'lblTestNfili
		'
		lblTestNfili.Location = New Point(400, 120)
		'
		'lblTestUscita
		'
		lblTestUscita.Location = New Point(400, 145)
		'
		'lblTestFiltro
		'
		lblTestFiltro.Location = New Point(400, 170)
		'
		'pnlFlagInterno
		'
		pnlFlagInterno.BackColor = Color.DimGray
		pnlFlagInterno.Location = New Point(620, 22)
		pnlFlagInterno.Size = New Size(10, 10)
		'
		'pnlFlag3
		'
		pnlFlag3.BackColor = Color.DimGray
		pnlFlag3.Location = New Point(620, 36)
		pnlFlag3.Size = New Size(10, 10)
		'
		'pnlFlag8
		'
		pnlFlag8.BackColor = Color.DimGray
		pnlFlag8.Location = New Point(620, 49)
		pnlFlag8.Size = New Size(10, 10)
		'
		'pnlFlag9
		'
		pnlFlag9.BackColor = Color.DimGray
		pnlFlag9.Location = New Point(620, 62)
		pnlFlag9.Size = New Size(10, 10)
		'
		'pnlFlag10
		'
		pnlFlag10.BackColor = Color.DimGray
		pnlFlag10.Location = New Point(620, 76)
		pnlFlag10.Size = New Size(10, 10)
		'
		'pnlFlag11
		'
		pnlFlag11.BackColor = Color.DimGray
		pnlFlag11.Location = New Point(620, 90)
		pnlFlag11.Size = New Size(10, 10)
		'
		'pnlFlag12
		'
		pnlFlag12.BackColor = Color.DimGray
		pnlFlag12.Location = New Point(620, 103)
		pnlFlag12.Size = New Size(10, 10)
		'
		'pnlFlag14
		'
		pnlFlag14.BackColor = Color.DimGray
		pnlFlag14.Location = New Point(620, 116)
		pnlFlag14.Size = New Size(10, 10)
		'
		'pnlFlag15
		'
		pnlFlag15.BackColor = Color.DimGray
		pnlFlag15.Location = New Point(620, 130)
		pnlFlag15.Size = New Size(10, 10)
		'
		'Label28
		'
		Label28.AutoSize = True
		Label28.Location = New Point(634, 20)
		resources.ApplyResources(Label28, "Label28")
		'
		'txtStato
		'
		txtStato.Location = New Point(20, 219)
		txtStato.Size = New Size(360, 20)
		'
		'btnReport2
		'
		btnReport2.Location = New Point(20, 254)
		btnReport2.Text = "Report"
		'
		'TabPage13
		'
		TabPage13.Controls.AddRange(New Control() {cmbSensoreT120, cmbUnitaMisuraT120, cmbNfiliT120, lblNfiliWarningT120, cmbFiltroHzT120, lblInizioScalaT120, lblFineScalaT120, txtInizioScalaT120, txtFineScalaT120, btnScalaT120, lblOffsetT120, txtOffsetT120, btnOffsetT120})
		'
		'cmbSensoreT120
		'
		cmbSensoreT120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbSensoreT120.Items.AddRange(New Object() {"Pt100", "Pt500", "Pt1000", "Ni100", "TC J", "TC K", "TC R", "TC S", "TC T", "TC B", "TC E", "TC N"})
		cmbSensoreT120.Location = New Point(160, 20)
		'
		'cmbUnitaMisuraT120
		'
		cmbUnitaMisuraT120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbUnitaMisuraT120.Items.AddRange(New Object() {"°C", "°F"})
		cmbUnitaMisuraT120.Location = New Point(160, 47)
		'
		'cmbNfiliT120
		'
		cmbNfiliT120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbNfiliT120.Items.AddRange(New Object() {resources.GetString("cmbNfili.Items"), resources.GetString("cmbNfili.Items1"), resources.GetString("cmbNfili.Items2")})
		cmbNfiliT120.Location = New Point(160, 74)
		'
		'lblNfiliWarningT120
		'
		lblNfiliWarningT120.AutoSize = True
		lblNfiliWarningT120.Location = New Point(290, 77)
		resources.ApplyResources(lblNfiliWarningT120, "lblNfiliWarningT121")
		'
		'cmbFiltroHzT120
		'
		cmbFiltroHzT120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbFiltroHzT120.Items.AddRange(New Object() {"50 Hz", "60 Hz"})
		cmbFiltroHzT120.Location = New Point(160, 101)
		'
		'lblInizioScalaT120
		'
		lblInizioScalaT120.Location = New Point(20, 131)
		resources.ApplyResources(lblInizioScalaT120, "lblInizioScalaT120")
		'
		'lblFineScalaT120
		'
		lblFineScalaT120.Location = New Point(20, 158)
		resources.ApplyResources(lblFineScalaT120, "lblFineScalaT120")
		'
		'txtInizioScalaT120
		'
		txtInizioScalaT120.Location = New Point(160, 128)
		'
		'txtFineScalaT120
		'
		txtFineScalaT120.Location = New Point(160, 155)
		'
		'btnScalaT120
		'
		btnScalaT120.Location = New Point(380, 140)
		btnScalaT120.Size = New Size(100, 23)
		resources.ApplyResources(btnScalaT120, "btnOutScale")
		'
		'lblOffsetT120
		'
		lblOffsetT120.Location = New Point(20, 195)
		lblOffsetT120.Text = "Offset"
		'
		'txtOffsetT120
		'
		txtOffsetT120.Location = New Point(160, 192)
		'
		'btnOffsetT120
		'
		btnOffsetT120.Location = New Point(380, 190)
		btnOffsetT120.Size = New Size(100, 23)
		resources.ApplyResources(btnOffsetT120, "btnCorrezione")
		'
		'TabPage14
		'
		TabPage14.Controls.AddRange(New Control() {Label105, cmbOutModeT120, cmbOutOverT120, cmbOutFaultT120, cmbOutFilterT120})
		'
		'Label105
		'
		Label105.AutoSize = True
		Label105.Location = New Point(20, 23)
		resources.ApplyResources(Label105, "Label105")
		'
		'cmbOutModeT120
		'
		cmbOutModeT120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbOutModeT120.Items.AddRange(New Object() {"4-20 mA", "20-4 mA"})
		cmbOutModeT120.Location = New Point(160, 20)
		'
		'cmbOutOverT120
		'
		cmbOutOverT120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbOutOverT120.Items.AddRange(New Object() {resources.GetString("cmbOutOver.Items"), resources.GetString("cmbOutOver.Items1")})
		cmbOutOverT120.Location = New Point(160, 47)
		'
		'cmbOutFaultT120
		'
		cmbOutFaultT120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbOutFaultT120.Items.AddRange(New Object() {resources.GetString("cmbOutFault.Items"), resources.GetString("cmbOutFault.Items1"), resources.GetString("cmbOutFault.Items2")})
		cmbOutFaultT120.Location = New Point(160, 74)
		'
		'cmbOutFilterT120
		'
		cmbOutFilterT120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbOutFilterT120.Items.AddRange(New Object() {resources.GetString("cmbFilter.Items"), resources.GetString("cmbFilter.Items1"), resources.GetString("cmbFilter.Items2"), resources.GetString("cmbFilter.Items3")})
		cmbOutFilterT120.Location = New Point(160, 101)
		'
		'TabPage15
		'
		TabPage15.Controls.AddRange(New Control() {Label127, txtMisuraTT120, txtUscitamATT120, txtUscitaPercTT120, lblUnitaMisuraTT120, pBarT120, cmbUnitaMisuraTT120, pnlTT120, Label87, lblSensoreTT120, lblInizioScalaTT120, lblFineScalaTT120, lblNfiliTT120, lblUscitaTT120, lblFiltroTT120, pnlFlagInternoT120, pnlFlag3T120, pnlFlag8T120, pnlFlag9T120, pnlFlag10T120, pnlFlag11T120, pnlFlag12T120, Label131})
		'
		'Label127
		'
		Label127.AutoSize = True
		Label127.Location = New Point(20, 23)
		resources.ApplyResources(Label127, "Label22")
		'
		'txtMisuraTT120
		'
		txtMisuraTT120.Location = New Point(160, 20)
		'
		'txtUscitamATT120
		'
		txtUscitamATT120.Location = New Point(160, 47)
		'
		'txtUscitaPercTT120
		'
		txtUscitaPercTT120.Location = New Point(160, 74)
		'
		'lblUnitaMisuraTT120
		'
		lblUnitaMisuraTT120.Location = New Point(265, 23)
		lblUnitaMisuraTT120.Text = "°C"
		'
		'pBarT120
		'
		pBarT120.Location = New Point(160, 101)
		'
		'cmbUnitaMisuraTT120
		'
		cmbUnitaMisuraTT120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbUnitaMisuraTT120.Items.AddRange(New Object() {"°C", "°F"})
		cmbUnitaMisuraTT120.Location = New Point(160, 155)
		'
		'pnlTT120
		'
		pnlTT120.Controls.AddRange(New Control() {btnAutManTT120, lblAutManTT120})
		pnlTT120.Location = New Point(20, 187)
		pnlTT120.Size = New Size(360, 30)
		'
		'btnAutManTT120
		'
		btnAutManTT120.Location = New Point(0, 3)
		btnAutManTT120.Text = "Auto/Man"
		'
		'lblAutManTT120
		'
		lblAutManTT120.Location = New Point(85, 8)
		'
		'Label87
		'
		Label87.AutoSize = True
		Label87.Location = New Point(400, 20)
		resources.ApplyResources(Label87, "Label26")
		'
		'lblSensoreTT120
		'
		lblSensoreTT120.Location = New Point(400, 45)
		'
		'lblInizioScalaTT120
		'
		lblInizioScalaTT120.Location = New Point(400, 70)
		'
		'lblFineScalaTT120
		'
		lblFineScalaTT120.Location = New Point(400, 95)
		'
		'lblNfiliTT120
		'
		lblNfiliTT120.Location = New Point(400, 120)
		'
		'lblUscitaTT120
		'
		lblUscitaTT120.Location = New Point(400, 145)
		'
		'lblFiltroTT120
		'
		lblFiltroTT120.Location = New Point(400, 170)
		'
		'pnlFlagInternoT120
		'
		pnlFlagInternoT120.BackColor = Color.DimGray
		pnlFlagInternoT120.Location = New Point(620, 22)
		pnlFlagInternoT120.Size = New Size(10, 10)
		'
		'pnlFlag3T120
		'
		pnlFlag3T120.BackColor = Color.DimGray
		pnlFlag3T120.Location = New Point(620, 36)
		pnlFlag3T120.Size = New Size(10, 10)
		'
		'pnlFlag8T120
		'
		pnlFlag8T120.BackColor = Color.DimGray
		pnlFlag8T120.Location = New Point(620, 49)
		pnlFlag8T120.Size = New Size(10, 10)
		'
		'pnlFlag9T120
		'
		pnlFlag9T120.BackColor = Color.DimGray
		pnlFlag9T120.Location = New Point(620, 62)
		pnlFlag9T120.Size = New Size(10, 10)
		'
		'pnlFlag10T120
		'
		pnlFlag10T120.BackColor = Color.DimGray
		pnlFlag10T120.Location = New Point(620, 76)
		pnlFlag10T120.Size = New Size(10, 10)
		'
		'pnlFlag11T120
		'
		pnlFlag11T120.BackColor = Color.DimGray
		pnlFlag11T120.Location = New Point(620, 90)
		pnlFlag11T120.Size = New Size(10, 10)
		'
		'pnlFlag12T120
		'
		pnlFlag12T120.BackColor = Color.DimGray
		pnlFlag12T120.Location = New Point(620, 103)
		pnlFlag12T120.Size = New Size(10, 10)
		'
		'Label131
		'
		Label131.AutoSize = True
		Label131.Location = New Point(634, 20)
		resources.ApplyResources(Label131, "Label131")
		'
		'TabPage16
		'
		TabPage16.Controls.AddRange(New Control() {cmbSensoreK120, cmbUnitaMisuraK120, cmbNfiliK120, cmbFiltroHzK120, lblInizioScalaK120, lblFineScalaK120, txtInizioScalaK120, txtFineScalaK120, btnScalaK120, lblOffsetK120, txtOffsetK120, btnOffsetK120})
		'
		'cmbSensoreK120
		'
		cmbSensoreK120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbSensoreK120.Items.AddRange(New Object() {"Pt100", "Pt500", "Pt1000", "Ni100"})
		cmbSensoreK120.Location = New Point(160, 20)
		'
		'cmbUnitaMisuraK120
		'
		cmbUnitaMisuraK120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbUnitaMisuraK120.Items.AddRange(New Object() {"°C", "°F"})
		cmbUnitaMisuraK120.Location = New Point(160, 47)
		'
		'cmbNfiliK120
		'
		cmbNfiliK120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbNfiliK120.Items.AddRange(New Object() {resources.GetString("cmbNfili.Items"), resources.GetString("cmbNfili.Items1"), resources.GetString("cmbNfili.Items2")})
		cmbNfiliK120.Location = New Point(160, 74)
		'
		'cmbFiltroHzK120
		'
		cmbFiltroHzK120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbFiltroHzK120.Items.AddRange(New Object() {"50 Hz", "60 Hz"})
		cmbFiltroHzK120.Location = New Point(160, 101)
		'
		'lblInizioScalaK120
		'
		lblInizioScalaK120.Location = New Point(20, 131)
		resources.ApplyResources(lblInizioScalaK120, "lblInizioScalaT120")
		'
		'lblFineScalaK120
		'
		lblFineScalaK120.Location = New Point(20, 158)
		resources.ApplyResources(lblFineScalaK120, "lblFineScalaT120")
		'
		'txtInizioScalaK120
		'
		txtInizioScalaK120.Location = New Point(160, 128)
		'
		'txtFineScalaK120
		'
		txtFineScalaK120.Location = New Point(160, 155)
		'
		'btnScalaK120
		'
		btnScalaK120.Location = New Point(380, 140)
		btnScalaK120.Size = New Size(100, 23)
		resources.ApplyResources(btnScalaK120, "btnOutScale")
		'
		'lblOffsetK120
		'
		lblOffsetK120.Location = New Point(20, 195)
		lblOffsetK120.Text = "Offset"
		'
		'txtOffsetK120
		'
		txtOffsetK120.Location = New Point(160, 192)
		'
		'btnOffsetK120
		'
		btnOffsetK120.Location = New Point(380, 190)
		btnOffsetK120.Size = New Size(100, 23)
		resources.ApplyResources(btnOffsetK120, "btnCorrezione")
		'
		'TabPage17
		'
		TabPage17.Controls.AddRange(New Control() {Label142, cmbUscitaModoK120, cmbUscitaOverK120, cmbUscitaFaultK120, cmbUscitaFiltroK120})
		'
		'Label142
		'
		Label142.AutoSize = True
		Label142.Location = New Point(20, 23)
		resources.ApplyResources(Label142, "Label105")
		'
		'cmbUscitaModoK120
		'
		cmbUscitaModoK120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbUscitaModoK120.Items.AddRange(New Object() {"4-20 mA", "20-4 mA"})
		cmbUscitaModoK120.Location = New Point(160, 20)
		'
		'cmbUscitaOverK120
		'
		cmbUscitaOverK120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbUscitaOverK120.Items.AddRange(New Object() {resources.GetString("cmbOutOver.Items"), resources.GetString("cmbOutOver.Items1")})
		cmbUscitaOverK120.Location = New Point(160, 47)
		'
		'cmbUscitaFaultK120
		'
		cmbUscitaFaultK120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbUscitaFaultK120.Items.AddRange(New Object() {resources.GetString("cmbOutFault.Items"), resources.GetString("cmbOutFault.Items1"), resources.GetString("cmbOutFault.Items2")})
		cmbUscitaFaultK120.Location = New Point(160, 74)
		'
		'cmbUscitaFiltroK120
		'
		cmbUscitaFiltroK120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbUscitaFiltroK120.Items.AddRange(New Object() {resources.GetString("cmbFilter.Items"), resources.GetString("cmbFilter.Items1"), resources.GetString("cmbFilter.Items2"), resources.GetString("cmbFilter.Items3")})
		cmbUscitaFiltroK120.Location = New Point(160, 101)
		'
		'TabPage18
		'
		TabPage18.Controls.AddRange(New Control() {Label164, txtMisuraTK120, txtUscitamATK120, txtUscitaPercTK120, lblUnitaMisuraTK120, pBarK120, cmbUnitaMisuraTK120, pnlAutManTK120, Label160, lblSensoreTK120, lblInizioScalaTK120, lblFineScalaTK120, lblNfiliTK120, lblUscitaTK120, lblFiltroTK120, pnlFlagInternoTK120, pnlFlag3TK120, pnlFlag8TK120, pnlFlag9TK120, pnlFlag10TK120, pnlFlag11TK120, pnlFlag12TK120, Label144})
		'
		'Label164
		'
		Label164.AutoSize = True
		Label164.Location = New Point(20, 23)
		resources.ApplyResources(Label164, "Label22")
		'
		'txtMisuraTK120
		'
		txtMisuraTK120.Location = New Point(160, 20)
		'
		'txtUscitamATK120
		'
		txtUscitamATK120.Location = New Point(160, 47)
		'
		'txtUscitaPercTK120
		'
		txtUscitaPercTK120.Location = New Point(160, 74)
		'
		'lblUnitaMisuraTK120
		'
		lblUnitaMisuraTK120.Location = New Point(265, 23)
		lblUnitaMisuraTK120.Text = "°C"
		'
		'pBarK120
		'
		pBarK120.Location = New Point(160, 101)
		'
		'cmbUnitaMisuraTK120
		'
		cmbUnitaMisuraTK120.DropDownStyle = ComboBoxStyle.DropDownList
		cmbUnitaMisuraTK120.Items.AddRange(New Object() {"°C", "°F"})
		cmbUnitaMisuraTK120.Location = New Point(160, 155)
		'
		'pnlAutManTK120
		'
		pnlAutManTK120.Controls.AddRange(New Control() {btnAutManTK120, lblAutManTK120})
		pnlAutManTK120.Location = New Point(20, 187)
		pnlAutManTK120.Size = New Size(360, 30)
		'
		'btnAutManTK120
		'
		btnAutManTK120.Location = New Point(0, 3)
		btnAutManTK120.Text = "Auto/Man"
		'
		'lblAutManTK120
		'
		lblAutManTK120.Location = New Point(85, 8)
		'
		'Label160
		'
		Label160.AutoSize = True
		Label160.Location = New Point(400, 20)
		resources.ApplyResources(Label160, "Label26")
		'
		'lblSensoreTK120
		'
		lblSensoreTK120.Location = New Point(400, 45)
		'
		'lblInizioScalaTK120
		'
		lblInizioScalaTK120.Location = New Point(400, 70)
		'
		'lblFineScalaTK120
		'
		lblFineScalaTK120.Location = New Point(400, 95)
		'
		'lblNfiliTK120
		'
		lblNfiliTK120.Location = New Point(400, 120)
		'
		'lblUscitaTK120
		'
		lblUscitaTK120.Location = New Point(400, 145)
		'
		'lblFiltroTK120
		'
		lblFiltroTK120.Location = New Point(400, 170)
		'
		'pnlFlagInternoTK120
		'
		pnlFlagInternoTK120.BackColor = Color.DimGray
		pnlFlagInternoTK120.Location = New Point(620, 22)
		pnlFlagInternoTK120.Size = New Size(10, 10)
		'
		'pnlFlag3TK120
		'
		pnlFlag3TK120.BackColor = Color.DimGray
		pnlFlag3TK120.Location = New Point(620, 36)
		pnlFlag3TK120.Size = New Size(10, 10)
		'
		'pnlFlag8TK120
		'
		pnlFlag8TK120.BackColor = Color.DimGray
		pnlFlag8TK120.Location = New Point(620, 49)
		pnlFlag8TK120.Size = New Size(10, 10)
		'
		'pnlFlag9TK120
		'
		pnlFlag9TK120.BackColor = Color.DimGray
		pnlFlag9TK120.Location = New Point(620, 62)
		pnlFlag9TK120.Size = New Size(10, 10)
		'
		'pnlFlag10TK120
		'
		pnlFlag10TK120.BackColor = Color.DimGray
		pnlFlag10TK120.Location = New Point(620, 76)
		pnlFlag10TK120.Size = New Size(10, 10)
		'
		'pnlFlag11TK120
		'
		pnlFlag11TK120.BackColor = Color.DimGray
		pnlFlag11TK120.Location = New Point(620, 90)
		pnlFlag11TK120.Size = New Size(10, 10)
		'
		'pnlFlag12TK120
		'
		pnlFlag12TK120.BackColor = Color.DimGray
		pnlFlag12TK120.Location = New Point(620, 103)
		pnlFlag12TK120.Size = New Size(10, 10)
		'
		'Label144
		'
		Label144.AutoSize = True
		Label144.Location = New Point(634, 20)
		resources.ApplyResources(Label144, "Label131")
		'
		'TabPage19
		'
		TabPage19.Controls.AddRange(New Control() {Inpt_typeK121, cmbTempUnitK121, lblNfiliK121, cmbNfiliK121, lblGiuntoK121, cmbCJCK121, Label181, txtInizioScalaK121, txtFondoScalaK121, lblUnitInizioScalaK121, lblUnitFondoScalaK121, btnOutScaleK121, lblOffsetK121, txtOffsetK121, lblOffsetUnitK121, btnCorrezioneK121})
		'
		'Inpt_typeK121
		'
		Inpt_typeK121.DropDownStyle = ComboBoxStyle.DropDownList
		Inpt_typeK121.Items.AddRange(New Object() {"Pt100", "Pt1000", "Ni100", "TC J", "TC K", "TC T", "TC E", "TC N", "TC R", "TC S", "TC B"})
		Inpt_typeK121.Location = New Point(160, 20)
		'
		'cmbTempUnitK121
		'
		cmbTempUnitK121.DropDownStyle = ComboBoxStyle.DropDownList
		cmbTempUnitK121.Items.AddRange(New Object() {"°C", "°F"})
		cmbTempUnitK121.Location = New Point(160, 47)
		'
		'lblNfiliK121
		'
		lblNfiliK121.Location = New Point(20, 77)
		resources.ApplyResources(lblNfiliK121, "lblNfili")
		'
		'cmbNfiliK121
		'
		cmbNfiliK121.DropDownStyle = ComboBoxStyle.DropDownList
		cmbNfiliK121.Items.AddRange(New Object() {resources.GetString("cmbNfiliK121.Items"), resources.GetString("cmbNfiliK121.Items1")})
		cmbNfiliK121.Location = New Point(160, 74)
		'
		'lblGiuntoK121
		'
		lblGiuntoK121.Location = New Point(20, 104)
		resources.ApplyResources(lblGiuntoK121, "lblGiunto")
		'
		'cmbCJCK121
		'
		cmbCJCK121.DropDownStyle = ComboBoxStyle.DropDownList
		cmbCJCK121.Items.AddRange(New Object() {resources.GetString("cmbCJC.Items"), resources.GetString("cmbCJC.Items1"), resources.GetString("cmbCJC.Items2")})
		cmbCJCK121.Location = New Point(160, 101)
		'
		'Label181
		'
		Label181.AutoSize = True
		Label181.Location = New Point(20, 131)
		resources.ApplyResources(Label181, "Label11")
		'
		'txtInizioScalaK121
		'
		txtInizioScalaK121.Location = New Point(160, 128)
		'
		'txtFondoScalaK121
		'
		txtFondoScalaK121.Location = New Point(160, 155)
		'
		'lblUnitInizioScalaK121
		'
		lblUnitInizioScalaK121.Location = New Point(265, 131)
		lblUnitInizioScalaK121.Text = "°C"
		'
		'lblUnitFondoScalaK121
		'
		lblUnitFondoScalaK121.Location = New Point(265, 158)
		lblUnitFondoScalaK121.Text = "°C"
		'
		'btnOutScaleK121
		'
		btnOutScaleK121.Location = New Point(380, 140)
		btnOutScaleK121.Size = New Size(100, 23)
		resources.ApplyResources(btnOutScaleK121, "btnOutScale")
		'
		'lblOffsetK121
		'
		lblOffsetK121.Location = New Point(20, 195)
		lblOffsetK121.Text = "Offset"
		'
		'txtOffsetK121
		'
		txtOffsetK121.Location = New Point(160, 192)
		'
		'lblOffsetUnitK121
		'
		lblOffsetUnitK121.Location = New Point(265, 195)
		lblOffsetUnitK121.Text = "°C"
		'
		'btnCorrezioneK121
		'
		btnCorrezioneK121.Location = New Point(380, 190)
		btnCorrezioneK121.Size = New Size(100, 23)
		resources.ApplyResources(btnCorrezioneK121, "btnCorrezione")
		'
		'TabPage20
		'
		TabPage20.Controls.AddRange(New Control() {Label175, cmbTestJ3openK121, cmbOutInvK121, cmbOutOverK121, cmbOutFaultK121, cmbFilterK121})
		'
		'Label175
		'
		Label175.AutoSize = True
		Label175.Location = New Point(20, 23)
		resources.ApplyResources(Label175, "Label16")
		'
		'cmbTestJ3openK121
		'
		cmbTestJ3openK121.DropDownStyle = ComboBoxStyle.DropDownList
		cmbTestJ3openK121.Items.AddRange(New Object() {resources.GetString("cmbOutOver.Items"), resources.GetString("cmbOutOver.Items1")})
		cmbTestJ3openK121.Location = New Point(160, 20)
		'
		'cmbOutInvK121
		'
		cmbOutInvK121.DropDownStyle = ComboBoxStyle.DropDownList
		cmbOutInvK121.Items.AddRange(New Object() {resources.GetString("cmbOutInv.Items"), resources.GetString("cmbOutInv.Items1")})
		cmbOutInvK121.Location = New Point(160, 47)
		'
		'cmbOutOverK121
		'
		cmbOutOverK121.DropDownStyle = ComboBoxStyle.DropDownList
		cmbOutOverK121.Items.AddRange(New Object() {resources.GetString("cmbOutOver.Items"), resources.GetString("cmbOutOver.Items1")})
		cmbOutOverK121.Location = New Point(160, 74)
		'
		'cmbOutFaultK121
		'
		cmbOutFaultK121.DropDownStyle = ComboBoxStyle.DropDownList
		cmbOutFaultK121.Items.AddRange(New Object() {resources.GetString("cmbOutFault.Items"), resources.GetString("cmbOutFault.Items1"), resources.GetString("cmbOutFault.Items2")})
		cmbOutFaultK121.Location = New Point(160, 101)
		'
		'cmbFilterK121
		'
		cmbFilterK121.DropDownStyle = ComboBoxStyle.DropDownList
		cmbFilterK121.Items.AddRange(New Object() {resources.GetString("cmbFilter.Items"), resources.GetString("cmbFilter.Items1"), resources.GetString("cmbFilter.Items2"), resources.GetString("cmbFilter.Items3")})
		cmbFilterK121.Location = New Point(160, 128)
		'
		'TabPage21
		'
		TabPage21.Controls.AddRange(New Control() {Label262, txtValMisK121, txtOutmAK121, txtOutPercK121, lblValMisK121, pBarTestK121, lblCJCtestK121, txtCJCK121, lblCJCUnitK121, cmbTestTempUnitK121, btnAutManK121, lblTestAutManK121, Label264, lblTestSensoreK121, lblTestInizioScalaK121, lblTestFondoScalaK121, lblTestNfiliK121, lblTestUscitaK121, lblTestFiltroK121, pnlFlagInternoK121, pnlFlag3K121, pnlFlag8K121, pnlFlag9K121, pnlFlag10K121, pnlFlag11K121, pnlFlag12K121, pnlFlag14K121, pnlFlag15K121, Label247})
		'
		'Label262
		'
		Label262.AutoSize = True
		Label262.Location = New Point(20, 23)
		resources.ApplyResources(Label262, "Label22")
		'
		'txtValMisK121
		'
		txtValMisK121.Location = New Point(160, 20)
		'
		'txtOutmAK121
		'
		txtOutmAK121.Location = New Point(160, 47)
		'
		'txtOutPercK121
		'
		txtOutPercK121.Location = New Point(160, 74)
		'
		'lblValMisK121
		'
		lblValMisK121.Location = New Point(265, 23)
		lblValMisK121.Text = "°C"
		'
		'pBarTestK121
		'
		pBarTestK121.Location = New Point(160, 101)
		'
		'lblCJCtestK121
		'
		lblCJCtestK121.Location = New Point(20, 131)
		resources.ApplyResources(lblCJCtestK121, "lblGiunto")
		'
		'txtCJCK121
		'
		txtCJCK121.Location = New Point(160, 128)
		'
		'lblCJCUnitK121
		'
		lblCJCUnitK121.Location = New Point(265, 131)
		lblCJCUnitK121.Text = "°C"
		'
		'cmbTestTempUnitK121
		'
		cmbTestTempUnitK121.DropDownStyle = ComboBoxStyle.DropDownList
		cmbTestTempUnitK121.Items.AddRange(New Object() {"°C", "°F"})
		cmbTestTempUnitK121.Location = New Point(160, 155)
		'
		'btnAutManK121
		'
		btnAutManK121.Location = New Point(20, 190)
		btnAutManK121.Text = "Auto/Man"
		'
		'lblTestAutManK121
		'
		lblTestAutManK121.Location = New Point(105, 195)
		'
		'Label264
		'
		Label264.AutoSize = True
		Label264.Location = New Point(400, 20)
		resources.ApplyResources(Label264, "Label26")
		'
		'lblTestSensoreK121
		'
		lblTestSensoreK121.Location = New Point(400, 45)
		'
		'lblTestInizioScalaK121
		'
		lblTestInizioScalaK121.Location = New Point(400, 70)
		'
		'lblTestFondoScalaK121
		'
		lblTestFondoScalaK121.Location = New Point(400, 95)
		'
		'lblTestNfiliK121
		'
		lblTestNfiliK121.Location = New Point(400, 120)
		'
		'lblTestUscitaK121
		'
		lblTestUscitaK121.Location = New Point(400, 145)
		'
		'lblTestFiltroK121
		'
		lblTestFiltroK121.Location = New Point(400, 170)
		'
		'pnlFlagInternoK121
		'
		pnlFlagInternoK121.BackColor = Color.DimGray
		pnlFlagInternoK121.Location = New Point(620, 22)
		pnlFlagInternoK121.Size = New Size(10, 10)
		'
		'pnlFlag3K121
		'
		pnlFlag3K121.BackColor = Color.DimGray
		pnlFlag3K121.Location = New Point(620, 36)
		pnlFlag3K121.Size = New Size(10, 10)
		'
		'pnlFlag8K121
		'
		pnlFlag8K121.BackColor = Color.DimGray
		pnlFlag8K121.Location = New Point(620, 49)
		pnlFlag8K121.Size = New Size(10, 10)
		'
		'pnlFlag9K121
		'
		pnlFlag9K121.BackColor = Color.DimGray
		pnlFlag9K121.Location = New Point(620, 62)
		pnlFlag9K121.Size = New Size(10, 10)
		'
		'pnlFlag10K121
		'
		pnlFlag10K121.BackColor = Color.DimGray
		pnlFlag10K121.Location = New Point(620, 76)
		pnlFlag10K121.Size = New Size(10, 10)
		'
		'pnlFlag11K121
		'
		pnlFlag11K121.BackColor = Color.DimGray
		pnlFlag11K121.Location = New Point(620, 90)
		pnlFlag11K121.Size = New Size(10, 10)
		'
		'pnlFlag12K121
		'
		pnlFlag12K121.BackColor = Color.DimGray
		pnlFlag12K121.Location = New Point(620, 103)
		pnlFlag12K121.Size = New Size(10, 10)
		'
		'pnlFlag14K121
		'
		pnlFlag14K121.BackColor = Color.DimGray
		pnlFlag14K121.Location = New Point(620, 116)
		pnlFlag14K121.Size = New Size(10, 10)
		'
		'pnlFlag15K121
		'
		pnlFlag15K121.BackColor = Color.DimGray
		pnlFlag15K121.Location = New Point(620, 130)
		pnlFlag15K121.Size = New Size(10, 10)
		'
		'Label247
		'
		Label247.AutoSize = True
		Label247.Location = New Point(634, 20)
		resources.ApplyResources(Label247, "Label28")
		'
		'btnHome
		'
		btnHome.Location = New Point(12, 526)
		btnHome.Text = "Home"
		'
		'btnTornaMenuCfg
		'
		btnTornaMenuCfg.Location = New Point(93, 526)
		btnTornaMenuCfg.Size = New Size(150, 23)
		resources.ApplyResources(btnTornaMenuCfg, "btnTornaMenuCfg")
		'
		'btnHelp
		'
		btnHelp.Location = New Point(249, 526)
		btnHelp.Text = "?"
		'
		'btnIndietro
		'
		btnIndietro.Location = New Point(632, 526)
		resources.ApplyResources(btnIndietro, "btnIndietro")
		'
		'btnAvanti
		'
		btnAvanti.Location = New Point(713, 526)
		resources.ApplyResources(btnAvanti, "btnAvanti")
		'
		'Timer1
		'
		Timer1.Interval = 250
		'
		'Timer2
		'
		Timer2.Interval = 1000
		'
		'Timer3
		'
		Timer3.Interval = 1000
		'
		'Timer4
		'
		Timer4.Interval = 1000
		'
		'Timer5
		'
		Timer5.Interval = 1000
		'
		'FormProceduraGuidata
		'
		ClientSize = New Size(800, 560)
		Controls.AddRange(New Control() {TabControl1, btnHome, btnTornaMenuCfg, btnHelp, btnIndietro, btnAvanti, MenuStrip1})
		FormBorderStyle = FormBorderStyle.FixedSingle
		MainMenuStrip = MenuStrip1
		MaximizeBox = False
		Padding = New Padding(0, 0, 0, 44)
		StartPosition = FormStartPosition.CenterScreen
		Text = "EasyLP"
		MenuStrip1.ResumeLayout(False)
		MenuStrip1.PerformLayout()
		TabControl1.ResumeLayout(False)
		CType(mAOut_on_fail, ComponentModel.ISupportInitialize).EndInit()
		ResumeLayout(False)
		PerformLayout()

	End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents btnIndietro As System.Windows.Forms.Button
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents btnK120RTD As System.Windows.Forms.Button
    Friend WithEvents btnT121 As System.Windows.Forms.Button
    Friend WithEvents btnT120 As System.Windows.Forms.Button
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnOffline As System.Windows.Forms.Button
    Friend WithEvents btnRicercaAut As System.Windows.Forms.Button
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents btnStopRicAut As System.Windows.Forms.Button
    Friend WithEvents pBarRicercaAut As System.Windows.Forms.ProgressBar
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents cmbModbusCom As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox45 As System.Windows.Forms.GroupBox
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnTestCfg As System.Windows.Forms.Button
    Friend WithEvents btnModCfg As System.Windows.Forms.Button
    Friend WithEvents btnNuovaCfg As System.Windows.Forms.Button
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents pBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnLoadS311A As System.Windows.Forms.Button
    Friend WithEvents btnLoadFile As System.Windows.Forms.Button
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pBar3 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnSendS311A As System.Windows.Forms.Button
    Friend WithEvents btnChangeCfg As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents pBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnSaveCfgFile As System.Windows.Forms.Button
    Friend WithEvents Btn_InviaCfg As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtVersione As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnEditTag As System.Windows.Forms.Button
    Friend WithEvents txtTAG As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSerie As System.Windows.Forms.TextBox
    Friend WithEvents Inpt_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnCorrezione As System.Windows.Forms.Button
    Friend WithEvents lblNfili As System.Windows.Forms.Label
    Friend WithEvents cmbNfili As System.Windows.Forms.ComboBox

End Class
