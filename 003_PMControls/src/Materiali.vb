''' <summary>
''' Keeps two in-memory lists of materiale records, active and inactive, that mirror the materiale
''' table split on its attivo column. Carica rebuilds both lists from the database.
''' InserisciMateriale, eliminaMateriale, riattivaMateriale and modificaMateriale each run one SQL
''' statement through a new Database instance, and they touch the lists only after that statement
''' succeeds. The getters hand out the lists themselves, so callers see later changes and can also
''' alter them.
''' </summary>
Public Class Materiali

    ''' <summary>
    ''' A value type: each Add boxes a copy, and ArrayList.Remove matches by field-by-field
    ''' equality, so removal finds an entry only if every field equals the stored one.
    ''' </summary>
    Structure materiale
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
    End Structure

    ''' <summary>
    ''' Entries are boxed materiale values kept in reader order, since the queries have no ORDER BY.
    ''' </summary>
    Private elencoMaterialiAttivi As New ArrayList
    Private elencoMaterialiInattivi As New ArrayList


    Public Sub Carica()
        Dim ds As SqlClient.SqlDataReader
        Dim sql As String
        Dim tempMateriale As materiale
        Dim dbase As New Database
        ' Only the active list is cleared here. The inactive list is cleared just before its own
        ' query, so a failure in the first phase leaves the old inactive entries in place.
        elencoMaterialiAttivi.Clear()
        sql = "select id, descrizione, posizione, preparazione, coltivazione, ripiena, manutenzione, officina, attivo, ins_mensile, unita from materiale where attivo = 1"
        Try
            ' One connection serves both readers, which is why the first reader is closed before
            ' the second LeggiDati: without MARS a SqlConnection allows a single open reader.
            dbase.ApriConnessione()
        Catch ex As Exception
            Throw New Exception("Errore nell'apertura della connessione al database " & ex.Message)
        End Try

        Try
            ds = dbase.LeggiDati(sql)
        Catch ex As Exception
            dbase.ChiudiConnessione()
            Throw New Exception("Errore nella lettura dati dei materiali attivi dal database " & ex.Message)
        End Try

        Try
            While ds.Read()
                ' These columns are converted without a DBNull check, so a NULL in any of them
                ' throws an InvalidCastException, which the catch below handles.
                tempMateriale.id = CInt(ds("id"))
                tempMateriale.descrizione = CStr(ds("descrizione"))
                tempMateriale.posizione = CInt(ds("posizione"))
                tempMateriale.preparazione = CBool(ds("preparazione"))
                tempMateriale.coltivazione = CBool(ds("coltivazione"))
                tempMateriale.ripiena = CBool(ds("ripiena"))
                If IsDBNull(ds("manutenzione")) Then
                    tempMateriale.manutenzione = False
                Else
                    tempMateriale.manutenzione = CBool(ds("manutenzione"))
                End If
                If IsDBNull(ds("officina")) Then
                    tempMateriale.officina = False
                Else
                    tempMateriale.officina = CBool(ds("officina"))
                End If
                tempMateriale.attivo = CBool(ds("attivo"))
                If IsDBNull(ds("unita")) Then
                    ' A NULL unit becomes the placeholder text n. s., and the other nullable flags
                    ' default to False.
                    tempMateriale.unita = "n. s."
                Else
                    tempMateriale.unita = CStr(ds("unita"))
                End If
                If IsDBNull(ds("ins_mensile")) Then
                    tempMateriale.insMensile = False
                Else
                    tempMateriale.insMensile = CBool(ds("ins_mensile"))
                End If

                ' Reusing tempMateriale across rows does not alter earlier entries, because Add
                ' stores a boxed copy.
                elencoMaterialiAttivi.Add(tempMateriale)
            End While

        Catch ex As Exception
            ' Both the reader and the connection are closed before rethrowing, so a bad row leaves
            ' nothing open.
            ds.Close()
            dbase.ChiudiConnessione()
            Throw New Exception("Errore nella lettura del data reader. " & ex.Message)
        End Try

        ds.Close()

        elencoMaterialiInattivi.Clear()
        ' Same mapping as above, now for rows with attivo = 0.
        sql = "select id, descrizione, posizione, preparazione, coltivazione, ripiena, manutenzione, officina, attivo, ins_mensile, unita from materiale where attivo = 0"

        Try
            ds = dbase.LeggiDati(sql)
        Catch ex As Exception
            dbase.ChiudiConnessione()
            Throw New Exception("Errore nella lettura dati dei materiali inattivi dal database " & ex.Message)
        End Try

        Try
            While ds.Read()
                tempMateriale.id = CInt(ds("id"))
                tempMateriale.descrizione = CStr(ds("descrizione"))
                tempMateriale.posizione = CInt(ds("posizione"))
                tempMateriale.preparazione = CBool(ds("preparazione"))
                tempMateriale.coltivazione = CBool(ds("coltivazione"))
                tempMateriale.ripiena = CBool(ds("ripiena"))
                If IsDBNull(ds("manutenzione")) Then
                    tempMateriale.manutenzione = False
                Else
                    tempMateriale.manutenzione = CBool(ds("manutenzione"))
                End If
                If IsDBNull(ds("officina")) Then
                    tempMateriale.officina = False
                Else
                    tempMateriale.officina = CBool(ds("officina"))
                End If
                tempMateriale.attivo = CBool(ds("attivo"))
                If IsDBNull(ds("unita")) Then
                    tempMateriale.unita = "n. s."
                Else
                    tempMateriale.unita = CStr(ds("unita"))
                End If
                If IsDBNull(ds("ins_mensile")) Then
                    tempMateriale.insMensile = False
                Else
                    tempMateriale.insMensile = CBool(ds("ins_mensile"))
                End If

                elencoMaterialiInattivi.Add(tempMateriale)
            End While

        Catch ex As Exception
            ds.Close()
            dbase.ChiudiConnessione()
            Throw New Exception("Errore nella lettura del data reader. " & ex.Message)
        End Try

        ds.Close()
        dbase.ChiudiConnessione()

    End Sub

    Public Sub InserisciMateriale(ByVal tempMateriale As materiale)
        Dim dbase As New Database
        Dim sql As String

        ' The column order here differs from the select in Carica, and the value appends below
        ' follow this list exactly: id, descrizione, posizione, then preparazione, coltivazione,
        ' manutenzione, officina, ripiena, attivo, ins_mensile, unita. For id 7, description Olio
        ' d'oliva and posizione 3, the text so far ends with values (7, 'Olio d''oliva', 3.
        sql = "insert into materiale (id, descrizione, posizione, preparazione, coltivazione, manutenzione, officina, ripiena, attivo, ins_mensile, unita) values (" & CStr(tempMateriale.id)
        ' Doubling single quotes keeps an apostrophe in the description inside the SQL string
        ' literal.
        sql = sql & ", '" & Replace(tempMateriale.descrizione, "'", "''")
        sql = sql & "', " & CStr(tempMateriale.posizione)
        If tempMateriale.preparazione Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If tempMateriale.coltivazione Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If tempMateriale.manutenzione Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If tempMateriale.officina Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If tempMateriale.ripiena Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If tempMateriale.attivo Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If

        If tempMateriale.insMensile Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If

        sql = sql & ", '" & Replace(tempMateriale.unita, "'", "''") & "')"

        Try
            dbase.EseguiSql(sql)
            ' The list is updated only once the insert has succeeded.
            elencoMaterialiAttivi.Add(tempMateriale)
        Catch ex As Exception
            Throw New Exception("Errore aggiunta del materiale nel database" & ex.Message)
        End Try

    End Sub

    Public Sub eliminaMateriale(ByVal tempMateriale As materiale)
        Dim dbase As New Database
        Dim sql As String
        ' Removal is a soft delete: the row stays in the table and only attivo is set to 0.
        sql = "update materiale set attivo = 0 where id = " & CStr(tempMateriale.id)

        Try
            dbase.EseguiSql(sql)
            ' If no stored entry matches tempMateriale in every field, Remove silently does
            ' nothing, yet the item is still added to the inactive list.
            elencoMaterialiAttivi.Remove(tempMateriale)
            elencoMaterialiInattivi.Add(tempMateriale)
        Catch ex As Exception
            Throw New Exception("Errore nell'eliminazione del materiale" & ex.Message)
        End Try

    End Sub

    Public Sub riattivaMateriale(ByVal tempMateriale As materiale)
        Dim dbase As New Database
        Dim sql As String
        ' Reverses eliminaMateriale, moving the entry back to the active list once the update
        ' succeeds.
        sql = "update materiale set attivo = 1 where id = " & CStr(tempMateriale.id)

        Try
            dbase.EseguiSql(sql)
            elencoMaterialiInattivi.Remove(tempMateriale)
            elencoMaterialiAttivi.Add(tempMateriale)
        Catch ex As Exception
            Throw New Exception("Errore nel riattivare il materiale" & ex.Message)
        End Try

    End Sub

    Public Sub modificaMateriale(ByVal tempMateriale As materiale)
        Dim dbase As New Database
        Dim sql As String
        Dim tmp As materiale

        ' Every column except id is rewritten from tempMateriale, and the row is chosen by id.
        sql = "update materiale set descrizione = '" & Replace(tempMateriale.descrizione, "'", "''")
        sql = sql & "', posizione = " & CStr(tempMateriale.posizione)
        If tempMateriale.preparazione Then
            sql = sql & ", preparazione = 1"
        Else
            sql = sql & ", preparazione = 0"
        End If
        If tempMateriale.coltivazione Then
            sql = sql & ", coltivazione = 1"
        Else
            sql = sql & ", coltivazione = 0"
        End If
        If tempMateriale.manutenzione Then
            sql = sql & ", manutenzione = 1"
        Else
            sql = sql & ", manutenzione = 0"
        End If
        If tempMateriale.officina Then
            sql = sql & ", officina = 1"
        Else
            sql = sql & ", officina = 0"
        End If
        If tempMateriale.ripiena Then
            sql = sql & ", ripiena = 1"
        Else
            sql = sql & ", ripiena = 0"
        End If
        If tempMateriale.attivo Then
            sql = sql & ", attivo = 1"
        Else
            sql = sql & ", attivo = 0"
        End If
        If tempMateriale.insMensile Then
            sql = sql & ", ins_mensile = 1"
        Else
            sql = sql & ", ins_mensile = 0"
        End If
        sql = sql & ", unita = '" & Replace(tempMateriale.unita, "'", "''") & "'"
        sql = sql & " where id = " & CStr(tempMateriale.id)

        Try
            dbase.EseguiSql(sql)

            ' Only the active list is searched by id, and the updated record is appended at the
            ' end, so its position in the list changes. Exit For is required because altering the
            ' ArrayList invalidates the For Each enumerator, and the next iteration would throw
            ' InvalidOperationException.
            For Each tmp In elencoMaterialiAttivi
                If tempMateriale.id = tmp.id Then
                    elencoMaterialiAttivi.Remove(tmp)
                    elencoMaterialiAttivi.Add(tempMateriale)
                    Exit For
                End If
            Next

        Catch ex As Exception
            Throw New Exception("Errore nell'aggiornamento dei dati del materiale!" & ex.Message)
        End Try

    End Sub

    Public Function getElencoMateriali() As ArrayList
        Return elencoMaterialiAttivi
    End Function

    Public Function getElencoMaterialiInattivi() As ArrayList
        Return elencoMaterialiInattivi
    End Function

    Public Function getMateriale(ByVal indice As Integer) As materiale
        ' The index refers to the active list. An out-of-range index throws
        ' ArgumentOutOfRangeException, and CType unboxes the stored copy.
        getMateriale = CType(elencoMaterialiAttivi.Item(indice), materiale)
    End Function

    ''' <returns> il massimo id +1 per un inserimento</returns>
    Public Function getMaxId() As Integer
        Dim sql As String
        Dim dbase As New Database
        Dim dr As SqlClient.SqlDataReader
        Dim res As Integer = 1
        ' max(id) always yields one row. On an empty table its value is NULL, so res keeps its
        ' starting value of 1. With a largest id of 41, the result is 42.
        sql = "select max(id) from materiale"

        Try
            dbase.ApriConnessione()
            dr = dbase.LeggiDati(sql)
            If dr.Read And Not IsDBNull(dr(0)) Then
                res = CInt(dr(0) + 1)
            End If
            ' The reader is closed before the connection, because LeggiDati leaves the reader
            ' bound to that connection.
            dr.Close()
            dbase.ChiudiConnessione()

            Return res

        Catch ex As Exception
            dbase.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try

    End Function

End Class
