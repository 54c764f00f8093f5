' Exposes the TransferThreadCount application setting as a read-only integer.
Partial Module ReadOnlySettings
    Public ReadOnly Property TransferThreadsCount As Integer
        Get
            Return My.Settings.TransferThreadCount
        End Get
    End Property
End Module
