''' <summary>
''' Splits the diesel consumed over a date range across cost centres. The total is divided into
''' three pools in a fixed order: a share for excavation, a share for filling taken from what is
''' left, and the remainder for production. The percentage for each share is picked by comparing
''' that activity's total quantity with two thresholds read from the fuel settings. Each pool is
''' then spread over the per-cost-centre rows at a unit rate of pool divided by total quantity.
''' Every row adds into one nested table, so a cost centre can receive fuel from all three pools.
''' </summary>
Public Class ConsumiGasolio
  Private datiSterile As New Sterile
  Private datiRipiena As New datiRipiena
  Private datiImpostazioni As New Impostazioni
  Private datiGasolio As New Gasolio
  Private datiProduzione As New Produzione
  ''' <summary>
  ''' Reloaded at the start of every GasolioPerCdc call, so a settings change applies from the next
  ''' calculation.
  ''' </summary>
  Private impostazioniAttuali As Impostazioni.impostazioniGasolio

  ''' <summary>
  ''' One cost centre in the result; cdc holds the display label "description(code)", while the
  ''' outer table is keyed by the bare code.
  ''' </summary>
  Structure gasolioCdc
    Dim cdc As String
    Dim lavoro As String
    ''' <summary>
    ''' Keyed by the bare subledger code; values are dettaglioGasolioCdc.
    ''' </summary>
    Dim dettagliGasolioCdc As Hashtable
  End Structure

  ''' <summary>
  ''' Fuel and production for one subledger; produzione is only increased by the production pass,
  ''' not by the excavation or filling passes.
  ''' </summary>
  Structure dettaglioGasolioCdc
    Dim subledger As String
    Dim cantiere As String
    Dim produzione As Double
    Dim gasolio As Double

  End Structure

  ''' <summary>
  ''' Returns a Hashtable keyed by cost-centre code whose values are gasolioCdc. Any error inside
  ''' the Try is rethrown with a prefixed message, which drops the original exception type.
  ''' </summary>
  Public Function GasolioPerCdc(ByVal dataInizio As Date, ByVal dataFine As Date) As Hashtable
    Dim totale_gasolio As Double
    Dim gasolio_scavo As Double
    Dim gasolio_ripiena As Double
    Dim gasolio_Produzione As Double

    Dim totaleScavo As Double
    Dim totaleRipiena As Double
    Dim totaleProduzione As Double
    Dim totaleSterileDettaglio As Sterile.totaliSterile
    Dim listaSterile As List(Of Sterile.sterileCdc)
    Dim sterileCdc As Sterile.sterileCdc
    Dim totaleRipienaDettaglio As datiRipiena.totaliRipiena
    Dim listaRipiena As List(Of datiRipiena.ripienaCdc)
    Dim ripienaCdc As datiRipiena.ripienaCdc
    Dim totaleProduzioneDettaglio As Produzione.totaliProduzione
    Dim listaProduzione As List(Of Produzione.produzioneCdc)
    Dim produzioneCdc As Produzione.produzioneCdc

    Dim gasolio As gasolioCdc
    Dim dettaglioGasolio1 As dettaglioGasolioCdc
    Dim prodUnitGasolio As Double
    Dim prodUnitRipiena As Double
    Dim prodUnitScavo As Double

    Dim hash As New Hashtable

    impostazioniAttuali = datiImpostazioni.getImpostazioniGasolio

    'Calcolo gasolio totale
    totale_gasolio = datiGasolio.getTotaliGasolio(dataInizio, dataFine)

    'Calcolo ripartizione gasolio su produzione e lavoro sterile
    totaleSterileDettaglio = datiSterile.TotaleSterile(dataInizio, dataFine, -1, 80)
    totaleScavo = totaleSterileDettaglio.scavoRampeNord + totaleSterileDettaglio.scavoRampeSud
    With impostazioniAttuali
      If totaleScavo >= .minScavo2 Then
        gasolio_scavo = totale_gasolio * .percScavo2 / 100
      Else
        If totaleScavo >= .minScavo1 Then
          gasolio_scavo = totale_gasolio * .percScavo1 / 100
        Else
          gasolio_scavo = 0
        End If
      End If
    End With
    ' The filling percentage applies to what is left after excavation. Example: 1000 total with a
    ' 20% excavation share leaves 800, a 10% filling share takes 80, and 720 goes to production.
    totale_gasolio = totale_gasolio - gasolio_scavo
    ' Division of Doubles by zero gives NaN or Infinity rather than an error, so the rate is
    ' corrected just below.
    prodUnitScavo = gasolio_scavo / totaleScavo
    If totaleScavo = 0 Then
      prodUnitScavo = 0
    Else
      ' A zero rate with a nonzero quantity is raised to 0.01 per unit.
      If prodUnitScavo = 0 Then prodUnitScavo = 0.01
    End If
    Try
      'Calcolo ripartizione gasolio su produzione e lavoro berlinese
      totaleRipienaDettaglio = datiRipiena.TotaleRipiena(dataInizio, dataFine, -1)
      totaleRipiena = totaleRipienaDettaglio.battutiNord + totaleRipienaDettaglio.battutiSud + totaleRipienaDettaglio.ripienaNord + totaleRipienaDettaglio.ripienaSud
      With impostazioniAttuali
        If totaleRipiena >= .minRipiena2 Then
          gasolio_ripiena = totale_gasolio * .percRipiena2 / 100
        Else
          If totaleRipiena >= .minRipiena1 Then
            gasolio_ripiena = totale_gasolio * .percRipiena1 / 100
          Else
            gasolio_ripiena = 0
          End If
        End If
      End With
      totale_gasolio = totale_gasolio - gasolio_ripiena
      prodUnitRipiena = gasolio_ripiena / totaleRipiena
      If totaleRipiena = 0 Then
        prodUnitRipiena = 0
      Else
        If prodUnitRipiena = 0 Then prodUnitRipiena = 0.01
      End If
      ' Production gets whatever fuel the two earlier shares did not take.
      gasolio_Produzione = totale_gasolio

      'Calcolo ripartizione gasolio su produzione
      totaleProduzioneDettaglio = datiProduzione.TotaleProduzione(dataInizio, dataFine, 0, -1)
      totaleProduzione = totaleProduzioneDettaglio.prodTotale
      ' Example: 720 litres over 3600 units gives 0.2 per unit.
      prodUnitGasolio = gasolio_Produzione / totaleProduzione
      If totaleProduzione = 0 Then
        prodUnitGasolio = 0
      Else
        If prodUnitGasolio = 0 Then prodUnitGasolio = 0.01
      End If

      ' This pass is skipped when the excavation share was zero, so those cost centres only get
      ' rows from the later passes.
      If totaleScavo >= impostazioniAttuali.minScavo1 And gasolio_scavo > 0 Then
        listaSterile = datiSterile.TotaleSterilePerCdc(dataInizio, dataFine)
        For Each sterileCdc In listaSterile
          If hash.ContainsKey(sterileCdc.cdc) Then
            ' gasolioCdc is a structure, so this is a copy; it is written back into hash at the
            ' end of the iteration. The nested Hashtable is a reference and is shared by the copy.
            gasolio = CType(hash(sterileCdc.cdc), gasolioCdc)
          Else
            gasolio = New gasolioCdc
            gasolio.cdc = sterileCdc.desc_cdc & "(" & sterileCdc.cdc & ")"
            gasolio.lavoro = sterileCdc.lavoro
            gasolio.dettagliGasolioCdc = New Hashtable
          End If
          If gasolio.dettagliGasolioCdc.ContainsKey(sterileCdc.subledger) Then
            dettaglioGasolio1 = CType(gasolio.dettagliGasolioCdc.Item(sterileCdc.subledger), dettaglioGasolioCdc)
          Else
            dettaglioGasolio1 = New dettaglioGasolioCdc
            dettaglioGasolio1.cantiere = sterileCdc.cantiere
            dettaglioGasolio1.subledger = sterileCdc.desc_subledger & "(" & sterileCdc.subledger & ")"
          End If
          ' Each row gets its quantity times the rate, but never more than what remains in the
          ' pool, so the pool cannot go negative. Example: a pool of 200 at 0.5 per unit gives a
          ' 300-unit row 150, and the next 300-unit row only the remaining 50.
          If sterileCdc.sterile * prodUnitScavo < gasolio_scavo Then
            dettaglioGasolio1.gasolio += sterileCdc.sterile * prodUnitScavo
            gasolio_scavo = gasolio_scavo - sterileCdc.sterile * prodUnitScavo
          Else
            dettaglioGasolio1.gasolio += gasolio_scavo
            gasolio_scavo = 0
          End If
          ' The updated structure must be stored again, or the added fuel would be lost with the
          ' local copy.
          If gasolio.dettagliGasolioCdc.ContainsKey(sterileCdc.subledger) Then
            gasolio.dettagliGasolioCdc(sterileCdc.subledger) = dettaglioGasolio1
          Else
            gasolio.dettagliGasolioCdc.Add(sterileCdc.subledger, dettaglioGasolio1)
          End If
          If hash.ContainsKey(sterileCdc.cdc) Then
            hash(sterileCdc.cdc) = gasolio
          Else
            hash.Add(sterileCdc.cdc, gasolio)
          End If
        Next
      End If
      ' Same allocation as the excavation pass, using the filling pool and rate.
      If totaleRipiena >= impostazioniAttuali.minRipiena1 And gasolio_ripiena > 0 Then
        listaRipiena = datiRipiena.TotaleRipienaPerCdc(dataInizio, dataFine)
        For Each ripienaCdc In listaRipiena
          If hash.ContainsKey(ripienaCdc.cdc) Then
            gasolio = CType(hash(ripienaCdc.cdc), gasolioCdc)
          Else
            gasolio = New gasolioCdc
            gasolio.cdc = ripienaCdc.desc_cdc & "(" & ripienaCdc.cdc & ")"
            gasolio.lavoro = ripienaCdc.lavoro
            gasolio.dettagliGasolioCdc = New Hashtable
          End If
          If gasolio.dettagliGasolioCdc.ContainsKey(ripienaCdc.subledger) Then
            dettaglioGasolio1 = CType(gasolio.dettagliGasolioCdc.Item(ripienaCdc.subledger), dettaglioGasolioCdc)
          Else
            dettaglioGasolio1 = New dettaglioGasolioCdc
            dettaglioGasolio1.cantiere = ripienaCdc.cantiere
            dettaglioGasolio1.subledger = ripienaCdc.desc_subledger & "(" & ripienaCdc.subledger & ")"
          End If
          ' Capping against the remaining filling pool keeps the sum of the rows at or below the
          ' filling share.
          If ripienaCdc.ripiena * prodUnitRipiena < gasolio_ripiena Then
            dettaglioGasolio1.gasolio += ripienaCdc.ripiena * prodUnitRipiena
            gasolio_ripiena = gasolio_ripiena - ripienaCdc.ripiena * prodUnitRipiena
          Else
            dettaglioGasolio1.gasolio += gasolio_ripiena
            gasolio_ripiena = 0
          End If
          If gasolio.dettagliGasolioCdc.ContainsKey(ripienaCdc.subledger) Then
            gasolio.dettagliGasolioCdc(ripienaCdc.subledger) = dettaglioGasolio1
          Else
            gasolio.dettagliGasolioCdc.Add(ripienaCdc.subledger, dettaglioGasolio1)
          End If

          ' A cost centre already created by the excavation pass is updated in place, so its label
          ' and lavoro keep the values from its first source.
          If hash.ContainsKey(ripienaCdc.cdc) Then
            hash(ripienaCdc.cdc) = gasolio
          Else
            hash.Add(ripienaCdc.cdc, gasolio)
          End If
        Next
      End If
      ' At this point totale_gasolio still equals the production pool, so the pass runs only when
      ' some fuel was left for production.
      If totale_gasolio > 0 Then
        listaProduzione = datiProduzione.TotaleProduzionePerCdc(dataInizio, dataFine, 0)
        For Each produzioneCdc In listaProduzione
          If hash.ContainsKey(produzioneCdc.cdc) Then
            gasolio = CType(hash(produzioneCdc.cdc), gasolioCdc)
          Else
            gasolio = New gasolioCdc
            gasolio.cdc = produzioneCdc.desc_cdc & "(" & produzioneCdc.cdc & ")"
            gasolio.lavoro = produzioneCdc.lavoro
            gasolio.dettagliGasolioCdc = New Hashtable
          End If
          If gasolio.dettagliGasolioCdc.ContainsKey(produzioneCdc.subledger) Then
            dettaglioGasolio1 = CType(gasolio.dettagliGasolioCdc.Item(produzioneCdc.subledger), dettaglioGasolioCdc)
          Else
            dettaglioGasolio1 = New dettaglioGasolioCdc
            dettaglioGasolio1.cantiere = produzioneCdc.cantiere
            dettaglioGasolio1.subledger = produzioneCdc.desc_subledger & "(" & produzioneCdc.subledger & ")"
          End If
          ' Production is added before the fuel split so the subledger shows both the quantity and
          ' its share.
          dettaglioGasolio1.produzione += produzioneCdc.produzione
          ' Fuel is capped against the remaining production pool as in the earlier passes. If the
          ' rows add up to less than the total, part of the pool stays unassigned.
          If produzioneCdc.produzione * prodUnitGasolio < gasolio_Produzione Then
            dettaglioGasolio1.gasolio += produzioneCdc.produzione * prodUnitGasolio
            gasolio_Produzione = gasolio_Produzione - produzioneCdc.produzione * prodUnitGasolio
          Else
            dettaglioGasolio1.gasolio += gasolio_Produzione
            gasolio_Produzione = 0
          End If
          If gasolio.dettagliGasolioCdc.ContainsKey(produzioneCdc.subledger) Then
            gasolio.dettagliGasolioCdc(produzioneCdc.subledger) = dettaglioGasolio1
          Else
            gasolio.dettagliGasolioCdc.Add(produzioneCdc.subledger, dettaglioGasolio1)
          End If
          If hash.ContainsKey(produzioneCdc.cdc) Then
            hash(produzioneCdc.cdc) = gasolio
          Else
            hash.Add(produzioneCdc.cdc, gasolio)
          End If
        Next
      End If

      Return hash
    Catch ex As Exception
      Throw New Exception("Errore nel calcolare i consumi di gasolio ripartiti per cdc. " & ex.Message)
    End Try
  End Function


End Class
