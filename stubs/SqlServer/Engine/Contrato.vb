' Stands in for the SQL Server engine: the types that the TDS side and the engine share.
Namespace Engine

    ''' <summary>A parameter of an sp_executesql call: Name "@X", Value DBNull.Value for NULL.</summary>
    Public Class Parameter
        Public Name As String
        Public Value As Object
    End Class

    Public Enum SqlType
        Int
        BigInt
        SmallInt
        TinyInt
        Bit
        [Decimal]
        Float
        Money
        DateTime
        VarChar
        NVarChar
        Text
        VarBinary
    End Enum

    Public Class Column
        Public Name As String
        Public Type As SqlType
        Public Precision As Byte
        Public Scale As Byte
        Public Length As Integer
        Public Nullable As Boolean = True
    End Class

    Public Class StatementResult
        ''' <summary>Nothing when the statement returns no result set.</summary>
        Public Columns As IList(Of Column)
        ''' <summary>DBNull.Value for NULL; values typed per column.</summary>
        Public Rows As IList(Of Object())
        ''' <summary>-1 when not applicable.</summary>
        Public RowsAffected As Integer = -1
        ''' <summary>0 when ok.</summary>
        Public ErrorNumber As Integer
        ''' <summary>Nothing when ok; an error is the last result of a batch.</summary>
        Public ErrorMessage As String
    End Class

    ''' <summary>A SQL Server error: its number and message.</summary>
    Friend Class TSqlError
        Inherits Exception
        Public ReadOnly Number As Integer
        Public Sub New(number As Integer, message As String)
            MyBase.New(message)
            Me.Number = number
        End Sub
    End Class

    ''' <summary>The SQL Server type of a column, variable or expression.</summary>
    Friend Class TypeInfo
        Public Kind As SqlType
        Public Precision As Integer
        Public Scale As Integer
        Public Length As Integer
        ''' <summary>CHAR/NCHAR: values are padded with spaces to Length.</summary>
        Public Fixed As Boolean

        Public Sub New(kind As SqlType, Optional precision As Integer = 0, Optional scale As Integer = 0, Optional length As Integer = 0, Optional fixed As Boolean = False)
            Me.Kind = kind
            Me.Precision = precision
            Me.Scale = scale
            Me.Length = length
            Me.Fixed = fixed
        End Sub

        Public ReadOnly Property IsString As Boolean
            Get
                Return Kind = SqlType.VarChar OrElse Kind = SqlType.NVarChar OrElse Kind = SqlType.Text
            End Get
        End Property

        Public ReadOnly Property IsNumber As Boolean
            Get
                Select Case Kind
                    Case SqlType.Int, SqlType.BigInt, SqlType.SmallInt, SqlType.TinyInt, SqlType.Bit, SqlType.Decimal, SqlType.Float, SqlType.Money
                        Return True
                End Select
                Return False
            End Get
        End Property

        Public ReadOnly Property IsInteger As Boolean
            Get
                Select Case Kind
                    Case SqlType.Int, SqlType.BigInt, SqlType.SmallInt, SqlType.TinyInt, SqlType.Bit
                        Return True
                End Select
                Return False
            End Get
        End Property

        ''' <summary>Precision and scale as SQL Server sees the type in decimal arithmetic.</summary>
        Public Function DecimalPrecision() As Integer
            Select Case Kind
                Case SqlType.Int : Return 10
                Case SqlType.BigInt : Return 19
                Case SqlType.SmallInt : Return 5
                Case SqlType.TinyInt : Return 3
                Case SqlType.Bit : Return 1
                Case SqlType.Money : Return 19
            End Select
            Return If(Precision = 0, 18, Precision)
        End Function

        Public Function DecimalScale() As Integer
            If IsInteger Then Return 0
            If Kind = SqlType.Money Then Return 4
            Return Scale
        End Function

        ''' <summary>SQL Server's data type precedence: the higher wins in an expression.</summary>
        Public Function Rank() As Integer
            Select Case Kind
                Case SqlType.DateTime : Return 20
                Case SqlType.Float : Return 19
                Case SqlType.Decimal : Return 18
                Case SqlType.Money : Return 17
                Case SqlType.BigInt : Return 16
                Case SqlType.Int : Return 15
                Case SqlType.SmallInt : Return 14
                Case SqlType.TinyInt : Return 13
                Case SqlType.Bit : Return 12
                Case SqlType.Text : Return 10
                Case SqlType.NVarChar : Return 8
                Case SqlType.VarChar : Return 6
                Case SqlType.VarBinary : Return 4
            End Select
            Return 0
        End Function

        Public Function ToColumn(name As String) As Column
            Dim c As New Column With {.Name = name, .Type = Kind}
            Select Case Kind
                Case SqlType.Decimal
                    c.Precision = CByte(Math.Min(38, Math.Max(1, DecimalPrecision())))
                    ' .NET decimals hold at most 28 digits after the point.
                    c.Scale = CByte(Math.Min(28, Math.Min(c.Precision, Math.Max(0, Scale))))
                Case SqlType.Money
                    c.Precision = 19 : c.Scale = 4
                Case SqlType.VarChar, SqlType.NVarChar, SqlType.VarBinary
                    c.Length = If(Length <= 0, 8000, Math.Min(Length, 8000))
                Case SqlType.Text
                    c.Length = Integer.MaxValue
            End Select
            Return c
        End Function

        Public Shared Function VarCharOf(length As Integer) As TypeInfo
            Return New TypeInfo(SqlType.VarChar, length:=Math.Max(1, Math.Min(8000, length)))
        End Function

        ''' <summary>Reads a declared type such as NUMERIC(18,2), VARCHAR(50), CHAR(10), DATETIME.</summary>
        Public Shared Function Parse(declared As String) As TypeInfo
            Dim s As String = If(declared, "").Trim().ToUpperInvariant()
            Dim name As String = s
            Dim args As New List(Of String)
            Dim p As Integer = s.IndexOf("("c)
            If p >= 0 Then
                name = s.Substring(0, p).Trim()
                Dim inner As String = s.Substring(p + 1).TrimEnd(")"c, " "c)
                For Each a As String In inner.Split(","c)
                    args.Add(a.Trim())
                Next
            End If
            Return FromName(name, args)
        End Function

        Public Shared Function FromName(name As String, args As IList(Of String)) As TypeInfo
            Dim a0 As Integer = -1, a1 As Integer = -1
            If args.Count > 0 Then
                If args(0) = "MAX" Then a0 = Integer.MaxValue Else Integer.TryParse(args(0), a0)
            End If
            If args.Count > 1 Then Integer.TryParse(args(1), a1)
            Select Case name.ToUpperInvariant()
                Case "INT", "INTEGER" : Return New TypeInfo(SqlType.Int)
                Case "BIGINT" : Return New TypeInfo(SqlType.BigInt)
                Case "SMALLINT" : Return New TypeInfo(SqlType.SmallInt)
                Case "TINYINT" : Return New TypeInfo(SqlType.TinyInt)
                Case "BIT" : Return New TypeInfo(SqlType.Bit)
                Case "NUMERIC", "DECIMAL", "DEC"
                    Return New TypeInfo(SqlType.Decimal, If(a0 > 0, a0, 18), If(a1 > 0, a1, 0))
                Case "MONEY", "SMALLMONEY" : Return New TypeInfo(SqlType.Money, 19, 4)
                Case "FLOAT", "REAL", "DOUBLE" : Return New TypeInfo(SqlType.Float)
                Case "DATETIME", "SMALLDATETIME", "DATE", "DATETIME2" : Return New TypeInfo(SqlType.DateTime)
                Case "VARCHAR", "CHAR", "NVARCHAR", "NCHAR"
                    If a0 = Integer.MaxValue Then Return New TypeInfo(SqlType.Text)
                    Dim kind As SqlType = If(name.StartsWith("N"), SqlType.NVarChar, SqlType.VarChar)
                    Return New TypeInfo(kind, length:=If(a0 > 0, a0, 1), fixed:=name.EndsWith("CHAR") AndAlso Not name.Contains("VAR"))
                Case "TEXT", "NTEXT" : Return New TypeInfo(SqlType.Text)
                Case "IMAGE", "VARBINARY", "BINARY"
                    Return New TypeInfo(SqlType.VarBinary, length:=If(a0 > 0 AndAlso a0 <> Integer.MaxValue, a0, 8000))
            End Select
            Throw New TSqlError(2715, "Column, parameter, or variable: Cannot find data type " & name & ".")
        End Function

        ''' <summary>The declared type written into the SQLite table, which Parse reads back.</summary>
        Public Function Declared() As String
            Select Case Kind
                Case SqlType.Int : Return "INT"
                Case SqlType.BigInt : Return "BIGINT"
                Case SqlType.SmallInt : Return "SMALLINT"
                Case SqlType.TinyInt : Return "TINYINT"
                Case SqlType.Bit : Return "BIT"
                Case SqlType.Decimal : Return "NUMERIC(" & Precision & "," & Scale & ")"
                Case SqlType.Money : Return "MONEY"
                Case SqlType.Float : Return "FLOAT"
                Case SqlType.DateTime : Return "DATETIME"
                Case SqlType.VarChar : Return If(Fixed, "CHAR(", "VARCHAR(") & Length & ")"
                Case SqlType.NVarChar : Return If(Fixed, "NCHAR(", "NVARCHAR(") & Length & ")"
                Case SqlType.Text : Return "TEXT"
                Case SqlType.VarBinary : Return "IMAGE"
            End Select
            Return "TEXT"
        End Function
    End Class

End Namespace
