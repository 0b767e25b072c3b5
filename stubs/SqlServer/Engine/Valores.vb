' Stands in for SQL Server's value rules: conversions between types, dates as a Spanish-language
' login reads them, and the built-ins that SQLite lacks (registered on each connection).
Namespace Engine

    Friend Module Valores

        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Public Const IsoFormat As String = "yyyy-MM-dd HH:mm:ss.fff"

        ''' <summary>Text compares as a Spanish case-insensitive collation does: case and trailing spaces ignored.</summary>
        Private ReadOnly Espanol As CompareInfo = CultureInfo.GetCultureInfo("es-ES").CompareInfo

        Public Function CompararTexto(a As String, b As String) As Integer
            Return Espanol.Compare(If(a, "").TrimEnd(" "c), If(b, "").TrimEnd(" "c), CompareOptions.IgnoreCase)
        End Function

        Public Function EsNulo(v As Object) As Boolean
            Return v Is Nothing OrElse TypeOf v Is DBNull
        End Function

        Public Function FormatoIso(d As Date) As String
            Return d.ToString(IsoFormat, Inv)
        End Function

        ''' <summary>
        ''' Reads a date as a Spanish-language login does: dd/mm/yyyy (also with - or .), with an
        ''' optional time; ISO yyyy-mm-dd and yyyymmdd; an empty string is 1900-01-01.
        ''' </summary>
        Public Function LeerFecha(texto As String) As Date
            Dim s As String = texto.Trim()
            If s = "" Then Return New Date(1900, 1, 1)
            Dim fecha As String = s, hora As String = ""
            Dim t As Integer = s.IndexOfAny(New Char() {" "c, "T"c})
            If t > 0 Then
                fecha = s.Substring(0, t)
                hora = s.Substring(t + 1).Trim()
            End If
            Dim y, m, d As Integer
            Dim ok As Boolean = False
            Dim partes As String() = fecha.Split("/"c, "-"c, "."c)
            If partes.Length = 3 AndAlso partes.All(Function(x) x.Length > 0 AndAlso x.All(AddressOf Char.IsDigit)) Then
                If partes(0).Length = 4 Then
                    y = CInt(partes(0)) : m = CInt(partes(1)) : d = CInt(partes(2))
                Else
                    d = CInt(partes(0)) : m = CInt(partes(1)) : y = CInt(partes(2))
                    If partes(2).Length <= 2 Then y += If(y < 50, 2000, 1900)
                End If
                ok = True
            ElseIf fecha.Length = 8 AndAlso fecha.All(AddressOf Char.IsDigit) Then
                y = CInt(fecha.Substring(0, 4)) : m = CInt(fecha.Substring(4, 2)) : d = CInt(fecha.Substring(6, 2))
                ok = True
            End If
            If Not ok Then Throw New TSqlError(241, "Conversion failed when converting date and/or time from character string.")
            Dim tiempo As TimeSpan = TimeSpan.Zero
            If hora <> "" Then
                Dim pm As Boolean = False, am As Boolean = False
                ' "p. m." and "a. m." as Spanish cultures write them count as PM and AM.
                Dim h As String = hora.ToUpperInvariant().Replace("A. M.", "AM").Replace("P. M.", "PM").Replace("A.M.", "AM").Replace("P.M.", "PM")
                If h.EndsWith("PM") Then pm = True : h = h.Substring(0, h.Length - 2).Trim()
                If h.EndsWith("AM") Then am = True : h = h.Substring(0, h.Length - 2).Trim()
                Dim hp As String() = h.Split(":"c)
                Dim hh, mi As Integer, ss As Double
                If hp.Length < 2 OrElse Not Integer.TryParse(hp(0), hh) OrElse Not Integer.TryParse(hp(1), mi) Then
                    Throw New TSqlError(241, "Conversion failed when converting date and/or time from character string.")
                End If
                If hp.Length > 2 AndAlso Not Double.TryParse(hp(2), NumberStyles.Float, Inv, ss) Then
                    Throw New TSqlError(241, "Conversion failed when converting date and/or time from character string.")
                End If
                If pm AndAlso hh < 12 Then hh += 12
                If am AndAlso hh = 12 Then hh = 0
                tiempo = New TimeSpan(0, hh, mi, 0).Add(TimeSpan.FromMilliseconds(Math.Round(ss * 1000)))
            End If
            If y < 1753 OrElse y > 9999 OrElse m < 1 OrElse m > 12 OrElse d < 1 OrElse d > Date.DaysInMonth(y, m) OrElse tiempo.TotalDays >= 1 Then
                Throw New TSqlError(242, "The conversion of a varchar data type to a datetime data type resulted in an out-of-range value.")
            End If
            Return New Date(y, m, d).Add(tiempo)
        End Function

        ''' <summary>A value (text, date or number of days since 1900) as the stored ISO text of a DATETIME.</summary>
        Public Function AFechaIso(v As Object) As Object
            If EsNulo(v) Then Return DBNull.Value
            If TypeOf v Is Date Then Return FormatoIso(CDate(v))
            If TypeOf v Is String Then Return FormatoIso(LeerFecha(CStr(v)))
            If TypeOf v Is Byte() Then Throw New TSqlError(529, "Explicit conversion from data type varbinary to datetime is not allowed.")
            Return FormatoIso(New Date(1900, 1, 1).AddDays(Convert.ToDouble(v, Inv)))
        End Function

        Public Function EsNumero(v As Object) As Boolean
            If EsNulo(v) Then Return False
            If TypeOf v Is String Then
                Dim s As String = CStr(v).Trim()
                If s = "" Then Return False
                Dim d As Double
                Return Double.TryParse(s, NumberStyles.Any, Inv, d)
            End If
            Return TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Integer OrElse TypeOf v Is Decimal
        End Function

        ''' <summary>A value as a Decimal; text that is no number is SQL Server's conversion error.</summary>
        Public Function ADecimal(v As Object) As Decimal
            If TypeOf v Is Decimal Then Return CDec(v)
            If TypeOf v Is Double OrElse TypeOf v Is Single Then
                Dim d As Double = Convert.ToDouble(v, Inv)
                If Double.IsNaN(d) OrElse Double.IsInfinity(d) OrElse Math.Abs(d) > 7.9E+28 Then Throw New TSqlError(8115, "Arithmetic overflow error converting float to data type numeric.")
                Return CDec(d)
            End If
            If TypeOf v Is Boolean Then Return If(CBool(v), 1D, 0D)
            If TypeOf v Is String Then
                Dim s As String = CStr(v).Trim()
                If s = "" Then Return 0D
                Dim r As Decimal
                If Decimal.TryParse(s, NumberStyles.Float, Inv, r) Then Return r
                Throw New TSqlError(8114, "Error converting data type varchar to numeric.")
            End If
            If TypeOf v Is Date Then Return CDec((CDate(v) - New Date(1900, 1, 1)).TotalDays)
            Return Convert.ToDecimal(v, Inv)
        End Function

        Public Function DecimalConEscala(d As Decimal, escala As Integer) As Decimal
            escala = Math.Max(0, Math.Min(28, escala))
            Dim r As Decimal = Math.Round(d, escala, MidpointRounding.AwayFromZero)
            ' Adding a zero with the wanted scale gives the value that scale, as SQL Server returns it.
            Return r + New Decimal(0, 0, 0, False, CByte(escala))
        End Function

        Public Function EscalaDe(d As Decimal) As Integer
            Return (Decimal.GetBits(d)(3) >> 16) And &HFF
        End Function

        ''' <summary>The type SQL Server gives a parameter value sent by the client.</summary>
        Public Function TipoDeValor(v As Object) As TypeInfo
            If EsNulo(v) Then Return Nothing
            If TypeOf v Is String Then Return New TypeInfo(SqlType.NVarChar, length:=Math.Max(1, CStr(v).Length))
            If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return New TypeInfo(SqlType.Int)
            If TypeOf v Is Long Then Return New TypeInfo(SqlType.BigInt)
            If TypeOf v Is Decimal Then Return New TypeInfo(SqlType.Decimal, 38, EscalaDe(CDec(v)))
            If TypeOf v Is Double OrElse TypeOf v Is Single Then Return New TypeInfo(SqlType.Float)
            If TypeOf v Is Date Then Return New TypeInfo(SqlType.DateTime)
            If TypeOf v Is Boolean Then Return New TypeInfo(SqlType.Bit)
            If TypeOf v Is Byte() Then Return New TypeInfo(SqlType.VarBinary, length:=CType(v, Byte()).Length)
            Return New TypeInfo(SqlType.NVarChar, length:=4000)
        End Function

        ''' <summary>A .NET value as SQLite stores it: dates as ISO text, decimals as integer or real.</summary>
        Public Function ADb(v As Object) As Object
            If EsNulo(v) Then Return DBNull.Value
            If TypeOf v Is Date Then Return FormatoIso(CDate(v))
            If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
            If TypeOf v Is Decimal Then
                Dim d As Decimal = CDec(v)
                If d = Decimal.Truncate(d) AndAlso d >= Long.MinValue AndAlso d <= Long.MaxValue Then Return CLng(d)
                Return CDbl(d)
            End If
            If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return CLng(v)
            If TypeOf v Is Single Then Return CDbl(v)
            Return v
        End Function

        ''' <summary>A value to the given type, as SQL Server converts on assignment and CAST.</summary>
        Public Function Convertir(v As Object, t As TypeInfo) As Object
            If EsNulo(v) Then Return DBNull.Value
            If t Is Nothing Then Return v
            Select Case t.Kind
                Case SqlType.Int, SqlType.SmallInt, SqlType.TinyInt
                    Return CInt(ATruncado(v))
                Case SqlType.BigInt
                    Return CLng(ATruncado(v))
                Case SqlType.Bit
                    If TypeOf v Is String Then
                        Dim s As String = CStr(v).Trim()
                        If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return True
                        If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return False
                    End If
                    Return ADecimal(v) <> 0D
                Case SqlType.Decimal, SqlType.Money
                    Dim d As Decimal = ADecimal(v)
                    Return DecimalConEscala(d, t.DecimalScale())
                Case SqlType.Float
                    If TypeOf v Is String Then Return CDbl(ADecimal(v))
                    Return Convert.ToDouble(v, Inv)
                Case SqlType.DateTime
                    If TypeOf v Is Date Then Return v
                    If TypeOf v Is String Then Return LeerFecha(CStr(v))
                    Return New Date(1900, 1, 1).AddDays(Convert.ToDouble(v, Inv))
                Case SqlType.VarChar, SqlType.NVarChar, SqlType.Text
                    Dim s As String = ATexto(v, Nothing, 0)
                    If t.Kind <> SqlType.Text AndAlso t.Length > 0 Then
                        If s.Length > t.Length Then s = s.Substring(0, t.Length)
                        If t.Fixed Then s = s.PadRight(t.Length)
                    End If
                    Return s
                Case SqlType.VarBinary
                    If TypeOf v Is Byte() Then Return v
                    If TypeOf v Is String Then Return Encoding.Latin1.GetBytes(CStr(v))
                    Return v
            End Select
            Return v
        End Function

        Private Function ATruncado(v As Object) As Decimal
            If TypeOf v Is String Then
                Dim s As String = CStr(v).Trim()
                If s = "" Then Return 0D
                Dim l As Long
                If Long.TryParse(s, NumberStyles.AllowLeadingSign Or NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite, Inv, l) Then Return l
                Throw New TSqlError(245, "Conversion failed when converting the varchar value '" & CStr(v) & "' to data type int.")
            End If
            Return Decimal.Truncate(ADecimal(v))
        End Function

        ''' <summary>A value as text, as CONVERT(VARCHAR, value, style) gives it.</summary>
        Public Function ATexto(v As Object, origen As TypeInfo, estilo As Integer) As String
            If TypeOf v Is String AndAlso origen IsNot Nothing AndAlso origen.Kind = SqlType.DateTime Then v = LeerFecha(CStr(v))
            If TypeOf v Is Date Then Return FechaATexto(CDate(v), estilo)
            If TypeOf v Is String Then Return CStr(v)
            If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
            If TypeOf v Is Byte() Then Return Encoding.Latin1.GetString(CType(v, Byte()))
            If origen IsNot Nothing AndAlso (origen.Kind = SqlType.Decimal OrElse origen.Kind = SqlType.Money) Then
                Return DecimalConEscala(ADecimal(v), origen.DecimalScale()).ToString(Inv)
            End If
            If origen IsNot Nothing AndAlso origen.Kind = SqlType.Bit Then Return If(ADecimal(v) <> 0D, "1", "0")
            If TypeOf v Is Double Then
                Dim d As Double = CDbl(v)
                If origen IsNot Nothing AndAlso origen.Kind = SqlType.Float Then Return d.ToString("0.#####", Inv)
                Return CDec(d).ToString(Inv)
            End If
            Return Convert.ToString(v, Inv)
        End Function

        Public Function FechaATexto(d As Date, estilo As Integer) As String
            Select Case estilo
                Case 103 : Return d.ToString("dd/MM/yyyy", Inv)
                Case 3 : Return d.ToString("dd/MM/yy", Inv)
                Case 108, 8 : Return d.ToString("HH:mm:ss", Inv)
                Case 112 : Return d.ToString("yyyyMMdd", Inv)
                Case 120 : Return d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
                Case 121 : Return d.ToString(IsoFormat, Inv)
            End Select
            ' Style 0: "Jan  5 2024 12:00AM".
            Return d.ToString("MMM", Inv) & " " & d.Day.ToString(Inv).PadLeft(2) & " " & d.Year.ToString(Inv) & " " &
                   d.ToString("h:mm", Inv).PadLeft(5) & d.ToString("tt", Inv)
        End Function

        ''' <summary>A value read from SQLite as the .NET value of its SQL Server type.</summary>
        Public Function DesdeDb(raw As Object, t As TypeInfo) As Object
            If EsNulo(raw) Then Return DBNull.Value
            If t Is Nothing Then
                If TypeOf raw Is Long Then
                    Dim l As Long = CLng(raw)
                    If l >= Integer.MinValue AndAlso l <= Integer.MaxValue Then Return CInt(l)
                End If
                Return raw
            End If
            If t.Kind = SqlType.DateTime AndAlso TypeOf raw Is String Then
                Dim s As String = CStr(raw)
                Dim d As Date
                If Date.TryParseExact(s, IsoFormat, Inv, DateTimeStyles.None, d) Then Return d
                Return LeerFecha(s)
            End If
            Return Convertir(raw, t)
        End Function

        ''' <summary>Registers the collation and the functions that translated statements call.</summary>
        Public Sub Registrar(cn As SqliteConnection)
            cn.CreateCollation("TSQL", Function(a As String, b As String) CompararTexto(a, b))
            cn.CreateFunction(Of Object)("tsql_getdate", Function() FormatoIso(Date.Now), False)
            cn.CreateFunction(Of Object, Object)("tsql_todate", Function(v As Object) Envolver(Function() AFechaIso(v)), True)
            cn.CreateFunction(Of Object, Long)("tsql_isnumeric", Function(v As Object) If(EsNumero(v), 1L, 0L), True)
            ' tsql_tonum(value, scale, truncate): scale -1 keeps every digit; truncate 1 drops the fraction as CAST to INT does.
            cn.CreateFunction(Of Object, Long, Long, Object)("tsql_tonum",
                Function(v As Object, escala As Long, truncar As Long) Envolver(Function() ANumeroDb(v, CInt(escala), truncar <> 0)), True)
            ' tsql_tostr(value, source type code, source scale, length, fixed, style).
            cn.CreateFunction(Of Object, Long, Long, Long, Long, Long, Object)("tsql_tostr",
                Function(v As Object, tipo As Long, escala As Long, largo As Long, fijo As Long, estilo As Long) _
                    Envolver(Function() ATextoDb(v, tipo, escala, largo, fijo, estilo)), True)
            cn.CreateFunction(Of Object, Object)("tsql_upper", Function(v As Object) If(EsNulo(v), DBNull.Value, CObj(Convert.ToString(v, Inv).ToUpperInvariant())), True)
            cn.CreateFunction(Of Object, Object)("tsql_lower", Function(v As Object) If(EsNulo(v), DBNull.Value, CObj(Convert.ToString(v, Inv).ToLowerInvariant())), True)
            cn.CreateFunction(Of Object, Object, Object)("tsql_add", Function(a As Object, b As Object) Envolver(Function() Sumar(a, b)), True)
            cn.CreateFunction(Of Object, Long, Object)("tsql_round",
                Function(v As Object, n As Long) Envolver(Function() Redondear(v, CInt(n))), True)
            cn.CreateFunction(Of Object, Long, Object)("tsql_right",
                Function(v As Object, n As Long) If(EsNulo(v), DBNull.Value, CObj(Derecha(Convert.ToString(v, Inv), CInt(n)))), True)
        End Sub

        ''' <summary>
        ''' Runs a function body for SQLite; a SQL Server error travels in the message as "#number#text"
        ''' so that the session can give it back with its number.
        ''' </summary>
        Private Function Envolver(f As Func(Of Object)) As Object
            Try
                Return f()
            Catch e As TSqlError
                Throw New Exception("#" & e.Number & "#" & e.Message)
            End Try
        End Function

        Private Function ANumeroDb(v As Object, escala As Integer, truncar As Boolean) As Object
            If EsNulo(v) Then Return DBNull.Value
            Dim d As Decimal
            If truncar Then
                d = ATruncado(v)
            Else
                d = ADecimal(v)
                If escala >= 0 Then d = Math.Round(d, Math.Min(28, escala), MidpointRounding.AwayFromZero)
            End If
            Return ADb(d)
        End Function

        Private Function ATextoDb(v As Object, tipo As Long, escala As Long, largo As Long, fijo As Long, estilo As Long) As Object
            If EsNulo(v) Then Return DBNull.Value
            Dim origen As TypeInfo = Nothing
            If tipo >= 0 Then origen = New TypeInfo(CType(CInt(tipo), SqlType), 38, CInt(escala))
            Dim s As String = ATexto(v, origen, CInt(estilo))
            If largo > 0 AndAlso s.Length > largo Then s = s.Substring(0, CInt(largo))
            If fijo <> 0 AndAlso largo > 0 Then s = s.PadRight(CInt(largo))
            Return s
        End Function

        ''' <summary>T-SQL "+": joins two texts, otherwise adds numbers.</summary>
        Private Function Sumar(a As Object, b As Object) As Object
            If EsNulo(a) OrElse EsNulo(b) Then Return DBNull.Value
            If TypeOf a Is String AndAlso TypeOf b Is String Then Return CStr(a) & CStr(b)
            If TypeOf a Is Long AndAlso TypeOf b Is Long Then Return CLng(a) + CLng(b)
            Return ADb(ADecimal(a) + ADecimal(b))
        End Function

        Private Function Redondear(v As Object, n As Integer) As Object
            If EsNulo(v) Then Return DBNull.Value
            Dim d As Decimal = ADecimal(v)
            If n >= 0 Then
                d = Math.Round(d, Math.Min(28, n), MidpointRounding.AwayFromZero)
            Else
                Dim f As Decimal = CDec(Math.Pow(10, -n))
                d = Math.Round(d / f, MidpointRounding.AwayFromZero) * f
            End If
            If TypeOf v Is Long Then Return CLng(d)
            Return CDbl(d)
        End Function

        Private Function Derecha(s As String, n As Integer) As String
            If n <= 0 Then Return ""
            If n >= s.Length Then Return s
            Return s.Substring(s.Length - n)
        End Function

    End Module

End Namespace
