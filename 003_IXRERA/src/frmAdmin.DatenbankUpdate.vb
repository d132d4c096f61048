Imports System.IO
Imports Serialport.SerialPortLib
Imports INIFileInteropVB
Imports Infragistics.Win
Imports Microsoft.Win32
Imports GemBox.Document
Imports System.Management

Partial Public Class frmAdmin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole upgrade as one long sequence on a single open connection. Most steps read the
    ''' catalog first and change the schema only when the object or column is missing, so most of
    ''' the work is skipped when the button is pressed again on an upgraded database. No step runs
    ''' inside a transaction, so a failure leaves every earlier change in place. Several steps
    ''' depend on earlier ones: menu columns must exist before the menu updates, tables before their
    ''' foreign keys, and columns before the views that select them. Keep that order when moving a
    ''' block.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        ' Holds the SQL text of the current step. Each step starts it with a plain assignment and
        ' may then append more statements with += or &. Because of that, no text from an earlier
        ' step ever reaches the next batch.
        Dim mysql As String
        ' Used only for the update that sets Gesperrt on every existing address. That update runs
        ' on its own command object, MySQLCmd, and not on the shared MsSqlCmd.
        Dim myfix As String
        ' True means the table, view or procedure was not found and has to be created. Each of
        ' those steps sets it back to True before its catalog query, so the result of an earlier
        ' step never decides a later one.
        Dim fixtable As Boolean = True
        ' True means the column was not found and has to be added. The StatusIdTaxN step near the
        ' end reads it the other way round, as its own note explains.
        Dim fixcolumn As Boolean = True
        ' Counts the failed change steps. It alone decides whether the final line reports success
        ' or failure.
        Dim ifehler As Short = 0

        ' Any answer other than Yes ends the method before the cursor changes or a connection is
        ' opened.
        If MsgBox("Update SIEMI 2018 1.06 starten?", vbYesNo, "SIEMI") <> vbYes Then Exit Sub

        ' The whole upgrade runs synchronously on the UI thread, so the form does not process
        ' messages while a step runs. Lines appended to txtInfo therefore typically become visible
        ' only when a message box appears or when the handler returns.
        Cursor.Current = Cursors.AppStarting
        ' Assigning Text, rather than appending to it, clears the log of any earlier run. Every
        ' later line is appended with += and ends with vbCrLf or strCtrlReturn.
        txtInfo.Text = "Start Update SIEMI 2018 1.06" & vbCrLf
        txtInfo.Text += " " & vbCrLf

        ' Only an MSSQL database is upgraded. For every other myDatabase value, the method changes
        ' nothing.
        If myDatabase = "MSSQL" Then
            ' Opened once and shared by every check and change below. Every Exit Sub after the
            ' Open closes it first. The normal path closes and disposes it at the very end.
            Dim MsSqlConnection As New SqlClient.SqlConnection
            Dim MsSqlDA As New SqlClient.SqlDataAdapter
            ' This single command is reused for nearly every step, with Connection and CommandText
            ' set again each time.
            Dim MsSqlCmd As New SqlClient.SqlCommand
            ' Only one reader may be open on a connection at a time unless multiple active result
            ' sets are enabled. Every check therefore closes its reader before the next command
            ' runs on MsSqlConnection.
            Dim DataReader As SqlClient.SqlDataReader

            'Verbindung oeffnen
            MsSqlConnection.ConnectionString = myConnectionString
            ' Open is not inside a Try, so a connection failure leaves the handler through the
            ' exception before any step has run. INFORMATION_SCHEMA and sys.objects describe only
            ' the database the connection points to, and every unqualified table name also
            ' resolves there. myConnectionString therefore decides which database is examined and
            ' upgraded.
            MsSqlConnection.Open()

            '-------------------------------------------------------------------------------
            '-- Anpassungen für SIEMI 2018
            '-------------------------------------------------------------------------------
            'Anpassung Visum 1 und Visum 2 in mRapporte
            fixcolumn = True
            ' The query returns one row per matching column, so HasRows tells whether Visum1
            ' already exists. Only TABLE_NAME is filtered, so a table of that name in any schema
            ' counts. The flag is set back to True before every check, so that the previous step's
            ' result cannot carry over.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mRapporte' and COLUMN_NAME='Visum1'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                ' ExecuteReader returns a reader even when no column matches, and HasRows is then
                ' False. No value is read from the returned rows. Only whether at least one row
                ' exists matters.
                DataReader = MsSqlCmd.ExecuteReader()

                ' A failing check ends the whole upgrade and closes the connection. A failing
                ' change only raises ifehler and lets the next step run.
                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                ' A check failure is reported twice: in a message box that carries the server's
                ' text from ex.Message, and as a line in txtInfo. The message box blocks until it
                ' is closed, and the connection stays open while it shows.
                MsgBox("Fehler 1 beim Einfügen des Visums für Rapporte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                ' Lines starting with ** mark failures, and lines starting with >> mark changes
                ' that were applied. A run on an already upgraded database therefore shows few >>
                ' lines, apart from the steps that run on every upgrade.
                txtInfo.Text += "** Fehler beim Einfügen des Visums für Rapporte!" & vbCrLf
                MsSqlConnection.Close()
                ' Leaving here skips every later step and also the final verdict, so txtInfo ends
                ' with this error line. Nothing reports ifehler on this path.
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen Visum1 + Visum 2
            If fixcolumn = True Then
                ' Visum1 is the marker for both columns. Both are added in a single ALTER
                ' statement, so they are added together or not at all.
                mysql = "ALTER TABLE mRapporte ADD Visum1 bit null, Visum2 bit null "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    ' No transaction is open, so each ExecuteNonQuery commits on its own when it
                    ' returns. The two Visum columns therefore stay in place even if a later step
                    ' fails.
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    ' This line is reached only when ExecuteNonQuery did not throw, so a >> line
                    ' appears only for a change that was actually applied. A skipped step writes
                    ' nothing at all.
                    txtInfo.Text += ">> Visumfelder für Rapporte eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler 1 beim Einfügen der Visumfelder für Rapporte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen des Visums für Rapporte!" & vbCrLf
                    ' A failed add is counted, and the next step still runs. vReportsAusRapMit and
                    ' vReportsAusRapPro both select Visum1. If either view is still to be created
                    ' later in the same run, its CREATE fails too and is counted a second time.
                    ifehler = ifehler + 1
                End Try
            End If

            'Anpassung ProAnzahl und Rabatt in mRapporte
            fixcolumn = True
            ' ProAnzahl and Rabatt are read by vRapporte, vReportsAusRapMit and vReportsAusRapPro.
            ' This step therefore has to stay ahead of those three view steps.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mRapporte' and COLUMN_NAME='ProAnzahl'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler 1 beim Einfügen des Feldes ProAnzahl für Rapporte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen des Feldes ProAnzahl für Rapporte!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen ProAnzahl + Rabatt
            If fixcolumn = True Then
                ' ProAnzahl is the marker for both columns. Existing rows keep NULL in them, which
                ' gives a NULL Betrag in vRapporte.
                mysql = "ALTER TABLE mRapporte ADD ProAnzahl Float NULL, Rabatt Float NULL "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    ' vRapporte multiplies by ProAnzahl and by (100 - Rabatt) / 100. Rabatt
                    ' therefore acts as a percentage and ProAnzahl as a plain factor.
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> ProAnzahl und Rabatt für Rapporte eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen von ProAnzahl und Rabatt für Rapporte!", vbCritical + vbOKOnly, "SIEMI")
                    MsgBox("Fehler 1 beim Einfügen von ProAnzahl und Rabatt für Rapporte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    ifehler = ifehler + 1
                End Try
            End If


            'Rabatt in mProjekte eingefügt
            fixcolumn = True
            ' RabattRechnungen and RabattLeistungen go to mProjekte. The Rabatt column of the step
            ' before went to mRapporte, so the two discounts live in different tables.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mProjekte' and COLUMN_NAME='RabattRechnungen'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen der Rabatte in Projekte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen der Rabatte in Projekte!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen RabattRechnungen + RabattLeistungen
            If fixcolumn = True Then
                ' RabattRechnungen is the marker for both columns, which are added in one
                ' statement.
                mysql = "ALTER TABLE mProjekte ADD RabattRechnungen Float NULL, RabattLeistungen Float NULL"
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    ' No default is given, so existing projects read back NULL, not 0, in both new
                    ' columns.
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Rabatte in Projekte eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Rabatte in Projekte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Rabatte in Projekte!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'Anpassung Auftragsende für Projekte
            fixcolumn = True
            ' A failing check ends the method here as well. Every step after it, including the
            ' view and procedure steps at the end, is then skipped.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mProjekte' and COLUMN_NAME='Auftragsende'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen des Auftragsendes in Projekte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen des Auftragsendes in Projekte!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen Auftragsende für Projekte
            If fixcolumn = True Then
                ' smalldatetime stores a date to the minute, without seconds. Existing projects
                ' get NULL in Auftragsende.
                mysql = "ALTER TABLE mProjekte ADD Auftragsende smalldatetime NULL"
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Auftragsende in Projekte eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen des Auftragsendes in Projekte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen des Auftragsendes in Projekte!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'Anpassung BudgetProjektdauer für mFirma2012
            fixcolumn = True
            ' BudgetProjektdauer, and two steps further on ProjekteSperrenMitOffenenLeistungen,
            ' are single bit columns in mFirma2012. A bit column holds 0, 1 or NULL. Without a
            ' default, existing rows read NULL rather than 0.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mFirma2012' and COLUMN_NAME='BudgetProjektdauer'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen ob BudgetProjektdauer in mFirma2012: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen ob BudgetProjektdauer in mFirma2012!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen BudgetProjektdauer für mFirma2012
            If fixcolumn = True Then
                mysql = "ALTER TABLE mFirma2012 ADD BudgetProjektdauer bit NULL "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> BudgetProjektdauer in mFirma2012 eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der BudgetProjektdauer in mFirma2012: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der BudgetProjektdauer in mFirma2012!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'Anpassung IBAN in dBank
            fixcolumn = True
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='dBank' and COLUMN_NAME='IBAN'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen ob IBAN in dBank: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen ob IBAN in dBank!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen IBAN in dBank und mBank
            If fixcolumn = True Then
                ' Only dBank.IBAN is checked. mBank gets its IBAN column only in the run that adds
                ' it to dBank, as a second statement in the same batch.
                mysql = "ALTER TABLE dBank ADD IBAN VARCHAR(42) NULL "
                ' The two ALTER statements go to the server as one batch, separated only by a
                ' space, which T-SQL accepts between statements.
                mysql += "ALTER TABLE mBank ADD IBAN VARCHAR(42) NULL "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    ' The success line names only dBank, although the same batch also changed
                    ' mBank.
                    txtInfo.Text += ">> IBAN in dBank eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der IBAN in dBank: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der IBAN in dBank!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If


            'Anpassung ProjekteSperrenMitOffenenLeistungen für mFirma2012
            fixcolumn = True
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mFirma2012' and COLUMN_NAME='ProjekteSperrenMitOffenenLeistungen'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen ob ProjekteSperrenMitOffenenLeistungen in mFirma2012: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen ob ProjekteSperrenMitOffenenLeistungen in mFirma2012!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen ProjekteSperrenMitOffenenLeistungen für mFirma2012
            If fixcolumn = True Then
                mysql = "ALTER TABLE mFirma2012 ADD ProjekteSperrenMitOffenenLeistungen bit NULL "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> ProjekteSperrenMitOffenenLeistungen in mFirma2012 eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen ProjekteSperrenMitOffenenLeistungen in mFirma2012: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen ProjekteSperrenMitOffenenLeistungen in mFirma2012!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'Anpassung Feld Gesperrt in mAdressen
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mAdressen' and COLUMN_NAME='Gesperrt'"
            ' In this step the flag is reset after mysql is set, unlike the neighbouring steps.
            ' Neither line reads the other, so their order changes nothing.
            fixcolumn = True
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler 1 beim Einfügen des Feldes Gesperrt: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen des Feldes Gesperrt!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen Gesperrt für mAdressen
            If fixcolumn = True Then
                ' A DEFAULT without WITH VALUES on a nullable column leaves existing rows NULL.
                ' Only rows inserted later get '0'.
                mysql = "ALTER TABLE mAdressen ADD Gesperrt VARCHAR(1) Default '0' "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Feld Gesperrt für Adressen eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler 1 beim Einfügen des Feldes Gesperrt: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler 1 beim Einfügen des Feldes Gesperrt!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
                '--- Alle Adressen auf Gesperrt = 0 setzen
                myfix = "Update mAdressen set Gesperrt = '0' "
                Try
                    Dim MySQLCmd As New SqlClient.SqlCommand
                    MySQLCmd.CommandText = myfix
                    MySQLCmd.Connection = MsSqlConnection
                    MySQLCmd.CommandType = CommandType.Text
                    MySQLCmd.ExecuteNonQuery()
                    MySQLCmd.Dispose()
                Catch ex As Exception
                    ' Unlike the other change steps, a failure here ends the whole method, after
                    ' the connection is closed and the cursor is set back to the default.
                    MsgBox("Fehler beim Anpassen der Adressen (gesperrt=0): " & ex.Message, vbCritical + vbOKOnly, "SIEMI Fehlermeldung!")
                    txtInfo.Text += "** Fehler beim Anpassen der Adressen (gesperrt=0)!" & vbCrLf
                    MsSqlConnection.Close()
                    Cursor.Current = Cursors.Default
                    Exit Sub 'Ende der Prozedur

                End Try
            End If

            'Anpassung Felder Leistungsgruppen für Projekte
            fixtable = True
            ' LeistungenGruppenId is checked and added on its own. It is a separate column from
            ' LeistungenGruppeId in the next step.
            fixcolumn = True
            ' No foreign key is added for this column, neither here nor in the mLeistungenGruppen
            ' step further on.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mProjekte' and COLUMN_NAME='LeistungenGruppenId'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen der Leistungsgruppen in Projekte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen der Leistungsgruppen in Projekte!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen Leistungsgruppen für Projekte
            If fixcolumn = True Then
                ' int null adds the column without a default, so every existing project starts
                ' with no service group set.
                mysql = "ALTER TABLE mProjekte ADD LeistungenGruppenId int null"
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Leistungsgruppen in Projekte eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Leistungsgruppen in Projekte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Leistungsgruppen in Projekte!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Projekte - weitere Bezeichnungen einfügen für SIEMI Web

            fixcolumn = True
            ' RechId, VisumId, GemeindeId and LeistungenGruppeId are plain nullable ints without
            ' foreign keys. Existing projects get NULL in all seven new columns.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mProjekte' and COLUMN_NAME='RechId'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen der Felder in Projekte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen der Felder in Projekte!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spalten für SIEMI Web in Projekte hinzufügen
            If fixcolumn = True Then
                ' RechId is the marker for all seven columns, which are added in one statement.
                ' LeistungenGruppeId here and LeistungenGruppenId in the previous step are
                ' separate columns.
                mysql = "ALTER TABLE mProjekte ADD RechId int NULL, VisumId int NULL, GemeindeId int NULL, Parzelle varchar(20) NULL, LeistungenGruppeId int NULL, Auftragseingang smalldatetime NULL, Ortsname varchar(20) NULL "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    ' On success this step writes no line to txtInfo, so the log shows nothing for
                    ' it.
                    MsSqlCmd.Dispose()

                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Felder SIEMI WEB in Projekte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Felder SIEMI WEB in Projekte!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'Anpassung Ansprechpersonen zu Adressen
            fixtable = True
            fixcolumn = True

            Try
                ' A table counts as present when it lists at least one column. The column set is
                ' not compared, so a table that exists with another layout is left unchanged.
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mAdressenAnsprechpersonen'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der Tabelle Ansprechpersonen zu Adressen: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der Tabelle Ansprechpersonen zu Adressen!" & vbCrLf
                MsSqlConnection.Close()
                ifehler += 1
                Exit Sub 'Ende der Prozedur
            End Try

            'Tabelle einfügen
            If fixtable = True Then
                ' The following lines build one batch: the create, the primary key, the unique
                ' index and the foreign key. IDENTITY(1, 1) numbers contacts from 1 in steps of 1.
                mysql = "CREATE TABLE [dbo].[mAdressenAnsprechpersonen] ([AnsprechpersonenID] [int] IDENTITY (1, 1) NOT NULL ,"
                mysql += "[AdressenId] [int] NOT NULL,"
                mysql += "[FirmaId] [int] NOT NULL,"
                mysql += "[Name] [varchar] (50) NOT NULL ,"
                mysql += "[Briefanrede] [varchar] (50) NULL ,"
                mysql += "[Tel_direkt] [varchar] (20) NULL ,"
                mysql += "[Tel_Natel] [varchar] (20) NULL ,"
                mysql += "[EMail] [varchar] (100) NULL ,"
                mysql += "[Code] [varchar] (1) NULL ,"
                ' UpdatedBy and UpdatedDate are NOT NULL and have no default, as in most tables
                ' this method creates, so every insert must supply both.
                mysql += "[UpdatedBy] [int] NOT NULL ,"
                mysql += "[UpdatedDate] [smalldatetime] NOT NULL "
                ' ON [PRIMARY] places the table in the primary filegroup, as every CREATE TABLE in
                ' this method does.
                mysql += ") ON [PRIMARY] "
                mysql += "ALTER TABLE mAdressenAnsprechpersonen ADD CONSTRAINT mAdressenAnsprechpersonen_PK PRIMARY KEY CLUSTERED (AnsprechpersonenID) "
                ' Each address can have at most one contact per Code. SQL Server treats NULLs as
                ' equal in a unique index, so each address can also have only one contact with a
                ' NULL Code.
                mysql += "CREATE UNIQUE NONCLUSTERED INDEX [UX_mAdressenAnsprechpersonen] ON [dbo].[mAdressenAnsprechpersonen] ([AdressenId],[Code] Asc) "
                ' WITH NOCHECK adds the key without validating existing rows, and a table created
                ' just before has none. CHECK CONSTRAINT then enables the key for later inserts
                ' and updates.
                mysql += "ALTER TABLE [dbo].[mAdressenAnsprechpersonen]  WITH NOCHECK ADD CONSTRAINT [FK_mAdressenAnsprechpersonen_mAdressen] FOREIGN KEY([AdressenId]) "
                ' The foreign key needs mAdressen with AdressenId as its primary key or under a
                ' unique constraint. Without that, the batch fails and the step is counted.
                mysql += "REFERENCES [dbo].[mAdressen] ([AdressenId]) "
                mysql += "ALTER TABLE [dbo].[mAdressenAnsprechpersonen] CHECK CONSTRAINT [FK_mAdressenAnsprechpersonen_mAdressen] "

                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Felder für Ansprechpersonen zu Adressen eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Felder für Ansprechpersonen zu Adressen!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Felder für Ansprechpersonen zu Adressen!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Tabelle Projekte - Mitarbeiter

            fixtable = True
            fixcolumn = True

            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mProjekteMitarbeiter'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                ' The table name in these messages comes from gProjektBezeichnungEZ, so their
                ' wording follows that value instead of a fixed word.
                MsgBox("Fehler beim Einfügen der Tabelle " & gProjektBezeichnungEZ & "-Mitarbeiter: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der Tabelle " & gProjektBezeichnungEZ & "-Mitarbeiter: " & vbCrLf
                MsSqlConnection.Close()
                ifehler += 1
                Exit Sub 'Ende der Prozedur
            End Try

            'Tabelle einfügen
            If fixtable = True Then
                ' The three foreign keys need mFirma, mMitarbeiter and mProjekte to exist. WITH
                ' CHECK validates existing rows, of which a new table has none.
                mysql = "CREATE TABLE [dbo].[mProjekteMitarbeiter] ([ProjekteMitarbeiterId] [int] IDENTITY (1, 1) NOT NULL ,"
                mysql += "[FirmaId] [int] NOT NULL,"
                mysql += "[ProjekteId] [int] NOT NULL,"
                mysql += "[MitarbeiterId] [int] NOT NULL,"
                mysql += "[UpdatedBy] [int] NOT NULL ,"
                mysql += "[UpdatedDate] [smalldatetime] NOT NULL "
                mysql += ") ON [PRIMARY] "
                ' The key names ProjekteMitarbeiterID, while the column is declared as
                ' ProjekteMitarbeiterId. This resolves only under a case-insensitive collation,
                ' the same precondition that the procedure lookups at the end rely on.
                mysql += "ALTER TABLE [dbo].[mProjekteMitarbeiter] ADD CONSTRAINT mProjekteMitarbeiter_PK PRIMARY KEY CLUSTERED (ProjekteMitarbeiterID) "
                mysql += "ALTER TABLE [dbo].[mProjekteMitarbeiter]  WITH CHECK ADD  CONSTRAINT [mFirma_mProjekteMitarbeiter_FK1] FOREIGN KEY([FirmaId]) "
                mysql += "REFERENCES [dbo].[mFirma] ([FirmaId]) "
                mysql += "ALTER TABLE [dbo].[mProjekteMitarbeiter] CHECK CONSTRAINT [mFirma_mProjekteMitarbeiter_FK1] "
                ' No space is needed before REFERENCES, because the closing parenthesis ends the
                ' column list.
                mysql += "ALTER TABLE [dbo].[mProjekteMitarbeiter]  WITH CHECK ADD  CONSTRAINT [mMitarbeiter_mProjekteMitarbeiter_FK1] FOREIGN KEY([MitarbeiterId])"
                mysql += "REFERENCES [dbo].[mMitarbeiter] ([MitarbeiterId]) "
                mysql += "ALTER TABLE [dbo].[mProjekteMitarbeiter] CHECK CONSTRAINT [mMitarbeiter_mProjekteMitarbeiter_FK1] "
                mysql += "ALTER TABLE [dbo].[mProjekteMitarbeiter]  WITH CHECK ADD  CONSTRAINT [mProjekte_mProjekteMitarbeiter_FK1] FOREIGN KEY([ProjekteId])"
                mysql += "REFERENCES [dbo].[mProjekte] ([ProjekteId]) "
                ' Only ProjekteMitarbeiterId is keyed, and no unique index covers ProjekteId with
                ' MitarbeiterId. The same employee can therefore be linked to the same project
                ' more than once.
                mysql += "ALTER TABLE [dbo].[mProjekteMitarbeiter] CHECK CONSTRAINT [mProjekte_mProjekteMitarbeiter_FK1] "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Tabelle " & gProjektBezeichnungEZ & "-Mitarbeiter erstellt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Tabelle " & gProjektBezeichnungEZ & "-Mitarbeiter: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    ' This failure line also carries ex.Message, so the server's text ends up in
                    ' the log as well as in the message box.
                    txtInfo.Text += "**Fehler beim Einfügen der Tabelle " & gProjektBezeichnungEZ & "-Mitarbeiter: " & ex.Message & vbCrLf
                    ifehler += 1
                End Try
            End If

            '--- Tabelle Leistungsgruppen

            fixtable = True
            fixcolumn = True

            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mLeistungenGruppen'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der Tabelle Leistungsgruppen: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der Tabelle Leistungsgruppen!" & vbCrLf
                MsSqlConnection.Close()
                ifehler += 1
                Exit Sub 'Ende der Prozedur
            End Try

            'Tabelle einfügen
            If fixtable = True Then
                ' mLeistungenGruppen gets no foreign key to or from any other table in this
                ' method.
                mysql = "CREATE TABLE [dbo].[mLeistungenGruppen] ([LeistungenGruppenID] [int] IDENTITY (1, 1) NOT NULL ,"
                mysql += "[Bezeichnung] [varchar] (50) NOT NULL ,"
                mysql += "[UpdatedBy] [int] NOT NULL ,"
                mysql += "[UpdatedDate] [smalldatetime] NOT NULL "
                mysql += ") ON [PRIMARY] "
                mysql += "ALTER TABLE mLeistungenGruppen ADD CONSTRAINT mLeistungenGruppen_PK PRIMARY KEY CLUSTERED (LeistungenGruppenID) "
                ' Bezeichnung is unique, so two service groups cannot share a name.
                mysql += "CREATE UNIQUE NONCLUSTERED INDEX [UX_mLeistungenGruppen] ON [dbo].[mLeistungenGruppen] ([Bezeichnung] Asc) "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Felder für Leistungsgruppen eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Felder für Leistungsgruppen!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Felder für Leistungsgruppen!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Tabelle Leistungsgruppenleistungen

            fixtable = True
            fixcolumn = True

            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mLeistungenGruppenLeistungen'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der Tabelle Leistungen zu Leistungsgruppen: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der Tabelle Leistungen zu Leistungsgruppen!" & vbCrLf
                MsSqlConnection.Close()
                ifehler += 1
                Exit Sub 'Ende der Prozedur
            End Try

            'Tabelle einfügen
            If fixtable = True Then
                mysql = "CREATE TABLE [dbo].[mLeistungenGruppenLeistungen] ([LeistungenGruppenLeistungenID] [int] IDENTITY (1, 1) NOT NULL ,"
                ' Neither LeistungenGruppenId nor LeistungenId gets a foreign key. Rows can
                ' therefore point at a group or service that does not exist.
                mysql += "[LeistungenGruppenId] [int] NOT NULL ,"
                mysql += "[LeistungenId] [int] NOT NULL ,"
                mysql += "[UpdatedBy] [int] NOT NULL ,"
                mysql += "[UpdatedDate] [smalldatetime] NOT NULL "
                mysql += ") ON [PRIMARY] "
                ' Only the identity column is keyed, so the same service can be listed in a group
                ' more than once.
                mysql += "ALTER TABLE mLeistungenGruppenLeistungen ADD CONSTRAINT mLeistungenGruppenLeistungen_PK PRIMARY KEY CLUSTERED (LeistungenGruppenLeistungenID) "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Felder für Leistungen zu Leistungsgruppen eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Felder für Leistungsgruppen!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Felder für Leistungsgruppen!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- AdressenId und Debitorenkonto im mRechnung

            fixtable = True
            fixcolumn = True

            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mRechnung' and COLUMN_NAME='AdressenId'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                ' fixtable serves as the column flag here. AdressenId is the marker for both
                ' columns.
                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der Rechnungsadresse und Debitorenkonto in die Rechnungstabelle: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der Rechnungsadresse und Debitorenkonto in die Rechnungstabelle!" & vbCrLf
                MsSqlConnection.Close()
                ifehler += 1
                Exit Sub 'Ende der Prozedur
            End Try

            'Spaltenname hinzufügen
            If fixtable = True Then
                ' Neither AdressenId nor DebitorenKonto gets a foreign key. Existing invoices get
                ' NULL in both.
                mysql = "ALTER TABLE mRechnung ADD AdressenId int null, DebitorenKonto int null"
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Rechnungsadresse und Debitorenkonto in die Rechnungstabelle eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Rechnungsadresse und Debitorenkonto in die Rechnungstabelle: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Rechnungsadresse und Debitorenkonto in die Rechnungstabelle!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Transfer in Rechnungstabelle
            fixtable = True
            fixcolumn = True
            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mRechnung' and COLUMN_NAME='Transfer'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Anpassen der Rechnungstabelle (Transfer): " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Anpassen der Rechnungstabelle (Transfer)!" & vbCrLf
                MsSqlConnection.Close()
                ifehler += 1
                Exit Sub 'Ende der Prozedur
            End Try

            'Spaltenname hinzufügen
            If fixtable = True Then
                ' DEFAULT 0 WITH VALUES fills existing rows with 0 even though the column is
                ' nullable. The constraint is named so that it can be dropped by that name.
                mysql = "ALTER TABLE mRechnung ADD Transfer bit null CONSTRAINT mRechnung_Transfer DEFAULT 0 WITH VALUES "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Transfer in Rechnungstabelle eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Anpassen der Rechnungstabelle (Transfer): " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Anpassen der Rechnungstabelle (Transfer)!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- 17.03.2016 Rechnungstabelle ergänzen mit Zahlungen an Kunden
            fixtable = True
            ' The flag is set just before the test, so this step runs on every upgrade. The
            ' constraint is dropped by name and re-added with the values '1' to '6'. WITH CHECK
            ' makes the server validate every existing row, so a row holding any other FakturenArt
            ' makes the add fail and counts in ifehler.
            If fixtable = True Then
                'Check mRechnungFakturenArt_Chk löschen und neu erstellen
                mysql = "ALTER TABLE [dbo].[mRechnung] DROP CONSTRAINT [mRechnungFakturenArt_Chk] "
                ' A CHECK rejects only rows for which the condition is false. A NULL FakturenArt
                ' therefore still passes, both for existing rows and for later writes.
                mysql += "ALTER TABLE [dbo].[mRechnung]  WITH CHECK ADD  CONSTRAINT [mRechnungFakturenArt_Chk] CHECK  (([FakturenArt]='6' OR [FakturenArt]='5' OR [FakturenArt]='4' OR [FakturenArt]='3' OR [FakturenArt]='2' OR [FakturenArt]='1')) "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    ' The step runs every time, so this >> line appears in every run where the
                    ' batch succeeds, even when the constraint ends up the same as before.
                    txtInfo.Text += ">> Rechnungstabelle mit Zahlungen an Kunden ergänzt (FakturenArt)!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Anpassen der Rechnungstabelle mit Zahlungen an Kunden (FakturenArt)!: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Anpassen der Rechnungstabelle mit Zahlungen an Kunden (FakturenArt)!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Projekte-Nr. Breite anpassen
            mysql = "ALTER TABLE mProjekte ALTER COLUMN ProjekteNummer VARCHAR(14) NULL"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                MsSqlCmd.ExecuteNonQuery()
                MsSqlCmd.Dispose()
            Catch ex As Exception
                MsgBox("Fehler beim Anpassen der Projekte-Nr.-Breite!", vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Anpassen der Projekte-Nr.-Breite!" & vbCrLf
                ifehler = ifehler + 1
            End Try

            '--- Mitarbeiter - Breite Bemerkungen anpassen
            mysql = "ALTER TABLE mMitarbeiter ALTER COLUMN Bemerkungen1 VARCHAR(100) NULL "
            mysql += "ALTER TABLE mMitarbeiter ALTER COLUMN Bemerkungen2 VARCHAR(100) NULL "
            mysql += "ALTER TABLE mMitarbeiter ALTER COLUMN Bemerkungen3 VARCHAR(100) NULL "
            mysql += "ALTER TABLE mMitarbeiter ALTER COLUMN Bemerkungen4 VARCHAR(100) NULL "
            mysql += "ALTER TABLE mMitarbeiter ALTER COLUMN Funktion VARCHAR(100) NULL"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                MsSqlCmd.ExecuteNonQuery()
                MsSqlCmd.Dispose()
            Catch ex As Exception
                MsgBox("Fehler beim Anpassen der Mitarbeiter - Breite Bemerkungen!", vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Anpassen Mitarbeiter - Breite Bemerkungen!" & vbCrLf
                ifehler = ifehler + 1
            End Try

            '--- Projekte - Breite Bemerkungen anpassen
            mysql = "ALTER TABLE mProjekte ALTER COLUMN Bemerkungen1 VARCHAR(100) NULL "
            mysql += "ALTER TABLE mProjekte ALTER COLUMN Bemerkungen2 VARCHAR(100) NULL "
            mysql += "ALTER TABLE mProjekte ALTER COLUMN Bemerkungen3 VARCHAR(100) NULL "
            mysql += "ALTER TABLE mProjekte ALTER COLUMN Bemerkungen4 VARCHAR(100) NULL "
            mysql += "ALTER TABLE mProjekte ALTER COLUMN Bemerkungen5 VARCHAR(100) NULL "
            mysql += "ALTER TABLE mProjekte ALTER COLUMN Bemerkungen6 VARCHAR(100) NULL "
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                MsSqlCmd.ExecuteNonQuery()
                MsSqlCmd.Dispose()
            Catch ex As Exception
                MsgBox("Fehler beim Anpassen der Mitarbeiter - Breite Bemerkungen!", vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Anpassen Mitarbeiter - Breite Bemerkungen!" & vbCrLf
                ifehler = ifehler + 1
            End Try

            '--- Rapportjahr 4 Stellig machen
            mysql = "ALTER TABLE mProjekte ALTER COLUMN RapportJahr VARCHAR(4) NULL "
            mysql += " ALTER TABLE mRapporte ALTER COLUMN Jahr VARCHAR(4) NULL"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                MsSqlCmd.ExecuteNonQuery()
                MsSqlCmd.Dispose()
            Catch ex As Exception
                MsgBox("Fehler beim Anpassen der Rapportjahre auf 4 Stellen!", vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Anpassen der Rapportjahre auf 4 Stellen!" & vbCrLf
                ifehler = ifehler + 1
            End Try

            '--- RapporteNummer 8-stellig machen
            mysql = " ALTER TABLE mRapporte ALTER COLUMN RapporteNummer VARCHAR(8) NOT NULL"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                MsSqlCmd.ExecuteNonQuery()
                MsSqlCmd.Dispose()
            Catch ex As Exception
                MsgBox("Fehler beim Anpassen der Rapportnummer auf 8 Stellen!", vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Anpassen der Rapportnummer auf 8 Stellen!" & vbCrLf
                ifehler = ifehler + 1
            End Try

            'Tabelle mFirma2012
            fixtable = True
            Try
                ' mFirma2012 is created only when the table has no columns listed.
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mFirma2012'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler 1 beim Prüfen von mFirma2012: " & ex.Message, vbCritical + vbOKOnly, "Beispiel Informatik")
                txtInfo.Text += "** Fehler 1 beim Prüfen von mFirma2012!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try

            'Tabelle Einfügen
            If fixtable = True Then
                ' Several columns are NOT NULL without a default, such as FirmaId, Version,
                ' FirmaName, Waehrung, Schluessel, UpdatedBy and UpdatedDate. Every insert into
                ' the new table must supply them.
                mysql = "CREATE TABLE [dbo].[mFirma2012] ([Firma2012Id] [int] IDENTITY (1, 1) NOT NULL,"
                mysql += "[FirmaId] [int] NOT NULL ,"
                mysql += "[Version] [int] NOT NULL ,"
                mysql += "[FirmaName] [varchar] (50) NOT NULL,"
                mysql += "[Strasse] [varchar] (30) NULL,"
                mysql += "[Land] [varchar] (5) NULL,"
                mysql += "[PLZ] [varchar] (10) NULL,"
                mysql += "[Ort] [varchar] (40) NULL,"
                mysql += "[SIEMI] [bit] NULL ,"
                mysql += "[MaxUsers] [nvarchar] (50) NULL,"
                mysql += "[Fristenkontrolle] [bit] NULL ,"
                mysql += "[Spezialformulare] [bit] NULL ,"
                mysql += "[Option1] [bit] NULL ,"
                mysql += "[Option2] [bit] NULL ,"
                mysql += "[Option3] [bit] NULL ,"
                mysql += "[Option4] [bit] NULL ,"
                mysql += "[Option5] [bit] NULL ,"
                mysql += "[Option6] [bit] NULL ,"
                mysql += "[Option7] [bit] NULL ,"
                mysql += "[Option8] [bit] NULL ,"
                mysql += "[Waehrung] [varchar] (10) NOT NULL,"
                mysql += "[SiemiSperrenBis] [smalldatetime] not NULL ,"
                mysql += "[BeginnGeschaeftsjahr] [smalldatetime] not NULL ,"
                mysql += "[ProjektBezeichnungMZ] [varchar] (10) NULL,"
                mysql += "[ProjektBezeichnungEZ] [varchar] (10) NULL,"
                mysql += "[ProjektBezeichnungEW] [varchar] (10) NULL,"
                mysql += "[RapportZusatz] [varchar] (14) NULL,"
                mysql += "[RapportJahr] [varchar] (1) NULL,"
                mysql += "[Schluessel] [varchar] (100) NOT NULL,"
                mysql += "[PfadDokumente] [varchar] (200) NULL,"
                mysql += "[MandantBuchhaltung] [varchar] (200) NULL,"
                mysql += "[GRNA] [int] NULL ,"
                mysql += "[GRJU] [int] NULL ,"
                mysql += "[PlaetzeNA] [int] NULL ,"
                mysql += "[PlaetzeJU] [int] NULL ,"
                mysql += "[UpdatedBy] [int] NOT NULL ,"
                mysql += "[UpdatedDate] [smalldatetime] NOT NULL ,"
                mysql += "[Status] [varchar] (1) NULL "
                mysql += ") ON [PRIMARY] "
                mysql += "ALTER TABLE mFirma2012 ADD CONSTRAINT mFirma2012_PK PRIMARY KEY CLUSTERED (Firma2012Id) "
                ' Version is unique, so mFirma2012 holds at most one row per Version.
                mysql += "CREATE UNIQUE NONCLUSTERED INDEX [mFirma2012_UX] ON [dbo].[mFirma2012] ([Version] Asc) "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                Catch ex As Exception
                    MsgBox("Fehler beim Eröffnen von mFirma2012!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Eröffnen von mFirma2012!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Neue Spalten einfügen RapNrVorschlag, FibuOderDebi, Visum1, Visum2, RapportZusatz, RapRabatt, RapProAnzahl, ProjektNrAktiv
            fixtable = True
            fixcolumn = True
            ' This check runs after the mFirma2012 create step. On a database that had no such
            ' table, it therefore looks at the table created just before.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mFirma2012' and COLUMN_NAME='RapNrVorschlag'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen der Firmadaten: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen der Firmadaten!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try

            '--- Spalte anfügen (Feldnamen und Datentyp sind unterschiedlich zu Wincash)
            If fixcolumn = True Then
                ' RapNrVorschlag is the marker for all eight columns, which are added in one
                ' statement.
                mysql = "ALTER TABLE mFirma2012 ADD RapNrVorschlag varchar(1) NULL, FibuOderDebi varchar(1) NULL, Visum1 bit NULL, Visum2 bit NULL, RapportZusatz varchar(14) NULL, RapRabatt bit NULL, RapProAnzahl bit NULL, ProjektNrAktiv bit NULL"
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Firmadaten aktualisiert!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Aktualisieren der Firmadaten: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Aktualisieren der Firmadaten!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Tabelle "mPendenzArten"
            fixtable = True
            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mPendenzArten'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der Tabelle mPendenzArten: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der Tabelle mPendenzArten!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'Tabelle einfügen
            If fixtable = True Then
                ' Art is unique, so two task kinds cannot share a name.
                mysql = "CREATE TABLE [dbo].[mPendenzArten] ([PendenzArtenId] [int] IDENTITY (1, 1) NOT NULL ,"
                mysql += "[Art] [varchar] (30) NOT NULL ,"
                mysql += "[DatumEingang] [bit] NULL ,"
                mysql += "[DatumErfassung] [bit] NULL ,"
                mysql += "[DatumErledigt] [bit] NULL ,"
                mysql += "[Prioritaet] [bit] NULL ,"
                mysql += "[PrioritaetDef] [varchar] (3) NULL ,"
                mysql += "[Wiederholung] [bit] NULL ,"
                mysql += "[WiederholungDef] [int] NULL ,"
                mysql += "[WiederholungAddJahre] [int] NULL ,"
                mysql += "[Monat1] [bit] NULL ,"
                mysql += "[Monat2] [bit] NULL ,"
                mysql += "[FallNr] [bit] NULL ,"
                mysql += "[Jahr] [bit] NULL ,"
                mysql += "[AusblendenNachTage] [bit] NULL ,"
                mysql += "[TageAusblenden] [int] NULL ,"
                mysql += "[Verantwortlicher] [int] NULL ,"
                mysql += "[Abteilung] [int] NULL ,"
                mysql += "[UpdatedBy] [int] NOT NULL ,"
                mysql += "[UpdatedDate] [smalldatetime] NOT NULL ,"
                mysql += "[Status] [varchar] (1) NULL "
                mysql += ") ON [PRIMARY] "
                mysql += "ALTER TABLE mPendenzArten ADD CONSTRAINT mPendenzArten_PK PRIMARY KEY CLUSTERED (PendenzArtenId) "
                mysql += "CREATE UNIQUE NONCLUSTERED INDEX [UX_mPendenzArten] ON [dbo].[mPendenzArten] ([Art] Asc) "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Felder für mPendenzArten eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Felder für mPendenzArten!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Felder für Art der Pendenz!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Tabelle "mPendenzenListe"
            fixtable = True
            'Tabelle prüfen
            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mPendenzenListe'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der Tabelle mPendenzenListe: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der Tabelle mPendenzenListe!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'Tabelle einfügen
            If fixtable = True Then
                ' ProjekteId is nullable, so a task need not be linked to a project. Only
                ' PendenzArtenId gets a foreign key. MitarbeiterId, VerantwortlicherId and
                ' AbteilungId stay unconstrained.
                mysql = "CREATE TABLE [dbo].[mPendenzenListe] ([PendenzenListeId] [int] IDENTITY (1, 1) NOT NULL ,"
                mysql += "[PendenzArtenId] [int] NOT NULL ,"
                mysql += "[MitarbeiterId] [int] NOT NULL ,"
                mysql += "[ProjekteId] [int] NULL ,"
                mysql += "[Prioritaet] [varchar] (3) NULL ,"
                mysql += "[Bemerkung] [varchar] (1000) NULL ,"
                mysql += "[Jahr] [int] NULL ,"
                mysql += "[FallNr] [int] NULL ,"
                mysql += "[VerantwortlicherId] [int] NULL ,"
                mysql += "[AbteilungId] [int] NULL ,"
                mysql += "[DatumNeu] [smalldatetime] NULL ,"
                mysql += "[DatumEingang] [smalldatetime] NULL ,"
                mysql += "[DatumErfassung] [smalldatetime] NULL ,"
                mysql += "[DatumFrist] [smalldatetime] NULL ,"
                mysql += "[DatumErledigt] [smalldatetime] NULL ,"
                mysql += "[Monat1] [varchar] (10) NULL ,"
                mysql += "[Monat2] [varchar] (10) NULL ,"
                mysql += "[WiederholungAnzMte] [int] NULL ,"
                mysql += "[AusblendenNachTage] [int] NULL ,"
                mysql += "[Neu] [varchar] (1) NULL ,"
                mysql += "[UpdatedBy] [int] NOT NULL ,"
                mysql += "[UpdatedDate] [smalldatetime] NOT NULL ,"
                mysql += "[Status] [varchar] (1) NULL "
                mysql += ") ON [PRIMARY] "
                mysql += "ALTER TABLE mPendenzenListe ADD CONSTRAINT mPendenzenListe_PK PRIMARY KEY CLUSTERED (PendenzenListeId) "
                ' The foreign key needs mPendenzArten. Its creation step therefore comes before
                ' this one.
                mysql += "ALTER TABLE [dbo].[mPendenzenListe]  WITH NOCHECK ADD CONSTRAINT [FK_mPendenzenListe_mPendenzArten] FOREIGN KEY([PendenzArtenId]) "
                mysql += "REFERENCES [dbo].[mPendenzArten] ([PendenzArtenId]) "
                mysql += "ALTER TABLE [dbo].[mPendenzenListe] CHECK CONSTRAINT [FK_mPendenzenListe_mPendenzArten] "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Felder für mPendenzenListe eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Felder für mPendenzenListe!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Felder für Pendenzenliste!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Spalten in der Pendenzenliste einfügen (VerantwortlicherId in mPendenzenListe und mPendenzArten)
            fixtable = True
            fixcolumn = True
            ' A table created in the previous step already contains VerantwortlicherId, so this
            ' step is skipped there. Only mPendenzenListe is checked, and mPendenzArten gets its
            ' two columns only in the same run.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mPendenzenListe' and COLUMN_NAME='VerantwortlicherId'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen der Pendenzenliste: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen der Pendenzenliste!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try

            '--- Spalten für Verantwortlicher und Abteilung anfügen (Feldnamen und Datentyp unterschiedlich zu Wincash)
            If fixcolumn = True Then
                mysql = "ALTER TABLE mPendenzenListe ADD VerantwortlicherId int NULL, AbteilungId Int NULL "
                mysql += "ALTER TABLE mPendenzArten ADD Verantwortlicher bit NULL, Abteilung bit NULL "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Pendenzenliste ergänzt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Ergänzen der Pendenzenliste: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Ergänzen der Pendenzenliste!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Spalten in der Pendenzenliste einfügen (ProzentErledigt, AnzeigeTageVorher in mPendenzenListe und mPendenzArten, Kommentar, gelesen in mPendenzenListe)
            fixtable = True
            fixcolumn = True
            ' ProzentErledigt in mPendenzenListe is the marker for the columns of both tables.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mPendenzenListe' and COLUMN_NAME='ProzentErledigt'"
            ' A freshly created mPendenzenListe lacks ProzentErledigt. This step therefore also
            ' runs in the same run that creates the tables, and adds four columns to
            ' mPendenzenListe and three to mPendenzArten.
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen der Pendenzenliste(2): " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen der Pendenzenliste(2)!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try

            '--- Spalten anfügen (Feldnamen unterschiedlich resp. Datentyp anders geführt zu Wincash)
            If fixcolumn = True Then
                mysql = "ALTER TABLE mPendenzenListe ADD AnzeigeTageVorher int NULL, ProzentErledigt Int NULL, Kommentar Varchar(1000) NULL, gelesen bit NULL "
                mysql += "ALTER TABLE mPendenzArten ADD AnzeigeTageVorher Int NULL, TageVorherAnzeigen bit NULL, ProzentErledigt bit NULL "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Pendenzenliste ergänzt (2)!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Ergänzen der Pendenzenliste (2): " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Ergänzen der Pendenzenliste (2)!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Spalten in der Pendenzenliste einfügen (Dauer in mPendenzenListe und mPendenzArten, FristIntern in mPendenzenListe)
            fixtable = True
            fixcolumn = True
            ' Dauer in mPendenzenListe is the marker for the columns of both tables.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mPendenzenListe' and COLUMN_NAME='Dauer'"
            ' Neither create statement above includes Dauer or FristIntern, so on new tables this
            ' step adds both in the same run.
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen der Pendenzenliste(3): " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen der Pendenzenliste(3)!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try

            'Spalten für Dauer und FristIntern einfügen (Feldnamen unterschiedlich resp. Datentyp anders geführt im Vgl. zu Wincash, hier float statt smallint für Minuten 1/4-h Basis)
            If fixcolumn = True Then
                ' mPendenzArten mirrors list fields as bit columns of the same name, as with
                ' DatumEingang, FallNr and Jahr. Dauer and FristIntern follow that pattern, and
                ' the list holds the real values as float and smalldatetime.
                mysql = "ALTER TABLE mPendenzenListe ADD Dauer float NULL, FristIntern smalldatetime NULL "
                mysql += "ALTER TABLE mPendenzArten ADD Dauer bit NULL, FristIntern bit NULL "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += " >> Pendenzenliste ergänzt (3)!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Ergänzen der Pendenzenliste (3): " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Ergänzen der Pendenzenliste (3)!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Pendenzen Spalte 'Priorität' 3 Zeichen anstatt 1
            mysql = "ALTER TABLE mPendenzarten ALTER COLUMN PrioritaetDef VARCHAR(3) NULL " 'war: BIT NOT NULL
            mysql += "ALTER TABLE mPendenzenListe ALTER COLUMN Prioritaet VARCHAR(3) NULL " 'war: BIT NOT NULL
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                MsSqlCmd.ExecuteNonQuery()
                MsSqlCmd.Dispose()
            Catch ex As Exception
                MsgBox("Fehler beim Anpassen der Pendenzen (Priorität-Breite)!", vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Anpassen der Pendenzen (Priorität-Breite)!" & vbCrLf
                ifehler = ifehler + 1
            End Try

            '--- Erweiterte Rapportzeiten einfügen von3, bis3, von4, bis4
            fixtable = True
            ' fixtable serves as the column flag here. von3 is the marker for all four time
            ' columns.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mRapporteZeit' and COLUMN_NAME='von3'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixtable = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen der erweiterten Rapportzeiten: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen der erweiterten Rapportzeiten!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try

            '--- Spalten anfügen (Feldnamen unterschiedlich resp. Datentyp anders geführt zu Wincash)
            If fixtable = True Then
                ' Existing reports get NULL in all four new time columns.
                mysql = "ALTER TABLE mRapporteZeit ADD von3 varchar(8) null, bis3 varchar(8) null, von4 varchar(8) null, bis4 varchar(8) null "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Erweiterte Rapportzeiten eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der erweiterten Rapportzeiten: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der erweiterten Rapportzeiten!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'Anpassung Anstellung pro Monat in MitarbeiterSollIst
            fixcolumn = True
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mMitarbeiterSollIst' and COLUMN_NAME='Anstellung1'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler 1 beim Einfügen der Anstellung pro Monat: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der Anstellung pro Monat!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen Anstellung 1...12
            If fixcolumn = True Then
                ' Adds one nullable value per month, from 1 to 12. The procedure
                ' sp_getreportsausraparbdet selects all twelve.
                mysql = "ALTER TABLE mMitarbeiterSollIst ADD Anstellung1 float null,  Anstellung2 float null,  Anstellung3 float null,  Anstellung4 float null,  Anstellung5 float null,  Anstellung6 float null, " & _
                        " Anstellung7 float null, Anstellung8 float null, Anstellung9 float null, Anstellung10 float null, Anstellung11 float null, Anstellung12 float null "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Anstellung pro Monat für Sollzeiten eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler 1 beim Einfügen der Anstellung pro Monat für Sollzeiten: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler 1 beim Einfügen der Anstellung pro Monat für Sollzeiten!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'Anpassung DatumVisum1 in mMitarbeiter
            fixcolumn = True
            ' DatumVisum1 goes to mMitarbeiter, not to mRapporte, which received the Visum1 bit
            ' column at the start of the method.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mMitarbeiter' and COLUMN_NAME='DatumVisum1'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler 1 beim Einfügen des Datums für's Visum1: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen des Datums für's Visum1!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen DatumVisum1
            If fixcolumn = True Then
                mysql = "ALTER TABLE mMitarbeiter ADD DatumVisum1 smalldatetime null "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Datum für Visum1 in Mitarbeiter eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler 1 beim Einfügen des Datums für's Visum1: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler 1 beim Einfügen des Datums für's Visum1!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'Anpassung FürSpesenpauschale in mLeistungen
            fixcolumn = True
            ' The check and the ALTER both spell the column FuerSpesenpauschale, so the check
            ' finds exactly the column that the ALTER adds.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mLeistungen' and COLUMN_NAME='FuerSpesenpauschale'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler 1 beim Anpassen der Leistungsdatei (Spesenpauschale): " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler 1 beim Anpassen der Leistungsdatei (Spesenpauschale)!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen FürSpesenpauschale
            If fixcolumn = True Then
                mysql = "ALTER TABLE mLeistungen ADD FuerSpesenpauschale bit null "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Leistungsdatei (für Spesenpauschale) angepasst!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler 2 beim Anpassen der Leistungsdatei (für Spesenpauschale): " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler 2 beim Anpassen der Leistungsdatei (für Spesenpauschale)!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Tabelle Anhänge anpassen oder einfügen

            fixtable = True
            fixcolumn = True

            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mAnhang'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler 1 beim Prüfen ob Tabelle mAnhang vorhanden ist: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler 1 beim Prüfen ob Tabelle mAnhang vorhanden ist!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try

            'Anhänge einfügen
            If fixtable = True Then
                ' Only AnhangDatenId gets a foreign key. RapporteId, FakturenNummer and
                ' ReferenzNummer are nullable and stay unconstrained.
                mysql = "CREATE TABLE [dbo].[mAnhang] ("
                mysql += "[AnhangId] [Int] IDENTITY(1, 1) NOT NULL,"
                mysql += "[AnhangDatenId] [Int] NULL,"
                mysql += "[DateiName] [varchar](200) NULL,"
                mysql += "[RapporteId] [Int] NULL,"
                mysql += "[FakturenNummer] [Int] NULL,"
                mysql += "[ReferenzNummer] [varchar](20) NULL,"
                mysql += "[Beschreibung] [varchar](200) NULL,"
                mysql += "[Mbyte] [Int] NULL,"
                mysql += "[UpdatedBy] [int] NOT NULL ,"
                mysql += "[UpdatedDate] [smalldatetime] NOT NULL "
                mysql += ") ON [PRIMARY] "
                mysql += "alter table [dbo].[mAnhang] add constraint [mAnhang_PK] primary key clustered ([AnhangId]) "

                ' mAnhangDaten is created in the same batch as mAnhang, and only when mAnhang is
                ' missing. An existing mAnhang without mAnhangDaten is not completed here.
                mysql += "CREATE TABLE [dbo].[mAnhangDaten] ("
                mysql += "[AnhangDatenId] [Int] IDENTITY(1, 1) NOT NULL,"
                mysql += "[RowGuid] UNIQUEIDENTIFIER ROWGUIDCOL UNIQUE Not NULL DEFAULT NEWID(),"
                mysql += "[Art] VARCHAR(20) Not NULL,"
                ' SQL Server requires a table with a FILESTREAM column to also have a non-null
                ' UNIQUEIDENTIFIER ROWGUIDCOL column with a UNIQUE constraint, which RowGuid
                ' provides. The database also needs a FILESTREAM filegroup. Without one, this
                ' CREATE TABLE fails and the foreign key after it cannot be added.
                mysql += "[Datei] VARBINARY(MAX) FILESTREAM NULL"
                mysql += ") ON [PRIMARY] "
                mysql += "alter table [dbo].[mAnhangDaten] add constraint [mAnhangDaten_PK] primary key clustered ([AnhangDatenId]) "

                ' The foreign key is added last because it needs both tables. WITH NOCHECK skips
                ' validating existing rows, and new tables have none.
                mysql += "alter table [dbo].[mAnhang] WITH NOCHECK ADD CONSTRAINT [mAnhang_mAnhangDaten_FK] foreign key ([AnhangDatenId]) references [dbo].[mAnhangDaten] ([AnhangDatenId]) "

                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Tabellen mAnhang und mAnhangDaten eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen derTabellen mAnhang und mAnhangDaten!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Tabellen mAnhang und mAnhangDaten!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If


            'Anpassung PendenzenListeId in mAnhang anpassen
            fixcolumn = True
            ' If mAnhang could not be created above, this check finds nothing, and the ALTER that
            ' follows fails and is counted.
            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mAnhang' and COLUMN_NAME='PendenzenListeId'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader()

                If DataReader.HasRows Then fixcolumn = False

                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler 1 beim Anpassen der Anhangdatei (Pendenzen): " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler 1 beim Anpassen der Anhangdatei (Pendenzen)!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try
            '--- Spaltenname hinzufügen PendenzenListeId
            If fixcolumn = True Then
                ' WITH VALUES fills 0 into every existing attachment row, although the column is
                ' nullable.
                mysql = "ALTER TABLE mAnhang ADD PendenzenListeId int null CONSTRAINT mAnhang_PendenzenListeId DEFAULT 0 WITH VALUES "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Anhangdatei (für Pendenzen) angepasst!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler 2 beim Anpassen der Anhangdatei (Pendenzen): " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler 2 beim Anpassen der Anhangdatei (Pendenzen)!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'Tabelle "dLand" einfügen
            fixtable = True
            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='dLand'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                ' An existing dLand, even an empty one, is left alone, and the seed rows below are
                ' then not inserted either.
                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen der Ländertabelle: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen der Ländertabelle!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'Tabelle einfügen
            If fixtable = True Then
                mysql = "CREATE TABLE [dbo].[dLand] ([LandId] [int] IDENTITY (1, 1) NOT NULL ,"
                mysql += "[Code] [varchar] (3) NOT NULL ,"
                mysql += "[SpracheId] [int] NOT NULL,"
                mysql += "[Name] [varchar] (50) NOT NULL ,"
                mysql += "[UpdatedBy] [int] NOT NULL ,"
                mysql += "[UpdatedDate] [smalldatetime] NOT NULL, "
                ' IGNORE_DUP_KEY = OFF makes a duplicate LandId an error instead of a silently
                ' skipped row. The key is declared inline in the CREATE here. The other tables in
                ' this method add their key with a separate ALTER.
                mysql += "CONSTRAINT [dLand_PK] PRIMARY KEY CLUSTERED ([LandId] Asc) WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]) on [PRIMARY] "
                ' Each country code is allowed once per language. The seed has 15 codes in 4
                ' languages, which gives 60 rows with LandId 1 to 60.
                mysql += "CREATE UNIQUE INDEX [UX_dLand_Code_SpracheId] ON [dbo].[dLand] ([Code],[SpracheId] Asc) "
                ' The seed rows use SpracheId 1, 2, 3 and 4, so mSprache must hold those ids, or
                ' the insert batch fails.
                mysql += "ALTER TABLE [dbo].[dLand] ADD CONSTRAINT [dLand_mSprache_FK1] FOREIGN KEY([SpracheId]) "
                mysql += "REFERENCES [dbo].[mSprache] ([SpracheId]) "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Ländertabelle eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Ländertabelle!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Ländertabelle!" & vbCrLf
                    ifehler = ifehler + 1
                End Try

                'Länder hinzufügen
                mysql = "SET IDENTITY_INSERT [dbo].[dLand] ON "
                ' No separator is needed between the INSERT statements, because the closing
                ' parenthesis ends each one. The rows keep their LandId in blocks of 15 per
                ' language.
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (1,'CH',1,'Schweiz', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (2,'DE',1,'Deutschland', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (3,'LI',1,'Liechtenstein', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (4,'GB',1,'Grossbritanien (UK)', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (5,'AT',1,'Österreich', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (6,'FR',1,'Frankreich', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (7,'LU',1,'Luxemburg', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (8,'IE',1,'Irland', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (9,'NL',1,'Niederlande', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (10,'BE',1,'Belgien', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (11,'GR',1,'Griechenland', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (12,'FI',1,'Finnland', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (13,'IT',1,'Italien', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (14,'US',1,'Vereinigte Staaten von Amerika', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (15,'DK',1,'Dänemark', 1,'01.01.2018')"

                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (16,'CH',4,'Suisse', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (17,'DE',4,'Allemagne', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (18,'LI',4,'Liechtenstein', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (19,'GB',4,'Grande-Bretagne (UK)', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (20,'AT',4,'Autriche', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (21,'FR',4,'France', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (22,'LU',4,'Luxembourg', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (23,'IE',4,'Irlande', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (24,'NL',4,'Pays-Bas', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (25,'BE',4,'Belgique', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (26,'GR',4,'Grèce', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (27,'FI',4,'Finlande', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (28,'IT',4,'Italie', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (29,'US',4,'États Unis d''Amérique', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (30,'DK',4,'Danemark', 1,'01.01.2018')"

                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (31,'CH',3,'Svizzera', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (32,'DE',3,'Germania', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (33,'LI',3,'Liechtenstein', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (34,'GB',3,'Gran Bretagna (UK)', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (35,'AT',3,'Austria', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (36,'FR',3,'Francia', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (37,'LU',3,'Lussemburgo', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (38,'IE',3,'Irlanda', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (39,'NL',3,'Olanda', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (40,'BE',3,'Belgio', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (41,'GR',3,'Grecia', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (42,'FI',3,'Finlandia', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (43,'IT',3,'Italia', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (44,'US',3,'Stati Uniti d''America', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (45,'DK',3,'Danimarca', 1,'01.01.2018')"

                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (46,'CH',2,'Switzerland', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (47,'DE',2,'Germany', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (48,'LI',2,'Liechtenstein', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (49,'GB',2,'Great Britain (UK)', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (50,'AT',2,'Austria', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (51,'FR',2,'France', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (52,'LU',2,'Luxembourg', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (53,'IE',2,'Ireland', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (54,'NL',2,'Netherlands', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (55,'BE',2,'Belgium', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (56,'GR',2,'Greece', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (57,'FI',2,'Finland', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (58,'IT',2,'Italy', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (59,'US',2,'United States of America', 1,'01.01.2018')"
                mysql += "Insert into [dbo].[dLand] ([landID], [code], [spracheId],[name], [UpdatedBy], [UpdatedDate]) Values (60,'DK',2,'Denmark', 1,'01.01.2018')"

                ' IDENTITY_INSERT can be ON for only one table per session, so it is switched off
                ' again in the same batch. After explicit ids up to 60, the next automatically
                ' generated LandId is 61.
                mysql += " SET IDENTITY_INSERT [dbo].[dLand] OFF"

                ' The inserts run in a command of their own whenever the table was found missing,
                ' whether or not the create above succeeded. If the table does not exist, they
                ' fail and are counted.
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Länder in die Ländertabelle: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Länder in die Ländertabelle!" & strCtrlReturn
                    ifehler = ifehler + 1
                End Try
                MsSqlCmd.Dispose()
            End If

            '--- SIEMI-Web in mMenu2 einfügen
            fixcolumn = True

            mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mMenu2' and COLUMN_NAME='Controller'"
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                '       Spalte ist schon vorhanden
                If DataReader.HasRows Then fixcolumn = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen von mMenu2: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen von mMenu2!" & vbCrLf
                MsSqlConnection.Close()
                Exit Sub 'Ende der Prozedur
            End Try

            If fixcolumn = True Then
                '--- Spalten für SIEMI-Web in mMenu2 hinzufügen
                mysql = "ALTER TABLE mMenu2 ADD Controller VARCHAR(30) NULL, Action VARCHAR(30) NULL, WebMenu BIT NULL "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> SIEMI-Web in Menu eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen von SIEMI-Web in Menu: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen von SIEMI-Web in Menu!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            ' These updates run on every upgrade and overwrite Anzeige, Controller, Action and
            ' WebMenu for the listed entries. They refer to the columns added in the previous
            ' step, so if that ALTER failed, this whole batch fails. A MenuName with no matching
            ' row is simply not updated. A failure here is shown but not counted in ifehler.
            mysql = "Update mMenu2 set Anzeige='Datei', Controller='', Action='', WebMenu=1 where MenuName='mnuDatei' "
            mysql += "Update mMenu2 set Anzeige='Beenden', Controller='Account', Action='LogOff', WebMenu=1 where MenuName='mnuBeenden' "
            mysql += "Update mMenu2 set Anzeige='Stammdaten', Controller='', Action='', WebMenu=1 where MenuName='mnuStammdaten' "
            mysql += "Update mMenu2 set Anzeige='Adressen', Controller='Adressen', Action='Index', WebMenu=1 where MenuName='mnuAdressen' "
            mysql += "Update mMenu2 set Anzeige='Rapporte', Controller='', Action='', WebMenu=1 where MenuName='mnuRapporte' "
            mysql += "Update mMenu2 set Anzeige='Rapporte bearbeiten', Controller='Rapporte', Action='Index', WebMenu=1 where MenuName='mnuRapporteBearbeiten' "
            mysql += "Update mMenu2 set Anzeige='Auswertungen', Controller='', Action='', WebMenu=1 where MenuName='mnuAuswertungen' "
            mysql += "Update mMenu2 set Anzeige='Stammdaten', Controller='', Action='', WebMenu=1 where MenuName='mnuAusSta' "
            mysql += "Update mMenu2 set Anzeige='Adressen', Controller='AusStaAdressen', Action='Index', WebMenu=1 where MenuName='mnuAusStaAdr' "
            mysql += "Update mMenu2 set Anzeige='Rapporte', Controller='', Action='', WebMenu=1 where MenuName='mnuAusRap' "
            mysql += "Update mMenu2 set Anzeige='Mitarbeiter', Controller='AusRapMit', Action='Index', WebMenu=1 where MenuName='mnuAusRapMit' "
            mysql += "Update mMenu2 set Anzeige='Projekte', Controller='AusRapPro', Action='Index', WebMenu=1 where MenuName='mnuAusRapPro' "
            ' Entries not listed in this batch keep WebMenu NULL. Both menu views report that as 0
            ' through isnull.
            mysql += "Update mMenu2 set Anzeige='Arbeitszeitkontrolle Detail', Controller='AusRapArbDet', Action='Index', WebMenu=1 where MenuName='mnuAusRapArbD' "

            mysql += "Update mMenu2 set Anzeige='Extras', Controller='Extras', Action='', WebMenu=1 where MenuName='mnuExtras' "
            mysql += "Update mMenu2 set Anzeige='Administration', Controller='Administration', Action='Index', WebMenu=1 where MenuName='mnuExtAdmin' "
            mysql += "Update mMenu2 set Anzeige='Hilfe', Controller='', Action='', WebMenu=1 where MenuName='mnuHilfe' "
            mysql += "Update mMenu2 set Anzeige='Info', Controller='About', Action='Index', WebMenu=1 where MenuName='mnuInfo' "
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                MsSqlCmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message, vbCritical + vbOKOnly, "SIEMI")
            End Try
            MsSqlCmd.Dispose()

            '------------------------------------------------------------------------------------------------------------------

            '--- Pendenzenliste einfügen für Web und Client
            mysql = "select MenuId from mMenu2 where MenuName = 'mnuPendenzarten'"

            Try
                ' A second command object carries the scalar test. It is disposed right after the
                ' test, while MsSqlCmd takes the inserts.
                Dim MsSqlCmd1 As New SqlClient.SqlCommand

                MsSqlCmd1.Connection = MsSqlConnection
                MsSqlCmd1.CommandText = mysql
                ' ExecuteScalar returns the first MenuId, or Nothing when no row matches. Nothing
                ' does not compare as greater than 0, so a missing entry leads to the insert
                ' branch. An existing entry counts only when its MenuId is greater than 0.
                If MsSqlCmd1.ExecuteScalar > 0 Then
                    MsSqlCmd1.Dispose()
                    'Update nicht nötig!
                Else
                    MsSqlCmd1.Dispose()

                    ' The presence of mnuPendenzarten alone decides for all four entries. If it
                    ' exists, none of the other three is added, even when they are missing.
                    ' MenuLevel is inserted as text and must follow the six-digit scheme that the
                    ' menu views use to derive parents.
                    mysql = "Insert into [dbo].[mMenu2] ([MenuName], [Anzeige], [Beschreibung], [MenuLevel], [Ziel]) Values ('mnuPendenzarten', 'Pendenzarten', 'Pendenzarten', '208100', 'text') "
                    ' The first entry sits at 208100. Under the level arithmetic of the menu
                    ' views, 208100 modulo 1000 is 100, so its parent is 208000 at level 2. This
                    ' entry sits at 306000, which gives parent 300000 at level 1.
                    mysql += "Insert into [dbo].[mMenu2] ([MenuName], [Anzeige], [Beschreibung], [MenuLevel], [Ziel]) Values ('mnuRapportePendenzenliste', 'Pendenzenliste', 'Pendenzenliste', '306000', 'text') "
                    ' This entry is inserted before the renumbering. When the shift runs, it moves
                    ' from 501095 to 502095, and the fixed update further on then sets it to
                    ' 502090.
                    mysql += "Insert into [dbo].[mMenu2] ([MenuName], [Anzeige], [Beschreibung], [MenuLevel], [Ziel]) Values ('mnuAusStaPendenzArten', 'Pendenzarten', 'Auswertungen-Stammdaten-Pendenzarten', '501095', 'text') "
                    ' When the shift runs, this moves from 502060 to 503060. The fixed update
                    ' further on sets it to 503070 in any case.
                    mysql += "Insert into [dbo].[mMenu2] ([MenuName], [Anzeige], [Beschreibung], [MenuLevel], [Ziel]) Values ('mnuAusPendenzenListe', 'Pendenzenliste', 'Auswertungen-Rapporte-Pendenzenliste', '502060', 'text') "

                    Try
                        MsSqlCmd.Connection = MsSqlConnection
                        MsSqlCmd.CommandText = mysql
                        MsSqlCmd.ExecuteNonQuery()
                        txtInfo.Text += ">> Neue Menupunkte Pendenzenliste eingefügt!" & strCtrlReturn
                    Catch ex As Exception
                        MsgBox(ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    End Try
                    MsSqlCmd.Dispose()
                End If
            Catch ex As Exception
                ' The outer Catch handles a failure of the scalar query itself and ends the
                ' method. A failed insert is caught by the inner Catch, shown, and not counted.
                MsgBox("Fehler beim Ergänzen der Menupunkte Pendenzenliste: " & ex.Message, vbExclamation + vbOKOnly)
                txtInfo.Text += "** Fehler beim Ergänzen der Menupunkte Pendenzenliste!" & strCtrlReturn
                MsSqlConnection.Close()
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try


            '--- Menupunkte Auswertungen anpassen !!!!!!

            mysql = "select MenuId from mMenu2 where MenuName = 'mnuAusDat'"

            Try
                Dim MsSqlCmd1 As New SqlClient.SqlCommand

                MsSqlCmd1.Connection = MsSqlConnection
                MsSqlCmd1.CommandText = mysql
                ' Whatever level this sets, the fixed update further on moves mnuAusDat to 501000.
                If MsSqlCmd1.ExecuteScalar > 0 Then
                    MsSqlCmd1.Dispose()
                    'Update
                    mysql = "update mMenu2 set MenuLevel=500100, Anzeige='Auswertungen - Datei' where MenuName='mnuAusDat' "
                Else
                    MsSqlCmd1.Dispose()
                    ' A missing entry is inserted at 500100 with Ziel NULL, as mnuAusDatFirma is
                    ' below. The other entries this method inserts carry 'text'.
                    mysql = "Insert into [dbo].[mMenu2] ([MenuName], [Anzeige], [Beschreibung], [MenuLevel], [Ziel]) Values ('mnuAusDat', 'Auswertungen - Datei', 'Auswertungen - Datei', '500100', NULL) "
                End If
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox(ex.Message, vbCritical + vbOKOnly, "SIEMI")
                End Try
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Ergänzen des Menupunkts Auswertungen-Datei: " & ex.Message, vbExclamation + vbOKOnly)
                txtInfo.Text += "** Fehler beim Ergänzen des Menupunkts Auswertungen-Datei!" & strCtrlReturn
                MsSqlConnection.Close()
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try

            '--- Menupunkte Auswertungen - Datei - Firma anpassen !!!!!!

            mysql = "select MenuId from mMenu2 where MenuName = 'mnuAusDatFirma' or MenuName = 'mnuAusStaFirmen'"

            ' The test is true when either mnuAusDatFirma or mnuAusStaFirmen exists. If only
            ' mnuAusStaFirmen exists, the update in the true branch matches no row. The rename
            ' further on then turns mnuAusStaFirmen into mnuAusDatFirma, and the fixed updates
            ' after it set its text and level.
            Try
                Dim MsSqlCmd1 As New SqlClient.SqlCommand

                MsSqlCmd1.Connection = MsSqlConnection
                MsSqlCmd1.CommandText = mysql
                ' Whatever level this sets, the fixed update further on moves mnuAusDatFirma to
                ' 501010.
                If MsSqlCmd1.ExecuteScalar > 0 Then
                    MsSqlCmd1.Dispose()
                    'Update
                    mysql = "update mMenu2 set MenuLevel=500150, Anzeige='Auswertungen - Datei - Firma' where MenuName='mnuAusDatFirma' "
                Else
                    MsSqlCmd1.Dispose()
                    mysql = "Insert into [dbo].[mMenu2] ([MenuName], [Anzeige], [Beschreibung], [MenuLevel], [Ziel]) Values ('mnuAusDatFirma', 'Auswertungen - Datei - Firma', 'Auswertungen - Datei - Firma', '500150', NULL) "
                End If
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox(ex.Message, vbCritical + vbOKOnly, "SIEMI")
                End Try
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Ergänzen des Menupunkts Auswertungen-Datei: " & ex.Message, vbExclamation + vbOKOnly)
                txtInfo.Text += "** Fehler beim Ergänzen des Menupunkts Auswertungen-Datei!" & strCtrlReturn
                MsSqlConnection.Close()
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try


            ' Neuer Menupunkt Rapportdaten verschieben
            mysql = "select MenuId from mMenu2 where MenuName = 'mnuRapporteProAnp'"

            Try
                Dim MsSqlCmd1 As New SqlClient.SqlCommand

                MsSqlCmd1.Connection = MsSqlConnection
                MsSqlCmd1.CommandText = mysql
                ' Here the test is for equality with 0. Nothing compares equal to 0, so a missing
                ' entry leads to the insert.
                If MsSqlCmd1.ExecuteScalar = 0 Then
                    MsSqlCmd1.Dispose()
                    'Einfügen
                    mysql = "Insert into [dbo].[mMenu2] ([MenuName], [Anzeige], [Beschreibung], [MenuLevel], [Ziel]) Values ('mnuRapporteProAnp', 'Rapportdaten verschieben', 'Rapporte - Rapportdaten verschieben', '305500', 'text') "
                    ' 305500 modulo 1000 is 500, so the entry hangs under 305000 at level 2. The
                    ' renumbering does not move it, because it touches only levels from 501000 up
                    ' to 508999.
                    Try
                        MsSqlCmd.Connection = MsSqlConnection
                        MsSqlCmd.CommandText = mysql
                        MsSqlCmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    End Try
                    MsSqlCmd.Dispose()
                Else
                    MsSqlCmd1.Dispose()
                End If
            Catch ex As Exception
                MsgBox("Fehler beim Ergänzen des Menupunkts Auswertungen-Datei: " & ex.Message, vbExclamation + vbOKOnly)
                txtInfo.Text += "** Fehler beim Ergänzen des Menupunkts Auswertungen-Datei!" & strCtrlReturn
                MsSqlConnection.Close()
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try


            '--- Umnumerierung der Menupunkte in mMenu2
            mysql = "select MenuId from mMenu2 where MenuLevel=509000 or (MenuName like 'mnuAusSta%' and MenuLevel>=502000 and MenuLevel<503000) "
            Try
                Dim MsSqlCmd1 As New SqlClient.SqlCommand

                MsSqlCmd1.Connection = MsSqlConnection
                MsSqlCmd1.CommandText = mysql
                ' Any row at exactly MenuLevel 509000, or any mnuAusSta entry in the 502000 range
                ' where the fixed levels further on put them, is taken to mean that the shift has
                ' already run. After a shift, a row at 509000 can only come from an entry that was
                ' at 508000.
                If MsSqlCmd1.ExecuteScalar > 0 Then
                    MsSqlCmd1.Dispose()
                    'Update nicht durchführen!
                Else
                    MsSqlCmd1.Dispose()
                    ' Moves every level from 501000 up to 508999 by 1000, so 501095 becomes 502095
                    ' and 508000 becomes 509000. Running it twice would shift the evaluation
                    ' entries a second time, which is why it is guarded by the query before it.
                    mysql = "Update mMenu2 set MenuLevel=MenuLevel+1000 where MenuLevel>=501000 And MenuLevel<509000 "
                    Try
                        MsSqlCmd.Connection = MsSqlConnection
                        MsSqlCmd.CommandText = mysql
                        MsSqlCmd.ExecuteNonQuery()
                        ' The >> line is written only in the run that performs the shift. Later
                        ' runs take the guard branch and write nothing.
                        txtInfo.Text += ">> Umnumerierung Menupunkte Auswertungen durchgeführt!" & strCtrlReturn
                    Catch ex As Exception
                        MsgBox(ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    End Try
                    MsSqlCmd.Dispose()
                End If
            Catch ex As Exception
                MsgBox("Fehler bei der Umnumerierung der Menupunkte Auswertungen: " & ex.Message, vbExclamation + vbOKOnly)
                txtInfo.Text += "** Fehler bei der Umnumerierung der Menupunkte Auswertungen!" & strCtrlReturn
                MsSqlConnection.Close()
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try

            '--- Menupunkte allgemein nach Erfahrung Kunde
            mysql = "Update mMenu2 set MenuName='mnuAusDatFirma' where MenuName='mnuAusStaFirmen' "
            mysql += "Update mMenu2 set Anzeige='Firma', Beschreibung='Auswertungen-Datei-Firma' where MenuName='mnuAusDatFirma' "
            ' These fixed levels are set after the relative shift, so the listed entries end up at
            ' the same level whether or not the shift ran.
            mysql += "Update mMenu2 set MenuLevel=709000 where MenuName='mnuInfo' "
            ' mnuAusDat at 501000 is level 1 under 500000. It is the parent that mnuAusDatFirma at
            ' 501010 derives: 501010 modulo 10 is 0 and modulo 1000 is 10, so its parent is
            ' 501000.
            mysql += "Update mMenu2 set MenuLevel=501000 where MenuName='mnuAusDat' "
            mysql += "Update mMenu2 set MenuLevel=501010 where MenuName='mnuAusDatFirma' "
            mysql += "Update mMenu2 set MenuLevel=502030 where MenuName='mnuAusStaDok' "
            mysql += "Update mMenu2 set MenuLevel=502040 where MenuName='mnuAusStaMit' "
            ' 502041 modulo 10 is 1, so mnuAusStaSoll sits at level 3 under mnuAusStaMit at
            ' 502040. The same pairing puts mnuAusStaProGru under mnuAusStaPro and
            ' mnuAusStaZugriff under mnuAusStaBenutzer.
            mysql += "Update mMenu2 set MenuLevel=502041 where MenuName='mnuAusStaSoll' "
            mysql += "Update mMenu2 set MenuLevel=502060 where MenuName='mnuAusStaPro' "
            mysql += "Update mMenu2 set MenuLevel=502061 where MenuName='mnuAusStaProGru' "
            mysql += "Update mMenu2 set MenuLevel=502070 where MenuName='mnuAusStaLeistung' "
            ' mnuAusStaMWST, mnuAusStaText, mnuAusStaWaehrung and mnuAusStaLstGruppen, at 502071
            ' to 502074, all derive 502070, which is mnuAusStaLeistung, as their parent.
            mysql += "Update mMenu2 set MenuLevel=502071 where MenuName='mnuAusStaMWST' "
            mysql += "Update mMenu2 set MenuLevel=502072 where MenuName='mnuAusStaText' "
            mysql += "Update mMenu2 set MenuLevel=502073 where MenuName='mnuAusStaWaehrung' "
            mysql += "Update mMenu2 set MenuLevel=502074 where MenuName='mnuAusStaLstGruppen' "
            mysql += "Update mMenu2 set MenuLevel=502080 where MenuName='mnuAusStaBenutzer' "
            mysql += "Update mMenu2 set MenuLevel=502081 where MenuName='mnuAusStaZugriff' "
            mysql += "Update mMenu2 set MenuLevel=502090 where MenuName='mnuAusStaPendenzArten' "

            ' 503070 modulo 1000 is 70, so mnuAusPendenzenListe is level 2 under 503000.
            mysql += "Update mMenu2 set MenuLevel=503070 where MenuName='mnuAusPendenzenListe' "
            ' mnuAusUms at 508000 and mnuAusSollIst at 507000 are both level 1 under 500000.
            mysql += "Update mMenu2 set MenuLevel=508000 where MenuName='mnuAusUms' "
            mysql += "Update mMenu2 set MenuLevel=507000 where MenuName='mnuAusSollIst' "
            ' mnuOnlineHilfe goes to 702000, level 1 under 700000, next to mnuInfo at 709000.
            mysql += "Update mMenu2 set MenuLevel=702000 where MenuName='mnuOnlineHilfe' "
            ' 505030 modulo 1000 is 30, so mnuAusArbGesamt is level 2 under 505000.
            mysql += "Update mMenu2 set MenuLevel=505030 where MenuName='mnuAusArbGesamt' "

            ' The remaining updates set only Anzeige. A MenuName with no matching row changes
            ' nothing and raises no error.
            mysql += "Update mMenu2 set Anzeige='Stundenansätze anpassen' where MenuName='mnuRapporteStdAnp' "
            mysql += "Update mMenu2 Set Anzeige='Leistungsfaktor anpassen' where MenuName='mnuRapporteLstAnp' "
            mysql += "Update mMenu2 set Anzeige='Leistungscode anpassen' where MenuName='mnuRapporteLstCodeAnp' "
            mysql += "Update mMenu2 set Anzeige='Fakturieren' where MenuName='mnuFakFak' "
            mysql += "Update mMenu2 set Anzeige='ESR-Datei einlesen' where MenuName='mnuFakZahESR' "
            mysql += "Update mMenu2 set Anzeige='Leistungen in Fibu buchen' where MenuName='mnuFakExpFibu' "
            mysql += "Update mMenu2 set Anzeige='Leistungen in Debi buchen' where MenuName='mnuFakExpDebi' "
            mysql += "Update mMenu2 set Anzeige='Zahlungen in Fibu buchen' where MenuName='mnuFakExpFibuZah' "
            ' Both updates hit the same row. The later one wins, so Adressgruppen is what remains.
            mysql += "Update mMenu2 Set Anzeige='Datei' where MenuName='mnuAusStaAdrGru' "
            mysql += "Update mMenu2 Set Anzeige='Adressgruppen' where MenuName='mnuAusStaAdrGru' "
            mysql += "Update mMenu2 set Anzeige='Benutzer' where MenuName='mnuAusStaBenutzer' "
            mysql += "Update mMenu2 set Anzeige='Dokumente' where MenuName='mnuAusStaDok' "
            mysql += "Update mMenu2 set Anzeige='Firmen' where MenuName='mnuAusStaFirmen' "
            mysql += "Update mMenu2 set Anzeige='Leistungen' where MenuName='mnuAusStaLeistung' "
            mysql += "Update mMenu2 set Anzeige='Mitarbeiter' where MenuName='mnuAusStaMit' "
            mysql += "Update mMenu2 set Anzeige='MWST-Code' where MenuName='mnuAusStaMWST' "
            mysql += "Update mMenu2 set Anzeige='Projekte' where MenuName='mnuAusStaPro' "
            mysql += "Update mMenu2 set Anzeige='Projektgruppen' where MenuName='mnuAusStaProGru' "
            mysql += "Update mMenu2 set Anzeige='Sollzeiten' where MenuName='mnuAusStaSoll' "
            mysql += "Update mMenu2 set Anzeige='Textkonserven' where MenuName='mnuAusStaText' "
            mysql += "Update mMenu2 set Anzeige='Währungen' where MenuName='mnuAusStaWaehrung' "
            mysql += "Update mMenu2 set Anzeige='Zugriffsrechte' where MenuName='mnuAusStaZugriff' "
            mysql += "Update mMenu2 set Anzeige='Pendenzarten' where MenuName='mnuAusStaPendenzArten' "
            mysql += "Update mMenu2 set Anzeige='Leistungen' where MenuName='mnuAusRapLei' "
            mysql += "Update mMenu2 set Anzeige='Arbeitszeitkontrolle Übersicht ' where MenuName='mnuAusRapArbU' "
            mysql += "Update mMenu2 set Anzeige='Arbeitszeitkontrolle Detail' where MenuName='mnuAusRapArbD' "
            mysql += "Update mMenu2 set Anzeige='Spesenbelege' where MenuName='mnuAusRapSpesen' "
            mysql += "Update mMenu2 set Anzeige='Pendenzenliste' where MenuName='mnuAusPendenzenListe' "
            mysql += "Update mMenu2 set Anzeige='Fakturen' where MenuName='mnuAusFak' "
            mysql += "Update mMenu2 set Anzeige='Übersicht offene Leistungen' where MenuName='mnuAusFakUeO' "
            mysql += "Update mMenu2 set Anzeige='Detail offene Leistungen' where MenuName='mnuAusFakDetO' "
            mysql += "Update mMenu2 set Anzeige='Übersicht Fakturen' where MenuName='mnuAusFakUeF' "
            mysql += "Update mMenu2 set Anzeige='Detail zu Fakturen' where MenuName='mnuAusFakDetF' "
            mysql += "Update mMenu2 set Anzeige='Mahnliste' where MenuName='mnuAusFakMahn' "
            mysql += "Update mMenu2 set Anzeige='Arbeitsstatistik' where MenuName='mnuAusArb' "
            mysql += "Update mMenu2 set Anzeige='Mitarbeiter' where MenuName='mnuAusArbMit' "
            mysql += "Update mMenu2 set Anzeige='Projekte' where MenuName='mnuAusArbPro' "
            mysql += "Update mMenu2 set Anzeige='Gesamt' where MenuName='mnuAusArbGesamt' "
            mysql += "Update mMenu2 set Anzeige='Stundenkontrolle' where MenuName='mnuAusStu' "
            mysql += "Update mMenu2 set Anzeige='Mitarbeiter' where MenuName='mnuAusStuMit' "
            mysql += "Update mMenu2 set Anzeige='Projekte' where MenuName='mnuAusStuPro' "
            mysql += "Update mMenu2 set Anzeige='Auswertungen' where MenuName='mnuAus' "
            mysql += "Update mMenu2 set Anzeige='Umsatzliste' where MenuName='mnuAusUms' "
            mysql += "Update mMenu2 set Anzeige='Budgetvergleich' where MenuName='mnuAusSollIst' "
            mysql += "Update mMenu2 set Anzeige='Loginliste' where MenuName='mnuAusLogin' "
            mysql += "Update mMenu2 set Anzeige='Adressen exportieren' where MenuName='mnuExtAdrExp' "
            mysql += "Update mMenu2 set Anzeige='Adressen importieren' where MenuName='mnuExtAdrImp' "
            mysql += "Update mMenu2 set Anzeige='Outlook Synchronisation' where MenuName='mnuExtOutSync' "
            mysql += "Update mMenu2 set Anzeige='Administration' where MenuName='mnuExtAdmin' "
            mysql += "Update mMenu2 set Anzeige='Hilfe(?)' where MenuName='mnuHilfeStarten' "
            mysql += "Update mMenu2 set Anzeige='Onlinehilfe' where MenuName='mnuOnlineHilfe' "
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                MsSqlCmd.ExecuteNonQuery()
                ' This step has no check in front of it, so the line is written on every run in
                ' which the batch succeeds.
                txtInfo.Text += ">> Menu für SIEMI angepasst!" & strCtrlReturn
            Catch ex As Exception
                MsgBox(ex.Message, vbCritical + vbOKOnly, "SIEMI")
            End Try
            MsSqlCmd.Dispose()

            '--- Länder in mMenu2 einfügen
            mysql = "select MenuId from mMenu2 where MenuName = 'mnuLaender'"

            ' The entry is inserted at 207100, which is level 2 under 207000.
            Try
                Dim MsSqlCmd1 As New SqlClient.SqlCommand

                MsSqlCmd1.Connection = MsSqlConnection
                MsSqlCmd1.CommandText = mysql
                If MsSqlCmd1.ExecuteScalar > 0 Then
                    MsSqlCmd1.Dispose()
                    'Update nicht nötig!
                Else
                    MsSqlCmd1.Dispose()

                    ' Inserted only when no mnuLaender row exists. A failure here is shown but not
                    ' counted in ifehler.
                    mysql = "Insert into [dbo].[mMenu2] ([MenuName], [Anzeige], [Beschreibung], [MenuLevel], [Ziel]) Values ('mnuLaender', 'Länder', 'Länder', '207100', 'text') "

                    Try
                        MsSqlCmd.Connection = MsSqlConnection
                        MsSqlCmd.CommandText = mysql
                        MsSqlCmd.ExecuteNonQuery()
                        txtInfo.Text += ">> Neuer Menupunkt für Länder eingefügt!" & strCtrlReturn
                    Catch ex As Exception
                        MsgBox(ex.Message, vbCritical + vbOKOnly, "SIEMI")
                    End Try
                    MsSqlCmd.Dispose()
                End If
            Catch ex As Exception
                MsgBox("Fehler beim Einfügen des Menupunkts Länder: " & ex.Message, vbExclamation + vbOKOnly)
                txtInfo.Text += "** Fehler beim Einfügen des Menupunkts Länder!" & strCtrlReturn
                MsSqlConnection.Close()
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try

            '--- Anpassung Geburtstag resp. Datum Frau Geburtstag nullfähig
            mysql = "ALTER TABLE mAdressen ALTER COLUMN Geburtstag [date] NULL "
            ' The column is converted to date, so if it held a datetime, the time part is dropped.
            ' Like the other ALTER COLUMN steps, this runs on every upgrade.
            mysql += "ALTER TABLE mAdressen ALTER COLUMN FrauGeburtstag [date] NULL "
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                MsSqlCmd.ExecuteNonQuery()
                MsSqlCmd.Dispose()
            Catch ex As Exception
                MsgBox("Fehler beim Anpassen der Geburtstagsfelder: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Anpassen der Geburtstagsfelder!" & strCtrlReturn
                ifehler = ifehler + 1
            End Try


            '--- Tabelle mEinstellungen einfügen

            fixtable = True
            fixcolumn = True

            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mEinstellungen'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der Tabelle mEinstellungen: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der Tabelle mEinstellungenn!" & vbCrLf
                MsSqlConnection.Close()
                ifehler += 1
                Exit Sub 'Ende der Prozedur
            End Try

            'Tabelle einfügen
            If fixtable = True Then
                mysql = "CREATE TABLE [dbo].[mEinstellungen] ([EinstellungenId] [int] IDENTITY (1, 1) NOT NULL ,"
                mysql += "[BenutzerId] [int] NOT NULL,"
                mysql += "[Controller] [varchar] (50) NOT NULL ,"
                mysql += "[Ansicht] [varchar] (50) NOT NULL ,"
                mysql += "[Bezeichnung]  [varchar] (50) NOT NULL ,"
                ' Wert is a NOT NULL bit, so every settings row must carry 0 or 1 there.
                ' Wertzusatz is the only optional value.
                mysql += "[Wert] [bit] NOT NULL ,"
                mysql += "[Wertzusatz] [varchar] (50) NULL ,"
                mysql += "[UpdatedBy] [int] NOT NULL ,"
                mysql += "[UpdatedDate] [smalldatetime] NOT NULL "
                mysql += ") ON [PRIMARY] "
                ' The key names EinstellungenID, while the column is declared as EinstellungenId,
                ' which resolves only under a case-insensitive collation. No unique index covers
                ' BenutzerId, Controller, Ansicht and Bezeichnung, so the same setting can be
                ' stored twice for a user.
                mysql += "ALTER TABLE [dbo].[mEinstellungen] ADD CONSTRAINT [PK_mEinstellungen] PRIMARY KEY CLUSTERED ([EinstellungenID]) "
                ' The foreign key ties every setting to an mBenutzer row. CHECK CONSTRAINT enables
                ' it for later writes.
                mysql += "ALTER TABLE [dbo].[mEinstellungen]  WITH NOCHECK ADD CONSTRAINT [FK_mEinstellungen_mBenutzer] FOREIGN KEY([BenutzerId]) REFERENCES [dbo].[mBenutzer] ([BenutzerId]) "
                mysql += "ALTER TABLE [dbo].[mEinstellungen] CHECK CONSTRAINT [FK_mEinstellungen_mBenutzer] "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Felder für Einstellungen der Benutzer eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Felder für Einstellungen der Benutzer!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Felder für Einstellungen der Benutzer!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If


            'Anpassung mBenutzer nicht mehr StatusIdTaxN
            fixcolumn = True

            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mBenutzer' and COLUMN_NAME='StatusIdTaxN'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                ' The test is inverted: the flag stays True only while StatusIdTaxN still exists,
                ' so the column is dropped once and later runs skip the step. DROP COLUMN fails
                ' while an index, constraint or default still refers to the column.
                If Not DataReader.HasRows Then fixcolumn = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen von mBenutzer: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen von mBenutzer!" & vbCrLf
                MsSqlConnection.Close()
                ifehler += 1
                Exit Sub 'Ende der Prozedur
            End Try

            If fixcolumn = True Then
                mysql = "ALTER TABLE mBenutzer DROP COLUMN StatusIdTaxN "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> mBenutzer für SIEMI Web angepasst!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Anpassen von mBenutzer!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Anpassen von mBenutzer!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'Anpassung mFunktionen für SIEMI 2018
            fixcolumn = True

            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mFunktionen' and COLUMN_NAME='Fenster'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixcolumn = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Prüfen von mFunktionen: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Prüfen von mFunktionen!" & vbCrLf
                MsSqlConnection.Close()
                ifehler += 1
                Exit Sub 'Ende der Prozedur
            End Try

            If fixcolumn = True Then
                mysql = "ALTER TABLE mFunktionen ADD Fenster VARCHAR(50) NULL "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> mFunktionen für SIEMI 2018 angepasst!" & vbCrLf
                    'Neu gibt es die Maske frmAdressenWahlSQL für die Adressen
                    mysql = "UPDATE mFunktionen Set Fenster = 'frmAdressenWahlSQL' where Fenster is NULL"
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                Catch ex As Exception
                    ' Both statements share one Try. If the ALTER succeeds and the UPDATE fails,
                    ' the column stays and the step is counted. Later runs then skip both
                    ' statements, because Fenster now exists.
                    MsgBox("Fehler beim Anpassen von mFunktionen!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Anpassen von mFunktionen!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'Tabelle "mReports" einfügen
            fixtable = True
            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='mReports'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                ' An existing mReports is left as is, even without rows. The seed step after this
                ' then fills it, provided no adr1.rpt row is found.
                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der Tabelle mReports: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der Tabelle mReports!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'Tabelle einfügen
            If fixtable = True Then
                ' mReports is keyed only by ReportsId. No unique index covers Controller with
                ' AuswertungId, or ReportLink.
                mysql = "CREATE TABLE [dbo].[mReports] ([ReportsId] [int] IDENTITY (1, 1) NOT NULL ,"
                mysql += "[Controller] [varchar] (50) NOT NULL ,"
                mysql += "[AuswertungId] [int] NOT NULL ,"
                mysql += "[Auswertung] [varchar] (50) NOT NULL ,"
                mysql += "[Beschreibung] [varchar] (200) NULL ,"
                mysql += "[ReportLink] [varchar] (200) NOT NULL ,"
                mysql += "[Aktiv] [bit] NOT NULL ,"
                mysql += "[UpdatedBy] [int] NOT NULL ,"
                mysql += "[UpdatedDate] [smalldatetime] NOT NULL "
                mysql += ") ON [PRIMARY] "
                mysql += "ALTER TABLE [dbo].[mReports] ADD CONSTRAINT [PK_mReports] PRIMARY KEY CLUSTERED ([ReportsID]) "

                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> Felder für Reports eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der Felder für Reports!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der Felder für Reports!" & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            '--- Reports in mReports einfügen
            mysql = "select ReportsId from mReports where ReportLink = 'adr1.rpt'"
            ' Only the row with ReportLink adr1.rpt is looked up, and its presence decides for all
            ' seventeen rows. mReports has no unique index, so if that one row is deleted, the
            ' next run inserts all seventeen again, and the other sixteen then exist twice.
            Try
                Dim MsSqlCmd1 As New SqlClient.SqlCommand

                MsSqlCmd1.Connection = MsSqlConnection
                MsSqlCmd1.CommandText = mysql
                If MsSqlCmd1.ExecuteScalar > 0 Then
                    MsSqlCmd1.Dispose()
                    ' Kein Update!
                Else
                    MsSqlCmd1.Dispose()

                    ' AuswertungId counts from 1 within each Controller, so the pair Controller
                    ' and AuswertungId identifies a report.
                    mysql = "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusStaAdressen',1,'Adressliste','Auswertungen-Stammdaten-Adressen-Adressliste','adr2.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusStaAdressen',2,'Telefonliste','Auswertungen-Stammdaten-Adressen-Telefonliste','adr1.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapMit',1,'Rapport Mitarbeiter','Auswertungen - Rapporte - Mitarbeiter - ohne Betrag','rap_md1.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapMit',2,'Rapport Mitarbeiter','Auswertungen - Rapporte - Mitarbeiter - ohne Betrag pro Tag','rap_md1t.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapMit',3,'Rapport Mitarbeiter','Auswertungen - Rapporte - Mitarbeiter - mit Betrag','rap_md2.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapMit',4,'Rapport Mitarbeiter','Auswertungen - Rapporte - Mitarbeiter - mit Betrag pro Tag','rap_md2t.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapArbDet',1,'Arbeitszeitkontrolle Mitarbeiter','Auswertung - Rapporte - Mitarbeiter - Arbeitszeitkontrolle Detail','rap_arb3.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapPro',1,'Rapport Projekte','Auswertungen - Rapporte - Projekte - ohne Betrag','rap_pd1.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapPro',2,'Rapport Projekte','Auswertungen - Rapporte - Projekte - mit Betrag','rap_pd2.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapPro',3,'Rapport Projekte','Auswertungen - Rapporte - Projekte - Mandantenliste ohne Betrag','rap_pd4.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapPro',4,'Rapport Projekte','Auswertungen - Rapporte - Projekte - Mandantenliste mit Betrag','rap_pd3.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapPro',5,'Rapport Projekte','Auswertungen - Rapporte - Projekte - Übersicht Mitarbeiter','rap_pd5.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapPro',6,'Rapport Projekte','Auswertungen - Rapporte - Projekte - Rapporte mit Faktura-Nr. ','rap_pd2FNr.rpt',1,1,'01.04.2014') "

                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapPro',7,'Rapport Projekte','Auswertungen - Rapporte - Projekte - ohne Betrag','rap_pd1Gm.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapPro',8,'Rapport Projekte','Auswertungen - Rapporte - Projekte - ohne Betrag','rap_pd1G.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapPro',9,'Rapport Projekte','Auswertungen - Rapporte - Projekte - mit Betrag','rap_pd2Gm.rpt',1,1,'01.04.2014') "
                    mysql += "Insert into [dbo].[mReports] ([Controller],[AuswertungId],[Auswertung],[Beschreibung],[ReportLink],[Aktiv],[UpdatedBy],[UpdatedDate]) Values ('AusRapPro',10,'Rapport Projekte','Auswertungen - Rapporte - Projekte - mit Betrag','rap_pd2G.rpt',1,1,'01.04.2014') "

                    Try
                        MsSqlCmd.Connection = MsSqlConnection
                        MsSqlCmd.CommandText = mysql
                        MsSqlCmd.ExecuteNonQuery()
                        txtInfo.Text += ">> Erste Reports für SIEMI web eingefügt!" & vbCrLf
                    Catch ex As Exception
                        MsgBox(ex.Message, vbCritical + vbOKOnly, "SIEMI")
                        ' Unlike the failed menu inserts above, a failure here is counted in
                        ' ifehler.
                        ifehler = ifehler + 1
                    End Try
                    MsSqlCmd.Dispose()
                End If
            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der ersten Auswertungen für SIEMI WEB: " & ex.Message, vbExclamation + vbOKOnly)
                txtInfo.Text += "** Erste Auswertungen für SIEMI WEB konnten nicht eingefügt werden!" & strCtrlReturn
                MsSqlConnection.Close()
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try

            'Anpassung Rapportjahr auf 4 Stellig in mRapporte
            mysql = "ALTER TABLE mRapporte ALTER COLUMN Jahr varchar(4) NULL "
            ' On a database where the earlier RapportJahr step already succeeded, this re-applies
            ' the same definition to mRapporte.Jahr.
            Try
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                MsSqlCmd.ExecuteNonQuery()
                MsSqlCmd.Dispose()
            Catch ex As Exception
                MsgBox("Fehler beim Erweitern des Rapportjahres auf 4 Stellen!: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Erweitern des Rapportjahres auf 4 Stellen!" & vbCrLf
                ifehler = ifehler + 1
            End Try

            'View vBenutzerMenu erstellen
            fixtable = True
            Try
                ' Views also list their columns in INFORMATION_SCHEMA.COLUMNS, so this finds
                ' vBenutzerMenu. The view is created only when missing, and an existing definition
                ' is never replaced. Changes to the SQL text below therefore reach only databases
                ' that lack the view. The same holds for every view and procedure after this one.
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='vBenutzerMenu'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der View vBenutzerMenu: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der View vBenutzerMenu!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'View "vBenutzerMenu" einfügen
            If fixtable = True Then
                ' CREATE VIEW and CREATE PROCEDURE must be the only statement in their batch. For
                ' that reason, each one is sent as a command of its own and is never appended to
                ' another batch.
                mysql = "CREATE view [dbo].[vBenutzerMenu] as With menuhira (MenuId,MenuName,Anzeige,Beschreibung,MenuLevel,Controller,[Action],WebMenu,ParentLevel,[Level]) as "
                ' ParentLevel removes the lowest non-zero digit group. For 502061 the remainder
                ' modulo 10 is 1, so the parent is 502060. For 502060 the remainder modulo 1000 is
                ' 60, so the parent is 502000. For 502000 the remainder modulo 10000 is 2000, so
                ' the parent is 500000. 500000 leaves no remainder in any test and gets NULL,
                ' which marks a top-level entry. A MenuLevel that does not follow this six-digit
                ' scheme links to a parent level that may have no mMenu2 row.
                mysql += "(Select MenuId,MenuName,Anzeige,Beschreibung,MenuLevel,Controller,[Action],WebMenu,case when (menulevel % 10) > 0 then menulevel - (menulevel % 10) when (menulevel % 1000) > 0 then menulevel - (menulevel % 1000) when (menulevel % 10000) > 0 then menulevel - (menulevel % 10000) Else Null end as ParentLevel "
                ' Level counts the same digit groups from the top: 500000 is 0, 502000 is 1,
                ' 502060 is 2 and 502061 is 3. The last test, modulo 1, is zero for every whole
                ' number. Any whole-number MenuLevel not caught earlier therefore gets level 3,
                ' and Level is NULL only when MenuLevel is NULL.
                mysql += ",case when (menulevel % 10000) = 0 then 0 when (menulevel % 1000) = 0 then 1 when (menulevel % 10) = 0 then 2 when (menulevel % 1) = 0 then 3 Else null end as [Level] from mMenu2) "
                ' StatusFlag is always 1 in the result, because the WHERE clause keeps only rows
                ' with that flag. MenuLevel and ParentLevel are cast to int, so callers receive
                ' numbers.
                mysql += "Select benu.BenutzerId,menu.MenuId,menu.Anzeige,menu.Beschreibung,cast(menu.MenuLevel as int) MenuLevel,cast(menu.ParentLevel as int) ParentLevel,menu.Controller,menu.[Action],isnull(menu.WebMenu,0) as WebMenu, stfu.StatusFlag "
                ' A menu entry is listed for a user once for each rights row in mStatusFunktion2
                ' with StatusFlag = 1 that links the user's status to that MenuId. Entries without
                ' such a row are not listed for that user.
                mysql += "from mBenutzer as benu inner join mStatus as stat on stat.StatusId = benu.StatusId inner join mStatusFunktion2 as stfu on stfu.StatusId = stat.StatusId inner join menuhira as menu on menu.MenuId = stfu.MenuId where stfu.StatusFlag = 1 "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> View vBenutzerMenu eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der View vBenutzerMenu!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der View vBenutzeMenu! " & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'View vBenutzerMenu2 erstellen
            fixtable = True
            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='vBenutzerMenu2'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der View vBenutzerMenu2: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der View vBenutzerMenu2!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'View "vBenutzerMenu2" einfügen
            If fixtable = True Then
                mysql = "CREATE view [dbo].[vBenutzerMenu2] as With menuhira (MenuId,MenuName,Anzeige,Beschreibung,MenuLevel,Controller,[Action],WebMenu,ParentLevel,[Level]) as "
                ' This uses the same level arithmetic as vBenutzerMenu. A change to one CTE must
                ' be made in both views to keep ParentLevel and Level consistent.
                mysql += "(Select MenuId,MenuName,Anzeige,Beschreibung,MenuLevel,Controller,[Action],WebMenu,case when (menulevel % 10) > 0 then menulevel - (menulevel % 10) when (menulevel % 1000) > 0 then menulevel - (menulevel % 1000) when (menulevel % 10000) > 0 then menulevel - (menulevel % 10000) Else Null end as ParentLevel "
                mysql += ",case when (menulevel % 10000) = 0 then 0 when (menulevel % 1000) = 0 then 1 when (menulevel % 10) = 0 then 2 when (menulevel % 1) = 0 then 3 Else null end as [Level] from mMenu2) "
                ' The scalar subquery for BenutzerId must return at most one row. If two mBenutzer
                ' rows match, every select on the view fails; if none match, BenutzerId is NULL.
                ' Unlike vBenutzerMenu, no rights join filters the entries, so every mMenu2 row
                ' appears.
                mysql += "select (SELECT BenutzerID FROM mBenutzer WHERE StatusFlag = 1) as BenutzerId,menu.MenuId,menu.Anzeige,menu.Beschreibung,cast(menu.MenuLevel as int) MenuLevel,cast(menu.ParentLevel as int) as ParentLevel,menu.Controller,menu.[Action],isnull(menu.WebMenu,0) as WebMenu FROM menuhira as menu "

                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> View vBenutzerMenu2 eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der View vBenutzerMenu2!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der View vBenutzeMenu2! " & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'View vRapporte erstellen
            fixtable = True
            'Muss angepasst werden, weil vRapporte mit ProjekteNummer anstatt mit ProjekteCode angesprochen wird!
            'Der Faktor muss für 7-Stellige Leistungen ohne *, sonst mit * Global angesprochen werden!
            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='vRapporte'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der View vRapporte: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der View vRapporte!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'View "vRapporte" einfügen
            If fixtable = True Then
                ' Betrag depends on the LeistungenCode range. For codes below 400000 or from
                ' 900000 up, Anzahl 2, LeistungenFaktor 1, AnsatzBetrag 150, ProAnzahl 1 and
                ' Rabatt 10 give 2*1*150*1*(100-10)/100 = 270. For codes from 700000 to 700400,
                ' Betrag is Anzahl unchanged. Every other code leaves AnsatzBetrag out, so Anzahl
                ' 2, Faktor 1.5, ProAnzahl 1 and Rabatt 0 give 3. ProAnzahl and Rabatt are
                ' nullable, and a NULL in either makes Betrag NULL.
                mysql = "CREATE view [dbo].[vRapporte] AS (SELECT RAP.RapporteId, RAP.RapporteDatum, PRO.ProjekteCode, PRO.ProjekteNummer, LST.LeistungenCode, LST.Bezeichnung, RAP.Jahr, LST.Einheit, RAP.Anzahl, RAP.AnsatzNummer, RAP.LeistungenFaktor, RAP.AnsatzBetrag, CASE WHEN (LST.LeistungenCode < 400000 OR LST.LeistungenCode >= 900000) Then Rap.Anzahl*Rap.LeistungenFaktor*rap.AnsatzBetrag*rap.ProAnzahl*(100 - rap.Rabatt) / 100 Else CASE WHEN (LST.LeistungenCode >= 700000 AND LST.LeistungenCode <= 700400) Then Rap.Anzahl Else Rap.Anzahl*Rap.LeistungenFaktor*rap.ProAnzahl*(100-rap.Rabatt)/100 End End as Betrag, "
                ' FakturenTyp carries FakturenNummer only when FakturenArt is '1', and '0'
                ' otherwise.
                mysql += "CASE WHEN Rap.FakturenArt ='1' then Rap.FakturenNummer else '0' END As FakturenTyp,Rap.ZeitIn, Rap.ZeitOut, Rap.Kommentar, MIT.MitarbeiterId, MIT.Kurzzeichen, RAP.FakturenArt, RAP.RapporteNummer, RAP.UpdatedDate "
                ' The inner joins drop every report whose project, service or employee has no
                ' matching row. Such reports never appear in vRapporte.
                mysql += "FROM mRapporte RAP INNER JOIN mProjekte AS PRO ON PRO.ProjekteId=RAP.ProjekteId INNER JOIN mLeistungen as LST ON LST.LeistungenId=RAP.LeistungenId INNER JOIN mMitarbeiter as MIT ON MIT.MitarbeiterId=Rap.MitarbeiterId)"
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> View vRapporte eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der View vRapporte!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der View vRapporte! " & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'View vReportsAusStaAdr erstellen
            fixtable = True
            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='vReportsAusStaAdr'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der View vReportsAusStaAdr: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der View vReportsAusStaAdr!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'View "vReportsAusStaAdr" einfügen
            If fixtable = True Then
                ' The view selects Gesperrt, so it must be created after the step that adds
                ' Gesperrt to mAdressen.
                mysql = "CREATE view [dbo].[vReportsAusStaAdr] AS SELECT AdressenId, FirmaId, Suchschluessel, Anrede, Name, VorName, Zusatz1, Zusatz2, Tel1B, Tel1,Tel2B,Tel2,Tel3B,Tel3,Tel4B,Tel4, Geburtstag, Strasse, AHV, AHVN, AHVF, AHVFN, Postfach, Land, PLZ, Ort, mAdressen.SpracheId, Briefanrede1, Briefanrede2, Kurzadresse, Bemerkung1, Bemerkung2, Bemerkung3, Bemerkung4, EMail1, EMail2, EMail3, EMail4, Homepage, AdressenGruppen, FAdressenId, FrauName, FrauVorname, FrauGeburtstag, "
                ' The left join keeps addresses that have no matching language. SpracheName is
                ' then NULL for them.
                mysql += "FrauVerwenden, UpdatedBy, UpdatedDate, mAdressen.Status, AdresseSTE, UID, Gesperrt, mSprache.SpracheName from mAdressen left join mSprache on mAdressen.SpracheId = mSprache.SpracheId "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> View vReportsAusStaAdr eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der View vReportsAusStaAdr!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der View vReportsAusStaAdr! " & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'View vReportsAusRapMit erstellen
            fixtable = True
            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='vReportsAusRapMit'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der View vReportsAusRapMit: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der View vReportsAusRapMit!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'View "vReportsAusRapMit" einfügen
            If fixtable = True Then
                ' The view selects ProAnzahl, Rabatt and Visum1, so it must be created after the
                ' steps that add those columns to mRapporte.
                mysql = "CREATE VIEW [dbo].[vReportsAusRapMit] AS SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.Einheit, mRapporte.RapporteNummer, mRapporte.RapporteDatum, mRapporte.AnsatzNummer, mRapporte.AnsatzBetrag, mRapporte.Jahr, mRapporte.Anzahl, mRapporte.Kommentar, mRapporte.FixSpesen, mRapporte.FakturenArt, mRapporte.WaehrungFaktor, mRapporte.LeistungenFaktor, mRapporte.ZeitIn, mRapporte.ZeitOut, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mAdressen.Name, mAdressen.VorName, mMitarbeiter.Kurzzeichen, mRapporte.RapporteId, mRapporte.MitarbeiterId, mRapporte.ProAnzahl, mRapporte.Rabatt, mRapporte.Visum1 FROM mRapporte "
                ' mAdressen is joined through the employee's AdressenId, so Name and VorName come
                ' from the employee's address. A report whose employee has no matching address
                ' drops out of the view.
                mysql += "INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId  INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "

                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> View vReportsAusRapMit eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der View vReportsAusRapMit!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der View vReportsAusRapMit! " & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'View vReportsAusRapPro erstellen
            fixtable = True
            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='vReportsAusRapPro'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der View vReportsAusRapPro: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der View vReportsAusRapPro!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'View "vReportsAusRapPro" einfügen
            If fixtable = True Then
                ' This view has the columns of vReportsAusRapMit and adds FakturenNummer,
                ' ProjekteId, Limite, LimiteStd and two Bemerkungen columns of the project. It
                ' uses the same inner joins, so the same reports drop out.
                mysql = "CREATE VIEW [dbo].[vReportsAusRapPro] AS SELECT mLeistungen.Bezeichnung, mLeistungen.LeistungenCode, mLeistungen.Einheit, mRapporte.RapporteNummer, mRapporte.RapporteDatum, mRapporte.AnsatzNummer, mRapporte.AnsatzBetrag, mRapporte.Jahr, mRapporte.Anzahl, mRapporte.Kommentar, mRapporte.FixSpesen, mRapporte.FakturenArt, mRapporte.WaehrungFaktor, mRapporte.LeistungenFaktor, mRapporte.ZeitIn, mRapporte.ZeitOut, mRapporte.FakturenNummer, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.Limite, mProjekte.LimiteStd, mProjekte.Bemerkungen1, mProjekte.Bemerkungen2, mAdressen.Name, mAdressen.VorName, mMitarbeiter.Kurzzeichen, mRapporte.RapporteId, mRapporte.MitarbeiterId, mRapporte.ProjekteId, mRapporte.ProAnzahl, mRapporte.Rabatt, mRapporte.Visum1 FROM mRapporte "
                mysql += "INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId  INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> View vReportsAusRapPro eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der View vReportsAusRapPro!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der View vReportsAusRapPro! " & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'View vReportsAusRapArbDet erstellen
            fixtable = True
            Try
                mysql = "select * from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='vReportsAusRapArbDet'"
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der View vReportsAusRapArbDet: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der View vReportsAusRapArbDet!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'View "vReportsAusRapArbDet" einfügen
            If fixtable = True Then
                mysql = "CREATE VIEW [dbo].[vReportsAusRapArbDet] AS SELECT  mAdressen.Name,  mAdressen.VorName,  M.Kurzzeichen,  mLeistungen.LeistungenCode,  sz.Ferien,  sz.FerienVJ,  sz.Vorjahr,  sz.Frei1,  sz.Frei2, mRapporte.RapporteDatum, mRapporte.Anzahl, mRapporte.LeistungenFaktor, mSollZeit.Month1, mSollZeit.Month2, mSollZeit.Month3, mSollZeit.Month4, mSollZeit.Month5, mSollZeit.Month6, mSollZeit.Month7, mSollZeit.Month8, mSollZeit.Month9,  mSollZeit.Month10, mSollZeit.Month11, mSollZeit.Month12, sz.Anstellung, mRapporte.RapporteId, M.MitarbeiterId, M.MonthNo as RapMonth "
                ' This uses the same employee-by-month cross join as the procedure further on, but
                ' without year, date or FakturenArt filters. An employee with several
                ' mMitarbeiterSollIst rows appears once per row and month.
                mysql += "from ((((Select * from mMitarbeiter, mMonths) as M INNER JOIN mMitarbeiterSollIst sz ON sz.MitarbeiterId = m.MitarbeiterId Left outer JOIN mSollZeit ON sz.SollZeitId = mSollZeit.SollZeitId) "
                ' The left joins keep every employee-month row even without reports. The report,
                ' service and address columns are then NULL.
                mysql += "Left outer join mRapporte ON ( Month(mRapporte.RapporteDatum)=M.MonthNo  and mRapporte.MitarbeiterId=M.MitarbeiterId )) Left outer JOIN  mLeistungen ON mRapporte.LeistungenId=mLeistungen.LeistungenId Left outer JOIN  mAdressen ON M.AdressenId=mAdressen.AdressenId)"
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> View vReportsAusRapArbDet eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der View vReportsAusRapArbDet!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der View vReportsAusRapArbDet! " & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'SP sp_getadressen erstellen
            fixtable = True
            Try
                ' Looks for a procedure by name with type P. The procedure is created as
                ' SP_GETADRESSEN, so this name comparison relies on a case-insensitive collation
                ' to find it.
                mysql = "select * from sys.objects where type='P' AND name = 'sp_getadressen' "
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der SP sp_getadressen: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der SP sp_getadressen!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'SP "sp_getadressen" einfügen
            If fixtable = True Then
                ' The procedure takes a Suchschluessel range, inclusive at both ends, and forty
                ' optional one-character filters v1 to v40, each defaulting to an empty string.
                mysql = "CREATE PROCEDURE [dbo].[SP_GETADRESSEN] @VonSuchschluessel as varchar(50),  @BisSuchschluessel as varchar(50), "
                ' The loop stops at 39 so that the fortieth parameter can be written without a
                ' trailing comma. The WHERE clause is built the same way, so that no AND is left
                ' dangling before End.
                For intx As Integer = 1 To 39
                    ' For intx = 1 this appends @v1 as varchar(1) = '', followed by a comma and a
                    ' space. The list thus ends with @v39, and the line below adds @v40.
                    mysql = mysql & "@v" & intx & " as varchar(1) = '', "
                Next
                mysql = mysql & "@v40 as varchar(1) = '' "
                ' The procedure selects Gesperrt, so it must be created after the step that adds
                ' Gesperrt to mAdressen.
                mysql = mysql & " AS BEGIN SELECT AdressenId, FirmaId, Suchschluessel, Anrede, Name, VorName, Zusatz1, Zusatz2, Tel1B, Tel1, Tel2B, Tel2, Tel3B, Tel3, Tel4B, Tel4, Geburtstag, Strasse, AHV, AHVN, AHVF, AHVFN, Postfach, Land, PLZ, Ort, mAdressen.SpracheId, Briefanrede1, Briefanrede2, Kurzadresse, Bemerkung1, Bemerkung2, Bemerkung3, Bemerkung4, EMail1, EMail2, EMail3, EMail4, Homepage, AdressenGruppen, FAdressenId, FrauName, FrauVorname, FrauGeburtstag, FrauVerwenden, UpdatedBy, UpdatedDate, mAdressen.Status, AdresseSTE, UID, Gesperrt, mSprache.SpracheName "
                ' With both bounds inclusive, passing the same key as both bounds returns exactly
                ' the addresses with that Suchschluessel. An address whose Suchschluessel is NULL
                ' never passes either comparison.
                mysql = mysql & " from mAdressen left join mSprache on mAdressen.SpracheId = mSprache.SpracheId where Suchschluessel >= @VonSuchschluessel AND Suchschluessel <= @BisSuchschluessel AND "
                For intx As Integer = 1 To 39
                    ' Each filter tests one character position of AdressenGruppen. With @v3 = 'A',
                    ' only addresses whose third character is A are kept. An empty filter becomes
                    ' '%', which matches any character and also the empty result when
                    ' AdressenGruppen is shorter than that position. The value is used as a LIKE
                    ' pattern, so a filter of '%' also matches anything and '_' matches any single
                    ' character.
                    mysql = mysql & " Substring(AdressenGruppen," & intx & ",1) Like CASE WHEN @v" & intx & " = '' THEN '%' ELSE @v" & intx & " END AND"
                Next
                ' The closing End matches the BEGIN after AS, so the whole body is a single
                ' SELECT.
                mysql = mysql & " Substring(AdressenGruppen,40,1) Like CASE WHEN @v40 = '' THEN '%' ELSE @v40 END End"
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> SP sp_getadressen eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der SP sp_getadressen!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der SP sp_getadressen! " & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If

            'SP sp_getreportsausraparbdet erstellen
            fixtable = True
            Try
                ' The procedure is created as SP_GETREPORTSAUSRAPARBDET, so this name comparison
                ' relies on a case-insensitive collation to find it.
                mysql = "select * from sys.objects where type='P' AND name = 'sp_getreportsausraparbdet' "
                MsSqlCmd.Connection = MsSqlConnection
                MsSqlCmd.CommandText = mysql
                DataReader = MsSqlCmd.ExecuteReader

                If DataReader.HasRows Then fixtable = False
                DataReader.Close()
                MsSqlCmd.Dispose()

            Catch ex As Exception
                MsgBox("Fehler beim Einfügen der SP sp_getreportsausraparbdet: " & ex.Message, vbCritical + vbOKOnly, "SIEMI")
                txtInfo.Text += "** Fehler beim Einfügen der SP sp_getreportsausraparbdet!" & vbCrLf
                MsSqlConnection.Close()
                ifehler = ifehler + 1
                Exit Sub 'Ende der Prozedur
            End Try

            'SP "sp_getreportsausraparbdet" einfügen
            If fixtable = True Then
                ' @tempMitarbeiterIDs receives the split ids as ints. The final WHERE keeps only
                ' employees whose MitarbeiterId appears in it.
                mysql = "CREATE PROCEDURE [dbo].[SP_GETREPORTSAUSRAPARBDET] @GJahr AS varchar(6), @RapporteVonDatum AS smalldatetime, @RapporteBisDatum AS smalldatetime, @MitarbeiterIDs as varchar(255), @MonthVonNo as int, @MonthBisNo as int AS BEGIN Declare @individual varchar(20) = null DECLARE @tempMitarbeiterIDs TABLE (MitID Int) "
                ' This loop splits the comma list into the table variable. For '3,7,12', PATINDEX
                ' finds the comma at position 2 and SUBSTRING from 0 with length 2 yields '3'; the
                ' rest becomes '7,12'. The next round gives 7 and leaves '12'. The last value has
                ' no comma, so it is inserted whole and @MitarbeiterIDs is set to NULL. The loop
                ' then ends because LEN(NULL) > 0 is not true. An empty list inserts nothing, so
                ' the procedure returns no rows. A value that is not a whole number makes the
                ' insert into the int column fail.
                mysql += " WHILE LEN(@MitarbeiterIDs) > 0 BEGIN IF PATINDEX('%,%',@MitarbeiterIDs) > 0 BEGIN SET @individual = SUBSTRING(@MitarbeiterIDs, 0, PATINDEX('%,%',@MitarbeiterIDs)) INSERT INTO @tempMitarbeiterIDs Values(@individual) SET @MitarbeiterIDs = SUBSTRING(@MitarbeiterIDs, LEN(@individual + ',') + 1, LEN(@MitarbeiterIDs)) End Else BEGIN SET @individual = @MitarbeiterIDs SET @MitarbeiterIDs = NULL INSERT INTO @tempMitarbeiterIDs Values(@individual) End END "
                ' mMitarbeiter cross-joined with mMonths gives one row per employee and month.
                ' Months without matching reports still appear, with NULL report columns. Report
                ' rows are joined only when they fall inside the date range and have FakturenArt
                ' '0' or '1'. mMitarbeiterSollIst is an inner join on GJahr, so an employee
                ' without a target row for @GJahr drops out entirely. The month filter works on
                ' MonthNo: 4 to 6 keeps the rows matched with report dates in April, May and June.
                ' Anstellung1 to Anstellung12 must already exist, which the mMitarbeiterSollIst
                ' step earlier in this method ensures.
                mysql += " SELECT mAdressen.Name, mAdressen.VorName, M.Kurzzeichen, mLeistungen.LeistungenCode, sz.Ferien, sz.FerienVJ, sz.Vorjahr, sz.Frei1, sz.Frei2,  mRapporte.RapporteDatum, mRapporte.Anzahl, mRapporte.LeistungenFaktor, mSollZeit.Month1, mSollZeit.Month2, mSollZeit.Month3, mSollZeit.Month4,  mSollZeit.Month5, mSollZeit.Month6, mSollZeit.Month7, mSollZeit.Month8, mSollZeit.Month9,  mSollZeit.Month10, mSollZeit.Month11, mSollZeit.Month12,  sz.Anstellung, sz.Anstellung1,sz.Anstellung2,sz.Anstellung3,sz.Anstellung4,sz.Anstellung5,sz.Anstellung6,sz.Anstellung7,sz.Anstellung8,sz.Anstellung9,sz.Anstellung10,sz.Anstellung11,sz.Anstellung12, mRapporte.RapporteId,  M.MitarbeiterId, M.MonthNo as RapMonth from (((( (Select * from mMitarbeiter, mMonths) as M INNER JOIN mMitarbeiterSollIst sz ON sz.MitarbeiterId = m.MitarbeiterId and GJahr = @GJahr   Left outer JOIN mSollZeit ON sz.SollZeitId = mSollZeit.SollZeitId) Left outer join mRapporte ON ( Month(mRapporte.RapporteDatum)=M.MonthNo  and mRapporte.MitarbeiterId=M.MitarbeiterId   and (mRapporte.RapporteDatum >= @RapporteVonDatum and mRapporte.RapporteDatum <= @RapporteBisDatum ) and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1') ) ) Left outer JOIN  mLeistungen ON mRapporte.LeistungenId=mLeistungen.LeistungenId)   Left outer JOIN  mAdressen ON M.AdressenId=mAdressen.AdressenId)  Where M.MitarbeiterId in (Select * FROM @tempMitarbeiterIDs) and (M.MonthNo >=@MonthVonNo and M.MonthNo <=@MonthBisNo) END "
                Try
                    MsSqlCmd.Connection = MsSqlConnection
                    MsSqlCmd.CommandText = mysql
                    MsSqlCmd.ExecuteNonQuery()
                    MsSqlCmd.Dispose()
                    txtInfo.Text += ">> SP sp_getreportsausraparbdet eingefügt!" & vbCrLf
                Catch ex As Exception
                    MsgBox("Fehler beim Einfügen der SP sp_getreportsausraparbdet!", vbCritical + vbOKOnly, "SIEMI")
                    txtInfo.Text += "** Fehler beim Einfügen der SP sp_getreportsausraparbdet! " & vbCrLf
                    ifehler = ifehler + 1
                End Try
            End If


            ' An empty line separates the step lines from the verdict.
            txtInfo.Text += vbCrLf
            ' Check failures end the method before this point, so reaching it means every check
            ' ran. ifehler then holds only the failed change steps that count.
            If ifehler > 0 Then
                txtInfo.Text += "Update SIEMI mit Fehler abgeschlossen." & vbCrLf
            Else
                txtInfo.Text += "Update SIEMI erfolgreich abgeschlossen." & vbCrLf
            End If
            txtInfo.Text += "> " & strCtrlReturn

            ' The box gets the focus first, so the selection set next is shown in the focused box.
            txtInfo.Focus()
            ' Putting the caret at the end scrolls the info box to the final status line.
            txtInfo.SelectionStart = txtInfo.TextLength
            txtInfo.SelectionLength = 1

            ' Close returns the connection, and Dispose releases the object. No later line uses
            ' it.
            MsSqlConnection.Close()
            MsSqlConnection.Dispose()
        ElseIf myDatabase = "Pervasive" Then
            ' Das Update wird nur für MS SQL durchgeführt
        End If

        ' Reached after the MSSQL path and after the branch for other database values, but never
        ' after an early Exit Sub. Several of those exits set the cursor back themselves before
        ' leaving.
        Cursor.Current = Cursors.Default
    End Sub

End Class
