''' <summary>
''' On load, attaches a DragControl to P_TITLE and turns off its maximise-on-double-click setting.
''' </summary>
Public Class _OneTimeUrl

    Private Sub _OneTimeUrl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dg As New DragControl
        dg.TargetControl = Me.P_TITLE
        dg.MaximiseOnDoubleClick = False
    End Sub
End Class
