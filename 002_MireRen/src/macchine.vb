' Manages the macchine table in memory through three Hashtables keyed by machine id: active
' machines, inactive machines, and machines with an open stop in fermo_macchine_officina (a stop
' row whose data_a is null). CaricaMacchine fills the first two tables.
' CaricaMacchineFermeOfficina fills the third but clears all three, so calling it after
' CaricaMacchine leaves the active and inactive tables empty until CaricaMacchine runs again.
' Insert, modify, deactivate and reactivate build SQL text, run it through utility.EseguiSql and
' then update the active and inactive tables; none of them touch the stopped-machine table.
Imports System.Data.SqlClient

Public Class Macchine
    ''' <summary>
    ''' All three tables hold boxed macchina values keyed by machine id.
    ''' </summary>
    Private elencoMacchineAttive As Hashtable
    Private elencoMacchineInattive As Hashtable
    Private elencoMacchineFermeOfficina As Hashtable

    ''' <summary>
    ''' Fields map onto macchine columns, except idFermo. Only CaricaMacchineFermeOfficina fills
    ''' idFermo, with the id of the open stop row; records loaded by CaricaMacchine leave it at 0.
    ''' </summary>
    Public Structure macchina
        Dim id As Integer
        Dim descrizione As String
        Dim tonnellate As Double
        Dim gasolio As Boolean
        Dim attiva As Boolean
        Dim mq As Double
        Dim portata As Double
        Dim tipo As String
        Dim posizione As Integer
        Dim codice As String
        Dim visibileCapiturno As Boolean
        Dim visibileOfficina As Boolean
        Dim specificaAttivita As Boolean
        Dim cdcOfficina As String

        Dim idFermo As Integer
    End Structure

    Public Sub New()
        elencoMacchineAttive = New Hashtable
        elencoMacchineInattive = New Hashtable
        elencoMacchineFermeOfficina = New Hashtable
    End Sub

    ''' <summary>
    ''' Returns max(id) + 1, falling back to 1 on an empty table where max(id) is NULL; ids 1 to 15
    ''' give 16.
    ''' </summary>
    Public Function getMaxId() As Integer

        Dim cmd As String
        Dim maxId As Integer = 1

        Dim rec As SqlDataReader

        cmd = "select max(id) from macchine"

        Try
            utility.ApriConnessione()
            rec = utility.LeggiDati(cmd)

            If rec.Read And Not IsDBNull(rec(0)) Then
                maxId = rec(0) + 1
            End If

            rec.Close()

            utility.ChiudiConnessione()

            Return maxId

        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Selects each machine joined to its stop rows that still have no end date, aliasing the two
    ''' ids as idM and idFm so the column names do not clash. The table is keyed by machine id, so a
    ''' machine with two open stops makes Add throw on the second one.
    ''' </summary>
    Public Sub CaricaMacchineFermeOfficina()
        Dim rec As SqlDataReader
        Dim cmd As String
        Dim tempMacchina As macchina

        elencoMacchineAttive.Clear()
        elencoMacchineFermeOfficina.Clear()
        elencoMacchineInattive.Clear()

        cmd = "select m.id as idM, fm.id as idFm, m.descrizione, m.tonnellate, m.gasolio, m.attiva, m.mq, m.portata, m.tipo, m.posizione, m.codice, m.visibile_capiturno, m.visibile_officina, m.cdc_officina, m.SpecificaAttivita from macchine as m inner join fermo_macchine_officina fm on m.id = fm.id_macchina where fm.data_a is null"

        Try
            utility.ApriConnessione()
            rec = utility.LeggiDati(cmd)

            ' idFermo is taken from the stop row, so each entry records which open stop put the
            ' machine on this list.
            Do While rec.Read
                tempMacchina.id = rec("idM")
                tempMacchina.idFermo = rec("idFm")
                tempMacchina.descrizione = rec("descrizione")
                tempMacchina.tonnellate = rec("tonnellate")
                tempMacchina.gasolio = rec("gasolio")
                tempMacchina.attiva = rec("attiva")
                tempMacchina.mq = rec("mq")
                tempMacchina.portata = rec("portata")
                tempMacchina.tipo = rec("tipo")
                tempMacchina.posizione = rec("posizione")
                tempMacchina.specificaAttivita = rec("SpecificaAttivita")
                ' Nullable columns get defaults: codice and cdc_officina become empty strings, and
                ' both visibility flags become True, so a machine with no stored setting is
                ' treated as visible.
                If IsDBNull(rec("codice")) Then
                    tempMacchina.codice = ""
                Else
                    tempMacchina.codice = rec("codice")
                End If
                If IsDBNull(rec("visibile_capiturno")) Then
                    tempMacchina.visibileCapiturno = True
                Else
                    tempMacchina.visibileCapiturno = rec("visibile_capiturno")
                End If
                If IsDBNull(rec("visibile_officina")) Then
                    tempMacchina.visibileOfficina = True
                Else
                    tempMacchina.visibileOfficina = rec("visibile_officina")
                End If

                If IsDBNull(rec("cdc_officina")) Then
                    tempMacchina.cdcOfficina = ""
                Else
                    tempMacchina.cdcOfficina = rec("cdc_officina")
                End If

                elencoMacchineFermeOfficina.Add(tempMacchina.id, tempMacchina)
            Loop

            rec.Close()
            utility.ChiudiConnessione()


        Catch ex As Exception
            Throw New Exception("Errore caricamento macchine. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rows arrive sorted by descrizione, but a Hashtable keeps no order, so callers that need
    ''' alphabetical order must sort again. The stopped-machine table is left as it is.
    ''' </summary>
    Public Sub CaricaMacchine()
        Dim rec As SqlDataReader
        Dim cmd As String
        Dim tempMacchina As macchina

        cmd = "select * from macchine order by descrizione"

        elencoMacchineAttive.Clear()
        elencoMacchineInattive.Clear()

        Try
            utility.ApriConnessione()
            rec = utility.LeggiDati(cmd)

            Do While rec.Read
                ' tempMacchina is reused across rows without New; every field is overwritten on
                ' each row, and Add stores a boxed copy, so entries already added do not change.
                tempMacchina.id = rec("id")
                tempMacchina.descrizione = rec("descrizione")
                tempMacchina.tonnellate = rec("tonnellate")
                tempMacchina.gasolio = rec("gasolio")
                tempMacchina.attiva = rec("attiva")
                tempMacchina.mq = rec("mq")
                tempMacchina.portata = rec("portata")
                tempMacchina.tipo = rec("tipo")
                tempMacchina.posizione = rec("posizione")
                tempMacchina.specificaAttivita = rec("SpecificaAttivita")
                If IsDBNull(rec("codice")) Then
                    tempMacchina.codice = ""
                Else
                    tempMacchina.codice = rec("codice")
                End If
                If IsDBNull(rec("visibile_capiturno")) Then
                    tempMacchina.visibileCapiturno = True
                Else
                    tempMacchina.visibileCapiturno = rec("visibile_capiturno")
                End If
                If IsDBNull(rec("visibile_officina")) Then
                    tempMacchina.visibileOfficina = True
                Else
                    tempMacchina.visibileOfficina = rec("visibile_officina")
                End If

                ' Here a null cdc_officina becomes n.d., whereas CaricaMacchineFermeOfficina uses
                ' an empty string for the same case.
                If IsDBNull(rec("cdc_officina")) Then
                    tempMacchina.cdcOfficina = "n.d."
                Else
                    tempMacchina.cdcOfficina = rec("cdc_officina")
                End If

                If tempMacchina.attiva Then
                    elencoMacchineAttive.Add(tempMacchina.id, tempMacchina)
                Else
                    elencoMacchineInattive.Add(tempMacchina.id, tempMacchina)
                End If
            Loop

            rec.Close()
            utility.ChiudiConnessione()


        Catch ex As Exception
            Throw New Exception("Errore caricamento macchine. " & ex.Message)
        End Try
    End Sub

    Public Sub InserisciMacchina(ByVal nuovaMacchina As Macchine.macchina)
        Dim cmd As String

        ' Values are positional and must follow the table's column order: id, descrizione,
        ' tonnellate, gasolio, attiva, mq, portata, tipo, posizione, visibile_capiturno,
        ' visibile_officina, codice, cdc_officina, SpecificaAttivita. Decimal fields go through
        ' utility.ConvertiAPunto, Booleans become 1 or 0, and text has its apostrophes doubled;
        ' for example, gasolio True appends , 1.
        cmd = "insert into macchine values(" & nuovaMacchina.id
        cmd = cmd & ", '" & Replace(nuovaMacchina.descrizione, "'", "''")
        cmd = cmd & "', " & utility.ConvertiAPunto(nuovaMacchina.tonnellate)

        If nuovaMacchina.gasolio Then
            cmd = cmd & ", 1"
        Else
            cmd = cmd & ", 0"
        End If

        If nuovaMacchina.attiva Then
            cmd = cmd & ", 1"
        Else
            cmd = cmd & ", 0"
        End If

        cmd = cmd & ", " & utility.ConvertiAPunto(nuovaMacchina.mq)
        cmd = cmd & ", " & utility.ConvertiAPunto(nuovaMacchina.portata)
        cmd = cmd & ", '" & Replace(nuovaMacchina.tipo, "'", "''")
        cmd = cmd & "', " & nuovaMacchina.posizione

        If nuovaMacchina.visibileCapiturno Then
            cmd = cmd & ", 1"
        Else
            cmd = cmd & ", 0"
        End If

        If nuovaMacchina.visibileOfficina Then
            cmd = cmd & ", 1"
        Else
            cmd = cmd & ", 0"
        End If

        cmd = cmd & ", '" & Replace(nuovaMacchina.codice, "'", "''")
        ' The closing quote for cdc_officina is added here because the SpecificaAttivita value
        ' that follows is numeric and takes no quotes.
        cmd = cmd & "', '" & Replace(nuovaMacchina.cdcOfficina, "'", "''") & "'"

        If nuovaMacchina.specificaAttivita Then
            cmd = cmd & ", 1)"
        Else
            cmd = cmd & ", 0)"
        End If

        Try
            utility.EseguiSql(cmd)
            ' The tables are updated only after the insert succeeds, and Add throws if the id is
            ' already in the chosen table.
            If nuovaMacchina.attiva Then elencoMacchineAttive.Add(nuovaMacchina.id, nuovaMacchina)
            If Not nuovaMacchina.attiva Then elencoMacchineInattive.Add(nuovaMacchina.id, nuovaMacchina)
        Catch ex As Exception
            Throw New Exception("Errore inserimento nuova macchina. " & ex.Message)
        End Try
    End Sub

    Public Sub ModificaMacchina(ByVal tempMacchina As macchina)
        Dim cmd As String

        ' Every column except id and posizione is rewritten, including attiva, so this method can
        ' also activate or deactivate a machine; posizione is not in the SET list, so its stored
        ' value is kept.
        cmd = "update macchine set descrizione = '" & Replace(tempMacchina.descrizione, "'", "''")
        cmd = cmd & "', tonnellate = " & utility.ConvertiAPunto(tempMacchina.tonnellate)

        If tempMacchina.gasolio Then
            cmd = cmd & ", gasolio = 1 "
        Else
            cmd = cmd & ", gasolio = 0 "
        End If

        If tempMacchina.attiva Then
            cmd = cmd & ", attiva = 1 "
        Else
            cmd = cmd & ", attiva = 0 "
        End If

        cmd = cmd & ", mq = " & utility.ConvertiAPunto(tempMacchina.mq)
        cmd = cmd & ", portata = " & utility.ConvertiAPunto(tempMacchina.portata)
        cmd = cmd & ", tipo = '" & Replace(tempMacchina.tipo, "'", "''")
        cmd = cmd & "', codice = '" & Replace(tempMacchina.codice, "'", "''")

        cmd = cmd & "', visibile_capiturno = "
        If tempMacchina.visibileCapiturno Then
            cmd = cmd & "1"
        Else
            cmd = cmd & "0"
        End If

        cmd = cmd & ", visibile_officina = "
        If tempMacchina.visibileOfficina Then
            cmd = cmd & "1"
        Else
            cmd = cmd & "0"
        End If

        cmd = cmd & ", SpecificaAttivita = "
        If tempMacchina.specificaAttivita Then
            cmd = cmd & "1"
        Else
            cmd = cmd & "0"
        End If

        cmd = cmd & ", cdc_officina = '" & Replace(tempMacchina.cdcOfficina, "'", "''")

        cmd = cmd & "' where id = " & tempMacchina.id

        Try
            utility.EseguiSql(cmd)
            ' The id is dropped from the table that does not match its new attiva value, then
            ' stored through the Item setter, which adds it if absent. A machine saved with attiva
            ' True therefore moves from the inactive table to the active one.
            If tempMacchina.attiva Then elencoMacchineInattive.Remove(tempMacchina.id)
            If Not tempMacchina.attiva Then elencoMacchineAttive.Remove(tempMacchina.id)
            If tempMacchina.attiva Then elencoMacchineAttive.Item(tempMacchina.id) = tempMacchina
            If Not tempMacchina.attiva Then elencoMacchineInattive.Item(tempMacchina.id) = tempMacchina
        Catch ex As Exception
            Throw New Exception("Errore modifica dati macchina. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the attiva column changes. Remove ignores an absent id, but Add throws if the id is
    ''' already in the inactive table, and the update has run by then.
    ''' </summary>
    Public Sub DisattivaMacchina(ByVal tempMacchina As macchina)
        Dim cmd As String

        cmd = "update macchine set attiva = 0 where id = " & tempMacchina.id

        Try
            utility.EseguiSql(cmd)

            elencoMacchineAttive.Remove(tempMacchina.id)
            elencoMacchineInattive.Add(tempMacchina.id, tempMacchina)
        Catch ex As Exception
            Throw New Exception("Errore eliminazione (disattivazione) macchina. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reverse of DisattivaMacchina: it expects a machine that is currently in the inactive table,
    ''' because Add into the active table throws on a duplicate id.
    ''' </summary>
    Public Sub RiattivaMacchina(ByVal tempMacchina As macchina)
        Dim cmd As String

        cmd = "update macchine set attiva = 1 where id = " & tempMacchina.id

        Try
            utility.EseguiSql(cmd)

            elencoMacchineInattive.Remove(tempMacchina.id)
            elencoMacchineAttive.Add(tempMacchina.id, tempMacchina)
        Catch ex As Exception
            Throw New Exception("Errore riattivazione macchina. " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the live Hashtable rather than a copy, so edits the caller makes change this
    ''' object's table.
    ''' </summary>
    Public Function getMacchineAttive() As Hashtable
        Return elencoMacchineAttive
    End Function

    Public Function getMacchineInattive() As Hashtable
        Return elencoMacchineInattive
    End Function

    Public Function getMacchineFermeOfficina() As Hashtable
        Return elencoMacchineFermeOfficina
    End Function

End Class
