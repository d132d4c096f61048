' Handles the attachment of the selected entry (intPendenzenListeId), syncs a project-number
' search combo and shows context help. Both attachment buttons look up the current attachment with
' AnhangDatenLesen, split its "name;id" result, and read the stored file into the user's Temp
' folder with SqlBlobRead. btnAnhangNeu_Click may then delete the old rows in mAnhang and
' mAnhangDaten and pass a newly chosen file to SqlBlobWrite, either as a replacement or, for PDFs,
' joined with the old file. Both buttons need a non-zero intPendenzenListeId and stop with a
' message otherwise.
Imports System.IO
Imports System.Data.SqlClient
Imports GemBox
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

#Region " Anhang "

    ''' <summary>
    ''' When an attachment exists there are three paths. Yes to the first question replaces it. Yes
    ''' to the second appends to it, for PDFs only. No to both only offers to open it. With no
    ''' attachment the code goes straight to the file dialog.
    ''' </summary>
    Private Sub btnAnhangNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnhangNeu.Click

        Dim fdlAnhang As New OpenFileDialog
        Dim strVerzeichnis, strErgebnis As String
        Dim stTeile As String()
        Dim strAnhangDatei As String = ""
        Dim strDateiName As String = ""
        Dim intAnhangDatenId As Integer = 0
        Dim blnOpenFile As Boolean = True
        Dim strSQLupdate As String
        Dim SQLConnection As New SqlConnection
        Dim SQLcommand As New SqlCommand

        If intPendenzenListeId = 0 Then
            MsgBox("Bitte zuerst eine Pendenz wählen!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "NORRATIA")
            Exit Sub
        End If

        strErgebnis = AnhangDatenLesen(intPendenzenListeId, "P")

        ' A lookup result of three characters or fewer counts as no attachment, so strSQLupdate
        ' stays unassigned and blnOpenFile stays True.
        If strErgebnis.Trim.Length > 3 Then

            ' The first part is the stored file name and the second the AnhangDatenId:
            ' "Plan.pdf;17" gives "Plan.pdf" and 17, and implicit conversion turns the 17 into an
            ' Integer.
            stTeile = Split(strErgebnis, ";")
            If stTeile.Length > 0 Then
                strAnhangDatei = stTeile(0)
                intAnhangDatenId = stTeile(1)
            End If

            If MsgBox("Als Anhang wurde die Datei " & strAnhangDatei & " eingelesen." & vbCr & _
                    "Soll dieser Anhang ersetzt werden?", MsgBoxStyle.YesNo, "NORRATIA") = MsgBoxResult.Yes Then

                ' Both statements run as one batch once a file has been chosen below. A failure
                ' only shows its message, and the chosen replacement is still written.
                strSQLupdate = "DELETE FROM mAnhang Where AnhangDatenId = " & intAnhangDatenId & " "
                strSQLupdate = strSQLupdate & "DELETE FROM mAnhangDaten Where AnhangDatenId = " & intAnhangDatenId

            ElseIf MsgBox("Soll dieser Anhang an die Datei " & strAnhangDatei & " angefügt werden?" & vbCr & _
                    "Bitte beachten, dass nur PDF-Dateien zusammengefügt werden können.", MsgBoxStyle.YesNo, "NORRATIA") = MsgBoxResult.Yes Then

                ' Mid starting at Length-2 for three characters takes the last three characters:
                ' "Plan.pdf" has length 8, so Mid starts at 6 and yields "pdf", and ToUpper makes
                ' the match case-insensitive.
                If Mid(strAnhangDatei, strAnhangDatei.Length - 2, 3).ToUpper = ("PDF") Then

                    ' The old file goes to <user data path>Temp\<stored name>. A non-empty
                    ' strDateiName is what later makes SqlBlobWrite and the open step join files
                    ' instead of doing a plain upload.
                    strDateiName = GetUserDataPath()
                    strDateiName = strDateiName & "Temp\" & strAnhangDatei

                    If intAnhangDatenId > 0 Then
                        ' The open-only branches pass True as the third argument, while this read
                        ' passes False.
                        SqlBlobRead(intAnhangDatenId, strDateiName, False)
                    End If

                    strSQLupdate = "DELETE FROM mAnhang Where AnhangDatenId = " & intAnhangDatenId & " "
                    strSQLupdate = strSQLupdate & "DELETE FROM mAnhangDaten Where AnhangDatenId = " & intAnhangDatenId

                Else
                    MsgBox("Es können nur PDF-Dateien zusammengefügt werden!", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "NORRATIA")
                    ' Clearing blnOpenFile skips the dialog, so nothing is deleted or written.
                    blnOpenFile = False
                End If

            Else
                If MsgBox("Anhang " & strAnhangDatei & " öffnen?", MsgBoxStyle.YesNo, "NORRATIA") = MsgBoxResult.Yes Then
                    strDateiName = GetUserDataPath()
                    strDateiName = strDateiName & "Temp\" & strAnhangDatei

                    If intAnhangDatenId > 0 Then
                        SqlBlobRead(intAnhangDatenId, strDateiName, True)
                    End If
                End If

                ' Declining both replace and append never uploads, whether or not the file was
                ' opened.
                blnOpenFile = False
            End If

        End If

        If blnOpenFile = True Then

            ' The dialog has no filter, only a default extension, so any existing file can be
            ' picked; the extension check further down rejects non-PDFs.
            strVerzeichnis = System.IO.Path.GetTempPath()
            With fdlAnhang
                .CheckFileExists = True
                .DefaultExt = "PDF"
                .InitialDirectory = strVerzeichnis & "\"
                .Multiselect = False

                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                    ' The old attachment is deleted only now, so a cancelled dialog keeps it.
                    If strSQLupdate <> "" Then
                        ' Reached only when a delete batch was built. An unassigned strSQLupdate
                        ' is Nothing, which VB compares equal to "", so a first upload skips this
                        ' block.
                        Try
                            SQLConnection.ConnectionString = myConnectionString
                            SQLConnection.Open()

                            SQLcommand.Connection = SQLConnection
                            SQLcommand.CommandText = strSQLupdate
                            SQLcommand.ExecuteNonQuery()

                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "NORRATIA")
                        End Try
                        ' Dispose and Close run after the Try whether or not the command failed,
                        ' so the connection is released on both paths.
                        SQLcommand.Dispose()
                        SQLConnection.Close()
                    End If

                    strAnhangDatei = .FileName

                    ' Same last-three-characters test as above, now applied to the full path
                    ' chosen in the dialog.
                    If Mid(strAnhangDatei, strAnhangDatei.Length - 2, 3).ToUpper = ("PDF") Then

                        If System.IO.File.Exists(strAnhangDatei) Then

                            ' An empty strDateiName means a plain new upload. A non-empty one
                            ' means the old PDF was read to that path to be joined with the chosen
                            ' file, and the result opens from Temp\Pendenz_<id>.pdf instead (id 42
                            ' gives Pendenz_42.pdf), the name SqlBlobWrite gives it.
                            If SqlBlobWrite(strAnhangDatei, intPendenzenListeId, strDateiName, "P") Then
                                If strDateiName.Trim.Length > 0 Then
                                    strAnhangDatei = GetUserDataPath()
                                    strAnhangDatei = strAnhangDatei & "Temp\" & "Pendenz" & "_" & intPendenzenListeId & ".pdf"
                                End If
                                ' Process.Start opens the file with the program the shell
                                ' associates with its extension.
                                Call Process.Start(strAnhangDatei)
                            End If

                        End If

                    Else
                        MsgBox("Es können nur PDF-Dateien zusammengefügt werden!", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "NORRATIA")
                    End If

                End If

            End With

        End If

    End Sub

    ''' <summary>
    ''' Only opens the existing attachment; it never uploads or deletes.
    ''' </summary>
    Private Sub btnAnhang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnhang.Click

        Dim strAnhangDatei As String = ""
        Dim strErgebnis As String = ""
        Dim strDateiName As String = ""
        Dim intAnhangDatenId As Integer

        If intPendenzenListeId = 0 Then
            MsgBox("Bitte zuerst eine Pendenz wählen!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "NORRATIA")
            Exit Sub
        End If

        strErgebnis = AnhangDatenLesen(intPendenzenListeId, "P")

        ' Unlike btnAnhangNeu_Click, any non-blank lookup result is split here.
        If strErgebnis.Trim.Length > 0 Then
            Dim stTeile As String() = Split(strErgebnis, ";")
            strAnhangDatei = stTeile(0)
            intAnhangDatenId = stTeile(1)
        End If

        ' The fallback name is used only for the temp file when the lookup gave a blank name but a
        ' positive id. With no lookup result the id stays 0 and the message below is shown
        ' instead.
        If strAnhangDatei.Trim.Length = 0 Then
            strAnhangDatei = "DateiNeu.PDF"
        End If

        If intAnhangDatenId > 0 Then
            strDateiName = GetUserDataPath()
            strDateiName = strDateiName & "Temp\" & strAnhangDatei
            SqlBlobRead(intAnhangDatenId, strDateiName, True)
        Else
            MsgBox("Kein Anhang zur Pendenz " & intPendenzenListeId & " vorhanden!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "NORRATIA")
        End If

    End Sub

#End Region

#Region " setProjekteNummerSucheItem "

    ''' <summary>
    ''' Both combos' items carry a DataValue, and the code combo's selected value is the key
    ''' searched for among the number combo's items.
    ''' </summary>
    Private Sub setProjekteNummerSucheItem()

        Dim intProjektNummer As Integer
        Dim i As Integer

        '---------------------------------------------------------------
        'Beschreibung: setzt die aktuelle ProjektNummer
        '---------------------------------------------------------------

        If IsNumeric(Me.cmbProjektCodeSuche.SelectedItem.DataValue) Then

            intProjektNummer = Me.cmbProjektCodeSuche.SelectedItem.DataValue

            i = 0
            ' Linear scan from index 0: a selected code with DataValue 17 stops at the first
            ' number item whose DataValue is 17.
            While Me.cmbProjektNummerSuche.Items(i).DataValue <> intProjektNummer
                i += 1
            End While
            Me.cmbProjektNummerSuche.SelectedItem = Me.cmbProjektNummerSuche.Items(i)

        Else
            ' A non-numeric DataValue in the code combo selects the first number item.
            Me.cmbProjektNummerSuche.SelectedItem = Me.cmbProjektNummerSuche.Items(0)
        End If

    End Sub

#End Region

#Region " F1-Hilfe "

    ''' <summary>
    ''' The help topic follows the active tab. Tabs 0, 1 and 2 map to the Mitarbeiter, Projekt and
    ''' Abteilung topics, and any other index falls back to the Mitarbeiter topic.
    ''' </summary>
    Private Sub Hilfe(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested

        Dim helpfile As String

        If Me.TabControl1.SelectedIndex = 0 Then
            helpfile = "frmRapportePendenzenListeMitarbeiter.htm"
        ElseIf Me.TabControl1.SelectedIndex = 1 Then
            helpfile = "frmRapportePendenzenListeProjekt.htm"
        ElseIf Me.TabControl1.SelectedIndex = 2 Then
            helpfile = "frmRapportePendenzenListeAbteilung.htm"
        Else
            helpfile = "frmRapportePendenzenListeMitarbeiter.htm"
        End If

        ' The topic is opened from the file named in HilfeDatei, with mdiNORRATIA as the parent
        ' window.
        Help.ShowHelp(mdiNORRATIA, HilfeDatei, HelpNavigator.Topic, helpfile)

    End Sub

#End Region

End Class
