Imports System.Windows.Forms

''' <summary>
''' Message boxes shown by the code under test (linked into the VB test projects that show forms).
''' </summary>
Public Module FinestreMessaggio

    ''' <summary>
    ''' Answers the message box that Mono's WinForms has open, if any: its "title|text" goes into
    ''' mostrati, and it closes with the next answer of risposte (OK when empty). Called from a timer of
    ''' the forms' thread, which ticks inside the box's own message loop.
    ''' </summary>
    Public Sub Rispondi(ByVal mostrati As List(Of String), ByVal risposte As Queue(Of DialogResult))
        Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm")
        If box Is Nothing Then Return
        Dim testo = box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        mostrati.Add(box.Text & "|" & CStr(testo.GetValue(box)))
        box.DialogResult = If(risposte.Count > 0, risposte.Dequeue, DialogResult.OK)
    End Sub

End Module
