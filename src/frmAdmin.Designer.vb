<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdmin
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabAdmin = New System.Windows.Forms.TabControl()
        Me.tabAdminMain = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ckStorico = New System.Windows.Forms.CheckBox()
        Me.adm_clearStorico = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rCancInattiviData = New System.Windows.Forms.RadioButton()
        Me.rCancInattiviGiorni = New System.Windows.Forms.RadioButton()
        Me.nInattiviGiorni = New System.Windows.Forms.NumericUpDown()
        Me.dClearIscr = New System.Windows.Forms.DateTimePicker()
        Me.adm_clearInattivi = New System.Windows.Forms.Button()
        Me.adm_clearAbb = New System.Windows.Forms.Button()
        Me.tabAdminPwd = New System.Windows.Forms.TabPage()
        Me.debug_admincheckPW = New System.Windows.Forms.Button()
        Me.lAvviso = New System.Windows.Forms.Label()
        Me.ckPwd = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ckPwd_reports = New System.Windows.Forms.CheckBox()
        Me.ckPwd_strut = New System.Windows.Forms.CheckBox()
        Me.ckPwd_pag = New System.Windows.Forms.CheckBox()
        Me.ckPwd_settings = New System.Windows.Forms.CheckBox()
        Me.gLett = New System.Windows.Forms.GroupBox()
        Me.ckPwd_let_aziona = New System.Windows.Forms.CheckBox()
        Me.ckPwd_let_del = New System.Windows.Forms.CheckBox()
        Me.ckPwd_let_edit = New System.Windows.Forms.CheckBox()
        Me.ckPwd_let_new = New System.Windows.Forms.CheckBox()
        Me.gIscr = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ckPwd_iscr_newItems = New System.Windows.Forms.CheckBox()
        Me.ckPwd_iscr_editItems = New System.Windows.Forms.CheckBox()
        Me.ckPwd_iscr_del = New System.Windows.Forms.CheckBox()
        Me.ckPwd_iscr_edit = New System.Windows.Forms.CheckBox()
        Me.ckPwd_iscr_new = New System.Windows.Forms.CheckBox()
        Me.gAbb = New System.Windows.Forms.GroupBox()
        Me.ckPwd_abb_del = New System.Windows.Forms.CheckBox()
        Me.ckPwd_abb_edit = New System.Windows.Forms.CheckBox()
        Me.ckPwd_abb_new = New System.Windows.Forms.CheckBox()
        Me.ckPwd_admPanel = New System.Windows.Forms.CheckBox()
        Me.ckPwd_logsOp = New System.Windows.Forms.CheckBox()
        Me.ckPwd_avvio = New System.Windows.Forms.CheckBox()
        Me.adm_setPwd = New System.Windows.Forms.Button()
        Me.tabAdminDB = New System.Windows.Forms.TabPage()
        Me.pDB = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Rb_BackupLocPredef = New System.Windows.Forms.RadioButton()
        Me.Rb_BackupLoc_Custom = New System.Windows.Forms.RadioButton()
        Me.Pa_SelectLocation = New System.Windows.Forms.Panel()
        Me.Bu_BackupLocSave = New System.Windows.Forms.Button()
        Me.Tb_BackupLocation = New System.Windows.Forms.TextBox()
        Me.bu_BackupLocation = New System.Windows.Forms.Button()
        Me.Lb_backupLoc = New System.Windows.Forms.Label()
        Me.ckBackup = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.adm_dbRecovery = New System.Windows.Forms.Button()
        Me.adm_clearAllOld = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Ok = New System.Windows.Forms.Button()
        Me.tabAdmin.SuspendLayout()
        Me.tabAdminMain.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nInattiviGiorni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAdminPwd.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gLett.SuspendLayout()
        Me.gIscr.SuspendLayout()
        Me.gAbb.SuspendLayout()
        Me.tabAdminDB.SuspendLayout()
        Me.pDB.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.Pa_SelectLocation.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabAdmin
        '
        Me.tabAdmin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabAdmin.Controls.Add(Me.tabAdminMain)
        Me.tabAdmin.Controls.Add(Me.tabAdminPwd)
        Me.tabAdmin.Controls.Add(Me.tabAdminDB)
        Me.tabAdmin.Location = New System.Drawing.Point(0, 3)
        Me.tabAdmin.Name = "tabAdmin"
        Me.tabAdmin.SelectedIndex = 0
        Me.tabAdmin.Size = New System.Drawing.Size(380, 478)
        Me.tabAdmin.TabIndex = 0
        '
        'tabAdminMain
        '
        Me.tabAdminMain.Controls.Add(Me.GroupBox3)
        Me.tabAdminMain.Controls.Add(Me.GroupBox2)
        Me.tabAdminMain.Controls.Add(Me.adm_clearAbb)
        Me.tabAdminMain.Location = New System.Drawing.Point(4, 28)
        Me.tabAdminMain.Name = "tabAdminMain"
        Me.tabAdminMain.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAdminMain.Size = New System.Drawing.Size(372, 446)
        Me.tabAdminMain.TabIndex = 0
        Me.tabAdminMain.Text = "Amministrazione  "
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ckStorico)
        Me.GroupBox3.Controls.Add(Me.adm_clearStorico)
        Me.GroupBox3.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(8, 198)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(261, 96)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Registro Operazioni:"
        '
        'ckStorico
        '
        Me.ckStorico.AutoSize = True
        Me.ckStorico.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckStorico.Location = New System.Drawing.Point(17, 59)
        Me.ckStorico.Name = "ckStorico"
        Me.ckStorico.Size = New System.Drawing.Size(236, 23)
        Me.ckStorico.TabIndex = 5
        Me.ckStorico.Text = "Abilita Registrazione Operazioni"
        Me.ckStorico.UseVisualStyleBackColor = True
        '
        'adm_clearStorico
        '
        Me.adm_clearStorico.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adm_clearStorico.Location = New System.Drawing.Point(6, 26)
        Me.adm_clearStorico.Name = "adm_clearStorico"
        Me.adm_clearStorico.Size = New System.Drawing.Size(249, 27)
        Me.adm_clearStorico.TabIndex = 3
        Me.adm_clearStorico.Text = "Pulisci Storico"
        Me.adm_clearStorico.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rCancInattiviData)
        Me.GroupBox2.Controls.Add(Me.rCancInattiviGiorni)
        Me.GroupBox2.Controls.Add(Me.nInattiviGiorni)
        Me.GroupBox2.Controls.Add(Me.dClearIscr)
        Me.GroupBox2.Controls.Add(Me.adm_clearInattivi)
        Me.GroupBox2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 83)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(292, 95)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Pulizia iscritti inattivi:"
        '
        'rCancInattiviData
        '
        Me.rCancInattiviData.AutoSize = True
        Me.rCancInattiviData.Location = New System.Drawing.Point(17, 31)
        Me.rCancInattiviData.Name = "rCancInattiviData"
        Me.rCancInattiviData.Size = New System.Drawing.Size(51, 23)
        Me.rCancInattiviData.TabIndex = 1
        Me.rCancInattiviData.TabStop = True
        Me.rCancInattiviData.Text = " dal"
        Me.rCancInattiviData.UseVisualStyleBackColor = True
        '
        'rCancInattiviGiorni
        '
        Me.rCancInattiviGiorni.AutoSize = True
        Me.rCancInattiviGiorni.Location = New System.Drawing.Point(17, 61)
        Me.rCancInattiviGiorni.Name = "rCancInattiviGiorni"
        Me.rCancInattiviGiorni.Size = New System.Drawing.Size(88, 23)
        Me.rCancInattiviGiorni.TabIndex = 4
        Me.rCancInattiviGiorni.TabStop = True
        Me.rCancInattiviGiorni.Text = " da giorni"
        Me.rCancInattiviGiorni.UseVisualStyleBackColor = True
        '
        'nInattiviGiorni
        '
        Me.nInattiviGiorni.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nInattiviGiorni.Location = New System.Drawing.Point(134, 60)
        Me.nInattiviGiorni.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nInattiviGiorni.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nInattiviGiorni.Name = "nInattiviGiorni"
        Me.nInattiviGiorni.Size = New System.Drawing.Size(53, 27)
        Me.nInattiviGiorni.TabIndex = 5
        Me.nInattiviGiorni.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nInattiviGiorni.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'dClearIscr
        '
        Me.dClearIscr.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dClearIscr.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dClearIscr.Location = New System.Drawing.Point(70, 28)
        Me.dClearIscr.Name = "dClearIscr"
        Me.dClearIscr.Size = New System.Drawing.Size(117, 27)
        Me.dClearIscr.TabIndex = 3
        '
        'adm_clearInattivi
        '
        Me.adm_clearInattivi.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adm_clearInattivi.Image = Global.velriDex.My.Resources.Resources.delete_user_32x32
        Me.adm_clearInattivi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.adm_clearInattivi.Location = New System.Drawing.Point(205, 26)
        Me.adm_clearInattivi.Name = "adm_clearInattivi"
        Me.adm_clearInattivi.Size = New System.Drawing.Size(74, 61)
        Me.adm_clearInattivi.TabIndex = 9
        Me.adm_clearInattivi.Text = "Elimina!"
        Me.adm_clearInattivi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.adm_clearInattivi.UseVisualStyleBackColor = True
        '
        'adm_clearAbb
        '
        Me.adm_clearAbb.Location = New System.Drawing.Point(8, 30)
        Me.adm_clearAbb.Name = "adm_clearAbb"
        Me.adm_clearAbb.Size = New System.Drawing.Size(261, 35)
        Me.adm_clearAbb.TabIndex = 0
        Me.adm_clearAbb.Text = "Pulizia Abbonamenti Scaduti"
        Me.adm_clearAbb.UseVisualStyleBackColor = True
        '
        'tabAdminPwd
        '
        Me.tabAdminPwd.Controls.Add(Me.debug_admincheckPW)
        Me.tabAdminPwd.Controls.Add(Me.lAvviso)
        Me.tabAdminPwd.Controls.Add(Me.ckPwd)
        Me.tabAdminPwd.Controls.Add(Me.GroupBox1)
        Me.tabAdminPwd.Controls.Add(Me.adm_setPwd)
        Me.tabAdminPwd.Location = New System.Drawing.Point(4, 28)
        Me.tabAdminPwd.Name = "tabAdminPwd"
        Me.tabAdminPwd.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAdminPwd.Size = New System.Drawing.Size(372, 446)
        Me.tabAdminPwd.TabIndex = 1
        Me.tabAdminPwd.Text = "Gestione Password "
        '
        'debug_admincheckPW
        '
        Me.debug_admincheckPW.Location = New System.Drawing.Point(159, 18)
        Me.debug_admincheckPW.Name = "debug_admincheckPW"
        Me.debug_admincheckPW.Size = New System.Drawing.Size(18, 27)
        Me.debug_admincheckPW.TabIndex = 110
        Me.debug_admincheckPW.Text = "!"
        Me.debug_admincheckPW.UseVisualStyleBackColor = True
        Me.debug_admincheckPW.Visible = False
        '
        'lAvviso
        '
        Me.lAvviso.AutoSize = True
        Me.lAvviso.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lAvviso.ForeColor = System.Drawing.Color.Indigo
        Me.lAvviso.Location = New System.Drawing.Point(177, 46)
        Me.lAvviso.Name = "lAvviso"
        Me.lAvviso.Size = New System.Drawing.Size(65, 19)
        Me.lAvviso.TabIndex = 109
        Me.lAvviso.Text = "<avviso>"
        Me.lAvviso.Visible = False
        '
        'ckPwd
        '
        Me.ckPwd.AutoSize = True
        Me.ckPwd.Font = New System.Drawing.Font("Calibri", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd.ForeColor = System.Drawing.Color.Navy
        Me.ckPwd.Location = New System.Drawing.Point(17, 20)
        Me.ckPwd.Name = "ckPwd"
        Me.ckPwd.Size = New System.Drawing.Size(142, 23)
        Me.ckPwd.TabIndex = 1
        Me.ckPwd.Text = "Utilizza Password"
        Me.ckPwd.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ckPwd_reports)
        Me.GroupBox1.Controls.Add(Me.ckPwd_strut)
        Me.GroupBox1.Controls.Add(Me.ckPwd_pag)
        Me.GroupBox1.Controls.Add(Me.ckPwd_settings)
        Me.GroupBox1.Controls.Add(Me.gLett)
        Me.GroupBox1.Controls.Add(Me.gIscr)
        Me.GroupBox1.Controls.Add(Me.gAbb)
        Me.GroupBox1.Controls.Add(Me.ckPwd_admPanel)
        Me.GroupBox1.Controls.Add(Me.ckPwd_logsOp)
        Me.GroupBox1.Controls.Add(Me.ckPwd_avvio)
        Me.GroupBox1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(10, 67)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(350, 374)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Operazioni che richiederanno la password:"
        '
        'ckPwd_reports
        '
        Me.ckPwd_reports.AutoSize = True
        Me.ckPwd_reports.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_reports.Location = New System.Drawing.Point(7, 138)
        Me.ckPwd_reports.Margin = New System.Windows.Forms.Padding(4)
        Me.ckPwd_reports.Name = "ckPwd_reports"
        Me.ckPwd_reports.Size = New System.Drawing.Size(160, 23)
        Me.ckPwd_reports.TabIndex = 6
        Me.ckPwd_reports.Text = "Stampe e statistiche"
        Me.ckPwd_reports.UseVisualStyleBackColor = True
        '
        'ckPwd_strut
        '
        Me.ckPwd_strut.AutoSize = True
        Me.ckPwd_strut.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_strut.Location = New System.Drawing.Point(7, 98)
        Me.ckPwd_strut.Margin = New System.Windows.Forms.Padding(4)
        Me.ckPwd_strut.Name = "ckPwd_strut"
        Me.ckPwd_strut.Size = New System.Drawing.Size(217, 23)
        Me.ckPwd_strut.TabIndex = 4
        Me.ckPwd_strut.Text = "Modifica info e logo struttura"
        Me.ckPwd_strut.UseVisualStyleBackColor = True
        '
        'ckPwd_pag
        '
        Me.ckPwd_pag.AutoSize = True
        Me.ckPwd_pag.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_pag.Location = New System.Drawing.Point(7, 118)
        Me.ckPwd_pag.Margin = New System.Windows.Forms.Padding(4)
        Me.ckPwd_pag.Name = "ckPwd_pag"
        Me.ckPwd_pag.Size = New System.Drawing.Size(189, 23)
        Me.ckPwd_pag.TabIndex = 5
        Me.ckPwd_pag.Text = "Registrazione pagamenti"
        Me.ckPwd_pag.UseVisualStyleBackColor = True
        '
        'ckPwd_settings
        '
        Me.ckPwd_settings.AutoSize = True
        Me.ckPwd_settings.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_settings.Location = New System.Drawing.Point(7, 78)
        Me.ckPwd_settings.Margin = New System.Windows.Forms.Padding(4)
        Me.ckPwd_settings.Name = "ckPwd_settings"
        Me.ckPwd_settings.Size = New System.Drawing.Size(338, 23)
        Me.ckPwd_settings.TabIndex = 3
        Me.ckPwd_settings.Text = "Modifica Popup/Dualscreen/Fasce Orarie/Avvisi"
        Me.ckPwd_settings.UseVisualStyleBackColor = True
        '
        'gLett
        '
        Me.gLett.Controls.Add(Me.ckPwd_let_aziona)
        Me.gLett.Controls.Add(Me.ckPwd_let_del)
        Me.gLett.Controls.Add(Me.ckPwd_let_edit)
        Me.gLett.Controls.Add(Me.ckPwd_let_new)
        Me.gLett.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gLett.ForeColor = System.Drawing.Color.DimGray
        Me.gLett.Location = New System.Drawing.Point(6, 306)
        Me.gLett.Name = "gLett"
        Me.gLett.Size = New System.Drawing.Size(332, 63)
        Me.gLett.TabIndex = 31
        Me.gLett.TabStop = False
        Me.gLett.Text = "Lettori:"
        '
        'ckPwd_let_aziona
        '
        Me.ckPwd_let_aziona.AutoSize = True
        Me.ckPwd_let_aziona.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_let_aziona.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckPwd_let_aziona.Location = New System.Drawing.Point(6, 38)
        Me.ckPwd_let_aziona.Name = "ckPwd_let_aziona"
        Me.ckPwd_let_aziona.Size = New System.Drawing.Size(153, 23)
        Me.ckPwd_let_aziona.TabIndex = 3
        Me.ckPwd_let_aziona.Text = "Azionamento da PC"
        Me.ckPwd_let_aziona.UseVisualStyleBackColor = True
        '
        'ckPwd_let_del
        '
        Me.ckPwd_let_del.AutoSize = True
        Me.ckPwd_let_del.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_let_del.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckPwd_let_del.Location = New System.Drawing.Point(213, 18)
        Me.ckPwd_let_del.Name = "ckPwd_let_del"
        Me.ckPwd_let_del.Size = New System.Drawing.Size(118, 23)
        Me.ckPwd_let_del.TabIndex = 2
        Me.ckPwd_let_del.Text = "Cancellazione"
        Me.ckPwd_let_del.UseVisualStyleBackColor = True
        '
        'ckPwd_let_edit
        '
        Me.ckPwd_let_edit.AutoSize = True
        Me.ckPwd_let_edit.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_let_edit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckPwd_let_edit.Location = New System.Drawing.Point(119, 18)
        Me.ckPwd_let_edit.Name = "ckPwd_let_edit"
        Me.ckPwd_let_edit.Size = New System.Drawing.Size(84, 23)
        Me.ckPwd_let_edit.TabIndex = 1
        Me.ckPwd_let_edit.Text = "Modifica"
        Me.ckPwd_let_edit.UseVisualStyleBackColor = True
        '
        'ckPwd_let_new
        '
        Me.ckPwd_let_new.AutoSize = True
        Me.ckPwd_let_new.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_let_new.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckPwd_let_new.Location = New System.Drawing.Point(6, 18)
        Me.ckPwd_let_new.Name = "ckPwd_let_new"
        Me.ckPwd_let_new.Size = New System.Drawing.Size(105, 23)
        Me.ckPwd_let_new.TabIndex = 0
        Me.ckPwd_let_new.Text = "Inserimento"
        Me.ckPwd_let_new.UseVisualStyleBackColor = True
        '
        'gIscr
        '
        Me.gIscr.Controls.Add(Me.Label1)
        Me.gIscr.Controls.Add(Me.ckPwd_iscr_newItems)
        Me.gIscr.Controls.Add(Me.ckPwd_iscr_editItems)
        Me.gIscr.Controls.Add(Me.ckPwd_iscr_del)
        Me.gIscr.Controls.Add(Me.ckPwd_iscr_edit)
        Me.gIscr.Controls.Add(Me.ckPwd_iscr_new)
        Me.gIscr.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gIscr.ForeColor = System.Drawing.Color.DimGray
        Me.gIscr.Location = New System.Drawing.Point(6, 204)
        Me.gIscr.Name = "gIscr"
        Me.gIscr.Size = New System.Drawing.Size(332, 104)
        Me.gIscr.TabIndex = 21
        Me.gIscr.TabStop = False
        Me.gIscr.Text = "Iscritti:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(164, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(165, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "(*abbonamenti, iscrizioni, certific.)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ckPwd_iscr_newItems
        '
        Me.ckPwd_iscr_newItems.AutoSize = True
        Me.ckPwd_iscr_newItems.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_iscr_newItems.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckPwd_iscr_newItems.Location = New System.Drawing.Point(6, 38)
        Me.ckPwd_iscr_newItems.Name = "ckPwd_iscr_newItems"
        Me.ckPwd_iscr_newItems.Size = New System.Drawing.Size(167, 23)
        Me.ckPwd_iscr_newItems.TabIndex = 2
        Me.ckPwd_iscr_newItems.Text = "Nuove sottoscrizioni*"
        Me.ckPwd_iscr_newItems.UseVisualStyleBackColor = True
        '
        'ckPwd_iscr_editItems
        '
        Me.ckPwd_iscr_editItems.AutoSize = True
        Me.ckPwd_iscr_editItems.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_iscr_editItems.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckPwd_iscr_editItems.Location = New System.Drawing.Point(6, 78)
        Me.ckPwd_iscr_editItems.Name = "ckPwd_iscr_editItems"
        Me.ckPwd_iscr_editItems.Size = New System.Drawing.Size(245, 23)
        Me.ckPwd_iscr_editItems.TabIndex = 4
        Me.ckPwd_iscr_editItems.Text = "Modifica accessi ed abbonamenti"
        Me.ckPwd_iscr_editItems.UseVisualStyleBackColor = True
        '
        'ckPwd_iscr_del
        '
        Me.ckPwd_iscr_del.AutoSize = True
        Me.ckPwd_iscr_del.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_iscr_del.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckPwd_iscr_del.Location = New System.Drawing.Point(213, 18)
        Me.ckPwd_iscr_del.Name = "ckPwd_iscr_del"
        Me.ckPwd_iscr_del.Size = New System.Drawing.Size(118, 23)
        Me.ckPwd_iscr_del.TabIndex = 1
        Me.ckPwd_iscr_del.Text = "Cancellazione"
        Me.ckPwd_iscr_del.UseVisualStyleBackColor = True
        '
        'ckPwd_iscr_edit
        '
        Me.ckPwd_iscr_edit.AutoSize = True
        Me.ckPwd_iscr_edit.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_iscr_edit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckPwd_iscr_edit.Location = New System.Drawing.Point(6, 58)
        Me.ckPwd_iscr_edit.Name = "ckPwd_iscr_edit"
        Me.ckPwd_iscr_edit.Size = New System.Drawing.Size(261, 23)
        Me.ckPwd_iscr_edit.TabIndex = 3
        Me.ckPwd_iscr_edit.Text = "Blocca/Sblocca e modifica dati/note"
        Me.ckPwd_iscr_edit.UseVisualStyleBackColor = True
        '
        'ckPwd_iscr_new
        '
        Me.ckPwd_iscr_new.AutoSize = True
        Me.ckPwd_iscr_new.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_iscr_new.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckPwd_iscr_new.Location = New System.Drawing.Point(6, 18)
        Me.ckPwd_iscr_new.Name = "ckPwd_iscr_new"
        Me.ckPwd_iscr_new.Size = New System.Drawing.Size(186, 23)
        Me.ckPwd_iscr_new.TabIndex = 0
        Me.ckPwd_iscr_new.Text = "Inserimento nuovi utenti"
        Me.ckPwd_iscr_new.UseVisualStyleBackColor = True
        '
        'gAbb
        '
        Me.gAbb.Controls.Add(Me.ckPwd_abb_del)
        Me.gAbb.Controls.Add(Me.ckPwd_abb_edit)
        Me.gAbb.Controls.Add(Me.ckPwd_abb_new)
        Me.gAbb.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gAbb.ForeColor = System.Drawing.Color.DimGray
        Me.gAbb.Location = New System.Drawing.Point(6, 162)
        Me.gAbb.Name = "gAbb"
        Me.gAbb.Size = New System.Drawing.Size(332, 44)
        Me.gAbb.TabIndex = 11
        Me.gAbb.TabStop = False
        Me.gAbb.Text = "Abbonamenti e discipline:"
        '
        'ckPwd_abb_del
        '
        Me.ckPwd_abb_del.AutoSize = True
        Me.ckPwd_abb_del.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_abb_del.ForeColor = System.Drawing.Color.Black
        Me.ckPwd_abb_del.Location = New System.Drawing.Point(213, 18)
        Me.ckPwd_abb_del.Name = "ckPwd_abb_del"
        Me.ckPwd_abb_del.Size = New System.Drawing.Size(118, 23)
        Me.ckPwd_abb_del.TabIndex = 2
        Me.ckPwd_abb_del.Text = "Cancellazione"
        Me.ckPwd_abb_del.UseVisualStyleBackColor = True
        '
        'ckPwd_abb_edit
        '
        Me.ckPwd_abb_edit.AutoSize = True
        Me.ckPwd_abb_edit.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_abb_edit.ForeColor = System.Drawing.Color.Black
        Me.ckPwd_abb_edit.Location = New System.Drawing.Point(119, 18)
        Me.ckPwd_abb_edit.Name = "ckPwd_abb_edit"
        Me.ckPwd_abb_edit.Size = New System.Drawing.Size(84, 23)
        Me.ckPwd_abb_edit.TabIndex = 1
        Me.ckPwd_abb_edit.Text = "Modifica"
        Me.ckPwd_abb_edit.UseVisualStyleBackColor = True
        '
        'ckPwd_abb_new
        '
        Me.ckPwd_abb_new.AutoSize = True
        Me.ckPwd_abb_new.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_abb_new.ForeColor = System.Drawing.Color.Black
        Me.ckPwd_abb_new.Location = New System.Drawing.Point(6, 18)
        Me.ckPwd_abb_new.Name = "ckPwd_abb_new"
        Me.ckPwd_abb_new.Size = New System.Drawing.Size(105, 23)
        Me.ckPwd_abb_new.TabIndex = 0
        Me.ckPwd_abb_new.Text = "Inserimento"
        Me.ckPwd_abb_new.UseVisualStyleBackColor = True
        '
        'ckPwd_admPanel
        '
        Me.ckPwd_admPanel.AutoSize = True
        Me.ckPwd_admPanel.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_admPanel.Location = New System.Drawing.Point(7, 58)
        Me.ckPwd_admPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.ckPwd_admPanel.Name = "ckPwd_admPanel"
        Me.ckPwd_admPanel.Size = New System.Drawing.Size(284, 23)
        Me.ckPwd_admPanel.TabIndex = 2
        Me.ckPwd_admPanel.Text = "Apertura ""Pannello di Amministrazione"""
        Me.ckPwd_admPanel.UseVisualStyleBackColor = True
        '
        'ckPwd_logsOp
        '
        Me.ckPwd_logsOp.AutoSize = True
        Me.ckPwd_logsOp.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_logsOp.Location = New System.Drawing.Point(7, 38)
        Me.ckPwd_logsOp.Margin = New System.Windows.Forms.Padding(4)
        Me.ckPwd_logsOp.Name = "ckPwd_logsOp"
        Me.ckPwd_logsOp.Size = New System.Drawing.Size(259, 23)
        Me.ckPwd_logsOp.TabIndex = 1
        Me.ckPwd_logsOp.Text = "Consultazione 'Registro Operazioni'"
        Me.ckPwd_logsOp.UseVisualStyleBackColor = True
        '
        'ckPwd_avvio
        '
        Me.ckPwd_avvio.AutoSize = True
        Me.ckPwd_avvio.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckPwd_avvio.Location = New System.Drawing.Point(7, 18)
        Me.ckPwd_avvio.Margin = New System.Windows.Forms.Padding(4)
        Me.ckPwd_avvio.Name = "ckPwd_avvio"
        Me.ckPwd_avvio.Size = New System.Drawing.Size(165, 23)
        Me.ckPwd_avvio.TabIndex = 0
        Me.ckPwd_avvio.Text = "Avvio del programma"
        Me.ckPwd_avvio.UseVisualStyleBackColor = True
        '
        'adm_setPwd
        '
        Me.adm_setPwd.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adm_setPwd.Image = Global.velriDex.My.Resources.Resources.password_3_24x24
        Me.adm_setPwd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.adm_setPwd.Location = New System.Drawing.Point(181, 15)
        Me.adm_setPwd.Name = "adm_setPwd"
        Me.adm_setPwd.Size = New System.Drawing.Size(172, 32)
        Me.adm_setPwd.TabIndex = 2
        Me.adm_setPwd.Text = "Imposta Password..."
        Me.adm_setPwd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.adm_setPwd.UseVisualStyleBackColor = True
        '
        'tabAdminDB
        '
        Me.tabAdminDB.Controls.Add(Me.pDB)
        Me.tabAdminDB.Controls.Add(Me.GroupBox5)
        Me.tabAdminDB.Location = New System.Drawing.Point(4, 28)
        Me.tabAdminDB.Name = "tabAdminDB"
        Me.tabAdminDB.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAdminDB.Size = New System.Drawing.Size(372, 446)
        Me.tabAdminDB.TabIndex = 2
        Me.tabAdminDB.Text = "Archivio "
        '
        'pDB
        '
        Me.pDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pDB.BackColor = System.Drawing.Color.Ivory
        Me.pDB.Controls.Add(Me.PictureBox1)
        Me.pDB.Controls.Add(Me.Panel6)
        Me.pDB.Controls.Add(Me.Pa_SelectLocation)
        Me.pDB.Controls.Add(Me.Lb_backupLoc)
        Me.pDB.Controls.Add(Me.ckBackup)
        Me.pDB.Enabled = False
        Me.pDB.Location = New System.Drawing.Point(6, 6)
        Me.pDB.Name = "pDB"
        Me.pDB.Size = New System.Drawing.Size(360, 188)
        Me.pDB.TabIndex = 8
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.velriDex.My.Resources.Resources.db_download
        Me.PictureBox1.Location = New System.Drawing.Point(314, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(41, 41)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Rb_BackupLocPredef)
        Me.Panel6.Controls.Add(Me.Rb_BackupLoc_Custom)
        Me.Panel6.Location = New System.Drawing.Point(6, 78)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(255, 26)
        Me.Panel6.TabIndex = 23
        '
        'Rb_BackupLocPredef
        '
        Me.Rb_BackupLocPredef.AutoSize = True
        Me.Rb_BackupLocPredef.Location = New System.Drawing.Point(6, 2)
        Me.Rb_BackupLocPredef.Name = "Rb_BackupLocPredef"
        Me.Rb_BackupLocPredef.Size = New System.Drawing.Size(97, 23)
        Me.Rb_BackupLocPredef.TabIndex = 0
        Me.Rb_BackupLocPredef.TabStop = True
        Me.Rb_BackupLocPredef.Text = "Predefinito"
        Me.Rb_BackupLocPredef.UseVisualStyleBackColor = True
        '
        'Rb_BackupLoc_Custom
        '
        Me.Rb_BackupLoc_Custom.AutoSize = True
        Me.Rb_BackupLoc_Custom.Location = New System.Drawing.Point(118, 2)
        Me.Rb_BackupLoc_Custom.Name = "Rb_BackupLoc_Custom"
        Me.Rb_BackupLoc_Custom.Size = New System.Drawing.Size(120, 23)
        Me.Rb_BackupLoc_Custom.TabIndex = 1
        Me.Rb_BackupLoc_Custom.TabStop = True
        Me.Rb_BackupLoc_Custom.Text = "Personalizzato"
        Me.Rb_BackupLoc_Custom.UseVisualStyleBackColor = True
        '
        'Pa_SelectLocation
        '
        Me.Pa_SelectLocation.Controls.Add(Me.Bu_BackupLocSave)
        Me.Pa_SelectLocation.Controls.Add(Me.Tb_BackupLocation)
        Me.Pa_SelectLocation.Controls.Add(Me.bu_BackupLocation)
        Me.Pa_SelectLocation.Location = New System.Drawing.Point(4, 110)
        Me.Pa_SelectLocation.Name = "Pa_SelectLocation"
        Me.Pa_SelectLocation.Size = New System.Drawing.Size(350, 72)
        Me.Pa_SelectLocation.TabIndex = 24
        '
        'Bu_BackupLocSave
        '
        Me.Bu_BackupLocSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bu_BackupLocSave.Image = Global.velriDex.My.Resources.Resources.save_4_24x24
        Me.Bu_BackupLocSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Bu_BackupLocSave.Location = New System.Drawing.Point(93, 36)
        Me.Bu_BackupLocSave.Name = "Bu_BackupLocSave"
        Me.Bu_BackupLocSave.Size = New System.Drawing.Size(154, 31)
        Me.Bu_BackupLocSave.TabIndex = 5
        Me.Bu_BackupLocSave.Text = " Salva percorso"
        Me.Bu_BackupLocSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Bu_BackupLocSave.UseVisualStyleBackColor = True
        '
        'Tb_BackupLocation
        '
        Me.Tb_BackupLocation.Location = New System.Drawing.Point(3, 3)
        Me.Tb_BackupLocation.Name = "Tb_BackupLocation"
        Me.Tb_BackupLocation.ReadOnly = True
        Me.Tb_BackupLocation.Size = New System.Drawing.Size(313, 27)
        Me.Tb_BackupLocation.TabIndex = 3
        '
        'bu_BackupLocation
        '
        Me.bu_BackupLocation.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bu_BackupLocation.Location = New System.Drawing.Point(319, 3)
        Me.bu_BackupLocation.Name = "bu_BackupLocation"
        Me.bu_BackupLocation.Size = New System.Drawing.Size(29, 26)
        Me.bu_BackupLocation.TabIndex = 4
        Me.bu_BackupLocation.Text = "..."
        Me.bu_BackupLocation.UseVisualStyleBackColor = True
        '
        'Lb_backupLoc
        '
        Me.Lb_backupLoc.AutoSize = True
        Me.Lb_backupLoc.Location = New System.Drawing.Point(5, 56)
        Me.Lb_backupLoc.Name = "Lb_backupLoc"
        Me.Lb_backupLoc.Size = New System.Drawing.Size(163, 19)
        Me.Lb_backupLoc.TabIndex = 22
        Me.Lb_backupLoc.Text = "Percorso file di backup :"
        '
        'ckBackup
        '
        Me.ckBackup.AutoSize = True
        Me.ckBackup.Checked = True
        Me.ckBackup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckBackup.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckBackup.Location = New System.Drawing.Point(9, 12)
        Me.ckBackup.Name = "ckBackup"
        Me.ckBackup.Size = New System.Drawing.Size(218, 23)
        Me.ckBackup.TabIndex = 9
        Me.ckBackup.Text = "Backup giornalieri automatici"
        Me.ckBackup.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.adm_dbRecovery)
        Me.GroupBox5.Controls.Add(Me.adm_clearAllOld)
        Me.GroupBox5.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(6, 213)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(261, 115)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Manutenzione Archivio:"
        '
        'adm_dbRecovery
        '
        Me.adm_dbRecovery.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adm_dbRecovery.Image = Global.velriDex.My.Resources.Resources.db_upload
        Me.adm_dbRecovery.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.adm_dbRecovery.Location = New System.Drawing.Point(6, 57)
        Me.adm_dbRecovery.Name = "adm_dbRecovery"
        Me.adm_dbRecovery.Size = New System.Drawing.Size(249, 50)
        Me.adm_dbRecovery.TabIndex = 7
        Me.adm_dbRecovery.Text = "  Ripristino Backup ..."
        Me.adm_dbRecovery.UseVisualStyleBackColor = True
        '
        'adm_clearAllOld
        '
        Me.adm_clearAllOld.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adm_clearAllOld.Location = New System.Drawing.Point(6, 23)
        Me.adm_clearAllOld.Name = "adm_clearAllOld"
        Me.adm_clearAllOld.Size = New System.Drawing.Size(249, 27)
        Me.adm_clearAllOld.TabIndex = 3
        Me.adm_clearAllOld.Text = "Pulizia completa dati inutilizzati"
        Me.adm_clearAllOld.UseVisualStyleBackColor = True
        '
        'Annulla
        '
        Me.Annulla.Image = Global.velriDex.My.Resources.Resources.button_cancel_3_32x32
        Me.Annulla.Location = New System.Drawing.Point(322, 487)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(48, 48)
        Me.Annulla.TabIndex = 108
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Annulla.UseVisualStyleBackColor = True
        '
        'Ok
        '
        Me.Ok.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Ok.Image = Global.velriDex.My.Resources.Resources.button_ok_2_32x32
        Me.Ok.Location = New System.Drawing.Point(268, 487)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(48, 48)
        Me.Ok.TabIndex = 107
        Me.Ok.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Ok.UseVisualStyleBackColor = True
        '
        'frmAdmin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(382, 540)
        Me.Controls.Add(Me.tabAdmin)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Ok)
        Me.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdmin"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pannello di Amministrazione"
        Me.tabAdmin.ResumeLayout(False)
        Me.tabAdminMain.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.nInattiviGiorni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAdminPwd.ResumeLayout(False)
        Me.tabAdminPwd.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gLett.ResumeLayout(False)
        Me.gLett.PerformLayout()
        Me.gIscr.ResumeLayout(False)
        Me.gIscr.PerformLayout()
        Me.gAbb.ResumeLayout(False)
        Me.gAbb.PerformLayout()
        Me.tabAdminDB.ResumeLayout(False)
        Me.pDB.ResumeLayout(False)
        Me.pDB.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Pa_SelectLocation.ResumeLayout(False)
        Me.Pa_SelectLocation.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabAdmin As TabControl
    Friend WithEvents tabAdminMain As TabPage
    Friend WithEvents tabAdminPwd As TabPage
    Friend WithEvents lAvviso As Label
    Friend WithEvents ckPwd As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents gLett As GroupBox
    Friend WithEvents ckPwd_let_del As CheckBox
    Friend WithEvents ckPwd_let_edit As CheckBox
    Friend WithEvents ckPwd_let_new As CheckBox
    Friend WithEvents gIscr As GroupBox
    Friend WithEvents ckPwd_iscr_del As CheckBox
    Friend WithEvents ckPwd_iscr_edit As CheckBox
    Friend WithEvents ckPwd_iscr_new As CheckBox
    Friend WithEvents gAbb As GroupBox
    Friend WithEvents ckPwd_abb_del As CheckBox
    Friend WithEvents ckPwd_abb_edit As CheckBox
    Friend WithEvents ckPwd_abb_new As CheckBox
    Friend WithEvents ckPwd_admPanel As CheckBox
    Friend WithEvents ckPwd_logsOp As CheckBox
    Friend WithEvents ckPwd_avvio As CheckBox
    Friend WithEvents adm_setPwd As Button
    Friend WithEvents Annulla As Button
    Friend WithEvents Ok As Button
    Friend WithEvents adm_clearStorico As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents dClearIscr As DateTimePicker
    Friend WithEvents adm_clearInattivi As Button
    Friend WithEvents adm_clearAbb As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents ckStorico As CheckBox
    Friend WithEvents tabAdminDB As TabPage
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents adm_dbRecovery As Button
    Friend WithEvents adm_clearAllOld As Button
    Friend WithEvents ckBackup As CheckBox
    Friend WithEvents rCancInattiviData As RadioButton
    Friend WithEvents rCancInattiviGiorni As RadioButton
    Friend WithEvents nInattiviGiorni As NumericUpDown
    Friend WithEvents ckPwd_settings As CheckBox
    Friend WithEvents ckPwd_let_aziona As CheckBox
    Friend WithEvents ckPwd_iscr_editItems As CheckBox
    Friend WithEvents ckPwd_pag As CheckBox
    Friend WithEvents ckPwd_iscr_newItems As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents debug_admincheckPW As Button
    Friend WithEvents ckPwd_strut As CheckBox
    Friend WithEvents pDB As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Rb_BackupLocPredef As RadioButton
    Friend WithEvents Rb_BackupLoc_Custom As RadioButton
    Friend WithEvents Pa_SelectLocation As Panel
    Friend WithEvents Bu_BackupLocSave As Button
    Friend WithEvents Tb_BackupLocation As TextBox
    Friend WithEvents bu_BackupLocation As Button
    Friend WithEvents Lb_backupLoc As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ckPwd_reports As CheckBox
End Class
