' Loads four settings groups (pop-up, screen, opening hours, receipt numbering) from the SQLite
' Settings table, plus the list of readers, into the form's controls, and writes them back on
' save. The four time pickers keep each other in order through their ValueChanged handlers. Each
' handler ends by calling scriviOre, which refreshes the range labels and sets orariOK, and Salva
' refuses to save while that flag is false or the pickers are out of order. Saving issues one
' UPDATE per settings code, copies the new values into the running frmMain, frmPopUp1 and
' frmScreen1 instances, and reloads APP.Settings.
Imports System.Data.SQLite
Imports ToolKit.CreateBAK
Imports ToolKit.extensions
Imports ToolKit.CSV
Imports ToolKit.TXT
Imports System.Security
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions

Public Class frmSettings
    ''' <summary>
    ''' Per-character flag string for the screen settings: Load reads positions 0 to 6 into
    ''' checkboxes, and Salva rebuilds those seven and keeps everything from index 7 unchanged, so
    ''' the stored value must be at least seven characters long.
    ''' </summary>
    Private strScreen As String = "0000000000000000"
    ''' <summary>
    ''' Set only by scriviOre; Salva rejects the save while it is False.
    ''' </summary>
    Friend orariOK As Boolean = False
    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim dtSettings As DataTable
        Dim dtGen As DataTable
        Using cn As SQLiteConnection = NewCN()

            APP.Settings.Load(cn)

            dtSettings = APP.Settings.dt_settings

            dtGen = FillFromDA("SELECT * FROM Lettori WHERE Stato <> 2", cn)
        End Using

        ' The row with Cod 1 must exist, because dr is used without a Nothing check; the same
        ' holds for Cod 7, 8 and 10 below.
        Dim dr As DataRow = dtSettings.AsEnumerable.Where(Function(x) x("Cod") = 1).FirstOrDefault

        ckPopUp_abilita.Checked = dr("Val1").ToString.ToBool
        ckPopUp_Nome.Checked = dr("Val2").ToString.ToBool
        ckPopUp_Abb.Checked = dr("Val3").ToString.ToBool
        ckPopUp_iscr.Checked = dr("Val4").ToString.ToBool
        ckPopUp_cert.Checked = dr("Val5").ToString.ToBool
        ckPopUp_term.Checked = dr("Val6").ToString.ToBool
        nPopupRitardo.Value = CInt(dr("Val7")).ToString
        nPopupDurata.Value = CInt(dr("Val8")).ToString

        '======================================================================

        dr = dtSettings.AsEnumerable.Where(Function(x) x("Cod") = 7).FirstOrDefault

        ' Each character is converted separately with ToBool, in the same order Salva uses when
        ' writing the string back.
        strScreen = dr("Val1").ToString

        ckScreen_abilita.Checked = (strScreen.Substring(0, 1)).ToBool
        ckScreen_msgNome.Checked = (strScreen.Substring(1, 1)).ToBool
        ckScreen_abb.Checked = (strScreen.Substring(2, 1)).ToBool
        ckScreen_iscr.Checked = (strScreen.Substring(3, 1)).ToBool
        ckScreen_cert.Checked = (strScreen.Substring(4, 1)).ToBool
        ckScreen_custom.Checked = (strScreen.Substring(5, 1)).ToBool
        ckScreen_logo.Checked = (strScreen.Substring(6, 1)).ToBool

        nScreenDelay.Value = CInt(dr("Val2")).ToString

        ' Stored reader ID, used only to preselect the matching entry in the reader list below.
        Dim l As Short = CInt(dr("Val3")).ToString

        txScreenMsgUser.Text = dr("Val4").ToString
        txScreenCustom.Text = dr("Val5").ToString
        txColor.Text = dr("Val6").ToString


        ' Index 0 is a placeholder, and Salva saves reader 0 while it stays selected; the
        ' following entries are built as "ID.Descrizione", which Salva parses back.
        cScreen_lettore.Items.Add("Selezionare un elemento")
        cScreen_lettore.SelectedIndex = 0
        ' Only readers whose Stato is not 2 are listed, so a stored ID that is not among them
        ' leaves the placeholder selected.
        For Each row As DataRow In dtGen.Rows()
            cScreen_lettore.Items.Add(row("ID").ToString & "." & row("Descrizione").ToString)
            If l = CShort(row("ID")) Then cScreen_lettore.SelectedIndex = cScreen_lettore.Items.Count - 1
        Next

        dr = dtSettings.AsEnumerable.Where(Function(x) x("Cod") = 8).FirstOrDefault

        ' Seven digits, one per day from Monday (Lun) to Sunday (Dom), each read through CInt and
        ' then ToBool.
        Dim strOrari As String = dr("Val1")


        ckOrLun.Checked = CInt((strOrari.Substring(0, 1))).ToBool
        ckOrMar.Checked = CInt((strOrari.Substring(1, 1))).ToBool
        ckOrMer.Checked = CInt((strOrari.Substring(2, 1))).ToBool
        ckOrGio.Checked = CInt((strOrari.Substring(3, 1))).ToBool
        ckOrVen.Checked = CInt((strOrari.Substring(4, 1))).ToBool
        ckOrSab.Checked = CInt((strOrari.Substring(5, 1))).ToBool
        ckOrDom.Checked = CInt((strOrari.Substring(6, 1))).ToBool

        ' Refilled by each scriviHM call; element 0 is read as hours and element 1 as minutes.
        Dim arrOrari() As String = Nothing

        ' sistema tutti gli orari
        Call scriviHM(dr("Val2").ToString, arrOrari)

        ' mattino
        dMat.Value = Today.AddHours(CInt(arrOrari(0))).AddMinutes(CInt(arrOrari(1)))
        ' The picker is enabled only after its value is set, because its ValueChanged handler does
        ' nothing while the picker is disabled, so loading does not trigger the cross-adjustments
        ' between pickers.
        dMat.Enabled = True

        Call scriviHM(dr("Val3").ToString, arrOrari)

        dPom.Value = Today.AddHours(CInt(arrOrari(0))).AddMinutes(CInt(arrOrari(1)))
        dPom.Enabled = True

        Call scriviHM(dr("Val4").ToString, arrOrari)

        dSera.Value = Today.AddHours(CInt(arrOrari(0))).AddMinutes(CInt(arrOrari(1)))
        dSera.Enabled = True

        Call scriviHM(dr("Val5").ToString, arrOrari)

        dChiusura.Value = Today.AddHours(CInt(arrOrari(0))).AddMinutes(CInt(arrOrari(1)))
        dChiusura.Enabled = True

        dr = dtSettings.AsEnumerable.Where(Function(x) x("Cod") = 10).FirstOrDefault

        ' Val1 is 1 for continuous and 2 for annual numbering; any other value leaves both buttons
        ' unchecked.
        Rb_ricevute_continue.Checked = dr("Val1") = 1
        Rb_ricevute_annuali.Checked = dr("Val1") = 2

        dtSettings.Dispose()
        dtGen.Dispose()

        ' Fills the range labels and sets orariOK, so the stored hours can be saved again without
        ' any edits.
        Call scriviOre()

    End Sub

    Private Sub ckPopUp_abilita_CheckedChanged(sender As Object, e As EventArgs) Handles ckPopUp_abilita.CheckedChanged

        groupPopUp.Enabled = ckPopUp_abilita.Checked

    End Sub

    Private Sub Annulla_Click(sender As Object, e As EventArgs) Handles Annulla.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The hours must satisfy morning &lt; afternoon &lt; evening &lt;= closing; evening may equal
    ''' closing.
    ''' </summary>
    Private Sub Salva_Click(sender As Object, e As EventArgs) Handles Salva.Click

        ' salva

        If Not orariOK Or _
            dMat.Value >= dPom.Value Or _
            dPom.Value >= dSera.Value Or _
            dSera.Value > dChiusura.Value Then
            MessageBox.Show("Gli orari inseriti non sono validi", "Verificare fasce orarie", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tSettings.SelectedTab = tOrari
            Exit Sub
        End If

        Using cn As SQLiteConnection = NewCN()

            Dim modificaOrari As Boolean = False
            ' Concatenates the ToInt of each day checkbox, Monday first, in the same order that
            ' Load reads them.
            Dim strOrari As String = CStr(ckOrLun.Checked.ToInt) & CStr(ckOrMar.Checked.ToInt) & CStr(ckOrMer.Checked.ToInt) & CStr(ckOrGio.Checked.ToInt) & CStr(ckOrVen.Checked.ToInt) & CStr(ckOrSab.Checked.ToInt) & CStr(ckOrDom.Checked.ToInt)
            ' stringa vuota: tutti i giorni aperti
            If strOrari.Length <> 7 Then strOrari = "0000000"

            ' Controlla orari
            Dim dt As DataTable = FillFromDA("SELECT Val1, Val2, Val3, Val4, Val5 FROM Settings WHERE Cod = 8 LIMIT 1", cn)
            ' If no row with Cod 8 exists, modificaOrari stays False and the hours are not
            ' written.
            If dt.Rows.Count = 1 Then
                With dt.Rows(0)
                    ' A change in the days string already forces the update, so the four times are
                    ' only compared when the days are unchanged.
                    If .Item(0) <> strOrari Then
                        modificaOrari = True
                    Else
                        ' mattino
                        Dim arrOrari() As String = Nothing
                        Call scriviHM(.Item(1), arrOrari)
                        ' Hour and minute are compared separately against the picker, so a time
                        ' that differs only in minutes still counts as a change.
                        If CInt(arrOrari(0)) <> dMat.Value.Hour Or _
                            CInt(arrOrari(1)) <> dMat.Value.Minute Then
                            modificaOrari = True
                        End If

                        ' pomeriggio
                        Call scriviHM(.Item(2), arrOrari)
                        If CInt(arrOrari(0)) <> dPom.Value.Hour Or _
                            CInt(arrOrari(1)) <> dPom.Value.Minute Then
                            modificaOrari = True
                        End If

                        ' sera
                        Call scriviHM(.Item(3), arrOrari)
                        If CInt(arrOrari(0)) <> dSera.Value.Hour Or _
                            CInt(arrOrari(1)) <> dSera.Value.Minute Then
                            modificaOrari = True
                        End If

                        ' chiusura
                        Call scriviHM(.Item(4), arrOrari)
                        If CInt(arrOrari(0)) <> dChiusura.Value.Hour Or _
                            CInt(arrOrari(1)) <> dChiusura.Value.Minute Then
                            modificaOrari = True
                        End If

                    End If
                End With

            End If
            dt.Dispose()

            If modificaOrari Then
                Dim sql As String = "UPDATE Settings SET Val1 = '" & strOrari & "', " & vbNewLine &
                                "Val2 = '" & Format(dMat.Value, "HH:mm") & "', " & vbNewLine &
                                "Val3 = '" & Format(dPom.Value, "HH:mm") & "', " & vbNewLine &
                                "Val4 = '" & Format(dSera.Value, "HH:mm") & "', " & vbNewLine &
                                "Val5 = '" & Format(dChiusura.Value, "HH:mm") & "' " & vbNewLine &
                                "WHERE Cod = 8"
                ' Readers are flagged only if the hours update succeeded: each one marked Sync = 2
                ' is set to 1.
                If ScriviQuery(sql, cn) Then
                    sql = "UPDATE Lettori SET Sync = 1 WHERE Sync = 2"
                    ScriviQuery(sql, cn)
                End If
            End If

            Dim query As String = "UPDATE Settings SET Val1 = '" & ckPopUp_abilita.Checked.ToInt & "', " & vbNewLine &
                                "Val2 = '" & ckPopUp_Nome.Checked.ToInt & "', " & vbNewLine &
                                "Val3 = '" & ckPopUp_Abb.Checked.ToInt & "', " & vbNewLine &
                                "Val4 = '" & ckPopUp_iscr.Checked.ToInt & "', " & vbNewLine &
                                "Val5 = '" & ckPopUp_cert.Checked.ToInt & "', " & vbNewLine &
                                "Val6 = '" & ckPopUp_term.Checked.ToInt & "', " & vbNewLine &
                                "Val7 = '" & Convert.ToInt32(nPopupRitardo.Value).ToString & "', " & vbNewLine &
                                "Val8 = '" & Convert.ToInt32(nPopupDurata.Value).ToString & "' " & vbNewLine &
                                "WHERE Cod = 1"
            ScriviQuery(query, cn)

            ' Pushes the new values into the already running forms, so they take effect without
            ' reloading.
            frmMain.showPopUp = ckPopUp_abilita.Checked
            frmPopUp1.showNome = ckPopUp_Nome.Checked
            frmPopUp1.showAbb = ckPopUp_Abb.Checked
            frmPopUp1.showIscr = ckPopUp_iscr.Checked
            frmPopUp1.showCert = ckPopUp_cert.Checked
            frmPopUp1.showTerm = ckPopUp_term.Checked
            frmPopUp1.ritardoMax = Convert.ToInt32(nPopupRitardo.Value)
            frmPopUp1.durataMax = Convert.ToInt32(nPopupDurata.Value)


            ' Example: screen and user message checked, the rest unchecked, gives the ToInt of
            ' each flag in order (abilita, msgNome, abb, iscr, cert, custom, logo) followed by the
            ' unchanged tail of strScreen.
            strScreen = (ckScreen_abilita.Checked.ToInt) & (ckScreen_msgNome.Checked.ToInt) & (ckScreen_abb.Checked.ToInt) & (ckScreen_iscr.Checked.ToInt) & (ckScreen_cert.Checked.ToInt) & (ckScreen_custom.Checked.ToInt) & (ckScreen_logo.Checked.ToInt) & strScreen.Substring(7)

            Dim mainTerm As Short = 0
            If cScreen_lettore.SelectedIndex > 0 Then
                ' Takes the text before the first dot, so the entry "3.Ingresso" yields reader 3.
                mainTerm = CShort(cScreen_lettore.Text.Substring(0, cScreen_lettore.Text.IndexOf(".")))
            End If


            ' Val6 is taken from pColor.BackColor rather than from txColor, so an invalid text
            ' entry keeps the last valid colour.
            query = "UPDATE Settings SET Val1 = '" & strScreen & "', " & vbNewLine &
                                "Val2 = '" & Convert.ToInt32(nScreenDelay.Value).ToString & "', " & vbNewLine &
                                "Val3 = '" & mainTerm.ToString & "', " & vbNewLine &
                                "Val4 = '" & Pulisci(Trim(txScreenMsgUser.Text)) & "', " & vbNewLine &
                                "Val5 = '" & Pulisci(Trim(txScreenCustom.Text)) & "', " & vbNewLine &
                                "Val6 = '" & System.Drawing.ColorTranslator.ToHtml(pColor.BackColor).Substring(1) & "' " & vbNewLine &
                                "WHERE Cod = 7"
            ScriviQuery(query, cn)

            frmScreen1.attivo = ckScreen_abilita.Checked
            frmScreen1.showUser = ckScreen_msgNome.Checked
            frmScreen1.showAbb = ckScreen_abb.Checked
            frmScreen1.showIscr = ckScreen_iscr.Checked
            frmScreen1.showCert = ckScreen_cert.Checked
            frmScreen1.showCustom = ckScreen_custom.Checked
            frmScreen1.delay = CShort(Convert.ToInt32(nScreenDelay.Value))
            frmScreen1.mainTerm = mainTerm
            frmScreen1.strMessaggio = Trim(txScreenMsgUser.Text)
            frmScreen1.strCustom = Trim(txScreenCustom.Text)
            frmScreen1.showLogo = ckScreen_logo.Checked
            frmScreen1.bgColor = System.Drawing.ColorTranslator.ToHtml(pColor.BackColor).Substring(1)
            ' Called after all frmScreen1 fields are assigned.
            frmScreen1.updLogo()

            ' numerazione ricevute
            Dim numeraz As Integer
            ' Uses the same 1/2 mapping that Load reads back.
            If Rb_ricevute_annuali.Checked Then
                numeraz = 2
            Else
                numeraz = 1
            End If

            query = "UPDATE Settings SET Val1 = @val_r WHERE Cod = 10"
            ' numeraz is passed to ScriviQuery along with the @val_r placeholder instead of being
            ' concatenated into the SQL text.
            ScriviQuery(query, cn, numeraz)

            ' Reloads the settings so APP.Settings matches the rows just written.
            APP.Settings.Load(cn)
        End Using

        Me.Close()

    End Sub

    ''' <summary>
    ''' Shared by three checkboxes, so it recomputes all three enabled states whichever one changed.
    ''' </summary>
    Private Sub Screen_CheckedChanged(sender As Object, e As EventArgs) Handles ckScreen_abilita.CheckedChanged, ckScreen_custom.CheckedChanged, ckScreen_msgNome.CheckedChanged

        groupScreen.Enabled = ckScreen_abilita.Checked
        txScreenMsgUser.Enabled = ckScreen_msgNome.Checked
        txScreenCustom.Enabled = ckScreen_custom.Checked


    End Sub

    Private Sub lColorHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lColorHelp.LinkClicked
        System.Diagnostics.Process.Start("http://www.vendor.example/index.php?/aziendale/selezione-del-colore.html")
    End Sub

    Private Sub txColor_TextChanged(sender As Object, e As EventArgs) Handles txColor.TextChanged
        ' Reassigning Text raises TextChanged once more, but the nested call finds the text
        ' already uppercase and does not change it again.
        txColor.Text = txColor.Text.ToUpper
        Try
            If txColor.TextLength = 6 Then
                ' Together with the length check, this accepts exactly six hex digits: "1A2B3C"
                ' passes, while "12345G" fails.
                If Regex.IsMatch(txColor.Text, "\A\b[0-9a-fA-F]+\b\Z") Then
                    lColorErr.Visible = False
                    ' Rebuilding the colour from its ARGB value drops any named-colour identity,
                    ' so ColorTranslator.ToHtml in Salva returns "#RRGGBB", and Substring(1) then
                    ' leaves the six hex digits.
                    pColor.BackColor = Color.FromArgb(System.Drawing.ColorTranslator.FromHtml("#" & txColor.Text).ToArgb())
                Else
                    lColorErr.Visible = True
                    lColorErr.Text = "colore inserito non valido!"
                End If
            Else
                lColorErr.Visible = True
                lColorErr.Text = "colore inserito non valido!"
            End If
        Catch ex As Exception
            ' Any parsing exception shows the same message as a malformed entry.
            lColorErr.Visible = True
            lColorErr.Text = "colore inserito non valido!"
        End Try
    End Sub

    Private Sub ckScreen_logo_CheckedChanged(sender As Object, e As EventArgs) Handles ckScreen_logo.CheckedChanged
        ' The colour controls are usable only when the logo option is checked.
        lColorErr.Enabled = ckScreen_logo.Checked
        lColorHelp.Enabled = ckScreen_logo.Checked
        txColor.Enabled = ckScreen_logo.Checked
        pColor.Enabled = ckScreen_logo.Checked
    End Sub

    ''' <summary>
    ''' Each range runs from its start to one minute before the next range, and the evening range
    ''' ends at closing: morning 08:00 with afternoon 13:00 gives "08:00 - 12:59".
    ''' </summary>
    Sub scriviOre()

        Try
            lMat.Text = Format(dMat.Value, "HH:mm") & " - " & Format(dPom.Value.AddMinutes(-1), "HH:mm")
            lPom.Text = Format(dPom.Value, "HH:mm") & " - " & Format(dSera.Value.AddMinutes(-1), "HH:mm")
            lSera.Text = Format(dSera.Value, "HH:mm") & " - " & Format(dChiusura.Value, "HH:mm")

            ' orariOK becomes False only if formatting throws.
            orariOK = True
        Catch a As Exception
            orariOK = False
        End Try


    End Sub

    Private Sub dMat_ValueChanged(sender As Object, e As EventArgs) Handles dMat.ValueChanged

        If Not dMat.Enabled Then Exit Sub

        ' 23:58 and 23:59 are not allowed for the morning, because the afternoon and evening each
        ' need a later minute; such a value snaps to 23:57.
        If Not (dMat.Value.Hour = 23 And dMat.Value.Minute = 59) And Not (dMat.Value.Hour = 23 And dMat.Value.Minute = 58) Then

            If dMat.Value >= dPom.Value Then
                ' Setting dPom raises its own handler, which can in turn push the evening forward:
                ' morning 14:00 with afternoon 13:00 moves the afternoon to 14:01, and an evening
                ' at or before that moves to 14:02.
                dPom.Value = dMat.Value.AddMinutes(1)
            End If

        Else
            ' The reassignment re-enters this handler, which then applies the normal ordering
            ' check.
            dMat.Value = Today.Date.AddHours(23).AddMinutes(57)
        End If

        Call scriviOre()

    End Sub

    Private Sub dPom_ValueChanged(sender As Object, e As EventArgs) Handles dPom.ValueChanged

        If Not dPom.Enabled Then Exit Sub

        ' Afternoon cannot be 23:59, because the evening needs at least one later minute.
        If dPom.Value.Hour = 23 And dPom.Value.Minute = 59 Then
            dPom.Value = dPom.Value.Date.AddHours(23).AddMinutes(58)
            Exit Sub
        End If

        ' Pulls the morning back to one minute before the afternoon; that change re-enters dMat's
        ' handler.
        If dPom.Value <= dMat.Value Then
            dMat.Value = dPom.Value.AddMinutes(-1)
        End If

        ' Pushes the evening forward to one minute after the afternoon, which can also move
        ' closing through dSera's handler.
        If dPom.Value >= dSera.Value Then
            dSera.Value = dPom.Value.AddMinutes(1)
        End If

        Call scriviOre()

    End Sub

    Private Sub dSera_ValueChanged(sender As Object, e As EventArgs) Handles dSera.ValueChanged

        If Not dSera.Enabled Then Exit Sub

        ' 00:00 and 00:01 are not allowed for the evening, because the morning and afternoon each
        ' need an earlier minute; such a value snaps to 00:02.
        If Not (dSera.Value.Hour = 0 And dSera.Value.Minute = 0) And Not (dSera.Value.Hour = 0 And dSera.Value.Minute = 1) Then

            If dSera.Value <= dPom.Value Then
                dPom.Value = dSera.Value.AddMinutes(-1)
            End If

            ' Closing is pushed up to equal the evening, matching the rule in Salva that allows
            ' evening = closing.
            If dSera.Value > dChiusura.Value Then
                dChiusura.Value = dSera.Value
            End If

        Else
            dSera.Value = Today.Date.AddMinutes(2)
        End If

        Call scriviOre()

    End Sub

    Private Sub dChiusura_ValueChanged(sender As Object, e As EventArgs) Handles dChiusura.ValueChanged

        If Not dChiusura.Enabled Then Exit Sub

        ' Same 00:00/00:01 limit as the evening: closing snaps to 00:02 when either value is
        ' picked.
        If Not (dChiusura.Value.Hour = 0 And dChiusura.Value.Minute = 0) And Not (dChiusura.Value.Hour = 0 And dChiusura.Value.Minute = 1) Then

            If dChiusura.Value <= dPom.Value Then
                dPom.Value = dChiusura.Value.AddMinutes(-1)
            End If

            ' Example: closing set to 18:00 while the evening is 19:00 moves the evening to 18:00,
            ' and dSera's handler then pulls the afternoon to 17:59 if it was later.
            If dChiusura.Value < dSera.Value Then
                dSera.Value = dChiusura.Value
            End If

        Else
            dChiusura.Value = Today.Date.AddMinutes(2)
        End If

        Call scriviOre()

    End Sub

End Class
