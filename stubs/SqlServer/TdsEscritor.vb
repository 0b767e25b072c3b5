' Part of the stand-in for Microsoft SQL Server (see Program.vb): builds the token stream
' of a TDS reply (COLMETADATA, ROW, DONE, ERROR, ENVCHANGE, LOGINACK ...).

Public Class TdsEscritor

    Public Const DONE_FINAL As UShort = &H0
    Public Const DONE_MORE As UShort = &H1
    Public Const DONE_ERROR As UShort = &H2
    Public Const DONE_COUNT As UShort = &H10
    Public Const DONE_ATTN As UShort = &H20

    ' SQL_Latin1_General_CP1_CI_AS (code page 1252)
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Base1900 As New Date(1900, 1, 1)

    Private ReadOnly ms As New MemoryStream()
    Private ReadOnly w As New BinaryWriter(ms)

    Public Function Bytes() As Byte()
        w.Flush()
        Return ms.ToArray()
    End Function

    Public Sub B(v As Integer)
        w.Write(CByte(v And &HFF))
    End Sub

    Public Sub U16(v As Integer)
        w.Write(CUShort(v And &HFFFF))
    End Sub

    Public Sub I32(v As Integer)
        w.Write(v)
    End Sub

    Public Sub I64(v As Long)
        w.Write(v)
    End Sub

    Public Sub Raw(v As Byte())
        w.Write(v)
    End Sub

    Public Sub BVarChar(s As String)
        B(s.Length)
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub UsVarChar(s As String)
        U16(s.Length)
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Shared Function LargoBVarChar(s As String) As Integer
        Return 1 + 2 * s.Length
    End Function

    ' ---- tokens ----

    Public Sub EnvChangeTexto(tipo As Integer, nuevo As String, viejo As String)
        B(&HE3)
        U16(1 + LargoBVarChar(nuevo) + LargoBVarChar(viejo))
        B(tipo)
        BVarChar(nuevo)
        BVarChar(viejo)
    End Sub

    Public Sub EnvChangeCollation()
        B(&HE3)
        U16(1 + 1 + Collation.Length + 1)
        B(7)
        B(Collation.Length)
        Raw(Collation)
        B(0)
    End Sub

    ' tipo 8 begin (nuevo = id), 9 commit y 10 rollback (viejo = id)
    Public Sub EnvChangeTransaccion(tipo As Integer, nuevo As Long, viejo As Long)
        Dim largo = 1 + 1 + If(nuevo <> 0, 8, 0) + 1 + If(viejo <> 0, 8, 0)
        B(&HE3)
        U16(largo)
        B(tipo)
        If nuevo <> 0 Then B(8) : I64(nuevo) Else B(0)
        If viejo <> 0 Then B(8) : I64(viejo) Else B(0)
    End Sub

    Public Sub LoginAck(versionTds As UInteger)
        Dim nombre = "Microsoft SQL Server"
        B(&HAD)
        U16(1 + 4 + LargoBVarChar(nombre) + 4)
        B(1)
        B(CInt(versionTds >> 24)) : B(CInt(versionTds >> 16)) : B(CInt(versionTds >> 8)) : B(CInt(versionTds))
        BVarChar(nombre)
        B(11) : B(0) : B(&HC) : B(&H38)   ' 11.0.3128
    End Sub

    Public Sub ErrorSql(numero As Integer, mensaje As String)
        Dim servidor = "SqlServer"
        B(&HAA)
        U16(4 + 1 + 1 + 2 + 2 * mensaje.Length + LargoBVarChar(servidor) + LargoBVarChar("") + 4)
        I32(numero)
        B(1)
        B(16)
        UsVarChar(mensaje)
        BVarChar(servidor)
        BVarChar("")
        I32(1)
    End Sub

    ' DONE (&HFD), DONEPROC (&HFE), DONEINPROC (&HFF)
    Public Sub Done(token As Integer, estado As Integer, comando As Integer, filas As Long)
        B(token)
        U16(estado)
        U16(comando)
        I64(filas)
    End Sub

    Public Sub ReturnStatus(valor As Integer)
        B(&H79)
        I32(valor)
    End Sub

    ' RETURNVALUE of an output int parameter
    Public Sub ReturnValueInt(nombre As String, valor As Integer)
        B(&HAC)
        U16(0)
        BVarChar(nombre)
        B(1)
        I32(0)
        U16(&H1)
        B(&H26) : B(4)
        B(4) : I32(valor)
    End Sub

    ' ---- result sets ----

    Private Enum Forma
        IntN
        BitN
        DecimalN
        FltN
        MoneyN
        DateTimeN
        VarChar
        NVarChar
        VarBinary
    End Enum

    Private Class Formato
        Public Forma As Forma
        Public Largo As Integer      ' bytes of the fixed-length value, or declared max length
        Public Plp As Boolean        ' (max) column: partially length-prefixed values
        Public Precision As Byte
        Public Scale As Byte
    End Class

    Private Shared ReadOnly Cp1252 As Encoding = Encoding.GetEncoding(1252)

    Private Shared Function TextoABytes(f As Formato, v As Object) As Byte()
        Dim s = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
        If f.Forma = Forma.NVarChar Then Return Encoding.Unicode.GetBytes(s)
        Return Cp1252.GetBytes(s)
    End Function

    Private Shared Function FormatoDe(c As Engine.Column, filas As IList(Of Object()), indice As Integer) As Formato
        Dim f As New Formato()
        Select Case c.Type
            Case Engine.SqlType.Int : f.Forma = Forma.IntN : f.Largo = 4
            Case Engine.SqlType.BigInt : f.Forma = Forma.IntN : f.Largo = 8
            Case Engine.SqlType.SmallInt : f.Forma = Forma.IntN : f.Largo = 2
            Case Engine.SqlType.TinyInt : f.Forma = Forma.IntN : f.Largo = 1
            Case Engine.SqlType.Bit : f.Forma = Forma.BitN : f.Largo = 1
            Case Engine.SqlType.Decimal
                f.Forma = Forma.DecimalN : f.Largo = 17
                f.Precision = If(c.Precision = 0, CByte(18), c.Precision)
                f.Scale = Math.Min(c.Scale, f.Precision)
            Case Engine.SqlType.Float : f.Forma = Forma.FltN : f.Largo = 8
            Case Engine.SqlType.Money : f.Forma = Forma.MoneyN : f.Largo = 8
            Case Engine.SqlType.DateTime : f.Forma = Forma.DateTimeN : f.Largo = 8
            Case Engine.SqlType.NVarChar : f.Forma = Forma.NVarChar
            Case Engine.SqlType.VarBinary : f.Forma = Forma.VarBinary
            Case Else : f.Forma = Forma.VarChar   ' VarChar, Text
        End Select
        If f.Forma = Forma.VarChar OrElse f.Forma = Forma.NVarChar OrElse f.Forma = Forma.VarBinary Then
            Dim unidad = If(f.Forma = Forma.NVarChar, 2, 1)
            Dim largo = If(c.Length > 0, c.Length * unidad, 8000)
            If c.Type = Engine.SqlType.Text Then largo = Integer.MaxValue
            For Each fila In filas
                Dim v = fila(indice)
                If v Is Nothing OrElse v Is DBNull.Value Then Continue For
                Dim n = If(f.Forma = Forma.VarBinary, CType(v, Byte()).Length, TextoABytes(f, v).Length)
                If n > largo Then largo = n
            Next
            f.Plp = largo > 8000
            f.Largo = If(f.Plp, &HFFFF, Math.Max(largo, unidad))
        End If
        Return f
    End Function

    Public Sub ResultSet(columnas As IList(Of Engine.Column), filas As IList(Of Object()))
        If filas Is Nothing Then filas = New List(Of Object())
        Dim formatos As New List(Of Formato)
        For i = 0 To columnas.Count - 1
            formatos.Add(FormatoDe(columnas(i), filas, i))
        Next

        B(&H81)
        U16(columnas.Count)
        For i = 0 To columnas.Count - 1
            Dim c = columnas(i)
            Dim f = formatos(i)
            I32(0)                                   ' UserType
            U16(If(c.Nullable, &H1, 0) Or &H8)       ' flags: nullable, updateable unknown
            Select Case f.Forma
                Case Forma.IntN : B(&H26) : B(f.Largo)
                Case Forma.BitN : B(&H68) : B(1)
                Case Forma.DecimalN : B(&H6A) : B(17) : B(f.Precision) : B(f.Scale)
                Case Forma.FltN : B(&H6D) : B(8)
                Case Forma.MoneyN : B(&H6E) : B(8)
                Case Forma.DateTimeN : B(&H6F) : B(8)
                Case Forma.VarChar : B(&HA7) : U16(f.Largo) : Raw(Collation)
                Case Forma.NVarChar : B(&HE7) : U16(f.Largo) : Raw(Collation)
                Case Forma.VarBinary : B(&HA5) : U16(f.Largo)
            End Select
            BVarChar(If(c.Name, ""))
        Next

        For Each fila In filas
            B(&HD1)
            For i = 0 To columnas.Count - 1
                Valor(formatos(i), fila(i))
            Next
        Next
    End Sub

    Private Sub Valor(f As Formato, v As Object)
        Dim nulo = v Is Nothing OrElse v Is DBNull.Value
        Select Case f.Forma
            Case Forma.IntN, Forma.BitN, Forma.DecimalN, Forma.FltN, Forma.MoneyN, Forma.DateTimeN
                If nulo Then B(0) : Return
        End Select
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Select Case f.Forma
            Case Forma.IntN
                B(f.Largo)
                Select Case f.Largo
                    Case 1 : B(Convert.ToByte(v))
                    Case 2 : w.Write(Convert.ToInt16(v))
                    Case 4 : w.Write(Convert.ToInt32(v))
                    Case Else : w.Write(Convert.ToInt64(v))
                End Select
            Case Forma.BitN
                B(1) : B(If(Convert.ToBoolean(v), 1, 0))
            Case Forma.FltN
                B(8) : w.Write(Convert.ToDouble(v, inv))
            Case Forma.MoneyN
                Dim m = CLng(Decimal.Round(Convert.ToDecimal(v, inv) * 10000D))
                B(8) : I32(CInt(m >> 32)) : w.Write(CUInt(m And &HFFFFFFFFL))
            Case Forma.DateTimeN
                Dim d = Convert.ToDateTime(v, inv)
                Dim dias = CInt((d.Date - Base1900).TotalDays)
                Dim tics = CLng(Math.Round(d.TimeOfDay.Ticks / 10000000.0 * 300.0))
                If tics >= 300L * 86400L Then dias += 1 : tics = 0
                B(8) : I32(dias) : w.Write(CUInt(tics))
            Case Forma.DecimalN
                Dim d = Decimal.Round(Convert.ToDecimal(v, inv), f.Scale, MidpointRounding.AwayFromZero)
                Dim entero = New BigInteger(Math.Abs(d) * CDec(Math.Pow(10, f.Scale)))
                Dim n = If(f.Precision <= 9, 4, If(f.Precision <= 19, 8, If(f.Precision <= 28, 12, 16)))
                Dim magnitud = entero.ToByteArray()
                If magnitud.Length > n AndAlso magnitud(magnitud.Length - 1) = 0 Then Array.Resize(magnitud, magnitud.Length - 1)
                If magnitud.Length > n Then n = 16
                Dim datos(n - 1) As Byte
                Array.Copy(magnitud, datos, Math.Min(n, magnitud.Length))
                B(n + 1) : B(If(d < 0, 0, 1)) : Raw(datos)
            Case Else
                Dim datos As Byte() = Nothing
                If Not nulo Then datos = If(f.Forma = Forma.VarBinary, CType(v, Byte()), TextoABytes(f, v))
                If f.Plp Then
                    If nulo Then I64(-1) : Return
                    I64(datos.Length)
                    If datos.Length > 0 Then I32(datos.Length) : Raw(datos)
                    I32(0)
                Else
                    If nulo Then U16(&HFFFF) : Return
                    U16(datos.Length) : Raw(datos)
                End If
        End Select
    End Sub

End Class
