' Stands in for SQL Server's query processor: turns the T-SQL syntax tree of one statement into
' SQLite SQL, working out the SQL Server type of every expression on the way. Variables and
' parameters become SQLite parameters.
Namespace Engine

    ''' <summary>A translated expression and its SQL Server type (Nothing when unknown, as NULL).</summary>
    Friend Class Ex
        Public Sql As String
        Public Type As TypeInfo
        Public Sub New(sql As String, type As TypeInfo)
            Me.Sql = sql
            Me.Type = type
        End Sub
    End Class

    Friend Class ScopeTable
        Public Name As String
        Public Columns As List(Of ColumnDef)
    End Class

    Friend Class OutCol
        Public Name As String
        Public Type As TypeInfo
    End Class

    ''' <summary>The tables a query can name, and the scope around it (for correlated subqueries).</summary>
    Friend Class Scope
        Public Parent As Scope
        Public Tables As New List(Of ScopeTable)
        ''' <summary>The select list, which ORDER BY may name.</summary>
        Public Outputs As List(Of OutCol)
    End Class

    Friend Class QueryOut
        Public Sql As String
        Public Columns As New List(Of OutCol)
        ''' <summary>The variables of SELECT @v = ..., Nothing for a plain SELECT.</summary>
        Public Assignments As List(Of String)
    End Class

    Friend Class Traductor

        Private ReadOnly _db As Database
        Private ReadOnly _s As Session
        Public ReadOnly Binds As New Dictionary(Of String, Object)
        Private ReadOnly _varParam As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(db As Database, s As Session)
            _db = db
            _s = s
        End Sub

        Private Shared Function Q(name As String) As String
            Return "[" & name.Replace("]", "]]") & "]"
        End Function

        Private Shared Function Literal(s As String) As String
            Return "'" & s.Replace("'", "''") & "'"
        End Function

#Region "Types"

        Public Shared Function TipoDeRef(dt As DataTypeReference, enConversion As Boolean) As TypeInfo
            Dim name As String
            If TypeOf dt Is SqlDataTypeReference Then
                name = CType(dt, SqlDataTypeReference).SqlDataTypeOption.ToString().ToUpperInvariant()
            Else
                name = dt.Name.BaseIdentifier.Value.ToUpperInvariant()
            End If
            Dim args As New List(Of String)
            If TypeOf dt Is ParameterizedDataTypeReference Then
                For Each l As Literal In CType(dt, ParameterizedDataTypeReference).Parameters
                    args.Add(l.Value.ToUpperInvariant())
                Next
            End If
            ' CAST(x AS VARCHAR) is VARCHAR(30); a declared VARCHAR is VARCHAR(1).
            If args.Count = 0 AndAlso enConversion AndAlso (name.EndsWith("CHAR")) Then args.Add("30")
            Return TypeInfo.FromName(name, args)
        End Function

        Private Shared Function IsStr(e As Ex) As Boolean
            Return e.Type IsNot Nothing AndAlso e.Type.IsString
        End Function

        Private Shared Function IsNum(e As Ex) As Boolean
            Return e.Type IsNot Nothing AndAlso e.Type.IsNumber
        End Function

        Private Shared Function IsDate(e As Ex) As Boolean
            Return e.Type IsNot Nothing AndAlso e.Type.Kind = SqlType.DateTime
        End Function

        ''' <summary>The type of the higher precedence, as CASE and UNION give.</summary>
        Private Shared Function Mayor(a As TypeInfo, b As TypeInfo) As TypeInfo
            If a Is Nothing Then Return b
            If b Is Nothing Then Return a
            If a.IsString AndAlso b.IsString Then
                Return New TypeInfo(If(a.Rank() >= b.Rank(), a.Kind, b.Kind), length:=Math.Max(a.Length, b.Length))
            End If
            If a.Kind = SqlType.Decimal AndAlso b.IsNumber AndAlso b.Kind <> SqlType.Float Then
                Dim s As Integer = Math.Max(a.DecimalScale(), b.DecimalScale())
                Dim ent As Integer = Math.Max(a.DecimalPrecision() - a.DecimalScale(), b.DecimalPrecision() - b.DecimalScale())
                Return New TypeInfo(SqlType.Decimal, Math.Min(38, ent + s), s)
            End If
            Return If(a.Rank() >= b.Rank(), a, b)
        End Function

        ''' <summary>The result type of arithmetic, with SQL Server's precision and scale rules.</summary>
        Private Shared Function TipoAritmetico(a As TypeInfo, b As TypeInfo, op As BinaryExpressionType) As TypeInfo
            If a Is Nothing Then Return b
            If b Is Nothing Then Return a
            Dim hi As TypeInfo = If(a.Rank() >= b.Rank(), a, b)
            If hi.Kind = SqlType.DateTime OrElse hi.Kind = SqlType.Float Then Return hi
            If Not hi.IsNumber Then
                If a.IsString AndAlso b.IsString Then Return TypeInfo.VarCharOf(a.Length + b.Length)
                Return hi
            End If
            If a.IsString Then a = b
            If b.IsString Then b = a
            If a.IsInteger AndAlso b.IsInteger Then Return If(a.Rank() >= b.Rank(), a, b)
            If a.Kind = SqlType.Money AndAlso b.Kind = SqlType.Money AndAlso (op = BinaryExpressionType.Add OrElse op = BinaryExpressionType.Subtract) Then Return a
            Dim p1 As Integer = a.DecimalPrecision(), s1 As Integer = a.DecimalScale()
            Dim p2 As Integer = b.DecimalPrecision(), s2 As Integer = b.DecimalScale()
            Dim p, s As Integer
            Select Case op
                Case BinaryExpressionType.Multiply
                    p = p1 + p2 + 1 : s = s1 + s2
                Case BinaryExpressionType.Divide
                    s = Math.Max(6, s1 + p2 + 1) : p = p1 - s1 + s2 + s
                Case Else
                    s = Math.Max(s1, s2) : p = Math.Max(p1 - s1, p2 - s2) + s + 1
            End Select
            If p > 38 Then
                s = Math.Max(38 - (p - s), Math.Min(s, 6))
                p = 38
            End If
            Return New TypeInfo(SqlType.Decimal, p, Math.Max(0, s))
        End Function

#End Region

#Region "Conversions"

        Private Shared Function ADate(e As Ex) As Ex
            If IsDate(e) OrElse e.Sql = "NULL" Then Return e
            Return New Ex("tsql_todate(" & e.Sql & ")", New TypeInfo(SqlType.DateTime))
        End Function

        Private Shared Function ANum(e As Ex, Optional escala As Integer = -1) As Ex
            Return New Ex("tsql_tonum(" & e.Sql & ", " & escala & ", 0)", New TypeInfo(SqlType.Decimal, 38, Math.Max(0, escala)))
        End Function

        Private Shared Function AStr(e As Ex, destino As TypeInfo, estilo As Integer) As Ex
            Dim codigo As Integer = If(e.Type Is Nothing, -1, CInt(e.Type.Kind))
            Dim escala As Integer = If(e.Type Is Nothing, 0, e.Type.DecimalScale())
            Dim largo As Integer = If(destino.Kind = SqlType.Text, 0, destino.Length)
            Return New Ex("tsql_tostr(" & e.Sql & ", " & codigo & ", " & escala & ", " & largo & ", " & If(destino.Fixed, 1, 0) & ", " & estilo & ")", destino)
        End Function

        ''' <summary>CAST and CONVERT.</summary>
        Private Shared Function Convertir(e As Ex, t As TypeInfo, estilo As Integer) As Ex
            Select Case t.Kind
                Case SqlType.VarChar, SqlType.NVarChar, SqlType.Text
                    Return AStr(e, t, estilo)
                Case SqlType.Int, SqlType.BigInt, SqlType.SmallInt, SqlType.TinyInt
                    If e.Type IsNot Nothing AndAlso e.Type.IsInteger Then Return New Ex(e.Sql, t)
                    Return New Ex("tsql_tonum(" & e.Sql & ", 0, 1)", t)
                Case SqlType.Decimal, SqlType.Money
                    Return New Ex("tsql_tonum(" & e.Sql & ", " & t.DecimalScale() & ", 0)", t)
                Case SqlType.Float
                    If IsNum(e) Then Return New Ex("CAST(" & e.Sql & " AS REAL)", t)
                    Return New Ex("CAST(tsql_tonum(" & e.Sql & ", -1, 0) AS REAL)", t)
                Case SqlType.DateTime
                    Return ADate(e)
                Case SqlType.Bit
                    Return New Ex("(tsql_tonum(" & e.Sql & ", -1, 0) <> 0)", t)
            End Select
            Return New Ex(e.Sql, t)
        End Function

        ''' <summary>A value stored into a column: converted as SQL Server converts on INSERT and UPDATE.</summary>
        Private Shared Function ParaColumna(e As Ex, t As TypeInfo) As Ex
            If e.Sql = "NULL" OrElse e.Type Is Nothing Then
                If t.Kind = SqlType.DateTime AndAlso e.Sql <> "NULL" Then Return ADate(e)
                Return e
            End If
            Select Case t.Kind
                Case SqlType.DateTime
                    Return ADate(e)
                Case SqlType.Decimal, SqlType.Money
                    If e.Type.IsInteger OrElse ((e.Type.Kind = SqlType.Decimal OrElse e.Type.Kind = SqlType.Money) AndAlso e.Type.DecimalScale() <= t.DecimalScale()) Then Return e
                    Return Convertir(e, t, 0)
                Case SqlType.Int, SqlType.BigInt, SqlType.SmallInt, SqlType.TinyInt, SqlType.Bit
                    If e.Type.IsInteger Then Return e
                    If t.Kind = SqlType.Bit AndAlso Not e.Type.IsString Then Return Convertir(e, t, 0)
                    If t.Kind = SqlType.Bit Then Return New Ex("(CASE WHEN upper(" & e.Sql & ") = 'TRUE' THEN 1 WHEN upper(" & e.Sql & ") = 'FALSE' THEN 0 ELSE tsql_tonum(" & e.Sql & ", 0, 1) <> 0 END)", t)
                    Return Convertir(e, t, 0)
                Case SqlType.VarChar, SqlType.NVarChar, SqlType.Text
                    If e.Type.IsString Then Return e
                    Return AStr(e, New TypeInfo(t.Kind, length:=If(t.Kind = SqlType.Text, 0, t.Length)), 0)
            End Select
            Return e
        End Function

#End Region

#Region "Queries"

        Public Function Query(qe As QueryExpression, outer As Scope) As QueryOut
            If TypeOf qe Is QueryParenthesisExpression Then Return Query(CType(qe, QueryParenthesisExpression).QueryExpression, outer)
            If TypeOf qe Is QuerySpecification Then Return Especificacion(CType(qe, QuerySpecification), outer)
            If TypeOf qe Is BinaryQueryExpression Then
                Dim b As BinaryQueryExpression = CType(qe, BinaryQueryExpression)
                Dim a As QueryOut = Query(b.FirstQueryExpression, outer)
                Dim c As QueryOut = Query(b.SecondQueryExpression, outer)
                If a.Columns.Count <> c.Columns.Count Then
                    Throw New TSqlError(205, "All queries combined using a UNION, INTERSECT or EXCEPT operator must have an equal number of expressions in their target lists.")
                End If
                Dim op As String = " UNION "
                If b.BinaryQueryExpressionType = BinaryQueryExpressionType.Except Then op = " EXCEPT "
                If b.BinaryQueryExpressionType = BinaryQueryExpressionType.Intersect Then op = " INTERSECT "
                If b.All Then op &= "ALL "
                Dim r As New QueryOut With {.Sql = a.Sql & op & c.Sql}
                For i As Integer = 0 To a.Columns.Count - 1
                    r.Columns.Add(New OutCol With {.Name = a.Columns(i).Name, .Type = Mayor(a.Columns(i).Type, c.Columns(i).Type)})
                Next
                If b.OrderByClause IsNot Nothing Then
                    Dim partes As New List(Of String)
                    For Each o As ExpressionWithSortOrder In b.OrderByClause.OrderByElements
                        Dim pos As Integer = -1
                        If TypeOf o.Expression Is ColumnReferenceExpression Then
                            Dim nombre As String = CType(o.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value
                            pos = r.Columns.FindIndex(Function(x) String.Equals(x.Name, nombre, StringComparison.OrdinalIgnoreCase))
                            If pos < 0 Then Throw New TSqlError(207, "Invalid column name '" & nombre & "'.")
                        ElseIf TypeOf o.Expression Is IntegerLiteral Then
                            pos = CInt(CType(o.Expression, IntegerLiteral).Value) - 1
                        Else
                            Throw New TSqlError(104, "ORDER BY items must appear in the select list if the statement contains a UNION, INTERSECT or EXCEPT operator.")
                        End If
                        Dim t As TypeInfo = r.Columns(pos).Type
                        partes.Add((pos + 1).ToString() & If(t IsNot Nothing AndAlso t.IsString, " COLLATE TSQL", "") & If(o.SortOrder = SortOrder.Descending, " DESC", ""))
                    Next
                    r.Sql &= " ORDER BY " & String.Join(", ", partes)
                End If
                Return r
            End If
            Throw New TSqlError(40000, "Query form not supported: " & qe.GetType().Name)
        End Function

        Private Function Especificacion(qs As QuerySpecification, outer As Scope) As QueryOut
            Dim sc As New Scope With {.Parent = outer}
            Dim desde As String = ""
            If qs.FromClause IsNot Nothing Then
                Dim partes As New List(Of String)
                For Each t As TableReference In qs.FromClause.TableReferences
                    partes.Add(Tabla(t, sc))
                Next
                desde = " FROM " & String.Join(", ", partes)
            End If
            Dim r As New QueryOut
            Dim lista As New List(Of String)
            Dim asignaciones As Integer = 0
            For Each el As SelectElement In qs.SelectElements
                If TypeOf el Is SelectScalarExpression Then
                    Dim ss As SelectScalarExpression = CType(el, SelectScalarExpression)
                    Dim e As Ex = Expr(ss.Expression, sc)
                    Dim nombre As String = ""
                    If ss.ColumnName IsNot Nothing Then
                        nombre = ss.ColumnName.Value
                        lista.Add(e.Sql & " AS " & Q(nombre))
                    Else
                        If TypeOf ss.Expression Is ColumnReferenceExpression Then nombre = CType(ss.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value
                        lista.Add(e.Sql)
                    End If
                    r.Columns.Add(New OutCol With {.Name = nombre, .Type = e.Type})
                ElseIf TypeOf el Is SelectStarExpression Then
                    Dim star As SelectStarExpression = CType(el, SelectStarExpression)
                    Dim calificador As String = Nothing
                    If star.Qualifier IsNot Nothing Then calificador = star.Qualifier.Identifiers.Last().Value
                    Dim alguna As Boolean = False
                    For Each st As ScopeTable In sc.Tables
                        If calificador IsNot Nothing AndAlso Not String.Equals(st.Name, calificador, StringComparison.OrdinalIgnoreCase) Then Continue For
                        alguna = True
                        For Each c As ColumnDef In st.Columns
                            lista.Add(Q(st.Name) & "." & Q(c.Name))
                            r.Columns.Add(New OutCol With {.Name = c.Name, .Type = c.Type})
                        Next
                    Next
                    If Not alguna Then
                        If calificador IsNot Nothing Then Throw New TSqlError(4104, "The multi-part identifier """ & calificador & """ could not be bound.")
                        Throw New TSqlError(263, "Must specify table to select from.")
                    End If
                ElseIf TypeOf el Is SelectSetVariable Then
                    Dim sv As SelectSetVariable = CType(el, SelectSetVariable)
                    Dim e As Ex = Expr(sv.Expression, sc)
                    If sv.AssignmentKind <> AssignmentKind.Equals Then
                        e = Aritmetica(New Ex(Variable(sv.Variable.Name).Sql, _s.TipoDeVariable(sv.Variable.Name)), e, AsignacionAOperador(sv.AssignmentKind))
                    End If
                    lista.Add(e.Sql)
                    r.Columns.Add(New OutCol With {.Name = "", .Type = e.Type})
                    If r.Assignments Is Nothing Then r.Assignments = New List(Of String)
                    r.Assignments.Add(sv.Variable.Name)
                    asignaciones += 1
                End If
            Next
            If asignaciones > 0 AndAlso asignaciones <> qs.SelectElements.Count Then
                Throw New TSqlError(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.")
            End If
            Dim sql As New StringBuilder("SELECT ")
            If qs.UniqueRowFilter = UniqueRowFilter.Distinct Then sql.Append("DISTINCT ")
            sql.Append(String.Join(", ", lista))
            sql.Append(desde)
            If qs.WhereClause IsNot Nothing AndAlso qs.WhereClause.SearchCondition IsNot Nothing Then sql.Append(" WHERE " & Pred(qs.WhereClause.SearchCondition, sc))
            If qs.GroupByClause IsNot Nothing Then
                Dim g As New List(Of String)
                For Each gs As GroupingSpecification In qs.GroupByClause.GroupingSpecifications
                    If Not TypeOf gs Is ExpressionGroupingSpecification Then Throw New TSqlError(40000, "GROUP BY form not supported.")
                    g.Add(Expr(CType(gs, ExpressionGroupingSpecification).Expression, sc).Sql)
                Next
                sql.Append(" GROUP BY " & String.Join(", ", g))
            End If
            If qs.HavingClause IsNot Nothing Then sql.Append(" HAVING " & Pred(qs.HavingClause.SearchCondition, sc))
            If qs.OrderByClause IsNot Nothing Then
                sc.Outputs = r.Columns
                Dim o As New List(Of String)
                For Each el As ExpressionWithSortOrder In qs.OrderByClause.OrderByElements
                    Dim e As Ex = Nothing
                    If TypeOf el.Expression Is ColumnReferenceExpression Then
                        Dim ids As IList(Of Identifier) = CType(el.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers
                        If ids.Count = 1 Then
                            Dim oc As OutCol = r.Columns.FirstOrDefault(Function(x) String.Equals(x.Name, ids(0).Value, StringComparison.OrdinalIgnoreCase))
                            If oc IsNot Nothing Then e = New Ex(Q(oc.Name), oc.Type)
                        End If
                    End If
                    If e Is Nothing AndAlso TypeOf el.Expression Is IntegerLiteral Then
                        Dim pos As Integer = CInt(CType(el.Expression, IntegerLiteral).Value)
                        e = New Ex(pos.ToString(), If(pos >= 1 AndAlso pos <= r.Columns.Count, r.Columns(pos - 1).Type, Nothing))
                        o.Add(e.Sql & If(el.SortOrder = SortOrder.Descending, " DESC", ""))
                        Continue For
                    End If
                    If e Is Nothing Then e = Expr(el.Expression, sc)
                    o.Add(e.Sql & If(IsStr(e), " COLLATE TSQL", "") & If(el.SortOrder = SortOrder.Descending, " DESC", ""))
                Next
                sql.Append(" ORDER BY " & String.Join(", ", o))
            End If
            If qs.TopRowFilter IsNot Nothing Then
                If qs.TopRowFilter.Percent Then Throw New TSqlError(40000, "TOP PERCENT not supported.")
                sql.Append(" LIMIT " & Expr(qs.TopRowFilter.Expression, sc).Sql)
            End If
            r.Sql = sql.ToString()
            Return r
        End Function

        Private Function Tabla(t As TableReference, sc As Scope) As String
            If TypeOf t Is NamedTableReference Then
                Dim n As NamedTableReference = CType(t, NamedTableReference)
                Dim def As TableDef = BuscarTabla(n.SchemaObject)
                Dim nombre As String = If(n.Alias IsNot Nothing, n.Alias.Value, def.Name)
                sc.Tables.Add(New ScopeTable With {.Name = nombre, .Columns = def.Columns})
                Return Q(def.Name) & If(n.Alias IsNot Nothing, " AS " & Q(n.Alias.Value), "")
            End If
            If TypeOf t Is QualifiedJoin Then
                Dim j As QualifiedJoin = CType(t, QualifiedJoin)
                Dim a As String = Tabla(j.FirstTableReference, sc)
                Dim b As String = Tabla(j.SecondTableReference, sc)
                Dim tipo As String = " INNER JOIN "
                Select Case j.QualifiedJoinType
                    Case QualifiedJoinType.LeftOuter : tipo = " LEFT JOIN "
                    Case QualifiedJoinType.RightOuter : tipo = " RIGHT JOIN "
                    Case QualifiedJoinType.FullOuter : tipo = " FULL JOIN "
                End Select
                Return a & tipo & b & " ON " & Pred(j.SearchCondition, sc)
            End If
            If TypeOf t Is UnqualifiedJoin Then
                Dim j As UnqualifiedJoin = CType(t, UnqualifiedJoin)
                If j.UnqualifiedJoinType <> UnqualifiedJoinType.CrossJoin Then Throw New TSqlError(40000, "APPLY not supported.")
                Return Tabla(j.FirstTableReference, sc) & " CROSS JOIN " & Tabla(j.SecondTableReference, sc)
            End If
            If TypeOf t Is JoinParenthesisTableReference Then
                Return "(" & Tabla(CType(t, JoinParenthesisTableReference).Join, sc) & ")"
            End If
            If TypeOf t Is QueryDerivedTable Then
                Dim d As QueryDerivedTable = CType(t, QueryDerivedTable)
                Dim qo As QueryOut = Query(d.QueryExpression, sc.Parent)
                Dim cols As New List(Of ColumnDef)
                For Each c As OutCol In qo.Columns
                    cols.Add(New ColumnDef With {.Name = c.Name, .Type = c.Type})
                Next
                sc.Tables.Add(New ScopeTable With {.Name = d.Alias.Value, .Columns = cols})
                Return "(" & qo.Sql & ") AS " & Q(d.Alias.Value)
            End If
            Throw New TSqlError(40000, "Table source not supported: " & t.GetType().Name)
        End Function

        Private Function BuscarTabla(n As SchemaObjectName) As TableDef
            Dim nombre As String = n.BaseIdentifier.Value
            Dim def As TableDef = _db.FindTable(nombre)
            If def Is Nothing Then Throw New TSqlError(208, "Invalid object name '" & nombre & "'.")
            Return def
        End Function

#End Region

#Region "Expressions"

        Public Function Variable(name As String) As Ex
            Dim tipo As TypeInfo = _s.TipoDeVariable(name)
            Dim p As String = Nothing
            If Not _varParam.TryGetValue(name, p) Then
                p = "@p" & _varParam.Count
                _varParam(name) = p
                Binds(p) = Valores.ADb(_s.ValorDeVariable(name))
            End If
            Return New Ex(p, tipo)
        End Function

        Private Function Columna(c As ColumnReferenceExpression, sc As Scope) As Ex
            If c.ColumnType = ColumnType.Wildcard Then Return New Ex("*", Nothing)
            Dim ids As IList(Of Identifier) = c.MultiPartIdentifier.Identifiers
            Dim col As String = ids(ids.Count - 1).Value
            Dim calificador As String = If(ids.Count >= 2, ids(ids.Count - 2).Value, Nothing)
            Dim s As Scope = sc
            While s IsNot Nothing
                Dim hallada As ColumnDef = Nothing
                Dim tabla As ScopeTable = Nothing
                Dim veces As Integer = 0
                For Each st As ScopeTable In s.Tables
                    If calificador IsNot Nothing AndAlso Not String.Equals(st.Name, calificador, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim cd As ColumnDef = st.Columns.FirstOrDefault(Function(x) String.Equals(x.Name, col, StringComparison.OrdinalIgnoreCase))
                    If cd IsNot Nothing Then
                        veces += 1
                        hallada = cd
                        tabla = st
                    ElseIf calificador IsNot Nothing Then
                        Throw New TSqlError(207, "Invalid column name '" & col & "'.")
                    End If
                Next
                If veces > 1 Then Throw New TSqlError(209, "Ambiguous column name '" & col & "'.")
                If veces = 1 Then Return New Ex(Q(tabla.Name) & "." & Q(hallada.Name), hallada.Type)
                If calificador Is Nothing AndAlso s.Outputs IsNot Nothing Then
                    Dim oc As OutCol = s.Outputs.FirstOrDefault(Function(x) String.Equals(x.Name, col, StringComparison.OrdinalIgnoreCase))
                    If oc IsNot Nothing Then Return New Ex(Q(oc.Name), oc.Type)
                End If
                s = s.Parent
            End While
            If calificador IsNot Nothing Then
                Throw New TSqlError(4104, "The multi-part identifier """ & String.Join(".", ids.Select(Function(x) x.Value)) & """ could not be bound.")
            End If
            Throw New TSqlError(207, "Invalid column name '" & col & "'.")
        End Function

        Public Function Expr(e As ScalarExpression, sc As Scope) As Ex
            If TypeOf e Is ColumnReferenceExpression Then Return Columna(CType(e, ColumnReferenceExpression), sc)
            If TypeOf e Is VariableReference Then Return Variable(CType(e, VariableReference).Name)
            If TypeOf e Is GlobalVariableExpression Then Return VariableGlobal(CType(e, GlobalVariableExpression).Name)
            If TypeOf e Is NullLiteral Then Return New Ex("NULL", Nothing)
            If TypeOf e Is StringLiteral Then
                Dim v As String = CType(e, StringLiteral).Value
                Return New Ex(Literal(v), New TypeInfo(If(CType(e, StringLiteral).IsNational, SqlType.NVarChar, SqlType.VarChar), length:=Math.Max(1, v.Length)))
            End If
            If TypeOf e Is IntegerLiteral Then
                Dim v As String = CType(e, IntegerLiteral).Value
                Dim l As Long
                If Long.TryParse(v, l) Then
                    Return New Ex(l.ToString(CultureInfo.InvariantCulture), New TypeInfo(If(l >= Integer.MinValue AndAlso l <= Integer.MaxValue, SqlType.Int, SqlType.BigInt)))
                End If
                Return New Ex(v, New TypeInfo(SqlType.Decimal, 38, 0))
            End If
            If TypeOf e Is NumericLiteral Then
                Dim v As String = CType(e, NumericLiteral).Value
                Dim punto As Integer = v.IndexOf("."c)
                Dim escala As Integer = If(punto < 0, 0, v.Length - punto - 1)
                Dim digitos As Integer = v.Replace(".", "").TrimStart("0"c).Length
                Return New Ex(If(v.StartsWith("."), "0" & v, v), New TypeInfo(SqlType.Decimal, Math.Max(Math.Max(1, digitos), escala), escala))
            End If
            If TypeOf e Is RealLiteral Then Return New Ex(CType(e, RealLiteral).Value, New TypeInfo(SqlType.Float))
            If TypeOf e Is MoneyLiteral Then Return New Ex(CType(e, MoneyLiteral).Value.TrimStart("$"c), New TypeInfo(SqlType.Money, 19, 4))
            If TypeOf e Is ParenthesisExpression Then
                Dim i As Ex = Expr(CType(e, ParenthesisExpression).Expression, sc)
                Return New Ex("(" & i.Sql & ")", i.Type)
            End If
            If TypeOf e Is UnaryExpression Then
                Dim u As UnaryExpression = CType(e, UnaryExpression)
                Dim i As Ex = Expr(u.Expression, sc)
                Select Case u.UnaryExpressionType
                    Case UnaryExpressionType.Negative : Return New Ex("(-" & i.Sql & ")", i.Type)
                    Case UnaryExpressionType.Positive : Return i
                    Case Else : Return New Ex("(~" & i.Sql & ")", i.Type)
                End Select
            End If
            If TypeOf e Is BinaryExpression Then
                Dim b As BinaryExpression = CType(e, BinaryExpression)
                Return Aritmetica(Expr(b.FirstExpression, sc), Expr(b.SecondExpression, sc), b.BinaryExpressionType)
            End If
            If TypeOf e Is ScalarSubquery Then
                Dim qo As QueryOut = Query(CType(e, ScalarSubquery).QueryExpression, sc)
                If qo.Columns.Count <> 1 Then Throw New TSqlError(116, "Only one expression can be specified in the select list when the subquery is not introduced with EXISTS.")
                Return New Ex("(" & qo.Sql & ")", qo.Columns(0).Type)
            End If
            If TypeOf e Is CastCall Then
                Dim c As CastCall = CType(e, CastCall)
                Return Convertir(Expr(c.Parameter, sc), TipoDeRef(c.DataType, True), 0)
            End If
            If TypeOf e Is ConvertCall Then
                Dim c As ConvertCall = CType(e, ConvertCall)
                Dim estilo As Integer = 0
                If c.Style IsNot Nothing Then
                    If TypeOf c.Style Is IntegerLiteral Then
                        estilo = CInt(CType(c.Style, IntegerLiteral).Value)
                    Else
                        Throw New TSqlError(40000, "CONVERT style must be a number.")
                    End If
                End If
                Return Convertir(Expr(c.Parameter, sc), TipoDeRef(c.DataType, True), estilo)
            End If
            If TypeOf e Is SearchedCaseExpression Then
                Dim c As SearchedCaseExpression = CType(e, SearchedCaseExpression)
                Dim sb As New StringBuilder("(CASE")
                Dim t As TypeInfo = Nothing
                For Each w As SearchedWhenClause In c.WhenClauses
                    Dim r As Ex = Expr(w.ThenExpression, sc)
                    t = Mayor(t, r.Type)
                    sb.Append(" WHEN " & Pred(w.WhenExpression, sc) & " THEN " & r.Sql)
                Next
                If c.ElseExpression IsNot Nothing Then
                    Dim r As Ex = Expr(c.ElseExpression, sc)
                    t = Mayor(t, r.Type)
                    sb.Append(" ELSE " & r.Sql)
                End If
                sb.Append(" END)")
                Return New Ex(sb.ToString(), t)
            End If
            If TypeOf e Is SimpleCaseExpression Then
                Dim c As SimpleCaseExpression = CType(e, SimpleCaseExpression)
                Dim entrada As Ex = Expr(c.InputExpression, sc)
                Dim sb As New StringBuilder("(CASE")
                Dim t As TypeInfo = Nothing
                For Each w As SimpleWhenClause In c.WhenClauses
                    Dim r As Ex = Expr(w.ThenExpression, sc)
                    t = Mayor(t, r.Type)
                    sb.Append(" WHEN " & Comparar(entrada, Expr(w.WhenExpression, sc), "=") & " THEN " & r.Sql)
                Next
                If c.ElseExpression IsNot Nothing Then
                    Dim r As Ex = Expr(c.ElseExpression, sc)
                    t = Mayor(t, r.Type)
                    sb.Append(" ELSE " & r.Sql)
                End If
                sb.Append(" END)")
                Return New Ex(sb.ToString(), t)
            End If
            If TypeOf e Is CoalesceExpression Then
                Dim partes As New List(Of String)
                Dim t As TypeInfo = Nothing
                For Each x As ScalarExpression In CType(e, CoalesceExpression).Expressions
                    Dim r As Ex = Expr(x, sc)
                    t = Mayor(t, r.Type)
                    partes.Add(r.Sql)
                Next
                Return New Ex("coalesce(" & String.Join(", ", partes) & ")", t)
            End If
            If TypeOf e Is NullIfExpression Then
                Dim n As NullIfExpression = CType(e, NullIfExpression)
                Dim a As Ex = Expr(n.FirstExpression, sc)
                Return New Ex("nullif(" & a.Sql & ", " & Expr(n.SecondExpression, sc).Sql & ")", a.Type)
            End If
            If TypeOf e Is LeftFunctionCall Then
                Dim p As IList(Of ScalarExpression) = CType(e, LeftFunctionCall).Parameters
                Dim a As Ex = Texto(Expr(p(0), sc))
                Return New Ex("substr(" & a.Sql & ", 1, " & Expr(p(1), sc).Sql & ")", a.Type)
            End If
            If TypeOf e Is RightFunctionCall Then
                Dim p As IList(Of ScalarExpression) = CType(e, RightFunctionCall).Parameters
                Dim a As Ex = Texto(Expr(p(0), sc))
                Return New Ex("tsql_right(" & a.Sql & ", " & Expr(p(1), sc).Sql & ")", a.Type)
            End If
            If TypeOf e Is ParameterlessCall Then
                If CType(e, ParameterlessCall).ParameterlessCallType = ParameterlessCallType.CurrentTimestamp Then Return New Ex("tsql_getdate()", New TypeInfo(SqlType.DateTime))
                Return New Ex("'dbo'", TypeInfo.VarCharOf(128))
            End If
            If TypeOf e Is FunctionCall Then Return Funcion(CType(e, FunctionCall), sc)
            Throw New TSqlError(40000, "Expression not supported: " & e.GetType().Name)
        End Function

        Private Shared Function Texto(e As Ex) As Ex
            If IsStr(e) OrElse e.Type Is Nothing Then Return e
            Return AStr(e, TypeInfo.VarCharOf(30), 0)
        End Function

        Private Function VariableGlobal(nombre As String) As Ex
            Dim int As New TypeInfo(SqlType.Int)
            Select Case nombre.ToUpperInvariant()
                Case "@@FETCH_STATUS" : Return New Ex(_s.FetchStatus.ToString(), int)
                Case "@@ERROR" : Return New Ex("0", int)
                Case "@@ROWCOUNT" : Return New Ex(_s.LastRowCount.ToString(), int)
                Case "@@TRANCOUNT" : Return New Ex(_s.TranCount.ToString(), int)
                Case "@@SPID" : Return New Ex(_s.Spid.ToString(), New TypeInfo(SqlType.SmallInt))
                Case "@@IDENTITY" : Return New Ex("NULL", New TypeInfo(SqlType.Decimal, 38, 0))
                Case "@@VERSION" : Return New Ex("'Microsoft SQL Server (stand-in on SQLite)'", TypeInfo.VarCharOf(300))
            End Select
            Throw New TSqlError(40000, "Global variable not supported: " & nombre)
        End Function

        Private Shared Function AsignacionAOperador(k As AssignmentKind) As BinaryExpressionType
            Select Case k
                Case AssignmentKind.AddEquals : Return BinaryExpressionType.Add
                Case AssignmentKind.SubtractEquals : Return BinaryExpressionType.Subtract
                Case AssignmentKind.MultiplyEquals : Return BinaryExpressionType.Multiply
                Case AssignmentKind.DivideEquals : Return BinaryExpressionType.Divide
            End Select
            Throw New TSqlError(40000, "Assignment operator not supported.")
        End Function

        Private Shared Function Aritmetica(a As Ex, b As Ex, op As BinaryExpressionType) As Ex
            Dim t As TypeInfo = TipoAritmetico(a.Type, b.Type, op)
            Select Case op
                Case BinaryExpressionType.Add
                    If (IsStr(a) OrElse a.Type Is Nothing) AndAlso (IsStr(b) OrElse b.Type Is Nothing) AndAlso (IsStr(a) OrElse IsStr(b)) Then
                        Return New Ex("(" & a.Sql & " || " & b.Sql & ")", t)
                    End If
                    If a.Type IsNot Nothing AndAlso b.Type IsNot Nothing AndAlso (IsNum(a) OrElse IsNum(b)) AndAlso Not IsDate(a) AndAlso Not IsDate(b) Then
                        Return New Ex("(" & a.Sql & " + " & b.Sql & ")", t)
                    End If
                    Return New Ex("tsql_add(" & a.Sql & ", " & b.Sql & ")", t)
                Case BinaryExpressionType.Subtract : Return New Ex("(" & a.Sql & " - " & b.Sql & ")", t)
                Case BinaryExpressionType.Multiply : Return New Ex("(" & a.Sql & " * " & b.Sql & ")", t)
                Case BinaryExpressionType.Divide
                    ' Integer by integer divides as integers; anything else divides as decimals.
                    If a.Type IsNot Nothing AndAlso b.Type IsNot Nothing AndAlso a.Type.IsInteger AndAlso b.Type.IsInteger Then
                        Return New Ex("(" & a.Sql & " / " & b.Sql & ")", t)
                    End If
                    Return New Ex("(CAST(" & a.Sql & " AS REAL) / " & b.Sql & ")", t)
                Case BinaryExpressionType.Modulo : Return New Ex("(" & a.Sql & " % " & b.Sql & ")", t)
                Case BinaryExpressionType.BitwiseAnd : Return New Ex("(" & a.Sql & " & " & b.Sql & ")", t)
                Case BinaryExpressionType.BitwiseOr : Return New Ex("(" & a.Sql & " | " & b.Sql & ")", t)
            End Select
            Throw New TSqlError(40000, "Operator not supported: " & op.ToString())
        End Function

        Private Function Funcion(f As FunctionCall, sc As Scope) As Ex
            Dim nombre As String = f.FunctionName.Value.ToUpperInvariant()
            Dim args As New List(Of Ex)
            For Each p As ScalarExpression In f.Parameters
                args.Add(Expr(p, sc))
            Next
            Dim distinto As String = If(f.UniqueRowFilter = UniqueRowFilter.Distinct, "DISTINCT ", "")
            Select Case nombre
                Case "ISNULL"
                    Cuenta(nombre, args, 2)
                    Dim a As Ex = args(0), b As Ex = args(1)
                    Dim t As TypeInfo = If(a.Type, b.Type)
                    If t IsNot Nothing AndAlso b.Type IsNot Nothing Then
                        If t.IsString AndAlso Not b.Type.IsString Then b = AStr(b, TypeInfo.VarCharOf(Math.Max(t.Length, 30)), 0)
                        If t.Kind = SqlType.DateTime Then b = ADate(b)
                        If t.IsNumber AndAlso b.Type.IsString Then b = ANum(b)
                    End If
                    Return New Ex("coalesce(" & a.Sql & ", " & b.Sql & ")", t)
                Case "RTRIM", "LTRIM", "UPPER", "LOWER"
                    Cuenta(nombre, args, 1)
                    Dim a As Ex = Texto(args(0))
                    ' SQLite's upper() and lower() change ASCII letters only.
                    Dim sqlite As String = If(nombre = "UPPER" OrElse nombre = "LOWER", "tsql_", "") & nombre.ToLowerInvariant()
                    Return New Ex(sqlite & "(" & a.Sql & ")", If(a.Type, TypeInfo.VarCharOf(30)))
                Case "LEN"
                    Cuenta(nombre, args, 1)
                    Return New Ex("length(rtrim(" & Texto(args(0)).Sql & "))", New TypeInfo(SqlType.Int))
                Case "SUBSTRING"
                    Cuenta(nombre, args, 3)
                    Dim a As Ex = Texto(args(0))
                    Return New Ex("substr(" & a.Sql & ", " & args(1).Sql & ", " & args(2).Sql & ")", a.Type)
                Case "REPLACE"
                    Cuenta(nombre, args, 3)
                    Dim a As Ex = Texto(args(0))
                    Return New Ex("replace(" & a.Sql & ", " & args(1).Sql & ", " & args(2).Sql & ")", TypeInfo.VarCharOf(8000))
                Case "GETDATE"
                    Cuenta(nombre, args, 0)
                    Return New Ex("tsql_getdate()", New TypeInfo(SqlType.DateTime))
                Case "ISNUMERIC"
                    Cuenta(nombre, args, 1)
                    Return New Ex("tsql_isnumeric(" & args(0).Sql & ")", New TypeInfo(SqlType.Int))
                Case "ROUND"
                    If args.Count < 2 OrElse args.Count > 3 Then Cuenta(nombre, args, 2)
                    Return New Ex("tsql_round(" & args(0).Sql & ", " & args(1).Sql & ")", args(0).Type)
                Case "ABS"
                    Cuenta(nombre, args, 1)
                    Return New Ex("abs(" & args(0).Sql & ")", args(0).Type)
                Case "MAX", "MIN"
                    Cuenta(nombre, args, 1)
                    Return New Ex(nombre.ToLowerInvariant() & "(" & distinto & args(0).Sql & ")", args(0).Type)
                Case "SUM"
                    Cuenta(nombre, args, 1)
                    Dim t As TypeInfo = args(0).Type
                    If t IsNot Nothing AndAlso t.Kind = SqlType.Decimal Then t = New TypeInfo(SqlType.Decimal, 38, t.Scale)
                    If t IsNot Nothing AndAlso (t.Kind = SqlType.SmallInt OrElse t.Kind = SqlType.TinyInt OrElse t.Kind = SqlType.Bit) Then t = New TypeInfo(SqlType.Int)
                    Return New Ex("sum(" & distinto & args(0).Sql & ")", t)
                Case "AVG"
                    Cuenta(nombre, args, 1)
                    Dim t As TypeInfo = args(0).Type
                    If t IsNot Nothing AndAlso t.Kind = SqlType.Decimal Then t = New TypeInfo(SqlType.Decimal, 38, Math.Max(6, t.Scale))
                    If t IsNot Nothing AndAlso t.IsInteger Then
                        Return New Ex("CAST(avg(" & distinto & args(0).Sql & ") AS INTEGER)", New TypeInfo(SqlType.Int))
                    End If
                    Return New Ex("avg(" & distinto & args(0).Sql & ")", t)
                Case "COUNT"
                    Cuenta(nombre, args, 1)
                    Return New Ex("count(" & distinto & args(0).Sql & ")", New TypeInfo(SqlType.Int))
                Case "YEAR", "MONTH", "DAY"
                    Cuenta(nombre, args, 1)
                    Dim formato As String = If(nombre = "YEAR", "%Y", If(nombre = "MONTH", "%m", "%d"))
                    Return New Ex("CAST(strftime('" & formato & "', " & ADate(args(0)).Sql & ") AS INTEGER)", New TypeInfo(SqlType.Int))
                Case "SCOPE_IDENTITY", "IDENT_CURRENT"
                    Return New Ex("NULL", New TypeInfo(SqlType.Decimal, 38, 0))
            End Select
            Throw New TSqlError(195, "'" & f.FunctionName.Value & "' is not a recognized built-in function name.")
        End Function

        Private Shared Sub Cuenta(nombre As String, args As List(Of Ex), n As Integer)
            If args.Count <> n Then Throw New TSqlError(174, "The " & nombre.ToLowerInvariant() & " function requires " & n & " argument(s).")
        End Sub

#End Region

#Region "Predicates"

        Private Shared Function Comparar(a As Ex, b As Ex, op As String) As String
            If IsDate(a) AndAlso Not IsDate(b) Then
                b = ADate(b)
            ElseIf IsDate(b) AndAlso Not IsDate(a) Then
                a = ADate(a)
            ElseIf IsNum(a) AndAlso IsStr(b) Then
                b = ANum(b)
            ElseIf IsStr(a) AndAlso IsNum(b) Then
                a = ANum(a)
            End If
            Dim texto As Boolean = (a.Type Is Nothing OrElse a.Type.IsString) AndAlso (b.Type Is Nothing OrElse b.Type.IsString)
            Return "(" & a.Sql & " " & op & " " & If(texto, "(" & b.Sql & ") COLLATE TSQL", b.Sql) & ")"
        End Function

        Public Function Pred(b As BooleanExpression, sc As Scope) As String
            If TypeOf b Is BooleanComparisonExpression Then
                Dim c As BooleanComparisonExpression = CType(b, BooleanComparisonExpression)
                Dim op As String
                Select Case c.ComparisonType
                    Case BooleanComparisonType.Equals : op = "="
                    Case BooleanComparisonType.NotEqualToBrackets, BooleanComparisonType.NotEqualToExclamation : op = "<>"
                    Case BooleanComparisonType.GreaterThan : op = ">"
                    Case BooleanComparisonType.LessThan : op = "<"
                    Case BooleanComparisonType.GreaterThanOrEqualTo, BooleanComparisonType.NotLessThan : op = ">="
                    Case BooleanComparisonType.LessThanOrEqualTo, BooleanComparisonType.NotGreaterThan : op = "<="
                    Case Else : Throw New TSqlError(40000, "Comparison not supported: " & c.ComparisonType.ToString())
                End Select
                Return Comparar(Expr(c.FirstExpression, sc), Expr(c.SecondExpression, sc), op)
            End If
            If TypeOf b Is BooleanBinaryExpression Then
                Dim x As BooleanBinaryExpression = CType(b, BooleanBinaryExpression)
                Dim op As String = If(x.BinaryExpressionType = BooleanBinaryExpressionType.And, " AND ", " OR ")
                Return "(" & Pred(x.FirstExpression, sc) & op & Pred(x.SecondExpression, sc) & ")"
            End If
            If TypeOf b Is BooleanNotExpression Then Return "(NOT " & Pred(CType(b, BooleanNotExpression).Expression, sc) & ")"
            If TypeOf b Is BooleanParenthesisExpression Then Return "(" & Pred(CType(b, BooleanParenthesisExpression).Expression, sc) & ")"
            If TypeOf b Is BooleanIsNullExpression Then
                Dim n As BooleanIsNullExpression = CType(b, BooleanIsNullExpression)
                Return "(" & Expr(n.Expression, sc).Sql & If(n.IsNot, " IS NOT NULL)", " IS NULL)")
            End If
            If TypeOf b Is ExistsPredicate Then
                Return "EXISTS (" & Query(CType(b, ExistsPredicate).Subquery.QueryExpression, sc).Sql & ")"
            End If
            If TypeOf b Is InPredicate Then
                Dim i As InPredicate = CType(b, InPredicate)
                Dim a As Ex = Expr(i.Expression, sc)
                Dim lista As String
                If i.Subquery IsNot Nothing Then
                    lista = Query(i.Subquery.QueryExpression, sc).Sql
                Else
                    Dim partes As New List(Of String)
                    For Each v As ScalarExpression In i.Values
                        Dim ev As Ex = Expr(v, sc)
                        If IsDate(a) Then ev = ADate(ev)
                        If IsNum(a) AndAlso IsStr(ev) Then ev = ANum(ev)
                        partes.Add(ev.Sql)
                    Next
                    lista = String.Join(", ", partes)
                End If
                Dim col As String = If(IsStr(a), " COLLATE TSQL", "")
                Return "(" & a.Sql & col & If(i.NotDefined, " NOT IN (", " IN (") & lista & "))"
            End If
            If TypeOf b Is LikePredicate Then
                Dim l As LikePredicate = CType(b, LikePredicate)
                Dim s As String = "(" & Texto(Expr(l.FirstExpression, sc)).Sql & If(l.NotDefined, " NOT LIKE ", " LIKE ") & Expr(l.SecondExpression, sc).Sql
                If l.EscapeExpression IsNot Nothing Then s &= " ESCAPE " & Expr(l.EscapeExpression, sc).Sql
                Return s & ")"
            End If
            If TypeOf b Is BooleanTernaryExpression Then
                Dim t As BooleanTernaryExpression = CType(b, BooleanTernaryExpression)
                Dim y As String = Comparar(Expr(t.FirstExpression, sc), Expr(t.SecondExpression, sc), ">=") & " AND " &
                                  Comparar(Expr(t.FirstExpression, sc), Expr(t.ThirdExpression, sc), "<=")
                If t.TernaryExpressionType = BooleanTernaryExpressionType.NotBetween Then Return "(NOT (" & y & "))"
                Return "(" & y & ")"
            End If
            Throw New TSqlError(40000, "Condition not supported: " & b.GetType().Name)
        End Function

#End Region

#Region "Statements"

        Public Function Insertar(ins As InsertStatement) As String
            Dim spec As InsertSpecification = ins.InsertSpecification
            If Not TypeOf spec.Target Is NamedTableReference Then Throw New TSqlError(40000, "INSERT target not supported.")
            Dim def As TableDef = BuscarTabla(CType(spec.Target, NamedTableReference).SchemaObject)
            Dim cols As New List(Of ColumnDef)
            If spec.Columns.Count > 0 Then
                For Each c As ColumnReferenceExpression In spec.Columns
                    Dim nombre As String = c.MultiPartIdentifier.Identifiers.Last().Value
                    Dim cd As ColumnDef = def.Find(nombre)
                    If cd Is Nothing Then Throw New TSqlError(207, "Invalid column name '" & nombre & "'.")
                    cols.Add(cd)
                Next
            Else
                cols.AddRange(def.Columns)
            End If
            ' An IDENTITY column left out takes the next number after the highest.
            Dim identidad As ColumnDef = def.Columns.FirstOrDefault(Function(c) c.Identity AndAlso Not cols.Contains(c))
            Dim nombres As List(Of String) = cols.Select(Function(c) Q(c.Name)).ToList()
            If identidad IsNot Nothing Then nombres.Add(Q(identidad.Name))
            Dim siguiente As String = If(identidad Is Nothing, "", ", (SELECT coalesce(max(" & Q(identidad.Name) & "), 0) + 1 FROM " & Q(def.Name) & ")")
            Dim sql As String = "INSERT INTO " & Q(def.Name) & " (" & String.Join(", ", nombres) & ") "
            If TypeOf spec.InsertSource Is ValuesInsertSource Then
                Dim vs As ValuesInsertSource = CType(spec.InsertSource, ValuesInsertSource)
                If vs.IsDefaultValues Then Return "INSERT INTO " & Q(def.Name) & " DEFAULT VALUES"
                Dim filas As New List(Of String)
                For Each rv As RowValue In vs.RowValues
                    If rv.ColumnValues.Count > cols.Count Then Throw New TSqlError(110, "There are fewer columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.")
                    If rv.ColumnValues.Count < cols.Count Then Throw New TSqlError(109, "There are more columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.")
                    Dim valores As New List(Of String)
                    For i As Integer = 0 To cols.Count - 1
                        valores.Add(ParaColumna(Expr(rv.ColumnValues(i), New Scope()), cols(i).Type).Sql)
                    Next
                    filas.Add("(" & String.Join(", ", valores) & siguiente & ")")
                Next
                Return sql & "VALUES " & String.Join(", ", filas)
            End If
            If TypeOf spec.InsertSource Is SelectInsertSource Then
                Dim qo As QueryOut = Query(CType(spec.InsertSource, SelectInsertSource).Select, Nothing)
                If qo.Columns.Count <> cols.Count Then Throw New TSqlError(120, "The select list for the INSERT statement contains a different number of items than the insert list.")
                If identidad IsNot Nothing Then Throw New TSqlError(40000, "INSERT ... SELECT into a table with IDENTITY not supported.")
                Return sql & qo.Sql
            End If
            Throw New TSqlError(40000, "INSERT source not supported.")
        End Function

        Public Function Actualizar(upd As UpdateStatement) As String
            Dim spec As UpdateSpecification = upd.UpdateSpecification
            If spec.FromClause IsNot Nothing Then Throw New TSqlError(40000, "UPDATE ... FROM not supported.")
            If Not TypeOf spec.Target Is NamedTableReference Then Throw New TSqlError(40000, "UPDATE target not supported.")
            Dim sc As New Scope()
            Dim destino As String = Tabla(spec.Target, sc)
            Dim def As TableDef = BuscarTabla(CType(spec.Target, NamedTableReference).SchemaObject)
            Dim sets As New List(Of String)
            For Each sc0 As SetClause In spec.SetClauses
                If Not TypeOf sc0 Is AssignmentSetClause Then Throw New TSqlError(40000, "SET clause not supported.")
                Dim a As AssignmentSetClause = CType(sc0, AssignmentSetClause)
                If a.Column Is Nothing OrElse a.Variable IsNot Nothing Then Throw New TSqlError(40000, "SET @variable in UPDATE not supported.")
                Dim nombre As String = a.Column.MultiPartIdentifier.Identifiers.Last().Value
                Dim cd As ColumnDef = def.Find(nombre)
                If cd Is Nothing Then Throw New TSqlError(207, "Invalid column name '" & nombre & "'.")
                Dim v As Ex = Expr(a.NewValue, sc)
                If a.AssignmentKind <> AssignmentKind.Equals Then v = Aritmetica(New Ex(Q(cd.Name), cd.Type), v, AsignacionAOperador(a.AssignmentKind))
                sets.Add(Q(cd.Name) & " = " & ParaColumna(v, cd.Type).Sql)
            Next
            Dim sql As String = "UPDATE " & destino & " SET " & String.Join(", ", sets)
            If spec.WhereClause IsNot Nothing AndAlso spec.WhereClause.SearchCondition IsNot Nothing Then sql &= " WHERE " & Pred(spec.WhereClause.SearchCondition, sc)
            Return sql
        End Function

        Public Function Borrar(del As DeleteStatement) As String
            Dim spec As DeleteSpecification = del.DeleteSpecification
            If spec.FromClause IsNot Nothing Then Throw New TSqlError(40000, "DELETE ... FROM not supported.")
            If Not TypeOf spec.Target Is NamedTableReference Then Throw New TSqlError(40000, "DELETE target not supported.")
            Dim sc As New Scope()
            Dim sql As String = "DELETE FROM " & Tabla(spec.Target, sc)
            If spec.WhereClause IsNot Nothing AndAlso spec.WhereClause.SearchCondition IsNot Nothing Then sql &= " WHERE " & Pred(spec.WhereClause.SearchCondition, sc)
            Return sql
        End Function

        ''' <summary>CREATE TABLE: the SQLite table, with each column's SQL Server type as its declared type.</summary>
        Public Function CrearTabla(ct As CreateTableStatement, ByRef def As TableDef) As String
            Dim nombre As String = ct.SchemaObjectName.BaseIdentifier.Value
            If _db.FindTable(nombre) IsNot Nothing Then Throw New TSqlError(2714, "There is already an object named '" & nombre & "' in the database.")
            def = New TableDef With {.Name = nombre}
            Dim partes As New List(Of String)
            Dim clave As New List(Of String)
            For Each cd As ColumnDefinition In ct.Definition.ColumnDefinitions
                If cd.DataType Is Nothing Then Throw New TSqlError(40000, "Computed columns not supported.")
                Dim t As TypeInfo = TipoDeRef(cd.DataType, False)
                Dim col As New ColumnDef With {.Name = cd.ColumnIdentifier.Value, .Type = t}
                col.Identity = cd.IdentityOptions IsNot Nothing
                ' The declared type keeps the SQL Server type; "IDENTITY" before it marks the column.
                Dim s As String = Q(col.Name) & " " & If(col.Identity, "IDENTITY ", "") & t.Declared() & If(t.IsString, " COLLATE TSQL", "")
                For Each k As ConstraintDefinition In cd.Constraints
                    If TypeOf k Is NullableConstraintDefinition AndAlso Not CType(k, NullableConstraintDefinition).Nullable Then col.Nullable = False
                    If TypeOf k Is UniqueConstraintDefinition Then
                        If CType(k, UniqueConstraintDefinition).IsPrimaryKey Then
                            clave.Add(Q(col.Name))
                            col.Nullable = False
                        Else
                            s &= " UNIQUE"
                        End If
                    End If
                Next
                If Not col.Nullable Then s &= " NOT NULL"
                If cd.DefaultConstraint IsNot Nothing Then s &= " DEFAULT (" & ParaColumna(Expr(cd.DefaultConstraint.Expression, New Scope()), t).Sql & ")"
                partes.Add(s)
                def.Columns.Add(col)
            Next
            For Each k As ConstraintDefinition In ct.Definition.TableConstraints
                If TypeOf k Is UniqueConstraintDefinition Then
                    Dim u As UniqueConstraintDefinition = CType(k, UniqueConstraintDefinition)
                    Dim cols As New List(Of String)
                    For Each c As ColumnWithSortOrder In u.Columns
                        Dim n As String = c.Column.MultiPartIdentifier.Identifiers.Last().Value
                        cols.Add(Q(n))
                        If u.IsPrimaryKey Then
                            Dim x As ColumnDef = def.Find(n)
                            If x IsNot Nothing Then x.Nullable = False
                        End If
                    Next
                    If u.IsPrimaryKey Then clave.AddRange(cols) Else partes.Add("UNIQUE (" & String.Join(", ", cols) & ")")
                End If
            Next
            If clave.Count > 0 Then partes.Add("PRIMARY KEY (" & String.Join(", ", clave) & ")")
            Return "CREATE TABLE " & Q(nombre) & " (" & String.Join(", ", partes) & ")"
        End Function

#End Region

    End Class

End Namespace
