''' <summary>
''' Text box for an account number of the chart of accounts (PLANCUENTAS.NUMPLANCUENTA). The
''' forms look the account up by Cuenta, keep its CODPLANCUENTA in Tag and show the number back
''' through SetText; Tag 0 and Cuenta "0" mean "no account".
''' Mask gives the shape of the number: "#" takes a digit, any other mask character the
''' separator that is typed there (the designers' mask is 1, 2, 2, 2 and 3 digits: 1.01.01.01.001).
''' </summary>
Public Class TxtConta
    Inherits TextBox

    Private mMask As String = ""
    Private mNivelCuenta As Long

    Public Property Mask() As String
        Get
            Return mMask
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = ""
            mMask = value
        End Set
    End Property

    ''' <summary>Level of the account in the chart; set by the designers, kept for them.</summary>
    Public Property NivelCuenta() As Long
        Get
            Return mNivelCuenta
        End Get
        Set(ByVal value As Long)
            mNivelCuenta = value
        End Set
    End Property

    ''' <summary>The account number entered, as looked up in NUMPLANCUENTA; "0" when blank.</summary>
    Public Property Cuenta() As String
        Get
            If Text.Trim() = "" Then Return "0"
            Return Text.Trim()
        End Get
        Set(ByVal value As String)
            If value Is Nothing OrElse value.Trim() = "" OrElse value.Trim() = "0" Then
                Text = ""
            Else
                SetText(value)
            End If
        End Set
    End Property

    ''' <summary>Setting True empties the control: no number and Tag 0 (no account).</summary>
    Public Property Reset() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Text = ""
                Tag = 0
            End If
        End Set
    End Property

    ''' <summary>Shows an account number (from the database or a search) as the entered one.</summary>
    Public Sub SetText(ByVal numero As String)
        If numero Is Nothing Then numero = ""
        Text = numero.Trim()
    End Sub

    ' Where the mask has "#" only a digit is typed; the forms' KeyPress handlers (Enter, "*"
    ' for the account search) still see every key first.
    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If e.Handled OrElse Char.IsControl(e.KeyChar) Then Return
        Dim posicion As Integer = SelectionStart
        If posicion < mMask.Length AndAlso mMask(posicion) = "#"c AndAlso Not Char.IsDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

End Class
