' SQL Server stand-in: rewrites one parsed T-SQL statement into SQLite SQL and infers the SQL Server types of expressions.
Imports Microsoft.SqlServer.TransactSql.ScriptDom

Namespace SqlServerStandIn
    Public Class Rewriter
        Private ReadOnly eng As Engine
        Private ReadOnly tokens As IList(Of TSqlParserToken)
        Private ReadOnly prms As Dictionary(Of String, ParamValue)
        Private ReadOnly entries As New Dictionary(Of Integer, List(Of Entry))
        Private ReadOnly inProgress As New HashSet(Of Entry)
        Private ReadOnly scope As New Dictionary(Of String, Dictionary(Of String, SqlType))(StringComparer.OrdinalIgnoreCase)
        Public UsesCatalog As Boolean

        Private Class Entry
            Public Frag As TSqlFragment
            Public Wrap As String   ' Nothing = rewrite of the node itself
        End Class

        Private Class Collector
            Inherits TSqlFragmentVisitor
            Public Nodes As New List(Of TSqlFragment)
            Public Overrides Sub Visit(node As TSqlFragment)
                Nodes.Add(node)
            End Sub
        End Class

        Public Sub New(e As Engine, t As IList(Of TSqlParserToken), p As Dictionary(Of String, ParamValue))
            eng = e : tokens = t : prms = p
        End Sub

        Public Shared Function FirstSpec(q As QueryExpression) As QuerySpecification
            Do
                If TypeOf q Is QuerySpecification Then Return CType(q, QuerySpecification)
                If TypeOf q Is BinaryQueryExpression Then
                    q = CType(q, BinaryQueryExpression).FirstQueryExpression
                ElseIf TypeOf q Is QueryParenthesisExpression Then
                    q = CType(q, QueryParenthesisExpression).QueryExpression
                Else
                    Return Nothing
                End If
            Loop
        End Function

        Private Sub Add(f As TSqlFragment, Optional wrap As String = Nothing)
            If f Is Nothing OrElse f.FirstTokenIndex < 0 Then Return
            Dim l As List(Of Entry) = Nothing
            If Not entries.TryGetValue(f.FirstTokenIndex, l) Then l = New List(Of Entry) : entries(f.FirstTokenIndex) = l
            If l.Any(Function(x) x.Frag Is f AndAlso x.Wrap = wrap) Then Return
            l.Add(New Entry With {.Frag = f, .Wrap = wrap})
        End Sub

        Private Shared ReadOnly RewrittenFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "GETDATE", "SYSDATETIME", "GETUTCDATE", "DATEADD", "DATEDIFF", "DATEPART", "YEAR", "MONTH", "DAY", "ISNULL", "LEN", "SUBSTRING",
            "CHARINDEX", "LEFT", "RIGHT", "SCOPE_IDENTITY", "NEWID"}

        Public Function Translate(st As TSqlStatement) As String
            Dim collector As New Collector
            st.Accept(collector)
            Dim tables = collector.Nodes.OfType(Of NamedTableReference)().ToList()
            Dim sch = eng.Schema()
            For Each t In tables
                Dim name = t.SchemaObject.BaseIdentifier.Value
                Dim cols As Dictionary(Of String, SqlType) = Nothing
                If Not sch.TryGetValue(name, cols) Then cols = New Dictionary(Of String, SqlType)(StringComparer.OrdinalIgnoreCase)
                scope(If(t.Alias IsNot Nothing, t.Alias.Value, name)) = cols
                If t.Alias IsNot Nothing AndAlso Not scope.ContainsKey(name) Then scope(name) = cols
            Next
            For Each d In collector.Nodes.OfType(Of QueryDerivedTable)().Reverse()
                If d.Alias Is Nothing Then Continue For
                Dim cols As New Dictionary(Of String, SqlType)(StringComparer.OrdinalIgnoreCase)
                Dim spec = FirstSpec(d.QueryExpression)
                If spec IsNot Nothing Then
                    For Each se In spec.SelectElements.OfType(Of SelectScalarExpression)()
                        Dim nm = If(se.ColumnName IsNot Nothing, se.ColumnName.Value, If(TypeOf se.Expression Is ColumnReferenceExpression AndAlso CType(se.Expression, ColumnReferenceExpression).MultiPartIdentifier IsNot Nothing, CType(se.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value, Nothing))
                        If nm IsNot Nothing Then cols(nm) = ExprType(se.Expression)
                    Next
                End If
                scope(d.Alias.Value) = cols
            Next

            For Each n In collector.Nodes
                Select Case True
                    Case TypeOf n Is QuerySpecification
                        If CType(n, QuerySpecification).TopRowFilter IsNot Nothing Then Add(n)
                    Case TypeOf n Is BinaryExpression
                        Dim b = CType(n, BinaryExpression)
                        If b.BinaryExpressionType = BinaryExpressionType.Add AndAlso (IsString(b.FirstExpression) OrElse IsString(b.SecondExpression)) Then Add(n)
                    Case TypeOf n Is FunctionCall
                        If RewrittenFunctions.Contains(CType(n, FunctionCall).FunctionName.Value) Then Add(n)
                    Case TypeOf n Is ConvertCall, TypeOf n Is CastCall, TypeOf n Is GlobalVariableExpression
                        Add(n)
                    Case TypeOf n Is SchemaObjectName
                        Dim s = CType(n, SchemaObjectName)
                        If s.SchemaIdentifier IsNot Nothing OrElse s.DatabaseIdentifier IsNot Nothing Then Add(n)
                        If s.SchemaIdentifier IsNot Nothing AndAlso (s.SchemaIdentifier.Value.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) OrElse s.SchemaIdentifier.Value.Equals("sys", StringComparison.OrdinalIgnoreCase)) Then UsesCatalog = True
                    Case TypeOf n Is BooleanComparisonExpression
                        Dim b = CType(n, BooleanComparisonExpression)
                        Coerce(b.FirstExpression, b.SecondExpression)
                        Coerce(b.SecondExpression, b.FirstExpression)
                    Case TypeOf n Is BooleanTernaryExpression
                        Dim b = CType(n, BooleanTernaryExpression)
                        Coerce(b.FirstExpression, b.SecondExpression)
                        Coerce(b.FirstExpression, b.ThirdExpression)
                    Case TypeOf n Is InPredicate
                        Dim p = CType(n, InPredicate)
                        For Each v In p.Values : Coerce(p.Expression, v) : Next
                    Case TypeOf n Is InsertSpecification
                        Dim ins = CType(n, InsertSpecification)
                        Dim target = TryCast(ins.Target, NamedTableReference)
                        Dim vals = TryCast(ins.InsertSource, ValuesInsertSource)
                        If target IsNot Nothing AndAlso vals IsNot Nothing Then
                            Dim cols As Dictionary(Of String, SqlType) = Nothing
                            If sch.TryGetValue(target.SchemaObject.BaseIdentifier.Value, cols) Then
                                Dim names = If(ins.Columns.Count > 0, ins.Columns.Select(Function(c) c.MultiPartIdentifier.Identifiers.Last().Value).ToList(), cols.Keys.ToList())
                                For Each row In vals.RowValues
                                    For i = 0 To Math.Min(names.Count, row.ColumnValues.Count) - 1
                                        Dim t As SqlType = Nothing
                                        If cols.TryGetValue(names(i), t) Then CoerceTo(t, row.ColumnValues(i))
                                    Next
                                Next
                            End If
                        End If
                    Case TypeOf n Is CreateViewStatement
                        ' SQLite takes no parentheses around a view's query: CREATE VIEW v AS (SELECT ...).
                        Dim q = CType(n, CreateViewStatement).SelectStatement.QueryExpression
                        If TypeOf q Is QueryParenthesisExpression Then Add(q)
                    Case TypeOf n Is AssignmentSetClause
                        Dim a = CType(n, AssignmentSetClause)
                        If a.Column IsNot Nothing Then CoerceTo(ExprType(a.Column), a.NewValue)
                        ' SQLite takes no table name before a column in SET: UPDATE t SET t.c = 1.
                        If a.Column IsNot Nothing AndAlso a.Column.MultiPartIdentifier IsNot Nothing AndAlso a.Column.MultiPartIdentifier.Count > 1 Then Add(a.Column)
                End Select
            Next
            Return Render(st.FirstTokenIndex, st.LastTokenIndex)
        End Function

        Private Sub Coerce(typed As ScalarExpression, other As ScalarExpression)
            CoerceTo(ExprType(typed), other)
        End Sub

        Private Sub CoerceTo(t As SqlType, other As ScalarExpression)
            If t Is Nothing OrElse other Is Nothing Then Return
            Dim o = ExprType(other)
            If t.Kind = Kind.DateTime AndAlso (o Is Nothing OrElse o.Kind <> Kind.DateTime) Then Add(other, "ts_date")
            If t.Kind = Kind.Bit AndAlso (o Is Nothing OrElse o.Kind <> Kind.Bit) Then Add(other, "ts_bit")
        End Sub

        Private Function IsString(e As ScalarExpression) As Boolean
            Dim t = ExprType(e)
            Return t IsNot Nothing AndAlso t.Kind = Kind.String
        End Function

        ' ---------------- rendering ----------------
        Private Function R(f As TSqlFragment) As String
            Return Render(f.FirstTokenIndex, f.LastTokenIndex)
        End Function

        Private Function Render(a As Integer, b As Integer) As String
            Dim sb As New StringBuilder
            Dim i = a
            While i <= b
                Dim l As List(Of Entry) = Nothing
                Dim pick As Entry = Nothing
                If entries.TryGetValue(i, l) Then
                    For Each en In l
                        If inProgress.Contains(en) OrElse en.Frag.LastTokenIndex > b Then Continue For
                        If pick Is Nothing OrElse en.Frag.LastTokenIndex > pick.Frag.LastTokenIndex OrElse (en.Frag.LastTokenIndex = pick.Frag.LastTokenIndex AndAlso en.Wrap IsNot Nothing AndAlso pick.Wrap Is Nothing) Then pick = en
                    Next
                End If
                If pick IsNot Nothing Then
                    inProgress.Add(pick)
                    If pick.Wrap IsNot Nothing Then
                        sb.Append(pick.Wrap & "(" & R(pick.Frag) & ")")
                    Else
                        sb.Append(Rewrite(pick.Frag))
                    End If
                    inProgress.Remove(pick)
                    i = pick.Frag.LastTokenIndex + 1
                Else
                    Dim t = tokens(i)
                    If sb.Length > 0 AndAlso t.Text.Length > 0 AndAlso Char.IsLetterOrDigit(sb(sb.Length - 1)) AndAlso Char.IsLetterOrDigit(t.Text(0)) Then sb.Append(" ")
                    If t.TokenType = TSqlTokenType.UnicodeStringLiteral AndAlso t.Text.StartsWith("N", StringComparison.OrdinalIgnoreCase) Then
                        sb.Append(t.Text.Substring(1))
                    Else
                        sb.Append(t.Text)
                    End If
                    i += 1
                End If
            End While
            Return sb.ToString()
        End Function

        Private Function Rewrite(f As TSqlFragment) As String
            Select Case True
                Case TypeOf f Is QuerySpecification
                    Dim q = CType(f, QuerySpecification), top = q.TopRowFilter
                    ' Any PERCENT or WITH TIES in the TOP clause is dropped, because only the
                    ' row-count expression goes into LIMIT. SQL Server, by contrast, treats TOP 10
                    ' PERCENT as a share of the rows and returns tied rows under WITH TIES.
                    Return Render(q.FirstTokenIndex, top.FirstTokenIndex - 1) & " " & Render(top.LastTokenIndex + 1, q.LastTokenIndex) & " LIMIT " & R(top.Expression)
                Case TypeOf f Is BinaryExpression
                    Dim b = CType(f, BinaryExpression)
                    Return R(b.FirstExpression) & " || " & R(b.SecondExpression)
                Case TypeOf f Is QueryParenthesisExpression
                    Return R(CType(f, QueryParenthesisExpression).QueryExpression)
                Case TypeOf f Is ConvertCall
                    Dim c = CType(f, ConvertCall)
                    ' The style argument of CONVERT is not passed on, so CONVERT(varchar, d, 104)
                    ' converts as if no style were given. SQL Server, unlike this, uses the style
                    ' to pick the date or number format.
                    Return "ts_convert('" & Engine.DataTypeText(c.DataType) & "', " & R(c.Parameter) & ")"
                Case TypeOf f Is CastCall
                    Dim c = CType(f, CastCall)
                    Return "ts_convert('" & Engine.DataTypeText(c.DataType) & "', " & R(c.Parameter) & ")"
                Case TypeOf f Is ColumnReferenceExpression
                    Return "[" & CType(f, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value & "]"
                Case TypeOf f Is GlobalVariableExpression
                    Dim name = CType(f, GlobalVariableExpression).Name
                    ' Only @@IDENTITY is translated and any other global variable throws. SQL
                    ' Server also answers variables such as @@ROWCOUNT and @@ERROR.
                    If name.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then Return "last_insert_rowid()"
                    Throw New NotSupportedException("Die Variable " & name & " wird vom SQL-Server-Ersatz nicht unterstützt.")
                Case TypeOf f Is SchemaObjectName
                    Dim s = CType(f, SchemaObjectName)
                    Dim sc = If(s.SchemaIdentifier Is Nothing, "", s.SchemaIdentifier.Value)
                    If sc.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) Then Return "INFORMATION_SCHEMA_" & s.BaseIdentifier.Value
                    If sc.Equals("sys", StringComparison.OrdinalIgnoreCase) Then Return "sys_" & s.BaseIdentifier.Value
                    ' The database and schema parts are dropped, so db.dbo.t and any other
                    ' schema's t both name table t in the current catalog's SQLite file. SQL
                    ' Server keeps them apart and can reach another database this way.
                    Return "[" & s.BaseIdentifier.Value & "]"
                Case TypeOf f Is FunctionCall
                    Dim fc = CType(f, FunctionCall)
                    Dim a = fc.Parameters
                    Select Case fc.FunctionName.Value.ToUpperInvariant()
                        ' GETUTCDATE becomes the same call as GETDATE here. SQL Server returns UTC
                        ' for GETUTCDATE and local server time for GETDATE.
                        Case "GETDATE", "SYSDATETIME", "GETUTCDATE" : Return "ts_now()"
                        Case "DATEADD" : Return "ts_dateadd('" & PartName(a(0)) & "', " & R(a(1)) & ", " & R(a(2)) & ")"
                        Case "DATEDIFF" : Return "ts_datediff('" & PartName(a(0)) & "', " & R(a(1)) & ", " & R(a(2)) & ")"
                        Case "DATEPART" : Return "ts_datepart('" & PartName(a(0)) & "', " & R(a(1)) & ")"
                        Case "YEAR", "MONTH", "DAY" : Return "ts_datepart('" & fc.FunctionName.Value & "', " & R(a(0)) & ")"
                        Case "ISNULL" : Return "ifnull(" & R(a(0)) & ", " & R(a(1)) & ")"
                        Case "LEN" : Return "length(rtrim(" & R(a(0)) & "))"
                        Case "SUBSTRING" : Return "substr(" & R(a(0)) & ", " & R(a(1)) & ", " & R(a(2)) & ")"
                        ' A third argument (the start position) of CHARINDEX is ignored and the
                        ' search always begins at the first character. SQL Server begins at the
                        ' position that argument gives.
                        Case "CHARINDEX" : Return "instr(" & R(a(1)) & ", " & R(a(0)) & ")"
                        Case "LEFT" : Return "substr(" & R(a(0)) & ", 1, " & R(a(1)) & ")"
                        Case "RIGHT" : Return "ts_right(" & R(a(0)) & ", " & R(a(1)) & ")"
                        ' SCOPE_IDENTITY and @@IDENTITY become the same call. SQL Server tells
                        ' them apart when a trigger inserts into another identity table.
                        Case "SCOPE_IDENTITY" : Return "last_insert_rowid()"
                        Case "NEWID" : Return "ts_newid()"
                    End Select
            End Select
            Return R(f)
        End Function

        Private Function PartName(e As ScalarExpression) As String
            Dim c = TryCast(e, ColumnReferenceExpression)
            If c IsNot Nothing AndAlso c.MultiPartIdentifier IsNot Nothing Then Return c.MultiPartIdentifier.Identifiers.Last().Value
            Return R(e).Trim("'"c)
        End Function

        ' ---------------- types (SQL Server rules) ----------------
        Private Shared Function Precedence(k As Kind) As Integer
            Select Case k
                Case Kind.DateTime : Return 10
                Case Kind.Float : Return 9
                Case Kind.Decimal : Return 8
                Case Kind.BigInt : Return 7
                Case Kind.Int : Return 6
                Case Kind.Bit : Return 5
                Case Kind.Guid : Return 3
                Case Kind.String : Return 2
                Case Else : Return 1
            End Select
        End Function

        Private Shared Function Higher(a As SqlType, b As SqlType) As SqlType
            If a Is Nothing Then Return b
            If b Is Nothing Then Return a
            ' Two decimals give precision 38 and the larger scale for every operator, so
            ' decimal(5,2) * decimal(4,1) is typed decimal(38,2). SQL Server instead derives
            ' precision and scale per operator; for a product the scales add, giving scale 3.
            If a.Kind = Kind.Decimal AndAlso b.Kind = Kind.Decimal Then Return New SqlType(Kind.Decimal, 0, 38, Math.Max(a.Scale, b.Scale))
            Return If(Precedence(b.Kind) > Precedence(a.Kind), b, a)
        End Function

        Private Function ColumnType(c As ColumnReferenceExpression) As SqlType
            If c.MultiPartIdentifier Is Nothing Then Return Nothing
            Dim ids = c.MultiPartIdentifier.Identifiers
            Dim colName = ids.Last().Value
            Dim t As SqlType = Nothing
            Dim cols As Dictionary(Of String, SqlType) = Nothing
            If ids.Count >= 2 AndAlso scope.TryGetValue(ids(ids.Count - 2).Value, cols) AndAlso cols.TryGetValue(colName, t) Then Return t
            For Each cs In scope.Values
                If cs.TryGetValue(colName, t) Then Return t
            Next
            Return Nothing
        End Function

        Public Function ExprType(e As ScalarExpression) As SqlType
            Select Case True
                Case e Is Nothing : Return Nothing
                Case TypeOf e Is ColumnReferenceExpression : Return ColumnType(CType(e, ColumnReferenceExpression))
                Case TypeOf e Is IntegerLiteral
                    Dim v As Long
                    ' An integer literal above Integer.MaxValue is typed BigInt, so 2147483648
                    ' counts as bigint. SQL Server types such a literal as numeric (decimal)
                    ' instead.
                    Return New SqlType(If(Long.TryParse(CType(e, IntegerLiteral).Value, v) AndAlso v > Integer.MaxValue, Kind.BigInt, Kind.Int))
                Case TypeOf e Is NumericLiteral
                    Dim s = CType(e, NumericLiteral).Value
                    Dim sc = If(s.Contains("."), s.Length - s.IndexOf(".") - 1, 0)
                    Return New SqlType(Kind.Decimal, 0, CByte(Math.Max(s.Replace(".", "").Replace("-", "").Length, sc + 1)), CByte(sc))
                Case TypeOf e Is RealLiteral : Return New SqlType(Kind.Float)
                Case TypeOf e Is MoneyLiteral : Return New SqlType(Kind.Decimal, 0, 19, 4)
                Case TypeOf e Is StringLiteral : Return New SqlType(Kind.String)
                Case TypeOf e Is VariableReference
                    Dim p As ParamValue = Nothing
                    If prms.TryGetValue(CType(e, VariableReference).Name, p) Then Return p.Type
                    Return Nothing
                Case TypeOf e Is ParenthesisExpression : Return ExprType(CType(e, ParenthesisExpression).Expression)
                Case TypeOf e Is UnaryExpression : Return ExprType(CType(e, UnaryExpression).Expression)
                Case TypeOf e Is BinaryExpression
                    Dim b = CType(e, BinaryExpression)
                    Dim l = ExprType(b.FirstExpression), r = ExprType(b.SecondExpression)
                    If l IsNot Nothing AndAlso r IsNot Nothing AndAlso l.Kind = Kind.Bit AndAlso r.Kind = Kind.Bit Then Return New SqlType(Kind.Int)
                    Return Higher(l, r)
                Case TypeOf e Is ConvertCall : Return Engine.TypeFromDecl(Engine.DataTypeText(CType(e, ConvertCall).DataType))
                Case TypeOf e Is CastCall : Return Engine.TypeFromDecl(Engine.DataTypeText(CType(e, CastCall).DataType))
                Case TypeOf e Is SearchedCaseExpression
                    Dim c = CType(e, SearchedCaseExpression)
                    Dim t = ExprType(c.ElseExpression)
                    For Each w In c.WhenClauses : t = Higher(t, ExprType(w.ThenExpression)) : Next
                    Return t
                Case TypeOf e Is SimpleCaseExpression
                    Dim c = CType(e, SimpleCaseExpression)
                    Dim t = ExprType(c.ElseExpression)
                    For Each w In c.WhenClauses : t = Higher(t, ExprType(w.ThenExpression)) : Next
                    Return t
                Case TypeOf e Is ScalarSubquery
                    Dim spec = FirstSpec(CType(e, ScalarSubquery).QueryExpression)
                    If spec Is Nothing OrElse spec.SelectElements.Count = 0 OrElse TypeOf spec.SelectElements(0) IsNot SelectScalarExpression Then Return Nothing
                    Return ExprType(CType(spec.SelectElements(0), SelectScalarExpression).Expression)
                Case TypeOf e Is GlobalVariableExpression
                    Return New SqlType(Kind.Decimal, 0, 38, 0) ' @@IDENTITY, the only one the rewrite takes
                Case TypeOf e Is CoalesceExpression
                    Dim t As SqlType = Nothing
                    For Each x In CType(e, CoalesceExpression).Expressions : t = Higher(t, ExprType(x)) : Next
                    Return t
                Case TypeOf e Is FunctionCall
                    Dim fc = CType(e, FunctionCall)
                    Dim a = fc.Parameters
                    Dim a0 = If(a.Count > 0, ExprType(a(0)), Nothing)
                    Select Case fc.FunctionName.Value.ToUpperInvariant()
                        Case "COUNT" : Return New SqlType(Kind.Int)
                        Case "COUNT_BIG" : Return New SqlType(Kind.BigInt)
                        Case "SUM", "AVG"
                            If a0 Is Nothing Then Return Nothing
                            Select Case a0.Kind
                                Case Kind.Int, Kind.Bit : Return New SqlType(Kind.Int)
                                Case Kind.Decimal : Return New SqlType(Kind.Decimal, 0, 38, a0.Scale)
                                Case Kind.String : Return New SqlType(Kind.Float)
                                Case Else : Return a0
                            End Select
                        Case "MAX", "MIN", "ABS", "ROUND", "CEILING", "FLOOR" : Return a0
                        Case "ISNULL" : Return If(a0, ExprType(a(1)))
                        Case "DATEADD", "GETDATE", "SYSDATETIME", "GETUTCDATE" : Return New SqlType(Kind.DateTime)
                        Case "DATEDIFF", "YEAR", "MONTH", "DAY", "DATEPART", "LEN", "CHARINDEX", "PATINDEX" : Return New SqlType(Kind.Int)
                        Case "SUBSTRING", "LEFT", "RIGHT", "UPPER", "LOWER", "LTRIM", "RTRIM", "REPLACE", "STR" : Return New SqlType(Kind.String)
                        Case "SCOPE_IDENTITY" : Return New SqlType(Kind.Decimal, 0, 38, 0)
                        Case "NEWID" : Return New SqlType(Kind.Guid)
                    End Select
            End Select
            Return Nothing
        End Function
    End Class
End Namespace
