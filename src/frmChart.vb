' Draws statistics charts for a date range picked with two date controls: daily subscription
' counts, daily payment totals, daily accesses, and accesses by hour of day. CreaGrafico chooses
' the builder for the selected tab and passes it one SQLite connection, which all of that tab's
' queries share. Each builder clears its chart, runs one or more queries per day or per hour, adds
' the series, and only then makes the chart visible. The two date handlers keep the start date
' strictly before the end date. Clicking a chart exports the whole selected tab to a temporary
' JPEG and opens it.
Imports velriDex.mdlComune

Public Class frmChart

    Dim myPalette() As Color = {Color.SeaGreen, Color.MediumAquamarine, Color.SteelBlue, Color.DarkCyan, Color.CadetBlue, _
                                Color.MediumSeaGreen, Color.MediumTurquoise, Color.LightSteelBlue, Color.DarkSeaGreen, Color.SkyBlue}
    ''' <summary>
    ''' Set by the caller before the form loads; only "tAbb", "tAccessi" and "tIncassi" change the
    ''' tab, and any other value, including the empty default, keeps the designer's tab.
    ''' </summary>
    Friend tabSel As String = ""

    Private Sub frmChart_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' ripristino stato default controlli
        dA.Enabled = False
        dDa.Enabled = False
        ' Both pickers are disabled while the defaults are set, so their ValueChanged handlers
        ' skip the range check; the default range is the last 30 days plus today, which gives 31
        ' daily points.
        dA.Value = Today
        dDa.Value = Today.AddDays(-30)
        dA.Enabled = True
        dDa.Enabled = True
        ' asse x
        cTotAccessi.ChartAreas(0).AxisX.Minimum = 0
        cAccessiOre.ChartAreas(0).AxisX.Minimum = 0

        ' Charts start hidden, and each builder shows its chart only after its series are filled.
        cAbbonamenti.Visible = False
        cAccessiOre.Visible = False
        cTotAccessi.Visible = False
        cIncassi.Visible = False

        pIncassi.Visible = False

        ' Se arrivo da frmStats
        Select Case tabSel
            Case "tAbb" : tChart.SelectedTab = tAbb
            Case "tAccessi" : tChart.SelectedTab = tAccessi
            Case "tIncassi" : tChart.SelectedTab = tIncassi
        End Select

        ' The initial draw happens only while the draw button is enabled.
        If Disegna.Enabled Then CreaGrafico()

    End Sub


    ' --------------------------------------------------------------------------------------------
#Region "Crea Grafico"
    ''' <summary>
    ''' Opens a connection that lives only for one redraw and is disposed by Using when the chosen
    ''' builder returns or throws.
    ''' </summary>
    Protected Sub CreaGrafico()
        Using cn As SQLite.SQLiteConnection = NewCN()
            CreaGrafico(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Dispatches on the selected tab's Name; for the accessi tab the two builders run in order, so
    ''' if the first one throws, the hourly chart is not rebuilt.
    ''' </summary>
    Protected Sub CreaGrafico(ByRef cn As SQLite.SQLiteConnection)

        ' Wait cursor covers every query of the redraw, since each builder runs from one to
        ' several hundred queries.
        Cursor = Cursors.WaitCursor
        ' in base al Tab selezionato
        Select Case tChart.SelectedTab.Name
            ' ############## TAB ACCESSI
            Case tAccessi.Name
                ' Errors here are shown in detail only when DEBUG is on, otherwise with a short
                ' message; a failed query can leave a chart hidden or half drawn.
                Try
                    popolaTotAccessi(cn)
                    popolaAccessiOre(cn)
                Catch ex As Exception
                    ' The cursor is restored before the dialog so the message box doesn't appear
                    ' under a wait cursor.
                    Cursor = Cursors.Default
                    If DEBUG Then
                        MessageBox.Show("Debug>StatAccessi: " & ex.Message, "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Creazione grafico fallita!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End Try
                ' ############## TAB ABBONAMENTI
            Case tAbb.Name
                Try
                    popolaAbbonamenti(cn)
                Catch ex As Exception
                    Cursor = Cursors.Default
                    If DEBUG Then
                        MessageBox.Show("Debug>StatAbbonamenti: " & ex.Message, "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Creazione grafico fallita!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End Try
                ' ############## TAB PAGAMENTI
                ' rif. tbl: Pagamenti
            Case tIncassi.Name
                Try
                    popolaIncassi(cn)
                Catch ex As Exception
                    Cursor = Cursors.Default
                    If DEBUG Then
                        MessageBox.Show("Debug>StatIncassi: " & ex.Message, "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Creazione grafico fallita!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End Try
        End Select

        ' Reached after a caught error as well, so the cursor is always reset when a redraw ends.
        Cursor = Cursors.Default

    End Sub

#Region "Abbonamenti e Incassi"
    ' --------------------------------------------------------------------------------------------
    '       STAT ABBONAMENTI
    Private Sub popolaAbbonamenti()
        Using cn As SQLite.SQLiteConnection = NewCN()
            popolaAbbonamenti(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Builds three series over the same days: new subscriptions and expiries as columns, and
    ''' active subscriptions as a thick line.
    ''' </summary>
    Private Sub popolaAbbonamenti(ByRef cn As SQLite.SQLiteConnection)

        ' gestione doppio click dx2
        cAbbonamenti.Series.Clear()
        cAbbonamenti.Titles.Clear()
        ' Clearing comes first because each series is added with Series.Add, so without it every
        ' redraw would stack another copy of each series and another title.
        cAbbonamenti.Titles.Add("Andamento Abbonamenti da " & dDa.Text & " a " & dA.Text)

        Dim sNuovi As New DataVisualization.Charting.Series

        sNuovi.ChartType = DataVisualization.Charting.SeriesChartType.Column
        sNuovi.LegendText = "Nuovi"

        ' The loop runs from 0 to the day difference, so both end days are included: from the 1st
        ' to the 3rd gives i = 0, 1, 2, which is three points.
        For i As Long = 0 To DateDiff(DateInterval.Day, dDa.Value, dA.Value)
            Dim qScal As String = "SELECT COUNT(ID) FROM Link_UserAbb WHERE Stato < 2 AND (DataInizio BETWEEN @dDa AND @dA)"
            ' The two dates passed are the day's midnight and 23:59:59 of the same day, so BETWEEN
            ' covers exactly that calendar day.
            Dim ritScal As Object = LeggiQueryScalar(qScal, cn, dDa.Value.AddDays(i).Date, dDa.Value.AddDays(i).Date.AddHours(23).AddMinutes(59).AddSeconds(59))

            ' COUNT returns 0 rather than NULL for a day with no rows, so CInt always gets a
            ' number.
            sNuovi.Points.AddXY(Format(dDa.Value.AddDays(i), "dd/MM/yy"), CInt(ritScal))
        Next
        cAbbonamenti.Series.Add(sNuovi)

        ' Scaduti

        Dim sScaduti As New DataVisualization.Charting.Series

        sScaduti.ChartType = DataVisualization.Charting.SeriesChartType.Column
        sScaduti.LegendText = "Scaduti"

        For i As Long = 0 To DateDiff(DateInterval.Day, dDa.Value, dA.Value)
            ' Expiries are counted from the log by its timestamp alone, with no status filter,
            ' unlike the new-subscription count.
            Dim qScal As String = "SELECT COUNT(ID) FROM LogsScadenze WHERE (DataOra BETWEEN @dDa AND @dA)"
            Dim ritScal As Object = LeggiQueryScalar(qScal, cn, dDa.Value.AddDays(i).Date, dDa.Value.AddDays(i).Date.AddHours(23).AddMinutes(59).AddSeconds(59))

            sScaduti.Points.AddXY(Format(dDa.Value.AddDays(i), "dd/MM/yy"), CInt(ritScal))
        Next
        cAbbonamenti.Series.Add(sScaduti)

        ' Attivi

        Dim sAttivi As New DataVisualization.Charting.Series

        sAttivi.ChartType = DataVisualization.Charting.SeriesChartType.Line
        sAttivi.BorderWidth = 3
        sAttivi.LegendText = "Attivi"

        ' abbonamenti attivi in data i
        For i As Long = 0 To DateDiff(DateInterval.Day, dDa.Value, dA.Value)
            Dim iStA As Integer = 0

            ' A subscription counts as active only if it covers the whole day: it starts by the day's
            ' start and is valid through its end date (stored as that day at 00:00:00).
            Dim qSel As String = "SELECT ID, MaxIngressi FROM Link_UserAbb WHERE Stato < 2 AND DataInizio <= @dDa AND DataFine >= @dDa"
            ' Only @dDa is bound here, set to the day's midnight. The inner loop runs one query
            ' for each matching subscription, so the query count grows with days times
            ' subscriptions.
            Dim dt As DataTable = FillFromDA(qSel, cn, dDa.Value.AddDays(i).Date)

            For Each dr As DataRow In dt.Rows

                ' A subscription stops counting from the day after its first expiry log. For a log
                ' at 10:00 on the 5th, the check against midnight of the 5th finds nothing, so it
                ' counts on the 5th. On the 6th the log is found and it is skipped.
                Dim qScadOK As String = String.Format("SELECT ID FROM LogsScadenze WHERE idAbb = {0} AND DataOra < @dDa", dr(0).ToString)
                Dim ritScadOk As Object = LeggiQueryScalar(qScadOK, cn, dDa.Value.AddDays(i).Date)
                If (ritScadOk Is Nothing) Then iStA += 1

            Next

            sAttivi.Points.AddXY(Format(dDa.Value.AddDays(i), "dd/MM/yy"), iStA)
        Next
        cAbbonamenti.Series.Add(sAttivi)
        ' Axes are recalculated after all series are added, so the scale fits the new data rather
        ' than the previous draw.
        cAbbonamenti.ChartAreas(0).RecalculateAxesScale()

        cAbbonamenti.Visible = True

    End Sub

    '     STAT INCASSI
    Private Sub popolaIncassi()
        Using cn As SQLite.SQLiteConnection = NewCN()
            popolaIncassi(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Fills the three total labels for the whole range, then draws daily stacked columns. Only
    ''' payments with Stato = 1 from users with Stato &lt; 2 are included, with CosaPag 1 for
    ''' subscriptions and 2 for registrations.
    ''' </summary>
    Private Sub popolaIncassi(ByRef cn As SQLite.SQLiteConnection)

        cIncassi.Series.Clear()
        cIncassi.Titles.Clear()

        cIncassi.Titles.Add("Incassi da " & dDa.Text & " a " & dA.Text)


        ' START: variabili per i totali rispettivamente di
        ' Abbonamenti e Iscrizioni
        Dim totAbb As Double = 0
        Dim totIscr As Double = 0
        ' END 

        ' START: variabili ed oggetti per il passaggio dei parametri nelle query
        Dim qScal As String
        Dim ritScal As Object
        ' END:

        ' Query per leggere gli incassi di tipo 1 (Abbonamento)
        qScal = "SELECT SUM(Importo) FROM (Pagamenti INNER JOIN Utenti ON Pagamenti.idUser = Utenti.id) WHERE Pagamenti.Stato = 1 AND Utenti.Stato < 2 AND CosaPag = 1 AND (DataPag BETWEEN @dDa AND @dA)"
        ' Totals span from the first day's midnight to 23:59:59 of the last day, so both end days
        ' are fully included.
        ritScal = LeggiQueryScalar(qScal, cn, dDa.Value.Date, dA.Value.Date.AddHours(23).AddMinutes(59).AddSeconds(59))

        ' SUM yields no number when no payment matches, so this check leaves the total at 0
        ' instead of adding a non-numeric value.
        If (ritScal IsNot Nothing) AndAlso (IsNumeric(ritScal)) Then
            totAbb += ritScal
        End If

        ' Query per leggere gli incassi di tipo 2 (Iscrizione)
        qScal = "SELECT SUM(Importo) FROM (Pagamenti INNER JOIN Utenti ON Pagamenti.idUser = Utenti.id) WHERE Pagamenti.Stato = 1 AND Utenti.Stato < 2 AND CosaPag = 2 AND (DataPag BETWEEN @dDa AND @dA)"
        ritScal = LeggiQueryScalar(qScal, cn, dDa.Value.Date, dA.Value.Date.AddHours(23).AddMinutes(59).AddSeconds(59))

        If (ritScal IsNot Nothing) AndAlso (IsNumeric(ritScal)) Then
            totIscr += ritScal
        End If

        ' Aggiornamento delle etichette con i totali e le cifre rilevate
        lIncassi_abb.Text = String.Format("Abbonamenti:{0}{1} {2}", NL, valuta.Selected, totAbb.ToString("N2"))
        lIncassi_iscr.Text = String.Format("Iscrizioni:{0}{1} {2}", NL, valuta.Selected, totIscr.ToString("N2"))
        lIncassi_tot.Text = String.Format("Totale:{0}{1} {2}", NL, valuta.Selected, (totIscr + totAbb).ToString("N2"))

        ' Incassi Abbonamenti
        Dim sAbb As New DataVisualization.Charting.Series

        ' Both daily series are StackedColumn, so each day's column shows subscription income with
        ' registration income on top, and its height is that day's total.
        sAbb.ChartType = DataVisualization.Charting.SeriesChartType.StackedColumn
        sAbb.LegendText = "Abbonam."

        For i As Long = 0 To DateDiff(DateInterval.Day, dDa.Value, dA.Value)
            qScal = "SELECT SUM(Importo) FROM (Pagamenti INNER JOIN Utenti ON Pagamenti.idUser = Utenti.id) WHERE Pagamenti.Stato = 1 AND Utenti.Stato < 2 AND CosaPag = 1 AND (DataPag BETWEEN @dDa AND @dA)"
            ' Same filter as the range total but limited to one calendar day; the value is passed
            ' to AddXY unconverted.
            ritScal = LeggiQueryScalar(qScal, cn, dDa.Value.AddDays(i).Date, dDa.Value.AddDays(i).Date.AddHours(23).AddMinutes(59).AddSeconds(59))

            sAbb.Points.AddXY(Format(dDa.Value.AddDays(i), "dd/MM/yy"), ritScal)
        Next
        cIncassi.Series.Add(sAbb)

        ' Incassi Iscrizioni
        Dim sIscr As New DataVisualization.Charting.Series

        sIscr.ChartType = DataVisualization.Charting.SeriesChartType.StackedColumn
        sIscr.LegendText = "Iscrizioni"

        For i As Long = 0 To DateDiff(DateInterval.Day, dDa.Value, dA.Value)
            qScal = "SELECT SUM(Importo) FROM (Pagamenti INNER JOIN Utenti ON Pagamenti.idUser = Utenti.id) WHERE Pagamenti.Stato = 1 AND Utenti.Stato < 2 AND CosaPag = 2 AND (DataPag BETWEEN @dDa AND @dA)"
            ritScal = LeggiQueryScalar(qScal, cn, dDa.Value.AddDays(i).Date, dDa.Value.AddDays(i).Date.AddHours(23).AddMinutes(59).AddSeconds(59))

            sIscr.Points.AddXY(Format(dDa.Value.AddDays(i), "dd/MM/yy"), ritScal)
        Next
        cIncassi.Series.Add(sIscr)

        cIncassi.ChartAreas(0).RecalculateAxesScale()

        ' The panel with the three total labels is shown together with the chart.
        pIncassi.Visible = True
        cIncassi.Visible = True

    End Sub

#End Region

    ' --------------------------------------------------------------------------------------------
    '       STAT ACCESSI
    '   .1) totale accessi per data
    Private Sub popolaTotAccessi()
        Using cn As SQLite.SQLiteConnection = NewCN()
            popolaTotAccessi(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Draws one area series with the number of accesses with Stato = 1 per calendar day in the
    ''' range.
    ''' </summary>
    Private Sub popolaTotAccessi(ByRef cn As SQLite.SQLiteConnection)

        ' gestione doppio click
        cTotAccessi.Legends.Clear()
        ' Legends are removed as well, so this single-series chart shows no legend after a redraw.
        cTotAccessi.Series.Clear()
        cTotAccessi.Titles.Clear()
        cTotAccessi.Titles.Add("Accessi da " & dDa.Text & " a " & dA.Text)

        Dim sAcessiTot As New DataVisualization.Charting.Series

        sAcessiTot.ChartType = DataVisualization.Charting.SeriesChartType.Area

        For i As Long = 0 To DateDiff(DateInterval.Day, dDa.Value, dA.Value)
            Dim qScal As String = "SELECT COUNT(ID) FROM Accessi WHERE Stato = 1 AND (DataOra BETWEEN @dDa AND @dA)"
            ' Each day is bounded by its midnight and 23:59:59, and COUNT gives 0 on empty days.
            Dim ritScal As Object = LeggiQueryScalar(qScal, cn, dDa.Value.AddDays(i).Date, dDa.Value.AddDays(i).Date.AddHours(23).AddMinutes(59).AddSeconds(59))

            sAcessiTot.Points.AddXY(Format(dDa.Value.AddDays(i), "dd/MM/yy"), CInt(ritScal))
        Next

        cTotAccessi.Series.Add(sAcessiTot)
        cTotAccessi.ChartAreas(0).RecalculateAxesScale()
        cTotAccessi.Visible = True

    End Sub

    '   .2) affluenza oraria
    Private Sub popolaAccessiOre()
        Using cn As SQLite.SQLiteConnection = NewCN()
            popolaAccessiOre(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Counts accesses over the whole range, grouped by hour of day, giving 24 points from 0:00 to
    ''' 23:00.
    ''' </summary>
    Private Sub popolaAccessiOre(ByRef cn As SQLite.SQLiteConnection)

        cAccessiOre.Legends.Clear()
        cAccessiOre.Series.Clear()
        cAccessiOre.Titles.Clear()

        ' asse x
        cAccessiOre.ChartAreas(0).AxisX.Minimum = 0

        cAccessiOre.Titles.Add("Affluenza oraria da " & dDa.Text & " a " & dA.Text)

        Dim sAccessi As New DataVisualization.Charting.Series

        sAccessi.ChartType = DataVisualization.Charting.SeriesChartType.Line
        sAccessi.BorderWidth = 5

        For i As Integer = 0 To 23
            ' strftime('%H') gives the hour as two-digit text, and CAST makes it an integer so it
            ' can be compared with i. An access at 14:35 on any day in the range adds to point 14.
            ' A DataOra that SQLite can't parse yields NULL and matches no hour.
            Dim strQuery As New Text.StringBuilder(String.Format("SELECT COUNT(ID) FROM Accessi WHERE CAST(strftime('%H', DataOra) AS INTEGER) = {0}", i))
            strQuery.Append(" AND Stato = 1 AND (DataOra BETWEEN @dDa AND @dA)")

            ' One query for each hour, each over the full range from the first day's midnight to
            ' 23:59:59 of the last day.
            Dim ritQuery = LeggiQueryScalar(strQuery.ToString, cn, dDa.Value.Date, dA.Value.Date.AddHours(23).AddMinutes(59).AddSeconds(59))
            ' The X values are text labels such as "7:00", so the axis shows them in the order
            ' they were added, not on a numeric scale.
            sAccessi.Points.AddXY(i.ToString & ":00", CInt(ritQuery))
        Next
        cAccessiOre.Series.Add(sAccessi)
        cAccessiOre.ChartAreas(0).RecalculateAxesScale()
        cAccessiOre.Visible = True

    End Sub
#End Region

    ' ***************************************************************************************************
    '                   EVENTI: CONTROLLI FORM GRAFICI
    ' ***************************************************************************************************

#Region "Eventi"

    ' ########################### EVENTUALI EVENTI SPECIFICI per ogni GRAFICO
    Private Sub dDa_ValueChanged(sender As Object, e As EventArgs) Handles dDa.ValueChanged
        ' Runs only while dDa is enabled, so a value set by code while it is disabled is accepted
        ' without a check.
        Try
            If dDa.Enabled Then
                If dDa.Value.Date >= dA.Value.Date Then
                    ' se "da" va oltre "a"
                    dA.Enabled = False
                    ' dA is disabled while it is moved, so its own handler doesn't react back; for
                    ' example, with dA on the 10th, moving dDa to the 10th pushes dA to the 11th.
                    dA.Value = dDa.Value.AddDays(1)
                    dA.Enabled = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub dA_ValueChanged(sender As Object, e As EventArgs) Handles dA.ValueChanged
        Try
            If dA.Enabled Then
                If dA.Value.Date <= dDa.Value.Date Then
                    ' se "a" precede "da"
                    dDa.Enabled = False
                    ' Mirror of the dDa rule: moving dA onto or before dDa pulls dDa to the day
                    ' before dA, so the range always keeps at least two days.
                    dDa.Value = dA.Value.AddDays(-1)
                    dDa.Enabled = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Any of the four charts triggers the export, but the image is taken from the selected tab,
    ''' not only from the clicked chart.
    ''' </summary>
    Private Sub chart_Click(sender As Object, e As EventArgs) Handles cTotAccessi.Click, cAbbonamenti.Click, cAccessiOre.Click, cIncassi.Click
        ' Apre l'immagine del grafico
        Dim nf As Boolean = False
        Dim rndName As String = ""

        ' The loop builds names of the form Folder.Tmp, "graph", today's date as yyyyMMdd, "_",
        ' five letters and ".jpg", and repeats until the name isn't an existing file.
        While Not nf
            rndName = String.Format("{0}graph{1}_", Folder.Tmp, Format(Today, "yyyyMMdd"))
            Dim rnd As New Random
            For i As Integer = 1 To 5
                ' Random.Next(65, 91) excludes 91, so each character is an uppercase letter from A
                ' to Z.
                rndName &= ChrW(rnd.Next(65, 91))
            Next
            rndName &= ".jpg"

            ' se non esiste, va bene
            If Not System.IO.File.Exists(rndName) Then nf = True
        End While

        ' Process.Start on the .jpg path opens it with the program associated with that extension;
        ' a failure in either the export or the open shows the same message.
        Try
            ' esporto l'immagine
            ControlToImageFile(tChart.SelectedTab, rndName, "jpg")
            ' apro nell'imageviewer
            Process.Start(rndName)
        Catch ex As Exception
            MessageBox.Show("Esportazione grafico fallita!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ' ----------------- CONTROLLO PERIODO
    Private Sub dalMeno_Click(sender As Object, e As EventArgs) Handles dalMeno.Click
        ' Setting Value fires the ValueChanged handlers, so a shift that would make the range
        ' empty moves the other date too; charts update only when Disegna is clicked.
        dDa.Value = dDa.Value.AddDays(-1)
    End Sub
    Private Sub dalPiu_Click(sender As Object, e As EventArgs) Handles dalPiu.Click
        dDa.Value = dDa.Value.AddDays(1)
    End Sub

    Private Sub alMeno_Click(sender As Object, e As EventArgs) Handles alMeno.Click
        dA.Value = dA.Value.AddDays(-1)
    End Sub
    Private Sub alPiu_Click(sender As Object, e As EventArgs) Handles alPiu.Click
        dA.Value = dA.Value.AddDays(1)
    End Sub

    Private Sub Disegna_Click(sender As Object, e As EventArgs) Handles Disegna.Click
        ' Redraws only the selected tab's charts with the current range.
        CreaGrafico()
    End Sub
#End Region

End Class
