''' <summary>
''' Text box for amounts, rates and quantities. Text shows the number in the current culture
''' (no thousands separators, so CDec/IsNumeric on Text work as the forms use them), rounded to
''' TxtMonedaDecimales places; TxtMonedaBase gives the same value as the data classes write it
''' to SQL (invariant culture, dot decimal).
''' </summary>
Public Class TxtMoneda
    Inherits TextBox

    Private decimales As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>Designers pass the form's components container.</summary>
    Public Sub New(ByVal container As IContainer)
        MyBase.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    ''' <summary>
    ''' Decimal places shown. Nothing or "" (the designers' value) leaves the number unrounded;
    ''' the forms assign 0, "2" or the configured CANDECIMALES* strings.
    ''' </summary>
    Public Property TxtMonedaDecimales() As String
        Get
            Return decimales
        End Get
        Set(ByVal value As String)
            decimales = value
            Dim valor As Decimal
            If LeerTexto(Text, valor) Then MyBase.Text = Formatear(valor)
        End Set
    End Property

    ''' <summary>
    ''' The value as SQL expects it ("1234.5"); "0" when the box is blank or holds no number.
    ''' Setting it shows that value.
    ''' </summary>
    Public Property TxtMonedaBase() As String
        Get
            Dim valor As Decimal
            If Not LeerTexto(Text, valor) Then Return "0"
            Return valor.ToString(CultureInfo.InvariantCulture)
        End Get
        Set(ByVal value As String)
            Dim valor As Decimal
            If value IsNot Nothing AndAlso Decimal.TryParse(value, NumberStyles.Number, CultureInfo.InvariantCulture, valor) Then
                MyBase.Text = Formatear(valor)
            Else
                MyBase.Text = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows a value as it comes from the database or from code: a number, or its text in the
    ''' current culture (as bindings and CStr leave it). Nothing, DBNull and "" blank the box.
    ''' </summary>
    Public Sub TextoSQL(ByVal valor As Object)
        If valor Is Nothing OrElse TypeOf valor Is DBNull Then
            MyBase.Text = ""
        ElseIf TypeOf valor Is String Then
            Dim numero As Decimal
            If LeerTexto(CStr(valor), numero) Then
                MyBase.Text = Formatear(numero)
            Else
                MyBase.Text = CStr(valor).Trim()
            End If
        Else
            MyBase.Text = Formatear(Convert.ToDecimal(valor, CultureInfo.CurrentCulture))
        End If
    End Sub

    ' Only digits, the culture's decimal separator, minus and control keys (Enter, Backspace)
    ' are typed; the forms' own KeyPress handlers still see every key.
    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If e.Handled Then Return
        Dim c As Char = e.KeyChar
        If Char.IsControl(c) OrElse Char.IsDigit(c) OrElse c = "-"c Then Return
        If CStr(c) = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator Then Return
        e.Handled = True
    End Sub

    ' A typed number is shown with its decimals when the box is left.
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        Dim valor As Decimal
        If LeerTexto(Text, valor) Then MyBase.Text = Formatear(valor)
        MyBase.OnLeave(e)
    End Sub

    Private Shared Function LeerTexto(ByVal texto As String, ByRef valor As Decimal) As Boolean
        If texto Is Nothing OrElse texto.Trim() = "" Then Return False
        Return Decimal.TryParse(texto.Trim(), NumberStyles.Number, CultureInfo.CurrentCulture, valor)
    End Function

    Private Function Formatear(ByVal valor As Decimal) As String
        Dim cantidad As Integer
        If decimales Is Nothing OrElse Not Integer.TryParse(decimales.Trim(), cantidad) Then
            Return valor.ToString(CultureInfo.CurrentCulture)
        End If
        Return Math.Round(valor, cantidad, MidpointRounding.AwayFromZero).ToString("F" & cantidad, CultureInfo.CurrentCulture)
    End Function

End Class
