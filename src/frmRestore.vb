' Lets the user pick a database backup and stage it for restoring. On load, the form lists the
' .mdb and .sqlite files found in the backup folder. Selecting one entry shows its creation date
' and size. The restore button then checks that the file holds the LogsScadenze table, asks for
' confirmation, and copies the file to the temp folder as "restore" plus its extension.
Imports System.IO

Public Class frmRestore

    Private Sub frmRestore_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = "Selezionare un salvataggio esistente dall'elenco"
        Me.pRipristino.Visible = False

        ' If the folder is missing, the list stays empty, so nothing can be restored.
        If Directory.Exists(mdlComune.APP.Database.dumpPath) = False Then
            MessageBox.Show("Impossibile accedere alla cartella di backup", "Percorso non valido", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim diDatabase As New DirectoryInfo(mdlComune.APP.Database.dumpPath)

        For Each fiDatabase As FileInfo In diDatabase.GetFiles()
            ' Lower-casing the extension makes the filter case-insensitive, so ".MDB" is also
            ' listed.
            If fiDatabase.Extension.ToLower = ".mdb" Or fiDatabase.Extension.ToLower = ".sqlite" Then
                Me.listDB.Items.Add(fiDatabase)
            End If
        Next

    End Sub

    Private Sub listDB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listDB.SelectedIndexChanged
        If Me.listDB.SelectedItems.Count = 1 Then
            Try
                Dim fiDatabase As New FileInfo(Path.Combine(mdlComune.APP.Database.dumpPath, Me.listDB.SelectedItems.Item(0).ToString))
                Me.labCreatoIl.Text = Format(fiDatabase.CreationTime, "dd/MM/yyyy HH:mm")
                ' Integer division truncates: 2560 bytes gives 2, shown with the "N" format.
                Me.labDimensione.Text = (fiDatabase.Length \ 1024).ToString("N") & " KB"
            Catch ex As Exception
                MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            ' The panel is shown even when reading the file details failed, leaving the previous
            ' labels in place.
            Me.pRipristino.Visible = True
        Else
            Me.pRipristino.Visible = False
        End If
    End Sub

    Private Sub restore_Click(sender As Object, e As EventArgs) Handles restore.Click
        If Me.listDB.SelectedItems.Count = 0 Then
            ' With no selection, the button is disabled and the click does nothing else.
            Me.restore.Enabled = False
            Exit Sub
        End If
        Dim sRestore As String = Path.Combine(APP.Database.dumpPath, Me.listDB.SelectedItems.Item(0).ToString)
        Dim fiRestore As New FileInfo(sRestore)
        Dim resRewrite As Boolean
        Try
            ' Any other extension, or any error while probing, leaves resRewrite False, so the
            ' file is rejected as incompatible.
            If fiRestore.Extension.Contains("mdb") = True Then
                resRewrite = MDB_DoesTableExist("LogsScadenze", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fiRestore.FullName)
            ElseIf fiRestore.Extension.Contains("sqlite") Then
                resRewrite = DoesTableExist("LogsScadenze", mdlComune.APP.Database.GetConnectionString(fiRestore.FullName))
            End If
        Catch ex As Exception
            resRewrite = False
        End Try

        If resRewrite = False Then
            MessageBox.Show("Il file selezionato non è compatibile con lanneVex Wellness", "File non valido", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The date shown here is the one filled in when the item was selected.
        If MessageBox.Show("Data del backup selezionato: " & Me.labCreatoIl.Text & NL &
                           NL & "Il database attuale verrà sostituito con il salvataggio selezionato." &
                           NL & "Tutti i dati successivi a questa data andranno persi." & NL &
                           NL & "Continuare?", "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        Dim s_error As String = ""
        Try
            ' The copy overwrites any earlier staged file of the same extension.
            File.Copy(sRestore, $"{Folder.Tmp}\restore{fiRestore.Extension}", True)
            ' DialogResult becomes OK only after the copy succeeds, which tells the code that
            ' opened this form to proceed.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            s_error = ex.Message
            Console.WriteLine("EX restore_Click: " & ex.Message)
        Finally
            Cursor.Current = Cursors.Default
            If s_error.Length > 0 Then MessageBox.Show(s_error, "Ripristino fallito", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
