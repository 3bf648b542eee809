Imports FenlaRix._0

''' <summary>
''' The rows a test of the program starts from, and the way in that every job shares: the shift
''' leader Rossi Mario (matricola 10, password "pw") logs in to the first shift, keeps the shift's
''' workers and records them present, which opens the production menu.
''' </summary>
Public Module Sessione

    Friend ReadOnly Property Forms As Global.FenlaRix._0.My.MyProject.MyForms
        Get
            Return Global.FenlaRix._0.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Empties every table of PM and inserts the base rows: two shifts, the shift leader and three
    ''' workers of shift 1 (and one of shift 2), the attendance states, one site and one work per
    ''' zone and kind of work, machines, an explosive and materials.
    ''' </summary>
    Public Sub Base()
        SvuotaTutto()
        TestDb.Esegui("insert into setup (id, coefficiente) values (1, 80)")
        TestDb.Esegui("insert into turno (id, nome, attivo, visibile_capiturno) values (1, 'PRIMO TURNO', 1, 1), (2, 'SECONDO TURNO', 1, 1)")
        TestDb.Esegui("insert into operaio (matricola, cognome, nome, nota, capoturno, turno, attivo, visibile_capiturno) values " &
                      "('10', 'Rossi', 'Mario', '', 1, 1, 1, 1), ('11', 'Bianchi', 'Luca', '', 0, 1, 1, 1), ('12', 'Verdi', 'Carlo', '', 0, 1, 1, 1), " &
                      "('13', 'Neri', 'Paolo', '', 0, 1, 1, 1), ('14', 'Gialli', 'Ugo', '', 0, 2, 1, 1)")
        TestDb.Esegui("insert into permessi (id, utente, password, inserimento, reportistica, gestioneElenchi, adminInserimento, admin, capoturno) " &
                      "values (1, 'Rossi Mario', '8fe4c11451281c094a6578e6ddbf5eed', 1, 0, 0, 0, 0, '10')")
        TestDb.Esegui("insert into stato_presenza (id_stato, descrizione, attivo, posizione, description, carica_capoturno, carica_operaio, presente, manutenzione, sostituzione_capoturno) values " &
                      "(0, 'PRESENTE PRODUZIONE', 1, 1, 'PRESENT', 0, 1, 1, 0, 0), (1, 'PRESENTE MANUTENZIONE', 1, 2, 'MAINTENANCE', 0, 0, 1, 1, 0), " &
                      "(3, 'FERIE', 1, 3, 'HOLIDAY', 0, 0, 0, 0, 0)")
        TestDb.Esegui("insert into livelli (id, descrizione, cdc, attivo, posizione) values (1, 'LIVELLO 1', '', 1, 1)")
        TestDb.Esegui("insert into cantiere (id, nome, zona, livello, attivo, posizione) values " &
                      "(1, 'CANTIERE NORD', 0, 1, 1, 1), (2, 'CANTIERE SUD', 1, 1, 1, 1), (3, 'CANTIERE GENERALE', 2, 1, 1, 1), " &
                      "(4, 'CANTIERE EST SUD', 3, 1, 1, 1), (5, 'CANTIERE EST NORD', 4, 1, 1, 1)")
        ' Per zone: production, backfill, ramps, maintenance, battuti, exploration (id = 10 × zona + kind).
        Dim lavori As New List(Of String)
        For zona As Integer = 0 To 4
            lavori.Add(String.Format("({0}1, 'COLTIVAZIONE {0}', {0}, 0, 1, 0, 0, 0, 0, 0, 1, 1, 0, 0, 85, '')", zona))
            lavori.Add(String.Format("({0}2, 'RIPIENA {0}', {0}, 0, 0, 1, 0, 0, 0, 0, 1, 2, 300, 1.5, 80, '')", zona))
            lavori.Add(String.Format("({0}3, 'SCAVO RAMPA {0}', {0}, 1, 0, 0, 0, 1, 0, 0, 1, 3, 0, 0, 90, '')", zona))
            lavori.Add(String.Format("({0}4, 'MANUTENZIONE {0}', {0}, 0, 0, 0, 0, 0, 0, 1, 1, 4, 0, 0, 70, '')", zona))
            lavori.Add(String.Format("({0}5, 'BATTUTI {0}', {0}, 0, 0, 0, 1, 0, 0, 0, 1, 5, 0, 0, 80, '')", zona))
            lavori.Add(String.Format("({0}6, 'ESPLORAZIONE {0}', {0}, 1, 0, 0, 0, 0, 1, 0, 1, 6, 0, 0, 90, '')", zona))
        Next
        TestDb.Esegui("insert into lavoro (id, descrizione, zona, preparazione, coltivazione, ripiena, battuti, rampe, esplorazione, manutenzione, attivo, posizione, cemento, fluidificante, db, description) values " &
                      String.Join(", ", lavori))
        TestDb.Esegui("insert into macchine (id, descrizione, tonnellate, gasolio, attiva, mq, portata, tipo, posizione, visibile_capiturno, SpecificaAttivita) values " &
                      "(1, 'PALA 1', 10, 1, 1, 0, 0, 'Pala', 1, 1, 0), (2, 'PALA 2', 8, 1, 1, 0, 0, 'Pala', 2, 1, 0), " &
                      "(10, 'CAMION RIPIENA', 0, 1, 1, 5, 0, 'Ripiena', 1, 1, 0), (38, 'IMPIANTO RIPIENA', 0, 0, 1, 8, 0, 'Ripiena', 2, 1, 0), " &
                      "(20, 'JUMBO', 0, 1, 1, 0, 0, 'Altro', 1, 1, 1), (24, 'Pompa CIFA', 0, 0, 1, 0, 0, 'Altro', 2, 1, 0)")
        TestDb.Esegui("insert into AttivitaMacchine (FK_Macchina, Descrizione, Attivo) values (20, 'PERFORAZIONE', 1), (20, 'DISGAGGIO', 1)")
        TestDb.Esegui("insert into esplosivo (id, descrizione, posizione, attivo) values (1, 'EMULSIONE', 1, 1), (2, 'DETONATORI', 2, 1)")
        TestDb.Esegui("insert into materiale (id, descrizione, posizione, preparazione, coltivazione, ripiena, manutenzione, attivo, ins_mensile, unita, InserimentoAutoRipiena, ValorePerMQRipiena, Cemento, Fluidificante) values " &
                      "(1, 'BULLONI', 1, 1, 1, 0, 0, 1, 0, 'pz', 0, NULL, 0, 0), (2, 'CEMENTO', 2, 0, 0, 1, 0, 1, 0, 'kg', 1, NULL, 1, 0), " &
                      "(3, 'FLUIDIFICANTE', 3, 0, 0, 1, 0, 1, 0, 'l', 1, NULL, 0, 1), (4, 'SABBIA', 4, 0, 0, 1, 0, 1, 0, 'kg', 1, 50, 0, 0), " &
                      "(5, 'OLIO', 5, 0, 0, 0, 1, 1, 0, 'l', 0, NULL, 0, 0)")
    End Sub

    ''' <summary>
    ''' Empties every table of PM that the program's tests fill, children before their parents.
    ''' </summary>
    Public Sub SvuotaTutto()
        TestDb.Svuota("attivita_rapportino", "cdc_operai", "estrazione", "utilizzo_macchine", "utilizzo_esplosivo", "utilizzo_materiale", "ripiena",
                      "rapportino", "presenza", "BloccoInserimento", "indennita_assegnate", "indennita", "anomalie_presenze_operai", "sondaggi",
                      "metri_esplorazione", "trasportato", "AttivitaMacchine", "macchine", "esplosivo", "materiale", "lavoro", "cantiere",
                      "livelli", "stato_presenza", "permessi", "operaio", "turno", "setup", "GlossarioAttivitaCantieri")
    End Sub

    ''' <summary>
    ''' Logs in to the first shift on the given day, keeps the pre-ticked workers of the shift,
    ''' records each of them with the first attendance state (PRESENTE PRODUZIONE) and confirms, so
    ''' the production menu is open when this returns.
    ''' </summary>
    Public Sub AccediAlMenu(ByVal programma As Programma, ByVal giorno As Date)
        programma.Esegui(Sub()
                             Dim accesso As frmAccesso = Forms.frmAccesso
                             accesso.lstUtenti.SelectedIndex = 0
                             accesso.txtPassword.Text = "pw"
                             accesso.cmbTurno.SelectedIndex = 0
                             accesso.selData.Value = giorno
                             accesso.cmdConferma.PerformClick()
                         End Sub)
        programma.Attendi(Function() Aperta(Of frmSelezioneOperai)())
        programma.Esegui(Sub() Forms.frmSelezioneOperai.cmdContinua.PerformClick())
        programma.Attendi(Function() Aperta(Of frmPresenze)())
        programma.Esegui(Sub()
                             For Each scheda As PMControls.StatoPresenza In Schede(Of PMControls.StatoPresenza)(Forms.frmPresenze.TabellaPresenze)
                                 scheda.cmbStato.SelectedIndex = 0
                             Next
                             Forms.frmPresenze.cmdAvanti.PerformClick()
                         End Sub)
        programma.Attendi(Function() Aperta(Of frmMenuProduzione)())
    End Sub

    ''' <summary>
    ''' The cards of type T inside a form's container (a page's layout panel, a tab control…), in order.
    ''' </summary>
    Public Function Schede(Of T As Control)(ByVal contenitore As Control) As List(Of T)
        Dim trovate As New List(Of T)
        For Each c As Control In contenitore.Controls
            If TypeOf c Is T Then trovate.Add(DirectCast(c, T)) Else trovate.AddRange(Schede(Of T)(c))
        Next
        Return trovate
    End Function

    ''' <summary>
    ''' Whether a form of that type is open and visible (without creating its default instance).
    ''' </summary>
    Public Function Aperta(Of T As Form)() As Boolean
        Return Application.OpenForms.OfType(Of T).Any(Function(f) f.Visible)
    End Function

End Module
