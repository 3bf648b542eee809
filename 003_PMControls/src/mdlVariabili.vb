''' <summary>
''' Holds four public strings shared program-wide; each stays Nothing until assigned.
''' </summary>
Module mdlVariabili

    Public HostDb As String
    Public IstanzaDb As String
    Public UtenteDb As String
    Public PasswordDb As String


End Module
