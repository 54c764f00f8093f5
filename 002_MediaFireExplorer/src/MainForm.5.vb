' Declares, inside the MainForm partial class, an enumeration of six operation kinds: copy, move,
' rename, new directory, delete and upload.
Imports System.Web.HttpUtility
Imports LiteDB
Imports Microsoft.Win32
Imports WinControls.ListView

Imports DraviRioLib.Extensions
Imports DraviRioLib.Enums
Imports DraviRioLib.Widgets.TreeCombos

Imports PrireLorTech.Extensions
Imports PrireLorTech.UXI.Theme
Imports PrireLorTech.UXI.WinControls
Imports PrireLorTech.UXI.WinControls.TreeListView
Imports PrireLorTech.UXI.WinControls.ComboBoxes
Imports PrireLorTech.Utils.Config
Imports PrireLorTech.UXI.Abstract.Forms
Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Members take integers from zero in declaration order, so COPY is 0 and UPLOAD is 5;
    ''' reordering them changes those values.
    ''' </summary>
    Public Enum tSK
        COPY
        MOVE
        RENAME
        NEWDIR
        DELETE
        UPLOAD
    End Enum


End Class
