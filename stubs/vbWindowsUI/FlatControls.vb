' Stands in for the flat-drawn controls of the third-party vbWindowsUI library: the framework's
' check box, radio button and combo box with FlatStyle.Flat.

Public Class FlatCheckBox
    Inherits CheckBox

    Public Sub New()
        FlatStyle = FlatStyle.Flat
    End Sub
End Class

Public Class FlatRadioButton
    Inherits RadioButton

    Public Sub New()
        FlatStyle = FlatStyle.Flat
    End Sub
End Class

Public Class FlatComboBox
    Inherits ComboBox

    Public Sub New()
        FlatStyle = FlatStyle.Flat
    End Sub
End Class
