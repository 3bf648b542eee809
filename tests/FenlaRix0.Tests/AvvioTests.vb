Imports FenlaRix._0

Public Class AvvioTests

    ''' <summary>
    ''' The program's own start opens frmAccesso inside frmMain, listing the shift leaders allowed to
    ''' enter data and the active shifts shown to them.
    ''' </summary>
    <Fact>
    Public Sub AvvioApreAccessoNelMenuPrincipale()
        Sessione.SvuotaTutto()
        ' Shift 3 is inactive, so only MATTINO and NOTTE should reach the shift combo.
        TestDb.Esegui("insert into turno (id, nome, attivo, visibile_capiturno) values (1, 'MATTINO', 1, 1), (2, 'NOTTE', 1, 1), (3, 'VECCHIO', 0, 1)")
        ' Blu (12) is not a shift leader, so he is left out of the list even though his permission
        ' row allows entry.
        TestDb.Esegui("insert into operaio (matricola, cognome, nome, nota, capoturno, turno, attivo, visibile_capiturno) values " &
                      "('10', 'Rossi', 'Mario', '', 1, 0, 1, 1), ('11', 'Neri', 'Anna', '', 1, 0, 1, 1), ('12', 'Blu', 'Ugo', '', 0, 0, 1, 1)")
        ' Neri (11) is a shift leader without the inserimento permission, so only Rossi is left in
        ' the list.
        TestDb.Esegui("insert into permessi (id, utente, password, inserimento, reportistica, gestioneElenchi, adminInserimento, admin, capoturno) values " &
                      "(1, 'Rossi', 'x', 1, 0, 0, 0, 0, '10'), (2, 'Neri', 'x', 0, 0, 0, 0, 0, '11'), (3, 'Blu', 'x', 1, 0, 0, 0, 0, '12')")

        Using programma As New Programma
            Dim accesso As frmAccesso = programma.Leggi(Function() Global.FenlaRix._0.My.MyProject.Forms.frmAccesso)
            programma.Esegui(Sub()
                                 Assert.Same(Global.FenlaRix._0.My.MyProject.Forms.frmMain, accesso.MdiParent)
                                 Assert.True(accesso.Visible)
                                 ' Shift leaders are listed surname first.
                                 Assert.Equal({"Rossi Mario"}, accesso.lstUtenti.Items.Cast(Of String))
                                 Assert.Equal({"MATTINO", "NOTTE"}, accesso.cmbTurno.Items.Cast(Of String))
                             End Sub)
            ' Any error collected while the program ran fails the test, even when every assertion
            ' above held.
            Assert.Empty(programma.Errori)
        End Using
    End Sub

End Class
