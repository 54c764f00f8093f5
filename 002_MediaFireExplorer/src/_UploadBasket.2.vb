' Saves the basket's window position, unfinished file paths and destination folder to settings
' when it closes.
Imports MediafireSDK
Imports MediafireSDK.JSON

Partial Public Class _UploadBasket

    Private Async Sub F_UploadBasket_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ReadOnlySettings.opt.UploadBasketStartupPosition = Me.Location.X & "," & Me.Location.Y
        ' Each panel control is cast to UploadItem, and the paths are joined with commas.
        ReadOnlySettings.opt.UploadBasketFilesNotFinishedYet = String.Join(",", (From f As UploadItem In Me.FlowLayoutPanel1.Controls Select f.FilePath_GP).ToList)
        ReadOnlySettings.opt.UploadBasketDestinationUpoadFolder = Me.UploadToPath
    End Sub

End Class
