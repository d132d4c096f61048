' Lets an admin set or clear transfer flags on a range of invoices, switches default buttons when
' tabs change, and runs DatenSpeichernProjekt for each address. PopulateFakNr fills the von and
' bis combos with the firm's invoice numbers when the flag tab is entered. The four Anzeigen
' routines then look up each chosen number's project code and invoice date and show them in
' labels. Leave and SelectionChanged handlers re-run those lookups whenever a number is picked or
' typed, and a von change also copies its value into bis. btnFlagEinAus_Click writes the chosen
' flag columns for the whole range in one UPDATE, and every lookup opens and closes its own
' connection from myConnectionString.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Shared

Imports Infragistics.Win


Partial Public Class frmAdmin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the tab selected at the previous click. It starts at -1, so the first visit to tab
    ''' 4 always counts as coming from another tab.
    ''' </summary>
    Private lastTabIndex As Integer = -1

    ''' <summary>
    ''' Selects the whole content on entry so typing replaces the old value. The call is late-bound,
    ''' so every handled control must offer a SelectAll method.
    ''' </summary>
    Private Sub on_enter(sender As System.Object, e As System.EventArgs) Handles txtKW.Enter, txtDPI.Enter, txtZoom.Enter
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Restores saveBackColor only when the sender is a check editor or a check box; for any other
    ''' sender type nothing changes.
    ''' </summary>
    Private Sub on_leave(sender As System.Object, e As System.EventArgs) Handles txtKW.Leave, txtDPI.Leave, txtZoom.Leave
        If TypeOf (sender) Is Infragistics.Win.UltraWinEditors.UltraCheckEditor Then
            sender.Appearance.Backcolor = saveBackColor
        ElseIf TypeOf (sender) Is CheckBox Then
            sender.Backcolor = saveBackColor
        End If

    End Sub

    ''' <summary>
    ''' Ties Enter and Esc to the OK and close buttons of the tab now shown. An index above 4 leaves
    ''' the previous pair in place.
    ''' </summary>
    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click

        If Me.TabControl1.SelectedIndex = 0 Then
            Me.AcceptButton = btnSave
            Me.CancelButton = btnClose
        ElseIf Me.TabControl1.SelectedIndex = 1 Then
            Me.AcceptButton = btnOKRapExport
            Me.CancelButton = btnClose2
        ElseIf Me.TabControl1.SelectedIndex = 2 Then
            Me.AcceptButton = btnOKRapImport
            Me.CancelButton = btnClose3
        ElseIf Me.TabControl1.SelectedIndex = 3 Then
            Me.AcceptButton = btnUpdate
            Me.CancelButton = btnClose4
        ElseIf Me.TabControl1.SelectedIndex = 4 Then
            Me.AcceptButton = btnFlagEinAus
            Me.CancelButton = btnClose5
            ' Tab 4 reloads the invoice numbers only when it is entered from another tab, so a
            ' range the user had picked is kept.
            If lastTabIndex <> 4 Then PopulateFakNr()
        End If
        ' Recorded after the branch above so the next click can tell whether the tab changed.
        lastTabIndex = Me.TabControl1.SelectedIndex
    End Sub

    ''' <summary>
    ''' Rebuilds both invoice combos from the database, then refreshes the project and date labels
    ''' for the default range. Only the MSSQL branch does any work.
    ''' </summary>
    Private Sub PopulateFakNr()
        Dim strSQL As String
        Dim SQLPro As New SqlClient.SqlConnection
        Dim SQLPro1 As New SqlCommand
        Dim ReadPro As SqlClient.SqlDataReader
        Dim SQLPro2 As New SqlCommand

        ' Both combos are emptied first, so a failed query leaves them empty instead of holding
        ' older numbers.
        Me.cmbVonFakNr.Items.Clear()
        Me.cmbVonFakNr.Text = ""

        Me.cmbBisFakNr.Items.Clear()
        Me.cmbBisFakNr.Text = ""

        If myDatabase = "MSSQL" Then
            SQLPro.ConnectionString = myConnectionString
            SQLPro.Open()

            ' DISTINCT applies to all three columns, so an invoice number tied to two projects
            ' would come back twice. Ascending order puts the lowest number first and the highest
            ' last.
            strSQL = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteNummer, mProjekte.ProjekteId "
            strSQL &= " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSQL &= " mProjekte.FirmaId=@FirmaId"
            strSQL &= " order by mRechnung.FakturenNummer ASC "

            Try
                SQLPro2.Connection = SQLPro
                SQLPro2.CommandText = strSQL
                SQLPro2.Parameters.AddWithValue("@FirmaId", gFirma)
                ReadPro = SQLPro2.ExecuteReader

                While ReadPro.Read
                    ' NULL numbers are skipped. Both combos receive the same entries in the same
                    ' order, so an index means the same invoice in each.
                    If Not ReadPro.IsDBNull(0) Then
                        cmbVonFakNr.Items.Add(CStr(ReadPro.GetInt32(0)))
                        cmbBisFakNr.Items.Add(CStr(ReadPro.GetInt32(0)))
                    End If
                End While

                ReadPro.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            SQLPro.Close()

            ' With numbers present, von starts at the lowest and bis at the highest, so the
            ' default range covers every invoice of the firm. For example, 1001, 1002 and 1005
            ' give 1001 to 1005.
            If Me.cmbVonFakNr.Items.Count > 0 Then
                Me.cmbVonFakNr.SelectedIndex = 0
                Me.cmbBisFakNr.SelectedIndex = Me.cmbBisFakNr.Items.Count - 1
            Else
                ' With no numbers, both combos accept empty or free text, so leaving them does not
                ' force a list entry.
                Me.cmbVonFakNr.Nullable = True
                Me.cmbBisFakNr.Nullable = True
                Me.cmbVonFakNr.LimitToList = False
                Me.cmbBisFakNr.LimitToList = False
            End If
            ' Project lookups run before date lookups because the date routines judge found or not
            ' found by the project labels. If the von project is not found, both combos are
            ' cleared and the later calls only blank their labels.
            VonProjektAnzeigen()
            BisProjektAnzeigen()
            VonFakturenDatumAnzeigen()
            BisFakturenDatumAnzeigen()

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Shows the date of the von invoice, looking only at FakturenArt 1 or 2. The first row with a
    ''' non-null date is used.
    ''' </summary>
    Private Sub VonFakturenDatumAnzeigen()
        Dim SQL As String
        Dim SQL1 As New SqlClient.SqlConnection
        Dim SQL2 As New SqlCommand
        Dim SQL3 As SqlClient.SqlDataReader
        Dim sqlCmd1 As New SqlCommand
        Dim i As Integer

        ' Empty text blanks the date label and returns before any parsing or query.
        If Me.cmbVonFakNr.Text.Trim.Length = 0 Then
            Me.cmbVonFakNr.Text = ""
            i = 0
            Me.lblvonDatum.Text = ""
            Exit Sub
        End If

        ' The text must parse as an Integer; otherwise CInt raises an exception, and nothing in
        ' this routine catches it.
        i = CInt(Me.cmbVonFakNr.Text.Trim)
        Me.lblvonDatum.Text = ""

        If myDatabase = "MSSQL" Then
            SQL1.ConnectionString = myConnectionString
            SQL1.Open()

            SQL = "SELECT mRechnung.FakturenNummer, mRechnung.FakturenDatum "
            SQL &= " FROM mRechnung Where "
            SQL &= " mRechnung.FakturenNummer = @FakturenNummer"
            SQL &= " AND (mRechnung.FakturenArt = 1 or mRechnung.FakturenArt=2)"

            Try
                SQL2.Connection = SQL1
                SQL2.CommandText = SQL
                SQL2.Parameters.AddWithValue("@FakturenNummer", i)
                SQL3 = SQL2.ExecuteReader

                While SQL3.Read
                    If Not SQL3.IsDBNull(1) Then
                        ' The date reaches Text through an implicit conversion, so its format
                        ' follows the current culture.
                        lblvonDatum.Text = SQL3.GetDateTime(1)
                        Exit While
                    End If
                End While
                SQL3.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            SQL1.Close()

            ' The label checked here is the one VonProjektAnzeigen fills, so that routine has to
            ' run before this one.
            If Me.lblVonProjekt.Text.Trim.Length = 0 Then
                MsgBox("Keine Faktura-Nr. " & cmbVonFakNr.Text & " gefunden!", MsgBoxStyle.Information)
                Me.cmbVonFakNr.Text = ""
                Me.cmbBisFakNr.Text = ""
                Exit Sub
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Bis counterpart of the von date lookup. When the bis project label is empty, only the bis
    ''' combo is cleared.
    ''' </summary>
    Private Sub BisFakturenDatumAnzeigen()
        Dim SQL As String
        Dim SQL1 As New SqlClient.SqlConnection
        Dim SQL2 As New SqlCommand
        Dim SQL3 As SqlClient.SqlDataReader
        Dim sqlCmd1 As New SqlCommand
        Dim i As Integer

        If Me.cmbBisFakNr.Text.Trim.Length = 0 Then
            Me.cmbBisFakNr.Text = ""
            i = 0
            Me.lblbisDatum.Text = ""
            Exit Sub
        End If

        i = CInt(Me.cmbBisFakNr.Text.Trim)
        Me.lblbisDatum.Text = ""

        If myDatabase = "MSSQL" Then
            SQL1.ConnectionString = myConnectionString
            SQL1.Open()

            SQL = "SELECT mRechnung.FakturenNummer, mRechnung.FakturenDatum "
            SQL &= " FROM mRechnung Where "
            SQL &= " mRechnung.FakturenNummer = @FakturenNummer"
            SQL &= " AND (mRechnung.FakturenArt = 1 or mRechnung.FakturenArt=2)"

            Try
                SQL2.Connection = SQL1
                SQL2.CommandText = SQL
                SQL2.Parameters.AddWithValue("@FakturenNummer", i)
                SQL3 = SQL2.ExecuteReader

                While SQL3.Read
                    If Not SQL3.IsDBNull(1) Then
                        lblbisDatum.Text = SQL3.GetDateTime(1)
                        Exit While
                    End If
                End While
                SQL3.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            SQL1.Close()

            If Me.lblBisProjekt.Text.Trim.Length = 0 Then
                MsgBox("Keine Faktura-Nr. " & cmbBisFakNr.Text & " gefunden!", MsgBoxStyle.Information)
                Me.cmbBisFakNr.Text = ""
                Exit Sub
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Acts only when the list has entries. Empty text is replaced by the first entry. Text that
    ''' matches no entry gives a message and also falls back to the first entry. A matched entry is
    ''' rewritten with its DisplayText. Every path refreshes the project and date labels.
    ''' </summary>
    Private Sub cmbVonFakNr_LostFocus(sender As Object, e As System.EventArgs) Handles cmbVonFakNr.Leave
        If Me.cmbVonFakNr.Items.Count > 0 Then
            If Me.cmbVonFakNr.Text = "" Then
                If Me.cmbVonFakNr.Items.Count > 0 Then
                    MsgBox("Bitte von Faktura-Nr. wählen!", MsgBoxStyle.Critical, "NORRATIA")
                    Me.cmbVonFakNr.SelectedIndex = 0
                    VonProjektAnzeigen()
                    VonFakturenDatumAnzeigen()
                    ' Focus goes back to the combo so the user sees and confirms the substituted
                    ' value.
                    Me.cmbVonFakNr.Focus()
                End If
            Else
                If Me.cmbVonFakNr.SelectedIndex < 0 Then
                    MsgBox("Von Faktura-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                    If Me.cmbVonFakNr.Items.Count > 0 Then
                        Me.cmbVonFakNr.SelectedIndex = 0
                        VonProjektAnzeigen()
                        VonFakturenDatumAnzeigen()
                        Me.cmbVonFakNr.Focus()
                    End If
                Else
                    ' Copies the selected list entry's own text back into the box, so the lookups
                    ' parse the list's form of the number.
                    Me.cmbVonFakNr.Text = Me.cmbVonFakNr.Items.Item(Me.cmbVonFakNr.SelectedIndex).DisplayText
                    Me.cmbVonFakNr.Refresh()
                    VonProjektAnzeigen()
                    VonFakturenDatumAnzeigen()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the von handler, but every fallback uses the last entry, so a missing bis reverts to
    ''' the top of the range.
    ''' </summary>
    Private Sub cmbBisFakNr_LostFocus(sender As Object, e As System.EventArgs) Handles cmbBisFakNr.Leave
        If Me.cmbBisFakNr.Items.Count > 0 Then
            If Me.cmbBisFakNr.Text = "" Then
                If Me.cmbBisFakNr.Items.Count > 0 Then
                    MsgBox("Bitte bis Faktura-Nr. wählen!", MsgBoxStyle.Critical, "NORRATIA")
                    Me.cmbBisFakNr.SelectedIndex = Me.cmbBisFakNr.Items.Count - 1
                    BisProjektAnzeigen()
                    BisFakturenDatumAnzeigen()
                    Me.cmbBisFakNr.Focus()
                End If
            Else
                If Me.cmbBisFakNr.SelectedIndex < 0 Then
                    MsgBox("Bis Faktura-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                    If Me.cmbBisFakNr.Items.Count > 0 Then
                        Me.cmbBisFakNr.SelectedIndex = Me.cmbBisFakNr.Items.Count - 1
                        BisProjektAnzeigen()
                        BisFakturenDatumAnzeigen()
                        Me.cmbBisFakNr.Focus()
                    End If
                Else
                    Me.cmbBisFakNr.Text = Me.cmbBisFakNr.Items.Item(Me.cmbBisFakNr.SelectedIndex).DisplayText
                    Me.cmbBisFakNr.Refresh()
                    BisProjektAnzeigen()
                    BisFakturenDatumAnzeigen()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only while this combo has focus. Selections set in code while another control has
    ''' focus, such as in PopulateFakNr, do not start lookups.
    ''' </summary>
    Private Sub cmbVonFakNr_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbVonFakNr.SelectionChanged
        If Me.cmbVonFakNr.Focused Then
            VonProjektAnzeigen()
            VonFakturenDatumAnzeigen()
            ' A new von number is copied into bis, giving a one-invoice range until bis is
            ' changed. For example, choosing 1002 gives 1002 to 1002.
            Me.cmbBisFakNr.Text = Me.cmbVonFakNr.Text
            BisProjektAnzeigen()
            BisFakturenDatumAnzeigen()
        End If
    End Sub

    ''' <summary>
    ''' A bis change refreshes only the bis labels and leaves von alone.
    ''' </summary>
    Private Sub cmbBisFakNr_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbBisFakNr.SelectionChanged
        If Me.cmbBisFakNr.Focused Then
            BisProjektAnzeigen()
            BisFakturenDatumAnzeigen()
        End If
    End Sub

    ''' <summary>
    ''' Shows the ProjekteCode of the project the von invoice belongs to, limited to projects of
    ''' gFirma. The first row with a non-null code is used.
    ''' </summary>
    Private Sub VonProjektAnzeigen()
        Dim SQL As String
        Dim SQL1 As New SqlClient.SqlConnection
        Dim SQL2 As New SqlCommand
        Dim SQL3 As SqlClient.SqlDataReader
        Dim sqlCmd1 As New SqlCommand
        Dim i As Integer

        If Me.cmbVonFakNr.Text.Trim.Length = 0 Then
            Me.cmbVonFakNr.Text = ""
            i = 0
            Me.lblVonProjekt.Text = ""
            Exit Sub
        End If

        ' Same parsing rule as the date lookup: text that is not an Integer raises an exception
        ' from CInt.
        i = CInt(Me.cmbVonFakNr.Text.Trim)
        Me.lblVonProjekt.Text = ""

        If myDatabase = "MSSQL" Then
            SQL1.ConnectionString = myConnectionString
            SQL1.Open()

            SQL = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteId, mProjekte.ProjekteCode "
            SQL &= " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            SQL &= " mProjekte.FirmaId=@FirmaId"
            SQL &= " AND mRechnung.FakturenNummer = @FakturenNummer"

            Try
                SQL2.Connection = SQL1
                SQL2.CommandText = SQL
                SQL2.Parameters.AddWithValue("@FirmaId", gFirma)
                SQL2.Parameters.AddWithValue("@FakturenNummer", i)
                SQL3 = SQL2.ExecuteReader

                While SQL3.Read
                    If Not SQL3.IsDBNull(2) Then
                        lblVonProjekt.Text = SQL3.GetString(2)
                        Exit While
                    End If
                End While
                SQL3.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            SQL1.Close()

            ' An empty label means no project of this firm matched. Both combos are cleared, just
            ' as a von change also sets bis.
            If Me.lblVonProjekt.Text.Trim.Length = 0 Then
                MsgBox("Keine Faktura-Nr. " & cmbVonFakNr.Text & " gefunden!", MsgBoxStyle.Information)
                Me.cmbVonFakNr.Text = ""
                Me.cmbBisFakNr.Text = ""
                Exit Sub
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Bis counterpart of the von project lookup. On empty text it sets SelectedIndex to -1 instead
    ''' of clearing Text, and a miss clears only bis.
    ''' </summary>
    Private Sub BisProjektAnzeigen()
        Dim SQL As String
        Dim SQL1 As New SqlClient.SqlConnection
        Dim SQL2 As New SqlCommand
        Dim SQL3 As SqlClient.SqlDataReader
        Dim sqlCmd1 As New SqlCommand
        Dim i As Integer

        If Me.cmbBisFakNr.Text.Trim.Length = 0 Then
            Me.cmbBisFakNr.SelectedIndex = -1
            i = 0
            Me.lblBisProjekt.Text = ""
            Exit Sub
        End If

        i = CInt(Me.cmbBisFakNr.Text.Trim)
        Me.lblBisProjekt.Text = ""

        If myDatabase = "MSSQL" Then
            SQL1.ConnectionString = myConnectionString
            SQL1.Open()

            SQL = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteId, mProjekte.ProjekteCode "
            SQL &= " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            SQL &= " mProjekte.FirmaId=@FirmaId"
            SQL &= " AND mRechnung.FakturenNummer = @FakturenNummer"

            Try
                SQL2.Connection = SQL1
                SQL2.CommandText = SQL
                SQL2.Parameters.AddWithValue("@FirmaId", gFirma)
                SQL2.Parameters.AddWithValue("@FakturenNummer", i)
                SQL3 = SQL2.ExecuteReader

                While SQL3.Read
                    If Not SQL3.IsDBNull(2) Then
                        lblBisProjekt.Text = SQL3.GetString(2)
                        Exit While
                    End If
                End While
                SQL3.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            SQL1.Close()

            If Me.lblBisProjekt.Text.Trim.Length = 0 Then
                MsgBox("Keine Faktura-Nr. " & cmbBisFakNr.Text & " gefunden!", MsgBoxStyle.Information)
                Me.cmbBisFakNr.Text = ""
                Exit Sub
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Closes the whole form, not only this tab.
    ''' </summary>
    Private Sub btnClose5_Click(sender As Object, e As System.EventArgs) Handles btnClose5.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the range and the choices and asks for confirmation. It then sets BuchungFibu,
    ''' ZahlungFibu or both to the flag for the whole range in one UPDATE, stamped with gUserId and
    ''' the current time.
    ''' </summary>
    Private Sub btnFlagEinAus_Click(sender As Object, e As System.EventArgs) Handles btnFlagEinAus.Click
        Dim strMeldung, strSQL As String
        Dim Flag As Char = "0"

        ' Date.Now is kept as a date value, and that value is what UpdatedDate receives.
        Dim dtDatum As Date = Date.Now
        Dim SQL1 As New SqlClient.SqlConnection
        Dim SQL2 As New SqlCommand
        Dim iFak1, iFak2 As Long

        ' Text that does not parse, including empty text, falls back to 0, which the next check
        ' rejects.
        Try
            iFak1 = CInt(Me.cmbVonFakNr.Text)
            iFak2 = CInt(Me.cmbBisFakNr.Text)
        Catch ex As Exception
            iFak1 = 0
            iFak2 = 0
        End Try

        ' Or evaluates both sides; a missing end on either side stops here.
        If iFak1 = 0 Or iFak2 = 0 Then
            MsgBox("Bitte zuerst von/bis Fakturen-Nr. auswählen!", MsgBoxStyle.Critical, "NORRATIA")
            Exit Sub
        End If

        ' rbDelFlag writes "0" and rbSetFlag writes "1". With neither option checked, nothing is
        ' changed.
        If Me.rbDelFlag.Checked = True Then
            strMeldung = "Wollen Sie die Kennzeichnungen (Flags) für bereits transferierte Daten der Fakturen " & Me.cmbVonFakNr.Text & " bis " & Me.cmbBisFakNr.Text & vbCr
            strMeldung &= "zurücksetzen?"
            Flag = "0"
        ElseIf Me.rbSetFlag.Checked = True Then
            strMeldung = "Wollen Sie die Kennzeichnungen (Flags) für transferierte Daten der Fakturen  " & Me.cmbVonFakNr.Text & " bis " & Me.cmbBisFakNr.Text & vbCr
            strMeldung &= "setzen?"
            Flag = "1"
        Else
            MsgBox("Keine Kennzeichnungen (Flags) verändert!", MsgBoxStyle.Information, "NORRATIA Information")
            Exit Sub
        End If

        ' The same checkbox tests later choose the SET columns, so the question always names the
        ' columns that will be written.
        If cbLeistungen.Checked = True And cbZahlungen.Checked = True Then
            strMeldung &= " (Leistungen und allfällige Zahlungen)"
        ElseIf cbLeistungen.Checked = True Then
            strMeldung &= " (Leistungen)"
        ElseIf cbZahlungen.Checked = True Then
            strMeldung &= " (Zahlungen)"
        Else
            MsgBox("Bitte Leistungen und/oder Zahlungen wählen!", MsgBoxStyle.Information, "NORRATIA Information")
            Exit Sub
        End If

        ' Only a Yes answer touches the database; No returns without changes.
        If MsgBox(strMeldung, MsgBoxStyle.YesNo, "NORRATIA") = vbYes Then

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

            '---Open the DB
            SQL1.ConnectionString = myConnectionString
            ' Open sits outside both Try blocks, so a connection failure is not caught in this
            ' routine.
            SQL1.Open()

            Try
                strSQL = "UPDATE mRechnung Set "
                ' Each SET item ends in a comma so the UpdatedBy clause can follow directly.
                If cbLeistungen.Checked = True And cbZahlungen.Checked = True Then
                    strSQL &= " BuchungFibu = @Flag, " & " ZahlungFibu = @Flag,"
                ElseIf cbLeistungen.Checked = True Then
                    strSQL &= " BuchungFibu = @Flag, "
                ElseIf cbZahlungen.Checked = True Then
                    strSQL &= " ZahlungFibu = @Flag,"
                Else
                    strSQL &= " BuchungFibu = @Flag, " & " ZahlungFibu = @Flag,"
                End If
                strSQL &= " UpdatedBy = @UpdatedBy, UpdatedDate = @UpdatedDate"
                ' The range is matched on FakturenNummer, leaving out invoices of other firms'
                ' projects, with no FakturenArt condition, and includes both ends. If von is
                ' greater than bis, no row matches and nothing says so; for example, 1005 to 1001
                ' changes nothing.
                strSQL &= " Where FakturenNummer >= @VonFakNr AND FakturenNummer <= @BisFakNr"
                ' NOT EXISTS keeps invoices whose project belongs to gFirma, and also keeps
                ' invoices with no matching project row.
                strSQL &= " AND NOT EXISTS (SELECT ProjekteId FROM mProjekte WHERE mProjekte.ProjekteId = mRechnung.ProjekteId AND mProjekte.FirmaId <> @FirmaId)"

                Try
                    SQL2.Connection = SQL1
                    SQL2.CommandText = strSQL
                    ' The flag travels as a one-character string, "0" or "1".
                    SQL2.Parameters.AddWithValue("@Flag", CStr(Flag))
                    SQL2.Parameters.AddWithValue("@UpdatedBy", gUserId)
                    SQL2.Parameters.AddWithValue("@UpdatedDate", dtDatum)
                    SQL2.Parameters.AddWithValue("@VonFakNr", iFak1)
                    SQL2.Parameters.AddWithValue("@BisFakNr", iFak2)
                    SQL2.Parameters.AddWithValue("@FirmaId", gFirma)
                    ' The whole range changes in a single statement, so all matching rows are
                    ' updated together.
                    SQL2.ExecuteNonQuery()
                    SQL2.Dispose()
                Catch ex As Exception
                    MsgBox("Fehler beim Zurücksetzen bzw. Setzen der Kennzeichnungen (Flags)! " & ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                End Try
            Catch ex As Exception
                MsgBox("Fehler beim Zurücksetzen bzw. Setzen der Kennzeichnungen (Flags)!" & ex.Message, MsgBoxStyle.Information, "NORRATIA")
            End Try

            SQL1.Close()
        End If

    End Sub

    ''' <summary>
    ''' Selects all text when a combo enters edit mode, so a typed number replaces the current one.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(sender As System.Object, e As System.EventArgs) Handles cmbVonFakNr.AfterEnterEditMode, cmbBisFakNr.AfterEnterEditMode
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Reads every address ordered by Suchschluessel and passes each AdressenId and key to
    ''' DatenSpeichernProjekt. It stops at the first False result.
    ''' </summary>
    Private Sub btnProErstellen_Click(sender As Object, e As EventArgs) Handles btnProErstellen.Click
        Dim i As Integer
        Dim strSuS As String = ""
        Dim SQL1 As New SqlClient.SqlConnection

        Dim strSQL As String
        Dim ReadAcc As SqlDataReader = Nothing
        Dim SQL4 As New SqlCommand

        i = 0
        Try
            SQL1.ConnectionString = myConnectionString
            SQL1.Open()

            strSQL = "SELECT AdressenId, Suchschluessel FROM mAdressen Order by Suchschluessel"

            SQL4.Connection = SQL1
            SQL4.CommandText = strSQL
            ReadAcc = SQL4.ExecuteReader

            While ReadAcc.Read
                If Not ReadAcc.IsDBNull(0) Then
                    ' GetValue returns an Object, which is converted to Integer implicitly on
                    ' assignment.
                    i = ReadAcc.GetValue(0)
                End If
                If Not ReadAcc.IsDBNull(1) Then
                    strSuS = ReadAcc.GetString(1)
                End If

                ' Rows without a positive id or with a blank key are not passed on.
                If i > 0 And strSuS.Trim.Length > 0 Then
                    ' A False return ends the loop, so later addresses in the order are not
                    ' processed.
                    If Not DatenSpeichernProjekt(i, strSuS) Then Exit While
                End If

            End While
        Catch ex As SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        Finally
            If ReadAcc IsNot Nothing Then ReadAcc.Close()
            SQL1.Close()
        End Try

    End Sub

End Class
