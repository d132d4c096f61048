' Writes one line of a tabbed layout as a Word paragraph through the Open XML SDK and appends it
' to the shared body held in _WordBody. Up to eight columns of text arrive in arrText, each with a
' tab position in arrTab and an alignment code in arrTabArt. The method first builds one paragraph
' properties block holding optional top or bottom borders and all tab stops. It then writes one
' run per column, each with its own run properties, an optional tab character and the text. Marker
' characters at the start of a column text switch on bold, another font, or a single or double
' underline, and are stripped before output. After the call, _WordPara and _WordRun point at the
' new paragraph and its last run, and intZNr has grown by one.
Imports IXRERA.modFunktionen
Imports INIFile
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing
Imports DocumentFormat.OpenXml.ExtendedProperties
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Office2010
Imports System.Linq
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Security.Cryptography

Partial Public Class frmFakturenBearbeiten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Callers must pass arrText, arrTab and arrTabArt with at least intAnz entries. Column indexes
    ''' above 7 match no Select Case branch, so such columns get no tab stop and no run properties,
    ''' though their tab character and text are still written. A marker counts only at position 0 or
    ''' 1 of a column text, and only its first occurrence is removed; for example "%Total" prints
    ''' "Total" in bold. The function always returns True.
    ''' </summary>
    Function ZeileSchreibenXML(ByVal intAnz As Integer, ByVal arrText() As String, ByVal intSize As Double, ByVal arrTab() As Integer, ByVal arrTabArt() As Integer,
                            Optional ByVal intULang As Integer = 0, Optional ByVal bolFettUe As Boolean = False, Optional ByVal bolDezimal As Boolean = False,
                            Optional bolItalic As Boolean = False, Optional strTB As String = "") As Boolean
        'intULang: Underline bis Laenge
        Dim intB As Integer
        ' Both flags start False. Once any column sets one, it stays set for the remaining columns
        ' of this call, and the underline it triggers is drawn on column intAnz - 2 only.
        Dim lo_bolLinieEinfach, lo_bolLinieDoppelt As Boolean
        lo_bolLinieEinfach = False
        lo_bolLinieDoppelt = False

        ' Each column gets its own TabStop. Any column whose arrTab value is above zero adds its
        ' stop to the single Tabs block in Props.
        Dim Tab0 As New Wordprocessing.TabStop()
        Dim Tab1 As New Wordprocessing.TabStop()
        Dim Tab2 As New Wordprocessing.TabStop()
        Dim Tab3 As New Wordprocessing.TabStop()
        Dim Tab4 As New Wordprocessing.TabStop()
        Dim Tab5 As New Wordprocessing.TabStop()
        Dim Tab6 As New Wordprocessing.TabStop()
        Dim Tab7 As New Wordprocessing.TabStop()
        Dim Tabs0 As New Tabs()
        Dim Tabs1 As New Tabs()
        Dim Tabs2 As New Tabs()
        Dim Tabs3 As New Tabs()
        Dim Tabs4 As New Tabs()
        Dim Tabs5 As New Tabs()
        Dim Tabs6 As New Tabs()
        Dim Tabs7 As New Tabs()
        Dim Props As New ParagraphProperties()
        Dim bold0 As New Bold()
        Dim Italic0 As New Italic()
        Dim Italic1 As New Italic()
        Dim Italic2 As New Italic()
        Dim Italic3 As New Italic()
        Dim Italic4 As New Italic()
        Dim Italic5 As New Italic()
        Dim Italic6 As New Italic()
        Dim Italic7 As New Italic()
        Dim Underline0 As New Underline()
        Dim Underline1 As New Underline()
        Dim R0 As New RunProperties()
        Dim R1 As New RunProperties()
        Dim R2 As New RunProperties()
        Dim R3 As New RunProperties()
        Dim R4 As New RunProperties()
        Dim R5 As New RunProperties()
        Dim R6 As New RunProperties()
        Dim R7 As New RunProperties()
        Dim fnt0 As New FontSize()
        Dim fnt1 As New FontSize()
        Dim fnt2 As New FontSize()
        Dim fnt3 As New FontSize()
        Dim fnt4 As New FontSize()
        Dim fnt5 As New FontSize()
        Dim fnt6 As New FontSize()
        Dim fnt7 As New FontSize()
        Dim lauf0 As New RunFonts()
        Dim bolFS As Boolean = False

        Dim PBorder As New ParagraphBorders()
        Dim PBorderBottom As New BottomBorder()
        Dim PBorderTop As New TopBorder()

        ' With strTB "t" only a top line is drawn, with "b" only a bottom line, and with any other
        ' non-empty value both lines.
        If strTB.Length > 0 Then
            PBorderBottom.Val = BorderValues.Single
            PBorderTop.Val = BorderValues.Single
            If strTB = "t" Then
                PBorder.Append(PBorderTop)
            ElseIf strTB = "b" Then
                PBorder.Append(PBorderBottom)
            Else
                PBorder.Append(PBorderTop)
                PBorder.Append(PBorderBottom)
            End If
            Props.Append(PBorder)
        End If

        ' This pre-scan picks the font size and face for the whole line before any marker is
        ' removed. Because the texts are still raw here, an "@" pushed to index 2 by other
        ' markers, as in "%$@x", is not seen by this loop, although the later loop still strips
        ' it.
        For intB = 0 To intAnz - 1
            If arrText(intB) <> Nothing Then
                If arrText(intB).Trim.Length > 0 Then
                    If arrText(intB).IndexOf("@") > -1 AndAlso arrText(intB).IndexOf("@") < 2 Then
                        bolFS = True
                    End If
                End If
            End If
        Next

        If bolFS Then
            intSize = CDbl(hSchriftF)
        End If

        ' FontSize in Open XML counts half-points, so a size of 9 is written as "18" and 10.5 as
        ' "21".
        fnt0.Val = CStr(intSize * 2)
        fnt1.Val = CStr(intSize * 2)
        fnt2.Val = CStr(intSize * 2)
        fnt3.Val = CStr(intSize * 2)
        fnt4.Val = CStr(intSize * 2)
        fnt5.Val = CStr(intSize * 2)
        fnt6.Val = CStr(intSize * 2)
        fnt7.Val = CStr(intSize * 2)

        R0.Append(fnt0)
        R1.Append(fnt1)
        R2.Append(fnt2)
        R3.Append(fnt3)
        R4.Append(fnt4)
        R5.Append(fnt5)
        R6.Append(fnt6)
        R7.Append(fnt7)

        ' Each RunProperties object gets its own Italic instance because an Open XML element can
        ' have only one parent.
        If bolItalic = True Then
            R0.Append(Italic0)
            R1.Append(Italic1)
            R2.Append(Italic2)
            R3.Append(Italic3)
            R4.Append(Italic4)
            R5.Append(Italic5)
            R6.Append(Italic6)
            R7.Append(Italic7)
        End If

        Underline0.Val = UnderlineValues.Single
        Underline1.Val = UnderlineValues.Double

        ' The font face is added to R0 only, so column 0 is the only run with an explicit font.
        ' The other columns use whatever font the paragraph or document provides.
        If bolFS = True Then
            lauf0.Ascii = oSchriftF
            lauf0.HighAnsi = oSchriftF
            R0.Append(lauf0)
        Else
            lauf0.Ascii = oSchrift
            lauf0.HighAnsi = oSchrift
            R0.Append(lauf0)
        End If

        ' Each stop position is arrTab times kFakTab, rounded up; a product of 283.2, for example,
        ' puts the stop at 284. An arrTabArt value of 3 gives a decimal stop, 2 a right-aligned
        ' stop, and any other value a left stop. Columns whose arrTab is zero or negative get no
        ' stop.
        For intB = 0 To intAnz - 1
            If arrTab(intB) > 0 Then
                Select Case intB
                    Case 0
                        Tab0.Position = CInt(System.Math.Ceiling(arrTab(intB) * kFakTab))
                        Tab0.Leader = TabStopLeaderCharValues.None
                        If arrTabArt(intB) = 3 Then
                            Tab0.Val = TabStopValues.Decimal
                        ElseIf arrTabArt(intB) = 2 Then
                            Tab0.Val = TabStopValues.Right
                        Else
                            Tab0.Val = TabStopValues.Left
                        End If
                        Tabs0.Append(Tab0)
                        ' The Parent test inserts Tabs0 into Props only once, for the first column
                        ' that has a stop, however many columns add stops after it.
                        If Tabs0.Parent Is Nothing Then Props.Append(Tabs0)
                    Case 1
                        Tab1.Position = CInt(System.Math.Ceiling(arrTab(intB) * kFakTab))
                        If arrTabArt(intB) = 3 Then
                            Tab1.Val = TabStopValues.Decimal
                        ElseIf arrTabArt(intB) = 2 Then
                            Tab1.Val = TabStopValues.Right
                        Else
                            Tab1.Val = TabStopValues.Left
                        End If
                        Tabs0.Append(Tab1)
                        If Tabs0.Parent Is Nothing Then Props.Append(Tabs0)
                    Case 2
                        Tab2.Position = CInt(System.Math.Ceiling(arrTab(intB) * kFakTab))
                        If arrTabArt(intB) = 3 Then
                            Tab2.Val = TabStopValues.Decimal
                        ElseIf arrTabArt(intB) = 2 Then
                            Tab2.Val = TabStopValues.Right
                        Else
                            Tab2.Val = TabStopValues.Left
                        End If
                        Tabs0.Append(Tab2)
                        If Tabs0.Parent Is Nothing Then Props.Append(Tabs0)
                    Case 3
                        Tab3.Position = CInt(System.Math.Ceiling(arrTab(intB) * kFakTab))
                        If arrTabArt(intB) = 3 Then
                            Tab3.Val = TabStopValues.Decimal
                        ElseIf arrTabArt(intB) = 2 Then
                            Tab3.Val = TabStopValues.Right
                        Else
                            Tab3.Val = TabStopValues.Left
                        End If
                        Tabs0.Append(Tab3)
                        If Tabs0.Parent Is Nothing Then Props.Append(Tabs0)
                    Case 4
                        Tab4.Position = CInt(System.Math.Ceiling(arrTab(intB) * kFakTab))
                        If arrTabArt(intB) = 3 Then
                            Tab4.Val = TabStopValues.Decimal
                        ElseIf arrTabArt(intB) = 2 Then
                            Tab4.Val = TabStopValues.Right
                        Else
                            Tab4.Val = TabStopValues.Left
                        End If
                        Tabs0.Append(Tab4)
                        If Tabs0.Parent Is Nothing Then Props.Append(Tabs0)
                    Case 5
                        Tab5.Position = CInt(System.Math.Ceiling(arrTab(intB) * kFakTab))
                        If arrTabArt(intB) = 3 Then
                            Tab5.Val = TabStopValues.Decimal
                        ElseIf arrTabArt(intB) = 2 Then
                            Tab5.Val = TabStopValues.Right
                        Else
                            Tab5.Val = TabStopValues.Left
                        End If
                        Tabs0.Append(Tab5)
                        If Tabs0.Parent Is Nothing Then Props.Append(Tabs0)
                    Case 6
                        Tab6.Position = CInt(System.Math.Ceiling(arrTab(intB) * kFakTab))
                        If arrTabArt(intB) = 3 Then
                            Tab6.Val = TabStopValues.Decimal
                        ElseIf arrTabArt(intB) = 2 Then
                            Tab6.Val = TabStopValues.Right
                        Else
                            Tab6.Val = TabStopValues.Left
                        End If
                        Tabs0.Append(Tab6)
                        If Tabs0.Parent Is Nothing Then Props.Append(Tabs0)
                    Case 7
                        Tab7.Position = CInt(System.Math.Ceiling(arrTab(intB) * kFakTab))
                        If arrTabArt(intB) = 3 Then
                            Tab7.Val = TabStopValues.Decimal
                        ElseIf arrTabArt(intB) = 2 Then
                            Tab7.Val = TabStopValues.Right
                        Else
                            Tab7.Val = TabStopValues.Left
                        End If
                        Tabs0.Append(Tab7)
                        If Tabs0.Parent Is Nothing Then Props.Append(Tabs0)
                End Select
                'Im nächsten Durchgang Tabulator und Zeichenformat prüfen
            End If
        Next
        ' Props is complete before it is attached. The paragraph goes to the end of the shared
        ' body, so lines appear in the order of the calls.
        _WordPara = _WordBody.AppendChild(Of Paragraph)(New Paragraph())
        _WordPara.Append(Props)

        ' Each column of the line goes into its own run, starting with this one.
        _WordRun = _WordPara.AppendChild(Of Run)(New Run())

        For intB = 0 To intAnz - 1
            'Formatprüfung Text
            'Bold
            If arrText(intB) IsNot Nothing Then
                If arrText(intB).Trim.Length > 0 Then
                    ' A "%" marker makes this column bold. The Bold element is cloned for each use
                    ' because one element cannot be appended to two run property objects.
                    If arrText(intB).IndexOf("%") > -1 AndAlso arrText(intB).IndexOf("%") < 2 Then
                        arrText(intB) = arrText(intB).Remove(arrText(intB).IndexOf("%"), 1)
                        Select Case intB
                            Case 0
                                R0.Append(bold0.CloneNode(True))
                            Case 1
                                R1.Append(bold0.CloneNode(True))
                            Case 2
                                R2.Append(bold0.CloneNode(True))
                            Case 3
                                R3.Append(bold0.CloneNode(True))
                            Case 4
                                R4.Append(bold0.CloneNode(True))
                            Case 5
                                R5.Append(bold0.CloneNode(True))
                            Case 6
                                R6.Append(bold0.CloneNode(True))
                            Case 7
                                R7.Append(bold0.CloneNode(True))
                        End Select
                    End If
                    'TrennZS Start einfach
                    If arrText(intB).IndexOf("$") > -1 AndAlso arrText(intB).IndexOf("$") < 2 Then
                        arrText(intB) = arrText(intB).Remove(arrText(intB).IndexOf("$"), 1)
                        If tLinieEinfach IsNot Nothing Then
                            If tLinieEinfach.Trim.Length = 0 Then
                                lo_bolLinieEinfach = True
                            End If
                        Else
                            lo_bolLinieEinfach = True
                        End If
                    End If
                    'TrennZS Start doppelt
                    If arrText(intB).IndexOf("£") > -1 AndAlso arrText(intB).IndexOf("£") < 2 Then
                        arrText(intB) = arrText(intB).Remove(arrText(intB).IndexOf("£"), 1)
                        If tLinieDoppelt IsNot Nothing Then
                            If tLinieDoppelt.Trim.Length = 0 Then
                                lo_bolLinieDoppelt = True
                            End If
                        Else
                            lo_bolLinieDoppelt = True
                        End If
                    End If
                    'grau / FSchrift
                    If arrText(intB).IndexOf("@") > -1 AndAlso arrText(intB).IndexOf("@") < 2 Then
                        arrText(intB) = arrText(intB).Remove(arrText(intB).IndexOf("@"), 1)
                        bolFS = True
                    End If

                End If
            End If

            'einfache Linie
            If lo_bolLinieEinfach = True = True Then
                If intB = intAnz - 2 Then
                    Select Case intB
                        Case 0
                            R0.Append(Underline0)
                        Case 1
                            R1.Append(Underline0)
                        Case 2
                            R2.Append(Underline0)
                        Case 3
                            R3.Append(Underline0)
                        Case 4
                            R4.Append(Underline0)
                        Case 5
                            R5.Append(Underline0)
                        Case 6
                            R6.Append(Underline0)
                        Case 7
                            R7.Append(Underline0)
                    End Select
                End If
            'doppelte Linie
            ElseIf lo_bolLinieDoppelt = True Then
                If intB = intAnz - 2 Then
                    Select Case intB
                        Case 0
                            R0.Append(Underline1)
                        Case 1
                            R1.Append(Underline1)
                        Case 2
                            R2.Append(Underline1)
                        Case 3
                            R3.Append(Underline1)
                        Case 4
                            R4.Append(Underline1)
                        Case 5
                            R5.Append(Underline1)
                        Case 6
                            R6.Append(Underline1)
                        Case 7
                            R7.Append(Underline1)
                    End Select
                End If
            End If

            ' For each column the order is: that column's run properties, then the tab character
            ' if the column has a stop, then its text.
            If intB > 0 Then
                ' Column 0 reuses the run created before the loop. Each later column opens a new
                ' run in the same paragraph, so every column can carry its own formatting.
                _WordRun = _WordPara.AppendChild(Of Run)(New Run())
            End If
            Select Case intB
                Case 0
                    _WordRun.Append(R0)
                Case 1
                    _WordRun.Append(R1)
                Case 2
                    _WordRun.Append(R2)
                Case 3
                    _WordRun.Append(R3)
                Case 4
                    _WordRun.Append(R4)
                Case 5
                    _WordRun.Append(R5)
                Case 6
                    _WordRun.Append(R6)
                Case 7
                    _WordRun.Append(R7)
            End Select
            ' The tab character moves this column's text to its stop. A column without a position
            ' has neither stop nor tab, so its text follows the previous column directly.
            If arrTab(intB) > 0 Then
                _WordRun.AppendChild(Of TabChar)(New TabChar())
            End If


            Dim _WordText As New Wordprocessing.Text()
            _WordText.Text = arrText(intB)
            _WordRun.AppendChild(Of Wordprocessing.Text)(_WordText)

        Next
        ' intZNr counts the lines written, one per paragraph added by this method.
        intZNr = intZNr + 1

        Return True

    End Function

End Class
