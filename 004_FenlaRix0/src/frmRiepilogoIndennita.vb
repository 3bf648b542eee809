' Shows a grid of the records that the data object returns for the current insertion date and
' shift-leader key. The user can delete the selected rows or preview a printed image of the grid.
' Deletion uses the id in the hidden first column and then reloads the grid. The print button
' fills the shared bitmap field, and the page handler then draws that bitmap.
Imports MireRen

Public Class frmRiepilogoIndennita
    Dim datiIndennita As New indennita
    Private Sub AggiornaGriglia()
        grdIndennita.DataSource = datiIndennita.GetIndennitaAssegnateDT(DataInserimento, matCapoturno)
        ' Column 0 holds the id that cmdElimina_Click reads back, so it is hidden rather than
        ' removed.
        grdIndennita.Columns(0).Visible = False
        grdIndennita.AutoResizeColumns()
    End Sub

    Private Sub cmdIndietro_Click(sender As System.Object, e As System.EventArgs) Handles cmdIndietro.Click
        frmMenuInserimentiPersonale.Show()
        Me.Close()
    End Sub

    Private Sub frmRiepilogoIndennita_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        lblDatiUtente.Text = "Indennità inserite da " + NominativoCapoturno + vbCrLf + " in data " + DataInserimento.ToString("dd/MM/yyyy")
        AggiornaGriglia()
    End Sub

    Private Sub cmdElimina_Click(sender As System.Object, e As System.EventArgs) Handles cmdElimina.Click
        If grdIndennita.SelectedRows.Count < 1 Then
            MessageBox.Show("Selezionare una riga dalla tabella!", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If MessageBox.Show("Eliminare l'indennità selezionata?", "Conferma", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Each selected row is deleted by its own call, and the grid is reloaded once after
            ' the loop.
            For Each row As DataGridViewRow In grdIndennita.SelectedRows
                datiIndennita.EliminaIndennitaAssegnataById(CInt(row.Cells(0).Value))
            Next
            AggiornaGriglia()
        End If
    End Sub


    Dim bitmap As Bitmap

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim h As Integer = grdIndennita.Height
        ' The height becomes the header plus every row at template height, so DrawToBitmap
        ' captures all rows and not only the visible ones. The original height is restored
        ' afterwards.
        grdIndennita.Height = grdIndennita.ColumnHeadersHeight + grdIndennita.RowCount * grdIndennita.RowTemplate.Height
        If bitmap IsNot Nothing Then bitmap.Dispose()
        bitmap = New Bitmap(grdIndennita.Width, grdIndennita.Height)
        grdIndennita.DrawToBitmap(bitmap, New Rectangle(0, 0, grdIndennita.Width, grdIndennita.Height))
        grdIndennita.Height = h

        Dim ppvPreview As New PrintPreviewDialog
        ppvPreview.Document = PrintDocument1
        ppvPreview.PrintPreviewControl.Zoom = 1
        ppvPreview.ShowDialog()
        ppvPreview.Dispose()
    End Sub

    Private Sub PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Draws the bitmap at the page origin, so btnPrint_Click must run before any page is
        ' printed.
        e.Graphics.DrawImage(bitmap, 0, 0)
    End Sub
End Class
