' Wraps one SqlConnection whose connection string is built from the Host, Istanza, Utente and
' Password app settings. The catalog is PMDEMO when the DemoVersion setting is true and PM
' otherwise. EseguiSql opens and closes the connection itself, but LeggiDati uses the connection
' as it finds it. Callers of LeggiDati must call ApriConnessione first and call ChiudiConnessione
' only after closing the returned reader.
Imports System.Configuration
Public Class Database
    Private ConnString As String
    Private cn As SqlClient.SqlConnection

    Public Sub ApriConnessione()
        cn.Open()
    End Sub

    Public Sub ChiudiConnessione()
        ' Bitwise test on the state flags: Open is 1, so the expression is nonzero only when the
        ' open bit is set, and Close is skipped for a closed connection.
        If cn.State And ConnectionState.Open Then
            cn.Close()
        End If

    End Sub

    Public Sub EseguiSql(ByVal sql As String)
        Dim comando As New SqlClient.SqlCommand
        Dim ret As Integer

        Try
            ApriConnessione()
            comando.Connection = cn
            comando.CommandText = sql
            ret = comando.ExecuteNonQuery
        Catch ex As Exception
            ' The original exception type is lost, so callers see a plain Exception whose message
            ' carries this prefix.
            Throw New Exception("Errore esecuzione comando sql " & ex.Message)
        Finally
            ChiudiConnessione()
        End Try
    End Sub

    Public Function LeggiDati(ByVal sql As String) As SqlClient.SqlDataReader
        Dim comando As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Try
            comando.Connection = cn
            comando.CommandText = sql
            ' The reader needs cn to be open already, and keeps the connection busy until the
            ' reader is closed.
            dr = comando.ExecuteReader()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        Return dr

    End Function

    Public Sub CambiaImpostazioni(ByVal host As String, ByVal istanza As String, ByVal utente As String, ByVal password As String)

        HostDb = host
        IstanzaDb = istanza
        UtenteDb = utente
        PasswordDb = password

        ConnString = "Data Source=" & host & "\" & istanza & "; User ID=" & utente & ";Password=" & password & ";Persist Security Info=True;Initial Catalog=PM"
        ' SqlConnection refuses a new ConnectionString while it is open, so call this with the
        ' connection closed.
        cn.ConnectionString = ConnString

    End Sub

    Public Sub CaricaImpostazioni()
        HostDb = ConfigurationManager.AppSettings("Host").ToString()
        IstanzaDb = ConfigurationManager.AppSettings("Istanza").ToString()
        UtenteDb = ConfigurationManager.AppSettings("Utente").ToString()
        PasswordDb = ConfigurationManager.AppSettings("Password").ToString()
    End Sub

    Public Sub New()
        CaricaImpostazioni()
        If My.Settings("DemoVersion") Then
            ConnString = "Data Source=" & HostDb & "\" & IstanzaDb & "; User ID=" & UtenteDb & ";Password=" & PasswordDb & ";Persist Security Info=True;Initial Catalog=PMDEMO"
        Else
            ConnString = "Data Source=" & HostDb & "\" & IstanzaDb & "; User ID=" & UtenteDb & ";Password=" & PasswordDb & ";Persist Security Info=True;Initial Catalog=PM"
        End If

        cn = New SqlClient.SqlConnection(ConnString)
    End Sub

End Class
