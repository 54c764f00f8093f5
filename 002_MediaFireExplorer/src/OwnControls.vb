''' <summary>
''' The controls the designers name in this namespace, as thin subclasses of the theme library
''' controls (the way NETINJECTFIXES.vb does), without adding behaviour.
''' </summary>
Public Class CloseBtn
    Inherits DeQmaTechThemeBase.CloseBtn
End Class
Public Class GlassButton
    Inherits DeQmaTechThemeBase.GlassButton
End Class
Public Class RoundedTextbox
    Inherits DeQmaTechThemeBase.RoundedTextbox
End Class
Public Class TextboxButton
    Inherits DeQmaTechThemeBase.TextboxButton
End Class
Public Class GoogleMDTextBox
    Inherits DeQmaTechThemeBase.GoogleMDTextBox
End Class
Public Class GroupBoxWithTitle
    Inherits DeQmaTechThemeBase.GroupBoxWithTitle
End Class
Public Class SegmentProgressBar
    Inherits DeQmaTechThemeBase.ProgressBar.SegmentProgressBar
End Class
Public Class GoogleMDProgressBar
    Inherits DeQmaTechThemeBase.GoogleMDProgressBar
End Class
Public Class OProgressBar
    Inherits DeQmaTechThemeBase.OProgressBar
End Class
Public Class TransparentIndicator
    Inherits DeQmaTechThemeBase.TransparentIndicator
End Class
Public Class ProgressIndicator
    Inherits ISisTransitions.ProgressIndicator
End Class
Public Class DragControl
    Inherits DeQmaTechThemeBase.DragControl
End Class
Public Class RoundFlatCheckbox
    Inherits DeQmaTechThemeBase.RoundFlatCheckbox
End Class
Public Class ascCheckBox
    Inherits DeQmaTechThemeBase.CheckBox.ascCheckBox
End Class
Public Class FlatComboBox
    Inherits DeQmaTechThemeBase.FlatComboBox
    Public Sub New()
        ' The designers give it a Transparent BackColor before its DropDownStyle, which a ComboBox takes
        ' only with this style and without an edit box (Mono passes the colour on to the edit box).
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub
End Class
Public Class LinesCombobox
    Inherits DeQmaTechThemeBase.LinesCombobox
End Class
Public Class ColoredTrackbar
    Inherits DeQmaTechThemeBase.TrackBar.ColoredTrackbar
    Public Sub New()
        ' The designers give it a Transparent BackColor, which a control takes only with this style.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub
End Class
Public Class RoundedPanelColoredBorder
    Inherits DeQmaTechThemeBase.Panel.RoundedPanelColoredBorder
End Class
Public Class VistaTreeView
    Inherits DeQmaTechThemeBase.TreeView.VistaTreeView
End Class
Public Class ColoredContextMenuStrip
    Inherits DeQmaTechThemeBase.ColoredContextMenuStrip
End Class
Public Class CustomDataGridView
    Inherits DeQmaTechThemeBase.CustomDataGridView
End Class
Public Class DataGridViewRadioButtonColumn
    Inherits DeQmaTechThemeBase.DataGridViewRadioButtonColumn
End Class
Public Class CrumbEX
    Inherits DeQmaTechThemeBase.CrumbEX
End Class
