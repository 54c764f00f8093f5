' Declares an empty Thumnail class with no members or behavior.
Imports MediaFire_Explorer.MainForm
Imports System.Drawing.Imaging

Public Class Thumnail

End Class
