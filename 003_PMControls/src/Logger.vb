''' <summary>
''' Reports an error as a critical message box titled Errore, joining module, function and
''' description with dashes.
''' </summary>
Public Class Logger

    Sub LogErrore(modulo As String, funzione As String, descrizione As String)
        MsgBox(modulo & " - " & funzione & " - " & descrizione, MsgBoxStyle.Critical, "Errore")
    End Sub

    Sub LogEvento(categoria As String, evento As String)

    End Sub

End Class
