Imports System.Linq
Imports System.Data.SqlClient
Imports ExpTreeLib
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GemBox.Document
Imports CrystalDecisions.CrystalReports.Engine
Imports Symmetric
Imports HashEncryption
Imports DocumentFormat.OpenXml.Wordprocessing
Imports DocumentFormat.OpenXml.ExtendedProperties
Imports INIFileInteropVB
Imports System.Array
Imports DocumentFormat.OpenXml.Drawing
Imports System.Object


Imports System.Windows.Forms
Imports Infragistics.Win.AppStyling.Definitions
Partial Public Class frmFakturenBearbeiten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A line is drawn only when "$" or "£" is the first or second character of strText. It is
    ''' written in column 0 at the tab position of column intTab, which overwrites arrTab(0) and
    ''' arrString(0).
    ''' </summary>
    Public Sub InsertUnterstreichen(strText As String, intTab As Integer) 'Preisanlage oder Total

        'Linie
        If strText.IndexOf("$") > -1 And strText.IndexOf("$") < 2 Then
            ' If no single-line text is set, nothing is written.
            If Not IsNothing(tLinieEinfach) Then
                arrString(0) = tLinieEinfach
                arrTab(0) = arrTab(intTab)
                ZeileSchreibenXML(1, arrString, CDbl(hSchrift), arrTab, arrTabArt, 0, False, False, False, "")

            End If

        ElseIf strText.IndexOf("£") > -1 And strText.IndexOf("£") < 2 Then
            If Not IsNothing(tLinieDoppelt) Then
                arrString(0) = tLinieDoppelt
                arrTab(0) = arrTab(intTab)
                ZeileSchreibenXML(1, arrString, CDbl(hSchrift), arrTab, arrTabArt, 0, False, False, False, "")
            End If
        End If

    End Sub

    Public Function InsertTotal(ByVal dblTotal As Double, ByVal TotalText As String, ByVal Code As String, Optional ByVal GruppenTotal As Boolean = False, Optional ByVal strMWSTTotal As String = "") As Boolean

        'Zeile ausgeben
        'Beschreibung, Code, Preis ausgeben
        Dim i As Integer = 0

        ' Group totals are written only when tInklFr is "1"; otherwise the call writes nothing.
        If GruppenTotal = True AndAlso tInklFr <> "1" Then

        Else

            ClearArrayXML()

            '22.09.2015
            dblTotal = fncConvertToDec05(dblTotal)

            If strMWSTTotal.Length > 0 Then
                Dim dblMwst As Double

                ' Mid is 1-based and starts at position Len(strMWSTTotal), so it includes the
                ' prefix's last character. For example, prefix "MWST " (5) and text "MWST 7.7"
                ' give " 7.7", which is 7.7. A non-numeric slice gives 0.
                If IsNumeric(Mid(TotalText, strMWSTTotal.Length, TotalText.Length - strMWSTTotal.Length + 1)) Then
                    dblMwst = CDbl(Mid(TotalText, strMWSTTotal.Length, TotalText.Length - strMWSTTotal.Length + 1))
                Else
                    dblMwst = 0
                End If


                arrString(i) = strMWSTTotal.Trim

                arrTab(i) = 0

                i = i + 1

                arrString(i) = FormatNumber(dblMwst, 2)

                ' CInt throws if lrandMWST_Total is empty or not numeric. The same applies to
                ' lrandFr and lrandBetrag.
                arrTab(i) = CInt(lrandMWST_Total)
                arrTabArt(i) = 3

                i = i + 1
            Else
                arrString(i) = TotalText

                arrTab(i) = 0

                i = i + 1
            End If

            ' In VB, an empty string equals Nothing, so an empty Code also leaves out the code
            ' column.
            If Code <> Nothing Then
                'Preis einfachste
                arrString(i) = Code

                arrTab(i) = CInt(lrandFr)

                i = i + 1


            End If

            ' The "n" format uses the current culture, with two decimals and group separators.
            arrString(i) = dblTotal.ToString("n")

            arrTab(i) = CInt(lrandBetrag)
            arrTabArt(i) = 3
            i = i + 1

            ' i is the number of columns filled, from 0 upwards.
            ZeileSchreibenXML(i, arrString, CDbl(hSchrift), arrTab, arrTabArt, 0, False, False, False, "") 'Preis Betrag, options Code
        End If

    End Function

    Public Sub InsertSubGroupTotal(ByVal TotalText As String, ByVal dblSubTotal As Double, ByVal Code As String)
        'Gruppentotal ausgeben:  Anzahl Arbeitsschritte           Kategoriesumme   Gruppentotal ohne Code

        'Only get subtotal if there's something in SubTotal
        If tInklFr = "1" Then
            If dblSubTotal <> 0 Then
                If TotalText <> Nothing Then
                    ' Only a "%" in the first three characters is removed, and only its first
                    ' occurrence.
                    If TotalText.IndexOf("%") > -1 And TotalText.IndexOf("%") < 3 Then
                        TotalText = TotalText.Remove(TotalText.IndexOf("%"), 1)
                    End If
                End If

                ' A zero subtotal never produces a line, even when subtotals are switched on.
                If tFakZwischentotale = "1" Then
                    InsertTotal(dblSubTotal, tGruppenTotal & " " & TotalText, Code, True) 'Gruppentotal ausgeben
                End If
            End If
        End If

    End Sub

    Private Sub SetWaehrungFaktor(ByRef FakturenDS As DataSet, ByVal strFakNr As String)
        'Wenn der Kunde mehrere Projekte hal, dann hat er evt verschiedene Währungen 
        Dim cnNameDBConn As New SqlConnection
        Dim cmdSql As New SqlCommand
        Dim drNameDR As SqlDataReader

        ' Each comma-separated entry becomes its own BigInt parameter. For example, "101, 102"
        ' gives @FakNr0 and @FakNr1. An empty entry, which a null list also produces, fails CLng
        ' and ends in the message box.
        Dim arrFakNr() As String = If(strFakNr, "").Split(","c)
        Dim arrFakNrParam(arrFakNr.Length - 1) As String
        For idx As Integer = 0 To arrFakNr.Length - 1
            arrFakNrParam(idx) = "@FakNr" & idx
        Next


        'Abfrage: Alle Kunden die in einem bestimmten range sind und so viele Projekte haben
        '         Aber 2 verschiedene Währunge habe. 
        Dim strsql As String = "Select FakturenNummer from  " _
                                & " (SELECT Distinct mWaehrung.WaehrungId,mRapporte.FakturenNummer " _
                                & " FROM mWaehrung INNER JOIN (mProjekte INNER JOIN mRapporte ON mProjekte.ProjekteId = mRapporte.ProjekteId) ON mWaehrung.WaehrungId = mProjekte.WaehrungId " _
                                & " Where  mRapporte.FakturenNummer in " _
                                & " ( Select T2.FakturenNummer from " _
                                & "      (SELECT DISTINCT mRapporte.projekteId, mRapporte.FakturenNummer " _
                                & "      FROM mProjekte INNER JOIN mRapporte ON (mProjekte.ProjekteId = mRapporte.ProjekteId) " _
                                & "      Where mRapporte.FakturenNummer in (" & String.Join(",", arrFakNrParam) & ") ) AS T2 " _
                                & "   Group by T2.FakturenNummer   Having Count(ProjekteId)>1) ) as T3 " _
                                & " Group by T3.FakturenNummer " _
                                & " Having Count(T3.WaehrungId)>1 "
        ''Every row in the result of this query is an invoice of the given range
        ''whose projects are defined with 2 different currencies

        Try
            ' Only MSSQL is queried. The query keeps invoices that have more than one project and
            ' whose projects use more than one distinct currency.
            If myDatabase = "MSSQL" Then
                cnNameDBConn.ConnectionString = myConnectionString
                'Sql-Connection öffnen
                cnNameDBConn.Open()
                'Von welcher Connection 
                cmdSql.Connection = cnNameDBConn
                'Welche Abfrage 
                cmdSql.CommandText = strsql
                For idx As Integer = 0 To arrFakNr.Length - 1
                    cmdSql.Parameters.Add(arrFakNrParam(idx), System.Data.SqlDbType.BigInt).Value = CLng(arrFakNr(idx).Trim())
                Next

                'Execute Reader nimmt den SQL-Code und geht mit der bestehenden Verbindung an den SQL-Server. 
                'Also nicht das denken das hier irgendwelche lokalen Dateien gelesen werden 
                drNameDR = cmdSql.ExecuteReader()

                'Zeilenweise lesen bis alle Zeilen gelesen wurden.
                'Auf jede Spalte können wir mit dem Spaltenbezeichnung zugreifen
                While drNameDR.Read()
                    'Prüfen ob Feld auf NULL
                    If Not drNameDR.IsDBNull(0) Then

                        'Filtern nach der FakturenNummer der aktuellen Zeile
                        FakturenDS.Tables(0).DefaultView.RowFilter = "FakturenNummer=" & drNameDR("FakturenNummer")
                        'Wert 1 in Spalte WaehrungFaktor abfüllen
                        For i2 As Integer = 0 To FakturenDS.Tables(0).DefaultView.Count - 1
                            ' Changing WaehrungFaktor leaves FakturenNummer as it is, so the
                            ' filtered count stays stable during the loop.
                            FakturenDS.Tables(0).DefaultView.Item(i2)("WaehrungFaktor") = 1
                        Next

                        'Filter zurücksetzen
                        FakturenDS.Tables(0).DefaultView.RowFilter = ""

                    End If

                End While
                'Reader loszlassen
                drNameDR.Close()

            End If

        Catch ex As System.Exception
            ' Errors are only shown; the method returns normally, with factors possibly only
            ' partly set.
            MsgBox(ex.Message)

        End Try

        ' This runs even after an error. Closing a connection that is not open does nothing.
        cnNameDBConn.Close()

    End Sub

    ''' <summary>
    ''' The parameter dblBetrag hides the class field of the same name; the field is not changed.
    ''' </summary>
    Public Sub InsertCurrBetrag(dViewFilter As DataView, i As Integer, CurrencySpace As Integer, BetragSpace As Integer, dblBetrag As Double)
        Dim strCode As String = " "


        ' A null Code still fills the currency column, with a single blank.
        If Not IsDBNull(dViewFilter.Item(i).Row("Code")) Then
            strCode = dViewFilter.Item(i).Row("Code")
        End If

        Dim dblPrice As Double = dblBetrag

        'Preis ausgeben
        arrString(iAnzTab) = strCode

        arrTab(iAnzTab) = CurrencySpace
        arrTabArt(iAnzTab) = 0
        iAnzTab = iAnzTab + 1

        arrString(iAnzTab) = dblBetrag.ToString("n")

        arrTab(iAnzTab) = BetragSpace
        arrTabArt(iAnzTab) = 3
        iAnzTab = iAnzTab + 1

        ZeileSchreibenXML(iAnzTab, arrString, CDbl(hSchrift), arrTab, arrTabArt, 0, False, False, False, "") 'Preis Betrag, options Code

    End Sub

End Class
