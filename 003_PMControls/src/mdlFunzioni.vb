' String helpers that swap the decimal separator between comma and dot. A date helper formats a
' date as yyyyMMdd, or as yyyyMMdd HH:mm:ss, by zero-padding each part by hand.
Imports System.Data.SqlClient
Module mdlFunzioni

    ' Converte il numero inserito separato da virgola in punto
    Public Function ConvertiAPunto(ByVal numero As String) As String
        Dim i As Integer
        Dim appo

        i = 1
        appo = ""
        ' Mid is 1-based, so i runs from 1 to the length. Every comma is replaced, not just the
        ' first, so 1.234,5 becomes 1.234.5, and an empty input returns an empty string.
        While i <= Len(numero)
            If Mid(numero, i, 1) = "," Then
                appo = appo & "."
            Else
                appo = appo & Mid(numero, i, 1)
            End If
            i = i + 1
        End While

        ConvertiAPunto = appo
    End Function

    Public Function ConvertiAVirgola(ByVal numero As String) As String
        Dim i As Integer
        Dim appo

        i = 1
        appo = ""
        ' Mirror of ConvertiAPunto: each dot becomes a comma, so 3.75 becomes 3,75.
        While i <= Len(numero)
            If Mid(numero, i, 1) = "." Then
                appo = appo & ","
            Else
                appo = appo & Mid(numero, i, 1)
            End If
            i = i + 1
        End While

        ConvertiAVirgola = appo
    End Function

    ' Restituisce i dati di data e ora in una stringa formattata
    Public Function RestituisciData(Optional ByVal soloData As Boolean = False) As String
        ' Uses the local clock through Now.
        Return RestituisciData(Now, soloData)
    End Function

    Public Function RestituisciData(ByVal data As Date, Optional ByVal soloData As Boolean = False) As String
        RestituisciData = ""
        RestituisciData = RestituisciData & data.Year.ToString
        ' One-digit parts get a leading zero, so month 3 gives 03. Hour runs from 0 to 23, so the
        ' time part uses a 24-hour clock.
        If Len(data.Month.ToString) = 1 Then
            RestituisciData = RestituisciData & "0"
        End If
        RestituisciData = RestituisciData & data.Month.ToString
        If Len(data.Day.ToString) = 1 Then
            ' The integer 0 is converted to the text 0, which gives the same padding as the other
            ' parts.
            RestituisciData = RestituisciData & 0
        End If
        RestituisciData = RestituisciData & data.Day.ToString
        ' With soloData set, the result stops after the eight date digits.
        If soloData Then Exit Function

        RestituisciData = RestituisciData & " "

        If Len(data.Hour.ToString) = 1 Then
            RestituisciData = RestituisciData & "0"
        End If
        RestituisciData = RestituisciData & data.Hour.ToString
        RestituisciData = RestituisciData & ":"
        If Len(data.Minute.ToString) = 1 Then
            RestituisciData = RestituisciData & "0"
        End If
        RestituisciData = RestituisciData & data.Minute.ToString
        RestituisciData = RestituisciData & ":"
        If Len(data.Second.ToString) = 1 Then
            RestituisciData = RestituisciData & "0"
        End If
        RestituisciData = RestituisciData & data.Second.ToString

    End Function


End Module
