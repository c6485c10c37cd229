' Adds a nested enumeration of four record actions, numbered zero through three, to the main form
' class.
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary
Imports velriDex.mdlClass
Imports Newtonsoft.Json
Imports System.Data.SQLite
Imports ToolKit
Imports CModule
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The explicit values keep each action's integer fixed even if the members are reordered.
    ''' </summary>
    Public Enum userAction As Integer
        add = 0
        valid = 1
        delete = 2
        update = 3
    End Enum
End Class
