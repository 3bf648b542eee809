' Shows in a grid the workers present on the current date and shift, whose presence status counts
' them as loaded, who have logged under 8 hours, leaving out the shift leader. The grid is filled
' each time the form is shown, and the back button returns to the production menu.
Imports PMControls

Public Class frmRiepilogoOperai
    Private log As New Logger
    Private Sub PopolaGriglia()
        Dim dbc As New Database
        Dim sql As String
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim cn As SqlClient.SqlDataReader

        sql = "select operaio.matricola, cognome, nome, ore_tot "
        sql = sql + "from operaio, presenza, stato_presenza "
        sql = sql + "where operaio.matricola = presenza.matricola "
        sql = sql + "and data = '" + RestituisciData(DataInserimento, True)
        sql = sql + "' and stato_presenza.carica_operaio = 1 "
        ' Single quotes are doubled so the shift leader's matricola stays one SQL string literal.
        sql = sql + " and operaio.matricola <> '" + Replace(matCapoturno, "'", "''")
        sql = sql + "' and stato_presenza.id_stato = presenza.stato"
        ' Only totals strictly below 8 qualify, so 7.5 hours is listed and 8 is not.
        sql = sql + " and ore_tot < 8 and presenza.turno = " & idTurnoCorrente

        Try
            'Configura il datatable che viene utilizzato come origine dati del datagrid
            dt.Columns.Add("Matricola", Type.GetType("System.String"))
            dt.Columns.Add("Nominativo", Type.GetType("System.String"))
            dt.Columns.Add("Ore impiegate", Type.GetType("System.Double"))

            dbc.ApriConnessione()

            cn = dbc.LeggiDati(sql)

            Do While cn.Read
                dr = dt.NewRow
                dr("Matricola") = cn("matricola")
                ' Nominativo is the surname, a space, then the name.
                dr("Nominativo") = cn("cognome") & " " & cn("nome")
                dr("Ore impiegate") = cn("ore_tot")
                'Aggiunge la riga al datatable
                dt.Rows.Add(dr)
            Loop

            'Popola il datagrid
            grdOperaiRimanenti.DataSource = dt

            cn.Close()
            dbc.ChiudiConnessione()
        Catch ex As Exception
            ' On an error the message is logged and the grid is not rebound.
            dbc.ChiudiConnessione()
            log.LogErrore("frmRiepilogoOperai", "PopolaGriglia", ex.Message)
        End Try
    End Sub

    Private Sub frmRiepilogoOperai_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        PopolaGriglia()
    End Sub

    Private Sub cmdIndietro_Click(sender As Object, e As EventArgs) Handles cmdIndietro.Click
        Me.Close()
        frmMenuProduzione.Show()
    End Sub
End Class
