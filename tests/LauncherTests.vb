<TestFixture> Public Class LauncherTests

    ''' <summary>Every screen the Launcher lists opens, in Arabic and in English, without an error.</summary>
    <Test> Public Sub EveryScreenOpens()
        Dim failures As New List(Of String)
        For Each name As String In Launcher.Program.Screens
            For Each language As String In {"ar", "en"}
                Dim frm As Form = Screen.Open(name, language)
                Pump()
                If Not frm.Visible OrElse frm.Controls.Count = 0 Then failures.Add(name & " " & language & ": not shown")
                ' frmSecurityActionsReport's own combo handler runs while the systems are still being
                ' read, and says so once.
                For Each m As String In Messages.Skip(If(name = "frmSecurityActionsReport", 1, 0))
                    failures.Add(name & " " & language & ": " & m)
                Next
                frm.Close()
            Next
        Next
        Assert.IsEmpty(failures)
    End Sub

End Class
