' Gives themed controls from the DeQmaTechThemeBase library, and ComboTreeBox, project-level names
' through empty subclasses that add no members. ToolStripCrumbEX wraps a CrumbEX breadcrumb in a
' ToolStripControlHost so that it can sit on a tool strip or status strip. Its Text and FullPath
' properties pass straight through to the hosted control. Setting Text also makes the item
' recompute its auto size.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class RoundFlatRadiobox
    Inherits DeQmaTechThemeBase.RadioBox.RoundFlatRadiobox
End Class
Public Class ExpandCollapsePanel
    Inherits DeQmaTechThemeBase.Panel.ExpandCollapsePanel
End Class
Public Class HorizontalColoredTabControl
    Inherits DeQmaTechThemeBase.TabControl.HorizontalColoredTabControl
End Class
Public Class TreeComboBox
    Inherits ComboTreeBox
End Class
Public Class FlatToggle
    Inherits DeQmaTechThemeBase.Toggle.FlatToggle
End Class
Public Class MultiColumnComboBox
    Inherits DeQmaTechThemeBase.ComboBox.MultiColumnComboBox
End Class
Public Class ListViewEmbeddedControls
    Inherits DeQmaTechThemeBase.ListView.ListViewEmbeddedControls
End Class
Public Class ToggleSwitch
    Inherits DeQmaTechThemeBase.Toggle.ToggleSwitch
End Class
Public Class RoundedNumericUpDown
    Inherits DeQmaTechThemeBase.NumericUpDown.RoundedNumericUpDown
End Class
Public Class FlatTrackBar
    Inherits DeQmaTechThemeBase.TrackBar.FlatTrackBar
End Class

''' <summary>
''' Limits where the designer offers this item to tool strips and status strips.
''' </summary>
<System.Windows.Forms.Design.ToolStripItemDesignerAvailability(
System.Windows.Forms.Design.ToolStripItemDesignerAvailability.ToolStrip Or
System.Windows.Forms.Design.ToolStripItemDesignerAvailability.StatusStrip)>
Public Class ToolStripCrumbEX
    Inherits ToolStripControlHost

    ''' <summary>
    ''' Typed reference to the same control the base class hosts, so CrumbEX members can be used
    ''' without casting Control each time.
    ''' </summary>
    Private HostedCrumb As CrumbEX = Nothing

    Public Sub New()
        MyBase.New(New CrumbEX)

        ' Must come before the With block, because FullPath reads through HostedCrumb, which is
        ' Nothing until here.
        HostedCrumb = CType(Control, CrumbEX)
        With HostedCrumb
            .BackColor = Color.White
            .BackgroundAlpha = 255
            .ForeColor = Color.FromArgb(255, 152, 0)
            .FullPath = FullPath
            .HoverBackColor = Color.White
            .PathSeparator = "\"
            .ShowDropDownArrow = False
        End With
        HostedCrumb.AutoSize = True
        HostedCrumb.Width = 140
    End Sub

    Public Overrides Property Text() As String
        Get
            Return HostedCrumb.Text
        End Get
        Set(ByVal value As String)
            HostedCrumb.Text = value
            ' New text can change the width the crumb needs, so the item's size is worked out
            ' again after every set.
            UpdateAutoSize()
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue("") tells the designer that an empty path need not be serialized, and Category
    ''' groups the property under "Base" in the property grid.
    ''' </summary>
    <DefaultValue("")>
    <Category("Base")>
    Public Property FullPath() As String
        Get
            Return HostedCrumb.FullPath
        End Get
        Set(ByVal value As String)
            HostedCrumb.FullPath = value
        End Set
    End Property
    ''' <summary>
    ''' Does nothing when AutoSize is off, which keeps a fixed size set by the caller. Otherwise it
    ''' switches AutoSize off and on again, and the change makes the item size itself anew.
    ''' </summary>
    Protected Sub UpdateAutoSize()
        If AutoSize = False Then Return
        AutoSize = False
        AutoSize = True
    End Sub
End Class
