<Collection("Program")>
Public Class FormsTests
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    ' Every form of the program can be created and shown: its designer finds its resources (icons,
    ' images, texts) and its controls initialise. (Closing the main window or the login ends the
    ' program; StartTests and BeendenTests open those.)
    <Fact>
    Public Sub EveryFormOpensWithItsResources()
        Dim failed As New List(Of String)
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.No
            For Each t In GetType(mdiSIEMI).Assembly.GetTypes().Where(Function(x) GetType(Form).IsAssignableFrom(x) AndAlso x.GetConstructor(Type.EmptyTypes) IsNot Nothing AndAlso x IsNot GetType(mdiSIEMI) AndAlso x IsNot GetType(frmLogin))
                Dim f As Form = Nothing
                Try
                    f = CType(Activator.CreateInstance(t), Form)
                    ProgramSession.Errors.Clear()
                    f.Show()
                    Application.DoEvents()
                    ' Forms that a caller fills before showing may stop in Load when shown alone; only
                    ' resources must never be missing.
                    Dim missing = ProgramSession.Errors.OfType(Of Resources.MissingManifestResourceException)().FirstOrDefault()
                    If missing IsNot Nothing Then failed.Add(t.Name & ": " & missing.Message)
                    f.Close()
                Catch ex As Exception
                    failed.Add(t.Name & ": " & If(ex.InnerException, ex).ToString())
                Finally
                    If f IsNot Nothing Then f.Dispose()
                End Try
            Next
        End Using
        ProgramSession.SetLoginGlobals() ' closing frmFirmaBearbeiten copies the firm's values into them
        Assert.True(failed.Count = 0, String.Join(Environment.NewLine, failed))
    End Sub
End Class
