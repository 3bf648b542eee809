''' <summary>
''' Shows materials filtered by category checkboxes and hands the ticked ones back to the caller.
''' PopolaElenco sets the five boxes, loads the data through Materiali and fills the checked list.
''' On confirm, each ticked description is matched back to its material records. The records go to
''' the owner and to the MaterialiScelti event, and then the form closes. setOwner has to be called
''' before confirming, because the owner is used late-bound.
''' </summary>
Public Class frmSceltaMateriale
    Event MaterialiScelti(ByVal elencoMateriali As ArrayList)
    Private datiMateriali As New Materiali
    Private elencoMateriali As ArrayList
    Private myOwner As Object

    Public Sub PopolaElenco(ByVal preparazione As Boolean, ByVal coltivazione As Boolean, ByVal ripiena As Boolean, ByVal manutenzione As Boolean, ByVal officina As Boolean)
        chkColtivazione.Checked = coltivazione
        chkManutenzione.Checked = manutenzione
        chkOfficina.Checked = officina
        chkPreparazione.Checked = preparazione
        chkRipiena.Checked = ripiena

        datiMateriali.Carica()
        ' Caches the loaded list, which VisualizzaDati reads. PopolaElenco must run before the
        ' list is displayed.
        elencoMateriali = datiMateriali.getElencoMateriali
        VisualizzaDati()
    End Sub

    Private Sub VisualizzaDati()
        ' The list is rebuilt from scratch, so calling this again never duplicates entries.
        lstMateriali.Items.Clear()
        ' A material matching several ticked boxes is listed once, on its first match.
        For Each m As Materiali.materiale In elencoMateriali

            If m.preparazione And chkPreparazione.Checked Then
                lstMateriali.Items.Add(m.descrizione)
            ElseIf m.coltivazione And chkColtivazione.Checked Then
                lstMateriali.Items.Add(m.descrizione)
            ElseIf m.manutenzione And chkManutenzione.Checked Then
                lstMateriali.Items.Add(m.descrizione)
            ElseIf m.ripiena And chkRipiena.Checked Then
                lstMateriali.Items.Add(m.descrizione)
            ElseIf m.officina And chkOfficina.Checked Then
                lstMateriali.Items.Add(m.descrizione)
            End If
        Next
    End Sub

    Private Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Dim appoggio As New ArrayList
        Dim dato As Materiali.materiale
        For Each d As String In lstMateriali.CheckedItems
            ' Matching is by description text, so two records that share a description are both
            ' added for one ticked item.
            For Each d1 As Materiali.materiale In datiMateriali.getElencoMateriali
                dato = d1
                If dato.descrizione = d Then appoggio.Add(dato)
            Next
        Next
        ' This is a late-bound call, so the owner must expose a public aggiungiMateriali that
        ' accepts an ArrayList.
        myOwner.aggiungiMateriali(appoggio)
        RaiseEvent MaterialiScelti(appoggio)
        Me.Close()
    End Sub

    Sub setOwner(ByVal owner As Object)
        myOwner = owner
    End Sub

    Private Sub frmSceltaMateriale_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The setting is read as a Boolean, and a true value tints the form light green.
        If My.Settings("DemoVersion") Then
            Me.BackColor = Color.LightGreen
        End If
    End Sub
End Class
