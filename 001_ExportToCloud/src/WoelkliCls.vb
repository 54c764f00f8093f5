''' <summary>
''' Declares a class with no members; ExportTo names it for one cloud case.
''' </summary>
Public Class WoelkliCls

End Class
