<Collection("Program")>
Public Class SmokeTests
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    <Fact>
    Public Sub MainWindowOpensBehindTheLogin()
        Using boxes As New MessageBoxes
            Assert.Contains("Musterfirma", session.Main.Text)
        End Using
    End Sub
End Class
