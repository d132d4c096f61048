' Lets the user choose which projects, among those owning any of a given set of mRapporte rows,
' are to be billed, then writes mRechnung rows and stamps the billed mRapporte rows with their
' FakturenNummer. Load restores column widths from the current user's registry, fills the grid and
' formats it, and Closing saves the layout again. btnOK checks the grid's two checkbox columns,
' then calls fncFakturaErstellen once for all ticked projects together or once per ticked project.
' fncFakturaErstellen totals the rows by Leistung code range, adds automatic Spesen, Rabatt and
' Skonto rows through SpezialleistungenSpeichern, sums MWST and the foreign-currency amount, and
' persists everything. The public fields must be set before the form loads, because Load already
' runs the query built from strRapporteId and strProjekteId.
Imports Microsoft.Win32
Imports System.Data.SqlClient

Public Class frmFakturenFakturierenProjekte
    ''' <summary>
    ''' Comma-separated ProjekteId list spliced unquoted into IN (...) clauses, both when the grid
    ''' is filled and when each Faktura's rows are selected and stamped.
    ''' </summary>
    Public strProjekteId As String
    ''' <summary>
    ''' Comma-separated RapporteId list used in the same IN (...) way; btnOK writes nothing while it
    ''' is blank. In one-per-project mode the whole list is passed on every call, and the ProjekteId
    ''' filter in the queries narrows it to that project's rows.
    ''' </summary>
    Public strRapporteId As String
    ''' <summary>
    ''' Faktura number requested for the next mRechnung row; it must be above zero or btnOK creates
    ''' nothing. In one-per-project mode it rises by one after each successful Faktura, so three
    ''' projects starting at 500 request 500, 501 and 502.
    ''' </summary>
    Public intFakNr As Integer
    ''' <summary>
    ''' dtVonDatum and dtBisDatum become DatumVon and DatumBis of mRechnung; dtBisDatum also dates
    ''' the automatic Spesen, Rabatt and Skonto rows and picks their MWST rate.
    ''' </summary>
    Public dtVonDatum As Date
    Public dtBisDatum As Date
    ''' <summary>
    ''' Becomes FakturenDatum of the mRechnung row and of every mRapporte row stamped with it.
    ''' </summary>
    Public dtFakDatum As Date
    ''' <summary>
    ''' Stored as Jahr of the mRapporte rows that SpezialleistungenSpeichern inserts.
    ''' </summary>
    Public strJahr As String
    ''' <summary>
    ''' Stored as Kommentar of the mRechnung row through a 50-character VarChar parameter.
    ''' </summary>
    Public strKommentar As String
    ''' <summary>
    ''' Widths of grid columns 0 to 3: read or defaulted in Load, applied in FormatDataGridProjekte,
    ''' taken back from the grid on Closing. Index 4 exists but is never read or written.
    ''' </summary>
    Private intSpalten(4) As Integer
    ''' <summary>
    ''' Number of rows PopulateDataGridProjekte put into the grid. Every loop over the grid runs
    ''' from 0 to intAnzahl - 1, so it must match the grid's data rows.
    ''' </summary>
    Private intAnzahl As Integer
    Private bolEinzeln As Boolean
    ''' <summary>
    ''' Lets the DataTable columns be defined only on the first population.
    ''' </summary>
    Private bolLoad As Boolean = True
    ''' <summary>
    ''' Guards the one-time setup of the grid inside Panel1, so a repeated PopulateDataGridProjekte
    ''' adds neither the grid nor its Click handler a second time.
    ''' </summary>
    Private bolFormatDataGridProjekte As Boolean = False
    ''' <summary>
    ''' Built in code rather than placed on the form; PopulateDataGridProjekte puts it into Panel1
    ''' and the Resize handler keeps it sized to the panel.
    ''' </summary>
    Private DataGridProjekte As New DataGridView
    Private Sub frmFakturenFakturierenProjekte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Saved widths are used only when funcRegistry returns True for the Left value; if any
        ' read fails, On Error GoTo Fehler1 jumps to the defaults, so the grid always gets 80,
        ' 100, 300 and 100 pixels or the stored widths.
        If funcRegistry("CurrentUser", "FakturenProjekte", "Left", "IXRERA") Then
            Dim prgIdGet As RegistryKey
            Dim intLeft, intTop, intWidth, intHeight As Integer
            ' Values come from HKEY_CURRENT_USER; CInt turns a missing value (Nothing) into 0.
            prgIdGet = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenProjekte", True)
            On Error GoTo Fehler1
            intLeft = CInt(prgIdGet.GetValue("Left"))
            intTop = CInt(prgIdGet.GetValue("Top"))
            intWidth = CInt(prgIdGet.GetValue("Width"))
            intHeight = CInt(prgIdGet.GetValue("Height"))
            intSpalten(0) = CInt(prgIdGet.GetValue("Spalte0w"))
            intSpalten(1) = CInt(prgIdGet.GetValue("Spalte1w"))
            intSpalten(2) = CInt(prgIdGet.GetValue("Spalte2w"))
            intSpalten(3) = CInt(prgIdGet.GetValue("Spalte3w"))
            prgIdGet = Nothing
        Else
Fehler1:
            intSpalten(0) = 80
            intSpalten(1) = 100
            intSpalten(2) = 300
            intSpalten(3) = 100
        End If
        ' Captions are built from gProjektBezeichnungMZ and gProjektBezeichnungEZ, so they follow
        ' whatever term those globals hold. btnKeine does not clear the selection but leaves only
        ' the first row ticked, as its "1. ..." caption says.
        btnAlle.Text = "&Alle " & gProjektBezeichnungMZ & " wählen"
        btnKeine.Text = "&1. " & gProjektBezeichnungEZ & " wählen"
        cbAlleZuEinerFaktura.Text = "alle " & gProjektBezeichnungMZ & " zu einer Faktura zusammenfassen"
        Me.Text = "Fakturieren-Auswahl " & gProjektBezeichnungMZ
        ' The flag is reset so population attaches the grid to Panel1. Formatting must come after
        ' population, because FormatDataGridProjekte does nothing until the DataSource has
        ' produced columns.
        bolFormatDataGridProjekte = False
        Call PopulateDataGridProjekte()
        Call FormatDataGridProjekte()
    End Sub
    Private Sub frmFakturenFakturierenProjekte_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim prgIdSet As RegistryKey
        ' Widths are taken from the live grid, so a user's resizing survives; they and the form's
        ' Top, Left, Width and Height go back under the same subkey Load reads.
        intSpalten(0) = DataGridProjekte.Columns(0).Width
        intSpalten(1) = DataGridProjekte.Columns(1).Width
        intSpalten(2) = DataGridProjekte.Columns(2).Width
        intSpalten(3) = DataGridProjekte.Columns(3).Width
        prgIdSet = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenProjekte", True)
        prgIdSet.SetValue("Top", Me.Top)
        prgIdSet.SetValue("Left", Me.Left)
        prgIdSet.SetValue("Width", Me.Width)
        prgIdSet.SetValue("Height", Me.Height)
        prgIdSet.SetValue("Spalte0w", intSpalten(0))
        prgIdSet.SetValue("Spalte1w", intSpalten(1))
        prgIdSet.SetValue("Spalte2w", intSpalten(2))
        prgIdSet.SetValue("Spalte3w", intSpalten(3))
    End Sub
    Private Sub PopulateDataGridProjekte()
        Dim cmd As New SqlCommand
        Dim rst As SqlDataReader
        Dim cnn As New SqlConnection
        Dim strCommand As String
        Dim tblSIEMI As New DataTable
        ' On the first call the grid goes into Panel1 with a 2-pixel margin, gets the shared
        ' DataGridFormatieren styling and the Click handler; the flag then blocks a second
        ' attachment.
        If bolFormatDataGridProjekte = False Then
            Me.Panel1.Select()
            Me.Panel1.Controls.Add(DataGridProjekte)
            DataGridProjekte.Width = Panel1.Width - 4
            DataGridProjekte.Height = Panel1.Height - 4
            DataGridProjekte.Location = New Point(2, 2)
            DataGridFormatieren(DataGridProjekte)
            AddHandler DataGridProjekte.Click, AddressOf DataGridProjekte_Click
            DataGridProjekte.Show()
            bolFormatDataGridProjekte = True
        End If

        If myDatabase = "MSSQL" Then
            If bolLoad = True Then
                ' Column order is fixed: 0 Fakturieren, 1 Rechnungsadresse, 2 ProjekteCode, 3
                ' ProjekteNummer. btnOK, Waehlen and both Pruefen functions address cells by these
                ' indexes, so reordering here breaks them.
                tblSIEMI.Columns.Add(New DataColumn("Fakturieren", GetType(Boolean)))
                tblSIEMI.Columns.Add(New DataColumn("Rechnungsadresse", GetType(Boolean)))
                tblSIEMI.Columns.Add(New DataColumn("ProjekteCode", GetType(String)))
                tblSIEMI.Columns.Add(New DataColumn("ProjekteNummer", GetType(String)))
                bolLoad = False
            End If
            cnn.ConnectionString = myConnectionString
            cnn.Open()
            ' Returns each project once (DISTINCT), limited to projects that are in strProjekteId
            ' and own at least one listed mRapporte row, sorted by ProjekteCode. A project owning
            ' three of the listed reports still yields one grid row.
            strCommand = "SELECT distinct mProjekte.ProjekteCode, mProjekte.ProjekteNummer "
            strCommand = strCommand & " FROM mProjekte "
            strCommand = strCommand & " INNER JOIN mRapporte ON mRapporte.ProjekteId = mProjekte.ProjekteId"
            strCommand = strCommand & " Where mRapporte.RapporteId in (" & strRapporteId & ")"
            strCommand = strCommand & " AND mRapporte.ProjekteId in (" & strProjekteId & ")"
            strCommand = strCommand & " ORDER BY mProjekte.ProjekteCode"
            cmd.Connection = cnn
            cmd.CommandText = strCommand
            rst = cmd.ExecuteReader
            ' The counter doubles as the row index inside the loop: while it is still 0, the row
            ' being built is the first one.
            intAnzahl = 0
            Dim row As DataRow
            Do While rst.Read()
                row = tblSIEMI.NewRow()
                ' Every project starts ticked for billing and only the first row starts as
                ' Rechnungsadresse, so an untouched grid passes PruefenRechnungsAdresse and
                ' PruefenCheckedProjekte.
                row(0) = True
                If intAnzahl = 0 Then
                    row(1) = True
                Else
                    row(1) = False
                End If
                ' NULLs become the text "Fehler" or an empty string so the String columns always
                ' get a value. btnOK passes column 2 to ProjekteIdLesen, so the text shown here is
                ' what gets looked up.
                If rst.IsDBNull(0) = False Then
                    row(2) = rst.GetString(0)
                Else
                    row(2) = "Fehler"
                End If
                If rst.IsDBNull(1) = False Then
                    row(3) = rst.GetString(1)
                Else
                    row(3) = ""
                End If
                tblSIEMI.Rows.Add(row)
                intAnzahl = intAnzahl + 1
            Loop
            ' Reader and connection are closed before binding; from here on the grid works only on
            ' the filled DataTable.
            cmd.Dispose()
            rst.Close()
            cnn.Close()

            ' Binding through a DataView keeps the Boolean columns editable, and ReadOnly is
            ' cleared so the user can tick both checkbox columns.
            Dim dw1 As New DataView(tblSIEMI)
            DataGridProjekte.DataSource = dw1
            DataGridProjekte.ReadOnly = False
        ElseIf myDatabase = "Pervasive" Then

        End If

        ' 0 gives "Keine Einträge gefunden", 1 the singular text, and any larger count the plural
        ' with the number in front.
        If intAnzahl = 0 Then
            ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
        ElseIf intAnzahl > 1 Then
            ToolStripStatusLabel2.Text = intAnzahl & " Einträge gefunden"
        Else
            ToolStripStatusLabel2.Text = intAnzahl & " Eintrag gefunden"
        End If
    End Sub
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strProjekte As String = ""
        Dim intProjekteIdRech As Integer
        Dim i1, i2 As Integer
        Dim strProjekteIdGes As String
        ' At least one row must be ticked in column 0. cbAlleZuEinerFaktura then picks between one
        ' Faktura for all ticked projects and one per ticked project; both paths first need
        ' exactly one ticked Rechnungsadresse. DialogResult None keeps the dialog open when a
        ' check fails or the user answers No.
        If PruefenCheckedProjekte() Then
            If cbAlleZuEinerFaktura.Checked = True Then
                bolEinzeln = False
                If PruefenRechnungsAdresse(0) Then
                    If MsgBox("Wollen Sie alle gewählte Projekte zu EINER Faktura fakturieren?", MsgBoxStyle.YesNo, "Sicherheitsabfrage") = MsgBoxResult.Yes Then
                        Cursor.Current = Cursors.AppStarting
                        ' PruefenRechnungsAdresse(0) has ensured exactly one ticked
                        ' Rechnungsadresse. That row must also be ticked for billing, because its
                        ' id becomes the ProjekteId of mRechnung and the automatic rows are booked
                        ' on it.
                        intProjekteIdRech = 0
                        For i1 = 0 To intAnzahl - 1
                            If DataGridProjekte.Item(1, i1).Value = True Then
                                If DataGridProjekte.Item(0, i1).Value = True Then
                                    strProjekte = DataGridProjekte.Item(2, i1).Value
                                Else
                                    MsgBox("Rechnungsadresse muss auch in Fakturaauswahl sein!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                                    Me.DialogResult = Windows.Forms.DialogResult.None
                                    Exit Sub
                                End If
                            End If
                        Next

                        ' The billing project's id; 0 from ProjekteIdLesen stops here before
                        ' anything is written.
                        intProjekteIdRech = ProjekteIdLesen(strProjekte)
                        If intProjekteIdRech = 0 Then
                            MsgBox("Bitte " & gProjektBezeichnungEZ & " für Rechnungsadresse wählen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                            Exit Sub
                        End If
                        ' Ticked rows resolving to ids 12 and 15 build "12,15,", and the trailing
                        ' comma is cut below to "12,15" for the IN clauses.
                        strProjekteIdGes = ""
                        For i1 = 0 To intAnzahl - 1
                            If DataGridProjekte.Item(0, i1).Value = True Then
                                strProjekte = DataGridProjekte.Item(2, i1).Value
                                i2 = ProjekteIdLesen(strProjekte)
                                strProjekteIdGes = strProjekteIdGes & i2 & ","
                            End If
                        Next
                        If strProjekteIdGes.Trim.Length > 0 Then
                            strProjekteIdGes = Microsoft.VisualBasic.Left(strProjekteIdGes, strProjekteIdGes.Length - 1)
                            ' Only with a non-blank strRapporteId and positive intFakNr is the
                            ' Faktura created; otherwise nothing is written and DialogResult is
                            ' left as it was. On success the form closes with OK.
                            If strRapporteId.Trim.Length > 0 And intFakNr > 0 And intProjekteIdRech > 0 Then
                                If fncFakturaErstellen(strProjekteIdGes, strRapporteId, intFakNr, intProjekteIdRech) Then
                                    Me.DialogResult = Windows.Forms.DialogResult.OK
                                    Me.Close()
                                Else
                                    Me.DialogResult = Windows.Forms.DialogResult.None
                                End If
                            End If
                        Else
                            Me.DialogResult = Windows.Forms.DialogResult.None
                        End If
                    Else
                        Me.DialogResult = Windows.Forms.DialogResult.None
                    End If
                Else
                    MsgBox("Bitte eine Rechnungsadresse wählen!", MsgBoxStyle.Critical, "SIEMI")
                    Me.DialogResult = Windows.Forms.DialogResult.None
                End If
            Else
                ' In one-per-project mode each ticked project bills to itself, yet exactly one
                ' ticked Rechnungsadresse is still required before anything is written.
                If PruefenRechnungsAdresse(0) Then
                    bolEinzeln = True
                    If MsgBox("Wollen Sie alle gewählte Projekte einzeln fakturieren?", MsgBoxStyle.YesNo, "Sicherheitsabfrage") = MsgBoxResult.Yes Then
                        Cursor.Current = Cursors.AppStarting
                        strProjekteIdGes = ""
                        ' Each ticked row becomes its own Faktura with itself as billing project,
                        ' so strProjekteIdGes holds one id and the SQL narrows strRapporteId to
                        ' that project's rows. A failure stops the loop, and Fakturas already
                        ' created stay in the database.
                        For i1 = 0 To intAnzahl - 1
                            If DataGridProjekte.Item(0, i1).Value = True Then
                                strProjekte = DataGridProjekte.Item(2, i1).Value
                                intProjekteIdRech = ProjekteIdLesen(strProjekte)
                                If intProjekteIdRech = 0 Then
                                    MsgBox("Bitte " & gProjektBezeichnungEZ & " für Rechnungsadresse wählen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                                    Exit Sub
                                End If
                                strProjekteIdGes = CStr(intProjekteIdRech)
                                ' With a blank strRapporteId or intFakNr of 0 the call is skipped
                                ' for this row without a message and the loop moves on.
                                If strProjekteIdGes.Trim.Length > 0 And strRapporteId.Trim.Length > 0 And intFakNr > 0 And intProjekteIdRech > 0 Then
                                    If fncFakturaErstellen(strProjekteIdGes, strRapporteId, intFakNr, intProjekteIdRech) Then
                                        ' The requested number advances only after success;
                                        ' fncFakturaErstellen still falls back to the highest
                                        ' FakturenNummer plus one when the requested number is
                                        ' already taken.
                                        intFakNr = intFakNr + 1
                                    Else
                                        MsgBox("Fehler beim Fakturieren aufgetreten!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next
                        ' DialogResult OK is set once every ticked project has been handled.
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        Me.DialogResult = Windows.Forms.DialogResult.None
                    End If
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.None
                End If
            End If
        Else
            MsgBox("Bitte zuerst " & gProjektBezeichnungEZ & " zum Fakturieren wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlle.Click
        ' Ticking all rows is allowed only while exactly one Rechnungsadresse is ticked; with
        ' none, PruefenRechnungsAdresse returns False without a message, and with several it shows
        ' one.
        If PruefenRechnungsAdresse(0) Then
            Cursor.Current = Cursors.AppStarting
            Call Waehlen("Alle", 0)
            Me.DialogResult = Windows.Forms.DialogResult.None
            Cursor.Current = Cursors.Default
        End If
    End Sub
    Private Sub btnKeine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKeine.Click
        Cursor.Current = Cursors.AppStarting
        ' Despite the name, this leaves exactly the first row ticked for billing, matching the "1.
        ' ... wählen" caption.
        Call Waehlen("Keine", 0)
        Me.DialogResult = Windows.Forms.DialogResult.None
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub Waehlen(strArt As String, intProId As Integer)
        Dim i As Integer
        ' With intProId = 0, as both buttons call it, "Alle" ticks column 0 on every row and any
        ' other strArt ticks only row 0 and clears the rest. Column 1 (Rechnungsadresse) is never
        ' changed here.
        If intProId = 0 Then
            For i = 0 To intAnzahl - 1
                If strArt = "Alle" Then
                    DataGridProjekte.Item(0, i).Value = True
                Else
                    If i = 0 Then
                        DataGridProjekte.Item(0, i).Value = True
                    Else
                        DataGridProjekte.Item(0, i).Value = False
                    End If
                End If
            Next
        Else
            For i = 0 To intAnzahl - 1
                If DataGridProjekte.Item(0, i).Value = intProId Then
                    If strArt = "Alle" Then
                        DataGridProjekte.Item(0, i).Value = True
                    Else
                        If i = 0 Then
                            DataGridProjekte.Item(0, i).Value = True
                        Else
                            DataGridProjekte.Item(0, i).Value = False
                        End If
                    End If
                End If
            Next
        End If
        ' Update and Refresh repaint the grid so the changed checkbox values appear at once.
        DataGridProjekte.Update()
        DataGridProjekte.Refresh()
    End Sub
    Private Sub FormatDataGridProjekte()
        With DataGridProjekte
            ' Skipped while binding has produced no columns, since Columns(0) to Columns(3) would
            ' throw. Headers of columns 2 and 3 follow the project-term globals, and widths come
            ' from intSpalten.
            If DataGridProjekte.ColumnCount > 0 Then
                .Columns(0).HeaderText = "Fakturieren"
                .Columns(0).Width = intSpalten(0)
                .Columns(0).CellTemplate = New DataGridViewCheckBoxCell
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderText = "Rechnungsadresse"
                .Columns(1).Width = intSpalten(1)
                .Columns(1).CellTemplate = New DataGridViewCheckBoxCell
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).HeaderText = gProjektBezeichnungEZ
                .Columns(2).Width = intSpalten(2)
                .Columns(3).HeaderText = gProjektBezeichnungEW & "-Nr."
                .Columns(3).Width = intSpalten(3)
            End If
        End With
    End Sub
    Private Function PruefenRechnungsAdresse(intZeile As Integer) As Boolean
        Dim bol As Boolean = False
        Dim i, intRechAdress As Integer
        intRechAdress = 0
        ' With intZeile = 0 this only checks: it counts ticked Rechnungsadresse cells and returns
        ' True for exactly one. Rows 0 and 2 ticked give a count of 2, a message and False; none
        ' ticked gives False silently. Any other intZeile ticks that row alone and returns False.
        If intZeile = 0 Then
            For i = 0 To intAnzahl - 1
                If DataGridProjekte.Item(1, i).Value = True Then
                    intRechAdress = intRechAdress + 1
                    bol = True
                End If
            Next
            If intRechAdress > 1 Then
                MsgBox("Es darf nur eine Rechnungsadresse gewählt werden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                bol = False
            End If
        Else
            For i = 0 To intAnzahl - 1
                If i = intZeile Then
                    DataGridProjekte.Item(1, i).Value = True
                Else
                    DataGridProjekte.Item(1, i).Value = False
                End If
            Next
        End If
        PruefenRechnungsAdresse = bol

    End Function
    Private Function PruefenCheckedProjekte() As Boolean
        Dim bol As Boolean = False
        Dim i As Integer
        ' True once any row is ticked in column 0; the loop still scans all intAnzahl rows.
        For i = 0 To intAnzahl - 1
            If DataGridProjekte.Item(0, i).Value = True Then
                bol = True
            End If
        Next
        PruefenCheckedProjekte = bol
    End Function
    Private Sub DataGridProjekte_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Creates one Faktura for the projects in strProjekteIdF, billed to intProjektRechIdF, and
    ''' returns False when a step reports an error. False can come after rows are already written,
    ''' because later failures do not undo earlier steps. The order is fixed: choose the number,
    ''' total the rows, add automatic Spesen, Rabatt and Skonto rows, insert mRechnung, stamp
    ''' mRapporte, then copy each row's MWSTId.
    ''' </summary>
    Private Function fncFakturaErstellen(strProjekteIdF As String, strRapporteIdF As String, intFakturenNrF As Integer, intProjektRechIdF As Integer) As Boolean
        Dim bol As Boolean = True
        Dim strCommand As String
        Dim intFakturenNr As Integer
        Dim strZeit As String = Date.Now
        Dim dblMWST1 As Double
        Dim dblMWST2 As Double
        Dim dblMWST3 As Double
        Dim dtAn1 As Double
        Dim dblBetrag As Double
        Dim intRapporteId As Integer
        Dim dblFaktor As Double
        Dim dblAnzahl As Double
        Dim intMWSTId As Integer
        Dim dblSatz As Double
        Dim dtVonSatz As Date
        Dim dtBisSatz As Date
        Dim dblSatz2 As Double
        Dim dtVonSatz2 As Date
        Dim dtBisSatz2 As Date
        Dim strInklExkl As String
        Dim chrInklExkl As Char
        Dim intLeistungCode As Integer
        Dim dblAnsatzBetrag As Double
        Dim dtRapDatum As Date
        Dim dblKursfaktor As Double
        Dim bolKurs As Boolean = True
        Dim intMWSTIdRechnung As Integer
        Dim intProjektWaehrungIdRechnung As Integer
        Dim bolProjektAuslaender As Boolean
        Dim colMwstId() As Integer
        Dim colRapporteId() As Integer
        Dim intNext As Integer
        Dim intWaehrungId As Integer
        Dim intIndex As Integer
        Dim dblMitarbeiterRabatt As Double
        Dim dblBetragNetto As Double
        Dim intRapporteIdSpezial As Integer
        Dim dblFaktorSpezial As Double
        Dim dblAnzahlSpezial As Double
        Dim intMWSTIdSpezial As Integer
        Dim intLeistungenIdSpezial As Integer
        Dim bolSpesenSpezial As Boolean = False
        Dim bolRabattSpezial As Boolean = False
        Dim bolSkontoSpezial As Boolean = False
        Dim dblHerstellerKosten, dblHerstellerKostenMehr, dblFremdkosten, dblGutschrift As Double
        Dim dblSpesen, dblZuschlag, dblAbzug, dblRabatt, dblSkonto As Double
        Dim dblSpesenSpezial As Double
        Dim dblRabattSpezial As Double
        Dim dblSkontoSpezial As Double
        Dim dblTotalSAP As Double
        Dim dblTotalIAP As Double
        Dim dblTotalNachRabatt As Double
        Dim dblTotalNetto As Double
        Dim dblTotal As Double
        Dim dblBetragFWrund As Double
        Dim dblBetragFW1rund As Double
        Dim dtVonDatumFak As Date
        Dim dtBisDatumFak As Date
        Dim dtFakDatumFak As Date

        ' dblMWST1 collects tax for MWSTCode 2 or 4 and dblMWST2 for 3 or 5; dblMWST3 collects net
        ' amounts instead of tax, for code 8 and for every row when bolProjektAuslaender is True.
        dblMWST1 = 0
        dblMWST2 = 0
        dblMWST3 = 0
        dblBetragFWrund = 0
        dblBetragFW1rund = 0
        intProjektWaehrungIdRechnung = 0
        dblAnsatzBetrag = 0
        dblFaktor = 0
        bolProjektAuslaender = False
        ' Id of gLeitWaehrung; the billing project's currency is compared against it.
        intWaehrungId = WaehrungIdLesen(gLeitWaehrung)
        intMWSTIdRechnung = 0
        dblMitarbeiterRabatt = 0
        dblBetragNetto = 0
        Dim dblBetragWL As Double = 0
        'Aktuelles Datum
        strZeit = Date.Today

        ' Currency and the Auslaender flag come from the billing project alone, even when several
        ' projects are combined. If its currency differs from the leading one, dblKursfaktor is
        ' read for the converted amount; otherwise the factor is 1 and no converted amount is
        ' stored.
        intProjektWaehrungIdRechnung = ProjekteWaehrungIdLesen(ProjekteCodeLesenVonId(intProjektRechIdF))
        bolProjektAuslaender = ProjekteLesenAusland(intProjektRechIdF)
        If intProjektWaehrungIdRechnung <> intWaehrungId Then
            bolKurs = False
            dblKursfaktor = WaehrungFaktorLesen(WaehrungLesen(intProjektWaehrungIdRechnung))
        Else
            bolKurs = True
            dblKursfaktor = 1
        End If
        If myDatabase = "MSSQL" Then
            Dim cnn As New SqlConnection
            Dim cmd As New SqlCommand
            Dim rst As SqlDataReader
            cnn.ConnectionString = myConnectionString
            cnn.Open()
            'Faktura-Nummer ermitteln
            intFakturenNr = 0
            ' If mRechnung has no row with the requested number, ExecuteScalar returns Nothing,
            ' which the late-bound comparison treats as 0 and so below 1, and the number is kept.
            ' If the number exists, intFakturenNr stays 0.
            strCommand = "Select FakturenNummer From mRechnung where FakturenNummer= " & intFakturenNrF
            Try
                cmd.Connection = cnn
                cmd.CommandText = strCommand
                cmd.CommandType = CommandType.Text
                If (cmd.ExecuteScalar < 1) Then
                    intFakturenNr = intFakturenNrF
                End If
                cmd.Dispose()
            Catch ex As Exception
                MsgBox("Fehler beim Testen der gewählten Faktura-Nr.: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                bol = False
            End Try
            ' Fallback: highest FakturenNummer plus one, or 1 when the maximum is NULL because
            ' mRechnung is empty. Requested 1005 already used with maximum 1010 gives 1011.
            If intFakturenNr <= 0 Then
                strCommand = "Select Max(FakturenNummer) From mRechnung"

                Try
                    cmd.Connection = cnn
                    cmd.CommandText = strCommand
                    rst = cmd.ExecuteReader
                    Do While rst.Read()
                        If rst.IsDBNull(0) = True Then
                            intFakturenNr = 1
                        Else
                            intFakturenNr = rst.GetInt32(0) + 1
                        End If
                    Loop
                Catch ex As Exception
                    MsgBox("Fehler beim Einlesen der höchsten Faktura-Nr.: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                    bol = False
                    Exit Function
                End Try
                rst.Close()
                cmd.Dispose()
            End If
            ' Still no positive number means neither query produced one, so the function stops
            ' before writing anything.
            If intFakturenNr <= 0 Then
                MsgBox("Die Faktura konnte nicht erstellt werden!", MsgBoxStyle.Critical, "SIEMI Hinweis")
                bol = False
                Exit Function
            End If
            'Totale der Leistungen berechnen
            If myDatabase = "MSSQL" Then
                ' Reads every listed mRapporte row of the listed projects still at FakturenArt
                ' '0', with its Leistung code and MWST data, oldest first. Rows already stamped by
                ' an earlier Faktura carry FakturenArt '1' and are left out of the totals.
                strCommand = "SELECT mRapporte.RapporteId, mRapporte.AnsatzBetrag, mRapporte.LeistungenFaktor, mRapporte.Anzahl, mProjekte.MWSTBerechnen, mProjekte.WaehrungId, dMWST.MWSTCode, dMWST.Satz, dMWST.VonDatumSatz, dMWST.BisDatumSatz, " &
                    " dMWST.Satz2, dMWST.VonDatumSatz2, dMWST.BisDatumSatz2, dMWST.InklExkl, mLeistungen.LeistungenCode, " &
                    " mRapporte.RapporteDatum" &
                    " FROM mRapporte" &
                    " INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId" &
                    " INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId" &
                    " INNER JOIN dMWST ON mLeistungen.MWSTId = dMWST.MWSTID"
                strCommand = strCommand & " Where mRapporte.RapporteId in (" & strRapporteIdF & ")"
                strCommand = strCommand & " AND mRapporte.ProjekteId in (" & strProjekteIdF & ")"
                strCommand = strCommand & " AND mRapporte.FakturenArt = '0'"
                strCommand = strCommand & " ORDER BY mRapporte.RapporteDatum"
                Try
                    cmd.Connection = cnn
                    cmd.CommandText = strCommand
                    ' Columns are read with typed getters such as GetDouble and GetInt32, so the
                    ' database types must match them; NULLs become 0, an empty string or
                    ' 01.01.1900.
                    rst = cmd.ExecuteReader
                    Do While rst.Read()
                        If rst.IsDBNull(0) = True Then
                            intRapporteId = 0
                        Else
                            intRapporteId = rst.GetValue(0)
                        End If
                        If rst.IsDBNull(1) = True Then
                            dblAnsatzBetrag = 0
                        Else
                            dblAnsatzBetrag = rst.GetDouble(1)
                        End If
                        If rst.IsDBNull(2) = True Then
                            dblFaktor = 0
                        Else
                            dblFaktor = rst.GetDouble(2)
                        End If
                        If rst.IsDBNull(3) = True Then
                            dblAnzahl = 0
                        Else
                            dblAnzahl = rst.GetDouble(3)
                        End If
                        ' Column 6 is dMWST.MWSTCode, so the comparisons with 2, 3, 4, 5 and 8
                        ' below test the code, not the MWSTID key.
                        If rst.IsDBNull(6) = True Then
                            intMWSTIdRechnung = 0
                        Else
                            intMWSTIdRechnung = rst.GetInt32(6)
                        End If
                        If rst.IsDBNull(7) = True Then
                            dblSatz = 0
                        Else
                            dblSatz = rst.GetDouble(7)
                        End If
                        If rst.IsDBNull(8) = True Then
                            dtVonSatz = CDate("01.01.1900")
                        Else
                            dtVonSatz = rst.GetDateTime(8)
                        End If
                        If rst.IsDBNull(9) = True Then
                            dtBisSatz = CDate("01.01.1900")
                        Else
                            dtBisSatz = rst.GetDateTime(9)
                        End If
                        If rst.IsDBNull(10) = True Then
                            dblSatz2 = 0
                        Else
                            dblSatz2 = rst.GetDouble(10)
                        End If
                        If rst.IsDBNull(11) = True Then
                            dtVonSatz2 = CDate("01.01.1900")
                        Else
                            dtVonSatz2 = rst.GetDateTime(11)
                        End If
                        If rst.IsDBNull(12) = True Then
                            dtBisSatz2 = CDate("01.01.1900")
                        Else
                            dtBisSatz2 = rst.GetDateTime(12)
                        End If
                        If rst.IsDBNull(13) = True Then
                            strInklExkl = ""
                        Else
                            strInklExkl = rst.GetString(13)
                        End If
                        If rst.IsDBNull(14) = True Then
                            intLeistungCode = 0
                        Else
                            intLeistungCode = rst.GetInt32(14)
                        End If
                        If rst.IsDBNull(15) = True Then
                            dtRapDatum = CDate("01.01.1900")
                        Else
                            dtRapDatum = rst.GetDateTime(15)
                        End If
                        ' Satz2 replaces Satz when the report date lies inside its window, both
                        ' ends included. With both window dates NULL the window is the single day
                        ' 01.01.1900, so Satz stays.
                        If dtRapDatum >= dtVonSatz2 And dtRapDatum <= dtBisSatz2 Then
                            dblSatz = dblSatz2
                        End If
                        ' A row without a Leistung code aborts the whole Faktura before anything
                        ' is written.
                        If intLeistungCode = 0 Then
                            MsgBox("Kein Leistungscode für RapporteId " & intRapporteId & " gefunden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                            bol = False
                            Exit Function
                        End If
                        Dim dblBetragTmp As Double
                        ' For a billing project that is not Auslaender, tax is computed on a net
                        ' base, and inclusive ("I") amounts are divided by 1 + Satz/100. Anzahl
                        ' 107.7 at Satz 7.7 gives dblBetragTmp 100 and dtAn1 7.7; exclusive Anzahl
                        ' 100 gives the same dtAn1.
                        If bolProjektAuslaender = False Then
                            If strInklExkl = "I" Then
                                dblBetragTmp = dblAnzahl / (1 + dblSatz / 100)
                            Else
                                dblBetragTmp = dblAnzahl
                            End If
                            dtAn1 = (dblBetragTmp * dblSatz) / 100
                            ' Tax is scaled like the amounts below: codes 100000–399999 by Faktor
                            ' and AnsatzBetrag, 400000–699999 and 800000–899999 by Faktor,
                            ' 700000–700400 unscaled; 700200, 700300, 700400 and the 800000 range
                            ' subtract. Code 250000, exclusive Anzahl 8, Satz 7.7, Faktor 1,
                            ' AnsatzBetrag 120 adds 0.616 × 120 = 73.92 to dblMWST1.
                            If intMWSTIdRechnung = 2 Or intMWSTIdRechnung = 4 Then
                                Select Case intLeistungCode
                                    Case 100000 To 399999
                                        dtAn1 = dtAn1 * dblFaktor * dblAnsatzBetrag
                                        dblMWST1 = dblMWST1 + dtAn1
                                    Case 400000 To 699999
                                        dtAn1 = dtAn1 * dblFaktor
                                        dblMWST1 = dblMWST1 + dtAn1
                                    Case 700000
                                        dblMWST1 = dblMWST1 + dtAn1
                                    Case 700100
                                        dblMWST1 = dblMWST1 + dtAn1
                                    Case 700200
                                        dblMWST1 = dblMWST1 - dtAn1
                                    Case 700300
                                        dblMWST1 = dblMWST1 - dtAn1
                                    Case 700400
                                        dblMWST1 = dblMWST1 - dtAn1
                                    Case 800000 To 899999
                                        dtAn1 = dtAn1 * dblFaktor
                                        dblMWST1 = dblMWST1 - dtAn1
                                End Select
                            End If
                            ' Same scaling and signs as above, collected in dblMWST2.
                            If intMWSTIdRechnung = 3 Or intMWSTIdRechnung = 5 Then
                                Select Case intLeistungCode
                                    Case 100000 To 399999
                                        dtAn1 = dtAn1 * dblFaktor * dblAnsatzBetrag
                                        dblMWST2 = dblMWST2 + dtAn1
                                    Case 400000 To 699999
                                        dtAn1 = dtAn1 * dblFaktor
                                        dblMWST2 = dblMWST2 + dtAn1
                                    Case 700000
                                        dblMWST2 = dblMWST2 + dtAn1
                                    Case 700100
                                        dblMWST2 = dblMWST2 + dtAn1
                                    Case 700200
                                        dblMWST2 = dblMWST2 - dtAn1
                                    Case 700300
                                        dblMWST2 = dblMWST2 - dtAn1
                                    Case 700400
                                        dblMWST2 = dblMWST2 - dtAn1
                                    Case 800000 To 899999
                                        dtAn1 = dtAn1 * dblFaktor
                                        dblMWST2 = dblMWST2 - dtAn1
                                End Select
                            End If
                            If intMWSTIdRechnung = 8 Then 'Exkl. MWST 2018 Inland Liechtenstein
                                ' Code 8 adds the scaled net base itself to dblMWST3, not a tax
                                ' amount, with the same signs as the other codes.
                                Select Case intLeistungCode
                                    Case 100000 To 399999
                                        dblMWST3 = dblMWST3 + (dblBetragTmp * dblFaktor * dblAnsatzBetrag)
                                    Case 400000 To 699999
                                        dblMWST3 = dblMWST3 + (dblBetragTmp * dblFaktor)
                                    Case 700000
                                        dblMWST3 = dblMWST3 + dblBetragTmp
                                    Case 700100
                                        dblMWST3 = dblMWST3 + dblBetragTmp
                                    Case 700200
                                        dblMWST3 = dblMWST3 - dblBetragTmp
                                    Case 700300
                                        dblMWST3 = dblMWST3 - dblBetragTmp
                                    Case 700400
                                        dblMWST3 = dblMWST3 - dblBetragTmp
                                    Case 800000 To 899999
                                        dblMWST3 = dblMWST3 - (dblBetragTmp * dblFaktor)
                                End Select
                            End If
                            ' Here dblMitarbeiterRabatt is only the gross-to-net factor: 1/(1 +
                            ' Satz/100) for inclusive rows, else 1; at Satz 7.7 it is about
                            ' 0.9285.
                            If strInklExkl = "I" Then
                                dblMitarbeiterRabatt = 1 / (1 + dblSatz / 100)
                            Else
                                dblMitarbeiterRabatt = 1
                            End If
                        Else
                            ' For an Auslaender billing project no tax is computed: the raw
                            ' Anzahl, scaled by code range, goes into dblMWST3 and the net factor
                            ' stays 1.
                            dblBetragTmp = dblAnzahl
                            Select Case intLeistungCode
                                Case 100000 To 399999
                                    dblMWST3 = dblMWST3 + (dblBetragTmp * dblFaktor * dblAnsatzBetrag)
                                Case 400000 To 699999
                                    dblMWST3 = dblMWST3 + (dblBetragTmp * dblFaktor)
                                Case 700000
                                    dblMWST3 = dblMWST3 + dblBetragTmp
                                Case 700100
                                    dblMWST3 = dblMWST3 + dblBetragTmp
                                Case 700200
                                    dblMWST3 = dblMWST3 - dblBetragTmp
                                Case 700300
                                    dblMWST3 = dblMWST3 - dblBetragTmp
                                Case 700400
                                    dblMWST3 = dblMWST3 - dblBetragTmp
                                Case 800000 To 899999
                                    dblMWST3 = dblMWST3 - (dblBetragTmp * dblFaktor)
                            End Select
                            dblMitarbeiterRabatt = 1
                        End If
                        ' Net amounts per category feed the totals, and dblBetrag sums the row tax
                        ' dtAn1 with the same sign. In the example, code 250000 adds 8 × 1 × 120 =
                        ' 960 to dblHerstellerKosten and 73.92 to dblBetrag. Unlike the tax step,
                        ' 400000–599999 and 600000–699999 go to separate totals.
                        dblBetragNetto = dblAnzahl * dblMitarbeiterRabatt
                        Select Case intLeistungCode
                            Case 100000 To 399999
                                dblHerstellerKosten += (dblBetragNetto * dblFaktor * dblAnsatzBetrag)
                                dblBetrag += dtAn1
                            Case 400000 To 599999
                                dblHerstellerKostenMehr += (dblBetragNetto * dblFaktor)
                                dblBetrag += dtAn1
                            Case 600000 To 699999 'Fremdkosten
                                dblFremdkosten += (dblBetragNetto * dblFaktor)
                                dblBetrag += dtAn1
                            Case 700000 'Spesen
                                ' A manually entered 700000 row suppresses the automatic Spesen
                                ' line; 700300 and 700400 do the same for Rabatt and Skonto.
                                bolSpesenSpezial = True
                                dblSpesen += dblBetragNetto
                                dblBetrag += dtAn1
                            Case 700100
                                dblZuschlag += dblBetragNetto
                                dblBetrag += dtAn1
                            Case 700200
                                dblAbzug += dblBetragNetto
                                dblBetrag += -dtAn1
                            Case 700300 'Rabatt
                                bolRabattSpezial = True
                                dblRabatt += dblBetragNetto
                                dblBetrag += -dtAn1
                            Case 700400 'Skonto
                                bolSkontoSpezial = True
                                dblSkonto += dblBetragNetto
                                dblBetrag += -dtAn1
                            Case 800000 To 899999
                                dblGutschrift += (dblBetragNetto * dblFaktor)
                                dblBetrag += -dtAn1
                        End Select
                    Loop
                    rst.Close()
                Catch ex As Exception
                    ' A read error sets the result to False, but processing goes on with whatever
                    ' was summed so far.
                    MsgBox("Fehler beim Berechnen der Zwischentotale: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                    bol = False
                    Exit Try
                End Try
                cmd.Dispose()
                ' The four cost categories are each passed through fncConvertToDec05 before
                ' adding, and Gutschrift is subtracted.
                dblTotalSAP = fncConvertToDec05(dblHerstellerKosten) + fncConvertToDec05(dblHerstellerKostenMehr) + fncConvertToDec05(dblFremdkosten) - fncConvertToDec05(dblGutschrift)
                'Spesenpauschale berechnen
                Dim bolSpezialTotal As Boolean = False
                ' cmdSpezial serves the Spesen, Rabatt and Skonto lookups in turn on the still
                ' open cnn; each block closes its reader after use.
                Dim cmdSpezial As New SqlCommand
                ' Automatic rows are dated dtBisDatum; that date picks Satz or Satz2 for them and
                ' becomes RapporteDatum of the inserted rows.
                dtRapDatum = dtBisDatum
                ' A Spesen line is added only when the rows had no 700000 entry and
                ' dblHerstellerKosten is not zero. Its percentage is mLeistungen.Faktor of the
                ' Leistung with code 700000; if several rows match, the last one read wins.
                If bolSpesenSpezial = False And Math.Abs(dblHerstellerKosten) > 0 Then
                    strCommand = "SELECT mLeistungen.LeistungenCode, mLeistungen.Faktor, dMWST.Satz, dMWST.VonDatumSatz, dMWST.BisDatumSatz, " &
                        " dMWST.Satz2, dMWST.VonDatumSatz2, dMWST.BisDatumSatz2, dMWST.MWSTCode, dMWST.InklExkl, mLeistungen.LeistungenId, dMWST.MWSTId " &
                        " FROM mLeistungen INNER JOIN dMWST ON dMWST.MWSTId = mLeistungen.MWSTId" &
                        " WHERE mLeistungen.LeistungenCode=700000"
                    Try
                        cmdSpezial.Connection = cnn
                        cmdSpezial.CommandText = strCommand
                        Dim rstSpezial As SqlDataReader
                        rstSpezial = cmdSpezial.ExecuteReader
                        Do While rstSpezial.Read()
                            bolSpezialTotal = True
                            If rstSpezial.IsDBNull(1) = True Then
                                dblFaktorSpezial = 0
                            Else
                                dblFaktorSpezial = rstSpezial.GetDouble(1)
                            End If
                            If rstSpezial.IsDBNull(2) = True Then
                                dblSatz = 0
                            Else
                                dblSatz = rstSpezial.GetDouble(2)
                            End If
                            If rstSpezial.IsDBNull(3) = True Then
                                dtVonSatz = CDate("01.01.1900")
                            Else
                                dtVonSatz = rstSpezial.GetDateTime(3)
                            End If
                            If rstSpezial.IsDBNull(4) = True Then
                                dtBisSatz = CDate("01.01.1900")
                            Else
                                dtBisSatz = rstSpezial.GetDateTime(4)
                            End If
                            If rstSpezial.IsDBNull(5) = True Then
                                dblSatz2 = 0
                            Else
                                dblSatz2 = rstSpezial.GetDouble(5)
                            End If
                            If rstSpezial.IsDBNull(6) = True Then
                                dtVonSatz2 = CDate("01.01.1900")
                            Else
                                dtVonSatz2 = rstSpezial.GetDateTime(6)
                            End If
                            If rstSpezial.IsDBNull(7) = True Then
                                dtBisSatz2 = CDate("01.01.1900")
                            Else
                                dtBisSatz2 = rstSpezial.GetDateTime(7)
                            End If
                            If rstSpezial.IsDBNull(8) = True Then
                                intMWSTId = 0
                            Else
                                intMWSTId = rstSpezial.GetInt32(8)
                            End If
                            If rstSpezial.IsDBNull(9) = True Then
                                chrInklExkl = Nothing
                            Else
                                chrInklExkl = CChar(rstSpezial.GetString(9))
                            End If
                            If rstSpezial.IsDBNull(10) = True Then
                                intLeistungenIdSpezial = 0
                            Else
                                intLeistungenIdSpezial = rstSpezial.GetInt32(10)
                            End If
                            If rstSpezial.IsDBNull(11) = True Then
                                intMWSTIdSpezial = 0
                            Else
                                intMWSTIdSpezial = rstSpezial.GetInt32(11)
                            End If
                            If dtRapDatum >= dtVonSatz2 And dtRapDatum <= dtBisSatz2 Then
                                dblSatz = dblSatz2
                            End If
                        Loop
                        ' Nothing is added unless the Leistung was found with a positive Faktor.
                        ' The amount is dblHerstellerKosten × Faktor / 100 rounded to a multiple
                        ' of 0.05, with exact halves going to even: 960 at Faktor 5 gives 48.00,
                        ' and 12.34 would become 12.35.
                        If bolSpezialTotal = True And dblFaktorSpezial > 0 Then
                            dblSpesenSpezial = dblHerstellerKosten * dblFaktorSpezial / 100
                            dblAnzahlSpezial = Math.Round(dblSpesenSpezial * 20, 0) / 20
                            dblSpesenSpezial = dblAnzahlSpezial
                            ' For inclusive Leistungen dblSpesen becomes the net part (48 / 1.077
                            ' ≈ 44.57); for exclusive ones dblSpesen stays 48 and dblSpesenSpezial
                            ' becomes the gross 51.70.
                            If bolProjektAuslaender = False Then
                                If chrInklExkl = "I" Then
                                    dblSpesen = dblSpesenSpezial / (1 + dblSatz / 100)
                                    dblSpesenSpezial = dblSpesen
                                Else
                                    dblSpesen = dblSpesenSpezial
                                    dblSpesenSpezial = dblSpesen * (1 + dblSatz / 100)
                                End If
                                ' Tax on the net Spesen joins dblMWST1 or dblMWST2 by MWSTCode and
                                ' is added to dblBetrag; code 8 adds dblSpesenSpezial to dblMWST3.
                                If intMWSTId = 2 Or intMWSTId = 4 Then dblMWST1 = dblMWST1 + (dblSatz / 100 * dblSpesen)
                                If intMWSTId = 3 Or intMWSTId = 5 Then dblMWST2 = dblMWST2 + (dblSatz / 100 * dblSpesen)
                                If intMWSTId = 8 Then dblMWST3 = dblMWST3 + dblSpesenSpezial
                                dtAn1 = dblSatz / 100 * dblSpesen
                                dblBetrag = dblBetrag + dtAn1
                            Else
                                ' For an Auslaender billing project the rounded amount is used
                                ' with no tax and goes to dblMWST3.
                                dblSpesen = dblSpesenSpezial
                                dblMWST3 = dblMWST3 + dblSpesenSpezial
                            End If
                            ' The rounded amount is saved as a new mRapporte row on the billing
                            ' project, and its id is appended to strRapporteIdF so the later
                            ' UPDATE stamps it too. This works because the new row has FakturenArt
                            ' '0' and btnOK only calls with the billing project inside
                            ' strProjekteIdF.
                            If Math.Abs(dblAnzahlSpezial) > 0 Then
                                intRapporteIdSpezial = SpezialleistungenSpeichern(dtRapDatum, intProjektRechIdF,
                                                                                   intLeistungenIdSpezial,
                                                                                   dblFaktorSpezial,
                                                                                   dblAnzahlSpezial,
                                                                                   intMWSTIdSpezial)
                                If intRapporteIdSpezial > 0 Then
                                    strRapporteIdF = strRapporteIdF & "," & intRapporteIdSpezial
                                End If
                            End If
                        End If
                        rstSpezial.Close()
                    Catch ex As Exception
                        MsgBox("Fehler beim Lesen der Spesenpauschale: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        bol = False
                        Exit Try
                    End Try
                    cmdSpezial.Dispose()
                End If
                ' Adds the manual or automatic Spesen and the Zuschlag and subtracts Abzug; the
                ' Rabatt percentage applies to this figure.
                dblTotalIAP = dblTotalSAP + fncConvertToDec05(dblSpesen) + fncConvertToDec05(dblZuschlag) - fncConvertToDec05(dblAbzug)
                'Rabatt berechnen
                If bolRabattSpezial = False And Math.Abs(dblTotalIAP) > 0 Then
                    ' The flag must be reset, or a found Spesen Leistung would let the check below
                    ' run with its Faktor when no Rabatt Leistung exists.
                    bolSpezialTotal = False
                    strCommand = "SELECT mLeistungen.LeistungenCode, mLeistungen.Faktor, dMWST.Satz, dMWST.VonDatumSatz, dMWST.BisDatumSatz, " &
                        " dMWST.Satz2, dMWST.VonDatumSatz2, dMWST.BisDatumSatz2, dMWST.MWSTCode, dMWST.InklExkl, mLeistungen.LeistungenId, dMWST.MWSTId " &
                        " FROM mLeistungen INNER JOIN dMWST ON dMWST.MWSTId = mLeistungen.MWSTId" &
                        " WHERE mLeistungen.LeistungenCode=700300"
                    Try
                        cmdSpezial.Connection = cnn
                        cmdSpezial.CommandText = strCommand
                        Dim rstSpezial As SqlDataReader
                        rstSpezial = cmdSpezial.ExecuteReader
                        Do While rstSpezial.Read()
                            bolSpezialTotal = True
                            If rstSpezial.IsDBNull(1) = True Then
                                dblFaktorSpezial = 0
                            Else
                                dblFaktorSpezial = rstSpezial.GetDouble(1)
                            End If
                            If rstSpezial.IsDBNull(2) = True Then
                                dblSatz = 0
                            Else
                                dblSatz = rstSpezial.GetDouble(2)
                            End If
                            If rstSpezial.IsDBNull(3) = True Then
                                dtVonSatz = CDate("01.01.1900")
                            Else
                                dtVonSatz = rstSpezial.GetDateTime(3)
                            End If
                            If rstSpezial.IsDBNull(4) = True Then
                                dtBisSatz = CDate("01.01.1900")
                            Else
                                dtBisSatz = rstSpezial.GetDateTime(4)
                            End If
                            If rstSpezial.IsDBNull(5) = True Then
                                dblSatz2 = 0
                            Else
                                dblSatz2 = rstSpezial.GetDouble(5)
                            End If
                            If rstSpezial.IsDBNull(6) = True Then
                                dtVonSatz2 = CDate("01.01.1900")
                            Else
                                dtVonSatz2 = rstSpezial.GetDateTime(6)
                            End If
                            If rstSpezial.IsDBNull(7) = True Then
                                dtBisSatz2 = CDate("01.01.1900")
                            Else
                                dtBisSatz2 = rstSpezial.GetDateTime(7)
                            End If
                            If rstSpezial.IsDBNull(8) = True Then
                                intMWSTId = 0
                            Else
                                intMWSTId = rstSpezial.GetInt32(8)
                            End If
                            If rstSpezial.IsDBNull(9) = True Then
                                chrInklExkl = Nothing
                            Else
                                chrInklExkl = CChar(rstSpezial.GetString(9))
                            End If
                            If rstSpezial.IsDBNull(10) = True Then
                                intLeistungenIdSpezial = 0
                            Else
                                intLeistungenIdSpezial = rstSpezial.GetInt32(10)
                            End If
                            If rstSpezial.IsDBNull(11) = True Then
                                intMWSTIdSpezial = 0
                            Else
                                intMWSTIdSpezial = rstSpezial.GetInt32(11)
                            End If
                            If dtRapDatum >= dtVonSatz2 And dtRapDatum <= dtBisSatz2 Then
                                dblSatz = dblSatz2
                            End If
                        Loop
                        If bolSpezialTotal = True And dblFaktorSpezial > 0 Then
                            dblRabattSpezial = dblTotalIAP * dblFaktorSpezial / 100
                            dblAnzahlSpezial = Math.Round(dblRabattSpezial * 20, 0) / 20
                            dblRabattSpezial = dblAnzahlSpezial
                            If bolProjektAuslaender = False Then
                                If chrInklExkl = "I" Then
                                    dblRabatt = dblRabattSpezial / (1 + dblSatz / 100)
                                    dblRabattSpezial = dblRabatt
                                Else
                                    dblRabatt = dblRabattSpezial
                                    dblRabattSpezial = dblRabatt * (1 + dblSatz / 100)
                                End If
                                If intMWSTId = 2 Or intMWSTId = 4 Then dblMWST1 = dblMWST1 + -1 * (dblSatz / 100) * dblRabatt
                                If intMWSTId = 3 Or intMWSTId = 5 Then dblMWST2 = dblMWST2 + -1 * (dblSatz / 100) * dblRabatt
                                If intMWSTId = 8 Then dblMWST3 = dblMWST3 - dblRabattSpezial
                                dtAn1 = -1 * (dblSatz / 100) * dblRabatt
                                dblBetrag = dblBetrag + dtAn1
                            Else
                                ' For an Auslaender billing project the rounded Rabatt is taken
                                ' without tax and subtracted from dblMWST3.
                                dblRabatt = dblRabattSpezial
                                dblMWST3 = dblMWST3 - dblRabattSpezial
                            End If
                            If Math.Abs(dblAnzahlSpezial) > 0 Then
                                intRapporteIdSpezial = SpezialleistungenSpeichern(dtRapDatum, intProjektRechIdF,
                                                                                   intLeistungenIdSpezial,
                                                                                   dblFaktorSpezial,
                                                                                   dblAnzahlSpezial,
                                                                                   intMWSTIdSpezial)
                                If intRapporteIdSpezial > 0 Then
                                    strRapporteIdF = strRapporteIdF & "," & intRapporteIdSpezial
                                End If
                            End If
                        End If
                        rstSpezial.Close()
                    Catch ex As Exception
                        MsgBox("Fehler beim Lesen des Rabattes: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        bol = False
                        Exit Try
                    End Try
                    cmdSpezial.Dispose()
                End If
                ' Skonto is computed on this figure, so it is taken after Rabatt.
                dblTotalNachRabatt = dblTotalIAP - fncConvertToDec05(dblRabatt)
                'Skonto berechnen
                If bolSkontoSpezial = False And Math.Abs(dblTotalNachRabatt) > 0 Then
                    bolSpezialTotal = False
                    strCommand = "SELECT mLeistungen.LeistungenCode, mLeistungen.Faktor, dMWST.Satz, dMWST.VonDatumSatz, dMWST.BisDatumSatz, " &
                        " dMWST.Satz2, dMWST.VonDatumSatz2, dMWST.BisDatumSatz2, dMWST.MWSTCode, dMWST.InklExkl, mLeistungen.LeistungenId, dMWST.MWSTId " &
                        " FROM mLeistungen INNER JOIN dMWST ON dMWST.MWSTId = mLeistungen.MWSTId" &
                        " WHERE mLeistungen.LeistungenCode=700400"
                    Try
                        cmdSpezial.Connection = cnn
                        cmdSpezial.CommandText = strCommand
                        Dim rstSpezial As SqlDataReader
                        rstSpezial = cmdSpezial.ExecuteReader
                        Do While rstSpezial.Read()
                            bolSpezialTotal = True
                            If rstSpezial.IsDBNull(1) = True Then
                                dblFaktorSpezial = 0
                            Else
                                dblFaktorSpezial = rstSpezial.GetDouble(1)
                            End If
                            If rstSpezial.IsDBNull(2) = True Then
                                dblSatz = 0
                            Else
                                dblSatz = rstSpezial.GetDouble(2)
                            End If
                            If rstSpezial.IsDBNull(3) = True Then
                                dtVonSatz = CDate("01.01.1900")
                            Else
                                dtVonSatz = rstSpezial.GetDateTime(3)
                            End If
                            If rstSpezial.IsDBNull(4) = True Then
                                dtBisSatz = CDate("01.01.1900")
                            Else
                                dtBisSatz = rstSpezial.GetDateTime(4)
                            End If
                            If rstSpezial.IsDBNull(5) = True Then
                                dblSatz2 = 0
                            Else
                                dblSatz2 = rstSpezial.GetDouble(5)
                            End If
                            If rstSpezial.IsDBNull(6) = True Then
                                dtVonSatz2 = CDate("01.01.1900")
                            Else
                                dtVonSatz2 = rstSpezial.GetDateTime(6)
                            End If
                            If rstSpezial.IsDBNull(7) = True Then
                                dtBisSatz2 = CDate("01.01.1900")
                            Else
                                dtBisSatz2 = rstSpezial.GetDateTime(7)
                            End If
                            If rstSpezial.IsDBNull(8) = True Then
                                intMWSTId = 0
                            Else
                                intMWSTId = rstSpezial.GetInt32(8)
                            End If
                            If rstSpezial.IsDBNull(9) = True Then
                                chrInklExkl = Nothing
                            Else
                                chrInklExkl = CChar(rstSpezial.GetString(9))
                            End If
                            If rstSpezial.IsDBNull(10) = True Then
                                intLeistungenIdSpezial = 0
                            Else
                                intLeistungenIdSpezial = rstSpezial.GetInt32(10)
                            End If
                            If rstSpezial.IsDBNull(11) = True Then
                                intMWSTIdSpezial = 0
                            Else
                                intMWSTIdSpezial = rstSpezial.GetInt32(11)
                            End If
                            If dtRapDatum >= dtVonSatz2 And dtRapDatum <= dtBisSatz2 Then
                                dblSatz = dblSatz2
                            End If
                        Loop
                        If bolSpezialTotal = True And dblFaktorSpezial > 0 Then
                            dblSkontoSpezial = dblTotalNachRabatt * dblFaktorSpezial / 100
                            dblAnzahlSpezial = Math.Round(dblSkontoSpezial * 20, 0) / 20
                            dblSkontoSpezial = dblAnzahlSpezial
                            If bolProjektAuslaender = False Then
                                If chrInklExkl = "I" Then
                                    dblSkonto = dblSkontoSpezial / (1 + dblSatz / 100)
                                    dblSkontoSpezial = dblSkonto
                                Else
                                    dblSkonto = dblSkontoSpezial
                                    dblSkontoSpezial = dblSkonto * (1 + dblSatz / 100)
                                End If
                                If intMWSTId = 2 Or intMWSTId = 4 Then dblMWST1 = dblMWST1 + -1 * (dblSatz / 100) * dblSkonto
                                If intMWSTId = 3 Or intMWSTId = 5 Then dblMWST2 = dblMWST2 + -1 * (dblSatz / 100) * dblSkonto
                                If intMWSTId = 8 Then dblMWST3 = dblMWST3 - dblSkontoSpezial
                                dtAn1 = -1 * (dblSatz / 100) * dblSkonto
                                dblBetrag = dblBetrag + dtAn1
                            Else
                                dblSkonto = dblSkontoSpezial
                                dblMWST3 = dblMWST3 - dblSkontoSpezial
                            End If
                            If Math.Abs(dblAnzahlSpezial) > 0 Then
                                intRapporteIdSpezial = SpezialleistungenSpeichern(dtRapDatum, intProjektRechIdF,
                                                                                   intLeistungenIdSpezial,
                                                                                   dblFaktorSpezial,
                                                                                   dblAnzahlSpezial,
                                                                                   intMWSTIdSpezial)
                                If intRapporteIdSpezial > 0 Then
                                    strRapporteIdF = strRapporteIdF & "," & intRapporteIdSpezial
                                End If
                            End If
                        End If
                        rstSpezial.Close()
                    Catch ex As Exception
                        MsgBox("Fehler beim Lesen des Skontos: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        bol = False
                        Exit Try
                    End Try
                    cmdSpezial.Dispose()
                End If
                ' dblTotal is the net total after Skonto plus the summed tax dblBetrag passed
                ' through fncConvertToDec05. For another currency dblBetragWL is dblTotal ×
                ' dblKursfaktor rounded to 2 decimals (1000 at 0.95 gives 950.00); for the leading
                ' currency it is 0.
                dblTotalNetto = dblTotalNachRabatt - fncConvertToDec05(dblSkonto)
                dblTotal = dblTotalNetto + fncConvertToDec05(dblBetrag)
                If bolKurs = False Then
                    dblBetragWL = Math.Round(dblTotal * dblKursfaktor, 2)
                Else
                    dblBetragWL = 0
                End If
                ' FakturenBetrag receives dblTotal and FakturenBetragFW the converted amount.
                dblBetragFWrund = dblTotal
                dblBetragFW1rund = dblBetragWL
                dtVonDatumFak = dtVonDatum
                dtBisDatumFak = dtBisDatum
                dtFakDatumFak = dtFakDatum

                ' Inserts the Faktura header with FakturenArt '1' and FakturenText "Total
                ' Faktura"; ProjekteId is the billing project, and MWSTB1 to MWSTB3 take the three
                ' accumulators.
                strCommand = "Insert Into mRechnung (FakturenNummer, FakturenDatum, FakturenBetrag, ProjekteId, MWSTB1, MWSTB2, MWSTB3, DatumVon, DatumBis, WaehrungId, FakturenBetragFW, " &
                                    "FakturenArt, UpdatedBy, UpdatedDate, FakturenText, Kommentar)"
                strCommand = strCommand & " Values(@FakturenNummer, @FakturenDatum, @FakturenBetrag, @ProjekteId, @MWSTB1, @MWSTB2, @MWSTB3, @DatumVon, @DatumBis, @WaehrungId, @FakturenBetragFW, " &
                                    "@FakturenArt, @UpdatedBy, @UpdatedDate, @FakturenText, @Kommentar)"
                Try
                    cmd.Connection = cnn
                    cmd.CommandText = strCommand
                    ' Values bind by parameter name; the source column names given to Add matter
                    ' only to a DataAdapter, not to ExecuteNonQuery.
                    cmd.Parameters.Add("@FakturenNummer", SqlDbType.Int, 0, "FakturenNummer").Value = intFakturenNr
                    cmd.Parameters.Add("@FakturenDatum", SqlDbType.DateTime, 0, "FakturenDatum").Value = dtFakDatumFak
                    cmd.Parameters.Add("@FakturenBetrag", SqlDbType.Float, 0, "FakturenBetrag").Value = dblBetragFWrund
                    cmd.Parameters.Add("@ProjekteId", SqlDbType.Int, 0, "ProjekteId").Value = intProjektRechIdF
                    cmd.Parameters.Add("@MWSTB1", SqlDbType.Float, 0, "MWSTB1").Value = dblMWST1
                    cmd.Parameters.Add("@MWSTB2", SqlDbType.Float, 0, "MWSTB2").Value = dblMWST2
                    cmd.Parameters.Add("@MWSTB3", SqlDbType.Float, 0, "MWSTB3").Value = dblMWST3
                    cmd.Parameters.Add("@MWSTB4", SqlDbType.Float, 0, "MWSTB4").Value = 0
                    ' DatumVon and DatumBis are stored as text produced by DatumInTTMMJJ, not as
                    ' date values.
                    cmd.Parameters.Add("@DatumVon", SqlDbType.VarChar, 0, "DatumVon").Value = DatumInTTMMJJ(dtVonDatumFak)
                    cmd.Parameters.Add("@DatumBis", SqlDbType.VarChar, 0, "DatumBis").Value = DatumInTTMMJJ(dtBisDatumFak)
                    cmd.Parameters.Add("@WaehrungId", SqlDbType.Int, 0, "WaehrungId").Value = intProjektWaehrungIdRechnung
                    cmd.Parameters.Add("@FakturenBetragFW", SqlDbType.Float, 0, "FakturenBetragFW").Value = dblBetragFW1rund
                    cmd.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = "1"
                    cmd.Parameters.Add("@Updatedby", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                    cmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strZeit
                    cmd.Parameters.Add("@FakturenText", SqlDbType.VarChar, 50, "FakturenText").Value = "Total Faktura"
                    cmd.Parameters.Add("@Kommentar", SqlDbType.VarChar, 50, "Kommentar").Value = strKommentar
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                Catch ex As Exception
                    ' A failed insert returns False before any mRapporte row is stamped.
                    MsgBox("Fehler beim Schreiben der Rechnung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                    bol = False
                    Exit Function
                End Try
                'Leistungen als fakturiert deklarieren
                strCommand = "Update mRapporte Set "
                ' Stamps every listed row of the listed projects still at FakturenArt '0',
                ' including the appended automatic rows, with number, date, currency and rate;
                ' Completed becomes '1' and SternFak '0'. The FakturenArt filter leaves rows
                ' stamped by an earlier Faktura unchanged.
                strCommand = strCommand & " FakturenNummer = " & intFakturenNr & ","
                strCommand = strCommand & " FakturenDatum = '" & dtFakDatumFak & "',"
                strCommand = strCommand & " FakturenArt= '1',"
                strCommand = strCommand & " WaehrungId = " & intProjektWaehrungIdRechnung & ","
                strCommand = strCommand & " WaehrungFaktor = " & dblKursfaktor & ","
                strCommand = strCommand & " SternFak = '0',"
                strCommand = strCommand & " Completed = '1',"
                strCommand = strCommand & " UpdatedBy = " & gUserId & ","
                strCommand = strCommand & " UpdatedDate = '" & strZeit & "'"
                strCommand = strCommand & " Where RapporteId in (" & strRapporteIdF & ")"
                strCommand = strCommand & " AND ProjekteId in (" & strProjekteIdF & ")"
                strCommand = strCommand & " AND mRapporte.FakturenArt = '0'"
                Try
                    cmd.Connection = cnn
                    cmd.CommandText = strCommand
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Fehler beim Markieren der Leistungen als fakturiert: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                    bol = False
                    Exit Try
                End Try

                'MWST-Ids und zugehörige RapporteIds Tabelle kreieren
                intNext = 0
                ReDim Preserve colRapporteId(intNext)
                ReDim Preserve colMwstId(intNext)
                colRapporteId(0) = 0  'Index bei 0 beginnen
                colMwstId(0) = 0 'Index bei 0 beginnen
                strCommand = "Select mRapporte.RapporteId, dMWST.MWSTId"
                strCommand = strCommand & " From mRapporte Inner Join mLeistungen On mLeistungen.LeistungenId = mRapporte.LeistungenId"
                strCommand = strCommand & " Inner Join dMWST On mLeistungen.MWSTId = dMWST.MWSTId"
                strCommand = strCommand & " where FakturenNummer = " & intFakturenNr
                Try
                    cmd.Connection = cnn
                    cmd.CommandText = strCommand
                    rst = cmd.ExecuteReader
                    ReDim Preserve colRapporteId(0)
                    ReDim Preserve colMwstId(0)
                    Do While rst.Read()
                        If rst.IsDBNull(0) = False Then
                            colRapporteId(intNext) = rst.GetValue(0)
                        End If
                        If rst.IsDBNull(1) = False Then
                            colMwstId(intNext) = rst.GetValue(1)
                        Else
                            colMwstId(intNext) = 1
                        End If
                        intNext = intNext + 1
                        ReDim Preserve colRapporteId(intNext)
                        ReDim Preserve colMwstId(intNext)
                    Loop
                    rst.Close()
                Catch ex As Exception
                End Try
                cmd.Dispose()
                ' Each stamped row gets its Leistung's MWSTId written into mRapporte.MWSTId; a
                ' failing update sets the result to False but the loop goes on.
                For intIndex = 0 To UBound(colRapporteId) - 1
                    intRapporteId = colRapporteId(intIndex)
                    intMWSTId = colMwstId(intIndex)
                    strCommand = "Update mRapporte Set "
                    strCommand = strCommand & " MWSTId = " & intMWSTId
                    strCommand = strCommand & " Where RapporteId = " & intRapporteId

                    Try
                        cmd.Connection = cnn
                        cmd.CommandText = strCommand
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Fehler beim Schreiben der MWST: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        bol = False
                    End Try
                    cmd.Dispose()
                Next
                cmd.Dispose()
                cnn.Close()

            ElseIf myDatabase = "Pervasive" Then

            End If
        ElseIf myDatabase = "Pervasive" Then
        End If

        fncFakturaErstellen = bol

    End Function
    ''' <summary>
    ''' Inserts one automatic mRapporte row for the billing project and returns its RapporteId, or 0
    ''' when the insert or the read-back fails; fncFakturaErstellen appends the id only when it is
    ''' positive.
    ''' </summary>
    Private Function SpezialleistungenSpeichern(dtRapDat As Date, intProjekteId As Integer,
                                                intLeistungenId As Integer,
                                                dblFaktor As Double,
                                                dblAnzahl As Double,
                                                intMWSTId As Integer) As Integer
        Dim intNewId As Integer
        Dim strCommand As String
        Dim intMitarbeiterId As Integer
        Dim intWaehrungId As Integer
        Dim strZeit As String
        ' The row gets the current user's MitarbeiterId, looked up from gKurzz, and the leading
        ' currency; strZeit holds the current date and time as text.
        strZeit = Date.Now
        intMitarbeiterId = MitarbeiterIdLesen(gKurzz)
        intWaehrungId = WaehrungIdLesen(gLeitWaehrung)
        intNewId = 0
        If myDatabase = "MSSQL" Then
            Dim cnn As New SqlConnection
            Dim cmd As New SqlCommand
            Dim rst As SqlDataReader
            cnn.ConnectionString = myConnectionString
            cnn.Open()
            strCommand = "Insert Into mRapporte (RapporteNummer,MitarbeiterId,RapporteDatum,ProjekteId,LeistungenId,LeistungenFlag,LeistungenFaktor,Jahr,Anzahl,WaehrungId,Kommentar,MWSTId,FixSpesen," &
                "FakturenArt,SternFak,SessionId,Completed,UpdatedBy,UpdatedDate)"
            strCommand = strCommand & " Values (@RapporteNummer,@MitarbeiterId,@RapporteDatum,@ProjekteId,@LeistungenId,@LeistungenFlag,@LeistungenFaktor,@Jahr,@Anzahl,@WaehrungId,@Kommentar,@MWSTId,@FixSpesen," &
                "@FakturenArt,@SternFak,@SessionId,@Completed,@UpdatedBy,@UpdatedDate) "
            Try
                cmd.Connection = cnn
                cmd.CommandText = strCommand
                ' Fixed values mark the row: RapporteNummer '1', LeistungenFlag '1', FakturenArt
                ' '0' so the stamping UPDATE afterwards still matches it, SternFak '1' and
                ' Completed 1. Anzahl carries the rounded amount and LeistungenFaktor the
                ' percentage.
                cmd.Parameters.Add("@RapporteNummer", SqlDbType.VarChar, 8, "RapporteNummer").Value = "1"
                cmd.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 8, "MitarbeiterId").Value = intMitarbeiterId
                cmd.Parameters.Add("@RapporteDatum", SqlDbType.DateTime, 0, "RapporteDatum").Value = dtRapDat
                cmd.Parameters.Add("@ProjekteId", SqlDbType.Int, 8, "ProjekteId").Value = intProjekteId
                cmd.Parameters.Add("@LeistungenId", SqlDbType.Int, 8, "intLeistungenId").Value = intLeistungenId
                cmd.Parameters.Add("@LeistungenFlag", SqlDbType.VarChar, 1, "LeistungenFlag").Value = "1"
                cmd.Parameters.Add("@LeistungenFaktor", SqlDbType.Float, 6, "LeistungenFaktor").Value = dblFaktor
                cmd.Parameters.Add("@Jahr", SqlDbType.VarChar, 6, "Jahr").Value = strJahr
                cmd.Parameters.Add("@Anzahl", SqlDbType.Float, 6, "Anzahl").Value = dblAnzahl
                cmd.Parameters.Add("@WaehrungId", SqlDbType.Int, 8, "WaehrungId").Value = intWaehrungId
                cmd.Parameters.Add("@Kommentar", SqlDbType.VarChar, 3000, "Kommentar").Value = ""
                cmd.Parameters.Add("@MWSTId", SqlDbType.Int, 8, "MWSTId").Value = intMWSTId
                cmd.Parameters.Add("@FixSpesen", SqlDbType.VarChar, 1, "FixSpesen").Value = "0"
                cmd.Parameters.Add("@FakturenArt", SqlDbType.VarChar, 1, "FakturenArt").Value = "0"
                cmd.Parameters.Add("@SternFak", SqlDbType.VarChar, 1, "SternFak").Value = "1"
                cmd.Parameters.Add("@SessionId", SqlDbType.VarChar, 100, "SessionId").Value = ""
                cmd.Parameters.Add("@Completed", SqlDbType.Bit, 1, "Completed").Value = 1
                cmd.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                ' UpdatedDate gets strZeit, which the read-back query below compares against.
                cmd.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strZeit
                cmd.ExecuteNonQuery()
                cmd.Dispose()
                ' gRapporteId is cleared after every successful insert.
                gRapporteId = 0
                'RapporteId lesen
                strCommand = "Select RapporteId from mRapporte Where"
                strCommand = strCommand & " RapporteNummer = '1'"
                strCommand = strCommand & " AND MitarbeiterId = " & intMitarbeiterId
                strCommand = strCommand & " AND LeistungenId = " & intLeistungenId
                strCommand = strCommand & " AND ProjekteId = " & intProjekteId
                strCommand = strCommand & " AND RapporteDatum = '" & dtRapDat & "'"
                strCommand = strCommand & " AND UpdatedDate = '" & CDate(strZeit) & "'"
                strCommand = strCommand & " Order by RapporteId Desc"
                cmd.Connection = cnn
                cmd.CommandText = strCommand
                Try
                    rst = cmd.ExecuteReader
                    Do While rst.Read()
                        If rst.IsDBNull(0) = True Then
                            intNewId = 0
                        Else
                            intNewId = rst.GetInt32(0)
                        End If
                    Loop
                    rst.Close()
                    cmd.Dispose()
                Catch ex As Exception
                    ' A failed read-back only shows a message; the inserted row stays and 0 is
                    ' returned.
                    MsgBox("Fehler beim Lesen der RapporteId: " & ex.Message, MsgBoxStyle.Critical, "Fehlermeldung!")
                End Try
            Catch ex As Exception
                MsgBox("Fehler beim Speichern der neuen Leistung: " & ex.Message, MsgBoxStyle.Critical, "Fehlermeldung!")
            End Try
            ' Each call opens and closes its own connection, apart from the one
            ' fncFakturaErstellen keeps open.
            cnn.Close()
        End If
        SpezialleistungenSpeichern = intNewId
    End Function

    Private Sub frmFakturenFakturierenProjekte_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the grid 2 pixels inside Panel1 and splits the status strip 1:4:1 by form width:
        ' at 900 pixels the labels get 145, 580 and 145.
        DataGridProjekte.Width = Panel1.Width - 4
        DataGridProjekte.Height = Panel1.Height - 4
        DataGridProjekte.Location = New Point(2, 2)
        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 6) - 5
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 6 * 4) - 20
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 6) - 5
    End Sub

End Class
