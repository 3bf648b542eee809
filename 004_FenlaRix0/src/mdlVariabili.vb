''' <summary>
''' Holds session-wide state shared across forms: current shift, shift leader and entry date, site
''' and work details, database connection parameters, and two Hashtables keyed by worker number, the
''' full worker list and the subset chosen for the shift.
''' </summary>
Module mdlVariabili
    Public idTurnoCorrente As Integer
    Public dettagliTurno As String
    Public nomeTurno As String
    Public NominativoCapoturno As String
    Public DataInserimento As Date
    Public ReadOnly Property DataInserimentoShort As Date
        Get
            ' Drops the time part, so 14:30 on a given day becomes midnight of that same day.
            Return New Date(DataInserimento.Year, DataInserimento.Month, DataInserimento.Day, 0, 0, 0)
        End Get
    End Property
    Public matCapoturno As String
    Public modRettifica As Boolean
    Public idRapportino As Integer
    Public zona As String
    Public coefficienteBG As Integer
    Public idCantiere As Integer
    Public descrizioneCantiere As String
    Public tipoLavoro As String
    Public idLavoro As Integer
    Public descrizioneLavoro As String
    Public sottoTalco As Boolean
    Public sottoCemento As Boolean
    Public totProduzione As Double

    'Variabili di connessione al DB
    Public HostDb As String, IstanzaDb As String, UtenteDb As String, PasswordDb As String
    Public ElencoCompletoOperai As New Hashtable
    Public ElencoOperaiTurno As New Hashtable

End Module
