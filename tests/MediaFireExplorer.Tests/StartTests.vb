Imports System.Reflection
Imports LiteDB
Imports MediaFire_Explorer

Public Class StartTests

    ''' <summary>
    ''' A first start on a clean folder: the application creates MainForm as its main form, and
    ''' MainForm_Load creates the Settings folder and its options row and reads it back into opt.
    ''' </summary>
    <Fact>
    Public Sub MainFormStartsAndCreatesTheOptionsRow()
        Dim settingsDir = Application.StartupPath & "\Settings"
        Dim dbPath = settingsDir & "\mediafireDB.db"
        ' Without MONO_IOMAP the backslash paths name plain files, so both are cleared.
        If IO.File.Exists(dbPath) Then IO.File.Delete(dbPath)
        If IO.Directory.Exists(settingsDir) Then IO.Directory.Delete(settingsDir, True)

        ' My.Application (a Friend class of the program) names its main form in OnCreateMainForm.
        Dim asm = GetType(MainForm).Assembly
        Dim app = Activator.CreateInstance(asm.GetType("MediaFire_Explorer.My.MyApplication"), True)
        app.GetType().GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
        Dim form = CType(GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app), Form)
        Assert.IsType(Of MainForm)(form)
        Try
            form.Show()   ' raises Load
            Application.DoEvents()
            Using db As New LiteDatabase(dbPath)
                Assert.Equal(1, db.GetCollection(Of OptionsTable)("Options").Count())
            End Using
            ' opt (a Friend module's property) is cleared so that only the load can set it again.
            Dim opt = asm.GetType("MediaFire_Explorer.ReadOnlySettings").GetProperty("opt", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            opt.SetValue(Nothing, Nothing)
            CType(form, MainForm).LoadSaveDB(DBEnum.Load)
            Assert.Equal(1, CType(opt.GetValue(Nothing), OptionsTable)._id)
        Finally
            form.Close()
        End Try
    End Sub
End Class
