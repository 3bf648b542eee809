''' <summary>
''' Settings of the fuel split that ConsumiGasolio applies, kept in row 1 of impostazioni_gasolio.
''' </summary>
Public Class Impostazioni

    ''' <summary>
    ''' Thresholds (tonnes of ramp excavation, square metres of backfill) and the percentages of fuel
    ''' given to excavation and backfill once a threshold is reached; tier 2 wins over tier 1.
    ''' </summary>
    Public Structure impostazioniGasolio
        Public minScavo1 As Double
        Public percScavo1 As Double
        Public minScavo2 As Double
        Public percScavo2 As Double
        Public minRipiena1 As Double
        Public percRipiena1 As Double
        Public minRipiena2 As Double
        Public percRipiena2 As Double
    End Structure

    Public Function getImpostazioniGasolio() As impostazioniGasolio
        Dim impostazioni As impostazioniGasolio
        Try
            Dim riga As DataRow = utility.LeggiDatiDT("select min_scavo1, perc_scavo1, min_scavo2, perc_scavo2, min_ripiena1, perc_ripiena1, min_ripiena2, perc_ripiena2 from impostazioni_gasolio where id = 1").Rows(0)
            impostazioni.minScavo1 = riga("min_scavo1")
            impostazioni.percScavo1 = riga("perc_scavo1")
            impostazioni.minScavo2 = riga("min_scavo2")
            impostazioni.percScavo2 = riga("perc_scavo2")
            impostazioni.minRipiena1 = riga("min_ripiena1")
            impostazioni.percRipiena1 = riga("perc_ripiena1")
            impostazioni.minRipiena2 = riga("min_ripiena2")
            impostazioni.percRipiena2 = riga("perc_ripiena2")
            Return impostazioni
        Catch ex As Exception
            Throw New Exception("Errore lettura impostazioni gasolio. " & ex.Message)
        End Try
    End Function

End Class
