Public Class frmMain

    ''' <summary>
    ''' The login form opens as this MDI container's first child.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmAccesso.MdiParent = Me
        frmAccesso.Show()
    End Sub
End Class
