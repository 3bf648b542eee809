' Lists the records the repository returns for the date of DataInserimento, lets the current shift
' leader delete the ones they entered, and prints the grid as a picture. Loading and each delete
' go through AggiornaGriglia to refill the grid. Printing first captures the grid into the shared
' bitmap field, which the PrintPage handler then draws.
Imports System.Drawing.Printing
Imports EVNODOR.Controls.DAL

Public Class frmRiepilogoAnomaliePresenze
    ''' <summary>
    ''' One context serves both the grid query and the deletions, so the entity found by Id is
    ''' tracked by the same context that deletes it.
    ''' </summary>
    Dim db As EVNODOR.Controls.DAL.Model.PMDataModel = EVNODOR.Controls.DAL.ControlsDALGlobals.Instance.GetNewProductionDataContext


    Dim repository As New EVNODOR.Controls.DAL.Repository.AnagraficaAssenzeRepository

    Private Sub frmRiepilogoAnomaliePresenze_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.lblDatiUtente.Text = "Capoturno " & NominativoCapoturno & "  - Data Inserimento " & DataInserimento.ToString("dd/MM/yyyy")

        AggiornaGriglia()

    End Sub

    Private Sub AggiornaGriglia()

        grdAnomalie.DataSource = repository.GetIndennitaAssegnate(db, DataInserimento.Date)

        ' Column 0 is read as the row Id and column 7 is compared with matCapoturno when deleting.
        ' Both stay in the data but are hidden, and any change to the repository's column order
        ' breaks both uses.
        grdAnomalie.Columns(0).Visible = False
        grdAnomalie.Columns(7).Visible = False

        grdAnomalie.Columns(3).HeaderText = "Tipo Variazione"
        grdAnomalie.Columns(6).HeaderText = "Caricato da"


        grdAnomalie.AutoResizeColumns()

    End Sub

    Private Sub cmdElimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdElimina.Click

        If grdAnomalie.SelectedRows.Count < 1 Then

            MessageBox.Show("Selezionare una riga dalla tabella!", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If MessageBox.Show("Eliminare la riga selezionata?", "Conferma", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = vbYes Then

            For Each riga As DataGridViewRow In grdAnomalie.SelectedRows


                ' A row entered by another shift leader shows its own message and is skipped,
                ' while the other selected rows still go through.
                If riga.Cells(7).Value <> matCapoturno Then

                    MessageBox.Show("Non è possibile eliminare dati inseriti da un altro capoturno", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Continue For
                End If

                Dim id As Integer = CType(riga.Cells(0).Value, Integer)

                Dim anomalia = db.anomalie_presenze_operai.FirstOrDefault(Function(x) x.Id = id)

                If anomalia Is Nothing Then Continue For
                db.anomalie_presenze_operai.DeleteObject(anomalia)
                ' Saving inside the loop commits each row on its own, so if a later save fails,
                ' earlier deletions are kept.
                db.SaveChanges()

            Next
            AggiornaGriglia()

        End If

    End Sub

    
    Private Sub cmdIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndietro.Click
        frmMenuInserimentiPersonale.Show()
        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Dim bitmap As Bitmap
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim height As Integer = grdAnomalie.Height
        ' The grid is stretched so every row is drawn, then shrunk back. For example, 10 rows of
        ' 22 px plus a 25 px header gives 245 px.
        grdAnomalie.Height = grdAnomalie.RowCount * grdAnomalie.RowTemplate.Height + grdAnomalie.ColumnHeadersHeight
        If bitmap IsNot Nothing Then bitmap.Dispose()
        bitmap = New Bitmap(grdAnomalie.Width, grdAnomalie.Height)
        grdAnomalie.DrawToBitmap(bitmap, New Rectangle(0, 0, grdAnomalie.Width, grdAnomalie.Height))
        grdAnomalie.Height = height

        Using ppd As New PrintPreviewDialog()
            ppd.Document = PrintDocument1
            ppd.PrintPreviewControl.Zoom = 1
            ppd.ShowDialog()
        End Using
    End Sub

    Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Draws the last captured bitmap at the page origin as a single page.
        e.Graphics.DrawImage(bitmap, 0, 0)
    End Sub
End Class
