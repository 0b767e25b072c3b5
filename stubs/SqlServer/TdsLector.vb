' Part of the stand-in for Microsoft SQL Server (see Program.vb): reads the body of a TDS
' request (LOGIN7, SQL batch, RPC with typed parameters, transaction-manager request).

Public Class TdsLector

    Private ReadOnly d As Byte()
    Public Pos As Integer

    Public Sub New(datos As Byte())
        d = datos
    End Sub

    Public ReadOnly Property Quedan As Integer
        Get
            Return d.Length - Pos
        End Get
    End Property

    Public Function Siguiente() As Byte
        Return d(Pos)
    End Function

    Public Function B() As Byte
        Pos += 1
        Return d(Pos - 1)
    End Function

    Public Function U16() As Integer
        Dim v = BitConverter.ToUInt16(d, Pos)
        Pos += 2
        Return v
    End Function

    Public Function I32() As Integer
        Dim v = BitConverter.ToInt32(d, Pos)
        Pos += 4
        Return v
    End Function

    Public Function I64() As Long
        Dim v = BitConverter.ToInt64(d, Pos)
        Pos += 8
        Return v
    End Function

    Public Function Raw(n As Integer) As Byte()
        Dim v(n - 1) As Byte
        Array.Copy(d, Pos, v, 0, n)
        Pos += n
        Return v
    End Function

    Public Function Ucs2(caracteres As Integer) As String
        Dim s = Encoding.Unicode.GetString(d, Pos, caracteres * 2)
        Pos += caracteres * 2
        Return s
    End Function

    Public Function BVarChar() As String
        Return Ucs2(B())
    End Function

    ' ALL_HEADERS (TDS 7.2+): total length, then headers; the transaction descriptor is not needed.
    Public Sub SaltarAllHeaders()
        If Quedan >= 4 Then
            Dim total = BitConverter.ToInt32(d, Pos)
            If total >= 4 AndAlso total <= Quedan Then Pos += total
        End If
    End Sub

    ' Text at offset/length (characters) of the LOGIN7 fixed part.
    Public Function TextoLogin(posicion As Integer) As String
        Dim inicio = BitConverter.ToUInt16(d, posicion)
        Dim largo = BitConverter.ToUInt16(d, posicion + 2)
        Return Encoding.Unicode.GetString(d, inicio, largo * 2)
    End Function

    ' ---- RPC parameter: TYPE_INFO and value ----

    Private Shared ReadOnly Cp1252 As Encoding = Encoding.GetEncoding(1252)

    Public Function ValorParametro() As Object
        Dim tipo = B()
        Select Case tipo
            ' fixed length
            Case &H1F : Return DBNull.Value
            Case &H30 : Return CInt(B())
            Case &H32 : Return B() <> 0
            Case &H34 : Return CInt(BitConverter.ToInt16(Raw(2), 0))
            Case &H38 : Return I32()
            Case &H7F : Return I64()
            Case &H3B : Return CDbl(BitConverter.ToSingle(Raw(4), 0))
            Case &H3E : Return BitConverter.ToDouble(Raw(8), 0)
            Case &H3C : Return Money(8, Raw(8))
            Case &H7A : Return Money(4, Raw(4))
            Case &H3D : Return Fecha(8, Raw(8))
            Case &H3A : Return Fecha(4, Raw(4))
            ' byte length
            Case &H26, &H68, &H6D, &H6E, &H6F
                B()
                Dim n = B()
                If n = 0 Then Return DBNull.Value
                Dim v = Raw(n)
                Select Case tipo
                    Case &H26
                        Select Case n
                            Case 1 : Return CInt(v(0))
                            Case 2 : Return CInt(BitConverter.ToInt16(v, 0))
                            Case 4 : Return BitConverter.ToInt32(v, 0)
                            Case Else : Return BitConverter.ToInt64(v, 0)
                        End Select
                    Case &H68 : Return v(0) <> 0
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(v, 0)), BitConverter.ToDouble(v, 0))
                    Case &H6E : Return Money(n, v)
                    Case Else : Return Fecha(n, v)
                End Select
            Case &H6A, &H6C, &H37, &H3F
                B()
                B()
                Dim escala = B()
                Dim n = B()
                If n = 0 Then Return DBNull.Value
                Dim signo = B()
                Dim magnitud = Raw(n - 1)
                ReDim Preserve magnitud(magnitud.Length)   ' unsigned
                Dim v = CDec(New BigInteger(magnitud))
                v = v / CDec(Math.Pow(10, escala))
                v = Decimal.Round(v, escala)
                Return If(signo = 0, -v, v)
            ' unsigned short length
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD
                Dim maximo = U16()
                Dim texto = tipo <> &HA5 AndAlso tipo <> &HAD
                If texto Then Raw(5)
                Dim datos As Byte()
                If maximo = &HFFFF Then
                    datos = Plp()
                Else
                    Dim n = U16()
                    datos = If(n = &HFFFF, Nothing, Raw(n))
                End If
                If datos Is Nothing Then Return DBNull.Value
                If Not texto Then Return datos
                Return If(tipo = &HE7 OrElse tipo = &HEF, Encoding.Unicode.GetString(datos), Cp1252.GetString(datos))
            ' long length: TEXT, NTEXT, IMAGE
            Case &H23, &H63, &H22
                I32()
                If tipo <> &H22 Then Raw(5)
                Dim n = I32()
                If n = -1 Then Return DBNull.Value
                Dim datos = Raw(n)
                Select Case tipo
                    Case &H22 : Return datos
                    Case &H63 : Return Encoding.Unicode.GetString(datos)
                    Case Else : Return Cp1252.GetString(datos)
                End Select
        End Select
        Throw New NotSupportedException("Tipo de parámetro TDS no soportado: 0x" & tipo.ToString("X2"))
    End Function

    Private Function Plp() As Byte()
        Dim total = I64()
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(d, Pos, n)
            Pos += n
        Loop
        Return ms.ToArray()
    End Function

    Private Shared Function Money(n As Integer, v As Byte()) As Decimal
        If n = 4 Then Return BitConverter.ToInt32(v, 0) / 10000D
        Dim alto = CLng(BitConverter.ToInt32(v, 0))
        Dim bajo = CLng(BitConverter.ToUInt32(v, 4))
        Return ((alto << 32) Or bajo) / 10000D
    End Function

    Private Shared Function Fecha(n As Integer, v As Byte()) As Date
        Dim base As New Date(1900, 1, 1)
        If n = 4 Then Return base.AddDays(BitConverter.ToUInt16(v, 0)).AddMinutes(BitConverter.ToUInt16(v, 2))
        Dim dias = BitConverter.ToInt32(v, 0)
        Dim tics = BitConverter.ToUInt32(v, 4)
        Return base.AddDays(dias).AddTicks(CLng(Math.Round(tics * 10000000.0 / 300.0 / 10000.0)) * 10000L)
    End Function

End Class
