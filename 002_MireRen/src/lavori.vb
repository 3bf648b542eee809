''' <summary>
''' Loads job records from the lavoro table, with each record's cost-centre description from a left
''' join on cdc, into two in-memory Hashtables keyed by job id: one for active rows and one for
''' inactive rows. It also writes back to that table by inserting, fully updating or toggling the
''' attivo flag of a record. CaricaLavori is the only method that fills the two tables. The write
''' methods change only the database, so the getters return stale data until CaricaLavori runs
''' again. Every database call closes the connection on failure and rethrows a new Exception that
''' carries only the original message.
''' </summary>
Public Class lavori
    ''' <summary>
    ''' Jobs whose attivo column is 1, keyed by Integer id with a boxed lavoro as value; rebuilt
    ''' only by CaricaLavori.
    ''' </summary>
    Private elencoLavoriAttivi As New Hashtable
    ''' <summary>
    ''' Jobs whose attivo column is 0, with the same key and value layout as the active table.
    ''' </summary>
    Private elencoLavoriInattivi As New Hashtable

    ''' <summary>
    ''' One lavoro row plus the joined cost-centre description; when no cdc row matches, cdc is 0
    ''' and descrizioneCdc is "Non impostato".
    ''' </summary>
    Public Structure lavoro
        Dim id As Integer
        Dim descrizione As String
        Dim description As String
        Dim cdc As Integer
        Dim descrizioneCdc As String
        Dim zona As Integer
        Dim preparazione As Boolean
        Dim coltivazione As Boolean
        Dim ripiena As Boolean
        Dim battuti As Boolean
        Dim rampe As Boolean
        Dim esplorazione As Boolean
        Dim manutenzione As Boolean
        Dim officina As Boolean
        Dim attivo As Boolean
        Dim posizione As Integer
        Dim cemento As Double
        Dim fluidificante As Double
        Dim db As Double
    End Structure

    Public Sub CaricaLavori()
        ' Both tables are cleared first so a reload replaces the contents rather than accumulating
        ' them, since Hashtable.Add would throw on an id already present.
        elencoLavoriAttivi.Clear()
        elencoLavoriInattivi.Clear()

        Dim sql As String
        Dim rs As SqlClient.SqlDataReader
        Dim tempLavoro As lavoro

        ' The left join keeps jobs whose cdc has no matching row; for those jobs idCdc and descCdc
        ' come back as NULL.
        sql = "select l.id as idL, l.descrizione as descL, l.zona, l.preparazione, l.coltivazione, l.ripiena, l.battuti, l.rampe, l.esplorazione, l.manutenzione, l.officina, l.attivo, l.posizione, l.cemento, l.fluidificante, l.db, l.description, c.id as idCdc, c.descrizione as descCdc  "
        sql &= " from lavoro as l left join cdc as c on l.cdc = c.id where l.attivo = 1"
        Try
            utility.ApriConnessione()
            rs = utility.LeggiDati(sql)

            ' All nineteen fields of tempLavoro are assigned on every row, so reusing the one
            ' variable carries no value over from the previous row.
            While rs.Read
                tempLavoro.id = rs.Item("idL")
                tempLavoro.descrizione = rs.Item("descL")
                tempLavoro.description = rs.Item("description")

                ' A NULL here comes from the left join finding no cost centre; it is stored as 0,
                ' and modificaRecord would later write that 0 back.
                If Not (IsDBNull(rs.Item("idCdc"))) Then
                    tempLavoro.cdc = rs.Item("idCdc")
                Else
                    tempLavoro.cdc = 0
                End If

                If Not IsDBNull(rs.Item("descCdc")) Then
                    tempLavoro.descrizioneCdc = rs.Item("descCdc")
                Else
                    tempLavoro.descrizioneCdc = "Non impostato"
                End If

                ' These columns are read with no DBNull check, so a NULL in any of them fails the
                ' conversion and ends the whole load through the Catch below.
                tempLavoro.zona = rs.Item("zona")
                tempLavoro.preparazione = rs.Item("preparazione")
                tempLavoro.coltivazione = rs.Item("coltivazione")
                tempLavoro.ripiena = rs.Item("ripiena")

                ' The last five category flags are the only booleans that tolerate NULL, and each
                ' is read as False in that case.
                If IsDBNull(rs.Item("battuti")) Then
                    tempLavoro.battuti = False
                Else
                    tempLavoro.battuti = rs.Item("battuti")
                End If

                If IsDBNull(rs.Item("rampe")) Then
                    tempLavoro.rampe = False
                Else
                    tempLavoro.rampe = rs.Item("rampe")
                End If

                If IsDBNull(rs.Item("esplorazione")) Then
                    tempLavoro.esplorazione = False
                Else
                    tempLavoro.esplorazione = rs.Item("esplorazione")
                End If

                If IsDBNull(rs.Item("manutenzione")) Then
                    tempLavoro.manutenzione = False
                Else
                    tempLavoro.manutenzione = rs.Item("manutenzione")
                End If

                If IsDBNull(rs.Item("officina")) Then
                    tempLavoro.officina = False
                Else
                    tempLavoro.officina = rs.Item("officina")
                End If

                tempLavoro.attivo = rs.Item("attivo")
                tempLavoro.posizione = rs.Item("posizione")
                tempLavoro.cemento = rs.Item("cemento")
                tempLavoro.fluidificante = rs.Item("fluidificante")
                tempLavoro.db = rs.Item("db")

                ' The structure is copied into the table by value. A repeated id makes Add throw
                ' ArgumentException, which the Catch below wraps like any other error.
                elencoLavoriAttivi.Add(tempLavoro.id, tempLavoro)
            End While

            rs.Close()
            utility.ChiudiConnessione()
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento lavori attivi. " & ex.Message)
        End Try

        'FACCIO LA STESSA OPERAZIONE PER I LAVORI DISATTIVATI
        sql = "select l.id as idL, l.descrizione as descL, l.zona, l.preparazione, l.coltivazione, l.ripiena, l.battuti, l.rampe, l.esplorazione, l.manutenzione, l.officina, l.attivo, l.posizione, l.cemento, l.fluidificante, l.db, l.description, c.id as idCdc, c.descrizione as descCdc  "
        ' The same mapping as the active block, applied to rows with attivo = 0 and stored in the
        ' inactive table.
        sql &= " from lavoro as l left join cdc as c on l.cdc = c.id where l.attivo = 0"
        Try
            utility.ApriConnessione()
            rs = utility.LeggiDati(sql)

            While rs.Read
                tempLavoro.id = rs.Item("idL")
                tempLavoro.descrizione = rs.Item("descL")
                tempLavoro.description = rs.Item("description")

                If Not (IsDBNull(rs.Item("idCdc"))) Then
                    tempLavoro.cdc = rs.Item("idCdc")
                Else
                    tempLavoro.cdc = 0
                End If

                If Not IsDBNull(rs.Item("descCdc")) Then
                    tempLavoro.descrizioneCdc = rs.Item("descCdc")
                Else
                    tempLavoro.descrizioneCdc = "Non impostato"
                End If

                tempLavoro.zona = rs.Item("zona")
                tempLavoro.preparazione = rs.Item("preparazione")
                tempLavoro.coltivazione = rs.Item("coltivazione")
                tempLavoro.ripiena = rs.Item("ripiena")

                If IsDBNull(rs.Item("battuti")) Then
                    tempLavoro.battuti = False
                Else
                    tempLavoro.battuti = rs.Item("battuti")
                End If

                If IsDBNull(rs.Item("rampe")) Then
                    tempLavoro.rampe = False
                Else
                    tempLavoro.rampe = rs.Item("rampe")
                End If

                If IsDBNull(rs.Item("esplorazione")) Then
                    tempLavoro.esplorazione = False
                Else
                    tempLavoro.esplorazione = rs.Item("esplorazione")
                End If

                If IsDBNull(rs.Item("manutenzione")) Then
                    tempLavoro.manutenzione = False
                Else
                    tempLavoro.manutenzione = rs.Item("manutenzione")
                End If

                If IsDBNull(rs.Item("officina")) Then
                    tempLavoro.officina = False
                Else
                    tempLavoro.officina = rs.Item("officina")
                End If

                tempLavoro.attivo = rs.Item("attivo")
                tempLavoro.posizione = rs.Item("posizione")
                tempLavoro.cemento = rs.Item("cemento")
                tempLavoro.fluidificante = rs.Item("fluidificante")
                tempLavoro.db = rs.Item("db")

                elencoLavoriInattivi.Add(tempLavoro.id, tempLavoro)
            End While

            rs.Close()
            utility.ChiudiConnessione()
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento lavori attivi. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the next free id as max(id) + 1; for example, a highest id of 41 gives 42. On an
    ''' empty table MAX returns NULL, so the initial value 1 is kept.
    ''' </summary>
    Public Function getMaxId() As Integer
        Dim sql As String
        Dim rs As SqlClient.SqlDataReader
        Dim maxId As Integer = 1

        sql = "select max(id) from lavoro"

        Try
            utility.ApriConnessione()
            rs = utility.LeggiDati(sql)

            If rs.Read And Not IsDBNull(rs.Item(0)) Then
                maxId = rs.Item(0) + 1
            End If

            rs.Close()
            utility.ChiudiConnessione()

            Return maxId
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds a positional insert whose value order must match the table's column order: id,
    ''' descrizione, cdc, zona, the nine flags from preparazione to attivo, posizione, cemento,
    ''' fluidificante, db, description and a final literal 0 for the last column.
    ''' </summary>
    Public Sub InserisciRecord(ByVal nuovoLavoro As lavoro)
        Dim sql As String
        
        sql = "insert into lavoro values (" & nuovoLavoro.id
        ' Each apostrophe is doubled so the text stays inside the SQL literal; for example, l'area
        ' becomes 'l''area'.
        sql &= ", '" & Replace(nuovoLavoro.descrizione, "'", "''")
        sql &= "', " & nuovoLavoro.cdc
        sql &= ", " & nuovoLavoro.zona

        ' Each boolean is written as 1 or 0, in the same order as the flag columns that
        ' CaricaLavori reads.
        If nuovoLavoro.preparazione = True Then
            sql &= ", 1"
        Else
            sql &= ", 0"
        End If

        If nuovoLavoro.coltivazione = True Then
            sql &= ", 1"
        Else
            sql &= ", 0"
        End If

        If nuovoLavoro.ripiena = True Then
            sql &= ", 1"
        Else
            sql &= ", 0"
        End If

        If nuovoLavoro.battuti = True Then
            sql &= ", 1"
        Else
            sql &= ", 0"
        End If

        If nuovoLavoro.rampe = True Then
            sql &= ", 1"
        Else
            sql &= ", 0"
        End If

        If nuovoLavoro.esplorazione = True Then
            sql &= ", 1"
        Else
            sql &= ", 0"
        End If

        If nuovoLavoro.manutenzione = True Then
            sql &= ", 1"
        Else
            sql &= ", 0"
        End If

        If nuovoLavoro.officina = True Then
            sql &= ", 1"
        Else
            sql &= ", 0"
        End If

        If nuovoLavoro.attivo = True Then
            sql &= ", 1"
        Else
            sql &= ", 0"
        End If

        sql &= ", " & nuovoLavoro.posizione
        ' The Double values go through utility.ConvertiAPunto before being appended, so their text
        ' form is controlled by that helper rather than by the current culture's ToString.
        sql &= ", " & utility.ConvertiAPunto(nuovoLavoro.cemento)
        sql &= ", " & utility.ConvertiAPunto(nuovoLavoro.fluidificante)
        sql &= ", " & utility.ConvertiAPunto(nuovoLavoro.db)
        sql &= ", '" & Replace(nuovoLavoro.description, "'", "''")
        sql &= "', 0)"

        Try
            ' Connection handling is left to utility.EseguiSql; this method only closes the
            ' connection on failure.
            utility.EseguiSql(sql)
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore inserimento nuovo record lavoro. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites every column except id and the trailing column that the insert sets to 0,
    ''' matching the row by id. Because attivo is included, this method can also move a job between
    ''' the two lists at the next CaricaLavori.
    ''' </summary>
    Public Sub modificaRecord(ByVal tempLavoro As lavoro)
        Dim sql As String

        sql = "update lavoro set descrizione = '" & Replace(tempLavoro.descrizione, "'", "''")
        ' A cdc of 0 is written as given, so a job loaded without a cost centre keeps 0 here.
        sql &= "', cdc = " & tempLavoro.cdc
        sql &= ", zona = " & tempLavoro.zona

        If tempLavoro.preparazione = True Then
            sql &= ", preparazione = 1"
        Else
            sql &= ", preparazione = 0"
        End If

        If tempLavoro.coltivazione = True Then
            sql &= ", coltivazione = 1"
        Else
            sql &= ", coltivazione = 0"
        End If

        If tempLavoro.ripiena = True Then
            sql &= ", ripiena = 1"
        Else
            sql &= ", ripiena = 0"
        End If

        If tempLavoro.battuti = True Then
            sql &= ", battuti = 1"
        Else
            sql &= ", battuti = 0"
        End If

        If tempLavoro.rampe = True Then
            sql &= ", rampe = 1"
        Else
            sql &= ", rampe = 0"
        End If

        If tempLavoro.esplorazione = True Then
            sql &= ", esplorazione = 1"
        Else
            sql &= ", esplorazione = 0"
        End If

        If tempLavoro.manutenzione = True Then
            sql &= ", manutenzione = 1"
        Else
            sql &= ", manutenzione = 0"
        End If

        If tempLavoro.officina = True Then
            sql &= ", officina = 1"
        Else
            sql &= ", officina = 0"
        End If

        If tempLavoro.attivo = True Then
            sql &= ", attivo = 1"
        Else
            sql &= ", attivo = 0"
        End If

        sql &= ", posizione = " & tempLavoro.posizione
        sql &= ", cemento = " & utility.ConvertiAPunto(tempLavoro.cemento)
        sql &= ", fluidificante = " & utility.ConvertiAPunto(tempLavoro.fluidificante)
        sql &= ", db = " & utility.ConvertiAPunto(tempLavoro.db)
        sql &= ", description = '" & Replace(tempLavoro.description, "'", "''")
        ' A non-existent id updates no rows and raises no error.
        sql &= "' where id = " & tempLavoro.id

        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore modifica record lavoro. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the id of the passed structure is used. The job stays in elencoLavoriAttivi until
    ''' CaricaLavori reloads.
    ''' </summary>
    Public Sub disattivaLavoro(ByVal tempLavoro As lavoro)
        Dim sql As String

        sql = "update lavoro set attivo = 0 where id = " & tempLavoro.id
        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore disattivazione lavoro. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of disattivaLavoro that sets attivo to 1; the in-memory tables are not touched
    ''' either.
    ''' </summary>
    Public Sub riattivaLavoro(ByVal tempLavoro As lavoro)
        Dim sql As String

        sql = "update lavoro set attivo = 1 where id = " & tempLavoro.id
        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore riattivazione lavoro. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the internal Hashtable itself, not a copy, so a caller's changes alter the cache and
    ''' a later CaricaLavori empties the instance the caller holds.
    ''' </summary>
    Public Function getLavoriAttivi() As Hashtable
        Return elencoLavoriAttivi
    End Function

    Public Function getLavoriInattivi() As Hashtable
        Return elencoLavoriInattivi
    End Function
End Class
