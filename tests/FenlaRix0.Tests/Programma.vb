Imports System.Threading
Imports FenlaRix._0

''' <summary>
''' One run of the program as FenlaRix0.exe starts it (the VB application framework with frmMain as
''' main form), on a UI thread of its own: default form instances belong to that thread, so every
''' step of a test runs there, through Esegui. Message boxes are answered from Risposte (OK when
''' empty) and recorded in Messaggi as "title|text"; errors the program does not handle end up in
''' Errori. Dispose closes frmMain, which ends the run.
''' </summary>
Public NotInheritable Class Programma
    Implements IDisposable

    Public ReadOnly Messaggi As New List(Of String)
    Public ReadOnly Risposte As New Queue(Of DialogResult)
    Public ReadOnly Errori As New List(Of Exception)

    Private ReadOnly thread As Thread
    Private principale As Form

    Public Sub New()
        TestDb.Configura()
        ' The program's module outlives a run in this test process: its worker lists start empty, as
        ' in a process of its own.
        ElencoCompletoOperai.Clear()
        ElencoOperaiTurno.Clear()
        Dim pronto As New ManualResetEventSlim(False)
        thread = New Thread(Sub()
                                Dim app = Global.FenlaRix._0.My.MyProject.Application
                                AddHandler app.UnhandledException, Sub(s, e)
                                                                       Errori.Add(e.Exception)
                                                                       e.ExitApplication = False
                                                                   End Sub
                                AddHandler app.Startup, Sub()
                                                            Dim controllo As New System.Windows.Forms.Timer With {.Interval = 50}
                                                            AddHandler controllo.Tick, Sub()
                                                                                           principale = Global.FenlaRix._0.My.MyProject.Forms.frmMain
                                                                                           pronto.Set()
                                                                                           FinestreMessaggio.Rispondi(Messaggi, Risposte)
                                                                                       End Sub
                                                            controllo.Start()
                                                        End Sub
                                Global.FenlaRix._0.My.MyApplication.Main(New String() {})
                            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        If Not pronto.Wait(60000) Then Throw New TimeoutException("The program did not start")
    End Sub

    ''' <summary>
    ''' Runs a step on the program's thread; an exception of the step is thrown here.
    ''' </summary>
    Public Sub Esegui(ByVal passo As Action)
        Dim errore As Exception = Nothing
        principale.Invoke(Sub()
                              Try
                                  passo()
                              Catch ex As Exception
                                  errore = ex
                              End Try
                          End Sub)
        If errore IsNot Nothing Then Throw New Exception("Step failed: " & errore.Message, errore)
    End Sub

    Public Function Leggi(Of T)(ByVal lettura As Func(Of T)) As T
        Dim valore As T
        Esegui(Sub() valore = lettura())
        Return valore
    End Function

    ''' <summary>
    ''' Waits, with the program's message loop running, until the condition holds on its thread.
    ''' </summary>
    Public Sub Attendi(ByVal condizione As Func(Of Boolean), Optional ByVal secondi As Integer = 20)
        Dim fine As Date = Now.AddSeconds(secondi)
        While Not Leggi(condizione)
            If Now > fine Then Throw New TimeoutException("Condition not met in " & secondi & " s")
            Thread.Sleep(50)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        principale.BeginInvoke(Sub() principale.Close())
        thread.Join(30000)
    End Sub

End Class
