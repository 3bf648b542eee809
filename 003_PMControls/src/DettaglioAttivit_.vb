' Shows and edits one report activity. Setting attivitaCorrente copies its description into the
' text box, and Cantiere and Lavoro only write their labels. The glossary button opens
' frmGlossarioAttivita with this control as the caller, and that dialog calls back
' AggiungiDaGlossario to append lines. SalvaDati writes the edited text back to the entity, adds
' it through the repository and saves on the context passed in, so attivitaCorrente must be set
' first.
Imports System.Data.Objects
Imports LinqDataAccess.Produzione.Model
Imports LinqDataAccess.Produzione.Repository
Public Class DettaglioAttività
#Region "Attributi"
	Private _attivitaCorrente As attivita_rapportino
	Private repository As AttivitaRapportiniRepository = New AttivitaRapportiniRepository
#End Region

#Region "Proprietà"
	Public LstOperai As New List(Of String) '' Lista Operai associati a questa Attività
	Property attivitaCorrente As attivita_rapportino
		Get
			Return _attivitaCorrente
		End Get
		Set(ByVal value As attivita_rapportino)
			_attivitaCorrente = value
			If _attivitaCorrente IsNot Nothing Then
				' Carica dati 
				Me.txtAttivita.Text = _attivitaCorrente.DescrizioneAttivita
			End If
		End Set
	End Property

	Public Sub SalvaDati(ByVal db As ProduzioneDataModel)
		' Blank or whitespace-only text skips both the add and the save, so nothing reaches the
		' database.
		If Not String.IsNullOrWhiteSpace(txtAttivita.Text) Then
			_attivitaCorrente.DescrizioneAttivita = Me.txtAttivita.Text
			repository.Add(db, _attivitaCorrente)
			db.SaveChanges()
		End If
	End Sub

	Public WriteOnly Property Cantiere() As String
		Set(ByVal value As String)
			lblCantiere.Text = value
		End Set
	End Property

	Public WriteOnly Property Lavoro() As String
		Set(ByVal value As String)
			lblLavoro.Text = value
		End Set
	End Property

#End Region
	Public Sub AggiornaOperai()
		Me.lstViewOperai.Items.Clear()
		For Each op As String In Me.LstOperai
			Me.lstViewOperai.Items.Add(op)
		Next
	End Sub
#Region "Metodi"
	Public Sub AggiungiDaGlossario(ByVal testoAggiuntivo As String)
		' The separator goes in only when text already exists, so the first entry doesn't start
		' with an empty line: "A" plus "B" gives "A", CRLF, "B".
		If Not String.IsNullOrWhiteSpace(txtAttivita.Text) Then
			txtAttivita.Text &= vbCrLf
		End If
		txtAttivita.Text &= testoAggiuntivo
	End Sub
#End Region

	Private Sub cmdAggiungi_Click(sender As Object, e As EventArgs) Handles cmdAggiungi.Click
		' The caller is set before ShowDialog because the dialog's add button calls
		' AggiungiDaGlossario on it.
		frmGlossarioAttivita.Chiamante = Me
		frmGlossarioAttivita.ShowDialog()
	End Sub
End Class
