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

    ' Mono's list controls do not follow a "Table.Column" member into a DataSet as the framework
    ' does: the list is then bound to that table and the member to its column.
    Protected Overrides Sub OnDisplayMemberChanged(ByVal e As EventArgs)
        If MiembroDeTabla(DisplayMember) Then DisplayMember = DisplayMember.Substring(DisplayMember.IndexOf("."c) + 1) : Return
        MyBase.OnDisplayMemberChanged(e)
    End Sub

    Protected Overrides Sub OnValueMemberChanged(ByVal e As EventArgs)
        If MiembroDeTabla(ValueMember) Then ValueMember = ValueMember.Substring(ValueMember.IndexOf("."c) + 1) : Return
        MyBase.OnValueMemberChanged(e)
    End Sub

    Private Function MiembroDeTabla(ByVal miembro As String) As Boolean
        If miembro Is Nothing OrElse miembro.IndexOf("."c) < 0 Then Return False
        Dim tabla As String = miembro.Substring(0, miembro.IndexOf("."c))
        If TypeOf DataSource Is System.Data.DataSet AndAlso CType(DataSource, System.Data.DataSet).Tables.Contains(tabla) Then
            DataSource = CType(DataSource, System.Data.DataSet).Tables(tabla)
        End If
        Return TypeOf DataSource Is System.Data.DataTable AndAlso CType(DataSource, System.Data.DataTable).TableName = tabla
    End Function
End Class
