' Keeps one SqlConnection built from host, instance, user and password read from the application
' settings, and sends the same credentials to three LINQ data-layer singletons. The constructor
' must load the settings first, then configure the data layers, then build the connection string
' from the shared HostDb, IstanzaDb, UtenteDb and PasswordDb values. EseguiSql opens and closes
' the connection itself, but LeggiDati leaves connection state to the caller.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports LinqDataAccess
Public Class Database
    Dim ConnString As String
    Dim cn As SqlConnection
    Public Function getConnection() As SqlConnection
        Return cn
    End Function
    Public Sub ApriConnessione()
        cn.Open()
    End Sub
    Public Sub ChiudiConnessione()
        ' ConnectionState is a flags enum, so And tests the Open bit; closing only when it is set
        ' avoids acting on a connection that is not open.
        If (cn.State And ConnectionState.Open) Then
            cn.Close()
        End If
    End Sub
    Public Sub EseguiSql(ByVal sql As String)
        Dim comm As New SqlCommand()
        Try
            ApriConnessione()
            comm.Connection = cn
            comm.CommandText = sql
            Dim result As Integer = comm.ExecuteNonQuery()
        Catch ex As Exception
            ' Only the message text of the inner failure is kept; its type and stack are dropped.
            Throw New Exception("Errore esecuzione comando sql " & ex.Message())
        Finally
            ' Runs on success and on failure, so the shared connection is never left open here.
            ChiudiConnessione()
        End Try
    End Sub
    Public Function LeggiDati(ByVal sql As String) As SqlDataReader
        Dim comm As New SqlCommand()
        Dim results As SqlDataReader
        Try
            ' The connection is not opened here: the caller must call ApriConnessione before and
            ' ChiudiConnessione after reading, because a reader needs an open connection.
            comm.Connection = cn
            comm.CommandText = sql
            results = comm.ExecuteReader()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
        Return results
    End Function
    Public Sub CambiaImpostazioni(ByVal host As String, ByVal istanza As String, ByVal utente As String, ByVal password As String)
        'salvo le informazioni di accesso
        HostDb = host
        IstanzaDb = istanza
        UtenteDb = utente
        PasswordDb = password
        ' Host "srv" with instance "SQLEXPRESS" gives Data Source srv\SQLEXPRESS, on catalog PM.
        ConnString = "Data Source=" & host & "\" & istanza & "; User ID=" & utente & ";Password=" & password & ";Persist Security Info=True;Initial Catalog=PM"
        ' SqlConnection refuses a new ConnectionString while open, so it is closed first.
        ChiudiConnessione()
        cn.ConnectionString = ConnString
        ImpostazioniLinqDAL()
    End Sub
    Public Sub CaricaImpostazioni()
        ' ToString throws if a key is missing from the settings.
        HostDb = System.Configuration.ConfigurationManager.AppSettings("Host").ToString
        IstanzaDb = System.Configuration.ConfigurationManager.AppSettings("Istanza").ToString
        UtenteDb = System.Configuration.ConfigurationManager.AppSettings("Utente").ToString
        PasswordDb = System.Configuration.ConfigurationManager.AppSettings("Password").ToString
    End Sub
    Private Sub ImpostazioniLinqDAL()
        'configurazione LinqDAL
        Dim LinqSettings As LinqDALGlobals
        LinqSettings = LinqDALGlobals.Instance
        LinqSettings.ServerName = HostDb & "\" & IstanzaDb
        LinqSettings.Catalog = "PM"
        LinqSettings.User = UtenteDb
        LinqSettings.Password = PasswordDb

        'configurazione LinqDAL autorizzazioni
        Dim AuthorizationsSettings As EVNODOR.Authorizations.DAL.AuthorizationGlobals
        AuthorizationsSettings = EVNODOR.Authorizations.DAL.AuthorizationGlobals.Instance
        AuthorizationsSettings.ServerName = HostDb & "\" & IstanzaDb
        ' Authorizations use the PMSecurity catalog; the other two layers use PM.
        AuthorizationsSettings.Catalog = "PMSecurity"
        AuthorizationsSettings.User = UtenteDb
        AuthorizationsSettings.Password = PasswordDb

        'configurazione LinqDAL controlli
        Dim ControlsSettings As EVNODOR.Controls.DAL.ControlsDALGlobals
        ControlsSettings = EVNODOR.Controls.DAL.ControlsDALGlobals.Instance
        ControlsSettings.ServerName = HostDb & "\" & IstanzaDb
        ControlsSettings.Catalog = "PM"
        ControlsSettings.User = UtenteDb
        ControlsSettings.Password = PasswordDb

    End Sub


    Public Sub New()
        CaricaImpostazioni()
        ImpostazioniLinqDAL()
        ConnString = "Data Source=" & HostDb & "\" & IstanzaDb & "; User ID=" & UtenteDb & ";Password=" & PasswordDb & ";Persist Security Info=True;Initial Catalog=PM"
        cn = New SqlConnection(ConnString)

    End Sub
End Class
