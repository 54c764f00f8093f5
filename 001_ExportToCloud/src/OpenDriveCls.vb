''' <summary>
''' Class named for OpenDrive; it declares no members, fields or methods.
''' </summary>
Public Class OpenDriveCls

End Class
