''' <summary>
''' Searches the documents below a base folder for text the user types, and lists the files that
''' contain it. The search can be limited to a subfolder named after an address chosen from the
''' database. On load the form fills the address combo for the current firm and shows the stored
''' document path. The search button resets the shared file array and counter, collects file paths
''' recursively through DateienAuflisten and OrdnerSuchen, and reads each file either through Word
''' automation or as plain text. Matches are listed relative to strPfad, and the double-click
''' handler prepends that folder again to open a file.
''' </summary>
Public Class frmAusStaDok
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the full paths collected during a search; each search empties it and DateienAuflisten
    ''' grows it by one slot per file.
    ''' </summary>
    Dim arrDatei(10) As String
    Dim strDateiExits As String
    Dim arrUnqDatei() As String
    Dim strFileName As String
    Dim strFileContent As String
    Dim strPfad As String
    ''' <summary>
    ''' intDateienZähler is the next free index in arrDatei and must be zero before a new collection
    ''' starts, as btnOK_Click ensures.
    ''' </summary>
    Dim i, intDateienZähler As Integer
    Dim strSQL As String
    Private Sub frmAusStaDok_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""

        ' Each status label gets a third of the form width minus 10, e.g. a 900-pixel form gives
        ' 290 per label; Resize repeats this.
        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 3) - 10
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 3) - 10
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 3) - 10

        'Pfad Einlesen
        gstrHauptPfad = ModuleTools.LesenPfadDokumente()
        txtPfadDokumente.Text = gstrHauptPfad

        PopulateVonAdressen()

    End Sub

    Sub PopulateVonAdressen()
        Try
            strSQL = "SELECT Suchschluessel, AdressenId, FirmaId FROM mAdressen WHERE"
            strSQL = strSQL & " FirmaId= @FirmaId"
            strSQL = strSQL & " order by Suchschluessel asc"
            ' Closing first allows the connection string to be reassigned, which is not possible
            ' on an open connection.
            If SqlConnection1.State = ConnectionState.Open Then SqlConnection1.Close()
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            Dim myData = New SqlClient.SqlDataAdapter(strSQL, SqlConnection1)
            myData.SelectCommand.Parameters.AddWithValue("@FirmaId", gFirma)
            Dim ds = New DataSet
            myData.Fill(ds, "mAdressen")
            ' Because the source is a DataSet, display and value members must be qualified with
            ' the table name given to Fill.
            cmbVonAdr.DataSource = ds
            cmbVonAdr.DisplayMember = "mAdressen.Suchschluessel"
            cmbVonAdr.ValueMember = "mAdressen.Suchschluessel"
            SqlConnection1.Close()
        Catch ex As SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Adressen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub

    ''' <summary>
    ''' Walks the tree depth-first: the files of this folder are appended before each subfolder is
    ''' searched, so the files of a subtree stay grouped together.
    ''' </summary>
    Private Sub OrdnerSuchen(ByVal objOrdner As System.IO.DirectoryInfo)
        DateienAuflisten(objOrdner.FullName)

        Dim intOrdner As Integer
        Dim arrUnterordner() As System.IO.DirectoryInfo = objOrdner.GetDirectories()


        If arrUnterordner.GetUpperBound(0) >= 0 Then 'so kann ich die Bedingung entscheiden!!
            For intOrdner = 0 To arrUnterordner.GetUpperBound(0)
                OrdnerSuchen(arrUnterordner(intOrdner))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends the files directly inside strOrdner to arrDatei, starting at intDateienZähler;
    ''' subfolders are left to OrdnerSuchen.
    ''' </summary>
    Public Sub DateienAuflisten(ByVal strOrdner As String)
        Dim objInfo As New System.IO.DirectoryInfo(strOrdner)
        Dim arrDateien() As System.IO.FileInfo = objInfo.GetFiles()
        Dim intDatei As Integer

        For intDatei = 0 To arrDateien.GetUpperBound(0)
            ReDim Preserve arrDatei(intDateienZähler)
            arrDatei(intDateienZähler) = arrDateien(intDatei).FullName
            intDateienZähler += 1
        Next intDatei
    End Sub

    ''' <summary>
    ''' Returns the whole file as text, or an empty string if opening or reading fails, so such
    ''' files simply never match.
    ''' </summary>
    Private Function ReadFileText(ByVal strFileName As String) As String
        Dim strTextDatei As String = ""

        Try
            ' StreamReader Objekt erzeugen.
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(strFileName)
            'Text einlesen
            strTextDatei = sr.ReadToEnd
            'File wieder schliessen
            sr.Close()
        Catch
        End Try
        Return strTextDatei
    End Function

    Private Sub lstDateien_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDateien.DoubleClick
        Try
            ' The list holds paths relative to strPfad, so the same prefix is added back before
            ' the file is opened with its associated program.
            Process.Start(strPfad & CStr(lstDateien.SelectedItem))
        Catch
            MsgBox("Probleme beim öffnen der Datei " & strPfad & CStr(lstDateien.SelectedItem))
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The search text needs at least three characters after trimming; shorter input only shows
        ' a hint.
        If txtSuchText.Text.Trim.Length > 2 Then
            System.Windows.Forms.Cursor.Current = Cursors.AppStarting
            Dim treffer As Integer
            lstDateien.Items.Clear()
            ' Resets the shared collection so files from an earlier search are not searched again;
            ' ReDim to -1 leaves an empty array whose UBound is -1.
            intDateienZähler = 0
            ReDim arrDatei(-1)
            strPfad = (txtPfadDokumente.Text.Trim)
            ' Any address other than "alle" limits the search to the subfolder of that name, e.g.
            ' the base path plus "ABC\".
            If cmbVonAdr.Text <> "alle" And cmbVonAdr.Text.Trim <> "" Then
                strPfad = strPfad & cmbVonAdr.Text.Trim & "\"
            End If

            ' The search runs only when myDatabase equals "MSSQL"; otherwise the handler does
            ' nothing further.
            If myDatabase = "MSSQL" Then
                '************************************************************************** 
                '************************************************************************** 
                '****************************MICROSOFT WORD******************************** 
                '************************************************************************** 
                '************************************************************************** 
                Dim objWordNEU As Object

                Dim objWord As Object
                Dim strFileExt As String
                Dim bolWordGestartet As Boolean
                Dim i As Integer


                Try
                    ' Subfolders are read first, so a missing search folder raises
                    ' DirectoryNotFoundException before any files are collected.
                    Dim arrUnterordner() As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(strPfad).GetDirectories
                    DateienAuflisten(strPfad)

                    ' Alle Unterverzeichnisse durchschauen.
                    For i = 0 To arrUnterordner.Length - 1
                        OrdnerSuchen(arrUnterordner(i))
                    Next

                    For i = 0 To UBound(arrDatei)
                        strFileName = arrDatei(i)
                        Try
                        If strFileName <> "" Then
                            If strFileName.Length > 4 Then
                                ' The last four characters, upper-cased, pick the branch: "a.docx"
                                ' gives "DOCX", "a.doc" gives ".DOC", and "a.txt" gives ".TXT",
                                ' which goes to the plain-text branch. Names of four characters or
                                ' fewer are skipped.
                                strFileExt = strFileName.Substring(strFileName.Length - 4, 4).ToUpper
                                ' Excel files land in this empty branch and are never searched.
                                If strFileExt = ".XLS" Or strFileExt = "XLSX" Then
                                ElseIf strFileExt = ".DOC" Or strFileExt = "DOCX" Then
                                    'gibt es schon ein Word??
                                    bolWordGestartet = False
                                    Try
                                        ' Reuses a running Word if there is one, and creates one
                                        ' only when none is running; the flag records this so that
                                        ' only a self-started instance is quit.
                                        objWordNEU = GetObject(, "Word.Application")
                                    Catch ex As Exception
                                        objWordNEU = CreateObject("Word.Application")
                                        bolWordGestartet = True
                                    End Try

                                    objWord = Nothing
                                    Try
                                        objWord = objWordNEU.Documents().Open(strFileName)
                                        strFileContent = objWord.Range.Text
                                    Finally
                                        If objWord IsNot Nothing Then objWord.Close()
                                        If bolWordGestartet Then objWordNEU.Quit()
                                    End Try

                                    ' Both sides are upper-cased, so the match ignores case; the
                                    ' search text is compared as typed, without trimming.
                                    strFileContent = strFileContent.ToUpper
                                    If InStr(strFileContent, txtSuchText.Text.ToUpper) > 0 Then
                                        'Text gefunden
                                        lstDateien.Items.Add(Microsoft.VisualBasic.Right(arrDatei(i), arrDatei(i).Length - strPfad.Length))
                                        treffer = treffer + 1
                                    End If

                                Else
                                    ' Files with any other extension are read as raw text, so a
                                    ' binary format matches only if the text appears literally in
                                    ' its bytes.
                                    strFileContent = UCase(ReadFileText(strFileName))

                                    strFileContent = strFileContent.ToUpper
                                    If InStr(strFileContent, txtSuchText.Text.ToUpper) > 0 Then
                                        'Text gefunden
                                        lstDateien.Items.Add(Microsoft.VisualBasic.Right(arrDatei(i), arrDatei(i).Length - strPfad.Length))
                                        treffer = treffer + 1
                                    End If

                                End If
                            End If
                        End If
                        Catch exDatei As Exception
                            MsgBox("Fehler beim Durchsuchen der Datei " & strFileName & ": " & exDatei.Message)
                        End Try
                    Next
                    arrUnterordner = Nothing

                    Dim bolTempSort As Boolean = lstDateien.Sorted
                    bolTempSort.ToString()
                    ' Picks the wording by count: 0 gives the "none" message, 1 gives "1 Eintrag
                    ' gefunden", and 5 gives "5 Einträge gefunden".
                    If treffer = 0 Then
                        ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
                    ElseIf treffer > 1 Then
                        ToolStripStatusLabel2.Text = treffer & " Einträge gefunden"
                    Else
                        ToolStripStatusLabel2.Text = treffer & " Eintrag gefunden"
                    End If

                    Exit Sub
                Catch ex As System.IO.DirectoryNotFoundException
                    MsgBox("Das ausgewählte Verzeichnis ist nicht vorhanden!")
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        Else
            MsgBox("Bitte Suchbegriff mit mindestens 3 Zeichen eingeben!")
        End If
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub frmAusStaDok_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 3) - 10
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 3) - 10
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 3) - 10
    End Sub

    ''' <summary>
    ''' Empty text clears the selection, and text that matches no entry is rejected with focus
    ''' returned to the combo; otherwise the text is set to the selected entry's display text.
    ''' </summary>
    Private Sub cmbVonAdr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonAdr.Leave
        If cmbVonAdr.Text = "" Then
            cmbVonAdr.SelectedIndex = -1
        ElseIf cmbVonAdr.SelectedIndex < 0 Then
            MsgBox("Adresse nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            cmbVonAdr.Focus()
        Else
            cmbVonAdr.Text = cmbVonAdr.Items(cmbVonAdr.SelectedIndex).DisplayText
            cmbVonAdr.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Selects the whole content when any of the three controls enters edit mode, so typing
    ''' replaces it.
    ''' </summary>
    Private Sub on_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonAdr.AfterEnterEditMode, txtPfadDokumente.AfterEnterEditMode, txtSuchText.AfterEnterEditMode
        sender.selectAll()
    End Sub


End Class
