''' <summary>
''' Form for choosing materials, with the list filtered by five category checkboxes. PopolaElenco
''' sets the checkboxes, reloads the material data, keeps only the materials whose insMensile is
''' False, and then builds the list. Each checkbox click rebuilds the list through VisualizzaDati.
''' Confirming turns the ticked descriptions back into material records, passes them to the
''' datiMateriale form and the MaterialiScelti event, and closes the form. Until PopolaElenco runs,
''' elencoMateriali is empty and the list shows nothing.
''' </summary>
Public Class frmSceltaMateriale

#Region "Dichiarazioni"
    Private datiMateriali As New Materiali
    ''' <summary>
    ''' Filtered working set (no monthly materials), refilled on every PopolaElenco call and read by
    ''' VisualizzaDati.
    ''' </summary>
    Private elencoMateriali As New ArrayList
    Public Event MaterialiScelti(ByVal elencoMateriali As ArrayList)
#End Region

#Region "Metodi Pubblici"
    Public Sub PopolaElenco(ByVal scavo As Boolean, ByVal coltivazione As Boolean, ByVal ripiena As Boolean, ByVal manutenzione As Boolean, ByVal officina As Boolean)
        chkColtivazione.Checked = coltivazione
        chkManutenzione.Checked = manutenzione
        chkOfficina.Checked = officina
        chkPreparazione.Checked = scavo
        chkRipiena.Checked = ripiena
        datiMateriali.Carica()
        elencoMateriali.Clear()
        Dim mat As New Materiali.materiale
        For Each mat In datiMateriali.getElencoMateriali
            If mat.insMensile = False Then
                elencoMateriali.Add(mat)
            End If
        Next
        ' Clearing first means VisualizzaDati finds no ticked items, so ticks from an earlier use
        ' of the form are dropped.
        lstMateriali.Items.Clear()
        VisualizzaDati()
    End Sub
#End Region

#Region "Metodi Privati"
    Private Sub VisualizzaDati()
        ' Snapshot of ticked descriptions taken before clearing, so ticks survive a filter change;
        ' an item hidden by one click is not in the next snapshot and comes back unticked.
        Dim spuntati As New ArrayList(lstMateriali.CheckedItems)
        lstMateriali.Items.Clear()
        Dim materiale As New Materiali.materiale
        For Each materiale In elencoMateriali
            ' The Else chain adds a material at most once: one with preparazione and coltivazione
            ' both True, with both boxes ticked, appears a single time.
            If materiale.preparazione = True And chkPreparazione.Checked = True Then
                lstMateriali.Items.Add(materiale.descrizione)
            Else
                If materiale.coltivazione = True And chkColtivazione.Checked = True Then
                    lstMateriali.Items.Add(materiale.descrizione)
                Else
                    If materiale.manutenzione = True And chkManutenzione.Checked = True Then
                        lstMateriali.Items.Add(materiale.descrizione)
                    Else
                        If materiale.ripiena = True And chkRipiena.Checked = True Then
                            lstMateriali.Items.Add(materiale.descrizione)
                        Else
                            If materiale.officina = True And chkOfficina.Checked = True Then
                                lstMateriali.Items.Add(materiale.descrizione)
                            End If
                        End If
                    End If
                End If
            End If
        Next
        For i As Integer = 0 To lstMateriali.Items.Count - 1
            ' Ticks are matched by description text, so materials with equal descriptions share
            ' one tick state.
            lstMateriali.SetItemChecked(i, spuntati.Contains(lstMateriali.Items(i)))
        Next
    End Sub
#End Region

#Region "Base è bene"
    Private Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Dim elenco As New ArrayList
        Dim mat As New Materiali.materiale
        For Each descrizione As String In lstMateriali.CheckedItems
            ' Searches the full unfiltered list, so every record with a matching description is
            ' added, including duplicates and monthly ones.
            For Each mat In datiMateriali.getElencoMateriali
                If mat.descrizione = descrizione Then
                    elenco.Add(mat)
                End If
            Next
        Next
        My.Forms.datiMateriale.AggiungiMateriali(elenco)
        RaiseEvent MaterialiScelti(elenco)
        Me.Close()
    End Sub
#End Region

#Region "Gestione Pulsanti"
    Private Sub chkColtivazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkColtivazione.Click
        VisualizzaDati()
    End Sub

    Private Sub chkManutenzione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkManutenzione.Click
        VisualizzaDati()
    End Sub

    Private Sub chkOfficina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOfficina.Click
        VisualizzaDati()
    End Sub

    Private Sub chkPreparazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPreparazione.Click
        VisualizzaDati()
    End Sub

    Private Sub chkRipiena_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRipiena.Click
        VisualizzaDati()
    End Sub
#End Region

End Class
