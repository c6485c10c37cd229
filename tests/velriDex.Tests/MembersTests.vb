Imports System.Drawing
Imports System.Reflection

' Jobs U1–U9 and U18: members list and panel, add / edit / delete / block, notes, photo, attachments, orphan folders.
<Collection("app")>
Public Class MembersTests
    Private Shared ReadOnly rnd As New Random
    ''' <summary>
    ''' The tag ("U1", six random digits, "x") starts every surname these tests create, keeping
    ''' their rows apart from other runs in the same database.
    ''' </summary>
    Private ReadOnly tag As String = "U1" & rnd.Next(100000, 999999).ToString & "x"
    ''' <summary>
    ''' The value is concatenated without Path.Combine, so the variable is expected to end with a
    ''' path separator.
    ''' </summary>
    Private Shared ReadOnly Iscritti As String = Environment.GetEnvironmentVariable("VELRIDEX_DATA") & "iscritti"

    ''' <summary>
    ''' Selects the members tab and drains leftover messages, so each test's TakeMessages sees only
    ''' its own.
    ''' </summary>
    Public Sub New(f As AppFixture)
        Ui(Sub() MainForm.tabWellness.SelectedTab = MainForm.tabUtenti)
        TakeMessages()
    End Sub

    Private Shared Function NewCard() As String
        ' The upper bound is exclusive, so cards always have eight digits and never start with
        ' zero. The zero-stripping checks therefore compare exact values.
        Return rnd.Next(10000000, 99999999).ToString
    End Function

    ' Fills the new-member panel as a user does and presses Salva; returns the messages shown.
    Private Function Add(cognome As String, nome As String, Optional card As String = "", Optional psw As String = "", Optional mail As String = "", Optional fresh As Boolean = True) As String
        Ui(Sub()
               If fresh Then
                   Click(MainForm, "UserAnnulla_Click")
                   Click(MainForm, "NewUser_Click")
               End If
               MainForm.txUserCognome.Text = cognome
               MainForm.txUserNome.Text = nome
               MainForm.txUserCard.Text = card
               MainForm.txUserPsw.Text = psw
               MainForm.txUserMail.Text = mail
               Click(MainForm, "UserSalva_Click")
           End Sub)
        Return TakeMessages()
    End Function

    Private Function IdOf(cognome As String) As Long
        ' Deleted rows (Stato 2) are skipped. CLng of a missing value gives 0.
        Return CLng(Scalar("SELECT ID FROM Utenti WHERE Cognome = @p0 AND Stato <> 2", cognome))
    End Function

    ' Selects the member's row in the list (the list is reloaded first, as the search box does).
    Private Sub Pick(id As Long)
        Ui(Sub()
               MainForm.txUtenti_Cerca.Text = ""
               MainForm.popolaUtenti()
               MainForm.listUtenti.Items(id.ToString).Selected = True
           End Sub)
    End Sub

    ''' <summary>
    ''' The member gets a random card unless one is given, and is then selected so the panel shows
    ''' it.
    ''' </summary>
    Private Function Member(suffix As String, Optional card As String = Nothing) As Long
        Add(tag & suffix, "Nome" & suffix, If(card, NewCard()))
        Dim id = IdOf(tag & suffix)
        Pick(id)
        Return id
    End Function

    ' Answers the next file dialog with the given file; records its title.
    Private dialogTitle As String
    Private Sub ChooseFile(file As String)
        ' Through the private owner field the handler reaches the FileDialog behind the form. It
        ' types the path into the dialog's private fileNameComboBox and presses the accept button
        ' as a user would.
        OnForm("DialogForm") = Sub(f)
                                   dialogTitle = f.Text
                                   Dim dlg = f.GetType.GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
                                   Dim box = CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg), ComboBox)
                                   box.Text = file
                                   CType(f.AcceptButton, Button).PerformClick()
                               End Sub
    End Sub

    Private Function TempFile(name As String, bytes As Long) As String
        Dim p = Path.Combine(Root, name)
        Using fs = File.Create(p)
            ' SetLength gives the file exactly the requested size, which the size-limit checks
            ' need byte for byte.
            fs.SetLength(bytes)
        End Using
        Return p
    End Function

    ''' <summary>
    ''' Writes a plain PNG of the given size. The photo checks look only at the saved dimensions.
    ''' </summary>
    Private Function Picture(name As String, w As Integer, h As Integer) As String
        Dim p = Path.Combine(Root, name)
        Using b As New Bitmap(w, h)
            Using g = Graphics.FromImage(b)
                g.Clear(Color.SteelBlue)
            End Using
            b.Save(p, Imaging.ImageFormat.Png)
        End Using
        Return p
    End Function

    <Fact>
    Public Sub U1_SearchListsMembersAndThePanelShowsEnrolmentCertificateSubscriptionsAndBalance()
        Dim c1 = NewCard()
        Add(tag & "Verdi", "Anna", c1, mail:="anna." & tag & "@example.com")
        Add(tag & "Verdi", "Bruno", NewCard())
        Add(tag & "Bianchi", "Carla", NewCard())
        ' Counts every member that is not deleted. The list's count label reads "<shown> di
        ' <total>".
        Dim total = CLng(Scalar("SELECT COUNT(*) FROM Utenti WHERE Stato <> 2"))
        ' Setting the search text refilters the list. The result holds the name column of each
        ' shown row, then "|" and the count label.
        Dim search = Function(s As String) Ui(Function()
                                                   MainForm.txUtenti_Cerca.Text = s
                                                   Return String.Join(",", MainForm.listUtenti.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text)) & "|" & MainForm.lIscrTot.Text
                                               End Function)
        ' The search ignores case, since lower-case "verdi" finds both Verdi members.
        Assert.Equal($"{tag}Verdi Anna,{tag}Verdi Bruno|2 di {total}", search(tag & "verdi"))
        Assert.Equal($"{tag}Verdi Anna|1 di {total}", search("anna." & tag))
        ' A card padded with leading zeros to ten digits still finds its member.
        Assert.Equal($"{tag}Verdi Anna|1 di {total}", search(c1.PadLeft(10, "0"c)))
        Assert.Equal($"|0 di {total}", search(tag & "nessuno"))

        Dim id = IdOf(tag & "Verdi")
        ' The member gets a valid enrolment of 50, a certificate that expired yesterday, and a
        ' subscription of 100 with 30 paid.
        Query("INSERT INTO Iscrizioni (idUser, DataInizio, DataFine, Importo, Stato) VALUES (@p0, @p1, @p2, 50, 1)", id, Today.AddDays(-5), Today.AddDays(30))
        Query("INSERT INTO Certificati (idUser, Descrizione, DataPresentazione, DataScadenza) VALUES (@p0, 'Agonistico', @p1, @p2)", id, Today.AddYears(-1), Today.AddDays(-1))
        Query("INSERT INTO Abbonamenti (Descrizione, Val_misura, Val_qnt) VALUES (@p0, 2, 1)", tag & "Mensile")
        Dim abb = Scalar("SELECT ID FROM Abbonamenti WHERE Descrizione = @p0", tag & "Mensile")
        Query("INSERT INTO Link_UserAbb (idUser, idAbb, DataInizio, DataFine, Importo) VALUES (@p0, @p1, @p2, @p3, 100)", id, abb, Today.AddDays(-5), Today.AddDays(25))
        Dim link = Scalar("SELECT ID FROM Link_UserAbb WHERE idAbb = @p0", abb)
        Query("INSERT INTO Pagamenti (idUser, idOggetto, CosaPag, DataPag, Importo, Stato) VALUES (@p0, @p1, 1, @p2, 30, 1)", id, link, Today)
        Pick(id)
        Ui(Sub()
               Assert.Equal($"{tag.ToUpper}VERDI ANNA", MainForm.lab_pUtente.Text)
               Assert.Equal("Anna", MainForm.txUserNome.Text)
               Assert.Equal("VALIDA al " & Today.AddDays(30).ToString("dd/MM/yyyy"), MainForm.labUser_Iscr.Text)
               Assert.Equal("NON VALIDO", MainForm.labUtente_certificato.Text)
               Assert.Equal("Scaduto il " & Today.AddDays(-1).ToString("dd/MM/yyyy"), MainForm.labCertScadenza.Text)
               Assert.Equal(tag & "Mensile", MainForm.listUser_Abb.Items(0).Text)
               ' The amount owed is the unpaid enrolment plus the rest of the subscription: 50 +
               ' (100 - 30) = 120.
               Assert.Equal($"In sospeso: {valuta.Selected} 120", MainForm.lab_UserImportoSospeso.Text)
               Assert.True(MainForm.lab_UserImportoSospeso.Visible)
               Assert.Equal("0 FILE", MainForm.labUtente_FileAllegati.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub U2_AddMemberStoresItStripsZerosAndCreatesItsFolders()
        Dim card = NewCard()
        ' Zeros are stripped from both ends. "000" + card is stored as card, and "00450" as "45".
        ' The member's Pic and Allegati folders are created.
        Assert.Equal("", Add(tag & "Neri", "Luca", "000" & card, "00450", "luca@example.com"))
        Dim r = Query("SELECT * FROM Utenti WHERE Cognome = @p0", tag & "Neri").Rows(0)
        Assert.Equal({"Luca", card, "45", "luca@example.com", "1"}, {r("Nome"), r("Card"), r("Psw"), r("Email"), r("Stato")}.Select(Function(x) x.ToString))
        Assert.True(Directory.Exists(Path.Combine(Iscritti, r("ID").ToString, "Pic")))
        Assert.True(Directory.Exists(Path.Combine(Iscritti, r("ID").ToString, "Allegati")))
        Ui(Sub()
               Assert.Equal(r("ID").ToString, MainForm.listUtenti.SelectedItems(0).Name)
               Assert.Equal($"{tag.ToUpper}NERI LUCA", MainForm.lab_pUtente.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub U2_AddMemberChecksEveryFieldAndDuplicatesAndOffersARandomPin()
        Dim taken = NewCard()
        Add(tag & "Gialli", "Primo", taken, "7351")
        Dim who = $"{IdOf(tag & "Gialli")} - {tag}Gialli Primo"
        Dim c = tag & "Rosa"
        ' A surname of spaces counts as empty. Each refused save leaves the panel filled for the
        ' next attempt.
        Assert.Equal("Campo 'COGNOME' non compilato!", Add("  ", "Sara"))
        Assert.Equal("Campo 'NOME' non compilato!", Add(c, "", fresh:=False))
        Assert.Equal("L'email inserita non è valida!", Add(c, "Sara", mail:="sara@", fresh:=False))
        Assert.Equal("Campo 'TESSERA' può contenere solo valori numerici!", Add(c, "Sara", "12a", fresh:=False))
        Assert.Equal("Campo 'PASSWORD' può contenere solo valori numerici!", Add(c, "Sara", psw:="9x", fresh:=False))
        ' The duplicate check compares the stripped value, so "0" + taken matches. The message
        ' names the owner as "ID - Surname Name".
        Assert.Equal($"{taken}{NL}{NL}La tessera inserita è già in uso da:{NL}{NL}{who}", Add(c, "Sara", "0" & taken, fresh:=False))
        ' "073510" strips to 7351, which the first member already has as a password.
        Assert.Equal($"7351{vbCrLf}{vbCrLf}La password inserita è già in uso da:{vbCrLf}{vbCrLf}{who}", Add(c, "Sara", psw:="073510", fresh:=False))
        ' None of the refused attempts stored a row.
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM Utenti WHERE Cognome = @p0", c)))
        Answers.Enqueue("Yes")
        ' A card and password made only of zeros are empty after stripping. The app then offers a
        ' random password, and Yes accepts it.
        Assert.StartsWith("Inserire un valore casuale per 'Password' ?", Add(c, "Sara", "000", "00", fresh:=False))
        ' The random password has six digits. The first and last are 1–8 and the middle ones 0–8.
        Assert.Matches("^[1-8][0-8]{4}[1-8]$", Scalar("SELECT Psw FROM Utenti WHERE Cognome = @p0", c).ToString)
        ' With no reply queued, the member is still saved, with card and password both empty.
        Assert.StartsWith("Inserire un valore casuale", Add(tag & "Lilla", "Noemi"))
        Assert.Equal({"", ""}, Query("SELECT Card, Psw FROM Utenti WHERE Cognome = @p0", tag & "Lilla").Rows(0).ItemArray.Select(Function(x) x.ToString))
    End Sub

    <Fact>
    Public Sub U3_EditMemberUpdatesItsRowKeepsItsOwnCardAndRefusesAnother()
        Dim other = NewCard()
        ' Another member holds this card, so the later edit must be refused.
        Member("Blu", other)
        Dim id = Member("Viola")
        Dim card = Scalar("SELECT Card FROM Utenti WHERE ID = @p0", id).ToString
        Ui(Sub()
               MainForm.txUserNome.Text = "Giulia"
               MainForm.txUserTel1.Text = "0612345"
               ' Editing fields enables Salva.
               Assert.True(MainForm.UserSalva.Enabled)
               Click(MainForm, "UserSalva_Click")
           End Sub)
        Assert.Equal("", TakeMessages())
        Dim r = Query("SELECT Nome, Tel1, Card FROM Utenti WHERE ID = @p0", id).Rows(0)
        Assert.Equal({"Giulia", "0612345", card}, r.ItemArray.Select(Function(x) x.ToString))
        Ui(Sub() Assert.Equal(tag & "Viola Giulia", MainForm.listUtenti.SelectedItems(0).SubItems(2).Text))
        Ui(Sub()
               ' Taking another member's card is refused and the stored card stays. Annulla then
               ' restores the panel and SEL_Utente to the member's own card.
               MainForm.txUserCard.Text = other
               Click(MainForm, "UserSalva_Click")
           End Sub)
        Assert.Contains("La tessera inserita è già in uso da:", TakeMessages())
        Assert.Equal(card, Scalar("SELECT Card FROM Utenti WHERE ID = @p0", id).ToString)
        Ui(Sub() Click(MainForm, "UserAnnulla_Click"))
        Assert.Equal({card, card}, Ui(Function() {MainForm.txUserCard.Text, MainForm.SEL_Utente.card}))
    End Sub

    <Fact>
    Public Sub U4_DeleteMemberAfterConfirmationRemovesItsRowSubscriptionsAndFolder()
        Dim card = NewCard()
        Dim id = Member("Grigi", card)
        Query("INSERT INTO Abbonamenti (Descrizione) VALUES (@p0)", tag & "Annuale")
        Query("INSERT INTO Link_UserAbb (idUser, idAbb, DataInizio, DataFine, Importo) VALUES (@p0, (SELECT ID FROM Abbonamenti WHERE Descrizione = @p1), @p2, @p2, 10)", id, tag & "Annuale", Today)
        Dim link = Scalar("SELECT ID FROM Link_UserAbb WHERE idUser = @p0", id)
        Query("INSERT INTO Pagamenti (idUser, idOggetto, CosaPag, DataPag, Importo, Stato) VALUES (@p0, @p1, 1, @p2, 10, 1)", id, link, Today)
        Pick(id)
        ' With no reply queued, the confirmation does not delete, and the member stays at Stato 1.
        Ui(Sub() Click(MainForm, "DelUser_Click"))
        Assert.Equal($"{tag}Grigi NomeGrigi [{id}] sta per essere cancellato.{NL}{NL}Continuare?", TakeMessages())
        Assert.Equal(1L, CLng(Scalar("SELECT Stato FROM Utenti WHERE ID = @p0", id)))
        Answers.Enqueue("Yes")
        Ui(Sub() Click(MainForm, "DelUser_Click"))
        ' Deleting marks the member, its subscription and that subscription's payment Stato 2, and
        ' removes the member's folder.
        Assert.Equal(2L, CLng(Scalar("SELECT Stato FROM Utenti WHERE ID = @p0", id)))
        Assert.Equal(2L, CLng(Scalar("SELECT Stato FROM Link_UserAbb WHERE ID = @p0", link)))
        Assert.Equal(2L, CLng(Scalar("SELECT Stato FROM Pagamenti WHERE idOggetto = @p0 AND CosaPag = 1", link)))
        Assert.False(Directory.Exists(Path.Combine(Iscritti, id.ToString)))
        Ui(Sub() Assert.False(MainForm.listUtenti.Items.ContainsKey(id.ToString)))
        TakeMessages()
        ' A deleted member's card can be given to a new member.
        Assert.Equal("", Add(tag & "Riuso", "Card", card))
    End Sub

    <Fact>
    Public Sub U5_BlockWithAReasonThenUnblock()
        Dim id = Member("Arancio")
        ' Yes confirms blocking. Then the reason form gets the text in its first TextBox and
        ' presses OK, or Cancel when reason is Nothing.
        Dim block = Sub(reason As String)
                        Answers.Enqueue("Yes")
                        OnForm("Form") = Sub(f)
                                             f.Controls.OfType(Of TextBox).First.Text = reason
                                             CType(If(reason Is Nothing, f.CancelButton, f.AcceptButton), Button).PerformClick()
                                         End Sub
                        Ui(Sub() Click(MainForm, "UserBlocca_Click"))
                    End Sub
        block("Quota non pagata")
        Assert.Equal({"0", "Quota non pagata"}, Query("SELECT Stato, Extra1 FROM Utenti WHERE ID = @p0", id).Rows(0).ItemArray.Select(Function(x) x.ToString))
        Ui(Sub()
               Assert.Equal($"{tag.ToUpper}ARANCIO NOMEARANCIO - UTENTE BLOCCATO!! (Quota non pagata)", MainForm.lab_pUtente.Text)
               Assert.Equal("Bloccato", MainForm.listUtenti.Items(id.ToString).SubItems(3).Text)
               Assert.Equal("Sblocca!", MainForm.UserBlocca.Text)
           End Sub)
        ' Answering No to unblocking leaves the member at Stato 0.
        Answers.Enqueue("No")
        Ui(Sub() Click(MainForm, "UserBlocca_Click"))
        Assert.Equal(0L, CLng(Scalar("SELECT Stato FROM Utenti WHERE ID = @p0", id)))
        Answers.Enqueue("Yes")
        Ui(Sub() Click(MainForm, "UserBlocca_Click"))
        Assert.Equal({"1", ""}, Query("SELECT Stato, Extra1 FROM Utenti WHERE ID = @p0", id).Rows(0).ItemArray.Select(Function(x) x.ToString))
        Ui(Sub() Assert.Equal("Blocca!", MainForm.UserBlocca.Text))
        ' Cancelling the reason still blocks the member, with an empty Extra1 and no reason after
        ' the label.
        block(Nothing)
        Assert.Equal({"0", ""}, Query("SELECT Stato, Extra1 FROM Utenti WHERE ID = @p0", id).Rows(0).ItemArray.Select(Function(x) x.ToString))
        Ui(Sub() Assert.EndsWith(" - UTENTE BLOCCATO!!", MainForm.lab_pUtente.Text))
    End Sub

    <Fact>
    Public Sub U6_NotesAreSavedAndMarkTheButton()
        Dim id = Member("Celeste")
        Dim note = Sub(text As String)
                       OnForm("frmUserNote") = Sub(f)
                                                   Ctl(Of TextBox)(f, "txNote").Text = text
                                                   Click(f, "Salva_Click")
                                               End Sub
                       Ui(Sub() Click(MainForm, "UserNote_Click"))
                   End Sub
        note("Allergia al lattice" & vbCrLf & "Preferisce la sera")
        Assert.Equal("Allergia al lattice" & vbCrLf & "Preferisce la sera", Scalar("SELECT Note1 FROM Utenti WHERE ID = @p0", id))
        Ui(Sub() Assert.True(MainForm.UserNote.Font.Bold))
        ' A note of spaces is stored as it is, but the button goes back to normal weight, so bold
        ' marks only a non-blank note.
        note("  ")
        Assert.Equal("  ", Scalar("SELECT Note1 FROM Utenti WHERE ID = @p0", id))
        Ui(Sub() Assert.False(MainForm.UserNote.Font.Bold))
    End Sub

    <Fact>
    Public Sub U7_PhotoFromFileIsResizedSavedAndTheOldOneKept()
        Dim id = Member("Ocra")
        Dim pic = Path.Combine(Iscritti, id.ToString, "Pic")
        ChooseFile(Picture(tag & "a.png", 800, 600))
        Ui(Sub() Click(MainForm, "UserFotoFile_Click"))
        Assert.Equal("", TakeMessages())
        Using b As New Bitmap(Path.Combine(pic, "foto.bmp"))
            ' The photo is scaled to fit 500 pixels, keeping its ratio: 800x600 becomes 500x375.
            Assert.Equal(New Size(500, 375), b.Size)
        End Using
        ChooseFile(Picture(tag & "b.png", 300, 600))
        Ui(Sub() Click(MainForm, "UserFotoFile_Click"))
        ' The previous photo is kept as old_1.bmp. The 300x600 picture becomes 250x500, since its
        ' height is the longer side.
        Assert.Equal({"foto.bmp", "old_1.bmp"}, Directory.GetFiles(pic).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Ui(Sub() Assert.Equal(New Size(250, 500), MainForm.pictCapture.Image.Size))
        ' A file of exactly 5 MiB is refused, so a photo must be smaller than that.
        ChooseFile(TempFile(tag & "big.jpg", 5 * 1024 * 1024))
        Ui(Sub() Click(MainForm, "UserFotoFile_Click"))
        Assert.Equal("Selezionare un file più piccolo (max 5 MByte)", TakeMessages())
        ' Reselecting the member shows the last saved photo, not the refused file.
        Pick(id)
        Ui(Sub() Assert.Equal(New Size(250, 500), MainForm.pictCapture.Image.Size))
    End Sub

    <Fact>
    Public Sub U8_PhotoFromTheWebcam()
        Dim id = Member("Indaco")
        Dim cam = Path.Combine(Environment.GetEnvironmentVariable("VELRIDEX_DEVICES"), "webcam.png")
        Directory.CreateDirectory(Path.GetDirectoryName(cam))
        ' Without webcam.png the app reports that no webcam was found.
        File.Delete(cam)
        Ui(Sub() Click(MainForm, "UserFotoWebCam_Click"))
        Assert.Equal("Nessuna webcam rilevata!", TakeMessages())
        File.Copy(Picture(tag & "cam.png", 640, 480), cam)
        ' With the image present, pressing Scatta saves it scaled from 640x480 to 500x375, like a
        ' photo from file.
        OnForm("frmWebcam") = Sub(f) Click(f, "Scatta_Click")
        Ui(Sub() Click(MainForm, "UserFotoWebCam_Click"))
        File.Delete(cam)
        Using b As New Bitmap(Path.Combine(Iscritti, id.ToString, "Pic", "foto.bmp"))
            Assert.Equal(New Size(500, 375), b.Size)
        End Using
        Ui(Sub() Assert.Equal(New Size(500, 375), MainForm.pictCapture.Image.Size))
    End Sub

    <Fact>
    Public Sub U9_AttachmentsAreCopiedCountedAndCheckedForSizeAndDuplicates()
        Dim id = Member("Ambra")
        Dim dir = Path.Combine(Iscritti, id.ToString, "Allegati")
        Dim doc = Path.Combine(Root, tag & "referto.txt")
        File.WriteAllText(doc, "uno")
        ChooseFile(doc)
        Ui(Sub() Click(MainForm, "labUtente_FileAllegati_Click"))
        ' Opening the dialog from the attachments label titles it with the member's name in
        ' capitals and "Allega File".
        Assert.Equal($"{tag.ToUpper}AMBRA NOMEAMBRA - Allega File", dialogTitle)
        Assert.Equal($"{tag}referto.txt{vbCrLf}{vbCrLf}Allegato inserito correttamente!", TakeMessages())
        Ui(Sub() Assert.Equal("1 FILE", MainForm.labUtente_FileAllegati.Text))
        File.WriteAllText(doc, "due")
        ChooseFile(doc)
        ' A second file with the same name brings up a question. With no Yes queued, the first
        ' copy ("uno") stays.
        Ui(Sub() Click(MainForm, "UserCertAllega_Click"))
        Assert.Equal("Esiste già un file allegato con lo stesso nome. Sovrascrivere?", TakeMessages())
        Assert.Equal("uno", File.ReadAllText(Path.Combine(dir, tag & "referto.txt")))
        Answers.Enqueue("Yes")
        ChooseFile(doc)
        Ui(Sub() Click(MainForm, "UserCertAllega_Click"))
        Assert.Contains("Allega Certificazione", dialogTitle)
        Assert.Equal("due", File.ReadAllText(Path.Combine(dir, tag & "referto.txt")))
        ' A file of exactly 10 MiB is accepted and one byte more is refused, leaving two
        ' attachments.
        ChooseFile(TempFile(tag & "ok.pdf", 10 * 1024 * 1024))
        Ui(Sub() Click(MainForm, "user_allegatiAdd_Click"))
        ChooseFile(TempFile(tag & "big.pdf", 10 * 1024 * 1024 + 1))
        Ui(Sub() Click(MainForm, "user_allegatiAdd_Click"))
        Assert.EndsWith("La dimensione del file  non deve superare i 10 MByte", TakeMessages())
        Assert.Equal(2, Directory.GetFiles(dir).Length)
        Ui(Sub() Assert.Equal("2 FILE", MainForm.labUtente_FileAllegati.Text))
    End Sub

    <Fact>
    Public Sub U18_OrphanMemberFoldersAreDeletedAndMembersFoldersKept()
        Dim id = Member("Rame")
        Dim deletedId = Member("Stagno")
        ' Deleting the second member keeps its ID in Utenti with Stato 2. Its folder is recreated
        ' below to show that such folders are kept.
        Answers.Enqueue("Yes")
        Ui(Sub() Click(MainForm, "DelUser_Click"))
        TakeMessages()
        Dim deleted = Directory.CreateDirectory(Path.Combine(Iscritti, deletedId.ToString)).FullName
        ' An unused numeric folder and a folder named by text are both orphans: neither matches a
        ' member row.
        Dim orphan = Directory.CreateDirectory(Path.Combine(Iscritti, (900000000 + rnd.Next(1000000)).ToString, "Pic")).Parent.FullName
        Dim named = Directory.CreateDirectory(Path.Combine(Iscritti, tag & "copia")).FullName
        ' The first run, with no Yes queued, only warns and deletes nothing.
        Ui(Sub() Click(MainForm, "strumenti_puliziaCartelle_Click"))
        Assert.StartsWith("Tutte le cartelle create manualmente", TakeMessages())
        Assert.True(Directory.Exists(orphan))
        Answers.Enqueue("Yes")
        ' After Yes, both orphans are removed. The folders of the deleted member and the live
        ' member stay.
        Ui(Sub() Click(MainForm, "strumenti_puliziaCartelle_Click"))
        Assert.False(Directory.Exists(orphan))
        Assert.False(Directory.Exists(named))
        Assert.True(Directory.Exists(deleted))
        Assert.True(Directory.Exists(Path.Combine(Iscritti, id.ToString, "Pic")))
    End Sub
End Class
