Imports System.Configuration
Imports System.Data
Imports System.Data.SqlClient

' Every test shares the one PM database, so none runs in parallel with another.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Database setup shared by the VB test projects (linked into each). Configura registers the EF
''' resource shim and points the data-access globals at the PM database as the program's Database
''' does, from the test project's App.config (Host, Istanza, Utente, Password). Esegui and Leggi run
''' parameterised SQL (@p0, @p1, … take the values in order); Svuota empties tables.
''' </summary>
Public Module TestDb

    Public ReadOnly Property ConnString As String
        Get
            Return "Data Source=" & Impostazione("Host") & "\" & Impostazione("Istanza") & ";User ID=" & Impostazione("Utente") &
                ";Password=" & Impostazione("Password") & ";Initial Catalog=PM"
        End Get
    End Property

    Public Sub Configura()
        EntityFrameworkResources.Resolver.Register()
        Dim server As String = Impostazione("Host") & "\" & Impostazione("Istanza")

        LinqDataAccess.LinqDALGlobals.Instance.ServerName = server
        LinqDataAccess.LinqDALGlobals.Instance.Catalog = "PM"
        LinqDataAccess.LinqDALGlobals.Instance.User = Impostazione("Utente")
        LinqDataAccess.LinqDALGlobals.Instance.Password = Impostazione("Password")

        EVNODOR.Controls.DAL.ControlsDALGlobals.Instance.ServerName = server
        EVNODOR.Controls.DAL.ControlsDALGlobals.Instance.Catalog = "PM"
        EVNODOR.Controls.DAL.ControlsDALGlobals.Instance.User = Impostazione("Utente")
        EVNODOR.Controls.DAL.ControlsDALGlobals.Instance.Password = Impostazione("Password")
    End Sub

    Public Function Esegui(ByVal sql As String, ParamArray valori() As Object) As Integer
        Using cn As New SqlConnection(ConnString), cmd As SqlCommand = Comando(cn, sql, valori)
            cn.Open()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function Leggi(ByVal sql As String, ParamArray valori() As Object) As DataTable
        Dim tabella As New DataTable
        Using cn As New SqlConnection(ConnString), cmd As SqlCommand = Comando(cn, sql, valori)
            cn.Open()
            Using reader As SqlDataReader = cmd.ExecuteReader()
                tabella.Load(reader)
            End Using
        End Using
        Return tabella
    End Function

    ''' <summary>
    ''' The rows of a query, each as its values joined by "|" (numbers and dates written invariantly).
    ''' </summary>
    Public Function Righe(ByVal sql As String, ParamArray valori() As Object) As String()
        Return Leggi(sql, valori).Rows.Cast(Of DataRow).Select(
            Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))).ToArray
    End Function

    ''' <summary>
    ''' Deletes every row of the tables, in the order given (children before their parents).
    ''' </summary>
    Public Sub Svuota(ParamArray tabelle() As String)
        For Each tabella As String In tabelle
            Esegui("delete from dbo." & tabella)
        Next
    End Sub

    Private Function Comando(ByVal cn As SqlConnection, ByVal sql As String, ByVal valori() As Object) As SqlCommand
        Dim cmd As New SqlCommand(sql, cn)
        For i As Integer = 0 To valori.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, valori(i))
        Next
        Return cmd
    End Function

    Private Function Impostazione(ByVal chiave As String) As String
        Return ConfigurationManager.AppSettings(chiave)
    End Function

End Module
