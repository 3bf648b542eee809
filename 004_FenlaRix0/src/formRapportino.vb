' Prints the shift reports for the date and shift held in mdlVariabili: three Excel sheets filled
' from template workbooks, then one Word document. Loading the form starts a timer whose first
' tick runs CreaRapportinoRipiena, CreaRapportinoProduzione and CreaRapportinoScavo in that order,
' quits Excel, runs CreaRapportinoAttivita and arms a second timer that returns to the production
' menu. The Excel methods share excelApp, wBook and wSheet: each copies its template to a
' GUID-named file, fills the first sheet in row blocks per report, prints only if a report was
' found and closes without saving. Excel data comes from SQL run through Database; the Word report
' uses the LINQ repositories.
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports Word = Microsoft.Office.Interop.Word
Imports LinqDataAccess.Produzione.Model

''' <summary>
''' Report form that does its work without user input: it only shows a status picture and label
''' while the reports are produced and printed, then closes itself.
''' </summary>
Public Class formRapportino
    ''' <summary>
    ''' Created together with the form, so Excel starts when the form is built. AvviaStampa calls
    ''' Quit and sets this field to Nothing once the three Excel reports are done, so any Excel
    ''' report method called after that point has no application to open workbooks in.
    ''' </summary>
    Private excelApp As New Excel.Application
    ''' <summary>
    ''' Workbook of whichever Excel report is being filled. Each of the three report methods assigns
    ''' it when it opens its template copy and sets it back to Nothing after closing, so only one
    ''' workbook is held here at a time.
    ''' </summary>
    Private wBook As Excel.Workbook
    ''' <summary>
    ''' First worksheet of wBook; every cell write in the Excel methods goes through this field,
    ''' addressed as Cells(row, column) with 1-based indexes.
    ''' </summary>
    Private wSheet As Excel.Worksheet
    Private selection As Excel.Range
    ''' <summary>
    ''' Armed at the end of AvviaStampa; its tick runs ChiudiForm, which leaves this form and
    ''' returns to the menu.
    ''' </summary>
    Private WithEvents tmrChiudimi As System.Windows.Forms.Timer
    ''' <summary>
    ''' Armed in the Load handler; its first tick runs AvviaStampa, which produces all four reports.
    ''' </summary>
    Private WithEvents tmrAvviaStampa As System.Windows.Forms.Timer

    ''' <summary>
    ''' Load handler. The reports are not built here: the work is deferred to a timer tick so Load
    ''' returns and the form can be displayed before the long, blocking database and Office calls
    ''' start.
    ''' </summary>
    Private Sub formRapportino_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.tmrAvviaStampa = New Timer()
        ' Delay of 500 ms before the first tick, leaving time for the form to appear and paint its
        ' initial status.
        Me.tmrAvviaStampa.Interval = 500
        Me.tmrAvviaStampa.Start()
    End Sub

    ''' <summary>
    ''' Runs all report steps in a fixed order on the first tick of tmrAvviaStampa. The three Excel
    ''' methods must come before the Excel Quit below because they share excelApp; the Word report
    ''' comes after and uses its own Word instance.
    ''' </summary>
    Private Sub AvviaStampa(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAvviaStampa.Tick
        ' Stopped first so the tick fires only once: the message boxes shown by the report methods
        ' keep processing window messages, and a running timer could otherwise start the whole
        ' sequence again while the first run is still in progress.
        Me.tmrAvviaStampa.Stop()
        ' CreaRapportinoRipiena and CreaRapportinoProduzione each catch their own errors and show
        ' a message, so a failure in one does not stop the next report from being produced.
        Me.CreaRapportinoRipiena()
        Me.CreaRapportinoProduzione()
        Try
            ' Runs third, reusing the same Excel application the two previous reports used.
            Me.CreaRapportinoScavo()
        Catch ex As Exception
            MessageBox.Show("Errore stampa rapportino scavo", "Errore stampa rapportino", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Quit is safe only after the last Excel report has closed its workbook; each report
        ' method closes wBook before returning on success.
        Me.excelApp.Quit()

        ' Dropping the reference means excelApp can no longer be used; the Word report that
        ' follows does not touch it.
        Me.excelApp = Nothing

        ' Word report: independent of Excel, it handles its own errors inside, so the status
        ' update below runs either way.
        Me.CreaRapportinoAttivita()

        ' The picture is read from the img folder beside the executable. Image.FromFile throws if
        ' the file is missing, and nothing here catches that.
        Me.pictureStatus.Image = Image.FromFile(Path.Combine(My.Application.Info.DirectoryPath, "img", "report.png"))
        ' Green picture and label signal completion; the text below reaches this point even if one
        ' of the reports showed an error message.
        Me.pictureStatus.BackColor = Color.Green
        ' Chr(13) + Chr(10) is a carriage return and line feed, so the label shows the completion
        ' message and the printing message on two lines.
        Me.lblStatus.Text = "CREAZIONE REPORT COMPLETATA" + Chr(13) + Chr(10) + "STAMPA IN CORSO..."
        Me.lblStatus.BackColor = Color.Green
        ' Second timer: the status stays visible for 5000 ms, five seconds, before ChiudiForm
        ' brings back the menu.
        Me.tmrChiudimi = New Timer()
        Me.tmrChiudimi.Interval = 5000
        Me.tmrChiudimi.Start()
    End Sub

    ''' <summary>
    ''' Tick handler of tmrChiudimi. It stops the timer so it runs once, brings up frmMenuProduzione
    ''' maximized through its default form instance, and then closes this form.
    ''' </summary>
    Private Sub ChiudiForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrChiudimi.Tick
        Me.tmrChiudimi.Stop()
        frmMenuProduzione.WindowState = FormWindowState.Maximized
        frmMenuProduzione.Show()
        ' Closed after the menu is shown, so the application always has a visible form during the
        ' switch.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds and prints the Word report for the current shift and date. It writes a heading and a
    ''' three-column presence table; then, when at least one activity report exists, a second
    ''' heading and one four-row table per activity. Any exception shows a single error message and
    ''' ends the method.
    ''' </summary>
    Private Sub CreaRapportinoAttivita()
        Try
            'Creo i repository e prendo il datacontext
            Dim rapportiniRepository As New LinqDataAccess.Produzione.Repository.RapportiniRepository()
            ' One fresh data context passed to every repository call in this method, so all reads
            ' share it.
            Dim dataContext As ProduzioneDataModel = LinqDataAccess.LinqDALGlobals.Instance.GetNewProduzioneDataContext()

            'Creo l'istanza di Microsoft Word
            Dim wordInstance As New Word.Application()
            ' Word stays hidden during the whole build; the document is only printed, never shown.
            wordInstance.Visible = False

            'Creo un docuento di Word
            Dim wordDocument As Word._Document = wordInstance.Documents.Add()

            'Creo un paragrafo
            Dim wordParagraph As Word.Paragraph = wordDocument.Paragraphs.Add()

            'Aggiungo un titolo
            wordParagraph.Range.Text = $"PRESENZE - {mdlVariabili.nomeTurno} - {mdlVariabili.DataInserimentoShort.ToShortDateString()}"

            'Aggiungo la presenza tabellare
            wordParagraph.Range.Font.Bold = True
            ' The heading paragraph is bold, underlined and has no spacing before or after.
            wordParagraph.Range.Font.Underline = True
            wordParagraph.SpaceBefore = 0
            wordParagraph.SpaceAfter = 0
            ' Adds an empty paragraph after the heading; the presence table is then anchored at
            ' the heading paragraph's range.
            wordParagraph.Range.InsertParagraphAfter()

            'Aggiungo una tabella alla fine del documento
            Dim wordTable As Word.Table = wordDocument.Tables.Add(wordParagraph.Range, 2, 3)

            ' Widths in points, 60 for the registration number and 150 for each of the other two
            ' columns; wdAdjustProportional lets Word rebalance the remaining columns.
            wordTable.Columns(1).SetWidth(60, Word.WdRulerStyle.wdAdjustProportional)
            wordTable.Columns(2).SetWidth(150, Word.WdRulerStyle.wdAdjustProportional)
            wordTable.Columns(3).SetWidth(150, Word.WdRulerStyle.wdAdjustProportional)


            ' Starts at 2 because row 1 is reserved for the headers, which are written after the
            ' loop.
            Dim rowCounter As Integer = 2

            ' Presences of idTurnoCorrente on DataInserimentoShort, the same shift and date used
            ' by the heading.
            For Each presenza In rapportiniRepository.GetPresenzeByDataAndTurno(dataContext, mdlVariabili.idTurnoCorrente, mdlVariabili.DataInserimentoShort)
                ' A row is appended before each fill, so row rowCounter always exists. With three
                ' presences the table grows from 2 to 5 rows and rows 2, 3 and 4 are filled.
                wordTable.Rows.Add()
                wordTable.Cell(rowCounter, 1).Range.Text = presenza.matricola
                ' Bold and underline are switched off cell by cell so data cells do not carry the
                ' heading style.
                wordTable.Cell(rowCounter, 1).Range.Font.Bold = False
                wordTable.Cell(rowCounter, 1).Range.Font.Underline = False

                ' Name column shows surname, then first name, both taken from the related operaio
                ' record.
                wordTable.Cell(rowCounter, 2).Range.Text = $"{presenza.operaio.cognome} {presenza.operaio.nome}"
                wordTable.Cell(rowCounter, 2).Range.Font.Bold = False
                wordTable.Cell(rowCounter, 2).Range.Font.Underline = False

                ' Presence state shown by its description, not by its id.
                wordTable.Cell(rowCounter, 3).Range.Text = presenza.stato_presenza.descrizione
                wordTable.Cell(rowCounter, 3).Range.Font.Bold = False
                wordTable.Cell(rowCounter, 3).Range.Font.Underline = False

                rowCounter += 1
            Next

            ' Headers are set after the data rows; only Bold is set here, on row 1 cells.
            wordTable.Cell(1, 1).Range.Text = "Mat."
            wordTable.Cell(1, 1).Range.Font.Bold = True
            wordTable.Cell(1, 2).Range.Text = "Nominativo"
            wordTable.Cell(1, 2).Range.Font.Bold = True
            wordTable.Cell(1, 3).Range.Text = "Stato presenza"
            wordTable.Cell(1, 3).Range.Font.Bold = True

            'Controllo se nel turno selezionato cisono rapportini attivita validi
            If rapportiniRepository.CountRapportiniAttivita(dataContext, mdlVariabili.idTurnoCorrente, mdlVariabili.DataInserimentoShort) > 0 Then
                'Esiste almeno un rapportino validi
                'Aggiungo un titolo
                wordParagraph = wordDocument.Paragraphs.Add()
                ' Second heading, same shift name and short date as the presence title, added only
                ' when CountRapportiniAttivita found at least one report.
                wordParagraph.Range.Text = $"REPORT ATTIVITA' - {mdlVariabili.nomeTurno} - {mdlVariabili.DataInserimentoShort.ToShortDateString()}"
                wordParagraph.Range.Font.Bold = True
                wordParagraph.Range.Font.Underline = True
                wordParagraph.SpaceBefore = 0
                wordParagraph.SpaceAfter = 0


                'Elenco delle attività di ogni rapportino
                For Each riga In rapportiniRepository.GetRapportiniByDataETurno(dataContext, mdlVariabili.idTurnoCorrente, mdlVariabili.DataInserimentoShort)
                    ' Nested loop: every activity of every report gets its own table, so a report
                    ' with two activities produces two tables in sequence.
                    For Each attivita In riga.attivita_rapportino
                        ' InsertParagraphAfter followed by Paragraphs.Last moves to a new empty
                        ' paragraph at the end of the document, so each table is placed after the
                        ' previous one.
                        wordParagraph.Range.InsertParagraphAfter()
                        wordParagraph = wordDocument.Paragraphs.Last

                        ' Resets the heading style on the new paragraph before the table is
                        ' anchored on it.
                        wordParagraph.Range.Font.Bold = False
                        wordParagraph.Range.Font.Underline = False
                        wordParagraph.SpaceBefore = 0
                        wordParagraph.SpaceAfter = 0

                        'Aggiungo una tabella alla fine del documento
                        wordTable = wordDocument.Tables.Add(wordParagraph.Range, 4, 2)

                        ' Two columns, 100 points for labels and 350 for values.
                        wordTable.Columns(1).SetWidth(100, Word.WdRulerStyle.wdAdjustProportional)
                        wordTable.Columns(2).SetWidth(350, Word.WdRulerStyle.wdAdjustProportional)

                        ' Row 1: site name, taken from the activity's own report, not from the
                        ' outer loop variable.
                        wordTable.Cell(1, 1).Range.Text = "Cantiere"
                        wordTable.Cell(1, 1).Range.Font.Bold = True
                        wordTable.Cell(1, 2).Range.Text = attivita.rapportino.cantiere1.nome

                        ' Row 2: work description of the same report.
                        wordTable.Cell(2, 1).Range.Text = "Lavoro"
                        wordTable.Cell(2, 1).Range.Font.Bold = True
                        wordTable.Cell(2, 2).Range.Text = attivita.rapportino.lavoro1.descrizione

                        ' Row 3 lists every worker of the report in one cell.
                        wordTable.Cell(3, 1).Range.Text = "Dettaglio operai"
                        wordTable.Cell(3, 1).Range.Font.Bold = True

                        ' Built as a single string. For two workers it becomes "A1 X Y (8 ore); A2
                        ' Z W (4 ore)": registration number, surname, first name and hours in
                        ' parentheses.
                        Dim elencoOperai As String = String.Empty

                        For Each operaio As cdc_operai In attivita.rapportino.cdc_operai
                            ' A separator is added only once the string already holds a worker, so
                            ' the first entry has no leading "; ".
                            If Not String.IsNullOrWhiteSpace(elencoOperai) Then
                                elencoOperai &= "; "
                            End If
                            elencoOperai &= $"{operaio.operaio.matricola} {operaio.operaio.cognome} {operaio.operaio.nome} ({operaio.ore} ore)"

                        Next

                        ' Written even when empty; a report without workers leaves the cell blank.
                        wordTable.Cell(3, 2).Range.Text = elencoOperai

                        ' Row 4 holds the activity description itself.
                        wordTable.Cell(4, 1).Range.Text = "Attività"
                        wordTable.Cell(4, 1).Range.Font.Bold = True
                        wordTable.Cell(4, 2).Range.Text = attivita.DescrizioneAttivita

                    Next
                Next
            End If


            ' Sends the document to the default printer.
            wordDocument.PrintOut()

            ' Closed with False so the document is discarded without saving, then Word is shut
            ' down.
            wordDocument.Close(False)
            wordInstance.Quit()


        Catch ex As Exception
            ' Any error during query, build or print ends here with a single message; no partial
            ' retry is made.
            MessageBox.Show("Errore stampa report attività", "Errore esportazione", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Fills rapportino_produzioneB.xls for reports of DataInserimento and idTurnoCorrente whose
    ''' lavoro has battuti, ripiena, rampe and esplorazione all 0 and conteggia_sterile 1. Five
    ''' sections, one per cantiere.zona value, each give every report a block of rows; totals go to
    ''' rows 61 and 62. Needs excelApp still open, so it must run before AvviaStampa quits Excel.
    ''' Any exception shows one message.
    ''' </summary>
    Public Sub CreaRapportinoProduzione()
        Try


            Dim riga As Integer
            Dim colonna As Integer
            Dim indiceRiga As Integer
            Dim indiceColonna As Integer
            ' Reused by every section: cleared and refilled with the report ids of that zona
            ' before its loop runs.
            Dim elencoRapportino As New ArrayList
            ' Filled once from the header query; the material at index i owns column 16 + i in
            ' every block, so its order must match the header columns.
            Dim elencoMateriali As New ArrayList
            Dim sql As String
            Dim lettore As SqlClient.SqlDataReader
            ' Running sums over every section. Both grow only from extraction rows that were
            ' actually read, so rows skipped after an overflow are not counted.
            Dim tonnellate As Double
            Dim tonnellateSterile As Double
            ' Stays True until any section processes a report; it decides at the end whether the
            ' sheet is printed.
            Dim test As Boolean = True

            Dim db As New Database
            ' The GUID makes each report's copy a new file, so the three reports never overwrite
            ' one another's copy.
            Dim filePath As String = "c:\PI_TEMP\rapportino" & Guid.NewGuid.ToString & ".xls"

            tonnellate = 0
            tonnellateSterile = 0

            test = True

            'Modello del rapportino
            File.Copy(My.Application.Info.DirectoryPath & "\Modelli\rapportino_produzioneB.xls", filePath)

            'Apro l'applicazione e carico il modello
            wBook = excelApp.Workbooks.Open(filePath, False, False)

            'Rendo invisibile l'applicazione
            excelApp.Visible = False

            'Apro il primo foglio
            wSheet = CType(wBook.Worksheets(1), Excel.Worksheet)

            'Confeziono l'intestazione 
            riga = 1
            ' Header row 1: the long date format of DataInserimento goes in column 5.
            colonna = 5
            wSheet.Cells(riga, colonna) = FormatDateTime(DataInserimento, DateFormat.LongDate)

            colonna = 15
            ' Column 15 of row 1 shows the shift name and its details.
            wSheet.Cells(riga, colonna) = nomeTurno + " - " + dettagliTurno

            'Confeziono l'orizzontale dei rapportini
            'Carico l'elenco dei materiali inseriti nel rapportino
            elencoMateriali.Clear()
            ' Header query: distinct materials used by any report of this date and shift whose
            ' lavoro has none of the four flags set. The IN subquery gives each material once.
            sql = "select id, descrizione from materiale where id in("
            sql &= "select um.materiale "
            sql &= "from utilizzo_materiale as um  "
            sql &= "left join rapportino as r on um.rapportino = r.id "
            sql &= "left join lavoro as l on r.lavoro = l.id "
            ' RestituisciData formats DataInserimento, and the result is placed between the quotes
            ' as a date literal.
            sql &= "where r.data = '" & RestituisciData(mdlVariabili.DataInserimento, True)
            sql &= "' and turno = " & idTurnoCorrente
            sql &= " and l.battuti = 0 "
            sql &= "and l.ripiena = 0 "
            sql &= "and l.rampe = 0  "
            sql &= "and l.esplorazione = 0"
            sql &= ")"

            ' Each query in this method is bracketed by ApriConnessione and ChiudiConnessione on
            ' the same Database object.
            db.ApriConnessione()
            lettore = db.LeggiDati(sql)

            ' Material names go across row 4, starting at column 16.
            riga = 4
            colonna = 16
            ' At most 11 materials fit, columns 16 to 26. VB And evaluates both sides, so Read
            ' runs even when colonna has passed 26, but the loop still stops there.
            Do While lettore.Read And colonna <= 26
                ' The id is stored in the same order the name is written, keeping index i aligned
                ' with column 16 + i.
                elencoMateriali.Add(lettore("id"))
                wSheet.Cells(riga, colonna) = lettore("descrizione")
                colonna += 1
            Loop
            lettore.Close()
            db.ChiudiConnessione()

            'SEZIONE PRODUZIONE PRIMO QUADRO

            'Carico l'elenco dei rapportini
            sql = "select rapportino.id from rapportino, cantiere, lavoro where data = '" + RestituisciData(DataInserimento, True)
            ' Section for cantiere.zona 0: same lavoro filters as the header query plus
            ' conteggia_sterile 1.
            sql &= "' and cantiere.id = rapportino.cantiere "
            sql &= " and lavoro.id = rapportino.lavoro "
            sql &= " and lavoro.battuti = 0 "
            sql &= "and lavoro.ripiena = 0 "
            sql &= "and lavoro.rampe = 0  "
            sql &= "and lavoro.esplorazione = 0"
            sql &= " and conteggia_sterile = 1 "
            sql &= "and cantiere.zona = 0 "
            sql = sql & "and turno = " & idTurnoCorrente

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            ' Cleared before refill because the list object is shared by all sections.
            elencoRapportino.Clear()
            Do While lettore.Read
                elencoRapportino.Add(lettore("id"))
            Loop
            lettore.Close()
            db.ChiudiConnessione()

            'Carico il coefficiente relativo al bianco e grigio
            CaricaCoefficiente()

            'Riempio il rapportino
            riga = 7
            ' Zona 0 blocks start at row 7 and may not extend past row 17. Extraction totals use
            ' coefficienteBG, loaded by CaricaCoefficiente just above.
            For Each id As Integer In elencoRapportino
                ' Any processed report makes the sheet printable.
                test = False

                'Memorizzo la riga di partenza
                indiceRiga = riga


                'Carico cantiere e lavoro
                'Mi posizioneo sul cantiere
                sql = "select cantiere.nome, lavoro.descrizione "
                sql &= "from rapportino, cantiere, lavoro "
                sql &= "where cantiere.id = rapportino.cantiere "
                sql &= "and lavoro.id = rapportino.lavoro "
                sql = sql & "and rapportino.id = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                ' Read moves to the single row of the report's site and work; both values go on
                ' the block's first row.
                lettore.Read()

                colonna = 3
                ' Column 3 takes the site name, column 2 the work description.
                wSheet.Cells(riga, colonna) = lettore("nome")
                colonna = 2
                wSheet.Cells(riga, colonna) = lettore("descrizione")
                lettore.Close()
                db.ChiudiConnessione()

                ' indiceColonna is the row cursor; every list restarts it at the block's first row
                ' so the lists sit side by side.
                indiceColonna = riga

                'Leggo l'elenco degli operai
                sql = "select matricola, ore from cdc_operai where rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)

                ' One row per worker: registration number in column 4, hours in column 5.
                Do While lettore.Read
                    colonna = 4
                    wSheet.Cells(indiceColonna, colonna) = lettore("matricola")
                    colonna = 5
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    ' Reaching row 20 stops the worker list. The reader and connection are closed
                    ' here because the jump skips the normal closing lines and the indiceRiga
                    ' update.
                    If indiceColonna > 19 Then
                        MsgBox("I dati di produzione nord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postOperaiNord
                    End If

                Loop

                lettore.Close()
                db.ChiudiConnessione()

                ' Keeps indiceRiga at the last row used by the longest list so far. Example: block
                ' starts at 7, three workers leave the cursor at 10, so indiceRiga becomes 9.
                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
' Target of the worker overflow jump: extraction is still read for the same report.
postOperaiNord:

                'Carico l'estrazione
                sql = "select descrizione, ore, bianco, grigio, doc, sterile, tonnellate, sterile_talcoso "
                ' Extraction rows joined to the loader machine through estrazione.pala; this
                ' section also reads sterile_talcoso.
                sql &= "from estrazione, macchine "
                sql &= "where macchine.id = estrazione.pala "
                sql = sql & "and estrazione.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                ' Cursor reset so extraction rows start on the same row as the first worker.
                indiceColonna = riga

                Do While lettore.Read
                    ' Only grigio is scaled by coefficienteBG / 100. Example: tonnellate 10,
                    ' bianco 0.5, doc 0.1, grigio 0.2, coefficient 50 adds 10 × (0.5 + 0.1 + 0.1)
                    ' = 7.
                    tonnellate = tonnellate + (lettore("tonnellate") * (lettore("bianco") + lettore("doc") + lettore("grigio") * coefficienteBG / 100))
                    ' Sterile part: tonnellate times the sterile fraction, e.g. 10 × 0.25 adds
                    ' 2.5.
                    tonnellateSterile = tonnellateSterile + (lettore("tonnellate") * lettore("sterile"))
                    colonna = 6
                    ' Columns 6 and 7 hold machine and hours; 11 to 15 hold bianco, doc, grigio,
                    ' sterile and sterile_talcoso.
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    colonna = 11
                    wSheet.Cells(indiceColonna, colonna) = lettore("bianco")
                    colonna = 12
                    wSheet.Cells(indiceColonna, colonna) = lettore("doc")
                    colonna = 13
                    wSheet.Cells(indiceColonna, colonna) = lettore("grigio")
                    colonna = 14
                    wSheet.Cells(indiceColonna, colonna) = lettore("sterile")
                    colonna = 15
                    wSheet.Cells(indiceColonna, colonna) = lettore("sterile_talcoso")

                    indiceColonna += 1
                    ' Stops at row 18: message, close both, and skip the machine list too.
                    If indiceColonna > 17 Then
                        MsgBox("I dati di produzione nord non possono essere stampati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEstrazioneNord
                    End If
                Loop
                ' The reader is closed but the connection opened above stays open, and the machine
                ' query below reuses it.
                lettore.Close()

                'Carico l'utilizzo macchine
                sql = "select descrizione, ore "
                sql &= "from utilizzo_macchine, macchine "
                sql &= "where macchine.id = utilizzo_macchine.macchina "
                sql = sql & "and utilizzo_macchine.rapportino = " & id
                ' No ApriConnessione here: this query runs on the connection still open from the
                ' extraction query.
                lettore = db.LeggiDati(sql)

                ' Machine usage continues below the extraction rows in the same columns 6 and 7,
                ' without resetting the cursor.
                Do While lettore.Read
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    If indiceColonna > 17 Then
                        MsgBox("I dati di produzione nord non possono essere stampati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEstrazioneNord
                    End If

                Loop
                ' Closes the connection shared by extraction and machine queries.
                db.ChiudiConnessione()

                ' Extraction and machines share one cursor, so this update covers both lists
                ' together.
                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
' Reached normally or from either extraction or machine overflow.
postEstrazioneNord:

                'Carico l'utilizzo esplosivo
                sql = "select descrizione, quantita "
                sql &= "from esplosivo, utilizzo_esplosivo "
                sql &= "where utilizzo_esplosivo.esplosivo = esplosivo.id "
                sql = sql & "and utilizzo_esplosivo.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                ' Explosives restart at the block's first row, beside workers and machines.
                indiceColonna = riga

                Do While lettore.Read
                    ' Explosive description in column 8, quantity in column 10.
                    colonna = 8
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 10
                    wSheet.Cells(indiceColonna, colonna) = lettore("quantita")
                    indiceColonna += 1

                    If indiceColonna > 17 Then
                        MsgBox("I dati di produzione nord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEsplosivoNord
                    End If
                Loop

                lettore.Close()
                db.ChiudiConnessione()

                ' Same longest-list rule as above, applied to the explosive list.
                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If

' Reached normally or after an explosive overflow.
postEsplosivoNord:


                'Carico l'utilizzo materiale
                db.ApriConnessione()
                ' One connection serves every per-material query of this report.
                For i As Integer = 0 To elencoMateriali.Count - 1
                    ' Caps the loop at indexes 0 to 11, columns 16 to 27.
                    If i > 11 Then
                        Exit For
                    End If
                    ' Same column as the material's header in row 4.
                    colonna = 16 + i
                    sql = "select sum(quantita) from utilizzo_materiale "
                    sql &= "where rapportino = " & id
                    ' Total quantity of this material for this report only.
                    sql &= " and materiale = " & elencoMateriali.Item(i)

                    ' A failure on one material closes the reader and moves on, leaving that cell
                    ' as it is in the template.
                    Try
                        lettore = db.LeggiDati(sql)
                        lettore.Read()
                        ' Written on the block's first row, next to the site and work.
                        wSheet.Cells(riga, colonna) = lettore.Item(0)

                        lettore.Close()
                    Catch ex As Exception
                        lettore.Close()
                    End Try

                Next

                db.ChiudiConnessione()

                ' Next block starts after the longest list. Example: block at 7 with indiceRiga 10
                ' puts the next report at 11; a report with no rows still advances one row.
                riga = indiceRiga + 1
                ' Past row 17 the remaining zona 0 reports are dropped, and the method goes on
                ' with zona 1.
                If riga > 17 Then

                    MsgBox("I dati di produzione nord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    Exit For
                End If

            Next

            'SEZIONE PRODUZIONE SECONDO QUADRO
            'Carico l'elenco dei rapportini
            sql = "select rapportino.id from rapportino, cantiere, lavoro where data = '" + RestituisciData(DataInserimento, True)
            ' Section for cantiere.zona 1, same filters as zona 0.
            sql &= "' and cantiere.id = rapportino.cantiere "
            sql &= " and lavoro.id = rapportino.lavoro "
            sql &= " and lavoro.battuti = 0 "
            sql &= "and lavoro.ripiena = 0 "
            sql &= "and lavoro.rampe = 0  "
            sql &= "and lavoro.esplorazione = 0"
            sql &= " and conteggia_sterile = 1 "
            sql &= "and cantiere.zona = 1 "
            sql = sql & "and turno = " & idTurnoCorrente

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            elencoRapportino.Clear()
            Do While lettore.Read
                elencoRapportino.Add(lettore("id"))
            Loop
            lettore.Close()
            db.ChiudiConnessione()

            'Riempio il rapportino
            riga = 19
            ' Zona 1 blocks start at row 19; the limit checked below is row 29.
            For Each id As Integer In elencoRapportino
                test = False

                'Memorizzo la riga di partenza
                indiceRiga = riga


                'Carico cantiere e lavoro
                'Mi posizioneo sul cantiere
                sql = "select cantiere.nome, lavoro.descrizione "
                sql &= "from rapportino, cantiere, lavoro "
                sql &= "where cantiere.id = rapportino.cantiere "
                sql &= "and lavoro.id = rapportino.lavoro "
                sql = sql & "and rapportino.id = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                lettore.Read()

                colonna = 3
                wSheet.Cells(riga, colonna) = lettore("nome")
                colonna = 2
                wSheet.Cells(riga, colonna) = lettore("descrizione")
                lettore.Close()
                db.ChiudiConnessione()

                indiceColonna = riga

                'Leggo l'elenco degli operai
                sql = "select matricola, ore from cdc_operai where rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 4
                    wSheet.Cells(indiceColonna, colonna) = lettore("matricola")
                    colonna = 5
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    ' Reaching row 30 stops the worker list for this report.
                    If indiceColonna > 29 Then
                        MsgBox("I dati di produzione sud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postOperaiSud
                    End If

                Loop
                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postOperaiSud:

                'Carico l'estrazione
                sql = "select descrizione, ore, bianco, grigio, doc, sterile, tonnellate "
                ' This query, like the later sections, reads no sterile_talcoso, so column 15 is
                ' not written here.
                sql &= "from estrazione, macchine "
                sql &= "where macchine.id = estrazione.pala "
                sql = sql & "and estrazione.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                indiceColonna = riga

                Do While lettore.Read
                    ' Same tonnage formula as zona 0, added to the same running totals.
                    tonnellate = tonnellate + (lettore("tonnellate") * (lettore("bianco") + lettore("doc") + lettore("grigio") * coefficienteBG / 100))
                    tonnellateSterile = tonnellateSterile + (lettore("tonnellate") * lettore("sterile"))
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    colonna = 11
                    wSheet.Cells(indiceColonna, colonna) = lettore("bianco")
                    colonna = 12
                    wSheet.Cells(indiceColonna, colonna) = lettore("doc")
                    colonna = 13
                    wSheet.Cells(indiceColonna, colonna) = lettore("grigio")
                    colonna = 14
                    wSheet.Cells(indiceColonna, colonna) = lettore("sterile")

                    indiceColonna += 1
                    ' Stops at row 30 and skips the machine list of this report.
                    If indiceColonna > 29 Then
                        MsgBox("I dati di produzione sud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEstrazioneSud
                    End If
                Loop
                lettore.Close()

                'Carico l'utilizzo macchine
                sql = "select descrizione, ore "
                sql &= "from utilizzo_macchine, macchine "
                sql &= "where macchine.id = utilizzo_macchine.macchina "
                sql = sql & "and utilizzo_macchine.rapportino = " & id
                ' Runs on the connection left open after the extraction reader closed.
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    If indiceColonna > 29 Then
                        MsgBox("I dati di produzione nord non possono essere stampati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEstrazioneSud
                    End If

                Loop
                db.ChiudiConnessione()

                ' Covers extraction and machine rows together.
                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postEstrazioneSud:

                'Carico l'utilizzo esplosivo
                sql = "select descrizione, quantita "
                sql &= "from esplosivo, utilizzo_esplosivo "
                sql &= "where utilizzo_esplosivo.esplosivo = esplosivo.id "
                sql = sql & "and utilizzo_esplosivo.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                ' Cursor back to the block's first row for explosives.
                indiceColonna = riga

                Do While lettore.Read
                    colonna = 8
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 10
                    wSheet.Cells(indiceColonna, colonna) = lettore("quantita")
                    indiceColonna += 1

                    If indiceColonna > 29 Then
                        MsgBox("I dati di produzione sud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEsplosivoSud
                    End If
                Loop

                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postEsplosivoSud:


                'Carico l'utilizzo materiale
                db.ApriConnessione()
                For i As Integer = 0 To elencoMateriali.Count - 1
                    If i > 11 Then
                        Exit For
                    End If
                    colonna = 16 + i
                    sql = "select sum(quantita) from utilizzo_materiale "
                    sql &= "where rapportino = " & id
                    ' Material column again at 16 + i, aligned with the header.
                    sql &= " and materiale = " & elencoMateriali.Item(i)

                    Try
                        lettore = db.LeggiDati(sql)
                        lettore.Read()
                        wSheet.Cells(riga, colonna) = lettore.Item(0)

                        lettore.Close()
                    Catch ex As Exception
                        lettore.Close()
                    End Try

                Next

                db.ChiudiConnessione()

                ' Next block after the longest list of this report.
                riga = indiceRiga + 1

                ' Past row 29 the jump goes to postProdEST, so the zona 3 and zona 4 sections are
                ' skipped and the method continues with zona 2.
                If riga > 29 Then

                    MsgBox("I dati di produzione sud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    GoTo postProdEST
                End If

            Next

            'SEZIONE ESTSUD
            'Carico l'elenco dei rapportini
            sql = "select rapportino.id from rapportino, cantiere, lavoro where data = '" + RestituisciData(DataInserimento, True)
            ' Section for cantiere.zona 3, same filters.
            sql &= "' and cantiere.id = rapportino.cantiere "
            sql &= " and lavoro.id = rapportino.lavoro "
            sql &= " and lavoro.battuti = 0 "
            sql &= "and lavoro.ripiena = 0 "
            sql &= "and lavoro.rampe = 0  "
            sql &= "and lavoro.esplorazione = 0"
            sql &= " and conteggia_sterile = 1 "
            sql &= "and cantiere.zona = 3 "
            sql = sql & "and turno = " & idTurnoCorrente

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            elencoRapportino.Clear()
            Do While lettore.Read
                elencoRapportino.Add(lettore("id"))
            Loop
            lettore.Close()
            db.ChiudiConnessione()

            'Riempio il rapportino
            riga = 31
            ' Zona 3 blocks start at row 31; the limit is row 41.
            For Each id As Integer In elencoRapportino
                test = False

                'Memorizzo la riga di partenza
                indiceRiga = riga


                'Carico cantiere e lavoro
                'Mi posizioneo sul cantiere
                sql = "select cantiere.nome, lavoro.descrizione "
                sql &= "from rapportino, cantiere, lavoro "
                sql &= "where cantiere.id = rapportino.cantiere "
                sql &= "and lavoro.id = rapportino.lavoro "
                sql = sql & "and rapportino.id = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                lettore.Read()

                colonna = 3
                wSheet.Cells(riga, colonna) = lettore("nome")
                colonna = 2
                wSheet.Cells(riga, colonna) = lettore("descrizione")
                lettore.Close()
                db.ChiudiConnessione()

                indiceColonna = riga

                'Leggo l'elenco degli operai
                sql = "select matricola, ore from cdc_operai where rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 4
                    wSheet.Cells(indiceColonna, colonna) = lettore("matricola")
                    colonna = 5
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    ' Reaching row 42 stops the worker list.
                    If indiceColonna > 41 Then
                        MsgBox("I dati di produzione EstSud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postOperaiEstSud
                    End If

                Loop
                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postOperaiEstSud:

                'Carico l'estrazione
                sql = "select descrizione, ore, bianco, grigio, doc, sterile, tonnellate "
                sql &= "from estrazione, macchine "
                sql &= "where macchine.id = estrazione.pala "
                sql = sql & "and estrazione.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                indiceColonna = riga

                Do While lettore.Read
                    ' Same tonnage formula; totals keep growing across sections.
                    tonnellate = tonnellate + (lettore("tonnellate") * (lettore("bianco") + lettore("doc") + lettore("grigio") * coefficienteBG / 100))
                    tonnellateSterile = tonnellateSterile + (lettore("tonnellate") * lettore("sterile"))
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    colonna = 11
                    wSheet.Cells(indiceColonna, colonna) = lettore("bianco")
                    colonna = 12
                    wSheet.Cells(indiceColonna, colonna) = lettore("doc")
                    colonna = 13
                    wSheet.Cells(indiceColonna, colonna) = lettore("grigio")
                    colonna = 14
                    wSheet.Cells(indiceColonna, colonna) = lettore("sterile")

                    indiceColonna += 1
                    ' Row 42 is out of range: close and skip machines.
                    If indiceColonna > 41 Then
                        MsgBox("I dati di produzione EstSud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEstrazioneEstSud
                    End If
                Loop
                lettore.Close()

                'Carico l'utilizzo macchine
                sql = "select descrizione, ore "
                sql &= "from utilizzo_macchine, macchine "
                sql &= "where macchine.id = utilizzo_macchine.macchina "
                sql = sql & "and utilizzo_macchine.rapportino = " & id
                ' Reuses the connection still open from extraction.
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    If indiceColonna > 41 Then
                        MsgBox("I dati di produzione nord non possono essere stampati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEstrazioneEstSud
                    End If

                Loop
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postEstrazioneEstSud:

                'Carico l'utilizzo esplosivo
                sql = "select descrizione, quantita "
                sql &= "from esplosivo, utilizzo_esplosivo "
                sql &= "where utilizzo_esplosivo.esplosivo = esplosivo.id "
                sql = sql & "and utilizzo_esplosivo.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                ' Explosives restart at the block's first row.
                indiceColonna = riga

                Do While lettore.Read
                    colonna = 8
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 10
                    wSheet.Cells(indiceColonna, colonna) = lettore("quantita")
                    indiceColonna += 1

                    If indiceColonna > 41 Then
                        MsgBox("I dati di produzione EstSud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEsplosivoEstSud
                    End If
                Loop

                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postEsplosivoEstSud:


                'Carico l'utilizzo materiale
                db.ApriConnessione()
                For i As Integer = 0 To elencoMateriali.Count - 1
                    If i > 11 Then
                        Exit For
                    End If
                    colonna = 16 + i
                    sql = "select sum(quantita) from utilizzo_materiale "
                    sql &= "where rapportino = " & id
                    ' Material sum for this report, column 16 + i.
                    sql &= " and materiale = " & elencoMateriali.Item(i)

                    Try
                        lettore = db.LeggiDati(sql)
                        lettore.Read()
                        wSheet.Cells(riga, colonna) = lettore.Item(0)
                        lettore.Close()
                    Catch ex As Exception
                        lettore.Close()
                    End Try

                Next

                db.ChiudiConnessione()

                riga = indiceRiga + 1

                ' Past row 41 the jump skips the zona 4 section and goes on with zona 2.
                If riga > 41 Then
                    MsgBox("I dati di produzione EstSud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    GoTo postProdEST
                End If

            Next

            'SEZIONE EST NORD
            'Carico l'elenco dei rapportini
            sql = "select rapportino.id from rapportino, cantiere, lavoro where data = '" + RestituisciData(DataInserimento, True)
            ' Section for cantiere.zona 4, same filters.
            sql &= "' and cantiere.id = rapportino.cantiere "
            sql &= " and lavoro.id = rapportino.lavoro "
            sql &= " and lavoro.battuti = 0 "
            sql &= "and lavoro.ripiena = 0 "
            sql &= "and lavoro.rampe = 0  "
            sql &= "and lavoro.esplorazione = 0"
            sql &= " and conteggia_sterile = 1 "
            sql &= "and cantiere.zona = 4 "
            sql = sql & "and turno = " & idTurnoCorrente

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            elencoRapportino.Clear()
            Do While lettore.Read
                elencoRapportino.Add(lettore("id"))
            Loop
            lettore.Close()
            db.ChiudiConnessione()

            'Riempio il rapportino
            riga = 43
            ' Zona 4 blocks start at row 43; the limit is row 53.
            For Each id As Integer In elencoRapportino
                test = False

                'Memorizzo la riga di partenza
                indiceRiga = riga


                'Carico cantiere e lavoro
                'Mi posizioneo sul cantiere
                sql = "select cantiere.nome, lavoro.descrizione "
                sql &= "from rapportino, cantiere, lavoro "
                sql &= "where cantiere.id = rapportino.cantiere "
                sql &= "and lavoro.id = rapportino.lavoro "
                sql = sql & "and rapportino.id = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                lettore.Read()

                colonna = 3
                wSheet.Cells(riga, colonna) = lettore("nome")
                colonna = 2
                wSheet.Cells(riga, colonna) = lettore("descrizione")
                lettore.Close()
                db.ChiudiConnessione()

                indiceColonna = riga

                'Leggo l'elenco degli operai
                sql = "select matricola, ore from cdc_operai where rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 4
                    wSheet.Cells(indiceColonna, colonna) = lettore("matricola")
                    colonna = 5
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    ' Reaching row 54 stops the worker list.
                    If indiceColonna > 53 Then
                        MsgBox("I dati di produzione EstNord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postOperaiEstNord
                    End If

                Loop
                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postOperaiEstNord:

                'Carico l'estrazione
                sql = "select descrizione, ore, bianco, grigio, doc, sterile, tonnellate "
                sql &= "from estrazione, macchine "
                sql &= "where macchine.id = estrazione.pala "
                sql = sql & "and estrazione.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                indiceColonna = riga

                Do While lettore.Read
                    ' Same tonnage formula as the earlier sections.
                    tonnellate = tonnellate + (lettore("tonnellate") * (lettore("bianco") + lettore("doc") + lettore("grigio") * coefficienteBG / 100))
                    tonnellateSterile = tonnellateSterile + (lettore("tonnellate") * lettore("sterile"))
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    colonna = 11
                    wSheet.Cells(indiceColonna, colonna) = lettore("bianco")
                    colonna = 12
                    wSheet.Cells(indiceColonna, colonna) = lettore("doc")
                    colonna = 13
                    wSheet.Cells(indiceColonna, colonna) = lettore("grigio")
                    colonna = 14
                    wSheet.Cells(indiceColonna, colonna) = lettore("sterile")

                    indiceColonna += 1
                    ' Stops at row 54 and skips the machine list.
                    If indiceColonna > 53 Then
                        MsgBox("I dati di produzione EstNord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEstrazioneEstNord
                    End If
                Loop
                lettore.Close()

                'Carico l'utilizzo macchine
                sql = "select descrizione, ore "
                sql &= "from utilizzo_macchine, macchine "
                sql &= "where macchine.id = utilizzo_macchine.macchina "
                sql = sql & "and utilizzo_macchine.rapportino = " & id
                ' Runs on the open connection from the extraction query.
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    If indiceColonna > 53 Then
                        MsgBox("I dati di produzione Est. nord non possono essere stampati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEstrazioneEstNord
                    End If

                Loop
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postEstrazioneEstNord:

                'Carico l'utilizzo esplosivo
                sql = "select descrizione, quantita "
                sql &= "from esplosivo, utilizzo_esplosivo "
                sql &= "where utilizzo_esplosivo.esplosivo = esplosivo.id "
                sql = sql & "and utilizzo_esplosivo.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                ' Cursor reset for explosives.
                indiceColonna = riga

                Do While lettore.Read
                    colonna = 8
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 10
                    wSheet.Cells(indiceColonna, colonna) = lettore("quantita")
                    indiceColonna += 1

                    If indiceColonna > 53 Then
                        MsgBox("I dati di produzione EstNord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEsplosivoEstNord
                    End If
                Loop

                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postEsplosivoEstNord:


                'Carico l'utilizzo materiale
                db.ApriConnessione()
                For i As Integer = 0 To elencoMateriali.Count - 1
                    If i > 11 Then
                        Exit For
                    End If
                    colonna = 16 + i
                    sql = "select sum(quantita) from utilizzo_materiale "
                    sql &= "where rapportino = " & id
                    ' Per-material sum for this report.
                    sql &= " and materiale = " & elencoMateriali.Item(i)

                    Try
                        lettore = db.LeggiDati(sql)
                        lettore.Read()
                        wSheet.Cells(riga, colonna) = lettore.Item(0)
                        lettore.Close()
                    Catch ex As Exception
                        lettore.Close()
                    End Try

                Next

                db.ChiudiConnessione()

                riga = indiceRiga + 1

                ' This jump lands on postProdEST, which directly follows this section, so the next
                ' section still runs.
                If riga > 53 Then
                    MsgBox("I dati di produzione EstNord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    GoTo postProdEST
                End If

            Next

' Reached after the zona 4 section, or early from a zona 1 or zona 3 overflow.
postProdEST:

            'SEZIONE PRODUZIONE GENERALE
            'Carico l'elenco dei rapportini
            sql = "select rapportino.id from rapportino, cantiere, lavoro where data = '" + RestituisciData(DataInserimento, True)
            sql &= "' and cantiere.id = rapportino.cantiere "
            sql &= " and lavoro.id = rapportino.lavoro "
            sql &= " and lavoro.battuti = 0 "
            sql &= "and lavoro.ripiena = 0 "
            sql &= "and lavoro.rampe = 0  "
            sql &= "and lavoro.esplorazione = 0"
            sql &= " and conteggia_sterile = 1 "
            ' Section for cantiere.zona 2, the last one filled.
            sql &= "and cantiere.zona = 2 "
            sql = sql & "and turno = " & idTurnoCorrente

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            elencoRapportino.Clear()
            Do While lettore.Read
                elencoRapportino.Add(lettore("id"))
            Loop
            lettore.Close()
            db.ChiudiConnessione()

            'Riempio il rapportino
            riga = 55
            ' Zona 2 blocks start at row 55; the limit is row 59.
            For Each id As Integer In elencoRapportino
                test = False

                'Memorizzo la riga di partenza
                indiceRiga = riga


                'Carico cantiere e lavoro
                'Mi posizioneo sul cantiere
                sql = "select cantiere.nome, lavoro.descrizione "
                sql &= "from rapportino, cantiere, lavoro "
                sql &= "where cantiere.id = rapportino.cantiere "
                sql &= "and lavoro.id = rapportino.lavoro "
                sql = sql & "and rapportino.id = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                lettore.Read()

                colonna = 3
                wSheet.Cells(riga, colonna) = lettore("nome")
                colonna = 2
                wSheet.Cells(riga, colonna) = lettore("descrizione")
                lettore.Close()
                db.ChiudiConnessione()

                indiceColonna = riga

                'Leggo l'elenco degli operai
                sql = "select matricola, ore from cdc_operai where rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 4
                    wSheet.Cells(indiceColonna, colonna) = lettore("matricola")
                    colonna = 5
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    ' Reaching row 60 stops the worker list.
                    If indiceColonna > 59 Then
                        MsgBox("I dati di produzione generale non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postOperaiGenerale
                    End If

                Loop
                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postOperaiGenerale:

                'Carico l'estrazione
                sql = "select descrizione, ore, bianco, grigio, doc, sterile, tonnellate "
                sql &= "from estrazione, macchine "
                sql &= "where macchine.id = estrazione.pala "
                sql = sql & "and estrazione.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                indiceColonna = riga

                Do While lettore.Read
                    ' Last contribution to the tonnage totals written below.
                    tonnellate = tonnellate + (lettore("tonnellate") * (lettore("bianco") + lettore("doc") + lettore("grigio") * coefficienteBG / 100))
                    tonnellateSterile = tonnellateSterile + (lettore("tonnellate") * lettore("sterile"))
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    colonna = 11
                    wSheet.Cells(indiceColonna, colonna) = lettore("bianco")
                    colonna = 12
                    wSheet.Cells(indiceColonna, colonna) = lettore("doc")
                    colonna = 13
                    wSheet.Cells(indiceColonna, colonna) = lettore("grigio")
                    colonna = 14
                    wSheet.Cells(indiceColonna, colonna) = lettore("sterile")

                    indiceColonna += 1
                    ' Stops at row 60 and skips the machine list.
                    If indiceColonna > 59 Then
                        MsgBox("I dati di produzione generale non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEstrazioneGenerale
                    End If
                Loop
                lettore.Close()

                'Carico l'utilizzo macchine
                sql = "select descrizione, ore "
                sql &= "from utilizzo_macchine, macchine "
                sql &= "where macchine.id = utilizzo_macchine.macchina "
                sql = sql & "and utilizzo_macchine.rapportino = " & id
                ' Reuses the connection left open after the extraction reader closed.
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    If indiceColonna > 59 Then
                        MsgBox("I dati di produzione nord non possono essere stampati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEstrazioneGenerale
                    End If

                Loop
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postEstrazioneGenerale:

                'Carico l'utilizzo esplosivo
                sql = "select descrizione, quantita "
                sql &= "from esplosivo, utilizzo_esplosivo "
                sql &= "where utilizzo_esplosivo.esplosivo = esplosivo.id "
                sql = sql & "and utilizzo_esplosivo.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                ' Explosives start again at the block's first row.
                indiceColonna = riga

                Do While lettore.Read
                    colonna = 8
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 10
                    wSheet.Cells(indiceColonna, colonna) = lettore("quantita")
                    indiceColonna += 1

                    If indiceColonna > 59 Then
                        MsgBox("I dati di produzione generale non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postEsplosivoGenerale
                    End If
                Loop

                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postEsplosivoGenerale:


                'Carico l'utilizzo materiale
                db.ApriConnessione()
                For i As Integer = 0 To elencoMateriali.Count - 1
                    If i > 11 Then
                        Exit For
                    End If
                    colonna = 16 + i
                    sql = "select sum(quantita) from utilizzo_materiale "
                    sql &= "where rapportino = " & id
                    ' Material sum per report for the zona 2 block.
                    sql &= " and materiale = " & elencoMateriali.Item(i)

                    Try
                        lettore = db.LeggiDati(sql)
                        lettore.Read()
                        wSheet.Cells(riga, colonna) = lettore.Item(0)
                        lettore.Close()
                    Catch ex As Exception
                        lettore.Close()
                    End Try

                Next

                db.ChiudiConnessione()

                riga = indiceRiga + 1

                ' Past row 59 the remaining zona 2 reports are dropped and the totals are written.
                If riga > 59 Then
                    MsgBox("I dati di produzione generale non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    Exit For
                End If

            Next

            ' Row 61, column 3: weighted tonnage with two decimals. With the totals 7 and 2.5 from
            ' the examples above, it shows 7.00.
            riga = 61
            colonna = 3
            wSheet.Cells(riga, colonna) = FormatNumber(tonnellate, 2)

            riga = 62
            ' Row 62 adds the sterile part: 7 + 2.5 shows 9.50.
            wSheet.Cells(riga, colonna) = FormatNumber(tonnellate + tonnellateSterile, 2)

            ' No report in any section means test is still True and nothing is printed.
            If Not test Then

                wSheet.PrintOut()
            End If

            ' Closed with False, so the filled sheet is not saved back to the copy.
            wBook.Close(False)

            ' Cleared so the next report method starts from fresh references.
            wBook = Nothing
            wSheet = Nothing

        Catch ex As Exception
            ' Any error, including a missing template or an empty first read, ends the method
            ' here.
            MessageBox.Show("Errore stampa rapportino produzione", "Errore stampa rapportino", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Fills rapportino_ripienaB.xls for reports of the date and shift whose lavoro has ripiena or
    ''' battuti set and whose conteggia_sterile is 1, in four zona sections: 0, 1, 3 and 4. Each
    ''' report gets a row block like the production sheet, with ripiena trips in place of
    ''' extraction. The mq × viaggi total goes to row 70. Errors show one message.
    ''' </summary>
    Private Sub CreaRapportinoRipiena()
        Try


            Dim riga As Integer
            Dim colonna As Integer
            Dim indiceRiga As Integer
            Dim indiceColonna As Integer
            Dim elencoRapportino As New ArrayList
            Dim elencoMateriali As New ArrayList
            Dim sql As String
            Dim db As New Database
            Dim lettore As SqlClient.SqlDataReader
            Dim test As Boolean = True
            ' GUID-named copy, so this report's file never clashes with the other two.
            Dim filePath As String = "c:\PI_TEMP\rapportino" & Guid.NewGuid.ToString & ".xls"
            ' Sum of mq × viaggi over every ripiena row read in all sections.
            Dim aBagnare As Double

            aBagnare = 0
            test = True

            'Modello del rapportino
            File.Copy(My.Application.Info.DirectoryPath & "\Modelli\rapportino_ripienaB.xls", filePath)

            'Apro l'applicazione e carico il modello
            Me.wBook = Me.excelApp.Workbooks.Open(filePath, False, False)

            'Rendo invisibile l'applicazione
            Me.excelApp.Visible = False

            'Apro il primo foglio
            Me.wSheet = CType(Me.wBook.Worksheets(1), Excel.Worksheet)

            'Confeziono l'intestazione 
            riga = 1
            ' Header row 1: long date in column 6, shift name in column 14.
            colonna = 6
            Me.wSheet.Cells(riga, colonna) = FormatDateTime(DataInserimento, DateFormat.LongDate)

            colonna = 14
            Me.wSheet.Cells(riga, colonna) = nomeTurno

            'Confeziono l'orizzontale dei rapportini
            'Carico l'elenco dei materiali inseriti nel rapportino
            elencoMateriali.Clear()
            ' Materials used by reports of this date and shift whose lavoro has battuti or ripiena
            ' set.
            sql = "select id, descrizione from materiale where id in( "
            sql &= "select um.materiale "
            sql &= "from utilizzo_materiale as um "
            sql &= "left join rapportino as r on um.rapportino = r.id "
            sql &= "left join lavoro as l on r.lavoro = l.id "
            ' RestituisciData produces the date placed between the quotes.
            sql &= "where r.data = '" & RestituisciData(mdlVariabili.DataInserimento, True)
            sql = sql & "' and turno = " & idTurnoCorrente
            sql &= "and (l.battuti = 1 "
            sql &= "or l.ripiena = 1) "
            sql &= ")"

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)

            ' Material names run across row 4 from column 9.
            riga = 4
            colonna = 9
            ' Up to 18 materials, columns 9 to 26; the id list keeps the same order.
            Do While lettore.Read And colonna <= 26
                elencoMateriali.Add(lettore("id"))
                Me.wSheet.Cells(riga, colonna) = lettore("descrizione")
                colonna += 1
            Loop
            lettore.Close()
            db.ChiudiConnessione()

            'SEZIONE RIPIENA PRIMO QUADRO

            'Carico l'elenco dei rapportini
            sql = "select rapportino.id from rapportino, cantiere, lavoro where data = '" + RestituisciData(mdlVariabili.DataInserimento, True)
            ' Section for cantiere.zona 0 with ripiena or battuti set.
            sql &= "' and cantiere.id = rapportino.cantiere "
            sql &= " and lavoro.id = rapportino.lavoro "
            sql &= " and (lavoro.ripiena = 1 or lavoro.battuti = 1)"
            sql &= " and conteggia_sterile = 1 "
            sql &= "and cantiere.zona = 0 "
            sql = sql & "and turno = " & idTurnoCorrente

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            elencoRapportino.Clear()
            Do While lettore.Read
                elencoRapportino.Add(lettore("id"))
            Loop
            lettore.Close()
            db.ChiudiConnessione()

            'Riempio il rapportino
            riga = 6
            ' Zona 0 blocks start at row 6; the limit is row 19.
            For Each id As Integer In elencoRapportino
                test = False

                'Memorizzo la riga di partenza
                indiceRiga = riga


                'Carico cantiere e lavoro
                'Mi posizioneo sul cantiere
                sql = "select cantiere.nome, lavoro.descrizione "
                sql &= "from rapportino, cantiere, lavoro "
                sql &= "where cantiere.id = rapportino.cantiere "
                sql &= "and lavoro.id = rapportino.lavoro "
                sql = sql & "and rapportino.id = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                ' Single row with site and work for this report.
                lettore.Read()

                colonna = 3
                wSheet.Cells(riga, colonna) = lettore("nome")
                colonna = 2
                wSheet.Cells(riga, colonna) = lettore("descrizione")
                lettore.Close()
                db.ChiudiConnessione()

                ' Row cursor restarts at the block's first row for each list.
                indiceColonna = riga

                'Leggo l'elenco degli operai
                sql = "select matricola, ore from cdc_operai where rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 4
                    wSheet.Cells(indiceColonna, colonna) = lettore("matricola")
                    colonna = 5
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    ' Reaching row 20 stops the worker list, closing reader and connection before
                    ' the jump.
                    If indiceColonna > 19 Then
                        MsgBox("I dati relativi alla ripiena nord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postOperaiNord
                    End If

                Loop

                lettore.Close()
                db.ChiudiConnessione()

                ' Example: block at 6 with four workers leaves the cursor at 10, so indiceRiga
                ' becomes 9.
                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If

postOperaiNord:

                'Carico la ripiena
                sql = "select descrizione, ore, viaggi, mq "
                ' Ripiena rows joined to the vehicle through ripiena.mezzo.
                sql &= "from ripiena, macchine "
                sql &= "where macchine.id = ripiena.mezzo "
                sql = sql & "and ripiena.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                indiceColonna = riga

                Do While lettore.Read
                    ' Example: 12 mq over 3 trips adds 36 to aBagnare.
                    aBagnare = aBagnare + (lettore("mq") * lettore("viaggi"))
                    ' Vehicle in column 6, hours in 7, trips in 8.
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    colonna = 8
                    wSheet.Cells(indiceColonna, colonna) = lettore("viaggi")

                    indiceColonna += 1
                    ' Row 20 is out of range: skip the machine list too.
                    If indiceColonna > 19 Then
                        MsgBox("I dati relativi alla ripiena nord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postRipienaNord
                    End If
                Loop
                ' Reader closed; the connection stays open for the machine query.
                lettore.Close()

                'Carico l'utilizzo macchine
                sql = "select descrizione, ore "
                sql &= "from utilizzo_macchine, macchine "
                sql &= "where macchine.id = utilizzo_macchine.macchina "
                sql = sql & "and utilizzo_macchine.rapportino = " & id
                lettore = db.LeggiDati(sql)

                ' Machine rows follow the ripiena rows in columns 6 and 7 on the same cursor.
                Do While lettore.Read
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    If indiceColonna > 19 Then
                        MsgBox("I dati di produzione nord non possono essere stampati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postRipienaNord
                    End If

                Loop
                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
' Reached normally or after a ripiena or machine overflow.
postRipienaNord:

                'Carico l'utilizzo materiale
                db.ApriConnessione()
                ' No column cap here: each header material, up to 18, gets column 9 + i.
                For i As Integer = 0 To elencoMateriali.Count - 1
                    colonna = 9 + i
                    sql = "select sum(quantita) from utilizzo_materiale "
                    sql &= "where rapportino = " & id
                    sql &= " and materiale = " & elencoMateriali.Item(i)

                    Try
                        lettore = db.LeggiDati(sql)
                        lettore.Read()
                        wSheet.Cells(riga, colonna) = lettore.Item(0)

                        lettore.Close()
                    Catch ex As Exception
                        lettore.Close()
                    End Try

                Next

                db.ChiudiConnessione()

                ' Next block after the longest list of this report.
                riga = indiceRiga + 1

                ' Past row 19 the remaining zona 0 reports are dropped and zona 1 follows.
                If riga > 19 Then

                    MsgBox("I dati relativi alla ripiena nord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    Exit For
                End If

            Next

            'SEZIONE RIPIENA SECONDO QUADRO
            'Carico l'elenco dei rapportini
            sql = "select rapportino.id from rapportino, cantiere, lavoro where data = '" + RestituisciData(mdlVariabili.DataInserimento, True)
            ' Section for cantiere.zona 1.
            sql &= "' and cantiere.id = rapportino.cantiere "
            sql &= " and lavoro.id = rapportino.lavoro "
            sql &= " and (lavoro.ripiena = 1 or lavoro.battuti = 1)"
            sql &= " and conteggia_sterile = 1 "
            sql &= "and cantiere.zona = 1 "
            sql = sql & "and turno = " & idTurnoCorrente

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            elencoRapportino.Clear()
            Do While lettore.Read
                elencoRapportino.Add(lettore("id"))
            Loop
            lettore.Close()
            db.ChiudiConnessione()

            'Riempio il rapportino
            riga = 21
            ' Zona 1 blocks start at row 21; the limit is row 35.
            For Each id As Integer In elencoRapportino
                test = False

                'Memorizzo la riga di partenza
                indiceRiga = riga


                'Carico cantiere e lavoro
                'Mi posizioneo sul cantiere
                sql = "select cantiere.nome, lavoro.descrizione "
                sql &= "from rapportino, cantiere, lavoro "
                sql &= "where cantiere.id = rapportino.cantiere "
                sql &= "and lavoro.id = rapportino.lavoro "
                sql = sql & "and rapportino.id = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                lettore.Read()

                colonna = 3
                wSheet.Cells(riga, colonna) = lettore("nome")
                colonna = 2
                wSheet.Cells(riga, colonna) = lettore("descrizione")
                lettore.Close()
                db.ChiudiConnessione()

                indiceColonna = riga

                'Leggo l'elenco degli operai
                sql = "select matricola, ore from cdc_operai where rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 4
                    wSheet.Cells(indiceColonna, colonna) = lettore("matricola")
                    colonna = 5
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    ' Reaching row 36 stops the worker list.
                    If indiceColonna > 35 Then
                        MsgBox("I dati relativi alla ripiena sud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postOperaiSud
                    End If

                Loop

                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If


postOperaiSud:

                'Carico la ripiena
                sql = "select descrizione, ore, viaggi, mq "
                sql &= "from ripiena, macchine "
                sql &= "where macchine.id = ripiena.mezzo "
                sql = sql & "and ripiena.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                indiceColonna = riga

                Do While lettore.Read
                    ' Adds mq × viaggi to the same total used by every section.
                    aBagnare = aBagnare + (lettore("mq") * lettore("viaggi"))
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    colonna = 8
                    wSheet.Cells(indiceColonna, colonna) = lettore("viaggi")

                    indiceColonna += 1
                    ' Row 36 is out of range: skip machines.
                    If indiceColonna > 35 Then
                        MsgBox("I dati relativi alla ripiena sud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postRipienaSud
                    End If
                Loop
                lettore.Close()

                'Carico l'utilizzo macchine
                sql = "select descrizione, ore "
                sql &= "from utilizzo_macchine, macchine "
                sql &= "where macchine.id = utilizzo_macchine.macchina "
                sql = sql & "and utilizzo_macchine.rapportino = " & id
                ' Runs on the connection still open from the ripiena query.
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    If indiceColonna > 35 Then
                        MsgBox("I dati di produzione nord non possono essere stampati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postRipienaSud
                    End If

                Loop
                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postRipienaSud:

                'Carico l'utilizzo materiale
                db.ApriConnessione()
                For i As Integer = 0 To elencoMateriali.Count - 1
                    colonna = 9 + i
                    sql = "select sum(quantita) from utilizzo_materiale "
                    sql &= "where rapportino = " & id
                    ' Material sum for this report, in column 9 + i.
                    sql &= " and materiale = " & elencoMateriali.Item(i)

                    Try
                        lettore = db.LeggiDati(sql)
                        lettore.Read()
                        wSheet.Cells(riga, colonna) = lettore.Item(0)
                        lettore.Close()
                    Catch ex As Exception
                        lettore.Close()
                    End Try

                Next

                db.ChiudiConnessione()

                riga = indiceRiga + 1

                ' Past row 35 the jump goes to postProdEST, skipping the zona 3 and zona 4
                ' sections and writing the total.
                If riga > 35 Then
                    MsgBox("I dati relativi alla ripiena sud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    GoTo postProdEST
                End If

            Next

            'SEZIONE RIPIENA EST SUD

            'Carico l'elenco dei rapportini
            sql = "select rapportino.id from rapportino, cantiere, lavoro where data = '" + RestituisciData(mdlVariabili.DataInserimento, True)
            ' Section for cantiere.zona 3.
            sql &= "' and cantiere.id = rapportino.cantiere "
            sql &= " and lavoro.id = rapportino.lavoro "
            sql &= " and (lavoro.ripiena = 1 or lavoro.battuti = 1)"
            sql &= " and conteggia_sterile = 1 "
            sql &= "and cantiere.zona = 3 "
            sql = sql & "and turno = " & idTurnoCorrente

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            elencoRapportino.Clear()
            Do While lettore.Read
                elencoRapportino.Add(lettore("id"))
            Loop
            lettore.Close()
            db.ChiudiConnessione()

            'Riempio il rapportino
            riga = 37
            ' Zona 3 blocks start at row 37; the limit is row 51.
            For Each id As Integer In elencoRapportino
                test = False

                'Memorizzo la riga di partenza
                indiceRiga = riga


                'Carico cantiere e lavoro
                'Mi posizioneo sul cantiere
                sql = "select cantiere.nome, lavoro.descrizione "
                sql &= "from rapportino, cantiere, lavoro "
                sql &= "where cantiere.id = rapportino.cantiere "
                sql &= "and lavoro.id = rapportino.lavoro "
                sql = sql & "and rapportino.id = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                lettore.Read()

                colonna = 3
                wSheet.Cells(riga, colonna) = lettore("nome")
                colonna = 2
                wSheet.Cells(riga, colonna) = lettore("descrizione")
                lettore.Close()
                db.ChiudiConnessione()

                indiceColonna = riga

                'Leggo l'elenco degli operai
                sql = "select matricola, ore from cdc_operai where rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 4
                    wSheet.Cells(indiceColonna, colonna) = lettore("matricola")
                    colonna = 5
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    ' Reaching row 52 stops the worker list.
                    If indiceColonna > 51 Then
                        MsgBox("I dati relativi alla ripiena EstSud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postOperaiEstSud
                    End If

                Loop

                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If

postOperaiEstSud:

                'Carico la ripiena
                sql = "select descrizione, ore, viaggi, mq "
                sql &= "from ripiena, macchine "
                sql &= "where macchine.id = ripiena.mezzo "
                sql = sql & "and ripiena.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                indiceColonna = riga

                Do While lettore.Read
                    ' Same mq × viaggi accumulation.
                    aBagnare = aBagnare + (lettore("mq") * lettore("viaggi"))
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    colonna = 8
                    wSheet.Cells(indiceColonna, colonna) = lettore("viaggi")

                    indiceColonna += 1
                    ' Row 52 is out of range: skip machines.
                    If indiceColonna > 51 Then
                        MsgBox("I dati relativi alla ripiena EstSud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postRipienaEstSud
                    End If
                Loop
                lettore.Close()

                'Carico l'utilizzo macchine
                sql = "select descrizione, ore "
                sql &= "from utilizzo_macchine, macchine "
                sql &= "where macchine.id = utilizzo_macchine.macchina "
                sql = sql & "and utilizzo_macchine.rapportino = " & id
                ' Reuses the open connection.
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    If indiceColonna > 51 Then
                        MsgBox("I dati di produzione nord non possono essere stampati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postRipienaEstSud
                    End If

                Loop
                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postRipienaEstSud:

                'Carico l'utilizzo materiale
                db.ApriConnessione()
                For i As Integer = 0 To elencoMateriali.Count - 1
                    colonna = 9 + i
                    sql = "select sum(quantita) from utilizzo_materiale "
                    sql &= "where rapportino = " & id
                    ' Per-material sum for the zona 3 block.
                    sql &= " and materiale = " & elencoMateriali.Item(i)

                    Try
                        lettore = db.LeggiDati(sql)
                        lettore.Read()
                        wSheet.Cells(riga, colonna) = lettore.Item(0)
                        lettore.Close()
                    Catch ex As Exception
                        lettore.Close()
                    End Try

                Next

                db.ChiudiConnessione()

                riga = indiceRiga + 1

                ' Past row 51 the zona 4 section is skipped and the total is written.
                If riga > 51 Then
                    MsgBox("I dati relativi alla ripiena EstSud non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    GoTo postProdEST
                End If

            Next

            'SEZIONE RIPIENA EST NORD

            'Carico l'elenco dei rapportini
            sql = "select rapportino.id from rapportino, cantiere, lavoro where data = '" + RestituisciData(mdlVariabili.DataInserimento, True)
            ' Section for cantiere.zona 4, the last one in this sheet.
            sql &= "' and cantiere.id = rapportino.cantiere "
            sql &= " and lavoro.id = rapportino.lavoro "
            sql &= " and (lavoro.ripiena = 1 or lavoro.battuti = 1)"
            sql &= " and conteggia_sterile = 1 "
            sql &= "and cantiere.zona = 4 "
            sql = sql & "and turno = " & idTurnoCorrente

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            elencoRapportino.Clear()
            Do While lettore.Read
                elencoRapportino.Add(lettore("id"))
            Loop
            lettore.Close()
            db.ChiudiConnessione()

            'Riempio il rapportino
            riga = 53
            ' Zona 4 blocks start at row 53; the limit is row 67.
            For Each id As Integer In elencoRapportino
                test = False

                'Memorizzo la riga di partenza
                indiceRiga = riga


                'Carico cantiere e lavoro
                'Mi posizioneo sul cantiere
                sql = "select cantiere.nome, lavoro.descrizione "
                sql &= "from rapportino, cantiere, lavoro "
                sql &= "where cantiere.id = rapportino.cantiere "
                sql &= "and lavoro.id = rapportino.lavoro "
                sql = sql & "and rapportino.id = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                lettore.Read()

                colonna = 3
                wSheet.Cells(riga, colonna) = lettore("nome")
                colonna = 2
                wSheet.Cells(riga, colonna) = lettore("descrizione")
                lettore.Close()
                db.ChiudiConnessione()

                indiceColonna = riga

                'Leggo l'elenco degli operai
                sql = "select matricola, ore from cdc_operai where rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 4
                    wSheet.Cells(indiceColonna, colonna) = lettore("matricola")
                    colonna = 5
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    ' Reaching row 68 stops the worker list.
                    If indiceColonna > 67 Then
                        MsgBox("I dati relativi alla ripiena EstNord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postOperaiEstNord
                    End If

                Loop

                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If

postOperaiEstNord:

                'Carico la ripiena
                sql = "select descrizione, ore, viaggi, mq "
                sql &= "from ripiena, macchine "
                sql &= "where macchine.id = ripiena.mezzo "
                sql = sql & "and ripiena.rapportino = " & id

                db.ApriConnessione()
                lettore = db.LeggiDati(sql)
                indiceColonna = riga

                Do While lettore.Read
                    ' Last contribution to aBagnare.
                    aBagnare = aBagnare + (lettore("mq") * lettore("viaggi"))
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    colonna = 8
                    wSheet.Cells(indiceColonna, colonna) = lettore("viaggi")

                    indiceColonna += 1
                    ' Row 68 is out of range: skip machines.
                    If indiceColonna > 67 Then
                        MsgBox("I dati relativi alla ripiena EstNord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postRipienaEstNord
                    End If
                Loop
                lettore.Close()

                'Carico l'utilizzo macchine
                sql = "select descrizione, ore "
                sql &= "from utilizzo_macchine, macchine "
                sql &= "where macchine.id = utilizzo_macchine.macchina "
                sql = sql & "and utilizzo_macchine.rapportino = " & id
                ' Runs on the connection left open after the ripiena reader closed.
                lettore = db.LeggiDati(sql)

                Do While lettore.Read
                    colonna = 6
                    wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                    colonna = 7
                    wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                    indiceColonna += 1

                    If indiceColonna > 67 Then
                        MsgBox("I dati di produzione nord non possono essere stampati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                        lettore.Close()
                        db.ChiudiConnessione()
                        GoTo postRipienaEstNord
                    End If

                Loop
                lettore.Close()
                db.ChiudiConnessione()

                If indiceColonna > indiceRiga Then
                    indiceRiga = indiceColonna - 1
                End If
postRipienaEstNord:

                'Carico l'utilizzo materiale
                db.ApriConnessione()
                For i As Integer = 0 To elencoMateriali.Count - 1
                    colonna = 9 + i
                    sql = "select sum(quantita) from utilizzo_materiale "
                    sql &= "where rapportino = " & id
                    ' Per-material sum for the zona 4 block.
                    sql &= " and materiale = " & elencoMateriali.Item(i)

                    Try
                        lettore = db.LeggiDati(sql)
                        lettore.Read()
                        wSheet.Cells(riga, colonna) = lettore.Item(0)
                        lettore.Close()
                    Catch ex As Exception
                        lettore.Close()
                    End Try

                Next

                db.ChiudiConnessione()

                riga = indiceRiga + 1

                ' Past row 67 the jump lands on postProdEST, which directly follows.
                If riga > 67 Then
                    MsgBox("I dati relativi alla ripiena EstNord non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    GoTo postProdEST
                End If

            Next

' Reached after zona 4, or early from a zona 1 or zona 3 overflow.
postProdEST:

            ' Row 70, column 3: the raw aBagnare sum, written without number formatting.
            riga = 70
            colonna = 3
            Me.wSheet.Cells(riga, colonna) = aBagnare

            ' Printed only if some section processed a report.
            If Not test Then
                Me.wSheet.PrintOut()
            End If

            ' Closed without saving; both fields cleared for the next report method.
            Me.wBook.Close(False)

            Me.wBook = Nothing
            Me.wSheet = Nothing

        Catch ex As Exception
            ' Any error in this report ends here; AvviaStampa then goes on with the production
            ' report.
            MessageBox.Show("Errore stampa rapportino ripiena", "Errore stampa rapportino", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Fills the ramp excavation template for reports whose lavoro has rampe or esplorazione set,
    ''' with no zona or conteggia_sterile filter. It then writes the metres excavated in the day.
    ''' This method has no Try; AvviaStampa shows its error and goes on.
    ''' </summary>
    Private Sub CreaRapportinoScavo()
        Dim riga As Integer
        Dim colonna As Integer
        Dim indiceRiga As Integer
        Dim indiceColonna As Integer
        Dim elencoRapportino As New ArrayList
        Dim elencoMateriali As New ArrayList
        Dim sql As String
        Dim db As New Database
        Dim lettore As SqlClient.SqlDataReader
        Dim test As Boolean = True
        ' Third GUID-named copy, separate from the other two reports' files.
        Dim filePath As String = "c:\PI_TEMP\rapportino" & Guid.NewGuid.ToString & ".xls"

        ' Stays True unless a report is found below, which then allows printing.
        test = True

        'Modello del rapportino
        File.Copy(My.Application.Info.DirectoryPath & "\Modelli\rapportino_scavo_roccia.xls", filePath)

        'Apro l'applicazione e carico il modello
        Me.wBook = Me.excelApp.Workbooks.Open(filePath, False, False)

        'Rendo invisibile l'applicazione
        Me.excelApp.Visible = False

        'Apro il primo foglio
        Me.wSheet = CType(Me.wBook.Worksheets(1), Excel.Worksheet)

        'Confeziono l'intestazione 
        riga = 1
        ' Header row 1: long date in column 7, shift name in column 16.
        colonna = 7
        Me.wSheet.Cells(riga, colonna) = FormatDateTime(DataInserimento, DateFormat.LongDate)

        colonna = 16
        Me.wSheet.Cells(riga, colonna) = nomeTurno

        'Confeziono l'orizzontale dei rapportini
        'Carico l'elenco dei materiali inseriti nel rapportino
        elencoMateriali.Clear()
        ' Materials used by reports of this date and shift whose lavoro has rampe or esplorazione
        ' set.
        sql = "select id, descrizione from materiale where id in( "
        sql &= "select um.materiale "
        sql &= "from utilizzo_materiale as um "
        sql &= "left join rapportino as r on um.rapportino = r.id "
        sql &= "left join lavoro as l on r.lavoro = l.id "
        sql &= "where r.data = '" & RestituisciData(mdlVariabili.DataInserimento, True)
        sql &= "' and turno = " & idTurnoCorrente
        sql &= " and (l.rampe = 1 or l.esplorazione = 1)"
        sql &= ")"

        db.ApriConnessione()
        lettore = db.LeggiDati(sql)

        ' Names across row 4 from column 9, at most 18 (columns 9 to 26), ids kept in the same
        ' order.
        riga = 4
        colonna = 9
        Do While lettore.Read And colonna <= 26
            elencoMateriali.Add(lettore("id"))
            Me.wSheet.Cells(riga, colonna) = lettore("descrizione")
            colonna += 1
        Loop
        lettore.Close()
        db.ChiudiConnessione()

        'SEZIONE RAMPE ED ESPLORAZIONE

        'Carico l'elenco dei rapportini
        sql = "select rapportino.id from rapportino, cantiere, lavoro where data = '" + RestituisciData(mdlVariabili.DataInserimento, True)
        ' No zona and no conteggia_sterile condition here, so every matching report of the shift
        ' lands in one section.
        sql &= "' and cantiere.id = rapportino.cantiere "
        sql &= " and lavoro.id = rapportino.lavoro "
        sql &= " and (lavoro.rampe = 1 or lavoro.esplorazione = 1)"
        sql = sql & "and turno = " & idTurnoCorrente

        db.ApriConnessione()
        lettore = db.LeggiDati(sql)
        elencoRapportino.Clear()
        Do While lettore.Read
            elencoRapportino.Add(lettore("id"))
        Loop
        lettore.Close()
        db.ChiudiConnessione()

        'Riempio il rapportino
        riga = 5
        ' Blocks start at row 5; a new block is only allowed while riga stays within row 22.
        For Each id As Integer In elencoRapportino
            test = False

            'Memorizzo la riga di partenza
            indiceRiga = riga


            'Carico cantiere e lavoro
            'Mi posizioneo sul cantiere
            sql = "select lavoro.descrizione "
            ' Only the work description is read; this sheet has no site column.
            sql &= "from rapportino, lavoro "
            sql &= "where lavoro.id = rapportino.lavoro "
            sql = sql & "and rapportino.id = " & id

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            lettore.Read()

            colonna = 1
            ' Work description in column 1 of the block's first row.
            wSheet.Cells(riga, colonna) = lettore("descrizione")
            lettore.Close()
            db.ChiudiConnessione()

            ' Row cursor starts at the block's first row for the worker list.
            indiceColonna = riga

            'Leggo l'elenco degli operai
            sql = "select matricola, ore from cdc_operai where rapportino = " & id

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)

            Do While lettore.Read
                ' Registration number in column 2, hours in column 3.
                colonna = 2
                wSheet.Cells(indiceColonna, colonna) = lettore("matricola")
                colonna = 3
                wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                indiceColonna += 1

                ' Reaching row 37 stops the worker list, closing reader and connection before the
                ' jump.
                If indiceColonna > 36 Then
                    MsgBox("I dati relativi allo scavo rampe non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    lettore.Close()
                    db.ChiudiConnessione()
                    GoTo postOperai
                End If

            Loop

            lettore.Close()
            db.ChiudiConnessione()

            ' Example: block at 5 with two workers leaves the cursor at 7, so indiceRiga becomes
            ' 6.
            If indiceColonna > indiceRiga Then
                indiceRiga = indiceColonna - 1
            End If


postOperai:

            'Carico l'estrazione
            sql = "select descrizione, ore, sterile "
            ' Only machine, hours and sterile are read; no tonnage total is kept in this report.
            sql &= "from estrazione, macchine "
            sql &= "where macchine.id = estrazione.pala "
            sql = sql & "and estrazione.rapportino = " & id

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            indiceColonna = riga

            Do While lettore.Read
                colonna = 4
                ' Columns 4, 5 and 6 hold machine, hours and sterile.
                wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                colonna = 5
                wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                colonna = 6
                wSheet.Cells(indiceColonna, colonna) = lettore("sterile")

                indiceColonna += 1
                ' Row 37 is out of range: jump past the extraction update.
                If indiceColonna > 36 Then
                    MsgBox("I dati relativi allo scavo rampe non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    lettore.Close()
                    db.ChiudiConnessione()
                    GoTo postEstrazione
                End If

            Loop
            lettore.Close()
            ' Unlike the other two reports, the connection is closed here, so the machine query
            ' reopens it.
            db.ChiudiConnessione()

            If indiceColonna > indiceRiga Then
                indiceRiga = indiceColonna - 1
            End If
postEstrazione:

            'Carico l'utilizzo macchine
            sql = "select descrizione, ore "
            sql &= "from utilizzo_macchine, macchine "
            sql &= "where macchine.id = utilizzo_macchine.macchina "
            sql = sql & "and utilizzo_macchine.rapportino = " & id
            ' Fresh connection for the machine list.
            db.ApriConnessione()
            lettore = db.LeggiDati(sql)

            ' Machines continue below the extraction rows in columns 4 and 5, on the same cursor.
            Do While lettore.Read
                colonna = 4
                wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                colonna = 5
                wSheet.Cells(indiceColonna, colonna) = lettore("ore")
                indiceColonna += 1

                ' Overflow at row 37 skips the update for machines.
                If indiceColonna > 36 Then
                    MsgBox("I dati relativi allo scavo rampe non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    lettore.Close()
                    db.ChiudiConnessione()
                    GoTo postMacchine
                End If

            Loop
            lettore.Close()
            db.ChiudiConnessione()

            ' Covers extraction and machine rows together, since they share the cursor.
            If indiceColonna > indiceRiga Then
                indiceRiga = indiceColonna - 1
            End If
postMacchine:

            'Carico l'utilizzo esplosivo
            sql = "select descrizione, quantita "
            sql &= "from esplosivo, utilizzo_esplosivo "
            sql &= "where utilizzo_esplosivo.esplosivo = esplosivo.id "
            sql = sql & "and utilizzo_esplosivo.rapportino = " & id

            db.ApriConnessione()
            lettore = db.LeggiDati(sql)
            ' Explosives restart at the block's first row.
            indiceColonna = riga

            Do While lettore.Read
                ' Explosive description in column 7, quantity in column 8.
                colonna = 7
                wSheet.Cells(indiceColonna, colonna) = lettore("descrizione")
                colonna = 8
                wSheet.Cells(indiceColonna, colonna) = lettore("quantita")
                indiceColonna += 1

                ' Row 37 is out of range: stop the explosive list.
                If indiceColonna > 36 Then
                    MsgBox("I dati relativi allo scavo rampe non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                    lettore.Close()
                    db.ChiudiConnessione()
                    GoTo postEsplosivo
                End If
            Loop

            lettore.Close()
            db.ChiudiConnessione()

            If indiceColonna > indiceRiga Then
                indiceRiga = indiceColonna - 1
            End If
postEsplosivo:


            'Carico l'utilizzo materiale
            db.ApriConnessione()
            ' Each header material gets column 9 + i on the block's first row.
            For i As Integer = 0 To elencoMateriali.Count - 1
                colonna = 9 + i
                sql = "select sum(quantita) from utilizzo_materiale "
                sql &= "where rapportino = " & id
                sql &= " and materiale = " & elencoMateriali.Item(i)
                ' A failed material query closes the reader and moves on.
                Try
                    lettore = db.LeggiDati(sql)
                    lettore.Read()
                    wSheet.Cells(riga, colonna) = lettore.Item(0)

                    lettore.Close()
                Catch ex As Exception
                    lettore.Close()
                End Try

            Next

            db.ChiudiConnessione()

            ' Next block after the longest list. Past row 22 the loop leaves and the remaining
            ' reports are dropped.
            riga = indiceRiga + 1
            If riga > 22 Then
                MsgBox("I dati relativi allo scavo rampe non possono essere riportati interamente sul rapportino, spazio insufficiente", MsgBoxStyle.Information, "Stampa Rapportino")
                GoTo postRampe
            End If

        Next

' Reached after the last report, or early when rows run out.
postRampe:


        Dim dataPerFineTurno As DateTime
        Dim datacontext_produzione As LinqDataAccess.Produzione.Model.ProduzioneDataModel
        Dim repository_produzione As LinqDataAccess.Produzione.Repository.ProduzioneRepository

        ' Midnight of DataInserimento's day, whatever its time of day.
        dataPerFineTurno = New DateTime(mdlVariabili.DataInserimento.Year, mdlVariabili.DataInserimento.Month, mdlVariabili.DataInserimento.Day, 0, 0, 0)
        datacontext_produzione = LinqDataAccess.LinqDALGlobals.Instance.GetNewProduzioneDataContext()
        repository_produzione = New LinqDataAccess.Produzione.Repository.ProduzioneRepository()

        ' Metres for the whole day, from 00:00 to 23:59: a day D at 14:30 queries from D 00:00 to
        ' D 23:59. The value goes to row 38, column 2.
        wSheet.Cells(38, 2) = repository_produzione.GetMetriScavoRampe(datacontext_produzione, dataPerFineTurno, dataPerFineTurno.AddDays(1).AddMinutes(-1))

        ' Printed only if at least one report was processed.
        If Not test Then
            Me.wSheet.PrintOut()
        End If

        ' Closed without saving; both fields cleared so the next Excel step starts clean.
        Me.wBook.Close(False)

        Me.wBook = Nothing
        Me.wSheet = Nothing


    End Sub

    ''' <summary>
    ''' Shown handler: maximizes the form once it is on screen.
    ''' </summary>
    Private Sub formRapportino_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Me.WindowState = FormWindowState.Maximized
        ' With the DemoVersion setting on, the form background turns dark green.
        If My.Settings.Item("DemoVersion") Then
            Me.BackColor = System.Drawing.Color.DarkGreen
        End If
    End Sub

    Private Sub lblStatus_Click(sender As System.Object, e As System.EventArgs) Handles lblStatus.Click

    End Sub
End Class
