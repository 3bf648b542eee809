' Keeps the materiale table and two in-memory lists of its rows in step, and reports material
' consumption against an Excel stock report. Carica clears and refills the active and inactive
' lists from the database. The insert, deactivate, reactivate and update methods first write to
' the database through the shared utility object and then adjust the lists to match, so Carica
' should run before the lists or getMateriale are relied on. VerificaConsumi sums usage per
' material over a date range, keyed by description. It then adds the availability and unit cost
' from matching rows on the first worksheet of the workbook. Values are written straight into the
' SQL text, with single quotes doubled and decimals passed through utility.ConvertiAPunto.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop


Public Class Materiali
    ''' <summary>
    ''' Holds materiale structures boxed in an ArrayList, so an item read out is a copy and changing
    ''' it does not change the list until it is stored back, as modificaMateriale does.
    ''' </summary>
    Private elencoMaterialiAttivi As New ArrayList
    ''' <summary>
    ''' Inactive materials: filled by Carica with attivo = 0 rows, and receives entries moved by
    ''' eliminaMateriale.
    ''' </summary>
    Private elencoMaterialiInattivi As New ArrayList

    'Verifica stato consumi materiale con controllo disponibilita
    Public Function VerificaConsumi(ByVal dataInizio As Date, ByVal dataFine As Date, Optional ByVal stockFile As String = "", Optional ByVal colDesc As Integer = 3, Optional ByVal colSel As Integer = 7, Optional ByVal colQta As Integer = 17) As Hashtable
        Dim MapDescription As Hashtable = New Hashtable
        ' Excel is started before the query so that the first catch block can quit it when the
        ' database read fails.
        Dim ExcelApp As New Excel.Application
        Dim ExcelWb As Excel.Workbook = Nothing
        Dim ExcelSheet As Excel.Worksheet
        Dim Line As Integer
        ' A structure, so reusing this one variable for every row is fine: each Add and each item
        ' assignment stores its own boxed copy.
        Dim rigaMaterialiConsumi As consumiMateriale
        Dim xlRange As Excel.Range


        Dim sqlstr As String
        ' Sums quantity per material over reports whose date lies between dataInizio and dataFine,
        ' both ends included, with both dates formatted by utility.RestituisciData.
        sqlstr = "select u.materiale as idMat, sum(u.quantita) as qty, m.descrizione, m.peso as peso "
        sqlstr = sqlstr + "from utilizzo_materiale as u, rapportino as r, materiale as m "
        sqlstr = sqlstr + "where r.id = u.rapportino "
        sqlstr = sqlstr + "and u.materiale = m.id "
        sqlstr = sqlstr + "and r.data >= '" & utility.RestituisciData(dataInizio, True)
        sqlstr = sqlstr + "' and r.data <= '" & utility.RestituisciData(dataFine, True)
        sqlstr = sqlstr + "' group by u.materiale, m.descrizione, m.peso"
        Dim myReader As SqlDataReader

        MapDescription.Clear()

        Try
            utility.ApriConnessione()
            myReader = utility.LeggiDati(sqlstr)
            While myReader.Read()
                'Carica dati su hashtable
                rigaMaterialiConsumi.id = myReader("idMat")
                rigaMaterialiConsumi.descrizione = myReader("descrizione")
                If Not IsDBNull(myReader("peso")) Then
                    ' Weight converts the summed quantity, e.g. qty 10 with peso 2.5 gives consumi
                    ' 25; a null, zero or negative peso leaves consumi equal to the raw quantity.
                    If myReader("peso") > 0 Then
                        rigaMaterialiConsumi.consumi = (Convert.ToDouble(myReader("qty"))) * (Convert.ToDouble(myReader("peso")))
                    Else
                        rigaMaterialiConsumi.consumi = myReader("qty")
                    End If
                Else
                    rigaMaterialiConsumi.consumi = myReader("qty")
                End If

                ' Hashtable.Add throws on a key already present, so two materials sharing a
                ' description end the read with the wrapped consumption error.
                MapDescription.Add(myReader("descrizione"), rigaMaterialiConsumi)
            End While
            myReader.Close()
            utility.ChiudiConnessione()
        Catch err As Exception
            utility.ChiudiConnessione()
            ExcelApp.Quit()
            Throw New Exception("Errore calcolo consumi materiale. " & err.Message)
        End Try

        'Carica dati da stock report excel
        Try
            ' An empty or unreadable stockFile makes Open throw, which is reported as a
            ' stock-report import error after Excel is quit.
            ExcelWb = ExcelApp.Workbooks.Open(stockFile)
            ExcelApp.Visible = False
            ExcelSheet = ExcelWb.Worksheets(1)
            ' Starts at row 2, treating row 1 as a header.
            Line = 2
            xlRange = ExcelSheet.Cells(Line, 1)
            While (xlRange.Text <> "") ' Finché la prima colonna della riga non è vuota non interrompe il ciclo.
                xlRange = ExcelSheet.Cells(Line, colDesc) 'Leggi descrizione
                Dim desc As String
                ' desc holds the stripped description used as the key for the write-back below.
                desc = utility.EliminaSpazi(xlRange.Text)
                'Carica in hasthable
                If (MapDescription.ContainsKey(utility.EliminaSpazi(xlRange.Text))) Then
                    rigaMaterialiConsumi = MapDescription.Item(utility.EliminaSpazi(xlRange.Text))
                    xlRange = ExcelSheet.Cells(Line, colSel) 'Leggi tipo dato
                    ' The colSel cell says what the colQta cell on the same row holds; text other
                    ' than "Qty" or "Cost" changes nothing, and the entry is stored back
                    ' unchanged.
                    Select Case (utility.EliminaSpazi(xlRange.Text))
                        Case "Qty"
                            xlRange = ExcelSheet.Cells(Line, colQta) 'Leggi quantità disponibile (considerato come sempre in kg)
                            ' Cell text is converted implicitly to Double, so a non-numeric cell
                            ' throws and is reported through the catch below.
                            rigaMaterialiConsumi.disponibilita = utility.EliminaSpazi(xlRange.Text)
                        Case "Cost"
                            xlRange = ExcelSheet.Cells(Line, colQta) 'Leggi costo
                            rigaMaterialiConsumi.costo = utility.EliminaSpazi(xlRange.Text)
                            ' Cost times weighted consumption, e.g. costo 3 and consumi 25 give
                            ' 75; if the Cost row comes before a Qty row, the order of the two
                            ' does not matter because consumi is already set from the query.
                            rigaMaterialiConsumi.costoConsumato = rigaMaterialiConsumi.costo * rigaMaterialiConsumi.consumi
                    End Select
                    ' Needed because rigaMaterialiConsumi is a copy taken out of the hashtable;
                    ' without this write-back the changes above would be lost.
                    MapDescription.Item(desc) = rigaMaterialiConsumi
                End If
                Line = Line + 1
                xlRange = ExcelSheet.Cells(Line, 1)
            End While
            ExcelWb.Close()
            ExcelApp.Quit()
        Catch err As Exception
            ' If Open itself failed, ExcelWb is still Nothing and only Excel is quit; Close(False)
            ' closes without saving.
            If ExcelWb IsNot Nothing Then ExcelWb.Close(False)
            ExcelApp.Quit()
            Throw New Exception("Errore importazione disponibilità magazzino da stock report. " & err.Message)
        End Try

        ' Entries with no matching Qty or Cost row keep disponibilita, costo and costoConsumato at
        ' 0.
        Return MapDescription

    End Function

    ''' <summary>
    ''' Reloads both lists over a single connection, opened here and closed at the end or on any
    ''' read failure. Nullable columns get defaults: FK_Categoria empty, numbers 0, flags False,
    ''' unita "n. s." and codice_magazzino an empty string. Columns read without a DBNull check
    ''' throw if they are null.
    ''' </summary>
    Public Sub Carica()
        Dim sqlstr As String
        Dim datiPresi As SqlClient.SqlDataReader
        Dim tempMateriale As materiale
        'inizializza il temp di lavoro
        tempMateriale = New materiale

        'ordinato in elenco lista
        elencoMaterialiAttivi.Clear()
        ' Active rows only; the second query below uses the same column list with attivo = 0.
        sqlstr = "select id, descrizione, posizione, preparazione, coltivazione, ripiena, manutenzione, officina, attivo, ins_mensile, unita, peso, codice_magazzino, costo, InserimentoAutoRipiena"
        sqlstr = sqlstr + ", ValorePerMQRipiena, Cemento, Fluidificante, FK_Categoria"
        sqlstr = sqlstr + " from materiale where attivo = 1"
        ' Opening is wrapped separately so that a failure here reports a connection error without
        ' trying to close.
        Try
            utility.ApriConnessione()
        Catch err As Exception
            Throw New Exception("Errore nell'apertura della connessione al database " & err.Message)
        End Try
        Try
            datiPresi = utility.LeggiDati(sqlstr)
        Catch err As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nella lettura dati dei materiali attivi dal database " & err.Message)
        End Try

        Try
            While datiPresi.Read()
                tempMateriale.id = datiPresi.Item("id")
                tempMateriale.descrizione = datiPresi.Item("descrizione")
                tempMateriale.posizione = datiPresi.Item("posizione")
                tempMateriale.preparazione = datiPresi.Item("preparazione")
                tempMateriale.coltivazione = datiPresi.Item("coltivazione")
                tempMateriale.ripiena = datiPresi.Item("ripiena")
                tempMateriale.insAutoRipiena = datiPresi.Item("InserimentoAutoRipiena")
                tempMateriale.Cemento = datiPresi.Item("Cemento")
                tempMateriale.Fluidificante = datiPresi.Item("Fluidificante")
                ' FK_Categoria is Nullable(Of Integer), so a DBNull becomes an empty value, which
                ' InserisciMateriale writes back as NULL.
                If IsDBNull(datiPresi.Item("FK_Categoria")) Then
                    tempMateriale.FK_Categoria = Nothing
                Else
                    tempMateriale.FK_Categoria = datiPresi("FK_Categoria")
                End If

                If IsDBNull(datiPresi.Item("ValorePerMQRipiena")) Then
                    tempMateriale.valorePerMQRipiena = 0
                Else
                    tempMateriale.valorePerMQRipiena = datiPresi.Item("ValorePerMQRipiena")
                End If
                If IsDBNull(datiPresi.Item("manutenzione")) Then
                    tempMateriale.manutenzione = False
                Else
                    tempMateriale.manutenzione = datiPresi.Item("manutenzione")
                End If
                If IsDBNull(datiPresi.Item("officina")) Then
                    tempMateriale.officina = False
                Else
                    tempMateriale.officina = datiPresi.Item("officina")
                End If
                tempMateriale.attivo = datiPresi.Item("attivo")
                If IsDBNull(datiPresi.Item("unita")) Then
                    tempMateriale.unita = "n. s."
                Else
                    tempMateriale.unita = datiPresi.Item("unita")
                End If
                If IsDBNull(datiPresi.Item("ins_mensile")) Then
                    tempMateriale.insMensile = False
                Else
                    tempMateriale.insMensile = datiPresi.Item("ins_mensile")
                End If
                If IsDBNull(datiPresi("peso")) Then
                    tempMateriale.peso = 0
                Else
                    tempMateriale.peso = datiPresi.Item("peso")
                End If
                If IsDBNull(datiPresi("codice_magazzino")) Then
                    tempMateriale.codiceMagazzino = ""
                Else
                    tempMateriale.codiceMagazzino = datiPresi.Item("codice_magazzino")
                End If
                If IsDBNull(datiPresi("costo")) Then
                    tempMateriale.costo = 0
                Else
                    tempMateriale.costo = datiPresi.Item("costo")
                End If


                ' Adds a boxed copy, so overwriting tempMateriale on the next row does not alter
                ' entries already in the list.
                elencoMaterialiAttivi.Add(tempMateriale)
            End While
        Catch err As Exception
            datiPresi.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore nella lettura del data reader. " & err.Message)
        End Try

        ' Only the reader is closed; the connection stays open for the inactive query.
        datiPresi.Close()

        elencoMaterialiInattivi.Clear()
        sqlstr = "select id, descrizione, posizione, preparazione, coltivazione, ripiena, manutenzione, officina, attivo, ins_mensile, unita, peso, codice_magazzino, costo, InserimentoAutoRipiena"
        sqlstr = sqlstr + ", ValorePerMQRipiena, Cemento, Fluidificante, FK_Categoria"
        sqlstr = sqlstr + " from materiale where attivo = 0"

        Try
            ' Same column mapping and null defaults as the active loop above, filling the inactive
            ' list.
            datiPresi = utility.LeggiDati(sqlstr)
        Catch err As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nella lettura dati dei materiali inattivi dal database " & err.Message)
        End Try

        Try
            While datiPresi.Read()
                tempMateriale.id = datiPresi.Item("id")
                tempMateriale.descrizione = datiPresi.Item("descrizione")
                tempMateriale.posizione = datiPresi.Item("posizione")
                tempMateriale.preparazione = datiPresi.Item("preparazione")
                tempMateriale.coltivazione = datiPresi.Item("coltivazione")
                tempMateriale.ripiena = datiPresi.Item("ripiena")
                tempMateriale.insAutoRipiena = datiPresi.Item("InserimentoAutoRipiena")
                tempMateriale.Cemento = datiPresi.Item("Cemento")
                tempMateriale.Fluidificante = datiPresi.Item("Fluidificante")

                If IsDBNull(datiPresi.Item("FK_Categoria")) Then
                    tempMateriale.FK_Categoria = Nothing
                Else
                    tempMateriale.FK_Categoria = datiPresi("FK_Categoria")
                End If
                If IsDBNull(datiPresi.Item("ValorePerMQRipiena")) Then
                    tempMateriale.valorePerMQRipiena = 0
                Else
                    tempMateriale.valorePerMQRipiena = datiPresi.Item("ValorePerMQRipiena")
                End If
                If IsDBNull(datiPresi.Item("manutenzione")) Then
                    tempMateriale.manutenzione = False
                Else
                    tempMateriale.manutenzione = datiPresi.Item("manutenzione")
                End If
                If IsDBNull(datiPresi.Item("officina")) Then
                    tempMateriale.officina = False
                Else
                    tempMateriale.officina = datiPresi.Item("officina")
                End If
                tempMateriale.attivo = datiPresi.Item("attivo")
                If IsDBNull(datiPresi.Item("unita")) Then
                    tempMateriale.unita = "n. s."
                Else
                    tempMateriale.unita = datiPresi.Item("unita")
                End If
                If IsDBNull(datiPresi.Item("ins_mensile")) Then
                    tempMateriale.insMensile = False
                Else
                    tempMateriale.insMensile = datiPresi.Item("ins_mensile")
                End If
                If IsDBNull(datiPresi("peso")) Then
                    tempMateriale.peso = 0
                Else
                    tempMateriale.peso = datiPresi.Item("peso")
                End If
                If IsDBNull(datiPresi("codice_magazzino")) Then
                    tempMateriale.codiceMagazzino = ""
                Else
                    tempMateriale.codiceMagazzino = datiPresi.Item("codice_magazzino")
                End If
                If IsDBNull(datiPresi("costo")) Then
                    tempMateriale.costo = 0
                Else
                    tempMateriale.costo = datiPresi.Item("costo")
                End If

                elencoMaterialiInattivi.Add(tempMateriale)
            End While
        Catch err As Exception
            datiPresi.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore nella lettura del data reader. " & err.Message)
        End Try

        datiPresi.Close()
        ' The connection opened at the start of Carica is closed only here on success.
        utility.ChiudiConnessione()
    End Sub

    ''' <summary>
    ''' The caller supplies the id. Values are appended in the same order as the column list, so
    ''' adding a column needs a matching value at the same position. Boolean fields are written as 1
    ''' or 0.
    ''' </summary>
    Public Sub InserisciMateriale(ByVal tempMateriale As materiale)
        Dim sqlstr As String

        sqlstr = "insert into materiale (id, descrizione, posizione, preparazione, coltivazione, manutenzione, "
        sqlstr = sqlstr + "officina, ripiena, attivo, ins_mensile, unita, peso, codice_magazzino, costo, InserimentoAutoRipiena, ValorePerMQRipiena, Cemento, Fluidificante, FK_Categoria) values ("
        sqlstr = sqlstr + CStr(tempMateriale.id)
        ' Doubling single quotes keeps a description such as L'olio inside its SQL string literal.
        sqlstr = sqlstr + ", '" + Replace(tempMateriale.descrizione, "'", "''")
        sqlstr = sqlstr + "', " + CStr(tempMateriale.posizione)
        'calcola il valore della preparazione
        If tempMateriale.preparazione = True Then
            sqlstr = sqlstr + ", 1"
        Else
            sqlstr = sqlstr + ", 0"
        End If
        'calcola il valore della coltivazione
        If tempMateriale.coltivazione = True Then
            sqlstr = sqlstr + ", 1"
        Else
            sqlstr = sqlstr + ", 0"
        End If
        'calcola il valore della manutenzione
        If tempMateriale.manutenzione = True Then
            sqlstr = sqlstr + ", 1"
        Else
            sqlstr = sqlstr + ", 0"
        End If
        'calcola il valore della officina
        If tempMateriale.officina = True Then
            sqlstr = sqlstr + ", 1"
        Else
            sqlstr = sqlstr + ", 0"
        End If
        'calcola il valore della ripiena
        If tempMateriale.ripiena = True Then
            sqlstr = sqlstr + ", 1"
        Else
            sqlstr = sqlstr + ", 0"
        End If
        'calcola il valore della attivo
        If tempMateriale.attivo = True Then
            sqlstr = sqlstr + ", 1"
        Else
            sqlstr = sqlstr + ", 0"
        End If
        'calcola il valore della ins_mensile
        If tempMateriale.insMensile = True Then
            sqlstr = sqlstr + ", 1"
        Else
            sqlstr = sqlstr + ", 0"
        End If
        sqlstr = sqlstr + ", '" + Replace(tempMateriale.unita, "'", "''")
        ' peso, costo and valorePerMQRipiena all go through utility.ConvertiAPunto before being
        ' placed in the SQL.
        sqlstr = sqlstr + "', " + utility.ConvertiAPunto(tempMateriale.peso)
        sqlstr = sqlstr + ", '" + Replace(tempMateriale.codiceMagazzino, "'", "''") + "'"
        sqlstr = sqlstr + ", " + utility.ConvertiAPunto(tempMateriale.costo)

        'calcola il valore di InserimentoAutoRipiena
        If tempMateriale.insAutoRipiena = True Then
            sqlstr = sqlstr + ", 1"
        Else
            sqlstr = sqlstr + ", 0"
        End If
        sqlstr = sqlstr + ", " + utility.ConvertiAPunto(tempMateriale.valorePerMQRipiena)
        If tempMateriale.Cemento Then
            sqlstr = sqlstr + ", 1"
        Else
            sqlstr = sqlstr + ", 0"
        End If
        If tempMateriale.Fluidificante Then
            sqlstr = sqlstr + ", 1"
        Else
            sqlstr = sqlstr + ", 0"
        End If
        ' Also closes the values list: a category of 4 appends ", 4)", an empty one appends ",
        ' NULL)".
        If tempMateriale.FK_Categoria.HasValue Then
            sqlstr = sqlstr + String.Format(", {0})", tempMateriale.FK_Categoria)
        Else
            sqlstr = sqlstr + ", NULL)"
        End If
        Try
            utility.EseguiSql(sqlstr)
            ' The list is updated only after EseguiSql returns, so a failed insert leaves it
            ' unchanged.
            elencoMaterialiAttivi.Add(tempMateriale)  'inserisce il materiale inserito anche nella lista dei materiali attivi.
        Catch err As Exception
            Throw New Exception("Errore aggiunta del materiale nel database" & err.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Marks the row inactive with attivo = 0 instead of deleting it, then moves the entry between
    ''' lists. ArrayList.Remove matches by Equals, which for this structure compares field values.
    ''' An argument that differs from the stored copy is therefore not removed, though it is still
    ''' added to the inactive list.
    ''' </summary>
    Public Sub eliminaMateriale(ByVal tempMateriale As materiale)
        Dim sqlstr As String
        sqlstr = "update materiale set attivo = 0 where id = " & CStr(tempMateriale.id)
        Try
            utility.EseguiSql(sqlstr)
            elencoMaterialiAttivi.Remove(tempMateriale)
            elencoMaterialiInattivi.Add(tempMateriale)
        Catch err As Exception
            Throw New Exception("Errore nell'eliminazione del materiale" & err.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reverse of eliminaMateriale: sets attivo = 1 and moves the entry from the inactive to the
    ''' active list, with the same field-by-field matching on Remove.
    ''' </summary>
    Public Sub riattivaMateriale(ByVal tempMateriale As materiale)
        Dim sqlstr As String
        sqlstr = "update materiale set attivo = 1 where id = " & CStr(tempMateriale.id)
        Try
            utility.EseguiSql(sqlstr)
            elencoMaterialiInattivi.Remove(tempMateriale)
            elencoMaterialiAttivi.Add(tempMateriale)
        Catch err As Exception
            Throw New Exception("Errore nel riattivare il materiale" & err.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites every column except id from the structure, then replaces the active-list entry with
    ''' the same id unless disattivaUpdateLista is True; the inactive list is never updated here.
    ''' </summary>
    Public Sub modificaMateriale(ByVal tempMateriale As materiale, Optional ByVal disattivaUpdateLista As Boolean = False)
        Dim materialeDaModificare As materiale
        Dim sqlstr As String

        sqlstr = "update materiale set descrizione = '" + Replace(tempMateriale.descrizione, "'", "''")
        sqlstr = sqlstr + "', posizione = " + CStr(tempMateriale.posizione)
        'calcola il valore della preparazione
        If tempMateriale.preparazione = True Then
            sqlstr = sqlstr + ", preparazione = 1"
        Else
            sqlstr = sqlstr + ", preparazione = 0"
        End If
        'calcola il valore della coltivazione
        If tempMateriale.coltivazione = True Then
            sqlstr = sqlstr + ", coltivazione = 1"
        Else
            sqlstr = sqlstr + ", coltivazione = 0"
        End If
        'calcola il valore della manutenzione
        If tempMateriale.manutenzione = True Then
            sqlstr = sqlstr + ", manutenzione = 1"
        Else
            sqlstr = sqlstr + ", manutenzione = 0"
        End If
        'calcola il valore della officina
        If tempMateriale.officina = True Then
            sqlstr = sqlstr + ", officina = 1"
        Else
            sqlstr = sqlstr + ", officina = 0"
        End If
        'calcola il valore della ripiena
        If tempMateriale.ripiena = True Then
            sqlstr = sqlstr + ", ripiena = 1"
        Else
            sqlstr = sqlstr + ", ripiena = 0"
        End If
        'calcola il valore della attivo
        If tempMateriale.attivo = True Then
            sqlstr = sqlstr + ", attivo = 1"
        Else
            sqlstr = sqlstr + ", attivo = 0"
        End If
        'calcola il valore della ins_mensile
        If tempMateriale.insMensile = True Then
            sqlstr = sqlstr + ", ins_mensile = 1"
        Else
            sqlstr = sqlstr + ", ins_mensile = 0"
        End If

        If tempMateriale.insAutoRipiena = True Then
            sqlstr = sqlstr + ", InserimentoAutoRipiena = 1"
        Else
            sqlstr = sqlstr + ", InserimentoAutoRipiena = 0"
        End If
        If tempMateriale.Cemento Then
            sqlstr = sqlstr + ", Cemento = 1"
        Else
            sqlstr = sqlstr + ", Cemento = 0"
        End If
        ' With no category the SET clause omits FK_Categoria, so the stored category is kept
        ' rather than cleared.
        If tempMateriale.FK_Categoria.HasValue Then
            sqlstr = sqlstr + ", FK_Categoria = " + CStr(tempMateriale.FK_Categoria)
        End If
        If tempMateriale.Fluidificante Then
            sqlstr = sqlstr + ", Fluidificante = 1"
        Else
            sqlstr = sqlstr + ", Fluidificante = 0"
        End If
        sqlstr = sqlstr + ", ValorePerMQRipiena = " + utility.ConvertiAPunto(tempMateriale.valorePerMQRipiena)
        sqlstr = sqlstr + ", unita = '" + Replace(tempMateriale.unita, "'", "''") + "'"
        sqlstr = sqlstr + ", peso = " + utility.ConvertiAPunto(tempMateriale.peso)
        sqlstr = sqlstr + ", codice_magazzino = '" + Replace(tempMateriale.codiceMagazzino, "'", "''") + "'"
        sqlstr = sqlstr + ", costo = " + utility.ConvertiAPunto(tempMateriale.costo)
        ' The WHERE clause uses id alone, so an id with no row updates nothing and throws nothing.
        sqlstr = sqlstr + " where id = " + CStr(tempMateriale.id)

        Try
            utility.EseguiSql(sqlstr)

            If disattivaUpdateLista = False Then
                'aggiorna l'elenco materiali attivi nel caso che l'update coinvolga un materiale attivo
                For Each mat As materiale In elencoMaterialiAttivi
                    materialeDaModificare = mat
                    If tempMateriale.id = materialeDaModificare.id Then
                        ' Entries are matched by id, not by field equality, so changed fields
                        ' still find their row. Exit For is also required: setting an item changes
                        ' the ArrayList version, and continuing the For Each would throw on the
                        ' next step.
                        elencoMaterialiAttivi.Item(elencoMaterialiAttivi.IndexOf(materialeDaModificare)) = tempMateriale
                        Exit For 'non c'è bisogno di seguitare nel loop una volta trovato la linea da modificare
                    End If
                Next
            End If
        Catch err As Exception
            Throw New Exception("Errore nell'aggiornamento dei dati del materiale!" + err.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the live list itself, so a caller that adds or removes items changes this object's
    ''' state.
    ''' </summary>
    Public Function getElencoMateriali() As ArrayList
        Return elencoMaterialiAttivi
    End Function

    Public Function getElencoMaterialiInattivi() As ArrayList
        Return elencoMaterialiInattivi
    End Function

    ''' <summary>
    ''' indice is a zero-based position in the active list; an out-of-range value throws, and the
    ''' result is an unboxed copy.
    ''' </summary>
    Public Function getMateriale(ByVal indice As Integer) As materiale
        Dim temp As materiale

        temp = Me.elencoMaterialiAttivi.Item(indice)
        Return temp
    End Function

    ''' <summary>
    ''' Returns one more than the highest id in materiale, e.g. ids up to 7 give 8; an empty table
    ''' gives 1.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim maxId As Integer = 1
        Dim sqlstr As String
        sqlstr = "select max(id) from materiale"
        Dim datiPresi As SqlClient.SqlDataReader

        Try
            utility.ApriConnessione()
            datiPresi = utility.LeggiDati(sqlstr)
            ' MAX over an empty table returns NULL, so maxId keeps its starting value of 1 in that
            ' case.
            If datiPresi.Read And Not IsDBNull(datiPresi.Item(0)) Then
                maxId = datiPresi.Item(0) + 1
            End If
            datiPresi.Close()
            utility.ChiudiConnessione()

            Return maxId
        Catch err As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " + err.Message)
        End Try
    End Function
    ''' <summary>
    ''' One materiale row as a value type; assigning or storing it copies all fields, which is why
    ''' list updates store the whole structure back.
    ''' </summary>
    Public Structure materiale
        Dim id As Integer
        Dim descrizione As String
        Dim posizione As Integer
        Dim preparazione As Boolean
        Dim coltivazione As Boolean
        Dim ripiena As Boolean
        Dim manutenzione As Boolean
        Dim officina As Boolean
        Dim attivo As Boolean
        Dim unita As String
        Dim insMensile As Boolean
        Dim consumati As Double
        Dim disponibili As Double
        Dim peso As Double
        Dim codiceMagazzino As String
        Dim costo As Double
        Dim insAutoRipiena As Boolean
        Dim valorePerMQRipiena As Double
        Dim Cemento As Boolean
        Dim Fluidificante As Boolean
        Dim FK_Categoria As System.Nullable(Of Integer)
        Dim DescCategoria As Integer
    End Structure
    ''' <summary>
    ''' One result entry of VerificaConsumi: consumi comes from the query, disponibilita and costo
    ''' from the stock report, and costoConsumato is costo multiplied by consumi.
    ''' </summary>
    Public Structure consumiMateriale
        Dim id As Integer
        Dim descrizione As String
        Dim disponibilita As Double
        Dim consumi As Double
        Dim costo As Double
        Dim costoConsumato As Double
    End Structure
End Class
