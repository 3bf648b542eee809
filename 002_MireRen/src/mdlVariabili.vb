''' <summary>
''' Provides one shared utils instance, reached as utility for database access.
''' </summary>
Module mdlVariabili
    Public utility As New utils
End Module
