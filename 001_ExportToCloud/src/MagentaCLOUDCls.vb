' Declares MagentaCLOUDCls, an empty class with no members.
#Region "MagentaCLOUD"

Public Class MagentaCLOUDCls

End Class

#End Region
