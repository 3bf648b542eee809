Imports EVNODOR.Controls.DAL
Imports EVNODOR.Controls.DAL.Repository

Public Class SondaggiRepositoryTests

    <Fact>
    Public Sub GetSondaggi_LeavesOutSurveysWhoseDrillingDoesNotSpanTheDay()
        Dati.Prepara()
        Dim giorno = Dati.Giorno
        ' Three surveys on site 3. One ends the day before Giorno, one runs from the day before to
        ' Giorno itself, and one starts the day after. Only the middle one spans Giorno.
        TestDb.Esegui("insert into sondaggi (cantiere, nome, inizio_foro, fine_foro, metri, turni) values " &
                      "(3, @p0, @p1, @p2, 10, 1), (3, @p3, @p4, @p5, 20, 2), (3, @p6, @p7, @p8, 30, 3)",
                      "prima", giorno.AddDays(-5), giorno.AddDays(-1), "in corso", giorno.AddDays(-1), giorno, "dopo", giorno.AddDays(1), giorno.AddDays(2))

        Dim tabella = New SondaggiRepository().GetSondaggi(ControlsDALGlobals.Instance.GetNewProductionDataContext(), giorno)

        Assert.Equal(1, tabella.Rows.Count)
        Dim riga = tabella.Rows(0).ItemArray
        ' Skip(1) leaves out the id, which the database assigns; it is compared with the stored
        ' row's id on the next line.
        Assert.Equal({"Generale", "in corso", giorno.AddDays(-1), giorno}, riga.Skip(1).Take(4).ToArray)
        Assert.Equal(CInt(TestDb.Leggi("select id from sondaggi where nome = @p0", "in corso").Rows(0)(0)), CInt(riga(0)))
    End Sub

End Class
