Imports System.Data.Objects
Imports System.Data.Objects.DataClasses
Imports System.Runtime.CompilerServices

Public Module DALHelpers

    ''' <summary>
    ''' True while the context does not track the entity yet, i.e. AddObject would add it.
    ''' </summary>
    <Extension()>
    Public Function CanAdd(ByVal context As ObjectContext, ByVal entity As EntityObject) As Boolean
        Dim entry As ObjectStateEntry = Nothing
        Return Not context.ObjectStateManager.TryGetObjectStateEntry(entity, entry)
    End Function

End Module
