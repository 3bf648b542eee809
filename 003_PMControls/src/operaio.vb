''' <summary>
''' Holds a worker's matricola, surname and name, an integer presence state and a flag for whether a
''' presence control exists. It also holds a budget of hours that starts at maxOre and is drawn down
''' by ScalaOre.
''' </summary>
Public Class operaio
    Public Const maxOre As Integer = 8

    Private cognome As String
    Private nome As String
    Private matricola As String
    Private oreDisponibili As Integer
    Private stato As Integer
    Private controlloPresEsistente As Boolean

    Public Sub New(ByVal matricola As String, ByVal cognome As String, ByVal nome As String)
        Me.cognome = cognome
        Me.nome = nome
        Me.matricola = matricola
        oreDisponibili = maxOre
        controlloPresEsistente = False
    End Sub

    Public Function GetCognome() As String
        Return cognome
    End Function

    Public Function GetNome() As String
        Return nome
    End Function

    Public Function getMatricola() As String
        Return matricola
    End Function


    Public Sub ImpostaPresenza(ByVal statoPresenza As Integer)
        stato = statoPresenza
    End Sub

    Public Function StatoCorrente() As String
        ' Returns the integer state as text, so 2 gives 2. The state is 0 until ImpostaPresenza is
        ' called.
        StatoCorrente = stato
    End Function

    Public Sub ControlloPresenzaInserito()
        controlloPresEsistente = True
    End Sub

    Public Sub ControlloPresenzaRimosso()
        controlloPresEsistente = False
    End Sub

    Public Function ControlloPresenzaEsistente() As Boolean
        ControlloPresenzaEsistente = controlloPresEsistente
    End Function

    Public Function ScalaOre(ByVal ore As Integer) As Boolean
        ' Hours are deducted only if the balance stays at zero or above. Starting from 8,
        ' ScalaOre(5) returns True and leaves 3, then ScalaOre(4) returns False and leaves the 3
        ' unchanged.
        If Not (oreDisponibili - ore < 0) Then
            oreDisponibili -= ore
            ScalaOre = True
        Else
            ScalaOre = False
        End If
    End Function

    Public Function GetOreDisponibili() As Integer
        Return oreDisponibili
    End Function

End Class
