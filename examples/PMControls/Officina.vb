Imports MireRen

''' <summary>
''' Example of PMControls' workshop cards: for the workshop intervention whose id is the first
''' argument, a worker's hours (lavoroOperaiOfficina) and a material used (utilizzoMateriale in
''' workshop mode), on today's date. What the intervention already holds is shown again; when it
''' holds nothing, the cards are new ones for the first active worker and the first active workshop
''' material. SALVA saves both cards.
''' </summary>
Public Class Officina
    Inherits Form

    Private ReadOnly ore As lavoroOperaiOfficina
    Private ReadOnly materiale As utilizzoMateriale

    Public Sub New(ByVal intervento As Integer)
        Dim oreSalvate = New OreOperaiOfficina().getOreOperaiOfficinaByIntervento(intervento)
        If oreSalvate.Count > 0 Then
            Dim registrate = oreSalvate(0)
            registrate.data = Today
            ore = New lavoroOperaiOfficina(registrate)
        Else
            Dim primo = New Operai().GetOperaiAttiviOrdinati()(0)
            ore = New lavoroOperaiOfficina(primo.matricola, primo.cognome, primo.nome, Today, intervento, 8, True)
        End If
        Dim consumi = New UtilizzoMaterialeOfficina().getUtilizzoMaterialiByIntervento(intervento)
        If consumi.Count > 0 Then
            materiale = New utilizzoMateriale(consumi(0).id, intervento, 0, consumi(0).id_materiale, consumi(0).descMateriale, Today, CInt(consumi(0).quantita), True)
        Else
            Dim elenco As New PMControls.Materiali
            elenco.Carica()
            Dim m = elenco.getElencoMateriali.Cast(Of PMControls.Materiali.materiale).First(Function(x) x.officina)
            materiale = New utilizzoMateriale(intervento, 0, m.id, m.descrizione, Today, True)
        End If

        Dim salva As New Button With {.Text = "SALVA", .Dock = DockStyle.Bottom, .Height = 40}
        AddHandler salva.Click, Sub() MsgBox("Ore: " & ore.SalvaDati() & ", materiale: " & materiale.SalvaDati() & " (-2 dati incompleti, -1 errore)")
        Dim schede As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
        schede.Controls.AddRange({ore, materiale})
        Controls.AddRange({schede, salva})
        Text = "Intervento di officina " & intervento
        Size = New Drawing.Size(720, 340)
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        Application.Run(New Officina(CInt(args(0))))
    End Sub

End Class
