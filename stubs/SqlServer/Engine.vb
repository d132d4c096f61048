' SQL Server stand-in: one database (a SQLite file) and the execution of T-SQL batches on it.
Imports System.Globalization
Imports Microsoft.SqlServer.TransactSql.ScriptDom
Imports Mono.Data.Sqlite

Namespace SqlServerStandIn
    Public Class Engine
        Implements IDisposable

        Private ReadOnly con As SqliteConnection
        Public ReadOnly Catalog As String
        Public ReadOnly FilePath As String
        Private ReadOnly server As TdsServer
        Private schemaCache As Dictionary(Of String, Dictionary(Of String, SqlType))
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Public Sub New(file As String, catalog As String, server As TdsServer)
            Me.FilePath = file : Me.Catalog = catalog : Me.server = server
            RegisterFunctions()
            con = New SqliteConnection("Data Source=" & file & ";Version=3;Journal Mode=WAL;")
            con.Open()
            Exec("PRAGMA journal_mode=WAL")
            Exec("PRAGMA busy_timeout=30000")
            ' Only when missing: even IF NOT EXISTS takes the write lock, which a writing session may hold.
            If Query("SELECT name FROM sqlite_master WHERE name = '_procs'").Count = 0 Then Exec("CREATE TABLE IF NOT EXISTS _procs(name TEXT COLLATE CI)")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            con.Close()
            con.Dispose()
        End Sub

        Private Function Exec(sql As String) As Integer
            Using c = con.CreateCommand()
                c.CommandText = sql
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Public Sub Begin()
            Exec("BEGIN")
        End Sub
        Public Sub Commit()
            Exec("COMMIT")
        End Sub
        Public Sub Rollback()
            Exec("ROLLBACK")
        End Sub
        ''' <summary>A pooled connection is reset before reuse: what its last user left open is rolled back.</summary>
        Public Sub ResetConnection()
            Try
                Rollback()
            Catch ex As SqliteException ' no transaction was open
            End Try
        End Sub

        ''' <summary>Runs a schema/seed file; throws on the first error.</summary>
        Public Sub ExecuteScript(sql As String)
            For Each r In Execute(sql, New Dictionary(Of String, ParamValue)(StringComparer.OrdinalIgnoreCase))
                ' Stops at the first failing statement, because Execute returns as soon as one
                ' statement fails. SQL Server carries on past many errors that end only their own
                ' statement.
                If r.ErrorMessage IsNot Nothing Then Throw New InvalidOperationException(r.ErrorMessage)
            Next
        End Sub

        ' ---------------- schema ----------------
        Public Function Schema() As Dictionary(Of String, Dictionary(Of String, SqlType))
            If schemaCache IsNot Nothing Then Return schemaCache
            Dim s As New Dictionary(Of String, Dictionary(Of String, SqlType))(StringComparer.OrdinalIgnoreCase)
            For Each t In Query("SELECT name FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND name NOT LIKE '\_%' ESCAPE '\'")
                s(CStr(t(0))) = New Dictionary(Of String, SqlType)(StringComparer.OrdinalIgnoreCase)
            Next
            For Each t In s.Keys.ToList()
                For Each c In Query("PRAGMA table_info([" & t & "])")
                    s(t)(CStr(c(1))) = TypeFromDecl(If(TypeOf c(2) Is DBNull, "", CStr(c(2))))
                Next
            Next
            schemaCache = s
            Return s
        End Function

        Public Function Query(sql As String) As List(Of Object())
            Dim l As New List(Of Object())
            Using c = con.CreateCommand()
                c.CommandText = sql
                Using r = c.ExecuteReader()
                    While r.Read()
                        Dim row(r.FieldCount - 1) As Object
                        For i = 0 To r.FieldCount - 1 : row(i) = SafeValue(r, i) : Next
                        l.Add(row)
                    End While
                End Using
            End Using
            Return l
        End Function

        Private Shared Function SafeValue(r As SqliteDataReader, i As Integer) As Object
            Try
                Return r.GetValue(i)
            Catch
                Return r.GetString(i)
            End Try
        End Function

        Public Shared Function TypeFromDecl(decl As String) As SqlType
            Dim d = decl.Trim().ToLowerInvariant()
            If d = "" Then Return Nothing
            Dim baseName = d, args As String() = {}
            Dim p = d.IndexOf("("c)
            If p >= 0 Then
                baseName = d.Substring(0, p).Trim()
                args = d.Substring(p + 1).TrimEnd(")"c, " "c).Split(","c).Select(Function(x) x.Trim()).ToArray()
            End If
            Select Case baseName
                Case "int", "integer", "smallint", "tinyint" : Return New SqlType(Kind.Int)
                Case "bigint" : Return New SqlType(Kind.BigInt)
                Case "float", "real", "double" : Return New SqlType(Kind.Float)
                Case "bit" : Return New SqlType(Kind.Bit)
                Case "datetime", "smalldatetime", "date", "datetime2", "time" : Return New SqlType(Kind.DateTime)
                Case "decimal", "numeric"
                    Return New SqlType(Kind.Decimal, 0, CByte(If(args.Length > 0, CInt(args(0)), 18)), CByte(If(args.Length > 1, CInt(args(1)), 0)))
                Case "money", "smallmoney" : Return New SqlType(Kind.Decimal, 0, 19, 4)
                Case "varbinary", "binary", "image", "blob" : Return New SqlType(Kind.Binary, -1)
                Case "uniqueidentifier" : Return New SqlType(Kind.Guid)
                Case Else
                    Dim len = 4000
                    If args.Length > 0 Then len = If(args(0) = "max", -1, CInt(Val(args(0))))
                    If len <= 0 Then len = -1
                    If baseName = "text" OrElse baseName = "ntext" Then len = -1
                    Return New SqlType(Kind.String, len)
            End Select
        End Function

        ' ---------------- execution ----------------
        Public Function Execute(sql As String, prms As Dictionary(Of String, ParamValue)) As List(Of StmtResult)
            Dim results As New List(Of StmtResult)
            Dim parser As New TSql160Parser(True)
            Dim errors As IList(Of ParseError) = Nothing
            Dim script = CType(parser.Parse(New StringReader(sql), errors), TSqlScript)
            If errors.Count > 0 Then
                results.Add(New StmtResult With {.ErrorNumber = 102, .ErrorMessage = "Falsche Syntax: " & errors(0).Message & " (Zeile " & errors(0).Line & ")"})
                Return results
            End If
            For Each batch In script.Batches
                For Each st In batch.Statements
                    Try
                        results.Add(Run(st, script.ScriptTokenStream, prms))
                    Catch ex As SqliteException
                        ' Every SQLite failure is reported as 8114 and every other exception as
                        ' 50000, and the batch ends at that point. SQL Server gives each error its
                        ' own number and ends the batch only for some errors.
                        results.Add(New StmtResult With {.ErrorNumber = 8114, .ErrorMessage = ex.Message.Replace(Environment.NewLine, " ")})
                        Return results
                    Catch ex As Exception
                        results.Add(New StmtResult With {.ErrorNumber = 50000, .ErrorMessage = ex.Message.Replace(Environment.NewLine, " ")})
                        Return results
                    End Try
                Next
            Next
            Return results
        End Function

        Private Function Run(st As TSqlStatement, tokens As IList(Of TSqlParserToken), prms As Dictionary(Of String, ParamValue)) As StmtResult
            Select Case True
                Case TypeOf st Is SetIdentityInsertStatement, TypeOf st Is PredicateSetStatement, TypeOf st Is SetCommandStatement,
                     TypeOf st Is SetTransactionIsolationLevelStatement, TypeOf st Is SetOnOffStatement, TypeOf st Is PrintStatement,
                     TypeOf st Is BackupTransactionLogStatement, TypeOf st Is DbccStatement, TypeOf st Is CreateIndexStatement,
                     TypeOf st Is AlterTableConstraintModificationStatement, TypeOf st Is UseStatement, TypeOf st Is SetRowCountStatement,
                     TypeOf st Is SetTextSizeStatement
                    ' These statements are accepted and do nothing: no IDENTITY_INSERT, no SET
                    ' option, no PRINT output, no log backup, no DBCC, no index, no constraint
                    ' change, no USE, no row or text limit. SQL Server acts on each of them.
                    Return New StmtResult
                Case TypeOf st Is BeginTransactionStatement : Exec("BEGIN") : Return New StmtResult
                Case TypeOf st Is CommitTransactionStatement : Exec("COMMIT") : Return New StmtResult
                Case TypeOf st Is RollbackTransactionStatement : Exec("ROLLBACK") : Return New StmtResult
                Case TypeOf st Is CreateTableStatement : Return CreateTable(CType(st, CreateTableStatement), tokens, prms)
                Case TypeOf st Is AlterTableAddTableElementStatement : Return AddColumns(CType(st, AlterTableAddTableElementStatement), tokens, prms)
                Case TypeOf st Is AlterTableAlterColumnStatement : Return AlterColumn(CType(st, AlterTableAlterColumnStatement))
                Case TypeOf st Is AlterTableDropTableElementStatement
                    Dim d = CType(st, AlterTableDropTableElementStatement)
                    For Each el In d.AlterTableDropTableElements
                        ' Only columns are dropped. Dropped constraints are skipped without
                        ' notice, unlike SQL Server, which removes them.
                        If el.TableElementType = TableElementType.Column Then Exec("ALTER TABLE [" & d.SchemaObjectName.BaseIdentifier.Value & "] DROP COLUMN [" & el.Name.Value & "]")
                    Next
                    schemaCache = Nothing
                    Return New StmtResult
                Case TypeOf st Is CreateProcedureStatement
                    Using c = con.CreateCommand()
                        c.CommandText = "INSERT INTO _procs(name) VALUES (@n)"
                        ' Only the procedure name is kept, for sys.objects, and the body is thrown
                        ' away. An EXEC of the procedure therefore reaches the
                        ' NotSupportedException below, while SQL Server stores and runs it.
                        c.Parameters.AddWithValue("@n", CType(st, CreateProcedureStatement).ProcedureReference.Name.BaseIdentifier.Value)
                        c.ExecuteNonQuery()
                    End Using
                    Return New StmtResult
                Case TypeOf st Is BackupDatabaseStatement : Return Backup(CType(st, BackupDatabaseStatement), prms)
                Case TypeOf st Is SelectStatement, TypeOf st Is InsertStatement, TypeOf st Is UpdateStatement, TypeOf st Is DeleteStatement,
                     TypeOf st Is CreateViewStatement, TypeOf st Is DropViewStatement, TypeOf st Is DropTableStatement
                    Dim tr As New Rewriter(Me, tokens, prms)
                    Dim text = tr.Translate(st)
                    If tr.UsesCatalog Then RefreshCatalog()
                    If TypeOf st Is SelectStatement Then Return RunSelect(text, CType(st, SelectStatement), tr, prms)
                    Dim n = RunNonQuery(text, prms)
                    If TypeOf st Is CreateViewStatement OrElse TypeOf st Is DropViewStatement OrElse TypeOf st Is DropTableStatement Then schemaCache = Nothing : Return New StmtResult
                    Return New StmtResult With {.Count = n}
                Case Else
                    Throw New NotSupportedException("Die Anweisung " & st.GetType().Name & " wird vom SQL-Server-Ersatz nicht unterstützt.")
            End Select
        End Function

        Private Function NewCommand(text As String, prms As Dictionary(Of String, ParamValue)) As SqliteCommand
            Dim c = con.CreateCommand()
            c.CommandText = text
            For Each p In prms.Values
                If text.IndexOf(p.Name, StringComparison.OrdinalIgnoreCase) >= 0 Then c.Parameters.Add(New SqliteParameter(p.Name, p.Value))
            Next
            Return c
        End Function

        Private Function RunNonQuery(text As String, prms As Dictionary(Of String, ParamValue)) As Integer
            Using c = NewCommand(text, prms)
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Private Function RunSelect(text As String, st As SelectStatement, tr As Rewriter, prms As Dictionary(Of String, ParamValue)) As StmtResult
            Dim spec = Rewriter.FirstSpec(st.QueryExpression)
            Dim rs As New ResultSet
            Using c = NewCommand(text, prms)
                Using r = c.ExecuteReader()
                    Dim n = r.FieldCount
                    Dim astTypes(n - 1) As SqlType, astNames(n - 1) As String
                    If spec IsNot Nothing Then
                        Dim els = spec.SelectElements
                        Dim starAt = els.ToList().FindIndex(Function(e) TypeOf e Is SelectStarExpression)
                        For k = 0 To els.Count - 1
                            If k = starAt Then Continue For
                            Dim idx = If(starAt >= 0 AndAlso k > starAt, n - (els.Count - k), k)
                            If idx < 0 OrElse idx >= n Then Continue For
                            Dim se = TryCast(els(k), SelectScalarExpression)
                            If se Is Nothing Then Continue For
                            astTypes(idx) = tr.ExprType(se.Expression)
                            If se.ColumnName IsNot Nothing Then
                                astNames(idx) = se.ColumnName.Value
                            ElseIf TypeOf se.Expression Is ColumnReferenceExpression AndAlso CType(se.Expression, ColumnReferenceExpression).MultiPartIdentifier IsNot Nothing Then
                                astNames(idx) = CType(se.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value
                            Else
                                astNames(idx) = ""
                            End If
                        Next
                    End If
                    For i = 0 To n - 1
                        rs.Names.Add(If(astNames(i), r.GetName(i)))
                        Dim t = astTypes(i)
                        If t Is Nothing Then
                            Dim decl = ""
                            Try : decl = r.GetDataTypeName(i) : Catch : End Try
                            If decl IsNot Nothing AndAlso Not {"", "integer", "real", "text", "blob", "null", "numeric"}.Contains(decl.ToLowerInvariant()) Then t = TypeFromDecl(decl)
                        End If
                        rs.Types.Add(t)
                    Next
                    While r.Read()
                        Dim row(n - 1) As Object
                        For i = 0 To n - 1 : row(i) = SafeValue(r, i) : Next
                        rs.Rows.Add(row)
                    End While
                End Using
            End Using
            For i = 0 To rs.Types.Count - 1
                If rs.Types(i) IsNot Nothing Then Continue For
                Dim v = rs.Rows.Select(Function(x) x(i)).FirstOrDefault(Function(x) x IsNot Nothing AndAlso Not TypeOf x Is DBNull)
                Select Case True
                    Case TypeOf v Is Long : rs.Types(i) = New SqlType(If(rs.Rows.All(Function(x) TypeOf x(i) IsNot Long OrElse (CLng(x(i)) <= Integer.MaxValue AndAlso CLng(x(i)) >= Integer.MinValue)), Kind.Int, Kind.BigInt))
                    Case TypeOf v Is Integer : rs.Types(i) = New SqlType(Kind.Int)
                    Case TypeOf v Is Double : rs.Types(i) = New SqlType(Kind.Float)
                    Case TypeOf v Is Boolean : rs.Types(i) = New SqlType(Kind.Bit)
                    Case TypeOf v Is Date : rs.Types(i) = New SqlType(Kind.DateTime)
                    Case TypeOf v Is Decimal : rs.Types(i) = New SqlType(Kind.Decimal, 0, 38, 10)
                    Case TypeOf v Is Byte() : rs.Types(i) = New SqlType(Kind.Binary, -1)
                    Case Else : rs.Types(i) = New SqlType(Kind.String)
                End Select
            Next
            Return New StmtResult With {.Data = rs}
        End Function

        ' ---------------- DDL ----------------
        Private Function ColumnDef(cd As ColumnDefinition, tokens As IList(Of TSqlParserToken), prms As Dictionary(Of String, ParamValue)) As String
            Dim name = "[" & cd.ColumnIdentifier.Value & "]"
            ' Any IDENTITY column becomes SQLite's row key whatever its declared type. Seed and
            ' increment are ignored and the column turns into the primary key, unlike SQL Server.
            If cd.IdentityOptions IsNot Nothing Then Return name & " INTEGER PRIMARY KEY AUTOINCREMENT"
            Dim typeText = DataTypeText(cd.DataType)
            Dim sb As New StringBuilder(name & " " & typeText)
            If TypeFromDecl(typeText).Kind = Kind.String Then sb.Append(" COLLATE CI")
            Dim def = cd.DefaultConstraint
            ' Only literal defaults are kept, so a default such as a function call is dropped. NOT
            ' NULL, CHECK and key constraints on the column are never written, so SQLite enforces
            ' none of them.
            If def IsNot Nothing AndAlso TypeOf def.Expression Is Literal Then
                Dim lit = CType(def.Expression, Literal)
                Dim v As Object = lit.Value
                Select Case TypeFromDecl(typeText).Kind
                    Case Kind.Bit : v = If(ToBit(lit.Value), 1, 0)
                    Case Kind.DateTime : v = "'" & IsoDate(ToDate(lit.Value)) & "'"
                    Case Else : If TypeOf lit Is StringLiteral Then v = "'" & lit.Value.Replace("'", "''") & "'"
                End Select
                If TypeOf lit IsNot NullLiteral Then sb.Append(" DEFAULT " & CStr(v))
            End If
            Return sb.ToString()
        End Function

        Public Shared Function DataTypeText(dt As DataTypeReference) As String
            Dim s = TryCast(dt, SqlDataTypeReference)
            If s Is Nothing Then Return dt.Name.BaseIdentifier.Value.ToLowerInvariant()
            Dim t = s.SqlDataTypeOption.ToString().ToLowerInvariant()
            If s.Parameters.Count > 0 Then t &= "(" & String.Join(",", s.Parameters.Select(Function(p) If(TypeOf p Is MaxLiteral, "-1", p.Value))) & ")"
            Return t
        End Function

        Private Function CreateTable(st As CreateTableStatement, tokens As IList(Of TSqlParserToken), prms As Dictionary(Of String, ParamValue)) As StmtResult
            Dim cols = st.Definition.ColumnDefinitions.Select(Function(cd) ColumnDef(cd, tokens, prms))
            ' Table-level constraints in the definition are not carried over; only the column list
            ' reaches SQLite.
            Exec("CREATE TABLE [" & st.SchemaObjectName.BaseIdentifier.Value & "] (" & String.Join(", ", cols) & ")")
            schemaCache = Nothing
            Return New StmtResult
        End Function

        Private Function AddColumns(st As AlterTableAddTableElementStatement, tokens As IList(Of TSqlParserToken), prms As Dictionary(Of String, ParamValue)) As StmtResult
            For Each cd In st.Definition.ColumnDefinitions
                Exec("ALTER TABLE [" & st.SchemaObjectName.BaseIdentifier.Value & "] ADD COLUMN " & ColumnDef(cd, tokens, prms))
            Next
            schemaCache = Nothing
            Return New StmtResult
        End Function

        ''' <summary>ALTER COLUMN: rebuilds the table with the new declared type when it differs.</summary>
        Private Function AlterColumn(st As AlterTableAlterColumnStatement) As StmtResult
            Dim table = st.SchemaObjectName.BaseIdentifier.Value
            Dim col = st.ColumnIdentifier.Value
            ' An ALTER COLUMN that carries no data type does nothing here, where SQL Server would
            ' apply the option it names.
            If st.DataType Is Nothing Then Return New StmtResult
            Dim newType = DataTypeText(st.DataType)
            Dim info = Query("PRAGMA table_info([" & table & "])")
            If info.Count = 0 Then Throw New InvalidOperationException("Ungültiger Objektname '" & table & "'.")
            Dim hit = info.FirstOrDefault(Function(c) String.Equals(CStr(c(1)), col, StringComparison.OrdinalIgnoreCase))
            If hit Is Nothing Then Throw New InvalidOperationException("Ungültiger Spaltenname '" & col & "'.")
            If String.Equals(CStr(hit(2)), newType, StringComparison.OrdinalIgnoreCase) Then Return New StmtResult
            Dim defs As New List(Of String)
            For Each c In info
                Dim n = CStr(c(1)), t = If(c Is hit, newType, CStr(c(2)))
                If CLng(c(5)) = 1 AndAlso t.ToUpperInvariant() = "INTEGER" Then
                    defs.Add("[" & n & "] INTEGER PRIMARY KEY AUTOINCREMENT")
                Else
                    Dim d = "[" & n & "] " & t & If(TypeFromDecl(t) IsNot Nothing AndAlso TypeFromDecl(t).Kind = Kind.String, " COLLATE CI", "")
                    If Not TypeOf c(4) Is DBNull Then d &= " DEFAULT " & CStr(c(4))
                    defs.Add(d)
                End If
            Next
            Exec("PRAGMA legacy_alter_table=ON")
            Exec("CREATE TABLE [_rebuild] (" & String.Join(", ", defs) & ")")
            Exec("INSERT INTO [_rebuild] SELECT * FROM [" & table & "]")
            Exec("DROP TABLE [" & table & "]")
            Exec("ALTER TABLE [_rebuild] RENAME TO [" & table & "]")
            Exec("PRAGMA legacy_alter_table=OFF")
            schemaCache = Nothing
            Return New StmtResult
        End Function

        Private Function Backup(st As BackupDatabaseStatement, prms As Dictionary(Of String, ParamValue)) As StmtResult
            Dim target As String = Nothing
            For Each d In st.Devices
                If d.PhysicalDevice IsNot Nothing Then target = ValueOf(d.PhysicalDevice, prms)
            Next
            If target Is Nothing Then Throw New NotSupportedException("BACKUP ohne TO DISK wird nicht unterstützt.")
            If Path.DirectorySeparatorChar = "/"c Then
                target = target.Replace("\"c, "/"c)
                ' Where the separator is a forward slash, backslashes become slashes and a drive
                ' prefix such as C: is dropped, so the path is read from the root.
                If target.Length > 2 AndAlso target(1) = ":"c Then target = target.Substring(2)
            End If
            Dim dir = Path.GetDirectoryName(Path.GetFullPath(target))
            If Not Directory.Exists(dir) Then Throw New IOException("Das Sicherungsmedium '" & target & "' kann nicht geöffnet werden.")
            ' An existing file is deleted and replaced by a plain SQLite copy made with VACUUM
            ' INTO. SQL Server by default appends to the existing media and writes its own backup
            ' format.
            If File.Exists(target) Then File.Delete(target)
            Using c = con.CreateCommand()
                c.CommandText = "VACUUM INTO @f"
                c.Parameters.AddWithValue("@f", Path.GetFullPath(target))
                c.ExecuteNonQuery()
            End Using
            Return New StmtResult
        End Function

        Private Shared Function ValueOf(e As ValueExpression, prms As Dictionary(Of String, ParamValue)) As String
            If TypeOf e Is VariableReference Then
                Dim p As ParamValue = Nothing
                If prms.TryGetValue(CType(e, VariableReference).Name, p) Then Return CStr(p.Value)
                Throw New InvalidOperationException("Die skalare Variable " & CType(e, VariableReference).Name & " muss deklariert werden.")
            End If
            Return CType(e, Literal).Value
        End Function

        ''' <summary>Fills the temporary catalog tables that stand for INFORMATION_SCHEMA.COLUMNS/TABLES and sys.objects.</summary>
        Private Sub RefreshCatalog()
            ' This catalog always reports schema dbo and leaves NUMERIC_PRECISION and
            ' NUMERIC_SCALE empty, unlike SQL Server's views.
            Exec("CREATE TEMP TABLE IF NOT EXISTS INFORMATION_SCHEMA_COLUMNS (TABLE_CATALOG nvarchar(128) COLLATE CI, TABLE_SCHEMA nvarchar(128) COLLATE CI, TABLE_NAME nvarchar(128) COLLATE CI, COLUMN_NAME nvarchar(128) COLLATE CI, ORDINAL_POSITION int, COLUMN_DEFAULT nvarchar(4000), IS_NULLABLE varchar(3), DATA_TYPE nvarchar(128) COLLATE CI, CHARACTER_MAXIMUM_LENGTH int, NUMERIC_PRECISION int, NUMERIC_SCALE int)")
            Exec("CREATE TEMP TABLE IF NOT EXISTS INFORMATION_SCHEMA_TABLES (TABLE_CATALOG nvarchar(128) COLLATE CI, TABLE_SCHEMA nvarchar(128) COLLATE CI, TABLE_NAME nvarchar(128) COLLATE CI, TABLE_TYPE varchar(10))")
            Exec("CREATE TEMP TABLE IF NOT EXISTS sys_objects (name nvarchar(128) COLLATE CI, object_id int, type char(2), type_desc nvarchar(60))")
            Exec("DELETE FROM INFORMATION_SCHEMA_COLUMNS") : Exec("DELETE FROM INFORMATION_SCHEMA_TABLES") : Exec("DELETE FROM sys_objects")
            Dim id = 0
            For Each t In Query("SELECT name, type FROM main.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND name NOT LIKE '\_%' ESCAPE '\'")
                Dim name = CStr(t(0)), isView = CStr(t(1)) = "view"
                ' Object ids are counted afresh from 1 on every refresh, so they can change
                ' between queries. SQL Server's object_id stays fixed for an object.
                id += 1
                Using c = con.CreateCommand()
                    c.CommandText = "INSERT INTO INFORMATION_SCHEMA_TABLES VALUES (@c, 'dbo', @n, @t); INSERT INTO sys_objects VALUES (@n, @i, @o, @d)"
                    c.Parameters.AddWithValue("@c", Catalog) : c.Parameters.AddWithValue("@n", name) : c.Parameters.AddWithValue("@t", If(isView, "VIEW", "BASE TABLE"))
                    c.Parameters.AddWithValue("@i", id) : c.Parameters.AddWithValue("@o", If(isView, "V", "U")) : c.Parameters.AddWithValue("@d", If(isView, "VIEW", "USER_TABLE"))
                    c.ExecuteNonQuery()
                End Using
                For Each col In Query("PRAGMA table_info([" & name & "])")
                    Dim decl = If(TypeOf col(2) Is DBNull, "", CStr(col(2)))
                    Dim baseType = decl.Split("("c)(0).Trim().ToLowerInvariant()
                    If baseType = "integer" Then baseType = "int"
                    Dim st = TypeFromDecl(decl)
                    Using c = con.CreateCommand()
                        c.CommandText = "INSERT INTO INFORMATION_SCHEMA_COLUMNS VALUES (@c, 'dbo', @n, @col, @pos, @def, @nul, @dt, @len, NULL, NULL)"
                        c.Parameters.AddWithValue("@c", Catalog) : c.Parameters.AddWithValue("@n", name) : c.Parameters.AddWithValue("@col", col(1))
                        c.Parameters.AddWithValue("@pos", CLng(col(0)) + 1) : c.Parameters.AddWithValue("@def", col(4))
                        c.Parameters.AddWithValue("@nul", If(CLng(col(3)) = 1, "NO", "YES")) : c.Parameters.AddWithValue("@dt", baseType)
                        c.Parameters.AddWithValue("@len", If(st IsNot Nothing AndAlso st.Kind = Kind.String, CObj(st.Length), DBNull.Value))
                        c.ExecuteNonQuery()
                    End Using
                Next
            Next
            For Each p In Query("SELECT name FROM _procs")
                id += 1
                Using c = con.CreateCommand()
                    c.CommandText = "INSERT INTO sys_objects VALUES (@n, @i, 'P', 'SQL_STORED_PROCEDURE')"
                    c.Parameters.AddWithValue("@n", p(0)) : c.Parameters.AddWithValue("@i", id)
                    c.ExecuteNonQuery()
                End Using
            Next
        End Sub

        ' ---------------- value conversions (SQL Server's implicit conversions) ----------------
        Public Shared Function IsoDate(d As Date) As String
            Return d.ToString(If(d.Millisecond = 0, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff"), Inv)
        End Function

        Private Shared ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss",
            "d.M.yyyy", "d.M.yyyy H:mm", "d.M.yyyy H:mm:ss", "d.M.yyyy H:mm:ss.FFF", "d.M.yy", "d.M.yy H:mm", "d.M.yy H:mm:ss", "d/M/yyyy", "d/M/yyyy H:mm:ss", "d/M/yyyy H:mm", "d-M-yyyy", "yyyyMMdd", "yyyyMMdd HH:mm:ss"}

        Public Shared Function ToDate(v As Object) As Date
            If TypeOf v Is Date Then Return CDate(v)
            If TypeOf v Is Double OrElse TypeOf v Is Long Then Return New Date(1900, 1, 1).AddDays(CDbl(v))
            Dim s = CStr(v).Trim()
            Dim d As Date
            ' Only these fixed formats are read, whatever SET DATEFORMAT or SET LANGUAGE say. SQL
            ' Server takes those settings into account for ambiguous strings.
            If Date.TryParseExact(s, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            Throw New InvalidCastException("Fehler beim Konvertieren einer Zeichenfolge in ein Datum und/oder eine Uhrzeit ('" & s & "').")
        End Function

        Public Shared Function ToLong(v As Object) As Long
            If TypeOf v Is Long Then Return CLng(v)
            If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
            If TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Integer Then Return CLng(Math.Truncate(CDbl(v)))
            Dim s = Convert.ToString(v, Inv).Trim()
            If s = "" Then Return 0
            Dim l As Long
            If Long.TryParse(s, NumberStyles.Integer, Inv, l) Then Return l
            Throw New InvalidCastException("Fehler beim Konvertieren des varchar-Werts '" & s & "' in den int-Datentyp.")
        End Function

        Public Shared Function ToDouble(v As Object) As Double
            If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
            If TypeOf v Is String Then
                Dim s = CStr(v).Trim()
                If s = "" Then Return 0
                Dim d As Double
                If Double.TryParse(s, NumberStyles.Float, Inv, d) Then Return d
                Throw New InvalidCastException("Fehler beim Konvertieren des Datentyps varchar in float ('" & s & "').")
            End If
            Return Convert.ToDouble(v, Inv)
        End Function

        Public Shared Function ToBit(v As Object) As Boolean
            If TypeOf v Is Boolean Then Return CBool(v)
            If TypeOf v Is String Then
                Dim s = CStr(v).Trim()
                If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return True
                If s.Equals("false", StringComparison.OrdinalIgnoreCase) OrElse s = "" Then Return False
                Return ToDouble(s) <> 0
            End If
            Return ToDouble(v) <> 0
        End Function

        Public Shared Function ToText(v As Object) As String
            If TypeOf v Is Date Then Return IsoDate(CDate(v))
            If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
            If TypeOf v Is Byte() Then Return BitConverter.ToString(CType(v, Byte())).Replace("-", "")
            Return Convert.ToString(v, Inv)
        End Function

        ' ---------------- SQLite functions that carry the T-SQL semantics ----------------
        Private Shared registered As Boolean
        Public Shared Sub RegisterFunctions()
            If registered Then Return
            registered = True
            For Each t In {GetType(FnDate), GetType(FnBit), GetType(FnNow), GetType(FnDateAdd), GetType(FnDateDiff), GetType(FnDatePart), GetType(FnConvert), GetType(FnNewId), GetType(FnRight), GetType(CollationCI), GetType(FnLike)}
                SqliteFunction.RegisterFunction(t)
            Next
        End Sub

        Public Shared Function Part(p As Object) As String
            Select Case CStr(p).ToLowerInvariant()
                Case "d", "dd", "day" : Return "day"
                Case "m", "mm", "month" : Return "month"
                Case "yy", "yyyy", "year" : Return "year"
                Case "q", "qq", "quarter" : Return "quarter"
                Case "wk", "ww", "week" : Return "week"
                Case "hh", "hour" : Return "hour"
                Case "mi", "n", "minute" : Return "minute"
                Case "ss", "s", "second" : Return "second"
                Case "dy", "y", "dayofyear" : Return "dayofyear"
                Case "dw", "weekday" : Return "weekday"
                Case Else : Return CStr(p).ToLowerInvariant()
            End Select
        End Function

        Public Shared Function IsNull(v As Object) As Boolean
            Return v Is Nothing OrElse TypeOf v Is DBNull
        End Function
    End Class

    ''' <summary>SQL Server's default case-insensitive collation (also for umlauts).</summary>
    <SqliteFunction(Name:="CI", FuncType:=FunctionType.Collation)>
    Public Class CollationCI
        Inherits SqliteFunction
        Public Overrides Function Compare(a As String, b As String) As Integer
            Return String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), CultureInfo.InvariantCulture, CompareOptions.IgnoreCase)
        End Function
    End Class

    ''' <summary>LIKE as SQL Server does it: case-insensitive, % and _ and [..] classes.</summary>
    <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class FnLike
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If Engine.IsNull(args(0)) OrElse Engine.IsNull(args(1)) Then Return DBNull.Value
            Dim pat = Engine.ToText(args(0)), rx As New StringBuilder("^")
            Dim i = 0
            While i < pat.Length
                Dim ch = pat(i)
                If ch = "%"c Then
                    rx.Append(".*")
                ElseIf ch = "_"c Then
                    rx.Append(".")
                ElseIf ch = "["c AndAlso pat.IndexOf("]"c, i) > i Then
                    Dim j = pat.IndexOf("]"c, i)
                    ' The caret is escaped, so [^abc] matches a caret or one of the letters
                    ' instead of negating the class as SQL Server does. There is also no ESCAPE
                    ' clause, since only two arguments are taken.
                    rx.Append("[" & pat.Substring(i + 1, j - i - 1).Replace("\", "\\").Replace("^", "\^") & "]")
                    i = j
                Else
                    rx.Append(Text.RegularExpressions.Regex.Escape(ch.ToString()))
                End If
                i += 1
            End While
            rx.Append("$")
            Return If(Text.RegularExpressions.Regex.IsMatch(Engine.ToText(args(1)), rx.ToString(), Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline Or Text.RegularExpressions.RegexOptions.CultureInvariant), 1L, 0L)
        End Function
    End Class

    <SqliteFunction(Name:="ts_date", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class FnDate
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If Engine.IsNull(args(0)) Then Return DBNull.Value
            Return Engine.IsoDate(Engine.ToDate(args(0)))
        End Function
    End Class

    <SqliteFunction(Name:="ts_bit", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class FnBit
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If Engine.IsNull(args(0)) Then Return DBNull.Value
            Return If(Engine.ToBit(args(0)), 1L, 0L)
        End Function
    End Class

    <SqliteFunction(Name:="ts_now", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Public Class FnNow
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Return Engine.IsoDate(Date.Now)
        End Function
    End Class

    <SqliteFunction(Name:="ts_newid", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Public Class FnNewId
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            ' Gives the lowercase text form of a new GUID, whereas SQL Server's NEWID converted to
            ' text is uppercase.
            Return Guid.NewGuid().ToString()
        End Function
    End Class

    <SqliteFunction(Name:="ts_right", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class FnRight
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If Engine.IsNull(args(0)) Then Return DBNull.Value
            Dim s = Engine.ToText(args(0)), n = CInt(Engine.ToLong(args(1)))
            Return If(n >= s.Length, s, s.Substring(s.Length - n))
        End Function
    End Class

    <SqliteFunction(Name:="ts_dateadd", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Public Class FnDateAdd
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If Engine.IsNull(args(1)) OrElse Engine.IsNull(args(2)) Then Return DBNull.Value
            Dim d = Engine.ToDate(args(2)), n = CInt(Engine.ToLong(args(1)))
            Select Case Engine.Part(args(0))
                Case "year" : d = d.AddYears(n)
                Case "quarter" : d = d.AddMonths(3 * n)
                Case "month" : d = d.AddMonths(n)
                Case "week" : d = d.AddDays(7 * n)
                Case "hour" : d = d.AddHours(n)
                Case "minute" : d = d.AddMinutes(n)
                Case "second" : d = d.AddSeconds(n)
                ' Parts not listed, such as millisecond, add days here, where SQL Server adds the
                ' named unit.
                Case Else : d = d.AddDays(n)
            End Select
            Return Engine.IsoDate(d)
        End Function
    End Class

    <SqliteFunction(Name:="ts_datediff", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Public Class FnDateDiff
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If Engine.IsNull(args(1)) OrElse Engine.IsNull(args(2)) Then Return DBNull.Value
            Dim a = Engine.ToDate(args(1)), b = Engine.ToDate(args(2))
            Select Case Engine.Part(args(0))
                Case "year" : Return CLng(b.Year - a.Year)
                Case "quarter" : Return CLng((b.Year - a.Year) * 4 + ((b.Month - 1) \ 3 - (a.Month - 1) \ 3))
                Case "month" : Return CLng((b.Year - a.Year) * 12 + b.Month - a.Month)
                Case "week" : Return CLng(Math.Floor((b.Date.AddDays(-CInt(b.DayOfWeek)) - a.Date.AddDays(-CInt(a.DayOfWeek))).TotalDays / 7))
                Case "hour" : Return CLng(Math.Floor((b - a.Date.AddHours(a.Hour)).TotalHours))
                Case "minute" : Return CLng((New Date(b.Year, b.Month, b.Day, b.Hour, b.Minute, 0) - New Date(a.Year, a.Month, a.Day, a.Hour, a.Minute, 0)).TotalMinutes)
                Case "second" : Return CLng((New Date(b.Year, b.Month, b.Day, b.Hour, b.Minute, b.Second) - New Date(a.Year, a.Month, a.Day, a.Hour, a.Minute, a.Second)).TotalSeconds)
                Case Else : Return CLng((b.Date - a.Date).TotalDays)
            End Select
        End Function
    End Class

    <SqliteFunction(Name:="ts_datepart", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class FnDatePart
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If Engine.IsNull(args(1)) Then Return DBNull.Value
            Dim d = Engine.ToDate(args(1))
            Select Case Engine.Part(args(0))
                Case "year" : Return CLng(d.Year)
                Case "quarter" : Return CLng((d.Month - 1) \ 3 + 1)
                Case "month" : Return CLng(d.Month)
                Case "hour" : Return CLng(d.Hour)
                Case "minute" : Return CLng(d.Minute)
                Case "second" : Return CLng(d.Second)
                Case "dayofyear" : Return CLng(d.DayOfYear)
                ' Weekday always counts Sunday as 1, as if SET DATEFIRST were 7, and week below
                ' uses the same Sunday start. SQL Server follows the session's DATEFIRST setting
                ' for both.
                Case "weekday" : Return CLng(d.DayOfWeek) + 1
                Case "week" : Return CLng(CultureInfo.InvariantCulture.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday))
                Case Else : Return CLng(d.Day)
            End Select
        End Function
    End Class

    <SqliteFunction(Name:="ts_convert", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class FnConvert
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If Engine.IsNull(args(1)) Then Return DBNull.Value
            Dim t = Engine.TypeFromDecl(CStr(args(0)))
            Select Case t.Kind
                Case Kind.Int, Kind.BigInt : Return Engine.ToLong(args(1))
                ' Decimal targets become a Double, so the declared precision and scale are neither
                ' applied nor rounded to, unlike SQL Server's CONVERT to decimal.
                Case Kind.Float, Kind.Decimal : Return Engine.ToDouble(args(1))
                Case Kind.Bit : Return If(Engine.ToBit(args(1)), 1L, 0L)
                Case Kind.DateTime : Return Engine.IsoDate(Engine.ToDate(args(1)))
                Case Else
                    ' A target with no length, such as plain varchar, gets 4000 from TypeFromDecl,
                    ' while SQL Server's CONVERT uses 30. Long text is therefore not cut here
                    ' where SQL Server would cut it.
                    Dim s = Engine.ToText(args(1))
                    If t.Length > 0 AndAlso s.Length > t.Length Then s = s.Substring(0, t.Length)
                    Return s
            End Select
        End Function
    End Class
End Namespace
