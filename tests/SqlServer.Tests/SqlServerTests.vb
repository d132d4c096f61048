Imports SqlServerStandIn

''' <summary>Starts the stand-in in-process on a free port with a temporary data folder.</summary>
Public Class ServerFixture
    Implements IDisposable
    Public ReadOnly Server As TdsServer
    Public ReadOnly DataFolder As String = Path.Combine(Path.GetTempPath(), "sqlstandin-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Server = New TdsServer(0, DataFolder)
        Server.SchemaFolder = SchemaFolder()
        Server.Start()
    End Sub

    Private Shared Function SchemaFolder(<Runtime.CompilerServices.CallerFilePath> Optional thisFile As String = "") As String
        Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(thisFile), "..", "..", "003_IXRERA", "Datenbank"))
    End Function

    Public Function Open(Optional db As String = "SIEMI_Test") As SqlConnection
        Dim c As New SqlConnection("data source=127.0.0.1," & Server.Port & ";initial catalog=" & db & ";Current Language=GERMAN;User ID=SIEMI;Password=x;Pooling=false")
        c.Open()
        Return c
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
    End Sub
End Class

Public Class SqlServerTests
    Implements IClassFixture(Of ServerFixture)
    Private ReadOnly fx As ServerFixture

    Public Sub New(f As ServerFixture)
        fx = f
    End Sub

    Private Function Scalar(c As SqlConnection, sql As String) As Object
        Using cmd As New SqlCommand(sql, c)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Sub Exec(c As SqlConnection, sql As String)
        Using cmd As New SqlCommand(sql, c)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub SeededDatabaseAnswersTheLoginQueries()
        Using c = fx.Open()
            Using cmd As New SqlCommand("SELECT FirmaId, FirmaName, Status from mFirma2012 where Version = 2018", c)
                Using r = cmd.ExecuteReader()
                    Assert.True(r.Read())
                    Assert.Equal(1, r.GetInt32(0))
                    Assert.Equal("Musterfirma", r.GetString(1))
                    Assert.Equal("0", r.GetString(2))
                End Using
            End Using
            Dim sql = "Select mBenutzer.MitarbeiterId, mBenutzer.StatusId, mBenutzer.StatusIdTaxJ, mMitarbeiter.Status, mMitarbeiter.Kurzzeichen  From mBenutzer Inner Join mMitarbeiter on mBenutzer.MitarbeiterId = mMitarbeiter.MitarbeiterId Where mBenutzer.BenutzerName = @BenutzerName and mBenutzer.Passwort = @Passwort"
            Dim hash = BitConverter.ToString(System.Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.ASCII.GetBytes("admin")))
            For Each pw In {hash, "00-11"}
                Using cmd As New SqlCommand(sql, c)
                    cmd.Parameters.AddWithValue("@BenutzerName", "ADMIN")
                    cmd.Parameters.AddWithValue("@Passwort", pw)
                    Using r = cmd.ExecuteReader()
                        Assert.Equal(pw = hash, r.HasRows)
                    End Using
                End Using
            Next
            Dim ex = Assert.Throws(Of SqlException)(Sub() Scalar(c, "select Missing from mFirma2012"))
            Assert.Contains("Missing", ex.Message)
        End Using
    End Sub

    <Fact>
    Public Sub BatchesWithoutSeparatorsAndScopeIdentity()
        Using c = fx.Open()
            Using cmd As New SqlCommand("INSERT INTO mAnhangDaten (Art, Datei) VALUES (@Art, @Datei); SELECT SCOPE_IDENTITY() AS Id", c)
                cmd.Parameters.Add("@Art", SqlDbType.VarChar, 10).Value = "pdf"
                cmd.Parameters.Add("@Datei", SqlDbType.Image).Value = New Byte() {1, 2, 3}
                Dim id = CInt(cmd.ExecuteScalar())
                Assert.True(id > 0)
                Using rd As New SqlCommand("select Datei from mAnhangDaten where AnhangDatenId = " & id, c)
                    Using r = rd.ExecuteReader()
                        r.Read()
                        Dim buf(10) As Byte
                        Assert.Equal(3L, r.GetBytes(0, 0, buf, 0, 11))
                    End Using
                End Using
                Exec(c, "DELETE FROM mAnhang Where AnhangDatenId in (" & id & ")DELETE FROM mAnhangDaten Where AnhangDatenId in (" & id & ")")
                Assert.Equal(0, CInt(Scalar(c, "select Count(*) From mAnhangDaten where AnhangDatenId = " & id)))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AccessJoinsCommaJoinsTopDistinctUnion()
        Using c = fx.Open()
            Exec(c, "INSERT INTO mProjekte (FirmaId, ProjekteNummer, AdressenId, WaehrungId) VALUES (1, 'P1', 1, 1)")
            Dim sql = "SELECT distinct TOP 1 (mMitarbeiter.Kurzzeichen), B.Code FROM ((mBenutzer INNER JOIN mMitarbeiter ON mBenutzer.MitarbeiterId = mMitarbeiter.MitarbeiterId) INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId) left outer join mProjekte P on P.AdressenId = mAdressen.AdressenId, mWaehrung B where B.WaehrungId = P.WaehrungId order by B.Code"
            Using r = New SqlCommand(sql, c).ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal("ADM", r.GetString(0))
                Assert.Equal("CHF", r.GetString(1))
                Assert.False(r.Read())
            End Using
            Dim n = 0
            Using r = New SqlCommand("select Code from mWaehrung UNION select Code from mWaehrung UNION select code from dLand where code = 'ch'", c).ExecuteReader()
                While r.Read() : n += 1 : End While
            End Using
            Assert.Equal(3, n)
            Assert.Equal("Schweiz", Scalar(c, "select name from dLand where code like @c + '%'".Replace("@c", "'c'")))
        End Using
    End Sub

    <Fact>
    Public Sub GermanDatesAndDateFunctions()
        Using c = fx.Open()
            Exec(c, "INSERT INTO mPendenzenListe (Bemerkung, DatumErledigt, AusblendenNachTage) VALUES ('d1', '15.03.2024 10:30:00', '5')")
            Using r = New SqlCommand("select DatumErledigt, DATEADD(Day, CONVERT(INT, AusblendenNachTage), DatumErledigt), DateDiff(D, DatumErledigt, '20.03.2024'), year(DatumErledigt), Month(DatumErledigt) from mPendenzenListe where Bemerkung = 'd1' and DatumErledigt >= '15.03.2024' and '01.03.2024' <= DATEADD(Day, CONVERT(INT, AusblendenNachTage), DatumErledigt)", c).ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal(New Date(2024, 3, 15, 10, 30, 0), r.GetDateTime(0))
                Assert.Equal(New Date(2024, 3, 20, 10, 30, 0), r.GetDateTime(1))
                Assert.Equal(5, r.GetInt32(2))
                Assert.Equal(2024, r.GetInt32(3))
                Assert.Equal(3, r.GetInt32(4))
            End Using
            Using cmd As New SqlCommand("select count(*) from mPendenzenListe where DatumErledigt between @a and @b", c)
                cmd.Parameters.AddWithValue("@a", New Date(2024, 3, 15))
                cmd.Parameters.AddWithValue("@b", "16.03.2024")
                Assert.Equal(1, CInt(cmd.ExecuteScalar()))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ImplicitConversions()
        Using c = fx.Open()
            Exec(c, "UPDATE mFirma2012 SET Visum1 = 'True', Visum2 = '0' WHERE FirmaId = 1")
            Using r = New SqlCommand("select Visum1, Visum2 from mFirma2012 where Visum1 = 'True' and Version = '2018' and Status = 0", c).ExecuteReader()
                Assert.True(r.Read())
                Assert.True(r.GetBoolean(0))
                Assert.False(r.GetBoolean(1))
            End Using
            Exec(c, "INSERT INTO mRapporte (RapporteNummer, FakturenArt, FakturenNummer, Anzahl) VALUES ('R1', '0', 7, 2)")
            Using r = New SqlCommand("select CASE WHEN mRapporte.FakturenArt ='1' then mRapporte.FakturenNummer else ' ' END from mRapporte where RapporteNummer = 'r1'", c).ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal(0, r.GetInt32(0))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AggregatesKeepSqlServerTypes()
        Using c = fx.Open()
            Exec(c, "INSERT INTO mRechnung (FakturenNummer, FakturenArt, FakturenBetrag) VALUES (41, '1', 10)")
            Exec(c, "INSERT INTO mRechnung (FakturenNummer, FakturenArt, FakturenBetrag) VALUES (42, '2', 5)")
            Using r = New SqlCommand("select sum(abs(FakturenBetrag)), Count(*), Max(FakturenNummer), (select sum(FakturenBetrag) From mRechnung where FakturenArt in ('1','2')) as Bill from mRechnung where FakturenArt = 1 or FakturenArt = 2", c).ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal(15.0, r.GetDouble(0))
                Assert.Equal(2, r.GetInt32(1))
                Assert.Equal(42, r.GetInt32(2))
                Assert.Equal(15.0, r.GetDouble(3))
            End Using
            Assert.IsType(Of Decimal)(Scalar(c, "select Faktor from mWaehrung where Code = 'EUR'"))
        End Using
    End Sub

    <Fact>
    Public Sub TypedParametersRoundTrip()
        Using c = fx.Open()
            Dim longText = New String("x"c, 5000)
            Using cmd As New SqlCommand("INSERT INTO mFunktionen (Bezeichnung, Text, FirmaId, UpdatedBy, UpdatedDate) VALUES (@B, @T, @F, @U, @D)", c)
                cmd.Parameters.Add("@B", SqlDbType.VarChar, 100).Value = "Funktion ä"
                cmd.Parameters.Add("@T", SqlDbType.VarChar, 3000).Value = "Text"
                cmd.Parameters.AddWithValue("@F", 1)
                cmd.Parameters.Add("@U", SqlDbType.BigInt).Value = 2L
                cmd.Parameters.AddWithValue("@D", New Date(2024, 1, 2, 3, 4, 5))
                Assert.Equal(1, cmd.ExecuteNonQuery())
            End Using
            Using cmd As New SqlCommand("select Bezeichnung, UpdatedDate, UpdatedBy, @L from mFunktionen where Bezeichnung = @B and FirmaId = @F", c)
                cmd.Parameters.AddWithValue("@B", "FUNKTION Ä")
                cmd.Parameters.AddWithValue("@F", 1.0)
                cmd.Parameters.AddWithValue("@L", longText)
                Using r = cmd.ExecuteReader()
                    Assert.True(r.Read())
                    Assert.Equal("Funktion ä", r.GetString(0))
                    Assert.Equal(New Date(2024, 1, 2, 3, 4, 5), r.GetDateTime(1))
                    Assert.Equal(2, r.GetInt32(2))
                    Assert.Equal(longText, r.GetString(3))
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TransactionsCommitAndRollBack()
        Using c = fx.Open()
            Dim t = c.BeginTransaction()
            Using cmd As New SqlCommand("INSERT INTO mTextkonserven (Text) VALUES ('weg')", c, t)
                cmd.ExecuteNonQuery()
            End Using
            t.Rollback()
            t = c.BeginTransaction(IsolationLevel.ReadCommitted, "SampleTransaction")
            Using cmd As New SqlCommand("INSERT INTO mTextkonserven (Text) VALUES ('da')", c, t)
                cmd.ExecuteNonQuery()
            End Using
            t.Commit()
            Assert.Equal(0, CInt(Scalar(c, "select count(*) from mTextkonserven where Text = 'weg'")))
            Assert.Equal(1, CInt(Scalar(c, "select count(*) from mTextkonserven where Text = 'da'")))
        End Using
    End Sub

    <Fact>
    Public Sub CatalogQueriesAndAlterTable()
        Using c = fx.Open()
            Dim has = Function(sql As String)
                          Using r = New SqlCommand(sql, c).ExecuteReader()
                              Return r.HasRows
                          End Using
                      End Function
            Assert.True(has("select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mrapporte' and COLUMN_NAME='Visum1'"))
            Assert.False(has("select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mRapporte' and COLUMN_NAME='Neu1'"))
            Exec(c, "ALTER TABLE mRapporte ADD Neu1 bit null, Neu2 Float NULL")
            Assert.True(has("select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mRapporte' and COLUMN_NAME='Neu2'"))
            Exec(c, "ALTER TABLE mRapporte ALTER COLUMN Jahr varchar(4) NULL ALTER TABLE mRapporte ALTER COLUMN Neu2 int NULL")
            Exec(c, "INSERT INTO mRapporte (RapporteNummer, Neu2) VALUES ('R2', 3)")
            Assert.IsType(Of Integer)(Scalar(c, "select top 1 Neu2 from mRapporte where Neu2 is not null"))
            Assert.False(has("select * from sys.objects where type='P' AND name = 'sp_getadressen'"))
            Exec(c, "CREATE PROCEDURE SP_GETADRESSEN @a int AS SELECT 1")
            Assert.True(has("select * from sys.objects where type='P' AND name = 'sp_getadressen'"))
            Exec(c, "CREATE VIEW [dbo].[vTest] AS SELECT isnull(menu.WebMenu,0) as W, cast(menu.MenuLevel as int) as L FROM mMenu2 menu")
            Assert.True(has("select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='vTest'"))
        End Using
    End Sub

    <Fact>
    Public Sub BackupWritesARealCopy()
        Using c = fx.Open()
            Dim target = Path.Combine(fx.DataFolder, "SIEMI_Test.BAK")
            Using cmd As New SqlCommand("BACKUP DATABASE @Datenbank TO DISK = @Pfad WITH NOFORMAT, INIT,  NAME = @Name, SKIP, NOREWIND, NOUNLOAD,  STATS = 10", c)
                cmd.Parameters.AddWithValue("@Datenbank", "SIEMI_Test")
                cmd.Parameters.AddWithValue("@Pfad", target)
                cmd.Parameters.AddWithValue("@Name", "SIEMI_Test-Vollständig Datenbank Sichern")
                cmd.ExecuteNonQuery()
            End Using
            Exec(c, String.Format("backup log [{0}] to disk = N'NUL:' dbcc shrinkfile(N'{0}_Log', 10)", "SIEMI_Test"))
            Using copy As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & target)
                copy.Open()
                Using cmd = copy.CreateCommand()
                    cmd.CommandText = "select FirmaName from mFirma2012"
                    Assert.Equal("Musterfirma", cmd.ExecuteScalar())
                End Using
            End Using
        End Using
    End Sub
End Class
