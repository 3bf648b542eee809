Imports EVNODOR.Controls.DAL.Model

Namespace DAL.Repository

    Public Class SondaggiRepository

        ''' <summary>
        ''' The surveys whose drilling spans the day (inizio_foro &lt;= data &lt;= fine_foro), in id
        ''' order, as a table for a grid: id, cantiere (site name), nome, inizio_foro, fine_foro, metri,
        ''' turni.
        ''' </summary>
        Public Function GetSondaggi(ByVal db As PMDataModel, ByVal data As DateTime) As DataTable
            Dim tabella As New DataTable
            tabella.Columns.Add("id", GetType(Integer))
            tabella.Columns.Add("cantiere", GetType(String))
            tabella.Columns.Add("nome", GetType(String))
            tabella.Columns.Add("inizio_foro", GetType(DateTime))
            tabella.Columns.Add("fine_foro", GetType(DateTime))
            tabella.Columns.Add("metri", GetType(Double))
            tabella.Columns.Add("turni", GetType(Double))

            Dim sondaggi = From s In db.sondaggi
                           Where s.inizio_foro <= data AndAlso s.fine_foro >= data
                           Order By s.id
                           Select s.id, cantiere = s.cantiere1.nome, s.nome, s.inizio_foro, s.fine_foro, s.metri, s.turni
            For Each s In sondaggi
                tabella.Rows.Add(s.id, s.cantiere, s.nome, s.inizio_foro, s.fine_foro, s.metri, s.turni)
            Next
            Return tabella
        End Function

    End Class

End Namespace
