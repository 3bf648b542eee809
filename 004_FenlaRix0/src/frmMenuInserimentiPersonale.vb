''' <summary>
''' Menu form that opens personnel data entry screens as maximized children of frmMain and can
''' return to frmMenuProduzione. Its caption and the Saturday check both read the shared
''' DataInserimento value, so the Saturday attendance screen opens only when that date is a
''' Saturday.
''' </summary>
Public Class frmMenuInserimentiPersonale
    Private Sub cmdIndennita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndennita.Click
        ' MdiParent is set before Show so the form opens inside frmMain rather than as a separate
        ' top-level window.
        frmIndennita.MdiParent = frmMain
        frmIndennita.Show()
        frmIndennita.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub cmdMenuPrincipale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenuPrincipale.Click
        ' The production menu is shown before this form closes, so a menu stays on screen.
        frmMenuProduzione.Show()
        Me.Close()
    End Sub

    Private Sub frmMenuInserimentiPersonale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDatiUtente.Text = NominativoCapoturno & " - INSERIMENTO DATI PERSONALE - " & FormatDateTime(DataInserimento, DateFormat.ShortDate)
    End Sub

    Private Sub cmdAssenzeAnomalie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAssenzeAnomalie.Click
        frmAnomaliePresenze.MdiParent = frmMain
        frmAnomaliePresenze.Show()
        frmAnomaliePresenze.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub cmdPresenzeSabati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPresenzeSabati.Click

        ' Only the weekday of DataInserimento is checked; if it is a Friday, the message appears
        ' and frmPresenzeSabato is not opened.
        If (DataInserimento.DayOfWeek <> DayOfWeek.Saturday) Then
            System.Windows.Forms.MessageBox.Show("La data di inserimento corrente deve essere sabato! Data attuale: " & DataInserimento.Date.ToShortDateString)
        Else
            frmPresenzeSabato.MdiParent = frmMain
            frmPresenzeSabato.Show()
            frmPresenzeSabato.WindowState = FormWindowState.Maximized
        End If
    End Sub
End Class
