' Brings a SQLite database up to the schema that the running program expects, and moves data
' folders out of the program directory. runUpdate reads the highest version recorded in the
' Updates table and stops if the database is newer than the software. Otherwise it runs a chain of
' numbered migration steps on a worker thread while a wait dialog is shown modally. Each step runs
' only while the tracked version is below its number, and Update_Ver records it in Updates and
' raises that version, so a completed step does not run again on a later start. DataMigration, the
' copy helpers and IsValidImage serve the step for revision 37.
Imports System.IO
Imports System.Data.SQLite

Module mdlUpdates
    ''' <summary>
    ''' Returns True when the database is already current or has been updated, and False when the
    ''' database is newer than the software or an exception reaches the outer handler. With no As
    ''' clause the result is typed Object. tmpCn is used only for the version read and the first-run
    ''' insert, because the migration steps open their own connection on the worker thread.
    ''' </summary>
    Public Function runUpdate(ByRef tmpCn As SQLiteConnection)
        Try
            Dim swVer As Integer = APP.GetVersion(True)
            ' first_run only chooses the wait dialog text. db_ver starts at 0, so an empty Updates
            ' table makes every step below apply.
            Dim first_run As Boolean = True
            Dim db_ver As Integer = 0

            ' eredita versione database dal record Updates
            Dim check As Object = LeggiQueryScalar("SELECT Ver FROM Updates ORDER BY Ver DESC LIMIT 1", tmpCn)
            ' A numeric top version means the database was initialised before. A missing or
            ' non-numeric value is treated as a first run and gets a version-0 row. If that insert
            ' fails, End terminates the whole process at once instead of continuing with
            ' unrecorded state.
            If check IsNot Nothing AndAlso IsNumeric(check) Then
                first_run = False
                db_ver = CInt(check)
            Else
                If Not ScriviQuery("INSERT INTO Updates (Ver,Operazione,Extra) VALUES (0,'Inizializzazione DB',1)", tmpCn) Then
                    End
                End If
            End If

            ' controlla che la versione del programma sia compatibile
            If db_ver > swVer Then
                ' A database written by newer software is refused without changes: for example, an
                ' archive at 66 and software at 60 shows this error and returns False. Equal
                ' versions skip both branches and return True.
                MessageBox.Show($"La versione del software in uso risulta obsoleta e non compatibile con l'archivio!{NL}{NL}Archivio: v{db_ver.ToString}{NL}Versione del software: v{swVer}", "Incompatibile!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' se non ci sono aggiornamenti arresta qui
            If db_ver < swVer Then
                ' The dialog is created on the calling thread, so the worker can only close it
                ' through Invoke further down.
                Dim d As New dlgWait With {.description = If(first_run, "Preparazione ...", "Aggiornamento ...")}

                ' The lambda captures db_ver, so each ByRef call to Update_Ver inside it raises
                ' that same variable, and every later "db_ver < db_rev" check sees the new value.
                Dim thr As New Threading.Thread(Sub()
                                        ' cn belongs to the worker thread alone and is disposed
                                        ' when the steps end. Every migration statement below runs
                                        ' on it, not on tmpCn.
                                        Using cn As SQLiteConnection = NewCN()
                                            Threading.Thread.Sleep(250)

                                            ' Inserimento tabella Settings
                                            Dim db_rev As Integer = 13
                                            ' Worked example: a database at 15 skips the blocks
                                            ' for 13 and 15 and starts at 17. Each block then
                                            ' lifts db_ver to its own revision, so a database at 0
                                            ' walks through every block in order.
                                            If db_ver < db_rev Then
                                                ' The table check uses the file connection string
                                                ' from APP.Database rather than cn. The CREATE runs
                                                ' only when Settings is missing, and a failed CREATE
                                                ' ends the process.
                                                If Not DoesTableExist("Settings", APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file)) Then
                                                    If Not ScriviQuery("CREATE TABLE Settings ([Cod] INT, [Desc] TEXT(255), [Val1] TEXT(255), [Val2] TEXT(255), [Val3] TEXT(255), [Val4] TEXT(255), [Val5] TEXT(255), [Val6] TEXT(255), [Val7] TEXT(255), [Val8] TEXT(255), [Val9] TEXT(255))", cn) Then End
                                                End If

                                                ' Row 1 is inserted only when no Settings row with
                                                ' Cod 1 exists, so a repeated run does not duplicate
                                                ' it.
                                                Dim chk As Object = LeggiQueryScalar("SELECT * FROM Settings WHERE Cod = 1")
                                                If chk Is Nothing Then
                                                    ScriviQuery("INSERT INTO Settings VALUES (1, 'PopUp', '1', '1', '1', '1', '1', '1','','','')", cn)
                                                End If

                                                ' Writes the Updates row for 13 and sets db_ver to
                                                ' 13 through the ByRef parameter.
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            ' Aggiunge campi Extra1 e Extra2 a tabella Utenti
                                            db_rev = 15
                                            If db_ver < db_rev Then
                                                ' Revision 15 sets two values on Settings row 1 and
                                                ' adds two text columns to Utenti, with no existence
                                                ' checks.
                                                ScriviQuery("UPDATE Settings SET Val7 = '10', Val8 = '4' WHERE Cod = 1", cn)
                                                ScriviQuery("ALTER TABLE Utenti ADD Extra1 Text(255)", cn)
                                                ScriviQuery("ALTER TABLE Utenti ADD Extra2 Text(255)", cn)

                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            ' Revision 17 adds Settings rows 2 to 6, each only
                                            ' when its Cod is absent, and then applies the schema
                                            ' additions in one transaction.
                                            db_rev = 17
                                            If db_ver < db_rev Then
                                                If LeggiQueryScalar("SELECT * FROM Settings WHERE Cod = 2") Is Nothing Then ScriviQuery("INSERT INTO Settings VALUES (2, 'UserList', '1', '1', '1', '1', '1', '1', '', '', '')", cn)
                                                If LeggiQueryScalar("SELECT * FROM Settings WHERE Cod = 3", cn) Is Nothing Then ScriviQuery("INSERT INTO Settings VALUES (3, 'AvvisiAbb', '1', '0', '15', '0', '3', '', '', '', '')", cn)
                                                If LeggiQueryScalar("SELECT * FROM Settings WHERE Cod = 4", cn) Is Nothing Then ScriviQuery("INSERT INTO Settings VALUES (4, 'AvvisiIscr', '1', '1', '15', '0', '', '', '', '', '')", cn)
                                                If LeggiQueryScalar("SELECT * FROM Settings WHERE Cod = 5", cn) Is Nothing Then ScriviQuery("INSERT INTO Settings VALUES (5, 'AvvisiCert', '1', '1', '15', '0', '', '', '', '', '')", cn)
                                                If LeggiQueryScalar("SELECT * FROM Settings WHERE Cod = 6", cn) Is Nothing Then ScriviQuery("INSERT INTO Settings VALUES (6, 'AvvisiPag', '1', '', '', '', '', '', '', '', '')", cn)

                                                ' The schema changes for this revision are each
                                                ' handed to QueueTrans with the same command C
                                                ' inside transaction T, then committed together.
                                                ' Every change is guarded by a table or field
                                                ' existence check.
                                                Using T As SQLiteTransaction = cn.BeginTransaction
                                                    Dim C As New SQLiteCommand(cn)
                                                    If Not DoesFieldExist("Utenti", "Note1", cn.ConnectionString) Then QueueTrans("ALTER TABLE Utenti ADD Note1 Memo", C)
                                                    If Not DoesTableExist("UtentiFP", cn.ConnectionString) Then
                                                        QueueTrans("CREATE TABLE [UtentiFP] (
                                                                            [ID] INTEGER NOT NULL PRIMARY KEY AUTOINCREMENT,
                                                                            [idUser] INT,
                                                                            [TermType] INT,
                                                                            [nData1] INT,
                                                                            [sData1] MEMO,
                                                                            [nData2] INT,
                                                                            [sData2] MEMO
                                                                        );", C)
                                                    End If
                                                    If Not DoesTableExist("dbgAccessi", cn.ConnectionString) Then
                                                        QueueTrans("CREATE TABLE [dbgAccessi] (
	                                                                        [ID] INTEGER NOT NULL PRIMARY KEY AUTOINCREMENT,
	                                                                        [idUser] INT,
	                                                                        [DataOra] DATETIME,
	                                                                        [idTerm] INT,
	                                                                        [Workcode] INT
                                                                        );", C)
                                                    End If
                                                    ' The new Stato column has DEFAULT 1, and the
                                                    ' explicit UPDATE also sets every existing Accessi
                                                    ' row to 1.
                                                    If Not DoesFieldExist("Accessi", "Stato", cn.ConnectionString) Then
                                                        QueueTrans("ALTER TABLE Accessi ADD [Stato] INT DEFAULT 1", C)
                                                        QueueTrans("UPDATE Accessi SET Stato = 1", C)
                                                    End If
                                                    ' Commit comes before Update_Ver, so revision 17 is
                                                    ' recorded only after the queued statements have
                                                    ' been committed.
                                                    T.Commit()
                                                End Using

                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            ' aggiunge campo sCardPsw a tabella dbgAccessi
                                            db_rev = 18
                                            If db_ver < db_rev Then
                                                ' Revision 18 adds sCardPsw to dbgAccessi only when
                                                ' the field is missing, which lets the step be
                                                ' repeated without an ALTER failing.
                                                If Not DoesFieldExist("dbgAccessi", "sCardPsw", cn.ConnectionString) Then ScriviQuery("ALTER TABLE dbgAccessi ADD [sCardPsw] TEXT(50)", cn)
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            ' aggiunge visualizzazione barra qr doppio schermo
                                            db_rev = 19
                                            If db_ver < db_rev Then
                                                ' Settings row 7 is inserted only when absent. Its
                                                ' literal values are stored as given.
                                                If LeggiQueryScalar("SELECT * FROM Settings WHERE Cod = 7", cn) Is Nothing Then ScriviQuery("INSERT INTO Settings VALUES (7, 'DualScreen', '1111101000000000', '10', '0', 'Ciao, <nome>!', '', '', '', '', '')", cn)

                                                ' Delay is added once. The order matters: every
                                                ' reader first gets 0, then readers with Tipo 1 are
                                                ' overwritten with 1, so after this block only Tipo
                                                ' 1 rows hold 1.
                                                If Not DoesFieldExist("Lettori", "Delay", cn.ConnectionString) Then
                                                    ScriviQuery("ALTER TABLE [Lettori] ADD [Delay] INT DEFAULT 0", cn)
                                                    ScriviQuery("UPDATE LETTORI SET Delay = 0", cn)
                                                    ScriviQuery("UPDATE LETTORI SET Delay = 1 WHERE Tipo = 1", cn)
                                                End If

                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            ' imposta colore di sfondo doppio schermo
                                            db_rev = 20
                                            If db_ver < db_rev Then
                                                ' Val6 of row 7 is set unconditionally.
                                                ' Accessi_multiAbb is created inside a transaction
                                                ' only when it does not already exist.
                                                ScriviQuery("UPDATE Settings SET Val6 = 'FFFFFF' WHERE Cod = 7", cn)
                                                If Not DoesTableExist("Accessi_multiAbb", cn.ConnectionString) Then
                                                    Using T As SQLiteTransaction = cn.BeginTransaction
                                                        Dim C As New SQLiteCommand(cn)
                                                        QueueTrans("CREATE TABLE [Accessi_multiAbb] (
	                                                                        [ID] INTEGER NOT NULL PRIMARY KEY AUTOINCREMENT,
	                                                                        [idLog] INT,
	                                                                        [Stato] INT DEFAULT 0
                                                                        );", C)
                                                        T.Commit()
                                                    End Using
                                                End If
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            ' aggiunta logging operazioni amministrative && Aggiunta fuso orario
                                            db_rev = 21
                                            If db_ver < db_rev Then
                                                ' All statements for revision 21 share one
                                                ' transaction and commit together. The existence
                                                ' checks in this block read through the file
                                                ' connection string instead of cn.
                                                Using T As SQLiteTransaction = cn.BeginTransaction
                                                    Dim C As New SQLiteCommand(cn)
                                                    If Not DoesTableExist("LogsOp", APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file)) Then
                                                        QueueTrans("CREATE TABLE [LogsOp] (
	                                                                        [ID] INTEGER NOT NULL PRIMARY KEY AUTOINCREMENT,
	                                                                        [DataOra] DATETIME DEFAULT CURRENT_TIMESTAMP,
	                                                                        [Log] Memo
                                                                         );", C)
                                                    End If

                                                    ' The TimeZone column gets DEFAULT 2, and the
                                                    ' follow-up UPDATE also gives every existing
                                                    ' Abbonamenti row 2. Link_UserAbb receives the same
                                                    ' treatment just below.
                                                    If Not DoesFieldExist("Abbonamenti", "TimeZone", APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file)) Then
                                                        QueueTrans("ALTER TABLE Abbonamenti ADD [TimeZone] INT DEFAULT 2", C)
                                                        QueueTrans("UPDATE Abbonamenti SET TimeZone = 2", C)
                                                    End If

                                                    If Not DoesFieldExist("Link_UserAbb", "TimeZone", APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file)) Then
                                                        QueueTrans("ALTER TABLE Link_UserAbb ADD [TimeZone] INT DEFAULT 2", C)
                                                        QueueTrans("UPDATE Link_UserAbb SET TimeZone = 2", C)
                                                    End If

                                                    ' The reader reset and the per-reader table drops
                                                    ' are tied to creating Settings row 8. They
                                                    ' therefore happen only on the run that inserts that
                                                    ' row, not whenever revision 21 is applied.
                                                    If LeggiQueryScalar("SELECT * FROM Settings WHERE Cod = 8", cn) Is Nothing Then
                                                        QueueTrans("INSERT INTO Settings VALUES (8, 'TimeZone', '0000000', '08:00', '12:00', '19:00', '22:00', '', '', '', '')", C)

                                                        QueueTrans("UPDATE Lettori SET Sync = 0", C)

                                                        ' Only readers with Stato below 2 are scanned. For a
                                                        ' reader with id 4 the names become Rdr4_pc and
                                                        ' Rdr4_term, and each is dropped only if it exists.
                                                        Dim dtDev As DataTable = FillFromDA("SELECT * FROM Lettori WHERE Stato < 2", cn)
                                                        For Each dr As DataRow In dtDev.Rows
                                                            Dim tabPC As String = $"Rdr{dr.Item("id").ToString}_pc"
                                                            Dim tabTERM As String = $"Rdr{dr.Item("id").ToString}_term"

                                                            If DoesTableExist(tabPC, APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file)) Then
                                                                QueueTrans("DROP TABLE " & tabPC, C)
                                                            End If

                                                            If DoesTableExist(tabTERM, APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file)) Then
                                                                QueueTrans("DROP TABLE " & tabTERM, C)
                                                            End If
                                                        Next
                                                        ' The DataTable is disposed once the drop statements
                                                        ' have been queued. The drops themselves run when T
                                                        ' commits.
                                                        dtDev.Dispose()
                                                    End If

                                                    T.Commit()
                                                End Using

                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 22
                                            If db_ver < db_rev Then
                                                ' Revision 22 drops only the _pc table of each
                                                ' reader with Stato below 2, one statement at a time
                                                ' and outside any transaction, skipping tables that
                                                ' no longer exist.
                                                Dim dtDev As DataTable = FillFromDA("SELECT * FROM Lettori WHERE Stato < 2", cn)
                                                For Each dr As DataRow In dtDev.Rows
                                                    Dim tabPC As String = $"Rdr{dr.Item("id").ToString}_pc"

                                                    If mdlComune.DoesTableExist(tabPC, APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file)) Then ScriviQuery($"DROP TABLE {tabPC}", cn)
                                                Next

                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 23
                                            If db_ver < db_rev Then
                                                ' Revision 23 checks Settings row 8: a missing row,
                                                ' or an empty value in any of Val1 to Val5, marks it
                                                ' invalid. Trim turns the length into text, so a
                                                ' length of 0 compares equal to 0.
                                                Dim invalid As Boolean = False
                                                Dim dtTEMP As DataTable = FillFromDA("SELECT Val1, Val2, Val3, Val4, Val5 FROM Settings WHERE Cod = 8", cn)
                                                If dtTEMP.Rows.Count > 0 Then
                                                    For Each dr As DataRow In dtTEMP.Rows
                                                        For i As Integer = 0 To dtTEMP.Columns.Count - 1
                                                            If Trim(dr.Item(i).ToString.Length) = 0 Then invalid = True
                                                        Next
                                                    Next
                                                Else
                                                    invalid = True
                                                End If

                                                ' An invalid row 8 is deleted and rewritten with the
                                                ' default values used at revision 21. Readers with
                                                ' Sync 2 and Stato 1 are then set to Sync 1.
                                                If invalid Then
                                                    ScriviQuery("DELETE FROM Settings WHERE Cod = 8", cn)
                                                    ScriviQuery("INSERT INTO Settings VALUES (8, 'TimeZone', '0000000', '08:00', '12:00', '19:00', '22:00', '', '', '', '')", cn)
                                                    ScriviQuery("UPDATE Lettori SET Sync = 1 WHERE Sync = 2 AND Stato = 1", cn)
                                                End If
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 24
                                            If db_ver < db_rev Then
                                                If LeggiQueryScalar("SELECT * FROM Settings WHERE Cod = 9", cn) Is Nothing Then
                                                    ' Row 9 is written only when absent. The two strings
                                                    ' go into Val1 and Val3 unchanged, with every other
                                                    ' Val left empty.
                                                    Dim val123 As String = "10100000", val3 As String = "10100000000000000000"

                                                    ScriviQuery($"INSERT INTO Settings VALUES (9, 'AdminSet', '{val123}', '', '{val3}', '', '', '', '', '', '')", cn)
                                                End If
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 28
                                            If db_ver < db_rev Then
                                                ' Mode is added with DEFAULT 1 and every existing
                                                ' reader is set to 1. Val7 of Settings row 2 is set
                                                ' to '1' whether or not the column was added.
                                                If Not DoesFieldExist("Lettori", "Mode", cn.ConnectionString) Then
                                                    ScriviQuery("ALTER TABLE Lettori ADD [Mode] INT DEFAULT 1", cn)
                                                    ScriviQuery("UPDATE Lettori SET Mode = 1", cn)
                                                End If
                                                ScriviQuery("UPDATE Settings SET Val7 = '1' WHERE Cod = 2", cn)
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 33
                                            If db_ver < db_rev Then
                                                ' When numRicevuta is newly added, each payment's
                                                ' receipt number is seeded with its own ID, one
                                                ' UPDATE per row. For example, payment 57 gets '57'.
                                                ' If the column already exists, nothing is seeded.
                                                If Not DoesFieldExist("Pagamenti", "numRicevuta", cn.ConnectionString) Then
                                                    ScriviQuery("ALTER TABLE Pagamenti ADD [numRicevuta] Text(100)", cn)

                                                    Dim dtTEMP As DataTable = FillFromDA("SELECT ID FROM Pagamenti", cn)
                                                    For Each row As DataRow In dtTEMP.Rows
                                                        Dim ru As String = row.Item("ID").ToString
                                                        ScriviQuery($"UPDATE Pagamenti SET numRicevuta = '{ru}' WHERE ID = {ru}", cn)
                                                    Next
                                                    dtTEMP.Dispose()

                                                End If

                                                ' CodFiscale is added only when missing. Revision 33
                                                ' is recorded whether either column was added or
                                                ' not.
                                                If Not DoesFieldExist("Utenti", "CodFiscale", cn.ConnectionString) Then
                                                    ScriviQuery("ALTER TABLE Utenti ADD [CodFiscale] Text(255)", cn)
                                                End If
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 34
                                            If db_ver < db_rev Then
                                                ' Revision 34 sets Val5 to '0' on Settings rows 4
                                                ' and 5.
                                                ScriviQuery("UPDATE Settings SET Val5 = '0' WHERE Cod = 4 OR Cod = 5", cn)

                                                If Not DoesFieldExist("Utenti", "ProvNascita", APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file)) Then
                                                    ' Both ALTER statements are sent in one ScriviQuery
                                                    ' call, and only the presence of ProvNascita decides
                                                    ' whether they run.
                                                    ScriviQuery("Alter TABLE [Utenti] ADD ComuneNascita String (255);
                                                                                  Alter TABLE [Utenti] ADD ProvNascita String (255);", cn)
                                                End If

                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 36
                                            If db_ver < db_rev Then
                                                ' Revision 36 sets Val2 to '1' on Settings row 6.
                                                ScriviQuery("UPDATE Settings SET Val2 = '1' WHERE Cod = 6", cn)
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 37
                                            If db_ver < db_rev Then
                                                ' DataMigration works on folders, not on cn. It
                                                ' reports its own errors per folder, so a failed
                                                ' folder move still lets revision 37 be recorded.
                                                DataMigration()
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 39
                                            If db_ver < db_rev Then
                                                ' Revisions 39 and 46 each set one more value on
                                                ' Settings row 2.
                                                ScriviQuery("UPDATE Settings SET Val8 = '1' WHERE Cod = 2", cn)
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 46
                                            If db_ver < db_rev Then
                                                ScriviQuery("UPDATE Settings SET Val9 = '1' WHERE Cod = 2", cn)
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 53
                                            If db_ver < db_rev Then
                                                ' Link_UserAbb is rebuilt in the usual SQLite way:
                                                ' rename the old table, create the new one, copy the
                                                ' rows, drop the old one. All of it is sent in one
                                                ' ScriviQuery call together with the Iscrizioni and
                                                ' Abbonamenti updates.
                                                Dim sb As New Text.StringBuilder("ALTER TABLE Link_UserAbb RENAME TO tmp_Link_UserAbb;")
                                                sb.Append("CREATE TABLE 'Link_UserAbb' (
	                                                                            'ID'	INTEGER NOT NULL,
	                                                                            'idUser'	INT DEFAULT 0,
	                                                                            'idAbb'	INT DEFAULT 0,
	                                                                            'DataInizio'	DATETIME,
	                                                                            'DataFine'	DATETIME,
	                                                                            'MaxGiorni'	INTEGER DEFAULT 0,
	                                                                            'MaxIngressi'	INT DEFAULT 0,
	                                                                            'Importo'	REAL DEFAULT 0,
	                                                                            'Note'	VARCHAR(255),
	                                                                            'Stato'	INT DEFAULT 1,
	                                                                            'TimeZone'	INT DEFAULT 2,
	                                                                            PRIMARY KEY('ID')
                                                                            );")
                                                ' The old MaxIngressi value is copied into the new
                                                ' MaxGiorni column, and MaxIngressi takes its
                                                ' default of 0. For example, a row with MaxIngressi
                                                ' 10 ends with MaxGiorni 10 and MaxIngressi 0.
                                                sb.Append("INSERT INTO 'Link_UserAbb' (ID, idUser, idAbb, DataInizio, DataFine, MaxGiorni, Importo, Note, Stato, TimeZone)
                                                                                SELECT ID, idUser, idAbb, DataInizio, DataFine, MaxIngressi, Importo, Note, Stato, TimeZone FROM tmp_Link_UserAbb;")
                                                sb.Append("DROP TABLE tmp_Link_UserAbb;")
                                                ' Enrolments with Stato 0 are moved to 1.
                                                sb.Append("UPDATE Iscrizioni SET Stato = 1 WHERE Stato = 0;")
                                                ' Order matters: MaxGiorni must receive Ingressi
                                                ' before Ingressi is zeroed, otherwise every plan
                                                ' would end with MaxGiorni 0.
                                                sb.Append("ALTER TABLE 'Abbonamenti' ADD 'MaxGiorni' INTEGER DEFAULT 0;")
                                                sb.Append("UPDATE 'Abbonamenti' SET 'MaxGiorni' = Ingressi;")
                                                sb.Append("UPDATE 'Abbonamenti' SET 'Ingressi' = 0;")
                                                ScriviQuery(sb.ToString, cn)
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 55
                                            If db_ver < db_rev Then
                                                ' UtentiFP is rebuilt with TEXT columns in place of
                                                ' MEMO. The copy uses SELECT *, so it depends on the
                                                ' old table having the same seven columns in the
                                                ' same order.
                                                Dim sb As New Text.StringBuilder("ALTER TABLE UtentiFP RENAME TO tmp_UtentiFP;")
                                                sb.Append("
                                                                    CREATE TABLE 'UtentiFP' (
	                                                                    'ID'	INTEGER NOT NULL PRIMARY KEY AUTOINCREMENT,
	                                                                    'idUser'	INT,
	                                                                    'TermType'	INT,
	                                                                    'nData1'	INT,
	                                                                    'sData1'	TEXT,
	                                                                    'nData2'	INT,
	                                                                    'sData2'	TEXT
                                                                    );
                                                                    ")
                                                sb.Append("INSERT INTO 'UtentiFP' SELECT * FROM 'tmp_UtentiFP';")
                                                sb.Append("DROP TABLE tmp_UtentiFP;")
                                                ScriviQuery(sb.ToString, cn)
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 58
                                            If db_ver < db_rev Then
                                                ' Settings row 10 is written with parameters:
                                                ' "Ricevute" fills @desc and the four following
                                                ' values fill @val1 to @val4 in order. There is no
                                                ' check for an existing row 10.
                                                ScriviQuery("INSERT INTO Settings (Cod, Desc, Val1, Val2, Val3, Val4) VALUES (10, @desc, @val1, @val2, @val3, @val4)", cn, "Ricevute", 2, "yy", "/", 6)
                                                Dim sb As New Text.StringBuilder("
                                                                        CREATE TABLE [Ricevute] (
	                                                                    [ID] INTEGER NOT NULL PRIMARY KEY,
	                                                                    [idPag] INT,
                                                                        [DataPag] DATETIME,
	                                                                    [num] TEXT
                                                                    );
                                                                 ")
                                                ' Ricevute gets one row per payment, carrying its
                                                ' date and its numRicevuta. ID is not supplied, so
                                                ' SQLite assigns it as the INTEGER PRIMARY KEY.
                                                sb.Append("INSERT INTO [Ricevute] (idPag, DataPag, num) SELECT ID, DataPag, numRicevuta FROM [Pagamenti];")
                                                Dim strUPD As String = sb.ToString
                                                ScriviQuery(strUPD, cn)
                                                sb.Clear()

                                                ' The loop below clears num on receipts whose num
                                                ' equals their own ID. Updates are batched: one
                                                ' UPDATE statement covers up to rowLimit IDs joined
                                                ' with OR, and ScriviQuery is called when qLimit
                                                ' statements have been closed with ";".
                                                Dim max_Idx As Integer = 0
                                                Dim max_Row As Integer = 0
                                                Dim rowLimit As Integer = 50
                                                Dim qLimit As Integer = 1000

                                                Dim dtTEMP As DataTable = FillFromDA("SELECT * FROM Ricevute WHERE num IS NOT NULL", cn)
                                                ' Both sides are compared as strings, so a receipt
                                                ' with ID 5 and num "5" matches. Rows with a NULL
                                                ' num are already excluded by the query.
                                                For Each dr As DataRow In dtTEMP.AsEnumerable.Where(Function(x) x.Item("num").ToString = x.Item("ID").ToString)
                                                    ' When the current statement already holds 50 IDs it
                                                    ' is closed with ";" and a new statement starts.
                                                    ' After 1000 closed statements, the buffer (those
                                                    ' 1000 plus the open one) is executed and cleared.
                                                    ' Worked example: 120 matches give statements for
                                                    ' 1–50, 51–100 and 101–120, all sent together after
                                                    ' the loop.
                                                    If max_Idx >= rowLimit Then
                                                        If max_Row >= qLimit Then
                                                            ScriviQuery(sb.ToString, cn)
                                                            sb.Clear()
                                                            max_Row = 0
                                                        Else
                                                            sb.Append(";")
                                                            max_Row += 1
                                                        End If

                                                        max_Idx = 0
                                                    End If

                                                    Dim rID As String = dr.Item("ID").ToString
                                                    If max_Idx = 0 Then
                                                        sb.Append($"UPDATE Ricevute SET num = NULL where ID = {rID}")
                                                    Else
                                                        sb.Append($" OR ID = {rID}")
                                                    End If

                                                    max_Idx += 1
                                                Next

                                                ' A non-empty buffer still holds the open statement
                                                ' from the last matches, so it is closed and
                                                ' executed here. With no matches, nothing is sent.
                                                If sb.Length > 0 Then
                                                    sb.Append(";")
                                                    ScriviQuery(sb.ToString, cn)
                                                End If
                                                sb.Clear()

                                                ' Pagamenti is rebuilt without numRicevuta, whose
                                                ' values now live in Ricevute. The INSERT names its
                                                ' columns, so the dropped column is simply left
                                                ' behind in the old table.
                                                sb.Append("ALTER TABLE Pagamenti RENAME TO tmp_Pagamenti;")
                                                sb.Append("
                                                                        CREATE TABLE [Pagamenti] (
	                                                                        [ID] INTEGER NOT NULL PRIMARY KEY,
	                                                                        [idUser] INT,
	                                                                        [idOggetto] INT DEFAULT 0,
	                                                                        [CosaPag] INT DEFAULT 0,
	                                                                        [DataPag] DATETIME,
	                                                                        [Importo] REAL DEFAULT 0,
	                                                                        [Metodo] VARCHAR(255),
	                                                                        [Extra] TEXT,
	                                                                        [Stato] INT DEFAULT 1
                                                                        );
                                                                        ")
                                                sb.Append("INSERT INTO 'Pagamenti' SELECT ID, idUser, idOggetto, CosaPag, DataPag, Importo, Metodo, Extra, Stato FROM 'tmp_Pagamenti';")
                                                sb.Append("DROP TABLE tmp_Pagamenti;")
                                                ScriviQuery(sb.ToString, cn)

                                                ' Abbonamenti gains Bloccato with default 0 for
                                                ' every existing plan.
                                                ScriviQuery("ALTER TABLE 'Abbonamenti' ADD 'Bloccato' INTEGER DEFAULT 0;", cn)
                                                Update_Ver(cn, db_rev, db_ver)
                                            End If

                                            db_rev = 66
                                            If db_ver < db_rev Then
                                                Dim sb As New Text.StringBuilder
                                                ' The reader Tipo codes 1 to 5 are rewritten to the
                                                ' Dev_type enum values. All the statements run in
                                                ' this order in a single call.
                                                sb.Append($"UPDATE Lettori SET Tipo = {My_Vars.Dev_type.M3} WHERE Tipo = 1;")
                                                sb.Append($"UPDATE Lettori SET Tipo = {My_Vars.Dev_type.P955} WHERE Tipo = 2;")
                                                sb.Append($"UPDATE Lettori SET Tipo = {My_Vars.Dev_type.M6} WHERE Tipo = 3;")
                                                sb.Append($"UPDATE Lettori SET Tipo = {My_Vars.Dev_type.M6Pro} WHERE Tipo = 4;")
                                                sb.Append($"UPDATE Lettori SET Tipo = {My_Vars.Dev_type.NetSDK} WHERE Tipo = 5;")

                                                ' Riordino modalità lettori
                                                sb.Append($"UPDATE Lettori SET Mode = 99 WHERE Mode = 2;")
                                                sb.Append($"UPDATE Lettori SET Mode = {My_Vars.Mode.IN_OUT} WHERE Mode = 3;")
                                                sb.Append($"UPDATE Lettori SET Mode = {My_Vars.Mode.IN_ONLY} WHERE Mode = 99;")

                                                ScriviQuery(sb.ToString, cn)
                                                sb.Clear()

                                                ' inserisce dati dispositivi
                                                sb.Append("
                                                                    CREATE TABLE `ts_devices_list` (
                                                                      `devType` INTEGER NOT NULL,
                                                                      `devTypeName` VARCHAR(45) DEFAULT NULL,
                                                                      `devDefaultMode` INTEGER DEFAULT NULL,
                                                                      `devDefaultPort` INTEGER DEFAULT NULL,
                                                                      `devDefaultProtocol` VARCHAR(45) DEFAULT NULL,
                                                                      `devOrder` INTEGER NOT NULL DEFAULT '0',
                                                                      PRIMARY KEY (`devType`)
                                                                    );")
                                                ' ts_devices_list is filled with fixed reference
                                                ' rows, keyed by devType. The literal values are
                                                ' stored as written.
                                                sb.Append("INSERT INTO ts_devices_list VALUES
                                                                    (10, 'M3', 1, 2000, 'UDP', 1),
                                                                    (6, 'i955', 1, 5010, 'TCP', 7),
                                                                    (12, 'M4-Pro', 2, 5010, 'TCP', 2),
                                                                    (7, 'M6', 2, 5010, 'TCP', 4),
                                                                    (9, 'M6-Pro', 2, 5010, 'TCP', 5),
                                                                    (15, 'M4-XP', 1, 5010, 'TCP', 3),
                                                                    (16, 'M6-XP', 1, 5010, 'TCP', 6);
                                                                ")
                                                ScriviQuery(sb.ToString, cn)

                                                Update_Ver(cn, db_rev, db_ver)
                                            End If


                                            ' Finalizzazione
                                            If db_ver < swVer Then
                                                ' After the last step, a row for the software
                                                ' version itself is written when it is still above
                                                ' db_ver. For example, software 70 after step 66
                                                ' records 70 with "Aggiornamento da v66". A failure
                                                ' here ends the process.
                                                If Not ScriviQuery("INSERT INTO Updates(Ver,Operazione,Extra) VALUES (@swVer, @desc, 1)", cn, swVer, $"Aggiornamento da v{db_ver}") Then End

                                                db_ver = swVer
                                            End If

                                            Try
                                                ' The dialog belongs to the UI thread, so
                                                ' DialogResult is set through Invoke. Setting it
                                                ' ends the ShowDialog call that runUpdate is blocked
                                                ' in. If the invoke fails, the application is told
                                                ' to exit.
                                                d.Invoke(New MethodInvoker(Sub() d.DialogResult = DialogResult.OK))
                                            Catch ex As Exception
                                                Application.Exit()
                                            End Try
                                        End Using
                                    End Sub)

                ' The worker takes the caller's culture, so text and number conversions on it
                ' follow the same rules as the UI thread. An exception raised on the worker is not
                ' caught by the Try of this function, which only covers the calling thread.
                thr.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture : thr.Start()

                ' ShowDialog blocks the calling thread until the worker sets DialogResult, so
                ' runUpdate returns only after every step has finished.
                d.ShowDialog()
            End If
        Catch ex As Exception
            ' Any exception on the calling thread, including a failure to read Updates, is shown
            ' to the user and reported as False.
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Records one completed step and advances the caller's version through the ByRef old_build.
    ''' For example, old_build 17 and build 18 writes Ver 18 with "Aggiornamento da v17" and leaves
    ''' old_build at 18. A failed write ends the process, so a step is never counted without its
    ''' row. update_description is not used in the text that gets written.
    ''' </summary>
    Public Sub Update_Ver(ByRef cn As SQLiteConnection, build As Integer, ByRef old_build As Integer, Optional update_description As String = "update")
        If Not ScriviQuery("INSERT INTO Updates(Ver,Operazione,Extra) VALUES (@build, @desc, 1)", cn, build, $"Aggiornamento da v{old_build}") Then End
        old_build = build
    End Sub

    ''' <summary>
    ''' Moves the Img, Iscritti and Backup folders from the program directory into the Folder
    ''' locations, and deletes Tmp. Each folder has its own Try, so a failure is shown and the next
    ''' folder is still processed.
    ''' </summary>
    Public Sub DataMigration()
        Try
            ' Sources and destinations are parallel one-element arrays paired by index. A move
            ' deletes the source only after CopyDirectory returns, so an exception during the copy
            ' leaves the original folder in place.
            Dim source_Folder As String() = {My.Application.Info.DirectoryPath & "\Img\"}
            Dim dest_Folder As String() = {Folder.Img}

            For i As Integer = 0 To source_Folder.Length - 1
                If Directory.Exists(source_Folder(i)) Then
                    CopyDirectory(source_Folder(i), dest_Folder(i), True)
                    Directory.Delete(source_Folder(i), True)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Img folder migration")
        End Try

        Try
            Dim source_Folder As String() = {My.Application.Info.DirectoryPath & "\Iscritti\"}
            Dim dest_Folder As String() = {Folder.Iscritti}

            For i As Integer = 0 To source_Folder.Length - 1
                If Directory.Exists(source_Folder(i)) Then
                    ' User pictures go through the resizing copy, with overwrite False. A
                    ' non-image file that already exists at the destination makes File.Copy throw,
                    ' which skips the delete of this source folder.
                    CopyDirectory_ResizeImg(source_Folder(i), dest_Folder(i), False)
                    Directory.Delete(source_Folder(i), True)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Users folder migration")
        End Try

        Try
            Dim source_Folder As String() = {My.Application.Info.DirectoryPath & "\Backup\"}
            Dim dest_Folder As String() = {Folder.Backup}

            For i As Integer = 0 To source_Folder.Length - 1
                If Directory.Exists(source_Folder(i)) Then
                    CopyDirectory(source_Folder(i), dest_Folder(i), True)
                    Directory.Delete(source_Folder(i), True)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Backup folder migration")
        End Try

        Try
            ' Tmp is deleted outright, with no copy, whenever it exists.
            Dim source_Folder As String() = {My.Application.Info.DirectoryPath & "\Tmp\"}

            For i As Integer = 0 To source_Folder.Length - 1
                If Directory.Exists(source_Folder(i)) Then Directory.Delete(source_Folder(i), True)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Tmp folder migration")
        End Try

    End Sub
    ''' <summary>
    ''' Recursively copies a folder tree, creating each destination directory as needed. Files are
    ''' copied with File.Copy using overwrite, and each subdirectory recurses under the same name at
    ''' the destination.
    ''' </summary>
    Public Sub CopyDirectory(ByVal sourcePath As String, ByVal destinationPath As String, Optional overwrite As Boolean = True)
        Dim sourceDir = New DirectoryInfo(sourcePath)

        If Not Directory.Exists(destinationPath) Then
            Directory.CreateDirectory(destinationPath)
        End If

        For Each fileSystemInfo As FileSystemInfo In sourceDir.GetFileSystemInfos
            Dim destinationFileName As String = Path.Combine(destinationPath, fileSystemInfo.Name)

            If TypeOf fileSystemInfo Is FileInfo Then
                File.Copy(fileSystemInfo.FullName, destinationFileName, overwrite)
            Else
                CopyDirectory(fileSystemInfo.FullName, destinationFileName, overwrite)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Works like CopyDirectory, except that files that GDI+ can load as images are rewritten
    ''' instead of copied.
    ''' </summary>
    Public Sub CopyDirectory_ResizeImg(ByVal sourcePath As String, ByVal destinationPath As String, Optional overwrite As Boolean = True)
        Dim sourceDir = New DirectoryInfo(sourcePath)

        If Not Directory.Exists(destinationPath) Then
            Directory.CreateDirectory(destinationPath)
        End If

        For Each fileSystemInfo As FileSystemInfo In sourceDir.GetFileSystemInfos
            Dim destinationFileName As String = Path.Combine(destinationPath, fileSystemInfo.Name)

            If TypeOf fileSystemInfo Is FileInfo Then
                If IsValidImage(fileSystemInfo.FullName) Then
                    Using srcImg As New Bitmap(fileSystemInfo.FullName)
                        ' Each image is resized to fit 500 by 500 via ResizeImage and saved as BMP
                        ' under the original file name, so a .jpg name can end up holding BMP
                        ' data. The save does not look at overwrite.
                        Using resized As Image = ResizeImage(srcImg, New Size(500, 500), True, True, 60)
                            resized.Save(destinationFileName, Imaging.ImageFormat.Bmp)
                        End Using
                    End Using
                Else
                    File.Copy(fileSystemInfo.FullName, destinationFileName, overwrite)
                End If
            Else
                CopyDirectory_ResizeImg(fileSystemInfo.FullName, destinationFileName, overwrite)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Tests a file by loading it with Image.FromFile and disposing it at once. GDI+ raises
    ''' OutOfMemoryException for content it cannot decode, which is turned into False. Any other
    ''' exception, such as a missing file, propagates to the caller.
    ''' </summary>
    Public Function IsValidImage(ByVal filename As String) As Boolean
        Try
            Using Img As Image = Image.FromFile(filename)
                Return True
            End Using
        Catch ex As OutOfMemoryException
            Return False
        End Try
    End Function

End Module
