<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class _GetDracoonLoginForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents T_user As System.Windows.Forms.TextBox
    Friend WithEvents T_pass As System.Windows.Forms.TextBox
    Friend WithEvents B_ShowDataRooms As System.Windows.Forms.Button
    Friend WithEvents CoB_Rooms As System.Windows.Forms.ComboBox

    Public Property AccessToken As String

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.T_user = New System.Windows.Forms.TextBox() With {.Location = New System.Drawing.Point(12, 12), .Size = New System.Drawing.Size(260, 20), .Name = "T_user"}
        Me.T_pass = New System.Windows.Forms.TextBox() With {.Location = New System.Drawing.Point(12, 38), .Size = New System.Drawing.Size(260, 20), .Name = "T_pass", .UseSystemPasswordChar = True}
        Me.B_ShowDataRooms = New System.Windows.Forms.Button() With {.Location = New System.Drawing.Point(12, 64), .Size = New System.Drawing.Size(260, 26), .Name = "B_ShowDataRooms", .Text = "Show Data Rooms"}
        Me.CoB_Rooms = New System.Windows.Forms.ComboBox() With {.Location = New System.Drawing.Point(12, 96), .Size = New System.Drawing.Size(260, 21), .Name = "CoB_Rooms", .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList, .Enabled = False}
        AddHandler Me.T_user.DoubleClick, Async Sub(sender, e) Await T_user_DoubleClick1(sender, e)
        Me.ClientSize = New System.Drawing.Size(284, 129)
        Me.Controls.AddRange({Me.T_user, Me.T_pass, Me.B_ShowDataRooms, Me.CoB_Rooms})
        Me.Name = "_GetDracoonLoginForm"
        Me.Text = "Dracoon Login"
    End Sub
End Class
