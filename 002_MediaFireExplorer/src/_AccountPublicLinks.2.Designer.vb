Partial Class _AccountPublicLinks
    Inherits System.Windows.Forms.Form

End Class
