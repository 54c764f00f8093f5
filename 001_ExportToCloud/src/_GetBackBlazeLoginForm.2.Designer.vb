<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _GetBackBlazeLoginForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

End Class
