' Handles part of the main window's work: it pushes a user's identity, card, password, time-zone
' group and fingerprints to an access terminal, and loads the admin settings and password flags.
' It also wires menu and control events for password-gated reports, the admin panel, terminal
' locking and terminal setup, and exports enrolled users to an Excel file. Term_UploadUser picks a
' branch from the device's type list, and each branch has its own field formats and success code.
' Most menu actions call checkPwd with one flag that leggiSet_AdmPanel filled in. The user export
' is split between strStat_Iscritti_Click, which builds aExport and opens the save dialog, and
' saveEXPORT_FileOk, which writes that array to disk.
Imports CModule
Imports CModule.Devices
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports ToolKit
Imports velriDex.mdlClass
Imports velriDex.mdlComune
Imports velriDex.mdlSQL
Imports velriDex.tscore.report
Imports velriDex.tscore

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Dichiarazione variabili"

#End Region


    ''' <summary>
    ''' Sends one user record to the device and returns True only when the device accepts it. If no
    ''' device list matches, the device reports a failure, or any exception is raised, it returns
    ''' False, and the exception text is shown only in DEBUG. cn is used to read the subscription
    ''' end date and the stored fingerprints.
    ''' </summary>
    Private Function Term_UploadUser(ByRef cn As SQLite.SQLiteConnection, user As CTS_User, device As IA_Device) As Boolean
        Try
            Dim res As Integer

            Select Case True

                ' The CV branch formats every field as a fixed-width text string and treats a
                ' result code of 0 as success.
                Case devices_shared.devList_CV.Contains(device.devType)
                    Dim cv_device = DirectCast(device, CV_Device)
                    Dim CV = cv_device.CV

                    Dim wid As String = user.idUser
                    Dim cid = user.Card
                    Dim pwd = user.Pwd
                    Dim sgid As String = user.tzGroup

                    Dim wid0 = wid
                    Dim cid_hexa1 = cid
                    Dim pwd0_hexa = pwd

                    ' A non-empty password is right-padded with "0" to 6 characters, so "1234"
                    ' becomes "123400". An empty password is sent as "FFFFFF".
                    If pwd.Length > 0 Then
                        Do While pwd0_hexa.Length < 6
                            pwd0_hexa &= "0"
                        Loop
                    Else
                        pwd0_hexa = "FFFFFF"
                    End If

                    ' The work ID is left-padded to 6 digits, so user "42" becomes "000042".
                    Do While wid0.Length < 6
                        wid0 = "0" & wid0
                    Loop

                    ' 2023.05.15: gestione con CardId
                    If cid_hexa1.Length > 0 Then
                        ' Hex turns the numeric card string into hexadecimal, which is then
                        ' left-padded to 8 characters: card "255" becomes "FF" and then
                        ' "000000FF".
                        cid_hexa1 = Hex(cid_hexa1)

                        Do While cid_hexa1.Length < 8
                            cid_hexa1 = "0" & cid_hexa1
                        Loop
                    Else
                        ' With no card, the padded password becomes the card ID, right-padded to 8
                        ' characters. If any padding was needed, the password field is set to
                        ' "FFFFFF". Example: "1234" gives password "123400", then card "12340000"
                        ' and password "FFFFFF".
                        cid_hexa1 = pwd0_hexa
                        Do While cid_hexa1.Length < 8
                            cid_hexa1 = cid_hexa1 & "0"
                            pwd0_hexa = "FFFFFF"
                        Loop
                    End If
                    ' 2023.05.15: gestione con CardId

                    ' 2023.05.15: gestione multipletti 
                    Dim retList(0) As Byte
                    Dim users(0) As CVIOACCESS_COM.CTUSERINFO_VP
                    users(0).WorkID = wid0
                    users(0).CardID = cid_hexa1
                    users(0).Password = pwd0_hexa
                    users(0).SegmentID = sgid
                    res = -1
                    ' Registers a batch of one user, taking the first element of each array. res
                    ' starts at -1, so it is only 0 if the call reports success.
                    CV.CVMulti_UserRegistry(0, 1, retList(0), users(0), res)
                    ' 2023.05.15: gestione multipletti 

                    If res = 0 Then
                        Return True
                    End If

                ' The AV branch fills a PERSONINFO structure and treats a result of 1 as success.
                ' The name field carries a date, not the user's name.
                Case devices_shared.devList_AV.Contains(device.devType)
                    Dim av_device = DirectCast(device, AVOld_Device)
                    Dim AV = av_device.AV

                    Dim wid As String = user.idUser
                    ' Keeps at most 10 characters of the ID as a fallback name. It is replaced
                    ' whenever an active subscription has a valid end date.
                    If wid.Length > 10 Then
                        wid = Trim(wid.Substring(0, 10))
                    End If

                    ' Takes the latest DataFine among the user's subscriptions with Stato = 1,
                    ' then shows it as "dd/MM/yy" in the name field. For example, an end date in a
                    ' 2025 March 31 gives "31/03/25".
                    Dim qr = LeggiQueryScalar($"SELECT DataFine FROM Link_UserAbb WHERE idUser = {user.idUser} AND Stato = 1 ORDER BY DataFine DESC LIMIT 1", cn)
                    If qr IsNot Nothing Then
                        If IsDate(qr) Then
                            wid = Format(CDate(qr), "dd/MM/yy")
                        End If
                    End If

                    Dim PInfo As CKT_AV.PERSONINFO
                    PInfo = Nothing
                    PInfo.PersonID = user.idUser
                    PInfo.Name = System.Text.Encoding.Default.GetBytes(wid)
                    ' ReDim Preserve fixes the name at 12 bytes, truncating longer text and
                    ' zero-filling shorter text. The password is fixed the same way at 8 bytes
                    ' further down.
                    ReDim Preserve PInfo.Name(11)
                    If user.Card.Length > 0 Then
                        PInfo.CardNo = Convert.ToUInt32(user.Card)
                    Else
                        ' With no card, the card number is set to all bits on (0xFFFFFFFF).
                        ' Otherwise the card text must parse as a decimal UInt32, or the exception
                        ' makes the method return False.
                        PInfo.CardNo = Convert.ToUInt32("FFFFFFFF", 16)
                    End If
                    If user.Pwd.Length > 0 Then
                        PInfo.Password = System.Text.Encoding.Default.GetBytes(user.Pwd)
                    End If
                    ReDim Preserve PInfo.Password(7)
                    ' Time-zone group 1 is sent as 0, and every other group is sent unchanged.
                    If user.tzGroup = 1 Then PInfo.Group = 0 Else PInfo.Group = user.tzGroup

                    PInfo.Other = 0

                    res = AV.CKT_ModifyPersonInfo(0, PInfo)

                    If res = 1 Then
                        ' Fingerprints are uploaded only after the person record has been
                        ' accepted. A template upload failure is only logged, and the method still
                        ' returns True.
                        If device.isBiometric Then
                            Dim lsUfp As List(Of mdlClass.bioInfo_Wellness) = New List(Of mdlClass.bioInfo_Wellness)
                            ' carica eventuali FPrint in cache e salva getTemplate per ogni finger
                            Dim dtU = FillFromDA("SELECT * FROM UtentiFP WHERE idUser = @sID LIMIT 1",
                                                 cn,
                                                 user.idUser)
                            ' Only the first UtentiFP row is read. Its two slots, sData1/nData1
                            ' and sData2/nData2, become finger indexes 1 and 2, and empty slots
                            ' are skipped.
                            If dtU.Rows.Count > 0 Then
                                Dim dr1 = dtU.Rows(0)

                                If dr1.Item("sData1").ToString.Length > 0 Then
                                    Dim bFP1 = New mdlClass.bioInfo_Wellness
                                    bFP1.idUser = user.idUser
                                    bFP1.bioIndex = 1
                                    bFP1.bioType = bioType.FP
                                    bFP1.nData = dr1.Item("nData1")
                                    bFP1.sData = dr1.Item("sData1").ToString
                                    lsUfp.Add(bFP1)
                                End If

                                If dr1.Item("sData2").ToString.Length > 0 Then
                                    Dim bFP2 = New mdlClass.bioInfo_Wellness
                                    bFP2.idUser = user.idUser
                                    bFP2.bioIndex = 2
                                    bFP2.bioType = bioType.FP
                                    bFP2.nData = dr1.Item("nData2")
                                    bFP2.sData = dr1.Item("sData2").ToString
                                    lsUfp.Add(bFP2)
                                End If
                            End If
                            dtU.Dispose()

                            ' scarica su lettore oggetti di "cache"
                            For Each fpItem In lsUfp
                                Dim sBioData As String = ""
                                Dim bData As String = fpItem.sData
                                Dim team As Integer
                                Dim fpTpl() As Byte
                                If (bData.Length > 0) Then
                                    ' Each stored digit d is turned back into 9 - d. Example:
                                    ' "876" becomes "123".
                                    Do While bData.Length > 0
                                        ' unpack, opposite of "def pack(bStr)"
                                        sBioData &= (9 - CInt(bData.Substring(0, 1))).ToString
                                        ' shift X byte
                                        bData = bData.Substring(1)
                                    Loop
                                    team = fpItem.nData
                                    ' The template buffer is sized to the byte count stored in
                                    ' nData. Any bytes not filled by the text stay zero.
                                    ReDim fpTpl(team - 1)
                                    ' convert char 3 to byte 1
                                    For i = 0 To sBioData.Length \ 3 - 1   ' 3 char = 1 byte
                                        If (sBioData.Length Mod 3) = 0 Then
                                            fpTpl(i) = CType(sBioData.Substring(0, 3), Byte)
                                            sBioData = sBioData.Substring(3)
                                        End If
                                    Next
                                    ' chiama CKT_PutFingerPrint
                                    Dim idFP = fpItem.bioIndex - 1

                                    ' bioIndex 1 and 2 become device finger numbers 0 and 1.
                                    If AV.CKT_PutFPTemplate(0, fpItem.idUser, idFP, fpTpl, team) <> 1 Then
                                        Console.WriteLine("[3S0THXMJ] AV: CKT_PutFPTemplate fallito")
                                    End If
                                End If
                            Next

                        End If

                        Return True
                    End If

                ' The AVCom branch hands formatting to the device object's SetUser. After that,
                ' any stored biometric data is pushed with SetBiometricData.
                Case devices_shared.devList_AVCom.Contains(device.devType)
                    Dim av_device = DirectCast(device, AVCom_Device)

                    If av_device.SetUser(user) Then
                        ' 2023-05-18: inserimento automatico templates se presenti eventuali fingers
                        If av_device.isBiometric Then
                            ' 2023-09-21: recupera da DB utente riconosciuto da SetUser le info biometriche
                            Dim lsUfp As List(Of tscore.bioInfo) = New List(Of tscore.bioInfo)
                            ' carica eventuali FPrint in cache e salva getTemplate per ogni finger
                            Dim dtU = FillFromDA("SELECT *, TermType as bioType, 0 as bioIndex FROM UtentiFP WHERE idUser = @sID LIMIT 1",
                                                 cn,
                                                 user.idUser)
                            If dtU.Rows.Count > 0 Then
                                lsUfp = bioInfo.from_wellness_dr(dtU.Rows(0))
                            End If
                            dtU.Dispose()

                            ' per ogni dato biometrico lo invia al lettore
                            For Each biData As tscore.bioInfo In lsUfp
                                av_device.SetBiometricData(biData)
                            Next

                        End If

                        Return True
                    End If

            End Select

        Catch ex As Exception
            If DEBUG Then MessageBox.Show("Term_UploadUser > " & ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' fallito!
        Return False
    End Function

    ''' <summary>
    ''' Opens the chart form on the access-statistics tab, but only after the reports password check
    ''' passes.
    ''' </summary>
    Private Sub strStat_Accessi_Click(sender As Object, e As EventArgs) Handles strStat_Accessi.Click
        If checkPwd(adm_pwd_reports) Then
            ApriFormChart("tAccessi")
        End If
    End Sub
    ''' <summary>
    ''' Creates the chart form and shows it modally on the requested tab. If construction throws an
    ''' ArithmeticException, it tries once more. Any other failure, or a second failure, shows an
    ''' error message instead.
    ''' </summary>
    Private Sub ApriFormChart(tabSel As String)
        ' verifica ESISTENZA FORM della pagina!!!
        Dim isOpen As Boolean = True
        Try
            frmChart1 = New frmChart
        Catch ex As ArithmeticException
            Try
                frmChart1 = New frmChart
            Catch ex_Ar As Exception
                isOpen = False
            End Try
        Catch ex As Exception
            isOpen = False
        End Try

        If isOpen Then
            frmChart1.tabSel = tabSel
            frmChart1.ShowDialog()
        Else
            MessageBox.Show("Avvio grafici fallito!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Opens the admin panel modally, gated by its own password flag.
    ''' </summary>
    Private Sub strAdminPanel_Click(sender As Object, e As EventArgs) Handles strAdminPanel.Click
        If checkPwd(adm_pwd_admPanel) Then
            frmAdmin1 = New frmAdmin
            frmAdmin1.ShowDialog()
        End If
    End Sub

    Private Sub listUtenti_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles listUtenti.ColumnClick

    End Sub

    ''' <summary>
    ''' Both sort-order radio buttons share this handler. The first change only enables the extra
    ''' list panel. Later changes reload the user list with the current selection.
    ''' </summary>
    Private Sub rIscrOrd_CheckedChanged(sender As Object, e As EventArgs) Handles rIscrOrdId.CheckedChanged, rIscrOrdNome.CheckedChanged
        If Not pIscrListExtra.Enabled Then
            pIscrListExtra.Enabled = True
        Else
            Call popolaUtenti(SEL_Utente)
        End If
    End Sub

    ''' <summary>
    ''' Opens the expired-subscriptions form, gated by the reports password flag.
    ''' </summary>
    Private Sub strStat_AbbScaduti_Click(sender As Object, e As EventArgs) Handles strStat_AbbScaduti.Click
        If checkPwd(adm_pwd_reports) Then
            frmAbbScaduti1 = New frmAbbScaduti
            frmAbbScaduti1.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Reads the settings row with Cod = 9 into the global flags and admin password. It returns
    ''' False if the row is missing or unreadable, since dr.Item then throws.
    ''' </summary>
    Friend Function leggiSet_AdmPanel() As Boolean
        ' lettura parametri SETTINGS in DB
        Dim dr = APP.Settings.dt_settings.AsEnumerable.FirstOrDefault(Function(x) x.Item("Cod") = 9)
        Try
            Dim s1 = dr.Item("Val1").ToString
            Dim s2 = dr.Item("Val2").ToString
            Dim s3 = dr.Item("Val3").ToString
            ' Val1 holds three one-character flags, in order: log saving, password in use, and
            ' backup at startup. A shorter string leaves those flags unchanged.
            If s1.Length >= 3 Then
                saveLogs = s1.Substring(0, 1).ToBool
                adm_usaPwd = s1.Substring(1, 1).ToBool
                startupBackup = s1.Substring(2, 1).ToBool
            End If
            ' The stored password is decoded by passing Val2 through cryptNum and then cryptStr.
            adm_pwd = cryptStr(cryptNum(s2), True)
            ' Val3 is a string of per-action flags, one character each, and needs at least 20
            ' characters. Position 7 is not read. Positions 8–10 cover subscriptions, 11–15
            ' enrolments and their items, and 16–19 terminals.
            If s3.Length >= 20 Then
                adm_pwd_avvio = s3.Substring(0, 1).ToBool
                adm_pwd_logsOp = s3.Substring(1, 1).ToBool
                adm_pwd_admPanel = s3.Substring(2, 1).ToBool
                adm_pwd_settings = s3.Substring(3, 1).ToBool
                adm_pwd_pag = s3.Substring(4, 1).ToBool
                adm_pwd_strut = s3.Substring(5, 1).ToBool
                adm_pwd_reports = s3.Substring(6, 1).ToBool

                adm_pwd_abb_new = s3.Substring(8, 1).ToBool
                adm_pwd_abb_edit = s3.Substring(9, 1).ToBool
                adm_pwd_abb_del = s3.Substring(10, 1).ToBool

                adm_pwd_iscr_new = s3.Substring(11, 1).ToBool
                adm_pwd_iscr_edit = s3.Substring(12, 1).ToBool
                adm_pwd_iscr_del = s3.Substring(13, 1).ToBool
                adm_pwd_iscr_newItems = s3.Substring(14, 1).ToBool
                adm_pwd_iscr_editItems = s3.Substring(15, 1).ToBool

                adm_pwd_let_new = s3.Substring(16, 1).ToBool
                adm_pwd_let_edit = s3.Substring(17, 1).ToBool
                adm_pwd_let_del = s3.Substring(18, 1).ToBool
                adm_pwd_let_aziona = s3.Substring(19, 1).ToBool
            End If
        Catch ex As Exception
            If DEBUG Then MessageBox.Show($"[Ex][Debug] lettura settings Cod=9 fallita!{NL}{NL}{ex.Message}",
                                          "Oops!",
                                          MessageBoxButtons.OK,
                                          MessageBoxIcon.Error)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' After the password check and a confirmation, the terminal is marked as not initialised by
    ''' setting Sync = 0. Only when that write succeeds does the UI update: the lock and
    ''' fingerprint-backup buttons are disabled, the status turns orange, and a terminal refresh is
    ''' forced.
    ''' </summary>
    Private Sub TermLock_Click(sender As Object, e As EventArgs) Handles TermLock.Click
        If checkPwd(adm_pwd_let_edit) Then
            If MessageBox.Show(
                "Il lettore verrà bloccato, non sarà più gestito da questo PC fino ad una nuova inizializzazione." & vbCrLf & vbCrLf & "Continuare?",
                "Confermare blocco..",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            Dim sret = ScriviQuery("UPDATE Lettori SET Sync = 0 WHERE ID = @idTerm",
                                   SEL_Term_ID)
            If sret Then
                If BackupFP.Visible Then
                    BackupFP.Enabled = False
                End If
                TermLock.Enabled = False
                lTermStato.Text = "NON INIZIALIZZATO"
                lTermStato.ForeColor = Color.DarkOrange
                forzaRefresh_Term = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the current admin password and whether it is enabled.
    ''' </summary>
    Private Sub dbgCheckPsw_Click(sender As Object, e As EventArgs) Handles dbgCheckPsw.Click
        MessageBox.Show("Password corrente: '" & adm_pwd & "'" & vbCrLf _
                        & "abilitata: " & adm_usaPwd,
                        "[DEBUG] Stato password",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' check richiesta PWD
    ''' </summary>
    Friend Function checkPwd(Optional richiedente As Boolean = True) As Boolean
        If Not adm_usaPwd Then Return True

        If adm_pwd.Length = 0 Then Return True
        If Not richiedente Then Return True

        Dim c1 = 0
        Do
            c1 += 1
            frmPwd1 = New frmPwd
            frmPwd1.numTry = c1
            Select Case frmPwd1.ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    Return True
                Case Windows.Forms.DialogResult.Cancel
                    Exit Do
                Case Else
            End Select
        Loop
        Return False
    End Function

    ''' <summary>
    ''' Shared by the three transport radio buttons. Only the controls for the checked transport are
    ''' enabled: COM port and baud rate for RS232, IP and port for LAN, and the USB network setup
    ''' button for USB.
    ''' </summary>
    Private Sub rTerm_CheckedChanged(sender As Object, e As EventArgs) Handles rTerm_RS232.CheckedChanged, rTerm_LAN.CheckedChanged, rTerm_USB.CheckedChanged
        lTermComPort.Enabled = rTerm_RS232.Checked
        lTermBRdesc.Enabled = rTerm_RS232.Checked
        lTerm_BR.Enabled = rTerm_RS232.Checked
        cTerm_ComPort.Enabled = rTerm_RS232.Checked

        labIp.Enabled = rTerm_LAN.Checked
        txTermIp.Enabled = rTerm_LAN.Checked
        labPorta.Enabled = rTerm_LAN.Checked
        nTermPorta.Enabled = rTerm_LAN.Checked

        bu_usb_net_set.Enabled = rTerm_USB.Checked

        ' Save and Cancel are enabled only while the terminal editor is visible, so changes made
        ' while the form is being filled do not mark it as edited.
        If groupLettore.Visible Then
            TermSalva.Enabled = True
            TermAnnulla.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' When the terminal type changes in the editor, the default port is preset: 2000 for CV types,
    ''' and 5010 with LAN forced for AV and AVCom types. RS232 is allowed only for BR40C, and USB
    ''' only for types in the AV list.
    ''' </summary>
    Private Sub cTermTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cTermTipo.SelectedIndexChanged
        If groupLettore.Visible Then
            Dim deviceType = CType(cTermTipo.SelectedItem.value, ts_devices)

            Select Case True

                Case devices_shared.devList_CV.Contains(deviceType)
                    nTermPorta.Value = 2000

                Case devices_shared.devList_AV.Contains(deviceType), devices_shared.devList_AVCom.Contains(deviceType)
                    nTermPorta.Value = 5010
                    rTerm_LAN.Checked = True

            End Select

            If deviceType = ts_devices.BR40C Then
                rTerm_RS232.Enabled = True
            Else
                rTerm_RS232.Enabled = False
            End If

            If devices_shared.devList_AV.Contains(deviceType) Then
                rTerm_USB.Enabled = True
            Else
                rTerm_USB.Enabled = False
            End If


            TermSalva.Enabled = True
            TermAnnulla.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Exports enrolled users with Stato below 2 to Excel, sorted by surname, name and ID. If the
    ''' query returns no rows, no save dialog opens.
    ''' </summary>
    Private Sub strStat_Iscritti_Click(sender As Object, e As EventArgs) Handles strStat_Iscritti.Click
        If checkPwd(adm_pwd_reports) Then
            ' query extra
            Dim dt1 = FillFromDA("SELECT Cognome, Nome, CodFiscale, Nascita, Sesso, ComuneNascita || ' (' || ProvNascita || ')' as ComuneNascita, 
                            Nazione as Nazionalita, Indirizzo, Cap, Citta, Prov, Tel1, Tel2, Email, Extra1 As InfoBlocco, Note1 As Appunti 
                            FROM Utenti
                            WHERE Stato < 2 ORDER BY Cognome, Nome, Id")

            Dim firstW = False
            Dim [cDate] As Integer = 0
            Dim cComNasc As Integer = 0

            ' crea elenco xlsx
            For Each Row As DataRow In dt1.Rows
                If Not firstW Then
                    ' aExport is indexed as (column, row), with the column names in row 0. ReDim
                    ' Preserve can only resize the last dimension, so rows must be the dimension
                    ' that grows.
                    ReDim aExport(dt1.Columns.Count - 1, 0)

                    For iC = 0 To dt1.Columns.Count - 1
                        aExport(iC, 0) = dt1.Columns(iC).ColumnName

                        If dt1.Columns(iC).ColumnName = "Nascita" Then [cDate] = iC
                        If dt1.Columns(iC).ColumnName = "ComuneNascita" Then cComNasc = iC
                    Next

                    firstW = True
                End If

                ' Se mantengo vettori, devo definire UBound + allargare di 1 x ogni RIGA!
                ReDim Preserve aExport(UBound(aExport, 1), UBound(aExport, 2) + 1)

                For iC = 0 To dt1.Columns.Count - 1
                    Dim tVal As String = Trim(Row(iC).ToString)
                    ' FORMATTA i dati senza modificare tabella sottostante!
                    If iC = [cDate] AndAlso IsDate(tVal) Then tVal = Format(CDate(tVal), "dd/MM/yyyy")
                    If iC = cComNasc AndAlso tVal = "()" Then tVal = ""
                    aExport(iC, UBound(aExport, 2)) = tVal
                Next
            Next

            If firstW Then
                ' The file is written in saveEXPORT_FileOk, which runs when the user confirms a
                ' file name.
                saveEXPORT = New SaveFileDialog
                saveEXPORT.DefaultExt = "xlsx"
                saveEXPORT.Filter = "Excel (.xlsx)| *.xlsx"
                saveEXPORT.Title = "Esportazione su file"
                saveEXPORT.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Chooses the writer from the dialog's DefaultExt, so only "xlsx" produces output. Any failure
    ''' shows the exception message.
    ''' </summary>
    Private Sub saveEXPORT_FileOk(sender As Object, e As CancelEventArgs) Handles saveEXPORT.FileOk
        Dim tipoDoc As String = saveEXPORT.DefaultExt.ToLower
        Select Case tipoDoc
            Case "xlsx"
                Try
                    ' An existing file is deleted first, so the package is written as a new file.
                    If System.IO.File.Exists(saveEXPORT.FileName) Then
                        System.IO.File.Delete(saveEXPORT.FileName)
                    End If

                    Dim pathDest = saveEXPORT.FileName

                    ' GENERA FILE DEFAULT EXCEL

                    ' crea objecte Excel
                    Dim objE As New OfficeOpenXml.ExcelPackage
                    Try
                        ' instanzia WorkBook
                        Dim wb1 As OfficeOpenXml.ExcelWorkbook = objE.Workbook
                        ' The worksheet is named after the file name without its extension:
                        ' "utenti.xlsx" gives a sheet called "utenti".
                        Dim nTab = IO.Path.GetFileName(pathDest)
                        nTab = nTab.Replace(IO.Path.GetExtension(pathDest), "")
                        Dim wks1 As OfficeOpenXml.ExcelWorksheet = wb1.Worksheets.Add(nTab)

                        ' saving array on worksheet
                        For iY = 0 To UBound(aExport, 2)
                            ' aExport is (column, row) and EPPlus cells are 1-based with (row,
                            ' column) order, so element (ix, iY) goes to cell (iY + 1, ix + 1).
                            For ix = 0 To UBound(aExport, 1)

                                ' ritorni a capo vanno rimossi
                                Dim valCH As String = Trim(aExport(ix, iY))
                                ' Carriage returns and line feeds are replaced by spaces so that
                                ' each value stays on one line.
                                If valCH.IndexOf(ChrW(13)) >= 0 Then valCH = valCH.Replace(vbCr, " ")
                                If valCH.IndexOf(ChrW(10)) >= 0 Then valCH = valCH.Replace(vbLf, " ")

                                ' imposta valore
                                With wks1.Cells(iY + 1, ix + 1)
                                    .Value = valCH

                                    ' ribilancia le colonne su MAX lunghezza
                                    Dim dimItem As Double = ReportGenerator.GetTextWidthExcel(valCH, .Style.Font, wks1.Row(iY + 1).Height) / 2
                                    If dimItem > wks1.Column(ix + 1).Width Then wks1.Column(ix + 1).Width = dimItem

                                    .Style.WrapText = True
                                    .Style.ShrinkToFit = True

                                    ' applica bordi
                                    .Style.Border.BorderAround(OfficeOpenXml.Style.ExcelBorderStyle.Thin)
                                End With

                            Next

                        Next


                        ' Row 1 holds the column headers from aExport row 0, and it is centred.
                        wks1.Row(1).Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Center

                        ' salva documento
                        objE.SaveAs(New IO.FileInfo(pathDest))

                        ' dispose EPPlus
                        objE.Dispose()
                        ' objE is set to Nothing after disposal, so the Finally block disposes it
                        ' only when an exception stopped the code before this point.
                        objE = Nothing
                    Finally
                        If objE IsNot Nothing Then objE.Dispose()
                    End Try

                    ' Tries to open the saved file with its associated program. If that fails, a
                    ' message shows the path instead.
                    Try
                        ' proviamo ad aprire direttamente il file dopo averlo salvato..
                        Process.Start(pathDest)
                    Catch
                        MessageBox.Show(pathDest & vbCrLf & vbCrLf & "Esportazione completata!", "Fatto!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Esportazione fallita!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

        End Select
    End Sub

    ''' <summary>
    ''' Opens the chart form on the subscriptions tab, gated by the reports password flag.
    ''' </summary>
    Private Sub strStat_Abbonamenti_Click(sender As Object, e As EventArgs) Handles strStat_Abbonamenti.Click
        If checkPwd(adm_pwd_reports) Then
            ApriFormChart("tAbb")
        End If
    End Sub

    ''' <summary>
    ''' Opens the chart form on the payments tab, gated by the reports password flag.
    ''' </summary>
    Private Sub strStat_Pagamenti_Click(sender As Object, e As EventArgs) Handles strStat_Pagamenti.Click
        If checkPwd(adm_pwd_reports) Then
            ApriFormChart("tIncassi")
        End If
    End Sub

    ''' <summary>
    ''' Shared by both fingerprint buttons. It runs only if the scanner is found and started, and
    ''' only acts when a user is selected. The main form is disabled while the scanner dialog is
    ''' open.
    ''' </summary>
    Private Sub User_regFP_Click(sender As Object, e As EventArgs) Handles User_regFP.Click, User_regFP_2.Click
        If CKT_AV_Bio.find_ubio AndAlso CKT_AV_Bio.start_ubio Then
            Me.Enabled = False
            If SEL_Utente.id > 0 Then
                Dim AVScan As New frm_AV_Scanner
                AVScan.id_user = SEL_Utente.id
                ' If the first finger is stored but the second is not, the scanner starts on
                ' finger 2.
                If SEL_Utente.bio.HasBio1 AndAlso Not SEL_Utente.bio.HasBio2 Then AVScan.finger_n = 2
                ' Only on OK are the user list flagged for refresh and the selected user's
                ' biometric data and fields reloaded.
                If AVScan.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ' refresh utenti
                    forzaRefresh_Utenti = True

                    ' refresh utente e campi, anche dati anagrafici
                    SEL_Utente.UpdateBio()
                    popolaUser_bio(SEL_Utente)
                End If
            End If
            Me.Enabled = True
        End If

    End Sub

End Class
