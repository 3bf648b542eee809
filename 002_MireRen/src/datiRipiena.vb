Imports System.Data.SqlClient

''' <summary>
''' Backfill totals read from shift reports. The square metres of a backfill row are its trips
''' (ripiena.viaggi) times the square metres per trip of the machine used (macchine.mq), as
''' Ripiena.CaricaDati computes them for one report. Only ripiena and battuti work is counted, with
''' report dates between dataInizio and dataFine, both ends inclusive.
''' </summary>
Public Class datiRipiena

    ''' <summary>
    ''' Square metres per zone (cantiere.zona 0 Nord, 1 Sud), split between battuti work and the
    ''' other backfill work.
    ''' </summary>
    Public Structure totaliRipiena
        Public ripienaNord As Double
        Public ripienaSud As Double
        Public battutiNord As Double
        Public battutiSud As Double
    End Structure

    ''' <summary>
    ''' One row of TotaleRipienaPerCdc, as Sterile.sterileCdc is for waste.
    ''' </summary>
    Public Structure ripienaCdc
        Public ripiena As Double
        Public desc_cdc As String
        Public cdc As String
        Public desc_subledger As String
        Public subledger As String
        Public lavoro As String
        Public cantiere As String
    End Structure

    Private Const sqlRipiena As String = "from ripiena as rp " &
        "inner join macchine as m on rp.mezzo = m.id " &
        "inner join rapportino as r on rp.rapportino = r.id " &
        "inner join cantiere as c on r.cantiere = c.id " &
        "inner join lavoro as l on r.lavoro = l.id "

    ''' <summary>
    ''' An idLivello other than -1 keeps only the sites on that level.
    ''' </summary>
    Public Function TotaleRipiena(dataInizio As Date, dataFine As Date, Optional idLivello As Integer = -1) As totaliRipiena
        Dim totale As totaliRipiena
        Dim sql As String
        Dim parametri As New List(Of SqlParameter) From {New SqlParameter("@dataInizio", dataInizio.Date), New SqlParameter("@dataFine", dataFine.Date)}

        sql = "select c.zona, l.battuti, sum(rp.viaggi * m.mq) as mq " & sqlRipiena
        sql &= "where r.data >= @dataInizio and r.data <= @dataFine and (l.ripiena = 1 or l.battuti = 1) "
        If idLivello <> -1 Then
            sql &= "and c.livello = @idLivello "
            parametri.Add(New SqlParameter("@idLivello", idLivello))
        End If
        sql &= "group by c.zona, l.battuti"

        Try
            For Each riga As DataRow In utility.LeggiDatiDT(sql, parametri.ToArray).Rows
                ' A work without the battuti flag (NULL or 0) counts as backfill.
                Dim battuti As Boolean = Not IsDBNull(riga("battuti")) AndAlso riga("battuti")
                Select Case riga("zona")
                    Case 0
                        If battuti Then totale.battutiNord += riga("mq") Else totale.ripienaNord += riga("mq")
                    Case 1
                        If battuti Then totale.battutiSud += riga("mq") Else totale.ripienaSud += riga("mq")
                End Select
            Next
            Return totale
        Catch ex As Exception
            Throw New Exception("Errore lettura totale ripiena. " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns one entry per cost centre, subledger, work type and site. A work type without a cost
    ''' centre, or a site without a subledger, gives an empty code and "n.s." as description.
    ''' </summary>
    Public Function TotaleRipienaPerCdc(dataInizio As Date, dataFine As Date) As List(Of ripienaCdc)
        Dim valori As New List(Of ripienaCdc)
        Dim ripiena As ripienaCdc
        Dim sql As String

        sql = "select sum(rp.viaggi * m.mq) as ripiena, cdc.descrizione as desc_cdc, cdc.cdc, "
        sql &= "s.descrizione as desc_subledger, s.subledger, l.descrizione as lavoro, c.nome as cantiere " & sqlRipiena
        sql &= "left join cdc on l.cdc = cdc.id "
        sql &= "left join subledger as s on c.subledger = s.id "
        sql &= "where r.data >= @dataInizio and r.data <= @dataFine and (l.ripiena = 1 or l.battuti = 1) "
        sql &= "group by cdc.descrizione, cdc.cdc, s.descrizione, s.subledger, l.descrizione, c.nome"

        Try
            For Each riga As DataRow In utility.LeggiDatiDT(sql, New SqlParameter("@dataInizio", dataInizio.Date), New SqlParameter("@dataFine", dataFine.Date)).Rows
                ripiena = Nothing
                If IsDBNull(riga("cdc")) Then
                    ripiena.cdc = ""
                    ripiena.desc_cdc = "n.s."
                Else
                    ripiena.cdc = riga("cdc")
                    ripiena.desc_cdc = riga("desc_cdc")
                End If
                If IsDBNull(riga("subledger")) Then
                    ripiena.subledger = ""
                    ripiena.desc_subledger = "n.s."
                Else
                    ripiena.subledger = riga("subledger")
                    ripiena.desc_subledger = riga("desc_subledger")
                End If
                ripiena.ripiena = riga("ripiena")
                ripiena.lavoro = riga("lavoro")
                ripiena.cantiere = riga("cantiere")
                valori.Add(ripiena)
            Next
            Return valori
        Catch ex As Exception
            Throw New Exception("Errore lettura dati ripiena per cdc. " & ex.Message)
        End Try
    End Function

End Class
