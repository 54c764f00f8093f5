''' <summary>
''' When the form loads, it attaches a DragControl to P_TITLE with MaximiseOnDoubleClick set to
''' False.
''' </summary>
Public Class _CreateNewFolder

    Private Sub _CreateNewFolder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim d = New DragControl
        d.TargetControl = Me.P_TITLE
        d.MaximiseOnDoubleClick = False
    End Sub


End Class
