' Lists the active glossary names as checkable items, read when the form loads through the form's
' own data context. Pressing add joins the checked names and passes them to Chiamante, then
' closes.
Imports System.Data.Objects
Imports LinqDataAccess.Produzione.Repository
Public Class frmGlossarioAttivita
	Inherits Form

#Region "Attributi"
	Private glossarioRepository As GlossarioAttivitaCantieriRepository = New GlossarioAttivitaCantieriRepository
	Private dataModel As LinqDataAccess.Produzione.Model.ProduzioneDataModel = LinqDataAccess.LinqDALGlobals.Instance.GetNewProduzioneDataContext
	Public Chiamante As DettaglioAttività
#End Region

	Private Sub frmGlossarioAttivita_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		ckLstAttivitaPredefinite.Items.Clear()
		For Each a As LinqDataAccess.Produzione.Model.GlossarioAttivitaCantieri In glossarioRepository.GetAttivitaCantieriAttive(dataModel)
			Me.ckLstAttivitaPredefinite.Items.Add(a.Nome)
		Next
	End Sub

	Private Sub cmdAggiungi_Click(sender As Object, e As EventArgs) Handles cmdAggiungi.Click
		Dim toAdd As String = String.Empty
		For Each o In ckLstAttivitaPredefinite.CheckedItems
			' Each name gets its own trailing CRLF, so checking "X" and "Y" yields "X", CRLF, "Y",
			' CRLF, and checking none passes an empty string.
			toAdd += o + vbCrLf
		Next

		Chiamante.AggiungiDaGlossario(toAdd)
		Close()
	End Sub
End Class
