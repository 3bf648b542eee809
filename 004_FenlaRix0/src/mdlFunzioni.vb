' Shared helpers for swapping the decimal separator in numeric strings, loading the setup
' coefficient into coefficienteBG, and formatting dates as digit strings that sort in time order.
' CaricaCoefficiente logs its errors instead of raising them.
Imports PMControls

Module mdlFunzioni
    Private log As New Logger
    ''' <summary>
    ''' Walks the string one character at a time with the 1-based Mid, replacing each comma with a
    ''' period. For example, 3,14 becomes 3.14, and an empty string gives an empty result.
    ''' </summary>
    Public Function ConvertiAPunto(ByVal numero As String) As String
        Dim contatore As Integer
        Dim risultato
        contatore = 1
        risultato = ""

        While Not contatore > Len(numero)
            'Confronta il carattere numero contatore di numero con la stringa maggiore che si vuole ricercare
            If Mid(numero, contatore, 1) = "," Then
                risultato = risultato & "."
            Else : risultato = risultato & Mid(numero, contatore, 1)
            End If
            contatore = contatore + 1
        End While

        Return risultato

    End Function

    ''' <summary>
    ''' Mirror of ConvertiAPunto: each period becomes a comma, so 1.5 becomes 1,5.
    ''' </summary>
    Public Function ConvertiAVirgola(ByVal numero As String) As String
        Dim contatore As Integer
        Dim risultato
        contatore = 1
        risultato = ""

        While Not contatore > Len(numero)
            'Confronta il carattere numero contatore di numero con la stringa maggiore che si vuole ricercare
            If Mid(numero, contatore, 1) = "." Then
                risultato = risultato & ","
            Else : risultato = risultato & Mid(numero, contatore, 1)
            End If
            contatore = contatore + 1
        End While

        Return risultato

    End Function
    ''' <summary>
    ''' Reads coefficiente from the setup row with id 1. On any failure, including a missing row,
    ''' the error is logged and coefficienteBG keeps its previous value.
    ''' </summary>
    Public Sub CaricaCoefficiente()
        Dim db As New Database
        Dim sql As String
        Dim dr As SqlClient.SqlDataReader

        sql = "select coefficiente from setup where id = 1"

        Try
            db.ApriConnessione()
            dr = db.LeggiDati(sql)
            dr.Read()
            coefficienteBG = dr.Item(0)
            dr.Close()
            db.ChiudiConnessione()
        Catch ex As Exception
            db.ChiudiConnessione()
            log.LogErrore("mdlFunzioni", "CaricaCoefficiente", ex.Message)
        End Try
    End Sub
    Public Sub LogEvento(ByVal descrizione As String)

    End Sub

    ''' <summary>
    ''' Formats the local current time taken from Now.
    ''' </summary>
    Public Function RestituisciData(Optional ByVal soloData As Boolean = False) As String
        Return RestituisciData(Now, soloData)
    End Function
    ''' <summary>
    ''' Builds yyyyMMdd, adding a leading zero to a one-digit month or day: month 3 gives 03, while
    ''' 11 stays 11. Unless soloData is set, it then appends a space and HH:mm:ss, padded the same
    ''' way. The year is written without padding.
    ''' </summary>
    Public Function RestituisciData(ByVal data As Date, Optional ByVal soloData As Boolean = False) As String
        Dim risultato As String
        risultato = ""
        risultato = risultato & data.Year.ToString
        If Len(data.Month.ToString) = 1 Then
            risultato = risultato & "0"
        End If
        risultato = risultato & data.Month.ToString
        If Len(data.Day.ToString) = 1 Then
            ' The & operator turns the numeric 0 into the text 0, giving the same result as the
            ' quoted zeros elsewhere.
            risultato = risultato & 0
        End If
        risultato = risultato & data.Day.ToString

        If soloData Then Return risultato

        risultato = risultato & " "

        If Len(data.Hour.ToString) = 1 Then
            risultato = risultato & "0"
        End If
        risultato = risultato & data.Hour.ToString
        risultato = risultato & ":"
        If Len(data.Minute.ToString) = 1 Then
            risultato = risultato & "0"
        End If
        risultato = risultato & data.Minute.ToString
        risultato = risultato & ":"
        If Len(data.Second.ToString) = 1 Then
            risultato = risultato & "0"
        End If
        risultato = risultato & data.Second.ToString

        Return risultato
    End Function
End Module
