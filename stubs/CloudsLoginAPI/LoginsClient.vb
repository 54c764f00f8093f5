' Stand-in for CloudsLoginAPI, the maker's saved-logins library (not served). It keeps the saved
' logins in a LiteDB file and holds only the members that ExportToCloud and MediaFireExplorer call.
Imports LiteDB

Public Interface ILogins
    ReadOnly Property [Select] As LoginsSelect
    ReadOnly Property Insert As LoginsInsert
    ReadOnly Property Update As LoginsUpdate
    ReadOnly Property Delete As LoginsDelete
    ''' <summary>The login stored for a provider under ID, or Nothing.</summary>
    Function GetCustomLoginByID(ID As String, Provider As Enums.Provider) As Model.CustomLogin
End Interface

''' <summary>The logins store over the LiteDB file at dbPath; each call opens and closes the file.</summary>
Public Class LoginsClient
    Implements ILogins

    Private ReadOnly dbPath As String
    Private Shared ReadOnly Gate As New Object

    Public Sub New(dbPath As String)
        Me.dbPath = dbPath
        Dim dir = IO.Path.GetDirectoryName(dbPath)
        If Not String.IsNullOrEmpty(dir) Then IO.Directory.CreateDirectory(dir)
    End Sub

    Friend Function Use(Of T, R)(job As Func(Of ILiteCollection(Of T), R)) As R
        SyncLock Gate
            Using db As New LiteDatabase(New ConnectionString With {.Filename = dbPath})
                Return job(db.GetCollection(Of T)(GetType(T).Name))
            End Using
        End SyncLock
    End Function

    Public ReadOnly Property [Select] As LoginsSelect Implements ILogins.Select
        Get
            Return New LoginsSelect(Me)
        End Get
    End Property
    Public ReadOnly Property Insert As LoginsInsert Implements ILogins.Insert
        Get
            Return New LoginsInsert(Me)
        End Get
    End Property
    Public ReadOnly Property Update As LoginsUpdate Implements ILogins.Update
        Get
            Return New LoginsUpdate(Me)
        End Get
    End Property
    Public ReadOnly Property Delete As LoginsDelete Implements ILogins.Delete
        Get
            Return New LoginsDelete(Me)
        End Get
    End Property

    Public Function GetCustomLoginByID(ID As String, Provider As Enums.Provider) As Model.CustomLogin Implements ILogins.GetCustomLoginByID
        Return Use(Of Model.CustomLogin, Model.CustomLogin)(Function(c) c.FindAll().FirstOrDefault(Function(l) l._id = ID AndAlso l.Provider = Provider))
    End Function
End Class

Public Class LoginsSelect
    Private ReadOnly c As LoginsClient
    Friend Sub New(c As LoginsClient)
        Me.c = c
    End Sub
    Public ReadOnly Property ByID As SelectByID
        Get
            Return New SelectByID(c)
        End Get
    End Property
    Public ReadOnly Property Collection As SelectCollection
        Get
            Return New SelectCollection(c)
        End Get
    End Property
    Public ReadOnly Property [Single] As SelectSingle
        Get
            Return New SelectSingle(c)
        End Get
    End Property
End Class

Public Class SelectByID
    Private ReadOnly c As LoginsClient
    Friend Sub New(c As LoginsClient)
        Me.c = c
    End Sub
    Public Function MediaFire(id As Integer) As Model.MediaFire
        Return c.Use(Of Model.MediaFire, Model.MediaFire)(Function(col) col.FindById(id))
    End Function
End Class

Public Class SelectCollection
    Private ReadOnly c As LoginsClient
    Friend Sub New(c As LoginsClient)
        Me.c = c
    End Sub
    Public Function MediaFire() As List(Of Model.MediaFire)
        Return c.Use(Of Model.MediaFire, List(Of Model.MediaFire))(Function(col) col.FindAll().ToList())
    End Function
End Class

''' <summary>One login: by its id (Value is the number) or the latest used one whose default mark is Value.</summary>
Public Class SelectSingle
    Private ReadOnly c As LoginsClient
    Friend Sub New(c As LoginsClient)
        Me.c = c
    End Sub
    Public Function MediaFire(With_ As Enums.SingleWith, Value As String) As Model.MediaFire
        Return Find(Of Model.MediaFire)(With_, Value)
    End Function
    Public Function UploadMagnet(With_ As Enums.SingleWith, Value As String) As Model.UploadMagnet
        Return Find(Of Model.UploadMagnet)(With_, Value)
    End Function
    Private Function Find(Of T As Model.SavedLogin)(With_ As Enums.SingleWith, Value As String) As T
        Return c.Use(Of T, T)(
            Function(col)
                If With_ = Enums.SingleWith.Id Then
                    Dim id As Integer
                    Return If(Integer.TryParse(Value, id), col.FindById(id), Nothing)
                End If
                Return col.FindAll().Where(Function(l) l._TheDefaultMark = Value).OrderByDescending(Function(l) l._UsedDate).FirstOrDefault()
            End Function)
    End Function
End Class

Public Class LoginsInsert
    Private ReadOnly c As LoginsClient
    Friend Sub New(c As LoginsClient)
        Me.c = c
    End Sub
    ''' <summary>Stores the login and returns its new id.</summary>
    Public Function MediaFire(login As Model.MediaFire) As Integer
        Return c.Use(Of Model.MediaFire, Integer)(Function(col) col.Insert(login).AsInt32)
    End Function
    Public Function UploadMagnet(login As Model.UploadMagnet) As Integer
        Return c.Use(Of Model.UploadMagnet, Integer)(Function(col) col.Insert(login).AsInt32)
    End Function
End Class

Public Class LoginsUpdate
    Private ReadOnly c As LoginsClient
    Friend Sub New(c As LoginsClient)
        Me.c = c
    End Sub
    Public Function MediaFire(login As Model.MediaFire) As Boolean
        Return c.Use(Of Model.MediaFire, Boolean)(Function(col) col.Update(login))
    End Function
End Class

Public Class LoginsDelete
    Private ReadOnly c As LoginsClient
    Friend Sub New(c As LoginsClient)
        Me.c = c
    End Sub
    Public Function MediaFire(id As Integer) As Boolean
        Return c.Use(Of Model.MediaFire, Boolean)(Function(col) col.Delete(id))
    End Function
End Class
