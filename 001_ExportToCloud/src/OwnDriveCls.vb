''' <summary>
''' Class named for OwnDrive; it declares no members, fields or methods.
''' </summary>
Public Class OwnDriveCls

End Class
