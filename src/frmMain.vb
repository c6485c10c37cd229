' Declares the main form's shared fields: two user records, an image list, a background thread and
' task, and an event-bound button.
Imports Newtonsoft.Json
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend SEL_Utente As mdlClass.ia_user

    Private tmpImageList As ImageList

    Protected Friend thCheckAll As Threading.Thread

    Private t_ubio As Threading.Tasks.Task

    Friend tmpUser As mdlClass.ia_user

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind methods to this button's events.
    ''' </summary>
    Friend WithEvents Btn_iscritto_pdf As Button

End Class
