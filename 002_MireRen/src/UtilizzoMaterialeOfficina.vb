' Keeps the rows of UtilizzoMaterialeOfficina, the material quantities booked against an
' intervention, by building SQL text and handing it to the utility helpers. The read methods open
' the connection themselves, walk a data reader, and close the reader before the connection. The
' write methods go through utility.EseguiSql. The insert writes the record's id as given, so
' callers fill it first, for example from getMaxId, which returns the highest stored id plus one.
Imports System.Data.SqlClient


Public Class UtilizzoMaterialeOfficina

    ''' <summary>
    ''' One row of the table. codMateriale and descMateriale come from the joined materiale table
    ''' and are only read, never written back.
    ''' </summary>
    Structure recordUtilizzoMateriale
        Dim id As Integer
        Dim id_materiale As Integer
        Dim descMateriale As String
        Dim codMateriale As String
        Dim intervento As Integer
        Dim quantita As Double
    End Structure


    Public Function getUtilizzoMaterialiByIntervento(ByVal idIntervento As Integer) As List(Of recordUtilizzoMateriale)
        Dim sql As String

        Dim dr As SqlDataReader
        ' Declared once and reused for every row. Because it is a Structure, List.Add stores a
        ' copy, so later rows do not overwrite earlier entries.
        Dim tempRecord As recordUtilizzoMateriale = New recordUtilizzoMateriale
        Dim rStruct As New List(Of recordUtilizzoMateriale)

        sql = "select um.id, um.id_materiale, m.codice_magazzino, m.descrizione, um.quantita "
        sql &= "from UtilizzoMaterialeOfficina as um "
        ' A left join keeps usage rows whose material row is missing. Their DBNull code and
        ' description turn into empty strings through ToString.
        sql &= "left join materiale as m on m.id = um.id_materiale "
        sql &= "where um.intervento = " & idIntervento
        Try
            utility.ApriConnessione()
            dr = utility.LeggiDati(sql)

            Do While dr.Read
                tempRecord.id = CInt(dr("id"))
                tempRecord.id_materiale = CInt(dr("id_materiale"))
                tempRecord.codMateriale = dr("codice_magazzino").ToString()
                tempRecord.descMateriale = dr("descrizione").ToString()
                ' A NULL quantita makes CDbl throw. The Catch then closes everything and rethrows
                ' with the message prefixed.
                tempRecord.quantita = CDbl(dr("quantita"))
                rStruct.Add(tempRecord)
            Loop
            dr.Close()
            utility.ChiudiConnessione()
            Return rStruct
        Catch ex As Exception
            ' Only the inner message survives in the new exception; the original exception object
            ' is not attached.
            If dr IsNot Nothing Then dr.Close()
            utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati utilizzo materiali. " & ex.Message)
        End Try

    End Function

    Public Sub InserisciConsumo(ByVal nuovoRecord As recordUtilizzoMateriale)
        Dim sql As String
        sql = "insert into UtilizzoMaterialeOfficina values(" & nuovoRecord.id
        sql &= ", " & nuovoRecord.id_materiale
        sql &= ", " & nuovoRecord.intervento
        ' The quantity goes through ConvertiAPunto so that a comma decimal such as 2,5 reaches the
        ' SQL text as 2.5.
        sql &= ", " & utility.ConvertiAPunto(nuovoRecord.quantita) & ")"

        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            Throw New Exception("Errore inserimento consumo materiale officina. " & ex.Message)
        End Try
    End Sub

    Public Sub ModificaConsumo(ByVal tempRecord As recordUtilizzoMateriale)
        Dim sql As String
        ' Only the quantity is changed; the id alone selects the row.
        sql = "update UtilizzoMaterialeOfficina set quantita = " & utility.ConvertiAPunto(tempRecord.quantita)
        sql &= " where id = " & tempRecord.id

        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            Throw New Exception("Errore modifica consumo materiale officina. " & ex.Message)
        End Try

    End Sub

    Public Sub EliminaConsumo(ByVal tempRecord As recordUtilizzoMateriale)
        Dim sql As String
        sql = "delete from UtilizzoMaterialeOfficina where id = " & tempRecord.id

        Try
            utility.EseguiSql(sql)
        Catch ex As Exception
            Throw New Exception("Errore eliminazione consumo materiale officina. " & ex.Message)
        End Try
    End Sub

    Public Function getMaxId() As Integer
        Dim dr As SqlDataReader
        Dim returnInt As Integer = 1
        Dim sql As String

        sql = "select max(id) from UtilizzoMaterialeOfficina"

        Try
            utility.ApriConnessione()
            dr = utility.LeggiDati(sql)
            ' max(id) on an empty table yields one row holding NULL, so returnInt stays 1. With a
            ' highest id of 41 it becomes 42.
            If dr.Read And Not IsDBNull(dr(0)) Then
                returnInt = dr(0) + 1
            End If
            dr.Close()
            utility.ChiudiConnessione()
            Return returnInt
        Catch ex As Exception
            utility.ChiudiConnessione()
            Throw New Exception("Errore nel reperire l'id massimo. " & ex.Message)
        End Try

    End Function

End Class
