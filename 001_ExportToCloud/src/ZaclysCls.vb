''' <summary>
''' Declares a class with no members; ExportTo names it for one cloud case.
''' </summary>
Public Class ZaclysCls

End Class
