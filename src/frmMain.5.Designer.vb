Imports System.ComponentModel

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents lTerm As System.Windows.Forms.Label
    Friend WithEvents UserAbbScheda As System.Windows.Forms.Button
    Friend WithEvents UserBlocca As System.Windows.Forms.Button
    Friend WithEvents gStrPopUp As System.Windows.Forms.GroupBox
    Friend WithEvents PopUp_Test As System.Windows.Forms.Button
    Friend WithEvents PopUp_Conf As System.Windows.Forms.Button
    Friend WithEvents Screen_OnOff As System.Windows.Forms.Button
    Friend WithEvents pSettingsPopUp As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Screen_Conf As System.Windows.Forms.Button
    Friend WithEvents ManualeApri As System.Windows.Forms.Button
    Friend WithEvents Stat_Giorno As System.Windows.Forms.Button
    Friend WithEvents Conv_Cassetta As System.Windows.Forms.Button
    Friend WithEvents setAvvisi As System.Windows.Forms.Button
    Friend WithEvents BackupFP As System.Windows.Forms.Button
    Friend WithEvents UserNote As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents dToday As System.Windows.Forms.DateTimePicker
    Friend WithEvents dbgDualScreen As System.Windows.Forms.Button
    Friend WithEvents nMinSec As System.Windows.Forms.NumericUpDown
    Friend WithEvents lM3MinSec As System.Windows.Forms.Label
    Friend WithEvents gStrAccessi As System.Windows.Forms.GroupBox
    Friend WithEvents strAccessi_Show As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents gStrAdmin As System.Windows.Forms.GroupBox
    Friend WithEvents strAdminLogs As System.Windows.Forms.Button
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents bgScarico As BackgroundWorker
    Friend WithEvents bgSyncUtenti As BackgroundWorker
    Friend WithEvents gAbbOrari As System.Windows.Forms.GroupBox
    Friend WithEvents ckAbbSera As System.Windows.Forms.CheckBox
    Friend WithEvents ckAbbPom As System.Windows.Forms.CheckBox
    Friend WithEvents ckAbbMat As System.Windows.Forms.CheckBox
    Friend WithEvents strAccessi_Orari As System.Windows.Forms.Button
    Friend WithEvents strStat_Accessi As Button
    Friend WithEvents strAdminPanel As Button
    Friend WithEvents lIscrTot As Label
    Friend WithEvents lIscrTotDesc As Label
    Friend WithEvents pIscrListExtra As Panel
    Friend WithEvents rIscrOrdId As RadioButton
    Friend WithEvents rIscrOrdNome As RadioButton
    Friend WithEvents lIscrOrdDesc As Label
    Friend WithEvents strStat_AbbScaduti As Button
    Friend WithEvents strStat_Pagamenti As Button
    Friend WithEvents strStat_Abbonamenti As Button
    Friend WithEvents TermLock As Button
    Friend WithEvents dbgCheckPsw As Button
    Friend WithEvents lTerm_BR As Label
    Friend WithEvents lTermBRdesc As Label
    Friend WithEvents cTerm_ComPort As ComboBox
    Friend WithEvents lTermComPort As Label
End Class
