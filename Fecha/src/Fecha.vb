''' <summary>
''' Text box for a date. The date is typed day first (dd/MM/yyyy, with Separador or "/", "-",
''' "."); FechaCadena gives it as dd/MM/yyyy with Separador, the form the data classes and the
''' SQL (Spanish date format) take, or "" when no valid date is entered. Mensaje is "0" (nothing
''' to show, as Principal.Mensaje reads it) unless the text is not a date.
''' </summary>
Public Class Fecha
    Inherits TextBox

    ' The designers' FechaDate value, read here as "no date".
    Private Shared ReadOnly SinFecha As New Date(1900, 1, 1)

    Private mSeparador As String = "/"

    ''' <summary>Set by Principal.AsignarEventos from the configured FORMATOFECHA.</summary>
    Public Property Separador() As String
        Get
            Return mSeparador
        End Get
        Set(ByVal value As String)
            Dim d As Date
            Dim hayFecha As Boolean = LeerFecha(Text, d)
            mSeparador = value
            If hayFecha Then MyBase.Text = Formatear(d)
        End Set
    End Property

    ''' <summary>The date as dd/MM/yyyy with Separador, or "" when no valid date is entered.</summary>
    Public ReadOnly Property FechaCadena() As String
        Get
            Dim d As Date
            If LeerFecha(Text, d) Then Return Formatear(d)
            Return ""
        End Get
    End Property

    ''' <summary>The entered date; 1/1/1900 when there is none. Setting it shows that date.</summary>
    Public Property FechaDate() As Date
        Get
            Dim d As Date
            If LeerFecha(Text, d) Then Return d
            Return SinFecha
        End Get
        Set(ByVal value As Date)
            If value.Date = SinFecha Then
                MyBase.Text = ""
            Else
                MyBase.Text = Formatear(value)
            End If
        End Set
    End Property

    ''' <summary>"0" for a valid or empty date, otherwise the message to show.</summary>
    Public ReadOnly Property Mensaje() As String
        Get
            Dim d As Date
            If Text.Trim() = "" OrElse LeerFecha(Text, d) Then Return "0"
            Return "Fecha incorrecta, ingrese la fecha como dd" & mSeparador & "mm" & mSeparador & "aaaa"
        End Get
    End Property

    ''' <summary>
    ''' Values set from code come in the current culture (Now.ToShortDateString, bound DATETIME
    ''' columns, CStr of a date) and are shown day first; other text is kept as given.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            Dim d As Date
            If value IsNot Nothing AndAlso value.Trim() <> "" AndAlso _
               (Date.TryParse(value, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) OrElse LeerFecha(value, d)) Then
                MyBase.Text = Formatear(d)
            Else
                MyBase.Text = value
            End If
        End Set
    End Property

    ' A typed date such as 5/4/24 is shown in full when the box is left.
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        Dim d As Date
        If LeerFecha(Text, d) Then MyBase.Text = Formatear(d)
        MyBase.OnLeave(e)
    End Sub

    Private Function Formatear(ByVal d As Date) As String
        Return d.ToString("dd'" & mSeparador & "'MM'" & mSeparador & "'yyyy", CultureInfo.InvariantCulture)
    End Function

    ' Reads day, month and year (two or four digits) as typed.
    Private Function LeerFecha(ByVal texto As String, ByRef d As Date) As Boolean
        If texto Is Nothing Then Return False
        Dim separadores As New List(Of Char)({"/"c, "-"c, "."c})
        If mSeparador IsNot Nothing AndAlso mSeparador.Length = 1 Then separadores.Add(mSeparador(0))
        Dim partes() As String = texto.Trim().Split(separadores.ToArray())
        If partes.Length <> 3 Then Return False
        Dim dia, mes, anio As Integer
        If Not (Integer.TryParse(partes(0), NumberStyles.None, CultureInfo.InvariantCulture, dia) AndAlso _
                Integer.TryParse(partes(1), NumberStyles.None, CultureInfo.InvariantCulture, mes) AndAlso _
                Integer.TryParse(partes(2), NumberStyles.None, CultureInfo.InvariantCulture, anio)) Then Return False
        If partes(2).Length <= 2 Then
            anio = CultureInfo.CurrentCulture.Calendar.ToFourDigitYear(anio)
        ElseIf partes(2).Length <> 4 Then
            Return False
        End If
        If anio < 1 OrElse anio > 9999 OrElse mes < 1 OrElse mes > 12 Then Return False
        If dia < 1 OrElse dia > Date.DaysInMonth(anio, mes) Then Return False
        d = New Date(anio, mes, dia)
        Return True
    End Function

End Class
