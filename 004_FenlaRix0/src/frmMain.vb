Public Class frmMain

    ''' <summary>
    ''' The login form opens as this MDI container's first child.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler Controls.OfType(Of MdiClient)().First().ControlRemoved, AddressOf FiglioChiuso
        frmAccesso.MdiParent = Me
        frmAccesso.Show()
    End Sub

    ''' <summary>
    ''' When a child closes, the visible child on top of the others is activated and, if it is
    ''' maximized, maximized again so that it fills the frame, as under Windows. Mono would
    ''' otherwise activate the next child in tab order, and a child that it restored when another
    ''' was maximized keeps its restored size (2×2 pixels for the forms designed maximized) when it
    ''' is maximized again before it is active.
    ''' </summary>
    Private Sub FiglioChiuso(ByVal sender As Object, ByVal e As ControlEventArgs)
        Dim figlio As Form = CType(sender, MdiClient).Controls.OfType(Of Form)().FirstOrDefault(Function(f) f.Visible)
        If figlio Is Nothing Then Exit Sub
        figlio.Activate()
        If figlio.WindowState = FormWindowState.Maximized Then
            figlio.WindowState = FormWindowState.Normal
            figlio.WindowState = FormWindowState.Maximized
        End If
    End Sub
End Class
