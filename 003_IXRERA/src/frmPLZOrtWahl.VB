Imports Microsoft.VisualBasic.Strings
Imports System.Runtime.InteropServices
Imports System.Math
Imports Microsoft
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Resources
Imports System.Globalization


Public Class frmPLZOrtWahl

    'Strings zum Abspeichern der neuen Einstellungen
    Public strSQL As String
    Public strPLZ As String
    Public strOrt As String

    Dim intSpalten(4) As Integer
    Dim bolFormatGrid As Boolean

    Dim SqlConnection1 As New SqlConnection()

    Public DataGridPLZOrt As New System.Windows.Forms.DataGridView()

    'beim Verlassen Spaltenbreiten speichern
    Private Sub frmPLZOrtWahl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Spaltenbreiten
        intSpalten(0) = DataGridPLZOrt.Columns(0).Width
        intSpalten(1) = DataGridPLZOrt.Columns(1).Width
        intSpalten(2) = DataGridPLZOrt.Columns(2).Width

        Dim regkey As RegistryKey
        regkey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\PLZOrtWahl", True)

        regkey.SetValue("Top", Me.Top)
        regkey.SetValue("Left", Me.Left)
        regkey.SetValue("Width", Me.Width)
        regkey.SetValue("Height", Me.Height)
        regkey.SetValue("Spalte0w", intSpalten(0))
        regkey.SetValue("Spalte1w", intSpalten(1))
        regkey.SetValue("Spalte2w", intSpalten(2))
    End Sub

    Private Sub frmPLZOrtWahl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Position des Dialoges laden
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intwidth As Integer
        Dim intHeight As Integer

        If funcRegistry("CurrentUser", "PLZOrtWahl", "Left", "IXRERA") Then

            Dim regkey As RegistryKey
            regkey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\PLZOrtWahl", True)

            On Error GoTo L0
            intLeft = regkey.GetValue("Left")
            intTop = regkey.GetValue("Top")
            intwidth = regkey.GetValue("Width")
            intHeight = regkey.GetValue("Height")
            intSpalten(0) = DirectCast(regkey.GetValue("Spalte0w"), Integer)
            intSpalten(1) = DirectCast(regkey.GetValue("Spalte1w"), Integer)
            intSpalten(2) = DirectCast(regkey.GetValue("Spalte2w"), Integer)
            regkey = Nothing

            GoTo L1

        End If

L0:
        'Default-Werte setzen
        intLeft = 0
        intTop = 0
        intwidth = 700
        intHeight = 500

        'Spaltenbreiten
        intSpalten(0) = 0
        intSpalten(1) = 50
        intSpalten(2) = 200

L1:
        'Position setzen
        Me.Left = intLeft
        Me.Top = intTop
        Me.Width = intwidth
        Me.Height = intHeight

        bolFormatGrid = False

        PopulateDataGrid()
        FormatDataGrid()
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DataGridPLZOrt_DoubleClick(sender, e)
    End Sub

    Sub PopulateDataGrid()

        Dim DataSet As System.Data.DataTable

        If bolFormatGrid = False Then
            Me.Controls.Add(DataGridPLZOrt)

            DataGridPLZOrt.Width = Me.Width - (4 * btnOK.Location.X)
            DataGridPLZOrt.Height = Me.Height - (2 * btnOK.Location.Y + (4 * btnOK.Height))
            DataGridPLZOrt.Location = New System.Drawing.Point(btnOK.Location.X, btnOK.Location.Y + 30)
            DataGridPLZOrt.Anchor = System.Windows.Forms.AnchorStyles.Top
            DataGridPLZOrt.Anchor = System.Windows.Forms.AnchorStyles.Left
            DataGridPLZOrt.Anchor = System.Windows.Forms.AnchorStyles.Bottom
            DataGridPLZOrt.Anchor = System.Windows.Forms.AnchorStyles.Right

            DataGridFormatieren(DataGridPLZOrt)

            AddHandler DataGridPLZOrt.DoubleClick, AddressOf DataGridPLZOrt_DoubleClick
            AddHandler DataGridPLZOrt.CurrentCellChanged, AddressOf DataGridPLZOrt_CurrentCellChanged

            DataGridPLZOrt.Show()
        End If

        If myDatabase = "MSSQL" Then


            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()

            Dim Myadapter As New SqlDataAdapter
            Myadapter = CreateSqlDataAdapter(SqlConnection1)


            Myadapter.SelectCommand.CommandText = strSQL
            Myadapter.SelectCommand.ExecuteReader()
            Myadapter.SelectCommand.Connection.Close()


            DataSet = New DataTable
            Dim intAnzahl As Integer

            DataSet.Locale = CultureInfo.InvariantCulture
            intAnzahl = Myadapter.Fill(DataSet)
            DataGridPLZOrt.DataSource = DataSet
            'Statusleiste aktualisieren

            If intAnzahl = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf intAnzahl > 1 Then
                ToolStripStatusLabel2.Text = intAnzahl & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = intAnzahl & " Eintrag gefunden"
            End If

            SqlConnection1.Close()


            FormatDataGrid()

        ElseIf myDatabase = "Pervasive" Then


        End If


    End Sub


    Function CreateSqlDataAdapter(ByVal connection As SqlConnection) As SqlDataAdapter
        ' Create the SqlDataAdapter.
        Dim adapter As New SqlDataAdapter()

        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey ' Set MissingSchemaAction so that primary key information is added to the DataSet.

        ' Create and assign the SelectCommand.
        adapter.SelectCommand = _
            New SqlCommand("SELECT Id, Ort FROM dPost", _
            connection)

        ' Create and assign the InsertCommand.
        adapter.InsertCommand = _
            New SqlCommand("INSERT INTO dPost (Id, Ort) " & _
            "VALUES (@Id, @Ort)", _
            connection)

        ' Create and assign the UpdateCommand.
        adapter.UpdateCommand = _
            New SqlCommand("UPDATE dPost SET " & _
            "TextKonservenID = @ID, Ort = @Ort WHERE ID = @oldID", _
            connection)

        ' Create and assign the DeleteCommand.
        adapter.DeleteCommand = _
            New SqlCommand("DELETE FROM dPost " & _
            "WHERE ID = @Id", connection)

        ' Add the parameters for the InsertCommand.
        adapter.InsertCommand.Parameters.Add( _
            "@ID", _
            SqlDbType.Int, _
            0, _
            "ID")

        adapter.InsertCommand.Parameters.Add( _
            "@Ort", _
            SqlDbType.VarChar, _
            40, _
            "Ort")

        ' Add the parameters for the UpdateCommand.
        adapter.UpdateCommand.Parameters.Add( _
            "@ID", _
            SqlDbType.Int, _
            0, _
            "ID")

        adapter.UpdateCommand.Parameters.Add( _
            "@Ort", _
            SqlDbType.VarChar, _
            40, _
            "Ort")

        Dim parameter As SqlParameter = _
            adapter.UpdateCommand.Parameters.Add( _
            "@oldID", _
            SqlDbType.Int, _
            0, _
            "ID")
        parameter.SourceVersion = DataRowVersion.Original

        ' Add the parameters for the DeleteCommand.
        parameter = _
            adapter.DeleteCommand.Parameters.Add( _
            "@ID", _
            SqlDbType.Int, _
            0, _
            "ID")
        parameter.SourceVersion = DataRowVersion.Original

        Return adapter
    End Function

    Private Sub DataGridPLZOrt_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Anzahl As Integer
        Dim Zeile As Integer

        Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        Anzahl = DataGridPLZOrt.BindingContext(DataGridPLZOrt.DataSource, DataGridPLZOrt.DataMember).Count
        Zeile = DataGridPLZOrt.CurrentCellAddress.Y
        If Zeile < 0 And Anzahl > 0 Then
            Zeile = 0
            DataGridPLZOrt.CurrentCell = DataGridPLZOrt.Rows(0).Cells(1)
            DataGridPLZOrt.Rows(0).Selected = True

        End If

        If Zeile >= 0 And Zeile < Anzahl Then

            strPLZ = DataGridPLZOrt.Item(1, Zeile).Value
            strOrt = DataGridPLZOrt.Item(2, Zeile).Value

            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Else 'Aufzeichnungssatz nicht bestimmt
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            MsgBox("Bitte zuerst eine Ortschaft wählen!", MsgBoxStyle.Exclamation, "SIEMI")
        End If

    End Sub
    Private Sub DataGridPLZOrt_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim Anzahl As Integer
        Dim Zeile As Integer

        Anzahl = DataGridPLZOrt.BindingContext(DataGridPLZOrt.DataSource, DataGridPLZOrt.DataMember).Count
        Zeile = DataGridPLZOrt.CurrentCellAddress.Y
        If Zeile > 0 And Zeile < Anzahl And Anzahl > 0 Then
            Cursor.Current = System.Windows.Forms.Cursors.AppStarting


            strPLZ = DataGridPLZOrt.Item(1, Zeile).Value
            strOrt = DataGridPLZOrt.Item(2, Zeile).Value

            Cursor.Current = System.Windows.Forms.Cursors.Default

        End If
    End Sub

    Sub FormatDataGrid()
        With DataGridPLZOrt
            If DataGridPLZOrt.ColumnCount > 0 Then

                .Columns(0).HeaderText = "ID"
                .Columns(0).Width = Math.Max(intSpalten(0), .Columns(0).MinimumWidth)
                .Columns(0).Visible = False
                .Columns(1).HeaderText = "PLZ"
                .Columns(1).Width = intSpalten(1)
                .Columns(2).HeaderText = "Ort"
                .Columns(2).Width = intSpalten(2)

            End If
        End With
    End Sub

    Private Sub frmPLZOrtWahl_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        DataGridPLZOrt.Width = Me.Width - (4 * btnOK.Location.X)
        DataGridPLZOrt.Height = Me.Height - (2 * btnOK.Location.Y + (4 * btnOK.Height))
        DataGridPLZOrt.Location = New System.Drawing.Point(btnOK.Location.X, btnOK.Location.Y + 30)

        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 6) - 5
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 6 * 4) - 20
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 6) - 5
    End Sub

End Class
