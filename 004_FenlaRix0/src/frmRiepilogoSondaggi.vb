' Lists the surveys for the date in DataInserimento in a grid, lets the user delete the selected
' rows after confirmation, and returns to the production menu. One data context, created with the
' form, serves both the repository query and the deletions, and the grid is reloaded after each
' delete pass.
Imports EVNODOR.Controls

Public Class frmRiepilogoSondaggi
  ''' <summary>
  ''' Istanza sul db
  ''' </summary>
  Dim db As DAL.Model.PMDataModel = DAL.ControlsDALGlobals.Instance.GetNewProductionDataContext

  ''' <summary>
  ''' Repository con i sondaggi
  ''' </summary>
  Dim repository As New DAL.Repository.SondaggiRepository

  Private Sub cmdIndietro_Click(sender As Object, e As EventArgs) Handles cmdIndietro.Click
    Call frmMenuProduzione.Show()
    Me.Close()
  End Sub

  ''' <summary>
  ''' Aggiorna la griglia con i sondaggi
  ''' </summary>
  Private Sub AggiornaGriglia()

    Try
      ' Column formatting below relies on the repository's column order: column 0 holds the survey
      ' id, which is hidden yet still read by the delete handler.
      Me.grdSondaggi.DataSource = Me.repository.GetSondaggi(Me.db, DataInserimento.Date)
      Me.grdSondaggi.Columns(0).Visible = False
      Me.grdSondaggi.Columns(2).HeaderText = "Descrizione sondaggio"
      Me.grdSondaggi.Columns(3).HeaderText = "Inizio foro"
      Me.grdSondaggi.Columns(4).HeaderText = "Fine foro"
      Me.grdSondaggi.AutoResizeColumns()
    Catch ex As Exception
      ' On failure the error is only shown and the grid keeps its previous data.
      Call MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore caricamento sondaggi inseriti")

    End Try

  End Sub

  Private Sub frmRiepilogoSondaggi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Call AggiornaGriglia()

  End Sub

  Private Sub cmdElimina_Click(sender As Object, e As EventArgs) Handles cmdElimina.Click
    If (Me.grdSondaggi.SelectedRows.Count < 1) Then
      Call MessageBox.Show("Selezionare una riga dalla tabella!", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Exit Sub
    End If

    If (MessageBox.Show("Eliminare la riga selezionata?", "Conferma", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
      For Each r As DataGridViewRow In Me.grdSondaggi.SelectedRows
        ' Reads the id from hidden column 0.
        Dim idsondaggio As Integer = r.Cells(0).Value
        Dim sondaggio As DAL.Model.sondaggi = Me.db.sondaggi.FirstOrDefault(Function(x) x.id = idsondaggio)
        If sondaggio IsNot Nothing Then Me.db.sondaggi.DeleteObject(sondaggio)
        ' Saving inside the loop commits each deletion on its own, so rows already deleted stay
        ' deleted if a later save throws.
        Me.db.SaveChanges()
      Next
      ' Reloads from the database so deleted rows disappear from the grid.
      Call AggiornaGriglia()
    End If
  End Sub
End Class
