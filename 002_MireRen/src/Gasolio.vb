Imports System.Data.SqlClient

''' <summary>
''' Diesel fuel consumption, recorded in litres per day in consumi_gasolio.
''' </summary>
Public Class Gasolio

    ''' <summary>
    ''' Litres consumed between dataInizio and dataFine, both ends inclusive; 0 when none.
    ''' </summary>
    Public Function getTotaliGasolio(dataInizio As Date, dataFine As Date) As Double
        Try
            Dim totale As Object = utility.LeggiDatiDT("select sum(litri) from consumi_gasolio where data >= @dataInizio and data <= @dataFine",
                                                       New SqlParameter("@dataInizio", dataInizio.Date), New SqlParameter("@dataFine", dataFine.Date)).Rows(0)(0)
            Return If(IsDBNull(totale), 0, totale)
        Catch ex As Exception
            Throw New Exception("Errore lettura totale gasolio. " & ex.Message)
        End Try
    End Function

End Class
