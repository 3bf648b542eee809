' Holds one SqlConnection and the helpers that run SQL against it. The connection is built from
' app settings and the DemoVersion switch. The constructor reads the host, instance, user and
' password. It pushes them to three other data-layer global objects, then picks catalog PMDEMO or
' PM for its own connection string. EseguiSql opens and closes the connection on its own, and
' LeggiDatiDT leaves the opening to the adapter. LeggiDati needs ApriConnessione first and returns
' a live reader that the caller closes before ChiudiConnessione. The rest formats dates, quotes,
' decimals and hashes.
Imports System.Data.SqlClient
Imports System.Configuration


Public Class utils

    Public ConnString As String
    ''' <summary>
    ''' Created only in New, and shared by every helper in the class.
    ''' </summary>
    Dim cn As SqlConnection

    Public HostDb As String    'conetine nome host/istanza sQL server
    Public IstanzaDb As String
    Public UtenteDb As String  'utente di accesso al database di PM
    Public PasswordDb As String 'password di accesso al database di PM

    ''' <summary>
    ''' Any failure, including one in EseguiSql, is swallowed, so logging never raises an error to
    ''' the caller.
    ''' </summary>
    Sub LogErrore(ByVal classe As String, ByVal descrizione As String)
        Try
            Dim sql As String
            sql = "insert into logErrori (data, classe, descrizione) values ('" & RestituisciData()
            sql = sql & "', '" & EliminaApici(classe)
            sql = sql & "', '" & EliminaApici(descrizione) & "')"
            EseguiSql(sql)
        Catch ex As Exception

        End Try
    End Sub

    Function getCoefficiente() As Double
        Return 80
    End Function

    Sub ApriConnessione()
        ' Opens only when not already open, so nested callers can call it repeatedly.
        If cn.State <> ConnectionState.Open Then
            cn.Open()
        End If
    End Sub

    Sub ChiudiConnessione()
        ' Tests the Open bit of the state flags before closing.
        If (cn.State And ConnectionState.Open) Then
            cn.Close()
        End If
    End Sub

    Sub EseguiSql(ByVal sql As String)
        Dim cm As SqlCommand
        cm = New SqlCommand
        Try
            ApriConnessione()
            cm.Connection = cn
            cm.CommandText = sql
            Dim tempint As Integer
            tempint = cm.ExecuteNonQuery
            ChiudiConnessione()
        Catch ex As Exception
            Throw New Exception("Errore esecuzione comando sql " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards. It leaves an
    ''' already open connection open.
    ''' </summary>
    Function LeggiDatiDT(ByVal sql As String) As DataTable
        Dim cm As SqlCommand = New SqlCommand
        Dim da As SqlDataAdapter = New SqlDataAdapter
        Dim dt As DataTable = New DataTable
        Try
            cm.Connection = cn
            cm.CommandText = sql
            da.SelectCommand = cm
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' As EseguiSql, with the values passed as parameters of the command instead of in the text.
    ''' </summary>
    Sub EseguiSql(ByVal sql As String, ByVal ParamArray parametri() As SqlParameter)
        ' A ParamArray called with no parameters passes an empty array, which AddRange accepts.
        Dim cm As New SqlCommand(sql, cn)
        cm.Parameters.AddRange(parametri)
        Try
            ApriConnessione()
            cm.ExecuteNonQuery()
            ChiudiConnessione()
        Catch ex As Exception
            Throw New Exception("Errore esecuzione comando sql " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' As LeggiDatiDT, with the values passed as parameters of the command instead of in the text.
    ''' </summary>
    Function LeggiDatiDT(ByVal sql As String, ByVal ParamArray parametri() As SqlParameter) As DataTable
        Dim cm As New SqlCommand(sql, cn)
        Dim dt As New DataTable
        cm.Parameters.AddRange(parametri)
        Try
            Call New SqlDataAdapter(cm).Fill(dt)
            Return dt
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' ExecuteReader needs cn already open. The reader returned keeps using the connection until
    ''' the caller closes it.
    ''' </summary>
    Function LeggiDati(ByVal sql As String) As SqlDataReader
        Dim cm As SqlCommand
        Dim dr As SqlDataReader
        cm = New SqlCommand
        Try
            cm.Connection = cn
            cm.CommandText = sql
            dr = cm.ExecuteReader
            Return dr
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function

    Sub CaricaImpostazioni()

        ' AppSettings.Item returns Nothing for a missing key, so ToString throws and construction
        ' fails.
        HostDb = CStr(System.Configuration.ConfigurationManager.AppSettings.Item("Host").ToString)
        IstanzaDb = CStr(System.Configuration.ConfigurationManager.AppSettings.Item("Istanza").ToString)
        UtenteDb = CStr(System.Configuration.ConfigurationManager.AppSettings.Item("Utente").ToString)
        PasswordDb = CStr(System.Configuration.ConfigurationManager.AppSettings.Item("Password").ToString)

        ' Must come after the four fields above are set, since it copies them.
        ImpostazioniLinqDAL()
    End Sub

    ''' <summary>
    ''' The security catalog is PMSecurity and the other two are PM. The demo setting is not applied
    ''' here. As in the constructor, an empty or blank instance gives the plain host.
    ''' </summary>
    Private Sub ImpostazioniLinqDAL()
        ' For example, host srv and instance SQL1 give srv\SQL1.
        Dim server As String = If(String.IsNullOrWhiteSpace(IstanzaDb), HostDb, HostDb & "\" & IstanzaDb)
        LinqDataAccess.LinqDALGlobals.Instance.ServerName = server
        LinqDataAccess.LinqDALGlobals.Instance.Catalog = "PM"
        LinqDataAccess.LinqDALGlobals.Instance.User = UtenteDb
        LinqDataAccess.LinqDALGlobals.Instance.Password = PasswordDb

        EVNODOR.Authorizations.DAL.AuthorizationGlobals.Instance.ServerName = server
        EVNODOR.Authorizations.DAL.AuthorizationGlobals.Instance.Catalog = "PMSecurity"
        EVNODOR.Authorizations.DAL.AuthorizationGlobals.Instance.User = UtenteDb
        EVNODOR.Authorizations.DAL.AuthorizationGlobals.Instance.Password = PasswordDb

        EVNODOR.Controls.DAL.ControlsDALGlobals.Instance.ServerName = server
        EVNODOR.Controls.DAL.ControlsDALGlobals.Instance.Catalog = "PM"
        EVNODOR.Controls.DAL.ControlsDALGlobals.Instance.User = UtenteDb
        EVNODOR.Controls.DAL.ControlsDALGlobals.Instance.Password = PasswordDb

    End Sub

    Public Sub New()
        CaricaImpostazioni()

        ' The setting comes back as Object and is converted to Boolean. True selects the PMDEMO
        ' catalog, otherwise PM.
        If My.Settings.Item("DemoVersion") Then
            If String.IsNullOrWhiteSpace(IstanzaDb) Then
                ConnString = "Data Source=" & HostDb & "; User ID=" & UtenteDb & ";Password=" & PasswordDb & ";Persist Security Info=True;Initial Catalog=PMDEMO"
            Else
                ConnString = "Data Source=" & HostDb & "\" & IstanzaDb & "; User ID=" & UtenteDb & ";Password=" & PasswordDb & ";Persist Security Info=True;Initial Catalog=PMDEMO"
            End If

        Else
            If String.IsNullOrWhiteSpace(IstanzaDb) Then
                ConnString = "Data Source=" & HostDb & "; User ID=" & UtenteDb & ";Password=" & PasswordDb & ";Persist Security Info=True;Initial Catalog=PM"
            Else
                ConnString = "Data Source=" & HostDb & "\" & IstanzaDb & "; User ID=" & UtenteDb & ";Password=" & PasswordDb & ";Persist Security Info=True;Initial Catalog=PM"
            End If
        End If


        ' The connection is only created here, not opened.
        cn = New SqlConnection(ConnString)
    End Sub

    ''' <summary>
    ''' Today's date with the time set to 00:00:00.
    ''' </summary>
    Private Function newTempData() As Date
        Dim dateTemp As New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
        Return dateTemp
    End Function

    ''' <summary>
    ''' Returns HHmm on a 24-hour clock, so 9:05 gives "0905".
    ''' </summary>
    Function RestituisciMinuti() As String
        Dim returnString As Object = ""

        If Len(Now.Hour.ToString) < 2 Then returnString &= "0"
        returnString &= Now.Hour.ToString
        If Len(Now.Minute.ToString) < 2 Then returnString &= "0"
        returnString &= Now.Minute.ToString

        Return returnString
    End Function

    'scrive una stringa data piu ora  nel formato YYYYMMDD HH:DD:SS  dove HH è compreso
    'tra 00 e 23
    Function RestituisciData(Optional ByVal soloData As Boolean = False) As String
        Return RestituisciData(Now, soloData)
    End Function

    ''' <summary>
    ''' Builds yyyyMMdd, plus " HH:mm:ss" unless soloData is set. A single digit is padded, so month
    ''' 3 becomes 03.
    ''' </summary>
    Function RestituisciData(ByVal data As Date, Optional ByVal soloData As Boolean = False) As String
        Dim returnstring As String = ""
        returnstring &= data.Year.ToString
        If Len(data.Month.ToString) = 1 Then returnstring &= "0"
        returnstring &= data.Month.ToString

        ' The integer 0 is converted to the text "0" by the concatenation.
        If Len(data.Day.ToString) = 1 Then returnstring &= 0
        returnstring &= data.Day.ToString
        If soloData Then
            Return returnstring
        Else
            returnstring &= " "
            If Len(data.Hour.ToString) = 1 Then returnstring &= "0"
            returnstring &= data.Hour.ToString
            returnstring &= ":"
            If Len(data.Minute.ToString) = 1 Then returnstring &= "0"
            returnstring &= data.Minute.ToString
            returnstring &= ":"
            If Len(data.Second.ToString) = 1 Then returnstring &= "0"
            returnstring &= data.Second.ToString

            Return returnstring
        End If
    End Function

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a quoted SQL literal; l'id becomes
    ''' l''id.
    ''' </summary>
    Function EliminaApici(ByVal s As String) As String
        Return s.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Drops leading and trailing spaces and keeps every inner space, runs included. For "  a b  ",
    ''' the two leading spaces are skipped while firstTime is set. The space before b is kept
    ''' because a non-space follows, and the trailing two are dropped, giving "a b". An empty input
    ''' gives "".
    ''' </summary>
    Function EliminaSpazi(ByVal s As String) As String

        Dim i, j As Integer
        Dim returnstring As String = ""
        Dim onlyspaces As Boolean
        Dim firstTime As Boolean = True

        For i = 1 To s.Length
            If Mid(s, i, 1) = " " Then
                If Not firstTime Then
                    onlyspaces = True
                    ' Looks ahead to the end to see whether only spaces remain from this position.
                    For j = i To s.Length
                        If Not Mid(s, j, 1) = " " Then
                            onlyspaces = False
                        End If
                    Next
                    If Not onlyspaces Then
                        returnstring &= Mid(s, i, 1)
                    End If


                End If

            Else
                returnstring &= Mid(s, i, 1)
                firstTime = False
            End If
        Next
        Return returnstring

    End Function

    ''' <summary>
    ''' Double.ToString uses the current culture, so in a comma-decimal culture 3,75 becomes 3.75. A
    ''' culture that already uses a dot is left unchanged.
    ''' </summary>
    Function ConvertiAPunto(ByVal input As Double) As String
        Dim temSt As String
        Dim returnstring As String = ""
        Dim i As Integer

        temSt = input.ToString
        For i = 1 To Len(temSt)
            If Mid(temSt, i, 1) = "," Then
                returnstring &= "."
            Else
                returnstring &= Mid(temSt, i, 1)
            End If
        Next
        Return returnstring
    End Function

    ''' <summary>
    ''' An empty input gives 0. Otherwise dots become commas and CDbl parses with the current
    ''' culture, so "3.75" becomes "3,75", which is 3.75 under a comma-decimal culture. Non-numeric
    ''' text makes CDbl throw.
    ''' </summary>
    Function ConvertiAVirgola(ByVal input As String) As Double
        If input = "" Then Return 0
        Dim i As Integer
        Dim returnDouble As Double
        Dim temp As String = ""
        For i = 1 To Len(input)
            If Mid(input, i, 1) = "." Then
                temp &= ","
            Else
                temp &= Mid(input, i, 1)
            End If
        Next
        returnDouble = CDbl(temp)
        Return returnDouble
    End Function

    ''' <summary>
    ''' Characters outside ASCII are encoded as "?" before hashing. The 16-byte digest is written as
    ''' 32 lowercase hex digits, two per byte from "x2".
    ''' </summary>
    Public Function md5Hash(ByVal strHash) As String
        Dim MD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim hashedBytes() As Byte
        Dim convertedString As String
        hashedBytes = System.Text.ASCIIEncoding.ASCII.GetBytes(strHash)
        convertedString = ""
        hashedBytes = MD5.ComputeHash(hashedBytes)

        For Each b As Byte In hashedBytes
            convertedString = convertedString & b.ToString("x2")
        Next
        Return convertedString
    End Function

End Class
