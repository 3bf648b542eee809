Imports System.Globalization
Imports MireRen

''' <summary>
''' Prints, for the days from the first date to the second of the command line (yyyy-MM-dd, both
''' included), the production, waste and backfill totals per zone and the split of the diesel fuel
''' per cost centre and subledger, read from the PM database that App.config names.
''' </summary>
Module Program

    Function Main(ByVal argomenti As String()) As Integer
        If argomenti.Length <> 2 Then
            Console.Error.WriteLine("Uso: TotaliPeriodo.exe <dal aaaa-mm-gg> <al aaaa-mm-gg>")
            Return 2
        End If
        Try
            Dim dal = Date.ParseExact(argomenti(0), "yyyy-MM-dd", CultureInfo.InvariantCulture)
            Dim al = Date.ParseExact(argomenti(1), "yyyy-MM-dd", CultureInfo.InvariantCulture)
            Dim produzione = New Produzione().TotaleProduzione(dal, al)
            Console.WriteLine("Produzione (t):  Nord {0:N2}  Sud {1:N2}  Est Sud {2:N2}  Est Nord {3:N2}  totale {4:N2}",
                              produzione.totNord, produzione.totSud, produzione.totEstSud, produzione.totEstNord, produzione.prodTotale)
            Dim sterile = New Sterile().TotaleSterile(dal, al)
            Console.WriteLine("Sterile (t):     Nord {0:N2}  Sud {1:N2}  Est Sud {2:N2}  Est Nord {3:N2}  (scavo rampe Nord {4:N2}, Sud {5:N2})",
                              sterile.totaleNord, sterile.totaleSud, sterile.totaleEstSud, sterile.totaleEstNord, sterile.scavoRampeNord, sterile.scavoRampeSud)
            Dim ripiena = New datiRipiena().TotaleRipiena(dal, al)
            Console.WriteLine("Ripiena (mq):    Nord {0:N2}  Sud {1:N2}  battuti Nord {2:N2}  battuti Sud {3:N2}",
                              ripiena.ripienaNord, ripiena.ripienaSud, ripiena.battutiNord, ripiena.battutiSud)
            Console.WriteLine("Gasolio (l) per centro di costo e subledger:")
            For Each cdc In New ConsumiGasolio().GasolioPerCdc(dal, al).Values.Cast(Of ConsumiGasolio.gasolioCdc).OrderBy(Function(c) c.cdc)
                For Each dettaglio In cdc.dettagliGasolioCdc.Values.Cast(Of ConsumiGasolio.dettaglioGasolioCdc).OrderBy(Function(d) d.subledger)
                    Console.WriteLine("  {0,-25} {1,-25} {2,10:N2}", cdc.cdc, dettaglio.subledger, dettaglio.gasolio)
                Next
            Next
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try
    End Function

End Module
