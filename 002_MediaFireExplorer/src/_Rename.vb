' A rename dialog fades in, can be dragged by its title panel, and returns OK when Enter is
' pressed over a non-empty name.
Imports DeQmaTechThemeBase.Components
Public Class _Rename
    Private Sub _Rename_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormFadeTransition.fadeIn(Me, FormFadeTransition.FadeSpeedEnum.Normal)
        Dim dr As New DragControl With {
.TargetControl = P_TITLE,
.MaximiseOnDoubleClick = False
}
    End Sub

    Private Sub T_FileName_KeyDown(sender As Object, e As KeyEventArgs) Handles T_FileName.KeyDown
        ' KeyData includes modifiers, so Shift+Enter or Ctrl+Enter does not match.
        If e.KeyData = Keys.Enter Then
            ' An empty name leaves the dialog open.
            If Not String.IsNullOrEmpty(T_FileName.Text) Then
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    Private Sub T_FileName_KeyPress(sender As Object, e As KeyPressEventArgs)
    End Sub
End Class
