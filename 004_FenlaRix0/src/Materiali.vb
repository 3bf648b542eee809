' Keeps an in-memory copy of the materiale table in two ArrayLists, one for active rows and one
' for inactive rows, and writes changes back with SQL built by string concatenation through the
' Database helper. Carica must run first: it clears and refills both lists over one opened
' connection. The insert, deactivate, reactivate and update methods each run one statement and
' then adjust the lists themselves instead of reloading. As a result, the lists reflect only
' changes made through this instance. getMaxId supplies the next id for a new row, and the getters
' hand out the live lists.
Imports PMControls
Imports System.Data.SqlClient
Public Class Materiali

    ''' <summary>
    ''' One row of the materiale table, with the column ins_mensile mapped to insMensile. Carica
    ''' sets manutenzione, officina and insMensile to False, and unita to "n. s.", when the column
    ''' is NULL.
    ''' </summary>
    Public Structure materiale
        Public id As Integer
        Public descrizione As String
        Public posizione As Integer
        Public preparazione As Boolean
        Public coltivazione As Boolean
        Public ripiena As Boolean
        Public manutenzione As Boolean
        Public officina As Boolean
        Public attivo As Boolean
        Public unita As String
        Public insMensile As Boolean
    End Structure

    ''' <summary>
    ''' Rows with attivo = 1 and attivo = 0 respectively, stored as boxed materiale values. The get
    ''' methods return these same list instances, so callers see later changes and can alter the
    ''' lists themselves.
    ''' </summary>
    Private elencoMaterialiAttivi As New ArrayList
    Private elencoMaterialiInattivi As New ArrayList

    Public Sub Carica()

        'Carica i materiali attivi
        Dim db As New Database
        Dim sql As String
        Dim dr As SqlDataReader
        ' Reused for every row: each ArrayList.Add boxes a copy, and every field is reassigned for
        ' each row, so no values carry over between entries.
        Dim tempMateriale As materiale

        elencoMaterialiAttivi.Clear()

        sql = "select id, descrizione, posizione, preparazione, coltivazione, ripiena, manutenzione, officina, attivo, ins_mensile, unita from materiale where attivo = 1"

        ' The connection stays open across both queries and is closed at the end or in each later
        ' failure branch. A failure at this point leaves nothing open to close.
        Try
            db.ApriConnessione()
        Catch ex As Exception
            Throw New Exception("Errore nell'apertura della connessione al database " & ex.Message)
        End Try

        Try
            dr = db.LeggiDati(sql)
        Catch ex As Exception
            db.ChiudiConnessione()
            Throw New Exception("Errore nella lettura dati dei materiali attivi dal database " & ex.Message)
        End Try

        Try
            ' Columns without an IsDBNull check are expected to be non-null. A NULL there fails
            ' the conversion and is rethrown as a data reader error after the reader and
            ' connection are closed.
            While dr.Read
                With tempMateriale
                    .id = dr.Item("id")
                    .descrizione = dr.Item("descrizione")
                    .posizione = dr.Item("posizione")
                    .preparazione = dr.Item("preparazione")
                    .coltivazione = dr.Item("coltivazione")
                    .ripiena = dr.Item("ripiena")
                    If IsDBNull(dr.Item("manutenzione")) Then
                        .manutenzione = False
                    Else
                        .manutenzione = dr.Item("manutenzione")
                    End If
                    If IsDBNull(dr.Item("officina")) Then
                        .officina = False
                    Else
                        .officina = dr.Item("officina")
                    End If
                    .attivo = dr.Item("attivo")
                    If IsDBNull(dr.Item("unita")) Then
                        .unita = "n. s."
                    Else
                        .unita = dr.Item("unita")
                    End If
                    If IsDBNull(dr.Item("ins_mensile")) Then
                        .insMensile = False
                    Else
                        .insMensile = dr.Item("ins_mensile")
                    End If
                End With
                elencoMaterialiAttivi.Add(tempMateriale)
            End While
        Catch ex As Exception
            dr.Close()
            db.ChiudiConnessione()
            Throw New Exception("Errore nella lettura del data reader. " & ex.Message)
        End Try

        ' The reader is closed before the second query so that the same open connection can run
        ' it.
        dr.Close()

        'Carica i materiali inattivi
        elencoMaterialiInattivi.Clear()

        ' Same column list and field mapping as the active query; only the attivo filter differs.
        sql = "select id, descrizione, posizione, preparazione, coltivazione, ripiena, manutenzione, officina, attivo, ins_mensile, unita from materiale where attivo = 0"

        Try
            dr = db.LeggiDati(sql)
        Catch ex As Exception
            db.ChiudiConnessione()
            Throw New Exception("Errore nella lettura dati dei materiali inattivi dal database " & ex.Message)
        End Try

        Try
            While dr.Read
                With tempMateriale
                    .id = dr.Item("id")
                    .descrizione = dr.Item("descrizione")
                    .posizione = dr.Item("posizione")
                    .preparazione = dr.Item("preparazione")
                    .coltivazione = dr.Item("coltivazione")
                    .ripiena = dr.Item("ripiena")
                    If IsDBNull(dr.Item("manutenzione")) Then
                        .manutenzione = False
                    Else
                        .manutenzione = dr.Item("manutenzione")
                    End If
                    If IsDBNull(dr.Item("officina")) Then
                        .officina = False
                    Else
                        .officina = dr.Item("officina")
                    End If
                    .attivo = dr.Item("attivo")
                    If IsDBNull(dr.Item("unita")) Then
                        .unita = "n. s."
                    Else
                        .unita = dr.Item("unita")
                    End If
                    If IsDBNull(dr.Item("ins_mensile")) Then
                        .insMensile = False
                    Else
                        .insMensile = dr.Item("ins_mensile")
                    End If
                End With
                elencoMaterialiInattivi.Add(tempMateriale)
            End While
        Catch ex As Exception
            dr.Close()
            db.ChiudiConnessione()
            Throw New Exception("Errore nella lettura del data reader. " & ex.Message)
        End Try

        dr.Close()

        db.ChiudiConnessione()

    End Sub
    Public Sub InserisciMateriale(ByVal tempMateriale As materiale)
        Dim db As New Database
        Dim sql As String

        ' Values are appended in the order of this column list, which differs from the structure's
        ' order: manutenzione and officina come before ripiena, and the If blocks below follow
        ' that order.
        sql = "insert into materiale (id, descrizione, posizione, preparazione, coltivazione, manutenzione, officina, ripiena, attivo, ins_mensile, unita) values (" & tempMateriale.id
        ' Doubling single quotes keeps the text inside the SQL literal, so l'olio is sent as
        ' l''olio.
        sql = sql & ", '" & Replace(tempMateriale.descrizione, "'", "''")
        sql = sql & "', " & tempMateriale.posizione
        ' Each Boolean is written as the literal 1 or 0.
        If tempMateriale.preparazione = True Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If tempMateriale.coltivazione = True Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If tempMateriale.manutenzione = True Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If tempMateriale.officina = True Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If tempMateriale.ripiena = True Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If tempMateriale.attivo = True Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        If tempMateriale.insMensile = True Then
            sql = sql & ", 1"
        Else
            sql = sql & ", 0"
        End If
        sql = sql & ", '" & Replace(tempMateriale.unita, "'", "''") & "')"

        Try
            db.EseguiSql(sql)
            ' The list changes only after the statement succeeds, and the new entry goes to the
            ' end of the active list.
            elencoMaterialiAttivi.Add(tempMateriale)
        Catch ex As Exception
            Throw New Exception("Errore aggiunta del materiale nel database" & ex.Message)
        End Try

    End Sub
    Public Sub eliminaMateriale(ByVal tempMateriale As materiale)
        Dim db As New Database
        Dim sql As String

        ' Deactivation is a soft delete: the row stays in the table with attivo = 0.
        sql = "update materiale set attivo = 0 where id = " & tempMateriale.id

        Try
            db.EseguiSql(sql)
            ' ArrayList.Remove compares boxed structures field by field, so only an entry equal in
            ' every field to tempMateriale is removed. The entry is then appended to the inactive
            ' list.
            elencoMaterialiAttivi.Remove(tempMateriale)
            elencoMaterialiInattivi.Add(tempMateriale)
        Catch ex As Exception
            Throw New Exception("Errore nell'eliminazione del materiale" & ex.Message)
        End Try
    End Sub
    Public Sub riattivaMateriale(ByVal tempMateriale As materiale)
        Dim db As New Database
        Dim sql As String

        sql = "update materiale set attivo = 1 where id = " & tempMateriale.id

        Try
            db.EseguiSql(sql)
            ' Same field-by-field match as in eliminaMateriale, moving the entry in the opposite
            ' direction.
            elencoMaterialiInattivi.Remove(tempMateriale)
            elencoMaterialiAttivi.Add(tempMateriale)
        Catch ex As Exception
            Throw New Exception("Errore nel riattivare il materiale" & ex.Message)
        End Try
    End Sub
    Public Sub modificaMateriale(ByVal tempMateriale As materiale)
        Dim db As New Database
        Dim sql As String
        Dim tempMaterialeOld As materiale

        sql = "update materiale set descrizione = '" & Replace(tempMateriale.descrizione, "'", "''")
        sql = sql & "', posizione = " & tempMateriale.posizione
        If tempMateriale.preparazione = True Then
            sql = sql & ", preparazione = 1"
        Else
            sql = sql & ", preparazione = 0"
        End If
        If tempMateriale.coltivazione = True Then
            sql = sql & ", coltivazione = 1"
        Else
            sql = sql & ", coltivazione = 0"
        End If
        If tempMateriale.manutenzione = True Then
            sql = sql & ", manutenzione = 1"
        Else
            sql = sql & ", manutenzione = 0"
        End If
        If tempMateriale.officina = True Then
            sql = sql & ", officina = 1"
        Else
            sql = sql & ", officina = 0"
        End If
        If tempMateriale.ripiena = True Then
            sql = sql & ", ripiena = 1"
        Else
            sql = sql & ", ripiena = 0"
        End If
        If tempMateriale.attivo = True Then
            sql = sql & ", attivo = 1"
        Else
            sql = sql & ", attivo = 0"
        End If
        If tempMateriale.insMensile = True Then
            sql = sql & ", ins_mensile = 1"
        Else
            sql = sql & ", ins_mensile = 0"
        End If
        sql = sql & ", unita = '" & Replace(tempMateriale.unita, "'", "''") & "'"

        ' The id only selects the row; this update never changes it.
        sql = sql & " where id = " & tempMateriale.id


        Try
            db.EseguiSql(sql)

            ' The match here is by id alone. The old entry is removed and the new one appended at
            ' the end, so its position in the list changes. Exit For leaves the loop before the
            ' enumerator advances over the modified list, which would otherwise throw. Only the
            ' active list is searched.
            For Each tempMaterialeOld In elencoMaterialiAttivi
                If tempMateriale.id = tempMaterialeOld.id Then
                    elencoMaterialiAttivi.Remove(tempMaterialeOld)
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
        ' The index is zero-based into the active list: rows in the order the query returned them,
        ' then entries appended by later calls. An index out of range makes ArrayList throw.
        Return elencoMaterialiAttivi.Item(indice)
    End Function
    Public Function getMaxId() As Integer
        Dim db As New Database
        Dim sql As String
        Dim dr As SqlDataReader
        Dim id As Integer
        id = 1

        ' MAX over an empty table returns one row holding NULL, so id stays 1. Otherwise a maximum
        ' of 41 gives 42.
        sql = "select max(id) from materiale"


        Try
            db.ApriConnessione()
            dr = db.LeggiDati(sql)

            If dr.Read And Not IsDBNull(dr.Item(0)) Then
                id = dr.Item(0) + 1
            End If

            dr.Close()
            db.ChiudiConnessione()
            Return id
        Catch ex As Exception
            db.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try
    End Function
End Class
