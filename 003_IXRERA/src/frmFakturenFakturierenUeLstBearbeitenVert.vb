''' <summary>
''' Edits one existing mRapporte row, or inserts new ones, for a project; all database work is done
''' only when myDatabase is "MSSQL". The caller fills the public fields and the arrKurzz/arrBetrag
''' arrays. Load lists employees and builds the share table, and DatenLaden fills the inputs from
''' the stored row or from defaults. Leaving the new Exkl or Inkl total, the percentage or the
''' quantity field puts a quantity into uneAnzahl, and AnzahlproMitarbeiter splits it over the grid
''' rows. btnSpeichern_Click validates, reads the dMWST settings of the chosen code, then updates or
''' inserts and reports new ids through gRapporteId and arrRapporteId.
''' </summary>
Public Class frmFakturenFakturierenUeLstBearbeitenVert
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' A value above 0 makes DatenLaden read this row and btnSpeichern_Click update it. Any other
  ''' value leads to an insert.
  ''' </summary>
  Public intRapporteId As Integer
  Public intProjekteId As Integer
  ''' <summary>
  ''' Reference totals for the two leave handlers. uneBetragInklNeu is compared with dblFakturaInkl
  ''' and uneBetragExklNeu with dblFakturaExkl, and the difference becomes the quantity.
  ''' </summary>
  Public dblFakturaInkl As Double
  Public dblFakturaExkl As Double
  ''' <summary>
  ''' Base for the percentage field: uneProz_Leave takes uneProz percent of this value.
  ''' </summary>
  Public dblverrLei As Double
  Public dblRabatt As Double
  Public dblSkonto As Double
  ''' <summary>
  ''' Date for a new row, and the fallback when the stored row has a null date.
  ''' </summary>
  Public dteFakDatum As DateTime
  ''' <summary>
  ''' Must not be Nothing, because DatenLaden trims it. A non-blank value is shown and locks
  ''' txtRapJahr.
  ''' </summary>
  Public strRapJahr As String
  ''' <summary>
  ''' Parallel arrays read by Load. arrKurzz(i) is an employee code and arrBetrag(i) its amount, so
  ''' arrBetrag needs at least as many elements as arrKurzz.
  ''' </summary>
  Public arrKurzz() As String
  Public arrBetrag() As Double
  ''' <summary>
  ''' Receives the new RapporteId per grid row after a distributed insert; index i matches grid row
  ''' i.
  ''' </summary>
  Public arrRapporteId() As Integer

  ''' <summary>
  ''' Both ids are resolved from the combos in btnSpeichern_Click just before DatenUeberpruefung
  ''' checks them, so validation always sees the current combo text.
  ''' </summary>
  Private intMitarbeiterId As Integer
  Private intLeistungenId As Integer
  ''' <summary>
  ''' Tab index of the last control left (or 3 after a date click). The focus handlers share it to
  ''' decide whether a click should reselect text.
  ''' </summary>
  Private intLastField As Integer

  Private Sub frmFakturenFakturierenUeLstBearbeitenVert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    'Labels einsetzen
    lblEinheit.Text = gLeitWaehrung
 
    'Rapportjahr Eingabe
    If gRapportJahr > 0 Then
      ' The year field shows only when gRapportJahr is positive. DatenUeberpruefung and
      ' txtRapJahr_Leave use the same switch to require a value.
      lbRapportJahr.Visible = True
      txtRapJahr.Visible = True
    Else
      lbRapportJahr.Visible = False
      txtRapJahr.Visible = False
    End If

    'Combo's auffüllen
    PopulateMitarbeiter()
    ' PopulateMitarbeiter has already selected the first entry. Setting Text afterwards makes
    ' gKurzz the default instead.
    cmbMitarbeiter.Text = gKurzz

    'Verteilung: Mitarbeiter der Leistungen mit Betrag und Prozent vom Total
    For i As Integer = 0 To arrKurzz.Length - 1
      ' The third value is the row's share of the total in percent. For example, amounts 300 and
      ' 100 give 75 and 25. If the amounts sum to zero, Double division yields NaN or infinity.
      DataTableKurzz.Rows.Add(arrKurzz(i), arrBetrag(i), arrBetrag(i) / arrBetrag.Sum() * 100)
    Next

  End Sub

  Private Sub frmFakturenFakturierenUeLstBearbeitenVert_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

  End Sub

  ''' <summary>
  ''' Called by the owner after the public fields are set. For an existing row it reads the stored
  ''' values; otherwise it uses dteFakDatum, a fresh code list, gKurzz and report number 1.
  ''' </summary>
  Public Sub DatenLaden()

    If intRapporteId > 0 Then
      DatenLesen()
    Else
      dtpRapDat.Value = dteFakDatum
      PopulateLeistungen()
      cmbMitarbeiter.Text = gKurzz
      uneRapNr.Value = 1
    End If

    ' The three reference values are shown in both cases, after either branch.
    uneBetargExkl.Value = dblFakturaExkl
    uneBetragInkl.Value = dblFakturaInkl
    uneVerrLei.Value = dblverrLei

    'Rapportjahr
    If strRapJahr.Trim.Length > 0 Then
      ' A year supplied by the caller is fixed; without one, the user may type it.
      txtRapJahr.Text = strRapJahr
      txtRapJahr.Enabled = False
    Else
      txtRapJahr.Enabled = True
    End If

  End Sub

  ''' <summary>
  ''' Fills cmbLeistungscode with entries of the form "code - Bezeichnung" for the current firm.
  ''' Other handlers take the first six characters or split on " - ", so they depend on this format.
  ''' </summary>
  Private Sub PopulateLeistungen()

    Dim strSql As String
    Dim strCode As String
    
    If myDatabase = "MSSQL" Then
      Dim myConnection As New SqlClient.SqlConnection
      Dim myCommand As New SqlClient.SqlCommand
      Dim myReader As SqlClient.SqlDataReader

      myConnection.ConnectionString = myConnectionString
      myConnection.Open()

      strSql = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = @FirmaId"
      ' Codes strictly between 699999 and 800000 all have exactly six digits, which the
      ' six-character prefix parsing elsewhere relies on.
      strSql &= " AND ((LeistungenCode > 699999) and (LeistungenCode < 800000))"
      strSql &= " order by LeistungenCode ASC "

      Try
        myCommand.Connection = myConnection
        myCommand.CommandText = strSql
        myCommand.Parameters.AddWithValue("@FirmaId", gFirma)
        myReader = myCommand.ExecuteReader()

        cmbLeistungscode.Items.Clear()

        While myReader.Read()
          If myReader.IsDBNull(0) Then
            ' A null code is shown as six zeros, so the fixed-width prefix still parses as a
            ' number.
            strCode = "000000 - "
          Else
            strCode = myReader.GetInt32(0) & " - "
          End If
          If Not myReader.IsDBNull(1) Then
            strCode &= myReader.GetString(1)
          End If

          If strCode.Trim.Length > 0 Then
            cmbLeistungscode.Items.Add(strCode)
          End If
        End While
        myReader.Close()
      Catch ex As Exception
        MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message)
      End Try

      myConnection.Close()
      ' Selects the first code by default, which requires at least one row in the list. The leave
      ' handlers also pick positions 1 and 2 by index, and they depend on the ascending order set
      ' above.
      cmbLeistungscode.SelectedIndex = 0

    ElseIf myDatabase = "Pervasive" Then

    End If
  End Sub

  ''' <summary>
  ''' Loads the sorted employee codes of the current firm whose Status is '0' into cmbMitarbeiter.
  ''' </summary>
  Private Sub PopulateMitarbeiter()

    Dim strSql As String

    If myDatabase = "MSSQL" Then

      Dim myConnection As New SqlClient.SqlConnection
      Dim myCommand As New SqlClient.SqlCommand
      Dim myReader As SqlClient.SqlDataReader

      strSql = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = @FirmaId"
      strSql &= " AND Status = '0'"
      strSql &= " ORDER BY Kurzzeichen"

      myConnection.ConnectionString = myConnectionString
      myConnection.Open()

      Try
        myCommand.Connection = myConnection
        myCommand.CommandText = strSql
        myCommand.Parameters.AddWithValue("@FirmaId", gFirma)
        myReader = myCommand.ExecuteReader()

        cmbMitarbeiter.Items.Clear()

        While myReader.Read()
          If Not myReader.IsDBNull(0) Then
            cmbMitarbeiter.Items.Add(myReader.GetString(0))
          End If
        End While

        myReader.Close()
      Catch ex As Exception
        MsgBox(ex.Message)
      End Try

      myConnection.Close()
      ' The first employee becomes the default; Load and DatenLaden then overwrite Text with
      ' gKurzz.
      cmbMitarbeiter.SelectedIndex = 0
    ElseIf myDatabase = "Pervasive" Then

    End If
  End Sub

  ''' <summary>
  ''' Reads the row given by intRapporteId, joined to project, employee and service, so the combos
  ''' can be set from their display values.
  ''' </summary>
  Public Sub DatenLesen()

    Dim strSql As String
    Dim strLeistungenCode As String
    Dim strKurzzeichen As String

    ' Only the columns at positions 0, 2, 3, 8, 9, 11, 13 and 14 are used below; the other
    ' selected columns are not read.
    strSql = "SELECT mRapporte.RapporteDatum, mRapporte.AnsatzNummer, mRapporte.Jahr, mRapporte.Anzahl, mRapporte.ZeitIn, mRapporte.ZeitOut, mRapporte.FakturenArt, mProjekte.ProjekteCode, mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.Einheit, mRapporte.Kommentar, mRapporte.AnsatzBetrag, mRapporte.RapporteNummer, mMitarbeiter.Kurzzeichen"
    strSql &= " FROM mRapporte INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId"
    strSql &= " INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId"
    strSql &= " INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId"
    strSql &= " WHERE mRapporte.RapporteId = @RapporteId"

    If myDatabase = "MSSQL" Then
      Dim myConnection As New SqlClient.SqlConnection
      Dim myCommand As New SqlClient.SqlCommand
      Dim myReader As SqlClient.SqlDataReader

      myConnection.ConnectionString = myConnectionString
      myConnection.Open()

      myCommand.Connection = myConnection
      myCommand.CommandText = strSql
      myCommand.Parameters.AddWithValue("@RapporteId", intRapporteId)
      myReader = myCommand.ExecuteReader()

      Try
        ' Each row read overwrites the inputs, so if several came back the last one would win.
        While myReader.Read()


          If myReader.IsDBNull(0) Then
            dtpRapDat.Value = dteFakDatum
          Else
            dtpRapDat.Value = myReader.GetDateTime(0)
          End If

          If myReader.IsDBNull(2) Then
            txtRapJahr.Text = ""
          Else
            txtRapJahr.Text = myReader.GetString(2)
          End If

          If myReader.IsDBNull(3) Then
            uneAnzahl.Value = 0
          Else
            uneAnzahl.Value = myReader.GetDouble(3)
          End If

          ' A null code gives the bare text "000000", without the " - " suffix that list entries
          ' carry.
          If myReader.IsDBNull(8) Then
            strLeistungenCode = "000000"
          Else
            strLeistungenCode = myReader.GetInt32(8) & " - "
          End If
          If Not myReader.IsDBNull(9) Then
            strLeistungenCode &= myReader.GetString(9)
          End If

          If myReader.IsDBNull(11) Then
            txtKommentar.Text = ""
          Else
            txtKommentar.Text = myReader.GetString(11).Trim
          End If

          If myReader.IsDBNull(13) Then
            uneRapNr.Value = ""
          Else
            uneRapNr.Value = CInt(myReader.GetString(13).Trim)
          End If

          If myReader.IsDBNull(14) Then
            strKurzzeichen = gKurzz
          Else
            strKurzzeichen = myReader.GetString(14).Trim
          End If

          ' The code list is rebuilt before its Text is set, so the stored code and name can match
          ' an entry. PopulateLeistungen opens its own connection while this reader stays open.
          PopulateLeistungen()
          cmbLeistungscode.Text = strLeistungenCode
          cmbMitarbeiter.Text = strKurzzeichen

        End While
        myReader.Close()

      Catch ex As Exception
        MsgBox("Daten Lesen: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
      End Try
      myConnection.Close()


    End If

  End Sub

  ''' <summary>
  ''' Cancel closes the modal dialog without saving anything.
  ''' </summary>
  Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
    DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

  ''' <summary>
  ''' Saves the entry. It resolves the ids, validates, reads the dMWST row of the chosen code,
  ''' derives the quantity, then updates the row or inserts one row or one row per share. Every
  ''' failure sets DialogResult to None so the dialog stays open.
  ''' </summary>
  Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click

    Dim intMWSTId As Integer
    Dim strSql As String
    ' Now is taken once, as text, so the inserted UpdatedDate and the select that finds the new
    ' row compare the same value.
    Dim dtmNow As String = System.DateTime.Now
    Dim intLea As Integer
    Dim dblAnz As Double
    Dim dblMWSTSatz As Double
    Dim dblExkl As Double
    Dim dblInkl As Double
    Dim chrInklExkl As Char = Chr(0)
    Dim dblLeisFaktor As Double
    Dim shtAnzMa As Int16

    'Tabelle arrRapporteId()
    shtAnzMa = DataGridVerteilung.BindingContext.Item(DataGridVerteilung.DataSource, DataGridVerteilung.DataMember).Count
    ' An upper bound equal to the row count gives one element per grid row plus one spare.
    ' Preserve keeps any ids already stored.
    ReDim Preserve arrRapporteId(shtAnzMa)

    'Global
    'Leistung
    If IsNumeric(Split(cmbLeistungscode.Text, " - ")(0)) Then
      ' The code is the text before " - ". A non-numeric prefix gives id 0, which
      ' DatenUeberpruefung rejects, so the CInt on the same prefix further down only runs on
      ' numeric text.
      intLeistungenId = LeistungenIdLesen(CInt(Split(cmbLeistungscode.Text, " - ")(0)))
    Else
      intLeistungenId = 0
    End If
    'Mitarbeiter
    intMitarbeiterId = MitarbeiterIdLesen(cmbMitarbeiter.Text)

    ' On failure DatenUeberpruefung has already set DialogResult to None, so nothing below runs
    ' and the form stays open.
    If DatenUeberpruefung() = True Then

      '---------------------------------------------------------------------
      'MWST
      '---------------------------------------------------------------------
      dblExkl = 0
      dblInkl = 0
      dblMWSTSatz = 0

      Dim dteRap As Date = dtpRapDat.Value
      Dim dteVon1 As Date
      Dim dteBis1 As Date
      Dim dteVon2 As Date
      Dim dteBis2 As Date

      chrInklExkl = Chr(0)
      intLea = CInt(Split(cmbLeistungscode.Text, " - ")(0))
      ' Joins the service to its dMWST row and reads two rates with their date ranges, the
      ' InklExkl flag, MWSTId and the service Faktor written into LeistungenFaktor.
      strSql = "SELECT mLeistungen.LeistungenCode, dMWST.MWSTCode, dMWST.Satz, dMWST.VonDatumSatz, dMWST.BisDatumSatz, dMWST.Satz2, dMWST.VonDatumSatz2, dMWST.BisDatumSatz2, dMWST.InklExkl, dMWST.MWSTId, mLeistungen.Faktor "
      strSql &= " FROM mLeistungen INNER JOIN dMWST ON mLeistungen.MWSTId = dMWST.MWSTId"
      strSql &= " Where mLeistungen.LeistungenCode = @LeistungenCode"

      ' Declared outside the Try so the Catch can close the connection opened inside it.
      Dim myMwstConnection As SqlClient.SqlConnection = Nothing
      Try
        If myDatabase = "MSSQL" Then
          Dim myConnection As New SqlClient.SqlConnection
          myMwstConnection = myConnection
          Dim myCommand As New SqlClient.SqlCommand
          Dim myReader As SqlClient.SqlDataReader
          myConnection.ConnectionString = myConnectionString
          myConnection.Open()
          myCommand.Connection = myConnection
          myCommand.CommandText = strSql
          myCommand.Parameters.AddWithValue("@LeistungenCode", intLea)
          myReader = myCommand.ExecuteReader()
          ' If several rows match, the last one read supplies every value. With no row, the rate
          ' stays 0 and chrInklExkl stays Chr(0), so the quantity is stored unchanged.
          While myReader.Read()
            If Not myReader.IsDBNull(1) Then
              ' This MWSTCode value is overwritten from column 9 further down, so the value kept
              ' is MWSTId, or 0 when that is null.
              intMWSTId = myReader.GetInt32(1)
            End If
            If myReader.IsDBNull(2) Then
              dblInkl = 0
            Else
              dblInkl = myReader.GetDouble(2)
            End If
            If myReader.IsDBNull(3) Then
              dteVon1 = "01.01.1900"
            Else
              dteVon1 = myReader.GetDateTime(3)
            End If
            If myReader.IsDBNull(4) Then
              dteBis1 = "01.01.1900"
            Else
              dteBis1 = myReader.GetDateTime(4)
            End If
            If myReader.IsDBNull(5) Then
              dblExkl = 0
            Else
              dblExkl = myReader.GetDouble(5)
            End If
            If myReader.IsDBNull(6) Then
              dteVon2 = "01.01.1900"
            Else
              dteVon2 = myReader.GetDateTime(6)
            End If
            If myReader.IsDBNull(7) Then
              dteBis2 = "01.01.1900"
            Else
              dteBis2 = myReader.GetDateTime(7)
            End If
            If myReader.IsDBNull(8) Then
              chrInklExkl = Chr(0)
            Else
              chrInklExkl = myReader.GetString(8)
            End If
            If myReader.IsDBNull(9) Then
              intMWSTId = 0
            Else
              intMWSTId = myReader.GetValue(9)
            End If
            If myReader.IsDBNull(10) Then
              dblLeisFaktor = 0
            Else
              dblLeisFaktor = myReader.GetDouble(10)
            End If

          End While
          ' Only the second date range is tested. A report date inside
          ' VonDatumSatz2..BisDatumSatz2 picks Satz2 (held in dblExkl); any other date picks Satz
          ' (held in dblInkl).
          If (dteRap >= dteVon2) And (dteRap <= dteBis2) Then
            dblMWSTSatz = dblExkl
          Else
            dblMWSTSatz = dblInkl
          End If
          myReader.Close()
          myCommand.Dispose()
          myConnection.Close()
        End If

      Catch ex As Exception
        MsgBox("Fehler beim Einlesen der MWST Angaben: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
        If myMwstConnection IsNot Nothing Then myMwstConnection.Close()
        ' None keeps the dialog open, and Exit Sub skips the whole save.
        DialogResult = Windows.Forms.DialogResult.None
        Exit Sub
      End Try

      'Anzahl
      If chrInklExkl = "I" Then
        ' With flag "I" the quantity is raised by the rate and rounded to cents. Example: 123.45
        ' at rate 7.7 gives 123.45 × 107.7 / 100 = 132.95565; × 100 = 13295.565, rounded to 13296,
        ' / 100 = 132.96. Math.Round rounds exact halves to even.
        dblAnz = System.Math.Round((uneAnzahl.Value * (100 + dblMWSTSatz)) / 100 * 100) / 100
      Else
        ' Any other flag, including Chr(0) when no dMWST row matched, stores the quantity as
        ' entered.
        dblAnz = uneAnzahl.Value
      End If

      'Währung
      Dim intWaehrungId As Integer = WaehrungIdLesen(gLeitWaehrung)

      '------------------------------------------------------------------------------------------
      ' UPDATE
      '------------------------------------------------------------------------------------------

      If intRapporteId > 0 Then 'Rapport updaten

        If myDatabase = "MSSQL" Then
          Dim myConnection As New SqlClient.SqlConnection
          Dim myCommand As New SqlClient.SqlCommand

          myConnection.ConnectionString = myConnectionString
          myConnection.Open()

          ' Besides the form values, the update resets several columns to constants: AnsatzNummer
          ' 1, AnsatzBetrag 0, LeistungenFlag '1', FakturenArt 0, an empty SessionId and Completed
          ' 1.
          strSql = "UPDATE mRapporte Set RapporteDatum = @RapporteDatum,"
          strSql &= " ProjekteId = @ProjekteId,"
          strSql &= " RapporteNummer = @RapporteNummer," 'v4.2011
          strSql &= " AnsatzNummer = 1,"
          strSql &= " AnsatzBetrag = 0,"
          strSql &= " LeistungenId = @LeistungenId,"
          strSql &= " MitarbeiterId = @MitarbeiterId,"
          strSql &= " LeistungenFlag = '1',"
          strSql &= " LeistungenFaktor = @LeistungenFaktor,"
          strSql &= " Jahr = @Jahr,"
          strSql &= " Anzahl = @Anzahl,"
          strSql &= " WaehrungId = @WaehrungId,"
          strSql &= " Kommentar = @Kommentar,"
          strSql &= " FixSpesen = '0',"
          strSql &= " FakturenArt = 0,"
          strSql &= " SternFak = 1,"
          strSql &= " SessionId = '',"
          strSql &= " Completed = 1,"
          strSql &= " UpdatedBy = @UpdatedBy,"
          strSql &= " UpdatedDate = @UpdatedDate"
          strSql &= " Where RapporteId = @RapporteId"

          Try
            myCommand.Connection = myConnection
            myCommand.CommandText = strSql
            myCommand.Parameters.AddWithValue("@RapporteDatum", CDate(dtpRapDat.Value))
            myCommand.Parameters.AddWithValue("@ProjekteId", intProjekteId)
            myCommand.Parameters.AddWithValue("@RapporteNummer", CStr(uneRapNr.Value))
            myCommand.Parameters.AddWithValue("@LeistungenId", intLeistungenId)
            myCommand.Parameters.AddWithValue("@MitarbeiterId", intMitarbeiterId)
            myCommand.Parameters.AddWithValue("@LeistungenFaktor", dblLeisFaktor)
            myCommand.Parameters.AddWithValue("@Jahr", txtRapJahr.Text.Trim)
            myCommand.Parameters.AddWithValue("@Anzahl", dblAnz)
            myCommand.Parameters.AddWithValue("@WaehrungId", intWaehrungId)
            myCommand.Parameters.AddWithValue("@Kommentar", txtKommentar.Text.Trim)
            myCommand.Parameters.AddWithValue("@UpdatedBy", gUserId)
            myCommand.Parameters.AddWithValue("@UpdatedDate", dtmNow)
            myCommand.Parameters.AddWithValue("@RapporteId", intRapporteId)
            myCommand.ExecuteNonQuery()
          Catch ex As Exception
            ' A failed update leaves DialogResult None, so the final check does not turn it into
            ' OK.
            DialogResult = Windows.Forms.DialogResult.None
            MsgBox("Fehler beim Updaten der Leistung: " & ex.Message, MsgBoxStyle.Critical, "Fehlermeldung!")
          End Try

          myConnection.Close()

        End If

      Else 'Neuen Rapport erstellen

        '------------------------------------------------------------------------------------------
        ' INSERT
        '------------------------------------------------------------------------------------------

        If myDatabase = "MSSQL" Then

          Dim myConnection As New SqlClient.SqlConnection
          Dim myCommand As New SqlClient.SqlCommand

          myConnection.ConnectionString = myConnectionString
          myConnection.Open()

          ' Unchecked means one row for the whole quantity and the selected employee. Checked
          ' means one row per grid row, with that row's employee and share.
          If Not cbVerteilung.Checked Then

            ' AnzahlFW, ZeitIn and ZeitOut are written as literal Null rather than through
            ' parameters.
            strSql = "Insert Into mRapporte (RapporteNummer,MitarbeiterId,RapporteDatum,ProjekteId,AnsatzNummer,AnsatzBetrag,LeistungenId,LeistungenFlag,LeistungenFaktor,Jahr,Anzahl,AnzahlFW,WaehrungId,Kommentar,ZeitIn,ZeitOut,FixSpesen,FakturenArt,SternFak,SessionId,Completed,UpdatedBy,UpdatedDate)"
            strSql &= " Values (@RapporteNummer,@MitarbeiterId,@RapporteDatum,@ProjekteId,@AnsatzNummer,@AnsatzBetrag,@LeistungenId,@LeistungenFlag,@LeistungenFaktor,@Jahr,@Anzahl,Null,@WaehrungId,@Kommentar,Null,Null,@FixSpesen,@FakturenArt,@SternFak,@SessionId,@Completed,@UpdatedBy,@UpdatedDate) "
            Try
              myCommand.Connection = myConnection
              myCommand.CommandText = strSql
              myCommand.Parameters.Add("@RapporteNummer", SqlDbType.VarChar, 8, "RapporteNummer").Value = CStr(uneRapNr.Value) 'v3.2010
              myCommand.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 8, "MitarbeiterId").Value = intMitarbeiterId
              myCommand.Parameters.Add("@RapporteDatum", SqlDbType.DateTime, 0, "RapporteDatum").Value = dtpRapDat.Value
              myCommand.Parameters.Add("@ProjekteId", SqlDbType.Int, 8, "ProjekteId").Value = intProjekteId
              myCommand.Parameters.Add("@AnsatzNummer", SqlDbType.Int, 0, "AnsatzNummer").Value = 1
              myCommand.Parameters.Add("@AnsatzBetrag", SqlDbType.Float, 6, "AnsatzBetrag").Value = 0
              myCommand.Parameters.Add("@LeistungenId", SqlDbType.Int, 8, "intLeistungenId").Value = intLeistungenId
              myCommand.Parameters.Add("@LeistungenFlag", SqlDbType.VarChar, 1, "LeistungenFlag").Value = "1"
              myCommand.Parameters.Add("@LeistungenFaktor", SqlDbType.Float, 6, "LeistungenFaktor").Value = dblLeisFaktor
              myCommand.Parameters.Add("@Jahr", SqlDbType.VarChar, 6, "Jahr").Value = txtRapJahr.Text.Trim
              myCommand.Parameters.Add("@Anzahl", SqlDbType.Float, 6, "Anzahl").Value = dblAnz
              myCommand.Parameters.Add("@WaehrungId", SqlDbType.Int, 8, "WaehrungId").Value = intWaehrungId
              myCommand.Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "Kommentar").Value = txtKommentar.Text.Trim
              myCommand.Parameters.Add("@MWSTId", SqlDbType.Int, 8, "MWSTId").Value = intMWSTId
              myCommand.Parameters.Add("@FixSpesen", SqlDbType.VarChar, 1, "FixSpesen").Value = "0"
              myCommand.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = "0"
              myCommand.Parameters.Add("@SternFak", SqlDbType.Bit, 1, "SternFak").Value = 1
              myCommand.Parameters.Add("@SessionId", SqlDbType.VarChar, 100, "SessionId").Value = ""
              myCommand.Parameters.Add("@Completed", SqlDbType.Bit, 1, "Completed").Value = 1
              myCommand.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
              myCommand.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = dtmNow
              myCommand.ExecuteNonQuery()

              'gRap ID
              myCommand.Dispose()

              ' Reset so a lookup that finds nothing leaves 0 instead of an earlier id.
              gRapporteId = 0

              ' The new id is found by matching the values just written: the UpdatedDate text
              ' taken once at the start, and FakturenArt 0 as inserted.
              strSql = "Select RapporteId from mRapporte Where"
              strSql &= " RapporteNummer = @SelRapporteNummer"
              strSql &= " AND MitarbeiterId = @SelMitarbeiterId"
              strSql &= " AND LeistungenId = @SelLeistungenId"
              strSql &= " AND ProjekteId = @SelProjekteId"
              strSql &= " AND FakturenArt = 0 "
              strSql &= " AND Anzahl = @SelAnzahl"
              strSql &= " AND Kommentar = @SelKommentar"
              strSql &= " AND RapporteDatum = @SelRapporteDatum" 'v3.2010
              strSql &= " AND UpdatedDate = @SelUpdatedDate"
              ' With the descending sort and each row overwriting gRapporteId, the value kept is
              ' from the last row read, which is the lowest matching id.
              strSql &= " Order by RapporteId Desc"
              myCommand.Connection = myConnection
              myCommand.CommandText = strSql
              myCommand.Parameters.AddWithValue("@SelRapporteNummer", CStr(uneRapNr.Value))
              myCommand.Parameters.AddWithValue("@SelMitarbeiterId", intMitarbeiterId)
              myCommand.Parameters.AddWithValue("@SelLeistungenId", intLeistungenId)
              myCommand.Parameters.AddWithValue("@SelProjekteId", intProjekteId)
              myCommand.Parameters.AddWithValue("@SelAnzahl", dblAnz)
              myCommand.Parameters.AddWithValue("@SelKommentar", txtKommentar.Text.Trim)
              myCommand.Parameters.AddWithValue("@SelRapporteDatum", CStr(dtpRapDat.Value))
              myCommand.Parameters.AddWithValue("@SelUpdatedDate", dtmNow)
              Try
                Dim myReader As SqlClient.SqlDataReader
                myReader = myCommand.ExecuteReader()
                While myReader.Read()
                  If myReader.IsDBNull(0) Then
                    gRapporteId = 0
                  Else
                    gRapporteId = myReader.GetValue(0)
                  End If
                End While
                myReader.Close()
                myCommand.Dispose()
              Catch ex As Exception
                MsgBox("Fehler beim Lesen der RapporteId: " & ex.Message, MsgBoxStyle.Critical, "Fehlermeldung!")
              End Try
              ' OK is set even when the id lookup failed, because that inner Catch only shows a
              ' message.
              DialogResult = Windows.Forms.DialogResult.OK
            Catch ex As Exception
              DialogResult = Windows.Forms.DialogResult.None
              MsgBox("Fehler beim Speichern der neuen Leistung: " & ex.Message, MsgBoxStyle.Critical, "Fehlermeldung!")
            End Try

            myConnection.Close()

          Else 'Verteilung

            ' Rows run from 0 to count − 1. Grid column 0 holds the employee code, and column 3
            ' holds the share filled by AnzahlproMitarbeiter.
            For i As Int16 = 0 To shtAnzMa - 1
              intMitarbeiterId = MitarbeiterIdLesen(CType(DataGridVerteilung.Item(i, 0), String))
              dblAnz = CType(DataGridVerteilung.Item(i, 3), Double)

              ' Each share gets the same rate uplift and cent rounding as the single quantity.
              ' Because the rounding is per share, the stored shares may differ by a cent from the
              ' rounded total.
              If chrInklExkl = "I" Then
                dblAnz = System.Math.Round((dblAnz * (100 + dblMWSTSatz) / 100) * 100) / 100
              End If

              ' Rows with a zero share are skipped, and their arrRapporteId entry keeps its
              ' previous value.
              If Math.Abs(dblAnz) > 0 Then
                strSql = "Insert Into mRapporte (RapporteNummer,MitarbeiterId,RapporteDatum,ProjekteId,AnsatzNummer,AnsatzBetrag,LeistungenId,LeistungenFlag,LeistungenFaktor,Jahr,Anzahl,AnzahlFW,WaehrungId,Kommentar,ZeitIn,ZeitOut,FixSpesen,FakturenArt,SternFak,SessionId,Completed,UpdatedBy,UpdatedDate)"
                ' The one shared command keeps the parameters added for earlier rows. The row
                ' index in every name keeps each row's names distinct within that growing
                ' collection.
                strSql &= " Values (@RapporteNummer" & i & ",@MitarbeiterId" & i & ",@RapporteDatum" & i & ",@ProjekteId" & i & ",@AnsatzNummer" & i & ",@AnsatzBetrag" & i & ",@LeistungenId" & i & ",@LeistungenFlag" & i & ",@LeistungenFaktor" & i & ",@Jahr" & i & ",@Anzahl" & i & ",Null,@WaehrungId" & i & ",@Kommentar" & i & ",Null,Null,@FixSpesen" & i & ",@FakturenArt" & i & ",@SternFak" & i & ",@SessionId" & i & ",@Completed" & i & ",@UpdatedBy" & i & ",@UpdatedDate" & i & ") "
                Try
                  myCommand.Connection = myConnection
                  myCommand.CommandText = strSql
                  myCommand.Parameters.Add("@RapporteNummer" & i, SqlDbType.VarChar, 6, "RapporteNummer").Value = CStr(uneRapNr.Value)
                  myCommand.Parameters.Add("@MitarbeiterId" & i, SqlDbType.Int, 8, "MitarbeiterId").Value = intMitarbeiterId
                  myCommand.Parameters.Add("@RapporteDatum" & i, SqlDbType.DateTime, 0, "RapporteDatum").Value = dtpRapDat.Value
                  myCommand.Parameters.Add("@ProjekteId" & i, SqlDbType.Int, 8, "ProjekteId").Value = intProjekteId
                  myCommand.Parameters.Add("@AnsatzNummer" & i, SqlDbType.Int, 0, "AnsatzNummer").Value = 1
                  myCommand.Parameters.Add("@AnsatzBetrag" & i, SqlDbType.Float, 6, "AnsatzBetrag").Value = 0
                  myCommand.Parameters.Add("@LeistungenId" & i, SqlDbType.Int, 8, "intLeistungenId").Value = intLeistungenId
                  myCommand.Parameters.Add("@LeistungenFlag" & i, SqlDbType.VarChar, 1, "LeistungenFlag").Value = "1"
                  myCommand.Parameters.Add("@LeistungenFaktor" & i, SqlDbType.Float, 6, "LeistungenFaktor").Value = dblLeisFaktor
                  myCommand.Parameters.Add("@Jahr" & i, SqlDbType.VarChar, 6, "Jahr").Value = txtRapJahr.Text.Trim
                  myCommand.Parameters.Add("@Anzahl" & i, SqlDbType.Float, 6, "Anzahl").Value = dblAnz
                  myCommand.Parameters.Add("@WaehrungId" & i, SqlDbType.Int, 8, "WaehrungId").Value = intWaehrungId
                  myCommand.Parameters.Add("@Kommentar" & i, SqlDbType.VarChar, 3000, "Kommentar").Value = txtKommentar.Text.Trim
                  myCommand.Parameters.Add("@MWSTId" & i, SqlDbType.Int, 8, "MWSTId").Value = intMWSTId
                  myCommand.Parameters.Add("@FixSpesen" & i, SqlDbType.VarChar, 1, "FixSpesen").Value = "0"
                  myCommand.Parameters.Add("@FakturenArt" & i, SqlDbType.VarChar, 1, "FakturenArt").Value = "0"
                  myCommand.Parameters.Add("@SternFak" & i, SqlDbType.Bit, 1, "SternFak").Value = 1
                  myCommand.Parameters.Add("@SessionId" & i, SqlDbType.VarChar, 100, "SessionId").Value = ""
                  myCommand.Parameters.Add("@Completed" & i, SqlDbType.Bit, 1, "Completed").Value = 1
                  myCommand.Parameters.Add("@Updatedby" & i, SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                  myCommand.Parameters.Add("@UpdatedDate" & i, SqlDbType.DateTime, 0, "UpdatedDate").Value = dtmNow
                  myCommand.ExecuteNonQuery()

                  'gRap ID
                  myCommand.Dispose()

                  ' Reset per row, so after the loop gRapporteId holds the id of the last row that
                  ' was inserted.
                  gRapporteId = 0

                  ' This lookup does not match on Anzahl or Kommentar, unlike the single-row
                  ' lookup.
                  strSql = "Select RapporteId from mRapporte Where"
                  strSql &= " RapporteNummer = @SelRapporteNummer" & i
                  strSql &= " AND MitarbeiterId = @SelMitarbeiterId" & i
                  strSql &= " AND LeistungenId = @SelLeistungenId" & i
                  strSql &= " AND ProjekteId = @SelProjekteId" & i
                  strSql &= " AND FakturenArt = 0 "
                  strSql &= " AND RapporteDatum = @SelRapporteDatum" & i
                  strSql &= " AND UpdatedDate = @SelUpdatedDate" & i
                  strSql &= " Order by RapporteId Desc"
                  myCommand.Connection = myConnection
                  myCommand.CommandText = strSql
                  myCommand.Parameters.AddWithValue("@SelRapporteNummer" & i, CStr(uneRapNr.Value))
                  myCommand.Parameters.AddWithValue("@SelMitarbeiterId" & i, intMitarbeiterId)
                  myCommand.Parameters.AddWithValue("@SelLeistungenId" & i, intLeistungenId)
                  myCommand.Parameters.AddWithValue("@SelProjekteId" & i, intProjekteId)
                  myCommand.Parameters.AddWithValue("@SelRapporteDatum" & i, CStr(dtpRapDat.Value))
                  myCommand.Parameters.AddWithValue("@SelUpdatedDate" & i, dtmNow)
                  Try
                    Dim myReader As SqlClient.SqlDataReader
                    myReader = myCommand.ExecuteReader()
                    While myReader.Read()
                      If myReader.IsDBNull(0) Then
                        gRapporteId = 0
                      Else
                        gRapporteId = myReader.GetValue(0)
                      End If
                    End While
                    myReader.Close()
                    myCommand.Dispose()
                    ' Written only when the lookup completes without an exception.
                    arrRapporteId(i) = gRapporteId
                  Catch ex As Exception
                    MsgBox("Fehler beim Lesen der RapporteId: " & ex.Message, MsgBoxStyle.Critical, "Fehlermeldung!")
                  End Try

                Catch ex As Exception
                  ' A failed row sets None, but the loop continues with the remaining rows; rows
                  ' inserted before it stay in the table.
                  DialogResult = Windows.Forms.DialogResult.None
                  MsgBox("Fehler beim Speichern der neuen Leistung: " & ex.Message, MsgBoxStyle.Critical, "Fehlermeldung!")
                End Try

              End If
            Next

          End If 'cbVerteilung.Checked

          myConnection.Close()

        End If 'MSSQL
      End If 'Update, INSERT

      ' The failure paths above set None, which this check keeps so the dialog stays open; any
      ' other value becomes OK.
      If DialogResult <> Windows.Forms.DialogResult.None Then
        DialogResult = Windows.Forms.DialogResult.OK
      End If
    End If 'DatenUeberpruefung

  End Sub

  ''' <summary>
  ''' Checks the service, then the employee, then the report year, and reports only the first
  ''' problem. On failure it returns False and sets DialogResult to None so the click does not close
  ''' the dialog.
  ''' </summary>
  Private Function DatenUeberpruefung() As Boolean

    Dim bolYes As Boolean = True

    ' The id check also catches text that resolves to no record, for example a typed code that no
    ' service has.
    If cmbLeistungscode.Text.Trim.Length = 0 Or intLeistungenId = 0 Then
      MsgBox("Bitte Leistung wählen!", MsgBoxStyle.Critical, "Fehlermeldung!")
      cmbLeistungscode.Focus()
      bolYes = False
    ElseIf cmbMitarbeiter.Text.Trim.Length = 0 Or intMitarbeiterId = 0 Then
      MsgBox("Bitte Mitarbeiter wählen!", MsgBoxStyle.Critical, "Fehlermeldung!")
      cmbMitarbeiter.Focus()
      bolYes = False
    End If

    'Rapportjahr
    If bolYes Then
      If gRapportJahr > 0 Then
        If txtRapJahr.Text.Trim.Length = 0 Then
          MsgBox("Bitte Rapport-Jahr eingeben!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
          ' After the warning it pre-fills the last two digits of the current year, but still
          ' returns False, so the user must save again.
          txtRapJahr.Text = Mid(CStr(Year(Today)), 3, 2)
          txtRapJahr.Focus()
          bolYes = False
        End If
      End If
    End If

    If bolYes = False Then
      DialogResult = Windows.Forms.DialogResult.None
    End If

    Return bolYes

  End Function

  ''' <summary>
  ''' A report number of 0 is refused by returning focus to the field; the tab index is recorded
  ''' either way.
  ''' </summary>
  Private Sub uneRapNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneRapNr.Leave
    If uneRapNr.Value = 0 Then
      MsgBox("Bitte eine gültige Rapport-Nr. eingeben", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
      uneRapNr.Focus()
    End If
    intLastField = sender.tabindex
  End Sub

  ''' <summary>
  ''' Derives the quantity from a new Exkl total. It clears the other two inputs, picks a code by
  ''' direction, reads that code's dMWST rates and the project's foreign flag, then stores the
  ''' difference in uneAnzahl and splits it.
  ''' </summary>
  Private Sub uneBetragExklNeu_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneBetragExklNeu.Leave
    Dim dblFakt As Double
    Dim dblZuSch As Double
    Dim intCode As Integer
    Dim strSql As String
    Dim bolAusl As Boolean
    Dim intaMWSTId As Integer
    Dim dblaMWSTSatz As Double
    Dim chrInklExkl As Char
    Dim dblaExkl, dblaInkl As Double
    Dim dteRap As Date
    Dim dteVon1, dteBis1, dteVon2, dteBis2 As Date

    ' A zero value does nothing, so tabbing through an empty field keeps the other inputs.
    If Math.Abs(uneBetragExklNeu.Value) > 0 Then
      uneBetragInklNeu.Value = 0
      uneProz.Value = 0

      'Kunde Ausland ?
      bolAusl = ProjekteLesenAusland(intProjekteId)

      'Rapportdatum
      dteRap = dtpRapDat.Value

      dblFakt = uneBetragExklNeu.Value
      ' A higher total selects list position 1 and looks up code 700100. A lower or equal total
      ' moves to at least position 2 (code 700200); a later position is kept and its six-digit
      ' prefix is parsed.
      If dblFakt > dblFakturaExkl Then
        cmbLeistungscode.SelectedIndex = 1
        intCode = "700100"
      Else
        If cmbLeistungscode.SelectedIndex < 2 Then
          cmbLeistungscode.SelectedIndex = 2
          intCode = "700200"
        Else
          intCode = CInt(Mid(cmbLeistungscode.Items(cmbLeistungscode.SelectedIndex).DisplayText, 1, 6))
        End If
      End If
      Dim myConnection As New SqlClient.SqlConnection
      Dim myCommand As New SqlClient.SqlCommand
      Dim myReader As SqlClient.SqlDataReader

      myConnection.ConnectionString = myConnectionString
      myConnection.Open()

      intaMWSTId = 0
      dblaMWSTSatz = 0 : dblaExkl = 0 : dblaInkl = 0

      strSql = "SELECT mLeistungen.LeistungenCode, dMWST.MWSTCode, dMWST.Satz, dMWST.VonDatumSatz, dMWST.BisDatumSatz, dMWST.Satz2, dMWST.VonDatumSatz2, dMWST.BisDatumSatz2, dMWST.InklExkl "
      strSql &= " FROM mLeistungen INNER JOIN dMWST ON mLeistungen.MWSTId = dMWST.MWSTId"
      strSql &= " Where mLeistungen.LeistungenCode = @LeistungenCode"
      Try
        myCommand.Connection = myConnection
        myCommand.CommandText = strSql
        myCommand.Parameters.AddWithValue("@LeistungenCode", intCode)
        myReader = myCommand.ExecuteReader()

        ' The last matching row wins. With no row, MWSTId and the rates stay 0, so no division
        ' happens below.
        While myReader.Read()
          If myReader.IsDBNull(1) Then
            intaMWSTId = 0
          Else
            intaMWSTId = myReader.GetInt32(1)
          End If
          If myReader.IsDBNull(2) Then
            dblaInkl = 0
          Else
            dblaInkl = myReader.GetDouble(2)
          End If
          If myReader.IsDBNull(3) Then
            dteVon1 = "01.01.1900"
          Else
            dteVon1 = myReader.GetDateTime(3)
          End If
          If myReader.IsDBNull(4) Then
            dteBis1 = "01.01.1900"
          Else
            dteBis1 = myReader.GetDateTime(4)
          End If
          If myReader.IsDBNull(5) Then
            dblaExkl = 0
          Else
            dblaExkl = myReader.GetDouble(5)
          End If
          If myReader.IsDBNull(6) Then
            dteVon2 = "01.01.1900"
          Else
            dteVon2 = myReader.GetDateTime(6)
          End If
          If myReader.IsDBNull(7) Then
            dteBis2 = "01.01.1900"
          Else
            dteBis2 = myReader.GetDateTime(7)
          End If
          If Not myReader.IsDBNull(8) Then
            chrInklExkl = myReader.GetString(8)
          End If
        End While
        myReader.Close()
        ' The same rule as in btnSpeichern_Click: only the second date range decides between the
        ' two rates.
        If (dteRap >= dteVon2) And (dteRap <= dteBis2) Then
          dblaMWSTSatz = dblaExkl
        Else
          dblaMWSTSatz = dblaInkl
        End If
      Catch ex As Exception
        MsgBox("Fehler beim Einlesen der MWST Angaben: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
        myConnection.Close()
        Exit Sub
      End Try
      myConnection.Close()


      ' Both branches subtract the smaller total from the larger, so the result is not negative.
      ' The direction is carried only by the selected code.
      If dblFakt > dblFakturaExkl Then
        If bolAusl = True Then
          dblZuSch = dblFakt - dblFakturaExkl
        Else
          ' For MWSTId 2 or 4 the difference is divided by 1 + rate/100. Example: Exkl total 1000,
          ' new 1080, rate 8 gives 80 / 1.08 = 74.074, rounded to 74.07. Foreign projects and
          ' other ids keep the plain difference.
          If (intaMWSTId = 2 Or intaMWSTId = 4) Then
            dblZuSch = dblFakt - dblFakturaExkl
            dblZuSch = dblZuSch / (1 + dblaMWSTSatz / 100)
          ElseIf intaMWSTId = 3 Or intaMWSTId = 5 Then
            dblZuSch = dblFakt - dblFakturaExkl
          Else
            dblZuSch = dblFakt - dblFakturaExkl
          End If
        End If
      Else
        If bolAusl = True Then
          dblZuSch = dblFakturaExkl - dblFakt
        Else
          If (intaMWSTId = 2 Or intaMWSTId = 4) Then
            dblZuSch = dblFakturaExkl - dblFakt
            dblZuSch = dblZuSch / (1 + dblaMWSTSatz / 100)
          ElseIf intaMWSTId = 3 Or intaMWSTId = 5 Then
            dblZuSch = dblFakturaExkl - dblFakt
          Else
            dblZuSch = dblFakturaExkl - dblFakt
          End If
        End If
      End If
      ' Rounds to cents, with exact halves going to even.
      dblZuSch = Math.Round(dblZuSch * 100) / 100

      ' Focus moves to uneAnzahl, so a manual change there is split again when uneAnzahl_Leave
      ' runs.
      uneAnzahl.Value = dblZuSch
      uneAnzahl.Focus()

      ' Splits the new quantity over the grid at once, without waiting for uneAnzahl to be left.
      AnzahlproMitarbeiter(dblZuSch)

    End If

  End Sub

  ''' <summary>
  ''' Counterpart for the Inkl total. Codes 3 or 5, rather than 2 or 4, get the rate division, and
  ''' positions 2 to 4 map to fixed codes instead of parsing the list text.
  ''' </summary>
  Private Sub uneBetragInklNeu_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneBetragInklNeu.Leave
    Dim dblFakt As Double
    Dim dblZuSch As Double
    Dim intCode As Integer
    Dim strSql As String
    Dim bolAusl As Boolean
    Dim intaMWSTId As Integer
    Dim dblaMWSTSatz As Double
    Dim chrInklExkl As Char
    Dim dblaExkl, dblaInkl As Double
    Dim dteRap As Date
    Dim dteVon1, dteBis1, dteVon2, dteBis2 As Date

    If Math.Abs(uneBetragInklNeu.Value) > 0 Then
      uneBetragExklNeu.Value = 0
      uneProz.Value = 0

      'Kunde Ausland ?
      bolAusl = ProjekteLesenAusland(intProjekteId)

      'Rapportdatum
      dteRap = dtpRapDat.Value

      dblFakt = uneBetragInklNeu.Value
      If dblFakt > dblFakturaInkl Then
        cmbLeistungscode.SelectedIndex = 1
        intCode = 700100
      Else
        ' A position above 4 matches no branch and leaves intCode at 0, so the dMWST lookup runs
        ' for code 0.
        If cmbLeistungscode.SelectedIndex < 2 Then
          cmbLeistungscode.SelectedIndex = 2
          intCode = 700200
        ElseIf cmbLeistungscode.SelectedIndex = 2 Then
          intCode = 700200
        ElseIf cmbLeistungscode.SelectedIndex = 3 Then
          intCode = 700300
        ElseIf cmbLeistungscode.SelectedIndex = 4 Then
          intCode = 700400
        End If
      End If
      Dim myConnection As New SqlClient.SqlConnection
      Dim myCommand As New SqlClient.SqlCommand
      Dim myReader As SqlClient.SqlDataReader

      myConnection.ConnectionString = myConnectionString
      myConnection.Open()

      intaMWSTId = 0
      dblaMWSTSatz = 0 : dblaExkl = 0 : dblaInkl = 0

      strSql = "SELECT mLeistungen.LeistungenCode, dMWST.MWSTCode, dMWST.Satz, dMWST.VonDatumSatz, dMWST.BisDatumSatz, dMWST.Satz2, dMWST.VonDatumSatz2, dMWST.BisDatumSatz2, dMWST.InklExkl "
      strSql &= " FROM mLeistungen INNER JOIN dMWST ON mLeistungen.MWSTId = dMWST.MWSTId"
      strSql &= " Where mLeistungen.LeistungenCode = @LeistungenCode"
      Try
        myCommand.Connection = myConnection
        myCommand.CommandText = strSql
        myCommand.Parameters.AddWithValue("@LeistungenCode", intCode)
        myReader = myCommand.ExecuteReader()

        While myReader.Read()
          If myReader.IsDBNull(1) Then
            intaMWSTId = 0
          Else
            intaMWSTId = myReader.GetInt32(1)
          End If
          If myReader.IsDBNull(2) Then
            dblaInkl = 0
          Else
            dblaInkl = myReader.GetDouble(2)
          End If
          If myReader.IsDBNull(3) Then
            dteVon1 = "01.01.1900"
          Else
            dteVon1 = myReader.GetDateTime(3)
          End If
          If myReader.IsDBNull(4) Then
            dteBis1 = "01.01.1900"
          Else
            dteBis1 = myReader.GetDateTime(4)
          End If
          If myReader.IsDBNull(5) Then
            dblaExkl = 0
          Else
            dblaExkl = myReader.GetDouble(5)
          End If
          If myReader.IsDBNull(6) Then
            dteVon2 = "01.01.1900"
          Else
            dteVon2 = myReader.GetDateTime(6)
          End If
          If myReader.IsDBNull(7) Then
            dteBis2 = "01.01.1900"
          Else
            dteBis2 = myReader.GetDateTime(7)
          End If
          If Not myReader.IsDBNull(8) Then
            chrInklExkl = myReader.GetString(8)
          End If
        End While
        myReader.Close()
        If (dteRap >= dteVon2) And (dteRap <= dteBis2) Then
          dblaMWSTSatz = dblaExkl
        Else
          dblaMWSTSatz = dblaInkl
        End If
      Catch ex As Exception
        MsgBox("Fehler beim Einlesen der MWST Angaben: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
        myConnection.Close()
        Exit Sub
      End Try
      myConnection.Close()


      If dblFakt > dblFakturaInkl Then
        If bolAusl = True Then
          dblZuSch = dblFakt - dblFakturaInkl
        Else
          If (intaMWSTId = 2 Or intaMWSTId = 4) Then
            dblZuSch = dblFakt - dblFakturaInkl
          ElseIf intaMWSTId = 3 Or intaMWSTId = 5 Then
            ' Example: Inkl total 1080, new 1000, MWSTId 3, rate 8 gives 80 / 1.08 = 74.074,
            ' rounded to 74.07.
            dblZuSch = dblFakt - dblFakturaInkl
            dblZuSch = dblZuSch / (1 + dblaMWSTSatz / 100)
          Else
            dblZuSch = dblFakt - dblFakturaInkl
          End If
        End If
      Else
        If bolAusl = True Then
          dblZuSch = dblFakturaInkl - dblFakt
        Else
          If (intaMWSTId = 2 Or intaMWSTId = 4) Then
            dblZuSch = dblFakturaInkl - dblFakt
          ElseIf intaMWSTId = 3 Or intaMWSTId = 5 Then
            dblZuSch = dblFakturaInkl - dblFakt
            dblZuSch = dblZuSch / (1 + dblaMWSTSatz / 100)
          Else
            dblZuSch = dblFakturaInkl - dblFakt
          End If
        End If
      End If
      ' Rounds to cents like the Exkl handler; the explicit 0 digits gives the same result as
      ' Math.Round with one argument.
      dblZuSch = Math.Round(dblZuSch * 100, 0) / 100

      uneAnzahl.Value = dblZuSch
      uneAnzahl.Focus()

      AnzahlproMitarbeiter(dblZuSch)

    End If

  End Sub

  ''' <summary>
  ''' Every change to the quantity is split again over the grid. uneAnzahl.Leave is also handled by
  ''' on_leave, which records the tab index.
  ''' </summary>
  Private Sub uneAnzahl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnzahl.Leave
    Dim dblTotal As Double = uneAnzahl.Value

    AnzahlproMitarbeiter(dblTotal)
  End Sub

  Private Sub uneProz_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneProz.Leave
    Dim dblZus As Double = uneProz.Value
    Dim dblNeu As Double

    If dblZus > 0 Then
      ' Takes the percentage of dblverrLei and rounds to the nearest 0.05. Example: 1233.3 at 10
      ' gives 123.33; × 20 = 2466.6, rounded to 2467, / 20 = 123.35. Zero or negative percentages
      ' change nothing.
      dblNeu = Math.Round(((dblverrLei / 100) * dblZus) * 20) / 20
      uneAnzahl.Value = dblNeu
      AnzahlproMitarbeiter(dblNeu)
    End If
  End Sub

  ''' <summary>
  ''' The same year rule as DatenUeberpruefung, checked as soon as the field is left.
  ''' </summary>
  Private Sub txtRapJahr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRapJahr.Leave
    'Rapportjahr
    If gRapportJahr > 0 Then
      If txtRapJahr.Text.Trim.Length = 0 Then
        MsgBox("Bitte Rapport-Jahr eingeben!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung")
        txtRapJahr.Text = Mid(CStr(Year(Today)), 3, 2)
        txtRapJahr.Focus()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Splits dblTotal over the grid rows by their column 2 percentages and writes the shares to
  ''' column 3. Every row except the one with the largest percentage is rounded to cents, and that
  ''' row takes the remainder, so the shares add up to dblTotal.
  ''' </summary>
  Private Sub AnzahlproMitarbeiter(ByVal dblTotal As Double)
    Dim dblProz As Double
    Dim shtAnzMa As Int16 = DataGridVerteilung.BindingContext.Item(DataGridVerteilung.DataSource, DataGridVerteilung.DataMember).Count
    ' An upper bound of shtAnzMa gives one slot per row plus one unused slot.
    Dim dblAntei(shtAnzMa) As Double
    Dim shtZei As Int16
    Dim shtPosMax As Int16
    Dim dblMaxProz As Double
    Dim dblAnteil As Double
    Dim dblSum As Double

    dblMaxProz = 0
    ' A zero total leaves the existing shares untouched.
    If Math.Abs(dblTotal) > 0 Then
      For shtZei = 0 To shtAnzMa - 1
        dblProz = CType(DataGridVerteilung.Item(shtZei, 2), Double)
        dblAntei(shtZei) = dblProz
        ' The strict comparison keeps the first row when percentages tie. If no percentage is
        ' above 0, shtPosMax stays 0 and row 0 takes the remainder.
        If dblProz > dblMaxProz Then
          dblMaxProz = dblProz
          shtPosMax = shtZei
        End If
      Next
      dblSum = 0
      For shtZei = 0 To shtAnzMa - 1
        If shtZei <> shtPosMax Then
          ' dblMaxProz is reused here as the current row's percentage; the maximum itself is no
          ' longer needed.
          dblMaxProz = dblAntei(shtZei)
          dblAnteil = (dblTotal / 100) * dblMaxProz
          dblAnteil = System.Math.Round(dblAnteil, 2)
          DataGridVerteilung.Item(shtZei, 3) = dblAnteil
          dblSum += dblAnteil
        End If
      Next
      ' Example: percentages 50, 30 and 20 with total 100.01. The 30 row gets 30.003 → 30.00 and
      ' the 20 row gets 20.002 → 20.00, a sum of 50.00, so the 50 row gets 100.01 − 50.00 = 50.01.
      DataGridVerteilung.Item(shtPosMax, 3) = CType(dblTotal - dblSum, Double)
      ' Mono's DataGrid does not repaint the cells set through Item, so the shares are shown here.
      DataGridVerteilung.Invalidate()
    End If

  End Sub

#Region "Uebernommen"
  ''' <summary>
  ''' Records the tab index so TextMarkieren can tell a first click on a control from a repeated
  ''' one.
  ''' </summary>
  Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpRapDat.Leave, uneAnzahl.Leave
    intLastField = sender.tabindex
  End Sub

  ''' <summary>
  ''' Selects the whole content on entry so that typing replaces it; the call is late-bound on the
  ''' sender.
  ''' </summary>
  Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpRapDat.Enter, uneAnzahl.Enter, uneProz.Enter, uneBetragInklNeu.Enter, uneBetragExklNeu.Enter, txtKommentar.Enter
    sender.selectAll()
  End Sub

  ''' <summary>
  ''' Selects all text in an Infragistics numeric or text editor, but only when the control differs
  ''' from intLastField. A click inside the field that is already active therefore keeps the caret
  ''' where the user clicked.
  ''' </summary>
  Private Sub TextMarkieren(ByVal sender As Object)
    If intLastField <> sender.tabindex Then
      If TypeOf sender Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
        With CType(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
          .Editor.SelectionStart = 0
          .Editor.SelectionLength = .Editor.TextLength
        End With
      Else
        With CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor)
          .Editor.SelectionStart = 0
          .Editor.SelectionLength = .Editor.TextLength
        End With
      End If
      intLastField = sender.tabindex
    End If
  End Sub

  ''' <summary>
  ''' Entering the date field highlights its first two characters.
  ''' </summary>
  Private Sub dtpRapDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpRapDat.Enter
    dtpRapDat.SelectionStart = 0
    dtpRapDat.SelectionLength = 2
  End Sub

  ''' <summary>
  ''' Moves the selection between three segments: two characters at 0, two at 3 and four at 6, each
  ''' separated by one character. Left from the start wraps to the last segment, and Right from
  ''' position 10 wraps to the first.
  ''' </summary>
  Private Sub dtpRapDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpRapDat.KeyUp
    If e.KeyCode = Keys.Left Then
      If dtpRapDat.SelectionStart = 0 Then
        dtpRapDat.SelectionStart = 6
        dtpRapDat.SelectionLength = 10
      End If
    ElseIf e.KeyCode = Keys.Right Then
      If dtpRapDat.SelectionStart = 10 Then
        dtpRapDat.SelectionStart = 0
        dtpRapDat.SelectionLength = 2
      ElseIf dtpRapDat.SelectionStart = 3 Then
        dtpRapDat.SelectionLength = 2
      ElseIf dtpRapDat.SelectionStart = 6 Then
        dtpRapDat.SelectionLength = 4
      End If
    Else
      ' For other keys, typing two characters into a segment leaves the caret at 2 or 5. The
      ' selection then jumps to the next segment when the text there is numeric.
      If dtpRapDat.SelectionStart = 0 Then
        dtpRapDat.SelectionLength = 2
      ElseIf dtpRapDat.SelectionStart = 2 Then
        If IsNumeric(Mid(dtpRapDat.Text, 1, 1)) Then
          dtpRapDat.SelectionStart = 3
          dtpRapDat.SelectionLength = 2
        End If
      ElseIf dtpRapDat.SelectionStart = 3 Then
        dtpRapDat.SelectionLength = 2
      ElseIf dtpRapDat.SelectionStart = 5 Then
        If IsNumeric(Mid(dtpRapDat.Text, 4, 1)) Then
          dtpRapDat.SelectionStart = 6
          dtpRapDat.SelectionLength = 4
        End If
      ElseIf dtpRapDat.SelectionStart = 6 Then
        dtpRapDat.SelectionStart = 6
        dtpRapDat.SelectionLength = 4
      End If
    End If
  End Sub

  ''' <summary>
  ''' The first click snaps the selection to the segment under the caret. Storing 3 in intLastField
  ''' stops further snapping until a Leave handler writes another tab index.
  ''' </summary>
  Private Sub dtpRapDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpRapDat.MouseClick
    If intLastField <> 3 Then
      ' Position 2 matches this first branch, so the second branch acts only for positions 3 and
      ' 4.
      If dtpRapDat.SelectionStart = 0 Or dtpRapDat.SelectionStart = 1 Or dtpRapDat.SelectionStart = 2 Then
        dtpRapDat.SelectionStart = 0
        dtpRapDat.SelectionLength = 2
      ElseIf dtpRapDat.SelectionStart = 2 Or dtpRapDat.SelectionStart = 3 Or dtpRapDat.SelectionStart = 4 Then
        dtpRapDat.SelectionStart = 3
        dtpRapDat.SelectionLength = 2
      ElseIf dtpRapDat.SelectionStart >= 5 Then
        dtpRapDat.SelectionStart = 6
        dtpRapDat.SelectionLength = 4
      End If
      intLastField = 3
    End If
  End Sub

  ''' <summary>
  ''' dtpRapDat.Leave is also handled by on_leave, and both store the same tab index.
  ''' </summary>
  Private Sub dtpRapDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpRapDat.Leave
    intLastField = sender.tabindex
  End Sub

  Private Sub dtpRapDat_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpRapDat.ValueChanged

  End Sub

  ''' <summary>
  ''' Selects all text when any of these controls enters edit mode.
  ''' </summary>
  Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLeistungscode.AfterEnterEditMode, cmbMitarbeiter.AfterEnterEditMode, txtRapJahr.AfterEnterEditMode, uneRapNr.AfterEnterEditMode
    sender.selectall()
  End Sub

  ''' <summary>
  ''' Acts only when the control already has focus, and leaves the choice of reselecting to
  ''' TextMarkieren.
  ''' </summary>
  Private Sub on_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneRapNr.MouseClick, uneAnzahl.MouseClick, uneProz.MouseClick, uneBetragInklNeu.MouseClick, uneBetragExklNeu.MouseClick
    If sender.focused Then
      TextMarkieren(sender)
    End If
  End Sub

  ''' <summary>
  ''' Blank text or no selected item gives a warning and returns focus. Otherwise the text is reset
  ''' to the selected item's display text, and if LeistungenCodeOK accepts it, the unit label and
  ''' gLstCode are taken from the six-digit prefix.
  ''' </summary>
  Private Sub cmbLeistungscode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLeistungscode.Leave
    If cmbLeistungscode.Text = "" Or cmbLeistungscode.SelectedIndex < 0 Then
      MsgBox("Bitte einen gültigen Leistungscode wählen!", MsgBoxStyle.Critical, "NORRATIA")
      cmbLeistungscode.Focus()
    Else
      cmbLeistungscode.Text = cmbLeistungscode.Items(cmbLeistungscode.SelectedIndex).DisplayText
      If LeistungenCodeOK(cmbLeistungscode.Text, "") Then
        ' More than six characters means a name follows the code, so the unit is read for the
        ' first six digits. gLstCode needs at least six characters and otherwise falls back to
        ' "0".
        If cmbLeistungscode.Text.Trim.Length > 6 Then
          lblEinheit.Text = LeistungenEinheitLesen(CInt(Microsoft.VisualBasic.Left(cmbLeistungscode.Text, 6)))
        End If
        If cmbLeistungscode.Text.Trim.Length > 5 Then
          gLstCode = Mid(cmbLeistungscode.Text, 1, 6)
        Else
          gLstCode = "0"
        End If
      End If
      intLastField = sender.tabindex
    End If
  End Sub

#End Region

End Class
