' Designer part of frmMain: creates and places every control declared in frmMain.Designer.vb,
' frmMain.2-6.Designer.vb and frmMain.vb. Their events are wired by the Handles clauses.
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tabWellness = New TabControl()
        Me.tabPrincipale = New TabPage()
        Me.gMail_bottoni = New GroupBox()
        Me.RegUser = New Button()
        Me.RegAccesso = New Button()
        Me.RegPag = New Button()
        Me.ListPag = New Button()
        Me.ListAccessi = New Button()
        Me.MostraIscritti = New Button()
        Me.RegAbb = New Button()
        Me.RegDisc = New Button()
        Me.DualScreen = New Button()
        Me.groupMainLettori = New GroupBox()
        Me.listMainTerm = New ListView()
        Me.lTerm = New Label()
        Me.gMainIngressi = New GroupBox()
        Me.listOggi = New ListView()
        Me.gMainAbb = New GroupBox()
        Me.listAbbScadenza = New ListView()
        Me.gMainIscr = New GroupBox()
        Me.listUserScad = New ListView()
        Me.gMainCert = New GroupBox()
        Me.listCertScadenza = New ListView()
        Me.gMainPag = New GroupBox()
        Me.listPagSosp = New ListView()
        Me.ColumnHeader1 = New ColumnHeader()
        Me.col_gMainPag_nome = New ColumnHeader()
        Me.col_gMainPag_causale = New ColumnHeader()
        Me.col_gMainPag_importo = New ColumnHeader()
        Me.col_gMainPag_alsaldo = New ColumnHeader()
        Me.tabAbbonamenti = New TabPage()
        Me.AbbNuovo = New Button()
        Me.Cb_mostra_archiviati = New CheckBox()
        Me.listAbbonamenti = New ListView()
        Me.colAbbIco = New ColumnHeader()
        Me.colAbbId = New ColumnHeader()
        Me.colAbbDesc = New ColumnHeader()
        Me.colAbbDisc = New ColumnHeader()
        Me.colAbbUser = New ColumnHeader()
        Me.colAbbStato = New ColumnHeader()
        Me.AbbSalva = New Button()
        Me.AbbAnnulla = New Button()
        Me.Bu_abb_blocca = New Button()
        Me.groupAbbonamento = New GroupBox()
        Me.Label13 = New Label()
        Me.txAbbDesc = New TextBox()
        Me.labAbb_stato2 = New Label()
        Me.labAbb_Stato = New Label()
        Me.groupAbbPeriodo = New GroupBox()
        Me.comboPeriodo = New ComboBox()
        Me.numDurata = New NumericUpDown()
        Me.GroupBox10 = New GroupBox()
        Me.radioAbb_attivo = New RadioButton()
        Me.radioAbb_inattivo = New RadioButton()
        Me.Cb_Abb_archiviato = New CheckBox()
        Me.AbbIscritti = New Button()
        Me.Bu_Abb_Archivia = New Button()
        Me.AbbCanc = New Button()
        Me.tc_abb = New TabControl()
        Me.tp_abb_discipline = New TabPage()
        Me.AbbDiscipline = New Button()
        Me.Label18 = New Label()
        Me.labAbb_nDisc = New Label()
        Me.Label17 = New Label()
        Me.labAbb_totImporto = New Label()
        Me.listAbb_discipline = New ListView()
        Me.groupAbb_DiscSel = New GroupBox()
        Me.panPicAbb = New Panel()
        Me.pictAbb_DiscSel = New PictureBox()
        Me.labAbbDiscValuta = New Label()
        Me.numDiscImporto = New NumericUpDown()
        Me.AbbSalvaDisc = New Button()
        Me.tp_abb_regole = New TabPage()
        Me.groupIngressi = New GroupBox()
        Me.rb_abb_giorni_illimitati = New RadioButton()
        Me.rb_abb_giorni_val = New RadioButton()
        Me.nud_abb_giorni = New NumericUpDown()
        Me.Label15 = New Label()
        Me.GroupBox1 = New GroupBox()
        Me.rb_abb_ingressi_illimitati = New RadioButton()
        Me.rb_abb_ingressi_val = New RadioButton()
        Me.nud_abb_ingressi = New NumericUpDown()
        Me.gAbbOrari = New GroupBox()
        Me.ckAbbMat = New CheckBox()
        Me.ckAbbPom = New CheckBox()
        Me.ckAbbSera = New CheckBox()
        Me.tabDiscipline = New TabPage()
        Me.DiscNuovo = New Button()
        Me.discSalva = New Button()
        Me.discAnnulla = New Button()
        Me.listDiscipline = New ListView()
        Me.groupDisciplina = New GroupBox()
        Me.Label14 = New Label()
        Me.txDiscDesc = New TextBox()
        Me.panPic = New Panel()
        Me.pictDiscSel = New PictureBox()
        Me.discCanc = New Button()
        Me.groupDiscIco = New GroupBox()
        Me.groupDiscUtenti = New GroupBox()
        Me.listDiscUtenti = New ListView()
        Me.labDisc_nIscritti = New Label()
        Me.groupDiscAbb = New GroupBox()
        Me.listDiscAbb = New ListView()
        Me.labDisc_nAbb = New Label()
        Me.tabUtenti = New TabPage()
        Me.NewUser = New Button()
        Me.pictUtenteCerca = New PictureBox()
        Me.txUtenti_Cerca = New TextBox()
        Me.UtentiCerca_pulisci = New Button()
        Me.pIscrListExtra = New Panel()
        Me.lIscrOrdDesc = New Label()
        Me.rIscrOrdId = New RadioButton()
        Me.rIscrOrdNome = New RadioButton()
        Me.lIscrTotDesc = New Label()
        Me.lIscrTot = New Label()
        Me.listUtenti = New ListView()
        Me.colIco = New ColumnHeader()
        Me.colID = New ColumnHeader()
        Me.colNome = New ColumnHeader()
        Me.colStato = New ColumnHeader()
        Me.Panel1 = New Panel()
        Me.UserSalva = New Button()
        Me.UserAnnulla = New Button()
        Me.UserAbbAdd = New Button()
        Me.UserPagAdd = New Button()
        Me.UserAddRecord = New Button()
        Me.Btn_iscritto_pdf = New Button()
        Me.UserBlocca = New Button()
        Me.pUtente = New Panel()
        Me.lab_pUtente = New Label()
        Me.tabUser_all = New TabControl()
        Me.tabUser_main = New TabPage()
        Me.lUserCognome = New Label()
        Me.txUserCognome = New TextBox()
        Me.lUserNome = New Label()
        Me.txUserNome = New TextBox()
        Me.Label6 = New Label()
        Me.txUserCard = New TextBox()
        Me.Label9 = New Label()
        Me.txUserPsw = New TextBox()
        Me.labAvvisoPsw = New Label()
        Me.tabUser_info = New TabPage()
        Me.Label1 = New Label()
        Me.txUserCF = New TextBox()
        Me.lUserSesso = New Label()
        Me.cUserSesso = New ComboBox()
        Me.lUserNaz = New Label()
        Me.txUserNaz = New TextBox()
        Me.lUserNascita = New Label()
        Me.dUserNascita = New DateTimePicker()
        Me.labUserComune = New Label()
        Me.txUserComune = New TextBox()
        Me.labUserProvNascita = New Label()
        Me.txUserProvNascita = New TextBox()
        Me.tabUser_contatto = New TabPage()
        Me.lUserIndirizzo = New Label()
        Me.txUserIndirizzo = New TextBox()
        Me.lUserCap = New Label()
        Me.txUserCap = New TextBox()
        Me.lUserCitta = New Label()
        Me.txUserCitta = New TextBox()
        Me.lUserProv = New Label()
        Me.txUserProv = New TextBox()
        Me.lUserTel1 = New Label()
        Me.txUserTel1 = New TextBox()
        Me.lUserTel2 = New Label()
        Me.txUserTel2 = New TextBox()
        Me.lUserMail = New Label()
        Me.txUserMail = New TextBox()
        Me.tabUser_bio = New TabPage()
        Me.pa_fp1 = New Panel()
        Me.Label2 = New Label()
        Me.la_fp1 = New Label()
        Me.bu_del_fp1 = New Button()
        Me.pa_fp2 = New Panel()
        Me.Label3 = New Label()
        Me.la_fp2 = New Label()
        Me.bu_del_fp2 = New Button()
        Me.User_regFP = New Button()
        Me.User_regFP_2 = New Button()
        Me.info_biometric = New LinkLabel()
        Me.pictCapture = New PictureBox()
        Me.UserFotoWebCam = New Button()
        Me.UserFotoFile = New Button()
        Me.DelUser = New Button()
        Me.UserNote = New Button()
        Me.UserAccessi = New Button()
        Me.pIscrizione = New Panel()
        Me.lab_pIscrizione = New Label()
        Me.pictIscrizione = New PictureBox()
        Me.labUser_Iscr = New Label()
        Me.UserIscrizioni = New Button()
        Me.pCertificato = New Panel()
        Me.lab_pCertificato = New Label()
        Me.pictDottore = New PictureBox()
        Me.labUtente_certificato = New Label()
        Me.linkCertNote = New LinkLabel()
        Me.Label11 = New Label()
        Me.labCertData = New Label()
        Me.Label12 = New Label()
        Me.labCertScadenza = New Label()
        Me.UserCertAdd = New Button()
        Me.UserCertList = New Button()
        Me.UserCertAllega = New Button()
        Me.pAllegati = New Panel()
        Me.lab_pAllegati = New Label()
        Me.labAllegati = New Label()
        Me.labUtente_FileAllegati = New Label()
        Me.user_allegatiAdd = New Button()
        Me.user_allegatiShow = New Button()
        Me.pUser_Abb = New Panel()
        Me.pictAbbonamenti = New PictureBox()
        Me.lab_pUser_Disc = New Label()
        Me.lab_UserImportoSospeso = New Label()
        Me.listUser_Abb = New ListView()
        Me.colUserAbb_desc = New ColumnHeader()
        Me.colUserAbb_inizio = New ColumnHeader()
        Me.colUserAbb_scad = New ColumnHeader()
        Me.ch_ua_giorni = New ColumnHeader()
        Me.ch_ua_accessi = New ColumnHeader()
        Me.ch_ua_oggi = New ColumnHeader()
        Me.colUserAbb_pagato = New ColumnHeader()
        Me.col_filler = New ColumnHeader()
        Me.flp_user_disc = New FlowLayoutPanel()
        Me.UserAbbDettagli = New Button()
        Me.UserAbbScheda = New Button()
        Me.UserPagShow = New Button()
        Me.UserAbbCanc = New Button()
        Me.tabLettori = New TabPage()
        Me.NewTerm = New Button()
        Me.Label20 = New Label()
        Me.listLettori = New ListView()
        Me.TermSalva = New Button()
        Me.TermAnnulla = New Button()
        Me.groupLettore = New GroupBox()
        Me.labNome = New Label()
        Me.txTermNome = New TextBox()
        Me.Label21 = New Label()
        Me.cTermTipo = New ComboBox()
        Me.Label22 = New Label()
        Me.Panel2 = New Panel()
        Me.rTerm_LAN = New RadioButton()
        Me.rTerm_RS232 = New RadioButton()
        Me.rTerm_USB = New RadioButton()
        Me.labIp = New Label()
        Me.txTermIp = New TextBox()
        Me.labPorta = New Label()
        Me.nTermPorta = New NumericUpDown()
        Me.lTermComPort = New Label()
        Me.cTerm_ComPort = New ComboBox()
        Me.lTermBRdesc = New Label()
        Me.lTerm_BR = New Label()
        Me.bu_usb_net_set = New Button()
        Me.lM3MinSec = New Label()
        Me.nMinSec = New NumericUpDown()
        Me.groupTerm_Disc = New GroupBox()
        Me.PictureBox4 = New PictureBox()
        Me.groupLettoreSel = New GroupBox()
        Me.pictLettore = New PictureBox()
        Me.pictlanneVex = New PictureBox()
        Me.Label23 = New Label()
        Me.lTermMod = New Label()
        Me.Label24 = New Label()
        Me.lTermFW = New Label()
        Me.Label25 = New Label()
        Me.lTermStato = New Label()
        Me.Label26 = New Label()
        Me.lTermOrario = New Label()
        Me.Label27 = New Label()
        Me.TermSync = New Button()
        Me.TermLock = New Button()
        Me.BackupFP = New Button()
        Me.Term_LinkDisc = New Button()
        Me.TermDel = New Button()
        Me.lTermLock = New Label()
        Me.nLock = New NumericUpDown()
        Me.tabStrumenti = New TabPage()
        Me.groupDatiPalestra = New GroupBox()
        Me.listStrutture = New ListView()
        Me.StrutNew = New Button()
        Me.StrutMod = New Button()
        Me.StrutDel = New Button()
        Me.strutSel = New Button()
        Me.StrutLogo = New Button()
        Me.GroupBox7 = New GroupBox()
        Me.dToday = New DateTimePicker()
        Me.Stat_Giorno = New Button()
        Me.gStrSchermo = New GroupBox()
        Me.PictureBox2 = New PictureBox()
        Me.Screen_OnOff = New Button()
        Me.Screen_Conf = New Button()
        Me.gStrPopUp = New GroupBox()
        Me.pSettingsPopUp = New PictureBox()
        Me.PopUp_Conf = New Button()
        Me.PopUp_Test = New Button()
        Me.groupStrStatistiche = New GroupBox()
        Me.PictureBox1 = New PictureBox()
        Me.strStat_Accessi = New Button()
        Me.strStat_Abbonamenti = New Button()
        Me.strStat_Pagamenti = New Button()
        Me.strStat_AbbScaduti = New Button()
        Me.strStat_Iscritti = New Button()
        Me.gStrAccessi = New GroupBox()
        Me.PictureBox3 = New PictureBox()
        Me.strAccessi_Orari = New Button()
        Me.strAccessi_Show = New Button()
        Me.gStrAdmin = New GroupBox()
        Me.PictureBox6 = New PictureBox()
        Me.strAdminPanel = New Button()
        Me.strAdminLogs = New Button()
        Me.setAvvisi = New Button()
        Me.ApriFolder = New Button()
        Me.ManualeApri = New Button()
        Me.strumenti_puliziaCartelle = New Button()
        Me.groupStrExtra = New GroupBox()
        Me.dbgDualScreen = New Button()
        Me.dbgRicevuta = New Button()
        Me.dbgCheckPsw = New Button()
        Me.dbg_Test_Device = New Button()
        Me.bu_dbg_update = New Button()
        Me.Conv_Gold = New Button()
        Me.Conv_Cassetta = New Button()
        Me.Button1 = New Button()
        Me.Button9 = New Button()
        Me.tipMain = New ToolTip(Me.components)
        Me.contexMenu_Lettori = New ContextMenuStrip(Me.components)
        Me.mApri = New ToolStripMenuItem()
        Me.bgScarico = New System.ComponentModel.BackgroundWorker()
        Me.bgSyncUtenti = New System.ComponentModel.BackgroundWorker()
        Me.saveEXPORT = New SaveFileDialog()
        Me.SuspendLayout()
        'tabWellness
        Me.tabWellness.Dock = DockStyle.Fill
        Me.tabWellness.Name = "tabWellness"
        Me.tabWellness.ShowToolTips = True
        'tabPrincipale
        Me.tabPrincipale.Location = New Point(4, 40)
        Me.tabPrincipale.Controls.Add(Me.gMail_bottoni)
        Me.tabPrincipale.Controls.Add(Me.groupMainLettori)
        Me.tabPrincipale.Controls.Add(Me.gMainIngressi)
        Me.tabPrincipale.Controls.Add(Me.gMainAbb)
        Me.tabPrincipale.Controls.Add(Me.gMainIscr)
        Me.tabPrincipale.Controls.Add(Me.gMainCert)
        Me.tabPrincipale.Controls.Add(Me.gMainPag)
        Me.tabPrincipale.Name = "tabPrincipale"
        Me.tabPrincipale.Size = New System.Drawing.Size(1232, 816)
        Me.tabPrincipale.Text = "Principale"
        Me.tabPrincipale.ToolTipText = "Principale"
        'gMail_bottoni
        Me.gMail_bottoni.Location = New Point(3, 6)
        Me.gMail_bottoni.Controls.Add(Me.RegUser)
        Me.gMail_bottoni.Controls.Add(Me.RegAccesso)
        Me.gMail_bottoni.Controls.Add(Me.RegPag)
        Me.gMail_bottoni.Controls.Add(Me.ListPag)
        Me.gMail_bottoni.Controls.Add(Me.ListAccessi)
        Me.gMail_bottoni.Controls.Add(Me.MostraIscritti)
        Me.gMail_bottoni.Controls.Add(Me.RegAbb)
        Me.gMail_bottoni.Controls.Add(Me.RegDisc)
        Me.gMail_bottoni.Controls.Add(Me.DualScreen)
        Me.gMail_bottoni.Name = "gMail_bottoni"
        Me.gMail_bottoni.Size = New System.Drawing.Size(238, 312)
        Me.gMail_bottoni.Text = "Operazioni rapide"
        'RegUser
        Me.RegUser.Location = New Point(9, 20)
        Me.RegUser.Name = "RegUser"
        Me.RegUser.Size = New System.Drawing.Size(220, 28)
        Me.RegUser.Text = "Nuovo iscritto"
        'RegAccesso
        Me.RegAccesso.Location = New Point(9, 52)
        Me.RegAccesso.Name = "RegAccesso"
        Me.RegAccesso.Size = New System.Drawing.Size(220, 28)
        Me.RegAccesso.Text = "Registra accesso"
        'RegPag
        Me.RegPag.Location = New Point(9, 84)
        Me.RegPag.Name = "RegPag"
        Me.RegPag.Size = New System.Drawing.Size(220, 28)
        Me.RegPag.Text = "Registra pagamento"
        'ListPag
        Me.ListPag.Location = New Point(9, 116)
        Me.ListPag.Name = "ListPag"
        Me.ListPag.Size = New System.Drawing.Size(220, 28)
        Me.ListPag.Text = "Elenco pagamenti"
        'ListAccessi
        Me.ListAccessi.Location = New Point(9, 148)
        Me.ListAccessi.Name = "ListAccessi"
        Me.ListAccessi.Size = New System.Drawing.Size(220, 28)
        Me.ListAccessi.Text = "Elenco accessi"
        'MostraIscritti
        Me.MostraIscritti.Location = New Point(9, 180)
        Me.MostraIscritti.Name = "MostraIscritti"
        Me.MostraIscritti.Size = New System.Drawing.Size(220, 28)
        Me.MostraIscritti.Text = "Elenco iscrizioni"
        'RegAbb
        Me.RegAbb.Location = New Point(9, 212)
        Me.RegAbb.Name = "RegAbb"
        Me.RegAbb.Size = New System.Drawing.Size(220, 28)
        Me.RegAbb.Text = "Nuovo abbonamento"
        'RegDisc
        Me.RegDisc.Location = New Point(9, 244)
        Me.RegDisc.Name = "RegDisc"
        Me.RegDisc.Size = New System.Drawing.Size(220, 28)
        Me.RegDisc.Text = "Nuova disciplina"
        'DualScreen
        Me.DualScreen.Location = New Point(9, 276)
        Me.DualScreen.Name = "DualScreen"
        Me.DualScreen.Size = New System.Drawing.Size(220, 28)
        Me.DualScreen.Text = "Doppio schermo"
        'groupMainLettori
        Me.groupMainLettori.Location = New Point(3, 324)
        Me.groupMainLettori.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom, AnchorStyles)
        Me.groupMainLettori.Controls.Add(Me.listMainTerm)
        Me.groupMainLettori.Controls.Add(Me.lTerm)
        Me.groupMainLettori.Name = "groupMainLettori"
        Me.groupMainLettori.Size = New System.Drawing.Size(238, 484)
        Me.groupMainLettori.Text = "Lettori"
        'listMainTerm
        Me.listMainTerm.Location = New Point(6, 18)
        Me.listMainTerm.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, AnchorStyles)
        Me.listMainTerm.Name = "listMainTerm"
        Me.listMainTerm.Size = New System.Drawing.Size(226, 404)
        Me.listMainTerm.ContextMenuStrip = Me.contexMenu_Lettori
        Me.listMainTerm.MultiSelect = False
        Me.listMainTerm.HideSelection = False
        'lTerm
        Me.lTerm.Location = New Point(6, 428)
        Me.lTerm.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, AnchorStyles)
        Me.lTerm.Name = "lTerm"
        Me.lTerm.Size = New System.Drawing.Size(226, 50)
        Me.lTerm.Text = ""
        'gMainIngressi
        Me.gMainIngressi.Location = New Point(247, 6)
        Me.gMainIngressi.Controls.Add(Me.listOggi)
        Me.gMainIngressi.Name = "gMainIngressi"
        Me.gMainIngressi.Size = New System.Drawing.Size(242, 807)
        Me.gMainIngressi.Text = "Ingressi di oggi"
        'listOggi
        Me.listOggi.Dock = DockStyle.Fill
        Me.listOggi.Name = "listOggi"
        Me.listOggi.View = View.List
        Me.listOggi.MultiSelect = False
        'gMainAbb
        Me.gMainAbb.Location = New Point(495, 6)
        Me.gMainAbb.Controls.Add(Me.listAbbScadenza)
        Me.gMainAbb.Name = "gMainAbb"
        Me.gMainAbb.Size = New System.Drawing.Size(242, 376)
        Me.gMainAbb.Text = "Abbonamenti in scadenza"
        'listAbbScadenza
        Me.listAbbScadenza.Dock = DockStyle.Fill
        Me.listAbbScadenza.Name = "listAbbScadenza"
        Me.listAbbScadenza.View = View.List
        Me.listAbbScadenza.MultiSelect = False
        'gMainIscr
        Me.gMainIscr.Location = New Point(743, 6)
        Me.gMainIscr.Controls.Add(Me.listUserScad)
        Me.gMainIscr.Name = "gMainIscr"
        Me.gMainIscr.Size = New System.Drawing.Size(242, 376)
        Me.gMainIscr.Text = "Iscritti senza abbonamento valido"
        'listUserScad
        Me.listUserScad.Dock = DockStyle.Fill
        Me.listUserScad.Name = "listUserScad"
        Me.listUserScad.View = View.List
        Me.listUserScad.MultiSelect = False
        'gMainCert
        Me.gMainCert.Location = New Point(991, 6)
        Me.gMainCert.Controls.Add(Me.listCertScadenza)
        Me.gMainCert.Name = "gMainCert"
        Me.gMainCert.Size = New System.Drawing.Size(242, 376)
        Me.gMainCert.Text = "Certificati medici"
        'listCertScadenza
        Me.listCertScadenza.Dock = DockStyle.Fill
        Me.listCertScadenza.Name = "listCertScadenza"
        Me.listCertScadenza.View = View.List
        Me.listCertScadenza.MultiSelect = False
        'gMainPag
        Me.gMainPag.Location = New Point(495, 388)
        Me.gMainPag.Controls.Add(Me.listPagSosp)
        Me.gMainPag.Name = "gMainPag"
        Me.gMainPag.Size = New System.Drawing.Size(730, 420)
        Me.gMainPag.Text = "Pagamenti in sospeso"
        'listPagSosp
        Me.listPagSosp.Dock = DockStyle.Fill
        Me.listPagSosp.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.col_gMainPag_nome, Me.col_gMainPag_causale, Me.col_gMainPag_importo, Me.col_gMainPag_alsaldo})
        Me.listPagSosp.Name = "listPagSosp"
        Me.listPagSosp.View = View.Details
        Me.listPagSosp.FullRowSelect = True
        Me.listPagSosp.MultiSelect = False
        'ColumnHeader1
        Me.ColumnHeader1.Name = "ColumnHeader1"
        Me.ColumnHeader1.Width = 24
        Me.ColumnHeader1.Text = ""
        'col_gMainPag_nome
        Me.col_gMainPag_nome.Name = "col_gMainPag_nome"
        Me.col_gMainPag_nome.Width = 197
        Me.col_gMainPag_nome.Text = "Iscritto"
        'col_gMainPag_causale
        Me.col_gMainPag_causale.Name = "col_gMainPag_causale"
        Me.col_gMainPag_causale.Width = 303
        Me.col_gMainPag_causale.Text = "Causale"
        'col_gMainPag_importo
        Me.col_gMainPag_importo.Name = "col_gMainPag_importo"
        Me.col_gMainPag_importo.Width = 80
        Me.col_gMainPag_importo.Text = "Importo"
        Me.col_gMainPag_importo.Tag = "Importo "
        'col_gMainPag_alsaldo
        Me.col_gMainPag_alsaldo.Name = "col_gMainPag_alsaldo"
        Me.col_gMainPag_alsaldo.Width = 80
        Me.col_gMainPag_alsaldo.Text = "Al saldo"
        Me.col_gMainPag_alsaldo.Tag = "Al saldo "
        'tabAbbonamenti
        Me.tabAbbonamenti.Location = New Point(4, 40)
        Me.tabAbbonamenti.Controls.Add(Me.AbbNuovo)
        Me.tabAbbonamenti.Controls.Add(Me.Cb_mostra_archiviati)
        Me.tabAbbonamenti.Controls.Add(Me.listAbbonamenti)
        Me.tabAbbonamenti.Controls.Add(Me.AbbSalva)
        Me.tabAbbonamenti.Controls.Add(Me.AbbAnnulla)
        Me.tabAbbonamenti.Controls.Add(Me.Bu_abb_blocca)
        Me.tabAbbonamenti.Controls.Add(Me.groupAbbonamento)
        Me.tabAbbonamenti.Name = "tabAbbonamenti"
        Me.tabAbbonamenti.Size = New System.Drawing.Size(1232, 816)
        Me.tabAbbonamenti.Text = "Abbonamenti"
        Me.tabAbbonamenti.ToolTipText = "Abbonamenti"
        'AbbNuovo
        Me.AbbNuovo.Location = New Point(6, 6)
        Me.AbbNuovo.Name = "AbbNuovo"
        Me.AbbNuovo.Size = New System.Drawing.Size(160, 28)
        Me.AbbNuovo.Text = "Nuovo abbonamento"
        'Cb_mostra_archiviati
        Me.Cb_mostra_archiviati.Location = New Point(178, 11)
        Me.Cb_mostra_archiviati.Name = "Cb_mostra_archiviati"
        Me.Cb_mostra_archiviati.Size = New System.Drawing.Size(147, 20)
        Me.Cb_mostra_archiviati.Text = "Mostra archiviati"
        'listAbbonamenti
        Me.listAbbonamenti.Location = New Point(6, 40)
        Me.listAbbonamenti.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom, AnchorStyles)
        Me.listAbbonamenti.Columns.AddRange(New ColumnHeader() {Me.colAbbIco, Me.colAbbId, Me.colAbbDesc, Me.colAbbDisc, Me.colAbbUser, Me.colAbbStato})
        Me.listAbbonamenti.Name = "listAbbonamenti"
        Me.listAbbonamenti.Size = New System.Drawing.Size(430, 766)
        Me.listAbbonamenti.View = View.Details
        Me.listAbbonamenti.FullRowSelect = True
        Me.listAbbonamenti.MultiSelect = False
        Me.listAbbonamenti.HideSelection = False
        'colAbbIco
        Me.colAbbIco.Name = "colAbbIco"
        Me.colAbbIco.Width = 24
        Me.colAbbIco.Text = ""
        'colAbbId
        Me.colAbbId.Name = "colAbbId"
        Me.colAbbId.Width = 40
        Me.colAbbId.Text = "ID"
        'colAbbDesc
        Me.colAbbDesc.Name = "colAbbDesc"
        Me.colAbbDesc.Width = 170
        Me.colAbbDesc.Text = "Descrizione"
        'colAbbDisc
        Me.colAbbDisc.Name = "colAbbDisc"
        Me.colAbbDisc.Width = 70
        Me.colAbbDisc.Text = "Discipline"
        'colAbbUser
        Me.colAbbUser.Name = "colAbbUser"
        Me.colAbbUser.Width = 55
        Me.colAbbUser.Text = "Iscritti"
        'colAbbStato
        Me.colAbbStato.Name = "colAbbStato"
        Me.colAbbStato.Width = 60
        Me.colAbbStato.Text = "Stato"
        'AbbSalva
        Me.AbbSalva.Location = New Point(446, 6)
        Me.AbbSalva.Name = "AbbSalva"
        Me.AbbSalva.Size = New System.Drawing.Size(100, 28)
        Me.AbbSalva.Text = "Salva"
        Me.AbbSalva.Visible = False
        'AbbAnnulla
        Me.AbbAnnulla.Location = New Point(552, 6)
        Me.AbbAnnulla.Name = "AbbAnnulla"
        Me.AbbAnnulla.Size = New System.Drawing.Size(100, 28)
        Me.AbbAnnulla.Text = "Annulla"
        Me.AbbAnnulla.Visible = False
        'Bu_abb_blocca
        Me.Bu_abb_blocca.Location = New Point(658, 6)
        Me.Bu_abb_blocca.Name = "Bu_abb_blocca"
        Me.Bu_abb_blocca.Size = New System.Drawing.Size(110, 28)
        Me.Bu_abb_blocca.Text = "Blocca!"
        Me.Bu_abb_blocca.Visible = False
        'groupAbbonamento
        Me.groupAbbonamento.Location = New Point(446, 40)
        Me.groupAbbonamento.Controls.Add(Me.Label13)
        Me.groupAbbonamento.Controls.Add(Me.txAbbDesc)
        Me.groupAbbonamento.Controls.Add(Me.labAbb_stato2)
        Me.groupAbbonamento.Controls.Add(Me.labAbb_Stato)
        Me.groupAbbonamento.Controls.Add(Me.groupAbbPeriodo)
        Me.groupAbbonamento.Controls.Add(Me.GroupBox10)
        Me.groupAbbonamento.Controls.Add(Me.Cb_Abb_archiviato)
        Me.groupAbbonamento.Controls.Add(Me.AbbIscritti)
        Me.groupAbbonamento.Controls.Add(Me.Bu_Abb_Archivia)
        Me.groupAbbonamento.Controls.Add(Me.AbbCanc)
        Me.groupAbbonamento.Controls.Add(Me.tc_abb)
        Me.groupAbbonamento.Name = "groupAbbonamento"
        Me.groupAbbonamento.Size = New System.Drawing.Size(780, 600)
        Me.groupAbbonamento.Text = "Abbonamento"
        Me.groupAbbonamento.Visible = False
        'Label13
        Me.Label13.Location = New Point(15, 28)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Descrizione:"
        Me.Label13.AutoSize = True
        'txAbbDesc
        Me.txAbbDesc.Location = New Point(105, 25)
        Me.txAbbDesc.Name = "txAbbDesc"
        Me.txAbbDesc.Size = New System.Drawing.Size(360, 20)
        'labAbb_stato2
        Me.labAbb_stato2.Location = New Point(485, 28)
        Me.labAbb_stato2.Name = "labAbb_stato2"
        Me.labAbb_stato2.Text = "Stato:"
        Me.labAbb_stato2.AutoSize = True
        'labAbb_Stato
        Me.labAbb_Stato.Location = New Point(530, 28)
        Me.labAbb_Stato.Name = "labAbb_Stato"
        Me.labAbb_Stato.Size = New System.Drawing.Size(230, 16)
        Me.labAbb_Stato.Text = ""
        Me.labAbb_Stato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        'groupAbbPeriodo
        Me.groupAbbPeriodo.Location = New Point(15, 58)
        Me.groupAbbPeriodo.Controls.Add(Me.comboPeriodo)
        Me.groupAbbPeriodo.Controls.Add(Me.numDurata)
        Me.groupAbbPeriodo.Name = "groupAbbPeriodo"
        Me.groupAbbPeriodo.Size = New System.Drawing.Size(250, 62)
        Me.groupAbbPeriodo.Text = "Durata"
        'comboPeriodo
        Me.comboPeriodo.Location = New Point(10, 25)
        Me.comboPeriodo.Name = "comboPeriodo"
        Me.comboPeriodo.Size = New System.Drawing.Size(110, 21)
        Me.comboPeriodo.DropDownStyle = ComboBoxStyle.DropDownList
        Me.comboPeriodo.Items.AddRange(New Object() {"Illimitata", "Giorni", "Mesi"})
        'numDurata
        Me.numDurata.Location = New Point(130, 25)
        Me.numDurata.Name = "numDurata"
        Me.numDurata.Size = New System.Drawing.Size(80, 20)
        Me.numDurata.Minimum = 1
        Me.numDurata.Maximum = 9999
        Me.numDurata.Value = 1
        'GroupBox10
        Me.GroupBox10.Location = New Point(275, 58)
        Me.GroupBox10.Controls.Add(Me.radioAbb_attivo)
        Me.GroupBox10.Controls.Add(Me.radioAbb_inattivo)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(200, 62)
        Me.GroupBox10.Text = "Stato"
        'radioAbb_attivo
        Me.radioAbb_attivo.Location = New Point(10, 26)
        Me.radioAbb_attivo.Name = "radioAbb_attivo"
        Me.radioAbb_attivo.Size = New System.Drawing.Size(70, 20)
        Me.radioAbb_attivo.Text = "Attivo"
        'radioAbb_inattivo
        Me.radioAbb_inattivo.Location = New Point(95, 26)
        Me.radioAbb_inattivo.Name = "radioAbb_inattivo"
        Me.radioAbb_inattivo.Size = New System.Drawing.Size(84, 20)
        Me.radioAbb_inattivo.Text = "Bloccato"
        'Cb_Abb_archiviato
        Me.Cb_Abb_archiviato.Location = New Point(485, 62)
        Me.Cb_Abb_archiviato.Name = "Cb_Abb_archiviato"
        Me.Cb_Abb_archiviato.Size = New System.Drawing.Size(98, 20)
        Me.Cb_Abb_archiviato.Text = "Archiviato"
        'AbbIscritti
        Me.AbbIscritti.Location = New Point(640, 56)
        Me.AbbIscritti.Name = "AbbIscritti"
        Me.AbbIscritti.Size = New System.Drawing.Size(125, 28)
        Me.AbbIscritti.Text = "Iscritti..."
        'Bu_Abb_Archivia
        Me.Bu_Abb_Archivia.Location = New Point(640, 88)
        Me.Bu_Abb_Archivia.Name = "Bu_Abb_Archivia"
        Me.Bu_Abb_Archivia.Size = New System.Drawing.Size(125, 28)
        Me.Bu_Abb_Archivia.Text = "Archivia"
        'AbbCanc
        Me.AbbCanc.Location = New Point(640, 120)
        Me.AbbCanc.Name = "AbbCanc"
        Me.AbbCanc.Size = New System.Drawing.Size(125, 28)
        Me.AbbCanc.Text = "Elimina"
        'tc_abb
        Me.tc_abb.Location = New Point(15, 130)
        Me.tc_abb.Controls.Add(Me.tp_abb_discipline)
        Me.tc_abb.Controls.Add(Me.tp_abb_regole)
        Me.tc_abb.Name = "tc_abb"
        Me.tc_abb.Size = New System.Drawing.Size(615, 455)
        'tp_abb_discipline
        Me.tp_abb_discipline.Location = New Point(4, 22)
        Me.tp_abb_discipline.Controls.Add(Me.AbbDiscipline)
        Me.tp_abb_discipline.Controls.Add(Me.Label18)
        Me.tp_abb_discipline.Controls.Add(Me.labAbb_nDisc)
        Me.tp_abb_discipline.Controls.Add(Me.Label17)
        Me.tp_abb_discipline.Controls.Add(Me.labAbb_totImporto)
        Me.tp_abb_discipline.Controls.Add(Me.listAbb_discipline)
        Me.tp_abb_discipline.Controls.Add(Me.groupAbb_DiscSel)
        Me.tp_abb_discipline.Name = "tp_abb_discipline"
        Me.tp_abb_discipline.Size = New System.Drawing.Size(607, 429)
        Me.tp_abb_discipline.Text = "Discipline e importi"
        'AbbDiscipline
        Me.AbbDiscipline.Location = New Point(6, 6)
        Me.AbbDiscipline.Name = "AbbDiscipline"
        Me.AbbDiscipline.Size = New System.Drawing.Size(170, 28)
        Me.AbbDiscipline.Text = "Scegli discipline..."
        'Label18
        Me.Label18.Location = New Point(190, 13)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Discipline:"
        Me.Label18.AutoSize = True
        'labAbb_nDisc
        Me.labAbb_nDisc.Location = New Point(262, 13)
        Me.labAbb_nDisc.Name = "labAbb_nDisc"
        Me.labAbb_nDisc.Size = New System.Drawing.Size(40, 16)
        Me.labAbb_nDisc.Text = "0"
        'Label17
        Me.Label17.Location = New Point(310, 13)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Totale:"
        Me.Label17.AutoSize = True
        'labAbb_totImporto
        Me.labAbb_totImporto.Location = New Point(360, 13)
        Me.labAbb_totImporto.Name = "labAbb_totImporto"
        Me.labAbb_totImporto.Size = New System.Drawing.Size(200, 16)
        Me.labAbb_totImporto.Text = ""
        Me.labAbb_totImporto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        'listAbb_discipline
        Me.listAbb_discipline.Location = New Point(6, 40)
        Me.listAbb_discipline.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom, AnchorStyles)
        Me.listAbb_discipline.Name = "listAbb_discipline"
        Me.listAbb_discipline.Size = New System.Drawing.Size(290, 380)
        Me.listAbb_discipline.View = View.List
        Me.listAbb_discipline.MultiSelect = False
        Me.listAbb_discipline.HideSelection = False
        'groupAbb_DiscSel
        Me.groupAbb_DiscSel.Location = New Point(305, 40)
        Me.groupAbb_DiscSel.Controls.Add(Me.panPicAbb)
        Me.groupAbb_DiscSel.Controls.Add(Me.labAbbDiscValuta)
        Me.groupAbb_DiscSel.Controls.Add(Me.numDiscImporto)
        Me.groupAbb_DiscSel.Controls.Add(Me.AbbSalvaDisc)
        Me.groupAbb_DiscSel.Name = "groupAbb_DiscSel"
        Me.groupAbb_DiscSel.Size = New System.Drawing.Size(290, 130)
        Me.groupAbb_DiscSel.Text = "Disciplina"
        Me.groupAbb_DiscSel.Visible = False
        'panPicAbb
        Me.panPicAbb.Location = New Point(10, 22)
        Me.panPicAbb.Controls.Add(Me.pictAbb_DiscSel)
        Me.panPicAbb.Name = "panPicAbb"
        Me.panPicAbb.Size = New System.Drawing.Size(40, 40)
        Me.panPicAbb.BorderStyle = BorderStyle.FixedSingle
        'pictAbb_DiscSel
        Me.pictAbb_DiscSel.Location = New Point(3, 3)
        Me.pictAbb_DiscSel.Name = "pictAbb_DiscSel"
        Me.pictAbb_DiscSel.Size = New System.Drawing.Size(32, 32)
        'labAbbDiscValuta
        Me.labAbbDiscValuta.Location = New Point(60, 22)
        Me.labAbbDiscValuta.Name = "labAbbDiscValuta"
        Me.labAbbDiscValuta.Size = New System.Drawing.Size(200, 16)
        Me.labAbbDiscValuta.Text = "Importo"
        Me.labAbbDiscValuta.Tag = "Importo "
        'numDiscImporto
        Me.numDiscImporto.Location = New Point(60, 42)
        Me.numDiscImporto.Name = "numDiscImporto"
        Me.numDiscImporto.Size = New System.Drawing.Size(110, 20)
        Me.numDiscImporto.DecimalPlaces = 2
        Me.numDiscImporto.Maximum = 100000
        'AbbSalvaDisc
        Me.AbbSalvaDisc.Location = New Point(60, 75)
        Me.AbbSalvaDisc.Name = "AbbSalvaDisc"
        Me.AbbSalvaDisc.Size = New System.Drawing.Size(130, 28)
        Me.AbbSalvaDisc.Text = "Salva importo"
        Me.AbbSalvaDisc.Enabled = False
        'tp_abb_regole
        Me.tp_abb_regole.Location = New Point(4, 22)
        Me.tp_abb_regole.Controls.Add(Me.groupIngressi)
        Me.tp_abb_regole.Controls.Add(Me.GroupBox1)
        Me.tp_abb_regole.Controls.Add(Me.gAbbOrari)
        Me.tp_abb_regole.Name = "tp_abb_regole"
        Me.tp_abb_regole.Size = New System.Drawing.Size(607, 429)
        Me.tp_abb_regole.Text = "Regole d'accesso"
        'groupIngressi
        Me.groupIngressi.Location = New Point(6, 6)
        Me.groupIngressi.Controls.Add(Me.rb_abb_giorni_illimitati)
        Me.groupIngressi.Controls.Add(Me.rb_abb_giorni_val)
        Me.groupIngressi.Controls.Add(Me.nud_abb_giorni)
        Me.groupIngressi.Controls.Add(Me.Label15)
        Me.groupIngressi.Name = "groupIngressi"
        Me.groupIngressi.Size = New System.Drawing.Size(290, 100)
        Me.groupIngressi.Text = "Giorni di accesso"
        'rb_abb_giorni_illimitati
        Me.rb_abb_giorni_illimitati.Location = New Point(10, 22)
        Me.rb_abb_giorni_illimitati.Name = "rb_abb_giorni_illimitati"
        Me.rb_abb_giorni_illimitati.Size = New System.Drawing.Size(98, 20)
        Me.rb_abb_giorni_illimitati.Text = "Illimitati"
        'rb_abb_giorni_val
        Me.rb_abb_giorni_val.Location = New Point(10, 50)
        Me.rb_abb_giorni_val.Name = "rb_abb_giorni_val"
        Me.rb_abb_giorni_val.Size = New System.Drawing.Size(77, 20)
        Me.rb_abb_giorni_val.Text = "Massimo"
        'nud_abb_giorni
        Me.nud_abb_giorni.Location = New Point(100, 50)
        Me.nud_abb_giorni.Name = "nud_abb_giorni"
        Me.nud_abb_giorni.Size = New System.Drawing.Size(70, 20)
        Me.nud_abb_giorni.Minimum = 1
        Me.nud_abb_giorni.Maximum = 9999
        Me.nud_abb_giorni.Value = 10
        'Label15
        Me.Label15.Location = New Point(175, 52)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "giorni"
        Me.Label15.AutoSize = True
        'GroupBox1
        Me.GroupBox1.Location = New Point(305, 6)
        Me.GroupBox1.Controls.Add(Me.rb_abb_ingressi_illimitati)
        Me.GroupBox1.Controls.Add(Me.rb_abb_ingressi_val)
        Me.GroupBox1.Controls.Add(Me.nud_abb_ingressi)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(290, 100)
        Me.GroupBox1.Text = "Ingressi al giorno"
        'rb_abb_ingressi_illimitati
        Me.rb_abb_ingressi_illimitati.Location = New Point(10, 22)
        Me.rb_abb_ingressi_illimitati.Name = "rb_abb_ingressi_illimitati"
        Me.rb_abb_ingressi_illimitati.Size = New System.Drawing.Size(98, 20)
        Me.rb_abb_ingressi_illimitati.Text = "Illimitati"
        'rb_abb_ingressi_val
        Me.rb_abb_ingressi_val.Location = New Point(10, 50)
        Me.rb_abb_ingressi_val.Name = "rb_abb_ingressi_val"
        Me.rb_abb_ingressi_val.Size = New System.Drawing.Size(77, 20)
        Me.rb_abb_ingressi_val.Text = "Massimo"
        'nud_abb_ingressi
        Me.nud_abb_ingressi.Location = New Point(100, 50)
        Me.nud_abb_ingressi.Name = "nud_abb_ingressi"
        Me.nud_abb_ingressi.Size = New System.Drawing.Size(70, 20)
        Me.nud_abb_ingressi.Minimum = 1
        Me.nud_abb_ingressi.Maximum = 99
        Me.nud_abb_ingressi.Value = 1
        'gAbbOrari
        Me.gAbbOrari.Location = New Point(6, 112)
        Me.gAbbOrari.Controls.Add(Me.ckAbbMat)
        Me.gAbbOrari.Controls.Add(Me.ckAbbPom)
        Me.gAbbOrari.Controls.Add(Me.ckAbbSera)
        Me.gAbbOrari.Name = "gAbbOrari"
        Me.gAbbOrari.Size = New System.Drawing.Size(290, 100)
        Me.gAbbOrari.Text = "Fasce orarie"
        'ckAbbMat
        Me.ckAbbMat.Location = New Point(10, 22)
        Me.ckAbbMat.Name = "ckAbbMat"
        Me.ckAbbMat.Size = New System.Drawing.Size(77, 20)
        Me.ckAbbMat.Text = "Mattino"
        'ckAbbPom
        Me.ckAbbPom.Location = New Point(10, 46)
        Me.ckAbbPom.Name = "ckAbbPom"
        Me.ckAbbPom.Size = New System.Drawing.Size(98, 20)
        Me.ckAbbPom.Text = "Pomeriggio"
        'ckAbbSera
        Me.ckAbbSera.Location = New Point(10, 70)
        Me.ckAbbSera.Name = "ckAbbSera"
        Me.ckAbbSera.Size = New System.Drawing.Size(56, 20)
        Me.ckAbbSera.Text = "Sera"
        'tabDiscipline
        Me.tabDiscipline.Location = New Point(4, 40)
        Me.tabDiscipline.Controls.Add(Me.DiscNuovo)
        Me.tabDiscipline.Controls.Add(Me.discSalva)
        Me.tabDiscipline.Controls.Add(Me.discAnnulla)
        Me.tabDiscipline.Controls.Add(Me.listDiscipline)
        Me.tabDiscipline.Controls.Add(Me.groupDisciplina)
        Me.tabDiscipline.Name = "tabDiscipline"
        Me.tabDiscipline.Size = New System.Drawing.Size(1232, 816)
        Me.tabDiscipline.Text = "Discipline"
        Me.tabDiscipline.ToolTipText = "Discipline"
        'DiscNuovo
        Me.DiscNuovo.Location = New Point(6, 6)
        Me.DiscNuovo.Name = "DiscNuovo"
        Me.DiscNuovo.Size = New System.Drawing.Size(160, 28)
        Me.DiscNuovo.Text = "Nuova disciplina"
        'discSalva
        Me.discSalva.Location = New Point(446, 6)
        Me.discSalva.Name = "discSalva"
        Me.discSalva.Size = New System.Drawing.Size(100, 28)
        Me.discSalva.Text = "Salva"
        Me.discSalva.Visible = False
        'discAnnulla
        Me.discAnnulla.Location = New Point(552, 6)
        Me.discAnnulla.Name = "discAnnulla"
        Me.discAnnulla.Size = New System.Drawing.Size(100, 28)
        Me.discAnnulla.Text = "Annulla"
        Me.discAnnulla.Visible = False
        'listDiscipline
        Me.listDiscipline.Location = New Point(6, 40)
        Me.listDiscipline.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom, AnchorStyles)
        Me.listDiscipline.Name = "listDiscipline"
        Me.listDiscipline.Size = New System.Drawing.Size(430, 766)
        Me.listDiscipline.MultiSelect = False
        Me.listDiscipline.HideSelection = False
        'groupDisciplina
        Me.groupDisciplina.Location = New Point(446, 40)
        Me.groupDisciplina.Controls.Add(Me.Label14)
        Me.groupDisciplina.Controls.Add(Me.txDiscDesc)
        Me.groupDisciplina.Controls.Add(Me.panPic)
        Me.groupDisciplina.Controls.Add(Me.discCanc)
        Me.groupDisciplina.Controls.Add(Me.groupDiscIco)
        Me.groupDisciplina.Controls.Add(Me.groupDiscUtenti)
        Me.groupDisciplina.Controls.Add(Me.groupDiscAbb)
        Me.groupDisciplina.Name = "groupDisciplina"
        Me.groupDisciplina.Size = New System.Drawing.Size(784, 560)
        Me.groupDisciplina.Text = "Disciplina"
        Me.groupDisciplina.Visible = False
        'Label14
        Me.Label14.Location = New Point(15, 28)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Descrizione:"
        Me.Label14.AutoSize = True
        'txDiscDesc
        Me.txDiscDesc.Location = New Point(105, 25)
        Me.txDiscDesc.Name = "txDiscDesc"
        Me.txDiscDesc.Size = New System.Drawing.Size(300, 20)
        'panPic
        Me.panPic.Location = New Point(420, 16)
        Me.panPic.Controls.Add(Me.pictDiscSel)
        Me.panPic.Name = "panPic"
        Me.panPic.Size = New System.Drawing.Size(40, 40)
        Me.panPic.BorderStyle = BorderStyle.FixedSingle
        'pictDiscSel
        Me.pictDiscSel.Location = New Point(3, 3)
        Me.pictDiscSel.Name = "pictDiscSel"
        Me.pictDiscSel.Size = New System.Drawing.Size(32, 32)
        'discCanc
        Me.discCanc.Location = New Point(560, 22)
        Me.discCanc.Name = "discCanc"
        Me.discCanc.Size = New System.Drawing.Size(125, 28)
        Me.discCanc.Text = "Elimina"
        'groupDiscIco
        Me.groupDiscIco.Location = New Point(15, 62)
        Me.groupDiscIco.Name = "groupDiscIco"
        Me.groupDiscIco.Size = New System.Drawing.Size(520, 213)
        Me.groupDiscIco.Text = "Icona (clic per sceglierla)"
        'groupDiscUtenti
        Me.groupDiscUtenti.Location = New Point(15, 285)
        Me.groupDiscUtenti.Controls.Add(Me.listDiscUtenti)
        Me.groupDiscUtenti.Controls.Add(Me.labDisc_nIscritti)
        Me.groupDiscUtenti.Name = "groupDiscUtenti"
        Me.groupDiscUtenti.Size = New System.Drawing.Size(257, 260)
        Me.groupDiscUtenti.Text = "Iscritti abilitati"
        'listDiscUtenti
        Me.listDiscUtenti.Location = New Point(8, 20)
        Me.listDiscUtenti.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, AnchorStyles)
        Me.listDiscUtenti.Name = "listDiscUtenti"
        Me.listDiscUtenti.Size = New System.Drawing.Size(241, 210)
        Me.listDiscUtenti.View = View.List
        Me.listDiscUtenti.MultiSelect = False
        'labDisc_nIscritti
        Me.labDisc_nIscritti.Location = New Point(8, 236)
        Me.labDisc_nIscritti.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left, AnchorStyles)
        Me.labDisc_nIscritti.Name = "labDisc_nIscritti"
        Me.labDisc_nIscritti.Size = New System.Drawing.Size(200, 16)
        Me.labDisc_nIscritti.Text = "Iscritti: 0"
        'groupDiscAbb
        Me.groupDiscAbb.Location = New Point(287, 285)
        Me.groupDiscAbb.Controls.Add(Me.listDiscAbb)
        Me.groupDiscAbb.Controls.Add(Me.labDisc_nAbb)
        Me.groupDiscAbb.Name = "groupDiscAbb"
        Me.groupDiscAbb.Size = New System.Drawing.Size(257, 260)
        Me.groupDiscAbb.Text = "Abbonamenti collegati"
        'listDiscAbb
        Me.listDiscAbb.Location = New Point(8, 20)
        Me.listDiscAbb.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, AnchorStyles)
        Me.listDiscAbb.Name = "listDiscAbb"
        Me.listDiscAbb.Size = New System.Drawing.Size(241, 210)
        Me.listDiscAbb.View = View.List
        Me.listDiscAbb.MultiSelect = False
        'labDisc_nAbb
        Me.labDisc_nAbb.Location = New Point(8, 236)
        Me.labDisc_nAbb.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left, AnchorStyles)
        Me.labDisc_nAbb.Name = "labDisc_nAbb"
        Me.labDisc_nAbb.Size = New System.Drawing.Size(200, 16)
        Me.labDisc_nAbb.Text = "Abbonamenti: 0"
        'tabUtenti
        Me.tabUtenti.Location = New Point(4, 40)
        Me.tabUtenti.Controls.Add(Me.NewUser)
        Me.tabUtenti.Controls.Add(Me.pictUtenteCerca)
        Me.tabUtenti.Controls.Add(Me.txUtenti_Cerca)
        Me.tabUtenti.Controls.Add(Me.UtentiCerca_pulisci)
        Me.tabUtenti.Controls.Add(Me.pIscrListExtra)
        Me.tabUtenti.Controls.Add(Me.listUtenti)
        Me.tabUtenti.Controls.Add(Me.Panel1)
        Me.tabUtenti.Controls.Add(Me.pUtente)
        Me.tabUtenti.Name = "tabUtenti"
        Me.tabUtenti.Size = New System.Drawing.Size(1232, 816)
        Me.tabUtenti.Text = "Iscritti"
        Me.tabUtenti.ToolTipText = "Iscritti"
        Me.tabUtenti.Padding = New System.Windows.Forms.Padding(302, 40, 6, 6)
        'NewUser
        Me.NewUser.Location = New Point(6, 6)
        Me.NewUser.Name = "NewUser"
        Me.NewUser.Size = New System.Drawing.Size(140, 28)
        Me.NewUser.Text = "Nuovo iscritto"
        'pictUtenteCerca
        Me.pictUtenteCerca.Location = New Point(6, 42)
        Me.pictUtenteCerca.Name = "pictUtenteCerca"
        Me.pictUtenteCerca.Size = New System.Drawing.Size(20, 20)
        'txUtenti_Cerca
        Me.txUtenti_Cerca.Location = New Point(30, 42)
        Me.txUtenti_Cerca.Name = "txUtenti_Cerca"
        Me.txUtenti_Cerca.Size = New System.Drawing.Size(228, 20)
        Me.txUtenti_Cerca.MaxLength = 100
        'UtentiCerca_pulisci
        Me.UtentiCerca_pulisci.Location = New Point(262, 40)
        Me.UtentiCerca_pulisci.Name = "UtentiCerca_pulisci"
        Me.UtentiCerca_pulisci.Size = New System.Drawing.Size(30, 24)
        Me.UtentiCerca_pulisci.Text = "X"
        'pIscrListExtra
        Me.pIscrListExtra.Location = New Point(6, 68)
        Me.pIscrListExtra.Controls.Add(Me.lIscrOrdDesc)
        Me.pIscrListExtra.Controls.Add(Me.rIscrOrdId)
        Me.pIscrListExtra.Controls.Add(Me.rIscrOrdNome)
        Me.pIscrListExtra.Controls.Add(Me.lIscrTotDesc)
        Me.pIscrListExtra.Controls.Add(Me.lIscrTot)
        Me.pIscrListExtra.Name = "pIscrListExtra"
        Me.pIscrListExtra.Size = New System.Drawing.Size(290, 22)
        Me.pIscrListExtra.Enabled = False
        'lIscrOrdDesc
        Me.lIscrOrdDesc.Location = New Point(0, 4)
        Me.lIscrOrdDesc.Name = "lIscrOrdDesc"
        Me.lIscrOrdDesc.Text = "Ordina per:"
        Me.lIscrOrdDesc.AutoSize = True
        'rIscrOrdId
        Me.rIscrOrdId.Location = New Point(70, 2)
        Me.rIscrOrdId.Name = "rIscrOrdId"
        Me.rIscrOrdId.Size = New System.Drawing.Size(42, 20)
        Me.rIscrOrdId.Text = "ID"
        'rIscrOrdNome
        Me.rIscrOrdNome.Location = New Point(115, 2)
        Me.rIscrOrdNome.Name = "rIscrOrdNome"
        Me.rIscrOrdNome.Size = New System.Drawing.Size(58, 20)
        Me.rIscrOrdNome.Text = "Nome"
        Me.rIscrOrdNome.Checked = True
        'lIscrTotDesc
        Me.lIscrTotDesc.Location = New Point(178, 4)
        Me.lIscrTotDesc.Name = "lIscrTotDesc"
        Me.lIscrTotDesc.Text = "Iscritti:"
        Me.lIscrTotDesc.AutoSize = True
        'lIscrTot
        Me.lIscrTot.Location = New Point(226, 4)
        Me.lIscrTot.Name = "lIscrTot"
        Me.lIscrTot.Size = New System.Drawing.Size(64, 16)
        Me.lIscrTot.Text = ""
        'listUtenti
        Me.listUtenti.Location = New Point(6, 96)
        Me.listUtenti.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom, AnchorStyles)
        Me.listUtenti.Columns.AddRange(New ColumnHeader() {Me.colIco, Me.colID, Me.colNome, Me.colStato})
        Me.listUtenti.Name = "listUtenti"
        Me.listUtenti.Size = New System.Drawing.Size(290, 710)
        Me.listUtenti.View = View.Details
        Me.listUtenti.FullRowSelect = True
        Me.listUtenti.MultiSelect = False
        Me.listUtenti.HideSelection = False
        'colIco
        Me.colIco.Name = "colIco"
        Me.colIco.Width = 24
        Me.colIco.Text = ""
        'colID
        Me.colID.Name = "colID"
        Me.colID.Width = 45
        Me.colID.Text = "ID"
        'colNome
        Me.colNome.Name = "colNome"
        Me.colNome.Width = 150
        Me.colNome.Text = "Nome"
        'colStato
        Me.colStato.Name = "colStato"
        Me.colStato.Width = 60
        Me.colStato.Text = "Stato"
        'Panel1
        Me.Panel1.Location = New Point(302, 4)
        Me.Panel1.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right, AnchorStyles)
        Me.Panel1.Controls.Add(Me.UserSalva)
        Me.Panel1.Controls.Add(Me.UserAnnulla)
        Me.Panel1.Controls.Add(Me.UserAbbAdd)
        Me.Panel1.Controls.Add(Me.UserPagAdd)
        Me.Panel1.Controls.Add(Me.UserAddRecord)
        Me.Panel1.Controls.Add(Me.Btn_iscritto_pdf)
        Me.Panel1.Controls.Add(Me.UserBlocca)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(924, 32)
        'UserSalva
        Me.UserSalva.Location = New Point(0, 2)
        Me.UserSalva.Name = "UserSalva"
        Me.UserSalva.Size = New System.Drawing.Size(100, 28)
        Me.UserSalva.Text = "Salva"
        Me.UserSalva.Visible = False
        'UserAnnulla
        Me.UserAnnulla.Location = New Point(104, 2)
        Me.UserAnnulla.Name = "UserAnnulla"
        Me.UserAnnulla.Size = New System.Drawing.Size(100, 28)
        Me.UserAnnulla.Text = "Annulla"
        Me.UserAnnulla.Visible = False
        'UserAbbAdd
        Me.UserAbbAdd.Location = New Point(214, 2)
        Me.UserAbbAdd.Name = "UserAbbAdd"
        Me.UserAbbAdd.Size = New System.Drawing.Size(140, 28)
        Me.UserAbbAdd.Text = "Nuovo abbonamento"
        Me.UserAbbAdd.Visible = False
        'UserPagAdd
        Me.UserPagAdd.Location = New Point(358, 2)
        Me.UserPagAdd.Name = "UserPagAdd"
        Me.UserPagAdd.Size = New System.Drawing.Size(140, 28)
        Me.UserPagAdd.Text = "Nuovo pagamento"
        Me.UserPagAdd.Visible = False
        'UserAddRecord
        Me.UserAddRecord.Location = New Point(502, 2)
        Me.UserAddRecord.Name = "UserAddRecord"
        Me.UserAddRecord.Size = New System.Drawing.Size(130, 28)
        Me.UserAddRecord.Text = "Registra accesso"
        Me.UserAddRecord.Visible = False
        'Btn_iscritto_pdf
        Me.Btn_iscritto_pdf.Location = New Point(636, 2)
        Me.Btn_iscritto_pdf.Name = "Btn_iscritto_pdf"
        Me.Btn_iscritto_pdf.Size = New System.Drawing.Size(130, 28)
        Me.Btn_iscritto_pdf.Text = "Scheda iscritto"
        Me.Btn_iscritto_pdf.Visible = False
        'UserBlocca
        Me.UserBlocca.Location = New Point(770, 2)
        Me.UserBlocca.Name = "UserBlocca"
        Me.UserBlocca.Size = New System.Drawing.Size(110, 28)
        Me.UserBlocca.Text = "Blocca!"
        Me.UserBlocca.Visible = False
        'pUtente
        Me.pUtente.Dock = DockStyle.Fill
        Me.pUtente.Controls.Add(Me.lab_pUtente)
        Me.pUtente.Controls.Add(Me.tabUser_all)
        Me.pUtente.Controls.Add(Me.pictCapture)
        Me.pUtente.Controls.Add(Me.UserFotoWebCam)
        Me.pUtente.Controls.Add(Me.UserFotoFile)
        Me.pUtente.Controls.Add(Me.DelUser)
        Me.pUtente.Controls.Add(Me.UserNote)
        Me.pUtente.Controls.Add(Me.UserAccessi)
        Me.pUtente.Controls.Add(Me.pIscrizione)
        Me.pUtente.Controls.Add(Me.pCertificato)
        Me.pUtente.Controls.Add(Me.pAllegati)
        Me.pUtente.Controls.Add(Me.pUser_Abb)
        Me.pUtente.Name = "pUtente"
        Me.pUtente.Size = New System.Drawing.Size(924, 770)
        Me.pUtente.Visible = False
        'lab_pUtente
        Me.lab_pUtente.Location = New Point(6, 4)
        Me.lab_pUtente.Name = "lab_pUtente"
        Me.lab_pUtente.Size = New System.Drawing.Size(900, 22)
        Me.lab_pUtente.Text = ""
        Me.lab_pUtente.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        'tabUser_all
        Me.tabUser_all.Location = New Point(210, 30)
        Me.tabUser_all.Controls.Add(Me.tabUser_main)
        Me.tabUser_all.Controls.Add(Me.tabUser_info)
        Me.tabUser_all.Controls.Add(Me.tabUser_contatto)
        Me.tabUser_all.Controls.Add(Me.tabUser_bio)
        Me.tabUser_all.Name = "tabUser_all"
        Me.tabUser_all.Size = New System.Drawing.Size(702, 190)
        Me.tabUser_all.Tag = "-1"
        'tabUser_main
        Me.tabUser_main.Location = New Point(4, 22)
        Me.tabUser_main.Controls.Add(Me.lUserCognome)
        Me.tabUser_main.Controls.Add(Me.txUserCognome)
        Me.tabUser_main.Controls.Add(Me.lUserNome)
        Me.tabUser_main.Controls.Add(Me.txUserNome)
        Me.tabUser_main.Controls.Add(Me.Label6)
        Me.tabUser_main.Controls.Add(Me.txUserCard)
        Me.tabUser_main.Controls.Add(Me.Label9)
        Me.tabUser_main.Controls.Add(Me.txUserPsw)
        Me.tabUser_main.Controls.Add(Me.labAvvisoPsw)
        Me.tabUser_main.Name = "tabUser_main"
        Me.tabUser_main.Size = New System.Drawing.Size(694, 164)
        Me.tabUser_main.Text = "Dati principali"
        'lUserCognome
        Me.lUserCognome.Location = New Point(6, 6)
        Me.lUserCognome.Name = "lUserCognome"
        Me.lUserCognome.Text = "Cognome"
        Me.lUserCognome.AutoSize = True
        'txUserCognome
        Me.txUserCognome.Location = New Point(6, 22)
        Me.txUserCognome.Name = "txUserCognome"
        Me.txUserCognome.Size = New System.Drawing.Size(353, 20)
        'lUserNome
        Me.lUserNome.Location = New Point(6, 48)
        Me.lUserNome.Name = "lUserNome"
        Me.lUserNome.Text = "Nome"
        Me.lUserNome.AutoSize = True
        'txUserNome
        Me.txUserNome.Location = New Point(6, 64)
        Me.txUserNome.Name = "txUserNome"
        Me.txUserNome.Size = New System.Drawing.Size(353, 20)
        'Label6
        Me.Label6.Location = New Point(6, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Tessera"
        Me.Label6.AutoSize = True
        'txUserCard
        Me.txUserCard.Location = New Point(6, 106)
        Me.txUserCard.Name = "txUserCard"
        Me.txUserCard.Size = New System.Drawing.Size(150, 20)
        'Label9
        Me.Label9.Location = New Point(170, 90)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Password (PIN)"
        Me.Label9.AutoSize = True
        'txUserPsw
        Me.txUserPsw.Location = New Point(170, 106)
        Me.txUserPsw.Name = "txUserPsw"
        Me.txUserPsw.Size = New System.Drawing.Size(150, 20)
        'labAvvisoPsw
        Me.labAvvisoPsw.Location = New Point(330, 109)
        Me.labAvvisoPsw.Name = "labAvvisoPsw"
        Me.labAvvisoPsw.Text = "Tessera e password: solo valori numerici"
        Me.labAvvisoPsw.AutoSize = True
        Me.labAvvisoPsw.ForeColor = Color.DimGray
        'tabUser_info
        Me.tabUser_info.Location = New Point(4, 22)
        Me.tabUser_info.Controls.Add(Me.Label1)
        Me.tabUser_info.Controls.Add(Me.txUserCF)
        Me.tabUser_info.Controls.Add(Me.lUserSesso)
        Me.tabUser_info.Controls.Add(Me.cUserSesso)
        Me.tabUser_info.Controls.Add(Me.lUserNaz)
        Me.tabUser_info.Controls.Add(Me.txUserNaz)
        Me.tabUser_info.Controls.Add(Me.lUserNascita)
        Me.tabUser_info.Controls.Add(Me.dUserNascita)
        Me.tabUser_info.Controls.Add(Me.labUserComune)
        Me.tabUser_info.Controls.Add(Me.txUserComune)
        Me.tabUser_info.Controls.Add(Me.labUserProvNascita)
        Me.tabUser_info.Controls.Add(Me.txUserProvNascita)
        Me.tabUser_info.Name = "tabUser_info"
        Me.tabUser_info.Size = New System.Drawing.Size(694, 164)
        Me.tabUser_info.Text = "Anagrafica"
        'Label1
        Me.Label1.Location = New Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Codice fiscale"
        Me.Label1.AutoSize = True
        'txUserCF
        Me.txUserCF.Location = New Point(6, 22)
        Me.txUserCF.Name = "txUserCF"
        Me.txUserCF.Size = New System.Drawing.Size(314, 20)
        'lUserSesso
        Me.lUserSesso.Location = New Point(402, 6)
        Me.lUserSesso.Name = "lUserSesso"
        Me.lUserSesso.Text = "Sesso"
        Me.lUserSesso.AutoSize = True
        'cUserSesso
        Me.cUserSesso.Location = New Point(402, 22)
        Me.cUserSesso.Name = "cUserSesso"
        Me.cUserSesso.Size = New System.Drawing.Size(50, 21)
        Me.cUserSesso.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cUserSesso.Items.AddRange(New Object() {"", "M", "F"})
        'lUserNaz
        Me.lUserNaz.Location = New Point(464, 6)
        Me.lUserNaz.Name = "lUserNaz"
        Me.lUserNaz.Text = "Nazionalità"
        Me.lUserNaz.AutoSize = True
        'txUserNaz
        Me.txUserNaz.Location = New Point(464, 22)
        Me.txUserNaz.Name = "txUserNaz"
        Me.txUserNaz.Size = New System.Drawing.Size(157, 20)
        'lUserNascita
        Me.lUserNascita.Location = New Point(6, 48)
        Me.lUserNascita.Name = "lUserNascita"
        Me.lUserNascita.Text = "Data di nascita"
        Me.lUserNascita.AutoSize = True
        'dUserNascita
        Me.dUserNascita.Location = New Point(6, 64)
        Me.dUserNascita.Name = "dUserNascita"
        Me.dUserNascita.Size = New System.Drawing.Size(110, 20)
        Me.dUserNascita.Format = DateTimePickerFormat.Custom
        Me.dUserNascita.CustomFormat = "dd/MM/yyyy"
        'labUserComune
        Me.labUserComune.Location = New Point(128, 48)
        Me.labUserComune.Name = "labUserComune"
        Me.labUserComune.Text = "Comune di nascita"
        Me.labUserComune.AutoSize = True
        'txUserComune
        Me.txUserComune.Location = New Point(128, 64)
        Me.txUserComune.Name = "txUserComune"
        Me.txUserComune.Size = New System.Drawing.Size(359, 20)
        'labUserProvNascita
        Me.labUserProvNascita.Location = New Point(499, 48)
        Me.labUserProvNascita.Name = "labUserProvNascita"
        Me.labUserProvNascita.Text = "Prov. di nascita"
        Me.labUserProvNascita.AutoSize = True
        'txUserProvNascita
        Me.txUserProvNascita.Location = New Point(499, 64)
        Me.txUserProvNascita.Name = "txUserProvNascita"
        Me.txUserProvNascita.Size = New System.Drawing.Size(121, 20)
        'tabUser_contatto
        Me.tabUser_contatto.Location = New Point(4, 22)
        Me.tabUser_contatto.Controls.Add(Me.lUserIndirizzo)
        Me.tabUser_contatto.Controls.Add(Me.txUserIndirizzo)
        Me.tabUser_contatto.Controls.Add(Me.lUserCap)
        Me.tabUser_contatto.Controls.Add(Me.txUserCap)
        Me.tabUser_contatto.Controls.Add(Me.lUserCitta)
        Me.tabUser_contatto.Controls.Add(Me.txUserCitta)
        Me.tabUser_contatto.Controls.Add(Me.lUserProv)
        Me.tabUser_contatto.Controls.Add(Me.txUserProv)
        Me.tabUser_contatto.Controls.Add(Me.lUserTel1)
        Me.tabUser_contatto.Controls.Add(Me.txUserTel1)
        Me.tabUser_contatto.Controls.Add(Me.lUserTel2)
        Me.tabUser_contatto.Controls.Add(Me.txUserTel2)
        Me.tabUser_contatto.Controls.Add(Me.lUserMail)
        Me.tabUser_contatto.Controls.Add(Me.txUserMail)
        Me.tabUser_contatto.Name = "tabUser_contatto"
        Me.tabUser_contatto.Size = New System.Drawing.Size(694, 164)
        Me.tabUser_contatto.Text = "Contatti"
        'lUserIndirizzo
        Me.lUserIndirizzo.Location = New Point(3, 6)
        Me.lUserIndirizzo.Name = "lUserIndirizzo"
        Me.lUserIndirizzo.Text = "Indirizzo"
        Me.lUserIndirizzo.AutoSize = True
        'txUserIndirizzo
        Me.txUserIndirizzo.Location = New Point(3, 22)
        Me.txUserIndirizzo.Name = "txUserIndirizzo"
        Me.txUserIndirizzo.Size = New System.Drawing.Size(314, 20)
        'lUserCap
        Me.lUserCap.Location = New Point(323, 6)
        Me.lUserCap.Name = "lUserCap"
        Me.lUserCap.Text = "CAP"
        Me.lUserCap.AutoSize = True
        'txUserCap
        Me.txUserCap.Location = New Point(323, 22)
        Me.txUserCap.Name = "txUserCap"
        Me.txUserCap.Size = New System.Drawing.Size(45, 20)
        'lUserCitta
        Me.lUserCitta.Location = New Point(374, 6)
        Me.lUserCitta.Name = "lUserCitta"
        Me.lUserCitta.Text = "Città"
        Me.lUserCitta.AutoSize = True
        'txUserCitta
        Me.txUserCitta.Location = New Point(374, 22)
        Me.txUserCitta.Name = "txUserCitta"
        Me.txUserCitta.Size = New System.Drawing.Size(219, 20)
        'lUserProv
        Me.lUserProv.Location = New Point(599, 6)
        Me.lUserProv.Name = "lUserProv"
        Me.lUserProv.Text = "Prov."
        Me.lUserProv.AutoSize = True
        'txUserProv
        Me.txUserProv.Location = New Point(599, 22)
        Me.txUserProv.Name = "txUserProv"
        Me.txUserProv.Size = New System.Drawing.Size(90, 20)
        'lUserTel1
        Me.lUserTel1.Location = New Point(3, 48)
        Me.lUserTel1.Name = "lUserTel1"
        Me.lUserTel1.Text = "Telefono"
        Me.lUserTel1.AutoSize = True
        'txUserTel1
        Me.txUserTel1.Location = New Point(3, 64)
        Me.txUserTel1.Name = "txUserTel1"
        Me.txUserTel1.Size = New System.Drawing.Size(150, 20)
        'lUserTel2
        Me.lUserTel2.Location = New Point(160, 48)
        Me.lUserTel2.Name = "lUserTel2"
        Me.lUserTel2.Text = "Telefono 2"
        Me.lUserTel2.AutoSize = True
        'txUserTel2
        Me.txUserTel2.Location = New Point(160, 64)
        Me.txUserTel2.Name = "txUserTel2"
        Me.txUserTel2.Size = New System.Drawing.Size(150, 20)
        'lUserMail
        Me.lUserMail.Location = New Point(317, 48)
        Me.lUserMail.Name = "lUserMail"
        Me.lUserMail.Text = "E-mail"
        Me.lUserMail.AutoSize = True
        'txUserMail
        Me.txUserMail.Location = New Point(317, 64)
        Me.txUserMail.Name = "txUserMail"
        Me.txUserMail.Size = New System.Drawing.Size(300, 20)
        'tabUser_bio
        Me.tabUser_bio.Location = New Point(4, 22)
        Me.tabUser_bio.Controls.Add(Me.pa_fp1)
        Me.tabUser_bio.Controls.Add(Me.pa_fp2)
        Me.tabUser_bio.Controls.Add(Me.User_regFP)
        Me.tabUser_bio.Controls.Add(Me.User_regFP_2)
        Me.tabUser_bio.Controls.Add(Me.info_biometric)
        Me.tabUser_bio.Name = "tabUser_bio"
        Me.tabUser_bio.Size = New System.Drawing.Size(694, 164)
        Me.tabUser_bio.Text = "Impronte"
        'pa_fp1
        Me.pa_fp1.Location = New Point(6, 6)
        Me.pa_fp1.Controls.Add(Me.Label2)
        Me.pa_fp1.Controls.Add(Me.la_fp1)
        Me.pa_fp1.Controls.Add(Me.bu_del_fp1)
        Me.pa_fp1.Name = "pa_fp1"
        Me.pa_fp1.Size = New System.Drawing.Size(330, 32)
        'Label2
        Me.Label2.Location = New Point(4, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Impronta 1:"
        Me.Label2.AutoSize = True
        'la_fp1
        Me.la_fp1.Location = New Point(85, 8)
        Me.la_fp1.Name = "la_fp1"
        Me.la_fp1.Size = New System.Drawing.Size(140, 16)
        Me.la_fp1.Text = "- non registrata -"
        'bu_del_fp1
        Me.bu_del_fp1.Location = New Point(230, 2)
        Me.bu_del_fp1.Name = "bu_del_fp1"
        Me.bu_del_fp1.Size = New System.Drawing.Size(90, 27)
        Me.bu_del_fp1.Text = "Elimina"
        Me.bu_del_fp1.Tag = "1"
        'pa_fp2
        Me.pa_fp2.Location = New Point(6, 42)
        Me.pa_fp2.Controls.Add(Me.Label3)
        Me.pa_fp2.Controls.Add(Me.la_fp2)
        Me.pa_fp2.Controls.Add(Me.bu_del_fp2)
        Me.pa_fp2.Name = "pa_fp2"
        Me.pa_fp2.Size = New System.Drawing.Size(330, 32)
        'Label3
        Me.Label3.Location = New Point(4, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Impronta 2:"
        Me.Label3.AutoSize = True
        'la_fp2
        Me.la_fp2.Location = New Point(85, 8)
        Me.la_fp2.Name = "la_fp2"
        Me.la_fp2.Size = New System.Drawing.Size(140, 16)
        Me.la_fp2.Text = "- non registrata -"
        'bu_del_fp2
        Me.bu_del_fp2.Location = New Point(230, 2)
        Me.bu_del_fp2.Name = "bu_del_fp2"
        Me.bu_del_fp2.Size = New System.Drawing.Size(90, 27)
        Me.bu_del_fp2.Text = "Elimina"
        Me.bu_del_fp2.Tag = "2"
        'User_regFP
        Me.User_regFP.Location = New Point(350, 6)
        Me.User_regFP.Name = "User_regFP"
        Me.User_regFP.Size = New System.Drawing.Size(180, 28)
        Me.User_regFP.Text = "Registra impronta"
        Me.User_regFP.Enabled = False
        'User_regFP_2
        Me.User_regFP_2.Location = New Point(350, 42)
        Me.User_regFP_2.Name = "User_regFP_2"
        Me.User_regFP_2.Size = New System.Drawing.Size(180, 28)
        Me.User_regFP_2.Text = "Registra impronta 2"
        Me.User_regFP_2.Enabled = False
        'info_biometric
        Me.info_biometric.Location = New Point(6, 86)
        Me.info_biometric.Name = "info_biometric"
        Me.info_biometric.Text = "Informativa sull'acquisizione dei dati biometrici"
        Me.info_biometric.AutoSize = True
        'pictCapture
        Me.pictCapture.Location = New Point(6, 30)
        Me.pictCapture.Name = "pictCapture"
        Me.pictCapture.Size = New System.Drawing.Size(196, 150)
        Me.pictCapture.BorderStyle = BorderStyle.FixedSingle
        Me.pictCapture.SizeMode = PictureBoxSizeMode.Zoom
        'UserFotoWebCam
        Me.UserFotoWebCam.Location = New Point(6, 184)
        Me.UserFotoWebCam.Name = "UserFotoWebCam"
        Me.UserFotoWebCam.Size = New System.Drawing.Size(96, 26)
        Me.UserFotoWebCam.Text = "Webcam..."
        'UserFotoFile
        Me.UserFotoFile.Location = New Point(106, 184)
        Me.UserFotoFile.Name = "UserFotoFile"
        Me.UserFotoFile.Size = New System.Drawing.Size(96, 26)
        Me.UserFotoFile.Text = "Da file..."
        'DelUser
        Me.DelUser.Location = New Point(6, 216)
        Me.DelUser.Name = "DelUser"
        Me.DelUser.Size = New System.Drawing.Size(196, 26)
        Me.DelUser.Text = "Elimina iscritto"
        'UserNote
        Me.UserNote.Location = New Point(6, 246)
        Me.UserNote.Name = "UserNote"
        Me.UserNote.Size = New System.Drawing.Size(196, 26)
        Me.UserNote.Text = "Note"
        'UserAccessi
        Me.UserAccessi.Location = New Point(6, 276)
        Me.UserAccessi.Name = "UserAccessi"
        Me.UserAccessi.Size = New System.Drawing.Size(196, 26)
        Me.UserAccessi.Text = "Accessi"
        'pIscrizione
        Me.pIscrizione.Location = New Point(210, 224)
        Me.pIscrizione.Controls.Add(Me.lab_pIscrizione)
        Me.pIscrizione.Controls.Add(Me.pictIscrizione)
        Me.pIscrizione.Controls.Add(Me.labUser_Iscr)
        Me.pIscrizione.Controls.Add(Me.UserIscrizioni)
        Me.pIscrizione.Name = "pIscrizione"
        Me.pIscrizione.Size = New System.Drawing.Size(230, 112)
        Me.pIscrizione.BorderStyle = BorderStyle.FixedSingle
        'lab_pIscrizione
        Me.lab_pIscrizione.Location = New Point(4, 4)
        Me.lab_pIscrizione.Name = "lab_pIscrizione"
        Me.lab_pIscrizione.Text = "ISCRIZIONE"
        Me.lab_pIscrizione.AutoSize = True
        Me.lab_pIscrizione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        'pictIscrizione
        Me.pictIscrizione.Location = New Point(4, 26)
        Me.pictIscrizione.Name = "pictIscrizione"
        Me.pictIscrizione.Size = New System.Drawing.Size(32, 32)
        'labUser_Iscr
        Me.labUser_Iscr.Location = New Point(42, 34)
        Me.labUser_Iscr.Name = "labUser_Iscr"
        Me.labUser_Iscr.Size = New System.Drawing.Size(180, 16)
        Me.labUser_Iscr.Text = ""
        Me.labUser_Iscr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        'UserIscrizioni
        Me.UserIscrizioni.Location = New Point(4, 76)
        Me.UserIscrizioni.Name = "UserIscrizioni"
        Me.UserIscrizioni.Size = New System.Drawing.Size(140, 28)
        Me.UserIscrizioni.Text = "Iscrizioni..."
        'pCertificato
        Me.pCertificato.Location = New Point(446, 224)
        Me.pCertificato.Controls.Add(Me.lab_pCertificato)
        Me.pCertificato.Controls.Add(Me.pictDottore)
        Me.pCertificato.Controls.Add(Me.labUtente_certificato)
        Me.pCertificato.Controls.Add(Me.linkCertNote)
        Me.pCertificato.Controls.Add(Me.Label11)
        Me.pCertificato.Controls.Add(Me.labCertData)
        Me.pCertificato.Controls.Add(Me.Label12)
        Me.pCertificato.Controls.Add(Me.labCertScadenza)
        Me.pCertificato.Controls.Add(Me.UserCertAdd)
        Me.pCertificato.Controls.Add(Me.UserCertList)
        Me.pCertificato.Controls.Add(Me.UserCertAllega)
        Me.pCertificato.Name = "pCertificato"
        Me.pCertificato.Size = New System.Drawing.Size(300, 112)
        Me.pCertificato.BorderStyle = BorderStyle.FixedSingle
        'lab_pCertificato
        Me.lab_pCertificato.Location = New Point(4, 4)
        Me.lab_pCertificato.Name = "lab_pCertificato"
        Me.lab_pCertificato.Text = "CERTIFICATO MEDICO"
        Me.lab_pCertificato.AutoSize = True
        Me.lab_pCertificato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        'pictDottore
        Me.pictDottore.Location = New Point(4, 26)
        Me.pictDottore.Name = "pictDottore"
        Me.pictDottore.Size = New System.Drawing.Size(32, 32)
        'labUtente_certificato
        Me.labUtente_certificato.Location = New Point(42, 26)
        Me.labUtente_certificato.Name = "labUtente_certificato"
        Me.labUtente_certificato.Size = New System.Drawing.Size(120, 16)
        Me.labUtente_certificato.Text = ""
        Me.labUtente_certificato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        'linkCertNote
        Me.linkCertNote.Location = New Point(170, 26)
        Me.linkCertNote.Name = "linkCertNote"
        Me.linkCertNote.Text = "Note"
        Me.linkCertNote.AutoSize = True
        Me.linkCertNote.Visible = False
        'Label11
        Me.Label11.Location = New Point(42, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Rilasciato il:"
        Me.Label11.AutoSize = True
        'labCertData
        Me.labCertData.Location = New Point(130, 44)
        Me.labCertData.Name = "labCertData"
        Me.labCertData.Size = New System.Drawing.Size(160, 16)
        Me.labCertData.Text = "/"
        'Label12
        Me.Label12.Location = New Point(42, 62)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Validità:"
        Me.Label12.AutoSize = True
        'labCertScadenza
        Me.labCertScadenza.Location = New Point(130, 62)
        Me.labCertScadenza.Name = "labCertScadenza"
        Me.labCertScadenza.Size = New System.Drawing.Size(160, 16)
        Me.labCertScadenza.Text = "/"
        'UserCertAdd
        Me.UserCertAdd.Location = New Point(4, 80)
        Me.UserCertAdd.Name = "UserCertAdd"
        Me.UserCertAdd.Size = New System.Drawing.Size(80, 26)
        Me.UserCertAdd.Text = "Nuovo..."
        'UserCertList
        Me.UserCertList.Location = New Point(88, 80)
        Me.UserCertList.Name = "UserCertList"
        Me.UserCertList.Size = New System.Drawing.Size(80, 26)
        Me.UserCertList.Text = "Elenco..."
        'UserCertAllega
        Me.UserCertAllega.Location = New Point(172, 80)
        Me.UserCertAllega.Name = "UserCertAllega"
        Me.UserCertAllega.Size = New System.Drawing.Size(120, 26)
        Me.UserCertAllega.Text = "Allega scansione"
        'pAllegati
        Me.pAllegati.Location = New Point(752, 224)
        Me.pAllegati.Controls.Add(Me.lab_pAllegati)
        Me.pAllegati.Controls.Add(Me.labAllegati)
        Me.pAllegati.Controls.Add(Me.labUtente_FileAllegati)
        Me.pAllegati.Controls.Add(Me.user_allegatiAdd)
        Me.pAllegati.Controls.Add(Me.user_allegatiShow)
        Me.pAllegati.Name = "pAllegati"
        Me.pAllegati.Size = New System.Drawing.Size(160, 112)
        Me.pAllegati.BorderStyle = BorderStyle.FixedSingle
        'lab_pAllegati
        Me.lab_pAllegati.Location = New Point(4, 4)
        Me.lab_pAllegati.Name = "lab_pAllegati"
        Me.lab_pAllegati.Text = "ALLEGATI"
        Me.lab_pAllegati.AutoSize = True
        Me.lab_pAllegati.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        'labAllegati
        Me.labAllegati.Location = New Point(4, 26)
        Me.labAllegati.Name = "labAllegati"
        Me.labAllegati.Text = "File:"
        Me.labAllegati.AutoSize = True
        'labUtente_FileAllegati
        Me.labUtente_FileAllegati.Location = New Point(46, 26)
        Me.labUtente_FileAllegati.Name = "labUtente_FileAllegati"
        Me.labUtente_FileAllegati.Size = New System.Drawing.Size(100, 16)
        Me.labUtente_FileAllegati.Text = "0 FILE"
        Me.labUtente_FileAllegati.Cursor = Cursors.Hand
        Me.labUtente_FileAllegati.ForeColor = Color.Blue
        'user_allegatiAdd
        Me.user_allegatiAdd.Location = New Point(4, 48)
        Me.user_allegatiAdd.Name = "user_allegatiAdd"
        Me.user_allegatiAdd.Size = New System.Drawing.Size(150, 26)
        Me.user_allegatiAdd.Text = "Allega file..."
        'user_allegatiShow
        Me.user_allegatiShow.Location = New Point(4, 78)
        Me.user_allegatiShow.Name = "user_allegatiShow"
        Me.user_allegatiShow.Size = New System.Drawing.Size(150, 26)
        Me.user_allegatiShow.Text = "Apri cartella"
        'pUser_Abb
        Me.pUser_Abb.Location = New Point(6, 342)
        Me.pUser_Abb.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, AnchorStyles)
        Me.pUser_Abb.Controls.Add(Me.pictAbbonamenti)
        Me.pUser_Abb.Controls.Add(Me.lab_pUser_Disc)
        Me.pUser_Abb.Controls.Add(Me.lab_UserImportoSospeso)
        Me.pUser_Abb.Controls.Add(Me.listUser_Abb)
        Me.pUser_Abb.Controls.Add(Me.flp_user_disc)
        Me.pUser_Abb.Controls.Add(Me.UserAbbDettagli)
        Me.pUser_Abb.Controls.Add(Me.UserAbbScheda)
        Me.pUser_Abb.Controls.Add(Me.UserPagShow)
        Me.pUser_Abb.Controls.Add(Me.UserAbbCanc)
        Me.pUser_Abb.Name = "pUser_Abb"
        Me.pUser_Abb.Size = New System.Drawing.Size(912, 422)
        Me.pUser_Abb.BorderStyle = BorderStyle.FixedSingle
        'pictAbbonamenti
        Me.pictAbbonamenti.Location = New Point(4, 4)
        Me.pictAbbonamenti.Name = "pictAbbonamenti"
        Me.pictAbbonamenti.Size = New System.Drawing.Size(16, 16)
        'lab_pUser_Disc
        Me.lab_pUser_Disc.Location = New Point(24, 4)
        Me.lab_pUser_Disc.Name = "lab_pUser_Disc"
        Me.lab_pUser_Disc.Text = "ABBONAMENTI E DISCIPLINE"
        Me.lab_pUser_Disc.AutoSize = True
        Me.lab_pUser_Disc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        'lab_UserImportoSospeso
        Me.lab_UserImportoSospeso.Location = New Point(300, 4)
        Me.lab_UserImportoSospeso.Name = "lab_UserImportoSospeso"
        Me.lab_UserImportoSospeso.Size = New System.Drawing.Size(300, 16)
        Me.lab_UserImportoSospeso.Text = ""
        Me.lab_UserImportoSospeso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_UserImportoSospeso.ForeColor = Color.DarkRed
        Me.lab_UserImportoSospeso.Visible = False
        'listUser_Abb
        Me.listUser_Abb.Location = New Point(4, 24)
        Me.listUser_Abb.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, AnchorStyles)
        Me.listUser_Abb.Columns.AddRange(New ColumnHeader() {Me.colUserAbb_desc, Me.colUserAbb_inizio, Me.colUserAbb_scad, Me.ch_ua_giorni, Me.ch_ua_accessi, Me.ch_ua_oggi, Me.colUserAbb_pagato, Me.col_filler})
        Me.listUser_Abb.Name = "listUser_Abb"
        Me.listUser_Abb.Size = New System.Drawing.Size(760, 350)
        Me.listUser_Abb.View = View.Details
        Me.listUser_Abb.FullRowSelect = True
        Me.listUser_Abb.MultiSelect = False
        Me.listUser_Abb.HideSelection = False
        'colUserAbb_desc
        Me.colUserAbb_desc.Name = "colUserAbb_desc"
        Me.colUserAbb_desc.Width = 180
        Me.colUserAbb_desc.Text = "Abbonamento"
        'colUserAbb_inizio
        Me.colUserAbb_inizio.Name = "colUserAbb_inizio"
        Me.colUserAbb_inizio.Width = 75
        Me.colUserAbb_inizio.Text = "Inizio"
        'colUserAbb_scad
        Me.colUserAbb_scad.Name = "colUserAbb_scad"
        Me.colUserAbb_scad.Width = 75
        Me.colUserAbb_scad.Text = "Scadenza"
        'ch_ua_giorni
        Me.ch_ua_giorni.Name = "ch_ua_giorni"
        Me.ch_ua_giorni.Width = 60
        Me.ch_ua_giorni.Text = "Giorni"
        'ch_ua_accessi
        Me.ch_ua_accessi.Name = "ch_ua_accessi"
        Me.ch_ua_accessi.Width = 55
        Me.ch_ua_accessi.Text = "Accessi"
        'ch_ua_oggi
        Me.ch_ua_oggi.Name = "ch_ua_oggi"
        Me.ch_ua_oggi.Width = 50
        Me.ch_ua_oggi.Text = "Oggi"
        'colUserAbb_pagato
        Me.colUserAbb_pagato.Name = "colUserAbb_pagato"
        Me.colUserAbb_pagato.Width = 110
        Me.colUserAbb_pagato.Text = "Pagato"
        Me.colUserAbb_pagato.Tag = "Pagato "
        'col_filler
        Me.col_filler.Name = "col_filler"
        Me.col_filler.Width = 10
        Me.col_filler.Text = ""
        'flp_user_disc
        Me.flp_user_disc.Location = New Point(4, 380)
        Me.flp_user_disc.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, AnchorStyles)
        Me.flp_user_disc.Name = "flp_user_disc"
        Me.flp_user_disc.Size = New System.Drawing.Size(760, 36)
        'UserAbbDettagli
        Me.UserAbbDettagli.Location = New Point(772, 24)
        Me.UserAbbDettagli.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)
        Me.UserAbbDettagli.Name = "UserAbbDettagli"
        Me.UserAbbDettagli.Size = New System.Drawing.Size(134, 28)
        Me.UserAbbDettagli.Text = "Dettagli..."
        'UserAbbScheda
        Me.UserAbbScheda.Location = New Point(772, 56)
        Me.UserAbbScheda.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)
        Me.UserAbbScheda.Name = "UserAbbScheda"
        Me.UserAbbScheda.Size = New System.Drawing.Size(134, 28)
        Me.UserAbbScheda.Text = "Scheda PDF"
        'UserPagShow
        Me.UserPagShow.Location = New Point(772, 88)
        Me.UserPagShow.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)
        Me.UserPagShow.Name = "UserPagShow"
        Me.UserPagShow.Size = New System.Drawing.Size(134, 28)
        Me.UserPagShow.Text = "Pagamenti..."
        'UserAbbCanc
        Me.UserAbbCanc.Location = New Point(772, 120)
        Me.UserAbbCanc.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Right, AnchorStyles)
        Me.UserAbbCanc.Name = "UserAbbCanc"
        Me.UserAbbCanc.Size = New System.Drawing.Size(134, 28)
        Me.UserAbbCanc.Text = "Elimina"
        'tabLettori
        Me.tabLettori.Location = New Point(4, 40)
        Me.tabLettori.Controls.Add(Me.NewTerm)
        Me.tabLettori.Controls.Add(Me.Label20)
        Me.tabLettori.Controls.Add(Me.listLettori)
        Me.tabLettori.Controls.Add(Me.TermSalva)
        Me.tabLettori.Controls.Add(Me.TermAnnulla)
        Me.tabLettori.Controls.Add(Me.groupLettore)
        Me.tabLettori.Name = "tabLettori"
        Me.tabLettori.Size = New System.Drawing.Size(1232, 816)
        Me.tabLettori.Text = "Lettori"
        Me.tabLettori.ToolTipText = "Lettori"
        'NewTerm
        Me.NewTerm.Location = New Point(6, 6)
        Me.NewTerm.Name = "NewTerm"
        Me.NewTerm.Size = New System.Drawing.Size(160, 28)
        Me.NewTerm.Text = "Nuovo lettore"
        'Label20
        Me.Label20.Location = New Point(6, 42)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Lettori registrati:"
        Me.Label20.AutoSize = True
        'listLettori
        Me.listLettori.Location = New Point(6, 60)
        Me.listLettori.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom, AnchorStyles)
        Me.listLettori.Name = "listLettori"
        Me.listLettori.Size = New System.Drawing.Size(300, 746)
        Me.listLettori.View = View.List
        Me.listLettori.MultiSelect = False
        Me.listLettori.HideSelection = False
        'TermSalva
        Me.TermSalva.Location = New Point(316, 6)
        Me.TermSalva.Name = "TermSalva"
        Me.TermSalva.Size = New System.Drawing.Size(100, 28)
        Me.TermSalva.Text = "Salva"
        Me.TermSalva.Visible = False
        'TermAnnulla
        Me.TermAnnulla.Location = New Point(422, 6)
        Me.TermAnnulla.Name = "TermAnnulla"
        Me.TermAnnulla.Size = New System.Drawing.Size(100, 28)
        Me.TermAnnulla.Text = "Annulla"
        Me.TermAnnulla.Visible = False
        'groupLettore
        Me.groupLettore.Location = New Point(316, 40)
        Me.groupLettore.Controls.Add(Me.labNome)
        Me.groupLettore.Controls.Add(Me.txTermNome)
        Me.groupLettore.Controls.Add(Me.Label21)
        Me.groupLettore.Controls.Add(Me.cTermTipo)
        Me.groupLettore.Controls.Add(Me.Label22)
        Me.groupLettore.Controls.Add(Me.Panel2)
        Me.groupLettore.Controls.Add(Me.labIp)
        Me.groupLettore.Controls.Add(Me.txTermIp)
        Me.groupLettore.Controls.Add(Me.labPorta)
        Me.groupLettore.Controls.Add(Me.nTermPorta)
        Me.groupLettore.Controls.Add(Me.lTermComPort)
        Me.groupLettore.Controls.Add(Me.cTerm_ComPort)
        Me.groupLettore.Controls.Add(Me.lTermBRdesc)
        Me.groupLettore.Controls.Add(Me.lTerm_BR)
        Me.groupLettore.Controls.Add(Me.bu_usb_net_set)
        Me.groupLettore.Controls.Add(Me.lM3MinSec)
        Me.groupLettore.Controls.Add(Me.nMinSec)
        Me.groupLettore.Controls.Add(Me.groupTerm_Disc)
        Me.groupLettore.Controls.Add(Me.PictureBox4)
        Me.groupLettore.Controls.Add(Me.groupLettoreSel)
        Me.groupLettore.Name = "groupLettore"
        Me.groupLettore.Size = New System.Drawing.Size(910, 470)
        Me.groupLettore.Text = "Lettore"
        Me.groupLettore.Visible = False
        'labNome
        Me.labNome.Location = New Point(15, 28)
        Me.labNome.Name = "labNome"
        Me.labNome.Text = "Nome unità:"
        Me.labNome.AutoSize = True
        'txTermNome
        Me.txTermNome.Location = New Point(120, 25)
        Me.txTermNome.Name = "txTermNome"
        Me.txTermNome.Size = New System.Drawing.Size(250, 20)
        'Label21
        Me.Label21.Location = New Point(15, 58)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Tipo lettore:"
        Me.Label21.AutoSize = True
        'cTermTipo
        Me.cTermTipo.Location = New Point(120, 55)
        Me.cTermTipo.Name = "cTermTipo"
        Me.cTermTipo.Size = New System.Drawing.Size(250, 21)
        Me.cTermTipo.DropDownStyle = ComboBoxStyle.DropDownList
        'Label22
        Me.Label22.Location = New Point(15, 88)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Connessione:"
        Me.Label22.AutoSize = True
        'Panel2
        Me.Panel2.Location = New Point(120, 82)
        Me.Panel2.Controls.Add(Me.rTerm_LAN)
        Me.Panel2.Controls.Add(Me.rTerm_RS232)
        Me.Panel2.Controls.Add(Me.rTerm_USB)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(250, 26)
        'rTerm_LAN
        Me.rTerm_LAN.Location = New Point(0, 3)
        Me.rTerm_LAN.Name = "rTerm_LAN"
        Me.rTerm_LAN.Size = New System.Drawing.Size(60, 20)
        Me.rTerm_LAN.Text = "LAN"
        'rTerm_RS232
        Me.rTerm_RS232.Location = New Point(70, 3)
        Me.rTerm_RS232.Name = "rTerm_RS232"
        Me.rTerm_RS232.Size = New System.Drawing.Size(70, 20)
        Me.rTerm_RS232.Text = "RS232"
        'rTerm_USB
        Me.rTerm_USB.Location = New Point(150, 3)
        Me.rTerm_USB.Name = "rTerm_USB"
        Me.rTerm_USB.Size = New System.Drawing.Size(60, 20)
        Me.rTerm_USB.Text = "USB"
        'labIp
        Me.labIp.Location = New Point(15, 118)
        Me.labIp.Name = "labIp"
        Me.labIp.Text = "Indirizzo IP:"
        Me.labIp.AutoSize = True
        'txTermIp
        Me.txTermIp.Location = New Point(120, 115)
        Me.txTermIp.Name = "txTermIp"
        Me.txTermIp.Size = New System.Drawing.Size(150, 20)
        'labPorta
        Me.labPorta.Location = New Point(280, 118)
        Me.labPorta.Name = "labPorta"
        Me.labPorta.Text = "Porta:"
        Me.labPorta.AutoSize = True
        'nTermPorta
        Me.nTermPorta.Location = New Point(325, 115)
        Me.nTermPorta.Name = "nTermPorta"
        Me.nTermPorta.Size = New System.Drawing.Size(70, 20)
        Me.nTermPorta.Maximum = 65535
        'lTermComPort
        Me.lTermComPort.Location = New Point(15, 148)
        Me.lTermComPort.Name = "lTermComPort"
        Me.lTermComPort.Text = "Porta COM:"
        Me.lTermComPort.AutoSize = True
        'cTerm_ComPort
        Me.cTerm_ComPort.Location = New Point(120, 145)
        Me.cTerm_ComPort.Name = "cTerm_ComPort"
        Me.cTerm_ComPort.Size = New System.Drawing.Size(100, 21)
        Me.cTerm_ComPort.Items.AddRange(New Object() {"COM1", "COM2", "COM3", "COM4", "COM5", "COM6", "COM7", "COM8"})
        'lTermBRdesc
        Me.lTermBRdesc.Location = New Point(235, 148)
        Me.lTermBRdesc.Name = "lTermBRdesc"
        Me.lTermBRdesc.Text = "Baud rate:"
        Me.lTermBRdesc.AutoSize = True
        'lTerm_BR
        Me.lTerm_BR.Location = New Point(305, 148)
        Me.lTerm_BR.Name = "lTerm_BR"
        Me.lTerm_BR.Size = New System.Drawing.Size(60, 16)
        Me.lTerm_BR.Text = "9600"
        'bu_usb_net_set
        Me.bu_usb_net_set.Location = New Point(120, 175)
        Me.bu_usb_net_set.Name = "bu_usb_net_set"
        Me.bu_usb_net_set.Size = New System.Drawing.Size(250, 28)
        Me.bu_usb_net_set.Text = "Impostazioni di rete (USB)..."
        'lM3MinSec
        Me.lM3MinSec.Location = New Point(15, 213)
        Me.lM3MinSec.Name = "lM3MinSec"
        Me.lM3MinSec.Text = "Ritardo minimo (sec):"
        Me.lM3MinSec.AutoSize = True
        Me.lM3MinSec.Visible = False
        'nMinSec
        Me.nMinSec.Location = New Point(160, 211)
        Me.nMinSec.Name = "nMinSec"
        Me.nMinSec.Size = New System.Drawing.Size(60, 20)
        Me.nMinSec.Maximum = 999
        Me.nMinSec.Visible = False
        'groupTerm_Disc
        Me.groupTerm_Disc.Location = New Point(15, 245)
        Me.groupTerm_Disc.Name = "groupTerm_Disc"
        Me.groupTerm_Disc.Size = New System.Drawing.Size(305, 200)
        Me.groupTerm_Disc.Text = "Discipline abbinate"
        'PictureBox4
        Me.PictureBox4.Location = New Point(330, 245)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(32, 32)
        'groupLettoreSel
        Me.groupLettoreSel.Location = New Point(440, 20)
        Me.groupLettoreSel.Controls.Add(Me.pictLettore)
        Me.groupLettoreSel.Controls.Add(Me.pictlanneVex)
        Me.groupLettoreSel.Controls.Add(Me.Label23)
        Me.groupLettoreSel.Controls.Add(Me.lTermMod)
        Me.groupLettoreSel.Controls.Add(Me.Label24)
        Me.groupLettoreSel.Controls.Add(Me.lTermFW)
        Me.groupLettoreSel.Controls.Add(Me.Label25)
        Me.groupLettoreSel.Controls.Add(Me.lTermStato)
        Me.groupLettoreSel.Controls.Add(Me.Label26)
        Me.groupLettoreSel.Controls.Add(Me.lTermOrario)
        Me.groupLettoreSel.Controls.Add(Me.Label27)
        Me.groupLettoreSel.Controls.Add(Me.TermSync)
        Me.groupLettoreSel.Controls.Add(Me.TermLock)
        Me.groupLettoreSel.Controls.Add(Me.BackupFP)
        Me.groupLettoreSel.Controls.Add(Me.Term_LinkDisc)
        Me.groupLettoreSel.Controls.Add(Me.TermDel)
        Me.groupLettoreSel.Controls.Add(Me.lTermLock)
        Me.groupLettoreSel.Controls.Add(Me.nLock)
        Me.groupLettoreSel.Name = "groupLettoreSel"
        Me.groupLettoreSel.Size = New System.Drawing.Size(455, 320)
        Me.groupLettoreSel.Text = "Stato del lettore"
        Me.groupLettoreSel.Visible = False
        'pictLettore
        Me.pictLettore.Location = New Point(10, 22)
        Me.pictLettore.Name = "pictLettore"
        Me.pictLettore.Size = New System.Drawing.Size(150, 150)
        Me.pictLettore.SizeMode = PictureBoxSizeMode.Zoom
        'pictlanneVex
        Me.pictlanneVex.Location = New Point(10, 178)
        Me.pictlanneVex.Name = "pictlanneVex"
        Me.pictlanneVex.Size = New System.Drawing.Size(150, 30)
        Me.pictlanneVex.SizeMode = PictureBoxSizeMode.Zoom
        'Label23
        Me.Label23.Location = New Point(175, 30)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Modello:"
        Me.Label23.AutoSize = True
        'lTermMod
        Me.lTermMod.Location = New Point(260, 30)
        Me.lTermMod.Name = "lTermMod"
        Me.lTermMod.Size = New System.Drawing.Size(185, 16)
        Me.lTermMod.Text = "/"
        'Label24
        Me.Label24.Location = New Point(175, 55)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "Firmware:"
        Me.Label24.AutoSize = True
        'lTermFW
        Me.lTermFW.Location = New Point(260, 55)
        Me.lTermFW.Name = "lTermFW"
        Me.lTermFW.Size = New System.Drawing.Size(185, 16)
        Me.lTermFW.Text = "/"
        'Label25
        Me.Label25.Location = New Point(175, 80)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "Stato:"
        Me.Label25.AutoSize = True
        'lTermStato
        Me.lTermStato.Location = New Point(260, 80)
        Me.lTermStato.Name = "lTermStato"
        Me.lTermStato.Size = New System.Drawing.Size(190, 32)
        Me.lTermStato.Text = ""
        Me.lTermStato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        'Label26
        Me.Label26.Location = New Point(175, 118)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "Orario:"
        Me.Label26.AutoSize = True
        'lTermOrario
        Me.lTermOrario.Location = New Point(260, 118)
        Me.lTermOrario.Name = "lTermOrario"
        Me.lTermOrario.Size = New System.Drawing.Size(185, 16)
        Me.lTermOrario.Text = "/"
        'Label27
        Me.Label27.Location = New Point(175, 145)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(270, 30)
        Me.Label27.Text = "Inizializzare il lettore dopo ogni modifica."
        'TermSync
        Me.TermSync.Location = New Point(175, 180)
        Me.TermSync.Name = "TermSync"
        Me.TermSync.Size = New System.Drawing.Size(130, 28)
        Me.TermSync.Text = "Inizializza"
        'TermLock
        Me.TermLock.Location = New Point(310, 180)
        Me.TermLock.Name = "TermLock"
        Me.TermLock.Size = New System.Drawing.Size(130, 28)
        Me.TermLock.Text = "Blocca lettore"
        'BackupFP
        Me.BackupFP.Location = New Point(175, 214)
        Me.BackupFP.Name = "BackupFP"
        Me.BackupFP.Size = New System.Drawing.Size(265, 28)
        Me.BackupFP.Text = "Backup impronte"
        Me.BackupFP.Visible = False
        'Term_LinkDisc
        Me.Term_LinkDisc.Location = New Point(10, 248)
        Me.Term_LinkDisc.Name = "Term_LinkDisc"
        Me.Term_LinkDisc.Size = New System.Drawing.Size(150, 28)
        Me.Term_LinkDisc.Text = "Abbina discipline..."
        'TermDel
        Me.TermDel.Location = New Point(10, 282)
        Me.TermDel.Name = "TermDel"
        Me.TermDel.Size = New System.Drawing.Size(150, 28)
        Me.TermDel.Text = "Elimina lettore"
        'lTermLock
        Me.lTermLock.Location = New Point(175, 252)
        Me.lTermLock.Name = "lTermLock"
        Me.lTermLock.Text = "Blocco (sec):"
        Me.lTermLock.AutoSize = True
        Me.lTermLock.Visible = False
        'nLock
        Me.nLock.Location = New Point(260, 250)
        Me.nLock.Name = "nLock"
        Me.nLock.Size = New System.Drawing.Size(60, 20)
        Me.nLock.Visible = False
        'tabStrumenti
        Me.tabStrumenti.Location = New Point(4, 40)
        Me.tabStrumenti.Controls.Add(Me.groupDatiPalestra)
        Me.tabStrumenti.Controls.Add(Me.GroupBox7)
        Me.tabStrumenti.Controls.Add(Me.gStrSchermo)
        Me.tabStrumenti.Controls.Add(Me.gStrPopUp)
        Me.tabStrumenti.Controls.Add(Me.groupStrStatistiche)
        Me.tabStrumenti.Controls.Add(Me.gStrAccessi)
        Me.tabStrumenti.Controls.Add(Me.gStrAdmin)
        Me.tabStrumenti.Controls.Add(Me.groupStrExtra)
        Me.tabStrumenti.Name = "tabStrumenti"
        Me.tabStrumenti.Size = New System.Drawing.Size(1232, 816)
        Me.tabStrumenti.Text = "Strumenti"
        Me.tabStrumenti.ToolTipText = "Strumenti"
        'groupDatiPalestra
        Me.groupDatiPalestra.Location = New Point(6, 6)
        Me.groupDatiPalestra.Controls.Add(Me.listStrutture)
        Me.groupDatiPalestra.Controls.Add(Me.StrutNew)
        Me.groupDatiPalestra.Controls.Add(Me.StrutMod)
        Me.groupDatiPalestra.Controls.Add(Me.StrutDel)
        Me.groupDatiPalestra.Controls.Add(Me.strutSel)
        Me.groupDatiPalestra.Controls.Add(Me.StrutLogo)
        Me.groupDatiPalestra.Name = "groupDatiPalestra"
        Me.groupDatiPalestra.Size = New System.Drawing.Size(410, 260)
        Me.groupDatiPalestra.Text = "Strutture (dati palestra)"
        'listStrutture
        Me.listStrutture.Location = New Point(10, 22)
        Me.listStrutture.Name = "listStrutture"
        Me.listStrutture.Size = New System.Drawing.Size(250, 226)
        Me.listStrutture.View = View.List
        Me.listStrutture.MultiSelect = False
        Me.listStrutture.HideSelection = False
        'StrutNew
        Me.StrutNew.Location = New Point(270, 22)
        Me.StrutNew.Name = "StrutNew"
        Me.StrutNew.Size = New System.Drawing.Size(130, 28)
        Me.StrutNew.Text = "Nuova..."
        'StrutMod
        Me.StrutMod.Location = New Point(270, 54)
        Me.StrutMod.Name = "StrutMod"
        Me.StrutMod.Size = New System.Drawing.Size(130, 28)
        Me.StrutMod.Text = "Modifica..."
        'StrutDel
        Me.StrutDel.Location = New Point(270, 86)
        Me.StrutDel.Name = "StrutDel"
        Me.StrutDel.Size = New System.Drawing.Size(130, 28)
        Me.StrutDel.Text = "Elimina"
        'strutSel
        Me.strutSel.Location = New Point(270, 118)
        Me.strutSel.Name = "strutSel"
        Me.strutSel.Size = New System.Drawing.Size(130, 28)
        Me.strutSel.Text = "Imposta principale"
        'StrutLogo
        Me.StrutLogo.Location = New Point(270, 150)
        Me.StrutLogo.Name = "StrutLogo"
        Me.StrutLogo.Size = New System.Drawing.Size(130, 28)
        Me.StrutLogo.Text = "Carica logo..."
        'GroupBox7
        Me.GroupBox7.Location = New Point(6, 272)
        Me.GroupBox7.Controls.Add(Me.dToday)
        Me.GroupBox7.Controls.Add(Me.Stat_Giorno)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(410, 70)
        Me.GroupBox7.Text = "Rapporto giornaliero"
        'dToday
        Me.dToday.Location = New Point(10, 28)
        Me.dToday.Name = "dToday"
        Me.dToday.Size = New System.Drawing.Size(120, 20)
        Me.dToday.Format = DateTimePickerFormat.Custom
        Me.dToday.CustomFormat = "dd/MM/yyyy"
        'Stat_Giorno
        Me.Stat_Giorno.Location = New Point(140, 24)
        Me.Stat_Giorno.Name = "Stat_Giorno"
        Me.Stat_Giorno.Size = New System.Drawing.Size(200, 28)
        Me.Stat_Giorno.Text = "Crea rapporto PDF"
        'gStrSchermo
        Me.gStrSchermo.Location = New Point(422, 6)
        Me.gStrSchermo.Controls.Add(Me.PictureBox2)
        Me.gStrSchermo.Controls.Add(Me.Screen_OnOff)
        Me.gStrSchermo.Controls.Add(Me.Screen_Conf)
        Me.gStrSchermo.Name = "gStrSchermo"
        Me.gStrSchermo.Size = New System.Drawing.Size(260, 98)
        Me.gStrSchermo.Text = "Doppio schermo"
        'PictureBox2
        Me.PictureBox2.Location = New Point(10, 25)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        'Screen_OnOff
        Me.Screen_OnOff.Location = New Point(50, 22)
        Me.Screen_OnOff.Name = "Screen_OnOff"
        Me.Screen_OnOff.Size = New System.Drawing.Size(200, 28)
        Me.Screen_OnOff.Text = "Mostra / nascondi"
        'Screen_Conf
        Me.Screen_Conf.Location = New Point(50, 56)
        Me.Screen_Conf.Name = "Screen_Conf"
        Me.Screen_Conf.Size = New System.Drawing.Size(200, 28)
        Me.Screen_Conf.Text = "Impostazioni..."
        'gStrPopUp
        Me.gStrPopUp.Location = New Point(688, 6)
        Me.gStrPopUp.Controls.Add(Me.pSettingsPopUp)
        Me.gStrPopUp.Controls.Add(Me.PopUp_Conf)
        Me.gStrPopUp.Controls.Add(Me.PopUp_Test)
        Me.gStrPopUp.Name = "gStrPopUp"
        Me.gStrPopUp.Size = New System.Drawing.Size(260, 98)
        Me.gStrPopUp.Text = "Pop-up degli accessi"
        'pSettingsPopUp
        Me.pSettingsPopUp.Location = New Point(10, 25)
        Me.pSettingsPopUp.Name = "pSettingsPopUp"
        Me.pSettingsPopUp.Size = New System.Drawing.Size(32, 32)
        'PopUp_Conf
        Me.PopUp_Conf.Location = New Point(50, 22)
        Me.PopUp_Conf.Name = "PopUp_Conf"
        Me.PopUp_Conf.Size = New System.Drawing.Size(200, 28)
        Me.PopUp_Conf.Text = "Impostazioni..."
        'PopUp_Test
        Me.PopUp_Test.Location = New Point(50, 56)
        Me.PopUp_Test.Name = "PopUp_Test"
        Me.PopUp_Test.Size = New System.Drawing.Size(200, 28)
        Me.PopUp_Test.Text = "Prova pop-up"
        'groupStrStatistiche
        Me.groupStrStatistiche.Location = New Point(422, 110)
        Me.groupStrStatistiche.Controls.Add(Me.PictureBox1)
        Me.groupStrStatistiche.Controls.Add(Me.strStat_Accessi)
        Me.groupStrStatistiche.Controls.Add(Me.strStat_Abbonamenti)
        Me.groupStrStatistiche.Controls.Add(Me.strStat_Pagamenti)
        Me.groupStrStatistiche.Controls.Add(Me.strStat_AbbScaduti)
        Me.groupStrStatistiche.Controls.Add(Me.strStat_Iscritti)
        Me.groupStrStatistiche.Name = "groupStrStatistiche"
        Me.groupStrStatistiche.Size = New System.Drawing.Size(526, 130)
        Me.groupStrStatistiche.Text = "Statistiche e report"
        'PictureBox1
        Me.PictureBox1.Location = New Point(10, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        'strStat_Accessi
        Me.strStat_Accessi.Location = New Point(50, 22)
        Me.strStat_Accessi.Name = "strStat_Accessi"
        Me.strStat_Accessi.Size = New System.Drawing.Size(230, 28)
        Me.strStat_Accessi.Text = "Grafico accessi"
        'strStat_Abbonamenti
        Me.strStat_Abbonamenti.Location = New Point(50, 56)
        Me.strStat_Abbonamenti.Name = "strStat_Abbonamenti"
        Me.strStat_Abbonamenti.Size = New System.Drawing.Size(230, 28)
        Me.strStat_Abbonamenti.Text = "Grafico abbonamenti"
        'strStat_Pagamenti
        Me.strStat_Pagamenti.Location = New Point(50, 90)
        Me.strStat_Pagamenti.Name = "strStat_Pagamenti"
        Me.strStat_Pagamenti.Size = New System.Drawing.Size(230, 28)
        Me.strStat_Pagamenti.Text = "Grafico incassi"
        'strStat_AbbScaduti
        Me.strStat_AbbScaduti.Location = New Point(286, 22)
        Me.strStat_AbbScaduti.Name = "strStat_AbbScaduti"
        Me.strStat_AbbScaduti.Size = New System.Drawing.Size(230, 28)
        Me.strStat_AbbScaduti.Text = "Abbonamenti scaduti..."
        'strStat_Iscritti
        Me.strStat_Iscritti.Location = New Point(286, 56)
        Me.strStat_Iscritti.Name = "strStat_Iscritti"
        Me.strStat_Iscritti.Size = New System.Drawing.Size(230, 28)
        Me.strStat_Iscritti.Text = "Esporta iscritti (Excel)"
        'gStrAccessi
        Me.gStrAccessi.Location = New Point(422, 246)
        Me.gStrAccessi.Controls.Add(Me.PictureBox3)
        Me.gStrAccessi.Controls.Add(Me.strAccessi_Orari)
        Me.gStrAccessi.Controls.Add(Me.strAccessi_Show)
        Me.gStrAccessi.Name = "gStrAccessi"
        Me.gStrAccessi.Size = New System.Drawing.Size(526, 64)
        Me.gStrAccessi.Text = "Accessi"
        'PictureBox3
        Me.PictureBox3.Location = New Point(10, 22)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        'strAccessi_Orari
        Me.strAccessi_Orari.Location = New Point(50, 22)
        Me.strAccessi_Orari.Name = "strAccessi_Orari"
        Me.strAccessi_Orari.Size = New System.Drawing.Size(230, 28)
        Me.strAccessi_Orari.Text = "Fasce orarie..."
        'strAccessi_Show
        Me.strAccessi_Show.Location = New Point(286, 22)
        Me.strAccessi_Show.Name = "strAccessi_Show"
        Me.strAccessi_Show.Size = New System.Drawing.Size(230, 28)
        Me.strAccessi_Show.Text = "Accessi su più abbonamenti..."
        'gStrAdmin
        Me.gStrAdmin.Location = New Point(422, 316)
        Me.gStrAdmin.Controls.Add(Me.PictureBox6)
        Me.gStrAdmin.Controls.Add(Me.strAdminPanel)
        Me.gStrAdmin.Controls.Add(Me.strAdminLogs)
        Me.gStrAdmin.Controls.Add(Me.setAvvisi)
        Me.gStrAdmin.Controls.Add(Me.ApriFolder)
        Me.gStrAdmin.Controls.Add(Me.ManualeApri)
        Me.gStrAdmin.Controls.Add(Me.strumenti_puliziaCartelle)
        Me.gStrAdmin.Name = "gStrAdmin"
        Me.gStrAdmin.Size = New System.Drawing.Size(526, 130)
        Me.gStrAdmin.Text = "Amministrazione"
        'PictureBox6
        Me.PictureBox6.Location = New Point(10, 25)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(32, 32)
        'strAdminPanel
        Me.strAdminPanel.Location = New Point(50, 22)
        Me.strAdminPanel.Name = "strAdminPanel"
        Me.strAdminPanel.Size = New System.Drawing.Size(230, 28)
        Me.strAdminPanel.Text = "Pannello amministratore..."
        'strAdminLogs
        Me.strAdminLogs.Location = New Point(50, 56)
        Me.strAdminLogs.Name = "strAdminLogs"
        Me.strAdminLogs.Size = New System.Drawing.Size(230, 28)
        Me.strAdminLogs.Text = "Registro operazioni..."
        'setAvvisi
        Me.setAvvisi.Location = New Point(50, 90)
        Me.setAvvisi.Name = "setAvvisi"
        Me.setAvvisi.Size = New System.Drawing.Size(230, 28)
        Me.setAvvisi.Text = "Avvisi e valuta..."
        'ApriFolder
        Me.ApriFolder.Location = New Point(286, 22)
        Me.ApriFolder.Name = "ApriFolder"
        Me.ApriFolder.Size = New System.Drawing.Size(230, 28)
        Me.ApriFolder.Text = "Apri cartella programma"
        'ManualeApri
        Me.ManualeApri.Location = New Point(286, 56)
        Me.ManualeApri.Name = "ManualeApri"
        Me.ManualeApri.Size = New System.Drawing.Size(230, 28)
        Me.ManualeApri.Text = "Manuale"
        'strumenti_puliziaCartelle
        Me.strumenti_puliziaCartelle.Location = New Point(286, 90)
        Me.strumenti_puliziaCartelle.Name = "strumenti_puliziaCartelle"
        Me.strumenti_puliziaCartelle.Size = New System.Drawing.Size(230, 28)
        Me.strumenti_puliziaCartelle.Text = "Pulizia cartelle iscritti"
        'groupStrExtra
        Me.groupStrExtra.Location = New Point(954, 6)
        Me.groupStrExtra.Controls.Add(Me.dbgDualScreen)
        Me.groupStrExtra.Controls.Add(Me.dbgRicevuta)
        Me.groupStrExtra.Controls.Add(Me.dbgCheckPsw)
        Me.groupStrExtra.Controls.Add(Me.dbg_Test_Device)
        Me.groupStrExtra.Controls.Add(Me.bu_dbg_update)
        Me.groupStrExtra.Controls.Add(Me.Conv_Gold)
        Me.groupStrExtra.Controls.Add(Me.Conv_Cassetta)
        Me.groupStrExtra.Controls.Add(Me.Button1)
        Me.groupStrExtra.Controls.Add(Me.Button9)
        Me.groupStrExtra.Name = "groupStrExtra"
        Me.groupStrExtra.Size = New System.Drawing.Size(270, 300)
        Me.groupStrExtra.Text = "Debug"
        'dbgDualScreen
        Me.dbgDualScreen.Location = New Point(10, 22)
        Me.dbgDualScreen.Name = "dbgDualScreen"
        Me.dbgDualScreen.Size = New System.Drawing.Size(250, 26)
        Me.dbgDualScreen.Text = "Test doppio schermo"
        'dbgRicevuta
        Me.dbgRicevuta.Location = New Point(10, 52)
        Me.dbgRicevuta.Name = "dbgRicevuta"
        Me.dbgRicevuta.Size = New System.Drawing.Size(250, 26)
        Me.dbgRicevuta.Text = "Test ricevuta PDF"
        'dbgCheckPsw
        Me.dbgCheckPsw.Location = New Point(10, 82)
        Me.dbgCheckPsw.Name = "dbgCheckPsw"
        Me.dbgCheckPsw.Size = New System.Drawing.Size(250, 26)
        Me.dbgCheckPsw.Text = "Mostra password"
        'dbg_Test_Device
        Me.dbg_Test_Device.Location = New Point(10, 112)
        Me.dbg_Test_Device.Name = "dbg_Test_Device"
        Me.dbg_Test_Device.Size = New System.Drawing.Size(250, 26)
        Me.dbg_Test_Device.Text = "Test dispositivo"
        'bu_dbg_update
        Me.bu_dbg_update.Location = New Point(10, 142)
        Me.bu_dbg_update.Name = "bu_dbg_update"
        Me.bu_dbg_update.Size = New System.Drawing.Size(250, 26)
        Me.bu_dbg_update.Text = "Registra versione online"
        'Conv_Gold
        Me.Conv_Gold.Location = New Point(10, 172)
        Me.Conv_Gold.Name = "Conv_Gold"
        Me.Conv_Gold.Size = New System.Drawing.Size(250, 26)
        Me.Conv_Gold.Text = "Conversione Gold"
        'Conv_Cassetta
        Me.Conv_Cassetta.Location = New Point(10, 202)
        Me.Conv_Cassetta.Name = "Conv_Cassetta"
        Me.Conv_Cassetta.Size = New System.Drawing.Size(250, 26)
        Me.Conv_Cassetta.Text = "Conversione Cassetta"
        'Button1
        Me.Button1.Location = New Point(10, 232)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(250, 26)
        Me.Button1.Text = "Button1"
        'Button9
        Me.Button9.Location = New Point(10, 262)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(250, 26)
        Me.Button9.Text = "Button9"
        'contexMenu_Lettori
        Me.contexMenu_Lettori.Items.AddRange(New ToolStripItem() {Me.mApri})
        Me.contexMenu_Lettori.Name = "contexMenu_Lettori"
        'mApri
        Me.mApri.Name = "mApri"
        Me.mApri.Text = "Aziona"
        'bgScarico
        Me.bgScarico.WorkerReportsProgress = True
        Me.bgScarico.WorkerSupportsCancellation = True
        'bgSyncUtenti
        Me.bgSyncUtenti.WorkerReportsProgress = True
        Me.bgSyncUtenti.WorkerSupportsCancellation = True
        Me.tabWellness.Controls.Add(Me.tabPrincipale)
        Me.tabWellness.Controls.Add(Me.tabAbbonamenti)
        Me.tabWellness.Controls.Add(Me.tabDiscipline)
        Me.tabWellness.Controls.Add(Me.tabUtenti)
        Me.tabWellness.Controls.Add(Me.tabLettori)
        Me.tabWellness.Controls.Add(Me.tabStrumenti)
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(1240, 860)
        Me.MinimumSize = New System.Drawing.Size(1100, 760)
        Me.Controls.Add(Me.tabWellness)
        Me.Name = "frmMain"
        Me.Text = "lanneVex Wellness"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
