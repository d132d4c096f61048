' Lets the user choose which staff members belong to one project, using two list boxes. Lists are
' filled from SQL Server on load: lbSelected gets the members already linked to project
' intProjektId, and lbAll gets the remaining active staff of company gFirma. Buttons and double
' clicks then move entries between the two lists. OK or Quit closes the form with a DialogResult
' for the code that opened it. Each entry is display text only, in the form Kurzzeichen, a tab,
' then first name and surname.
Imports System.Data.SqlClient

Public Class frmProjektMitarbeiter

    ''' <summary>
    ''' Must be set before the form loads, because Load reads it right away; 0 or less means no
    ''' project, so every active staff member lands in lbAll and lbSelected stays empty.
    ''' </summary>
    Public intProjektId As Integer
    Public strProLeistungen As String
    Private SqlString As String

    ''' <summary>
    ''' Set to True by MouseDown and back to False by MouseUp in either list box.
    ''' </summary>
    Private MouseIsDown As Boolean = False

    Private Sub frmProjektMitarbeiter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ProjektMitarbeiterLesen(intProjektId)
    End Sub

    ''' <summary>
    ''' Only runs queries when myDatabase is "MSSQL"; for any other value both lists keep whatever
    ''' they held before. A positive id runs two queries on one connection object, first the
    ''' assigned members, then the rest; otherwise it runs a single query.
    ''' </summary>
    Private Sub ProjektMitarbeiterLesen(ByVal intProID As Integer)
        ' Collects the ids of assigned members as a comma list, e.g. ids 4 and 9 give "4,9," and
        ' then "4,9" after the trailing comma is cut.
        Dim strLinks As String = ""

        If myDatabase = "MSSQL" Then
            Dim sqlConnection As New SqlConnection
            Dim sqlCommand As New SqlCommand()
            Dim sqlDataReader As SqlDataReader
            Dim strRes As String

            If intProID > 0 Then
                SqlString = "Select mMitarbeiter.MitarbeiterId, mMitarbeiter.Kurzzeichen, mAdressen.Vorname, mAdressen.Name From mMitarbeiter "
                SqlString += " Inner Join mAdressen on mAdressen.AdressenId = mMitarbeiter.AdressenId "
                SqlString += " Inner Join mProjekteMitarbeiter on mMitarbeiter.MitarbeiterId = mProjekteMitarbeiter.MitarbeiterId WHERE"
                ' Filters by company and project and sorts by Kurzzeichen, so entries start in the
                ' same order the text sorts in.
                SqlString += " mMitarbeiter.FirmaID = " & gFirma & " AND mProjekteMitarbeiter.ProjekteId= " & intProID & " Order By mMitarbeiter.Kurzzeichen"

                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                Try
                    sqlCommand.Connection = sqlConnection
                    sqlCommand.CommandText = SqlString
                    sqlDataReader = sqlCommand.ExecuteReader()
                    lbSelected.Items.Clear()
                    strLinks = ""
                    ' The trim at the end sits inside this check, so with no rows strLinks stays
                    ' empty and Left is not called with length -1.
                    If sqlDataReader.HasRows Then
                        While sqlDataReader.Read
                            strRes = sqlDataReader.GetString(1)
                            strRes &= vbTab
                            ' A null or empty first name yields only the surname after the tab;
                            ' otherwise first name and surname are joined by one space.
                            If sqlDataReader.IsDBNull(2) Then
                                strRes &= sqlDataReader.GetString(3)
                            Else
                                If sqlDataReader.GetString(2) = "" Then
                                    strRes &= sqlDataReader.GetString(3)
                                Else
                                    strRes &= sqlDataReader.GetString(2) & " " & sqlDataReader.GetString(3)
                                End If
                            End If

                            lbSelected.Items.Add(strRes)
                            strLinks &= sqlDataReader.GetInt32(0) & ","
                        End While
                        ' Removes the comma added after the last id.
                        strLinks = Strings.Left(strLinks, strLinks.Length - 1)
                    End If
                    ' If any step above throws, the message is shown and swallowed; the connection
                    ' is still closed below and the second query still runs.
                    sqlDataReader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
                sqlConnection.Close()

                ' Second query: active staff (Status '0') of the same company, minus those already
                ' shown in lbSelected.
                SqlString = "Select mMitarbeiter.MitarbeiterId, mMitarbeiter.Kurzzeichen, mAdressen.Vorname, mAdressen.Name From mMitarbeiter "
                SqlString += " Inner Join mAdressen on mAdressen.AdressenId = mMitarbeiter.AdressenId WHERE "
                SqlString += "mMitarbeiter.Status = '0' AND "
                ' Added only when ids were found, because "not in ()" with an empty list is not
                ' valid SQL.
                If strLinks.Trim.Length > 0 Then SqlString += "mMitarbeiter.MitarbeiterId not in (" & strLinks & ") AND "
                SqlString += "mMitarbeiter.FirmaID = " & gFirma & " Order By mMitarbeiter.Kurzzeichen"

                ' The same SqlConnection is reused after Close, so the connection string is set
                ' again before reopening.
                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                Try
                    sqlCommand.Connection = sqlConnection
                    sqlCommand.CommandText = SqlString
                    sqlDataReader = sqlCommand.ExecuteReader()
                    lbAll.Items.Clear()
                    While sqlDataReader.Read
                        strRes = sqlDataReader.GetString(1)
                        strRes &= vbTab
                        If sqlDataReader.IsDBNull(2) Then
                            strRes &= sqlDataReader.GetString(3)
                        Else
                            If sqlDataReader.GetString(2) = "" Then
                                strRes &= sqlDataReader.GetString(3)
                            Else
                                strRes &= sqlDataReader.GetString(2) & " " & sqlDataReader.GetString(3)
                            End If
                        End If
                        lbAll.Items.Add(strRes)
                    End While
                    sqlDataReader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try

                sqlConnection.Close()

            Else
                ' Without a project, nothing can be assigned yet, so lbSelected is emptied and all
                ' active staff of the company go into lbAll.
                lbSelected.Items.Clear()
                SqlString = "Select mMitarbeiter.MitarbeiterId, mMitarbeiter.Kurzzeichen, mAdressen.Vorname, mAdressen.Name From mMitarbeiter "
                SqlString += "Inner Join mAdressen on mAdressen.AdressenId = mMitarbeiter.AdressenId WHERE "
                SqlString += "mMitarbeiter.Status = '0' AND "
                SqlString += "mMitarbeiter.FirmaID = " & gFirma & " Order By mMitarbeiter.Kurzzeichen"


                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                Try
                    sqlCommand.Connection = sqlConnection
                    sqlCommand.CommandText = SqlString
                    sqlDataReader = sqlCommand.ExecuteReader()
                    lbAll.Items.Clear()
                    If sqlDataReader.HasRows Then
                        While sqlDataReader.Read
                            strRes = sqlDataReader.GetString(1)
                            strRes &= vbTab
                            If sqlDataReader.IsDBNull(2) Then
                                strRes &= sqlDataReader.GetString(3)
                            Else
                                If sqlDataReader.GetString(2) = "" Then
                                    strRes &= sqlDataReader.GetString(3)
                                Else
                                    strRes &= sqlDataReader.GetString(2) & " " & sqlDataReader.GetString(3)
                                End If
                            End If
                            lbAll.Items.Add(strRes)
                        End While
                    End If

                    sqlDataReader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try

                sqlConnection.Close()

            End If

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    Private Sub btnSelOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelOne.Click
        If lbAll.SelectedItems.Count > 0 Then
            ' Copies the selection into an array first, because removing items from lbAll while
            ' looping over SelectedItems would change the collection during the loop.
            Dim arrSelectedObjects As Object() = New Object(lbAll.SelectedItems.Count - 1) {}

            Dim item As Object
            lbAll.SelectedItems.CopyTo(arrSelectedObjects, 0)
            For Each item In arrSelectedObjects
                If Not (item = Nothing) Then
                    lbSelected.Items.Add(item)
                    lbAll.Items.Remove(item)
                    ' Setting Sorted re-sorts lbSelected, so moved entries take their place by
                    ' Kurzzeichen, the start of each string.
                    lbSelected.Sorted = True
                End If
            Next item
        End If

    End Sub

    Private Sub btnDelOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelOne.Click
        If lbSelected.SelectedItems.Count > 0 Then
            ' Mirror of btnSelOne_Click: copies the selection first, then moves each entry back
            ' from lbSelected to lbAll.
            Dim arrSelectedObjects As Object() = New Object(lbSelected.SelectedItems.Count - 1) {}
            Dim item As Object
            lbSelected.SelectedItems.CopyTo(arrSelectedObjects, 0)
            For Each item In arrSelectedObjects
                If Not (item = Nothing) Then
                    lbAll.Items.Add(item)
                    lbSelected.Items.Remove(item)
                    ' Keeps lbAll ordered after items return to it.
                    lbAll.Sorted = True
                End If
            Next item
        End If

    End Sub

    Private Sub btnDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelAll.Click
        Dim i As Integer
        ' Shows a busy cursor while every entry is moved, then restores the default one.
        Cursor.Current = Cursors.AppStarting

        ' Copies every entry back into lbAll before the clear; lbAll is only re-sorted here if its
        ' Sorted property was already set.
        For i = 0 To (lbSelected.Items.Count - 1)
            lbAll.Items.Add(lbSelected.Items(i))
        Next
        lbSelected.Items.Clear()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Abort tells the caller showing this as a dialog that the choice was cancelled.
        DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK tells the caller to accept the contents of lbSelected.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lbAll_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseDown
        MouseIsDown = True
    End Sub

    Private Sub lbSelected_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseDown
        MouseIsDown = True
    End Sub

    Private Sub lb_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSelected.DragEnter, lbAll.DragEnter
    End Sub

    Private Sub lbSelected_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSelected.DragDrop
    End Sub

    Private Sub lbAll_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbAll.DragDrop
    End Sub

    Private Sub lbAll_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseMove
    End Sub

    Private Sub lbSelected_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseMove
    End Sub

    Private Sub lbAll_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAll.MouseUp
        ' Ends the pressed state recorded by the MouseDown handlers.
        MouseIsDown = False
    End Sub

    Private Sub lbSelected_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSelected.MouseUp
        MouseIsDown = False
    End Sub

    Private Sub btnSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelAll.Click
        Dim i As Integer
        Cursor.Current = Cursors.AppStarting

        ' Moves every entry in lbAll to lbSelected in index order, then empties lbAll.
        For i = 0 To (lbAll.Items.Count - 1)
            lbSelected.Items.Add(lbAll.Items(i))
        Next
        lbAll.Items.Clear()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub lbAll_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAll.DoubleClick
        ' A double click moves the selected entries just like the arrow button, reusing its
        ' handler.
        Call btnSelOne_Click(sender, e)
    End Sub

    Private Sub lbSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSelected.DoubleClick
        ' A double click sends the selected entries back to lbAll through the remove button's
        ' handler.
        Call btnDelOne_Click(sender, e)
    End Sub

    Private Sub frmProjektMitarbeiter_HelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Dim ThisForm As String = Me.Name
        ' The help topic comes from the form's Name, e.g. a form named frmProjektMitarbeiter opens
        ' topic "frmProjektMitarbeiter.htm" in HilfeDatei, with mdiSIEMI as the parent window.
        Dim strPath As String = ThisForm & ".htm"

        Help.ShowHelp(My.Forms.mdiSIEMI, HilfeDatei, HelpNavigator.Topic, strPath)
    End Sub
End Class
