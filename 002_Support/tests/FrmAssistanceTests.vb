' Opens FrmAssistance in this process where what is tested stays in the form, and runs Support.exe
' as its own process (under the display that the test command gives) where it reads the command line
' or ends the program. The stand-ins come from stubs/.
Public Class FrmAssistanceTests

    ReadOnly here As String = AppDomain.CurrentDomain.BaseDirectory

    <Fact>
    Public Sub OpensInFrenchAndSaysTheTechnicianCanBeConnected()
        Using form As New Support.FrmAssistance()
            form.Show()
            Assert.Equal("Vous pouvez brancher le technicien." & vbCrLf, form.Controls("txtLog").Text)
            Assert.False(form.Controls("Button1").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub OpensInEnglishWithEN()
        Using program As Process = StartSupport("/EN")
            Assert.NotEqual("", XDoTool("search --sync --name ""^Technical assistance \.\.\. Need help\?$"""))
            Assert.NotEqual("", XDoTool("search --name ""^Connect the technician$"""))
            program.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub LoadClosesTeamViewer()
        ' Support.exe's My.Application takes the Windows principal at its start; as root it is an administrator.
        Threading.Thread.CurrentPrincipal = New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent())
        StartTeamViewer("TeamViewer", "")
        StartTeamViewer("TeamViewer_Service", "")
        Using form As New Support.FrmAssistance()
            form.Show()
            Assert.Equal("TeamViewer a été détecté sur votre ordinateur, ce qui ne permet pas le lancement de notre outil de support." & vbCrLf &
                         "Fermeture du service ... Aucun service en fonction." & vbCrLf &
                         "Fermeture de : TeamViewer... Succès." & vbCrLf &
                         "Fermeture de : TeamViewer_Service... Succès." & vbCrLf &
                         "Vérification ... Succès." & vbCrLf, form.Controls("txtLog").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectStartsQuickSupportAndEnds()
        File.Delete(Path.Combine(here, "started.log"))
        Using program As Process = StartSupport("")
            ' The window shows a moment before it takes clicks: click again until the program ends.
            For attempt As Integer = 1 To 20
                XDoTool("search --sync --onlyvisible --name ""^Brancher le technicien$"" mousemove --window %1 10 10 click 1")
                If program.WaitForExit(1000) Then Exit For
            Next
            Assert.True(program.HasExited)
        End Using
        Assert.Equal("TeamViewerQS_en-idcxxxxxxxx.exe 1", File.ReadAllText(Path.Combine(here, "started.log")).Trim())
    End Sub

    ' Runs as the user nobody, who is not an administrator; Support.exe in the program's folder is
    ' the recording stand-in, and the program itself is copied as Assistance.exe.
    <Fact>
    Public Sub RelaunchesWithElevationWhenNotAdministrator()
        Dim folder As String = CopyAsAssistance()
        File.Copy(Path.Combine(here, "TeamViewerQS_en-idcxxxxxxxx.exe"), Path.Combine(folder, "Support.exe"))
        StartTeamViewer("TeamViewer", AsNobody)
        Using program As Process = StartAssistance(folder, AsNobody)
            program.WaitForExit(30000)
        End Using
        Process.GetProcessesByName("TeamViewer")(0).Kill()
        Assert.Equal("Support.exe /FR", File.ReadAllText(Path.Combine(folder, "started.log")).Trim())
    End Sub

    ' The relaunch fails (no Support.exe beside it), so the window goes on as nobody and tries to close
    ' root's TeamViewer, which it can see (CAP_SYS_PTRACE) but not kill: it reports the failure and stays.
    <Fact>
    Public Sub StaysOpenWhenTeamViewerCannotBeClosed()
        Dim folder As String = CopyAsAssistance()
        StartTeamViewer("TeamViewer", "")
        Using program As Process = StartAssistance(folder, AsNobody & "--inh-caps +sys_ptrace --ambient-caps +sys_ptrace ")
            Do Until program.HasExited OrElse XDoTool("search --onlyvisible --name ""^Fermer TeamViewer$""") <> ""
                Threading.Thread.Sleep(200)
            Loop
            Assert.False(program.HasExited)
            program.Kill()
        End Using
        Process.GetProcessesByName("TeamViewer")(0).Kill()
    End Sub

    Const AsNobody As String = "--reuid=nobody --regid=nogroup --clear-groups "

    ' A folder that everyone may use, holding the program copied as Assistance.exe.
    Private Function CopyAsAssistance() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        For Each dll As String In Directory.GetFiles(here, "*.dll")
            File.Copy(dll, Path.Combine(folder, Path.GetFileName(dll)))
        Next
        File.Copy(Path.Combine(here, "Support.exe"), Path.Combine(folder, "Assistance.exe"))
        Process.Start("chmod", "-R a+rwx " & folder).WaitForExit()
        Return folder
    End Function

    Private Function StartAssistance(folder As String, asUser As String) As Process
        Return Process.Start(New ProcessStartInfo("setpriv", asUser & "mono Assistance.exe") With {.UseShellExecute = False, .WorkingDirectory = folder})
    End Function

    Private Sub StartTeamViewer(name As String, asUser As String)
        Process.Start(New ProcessStartInfo("setpriv", asUser & "sh " & Path.Combine(here, "teamviewer-process.sh") & " " & name) With {.UseShellExecute = False})
        Do Until Process.GetProcessesByName(name).Length > 0
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    Private Function StartSupport(arguments As String) As Process
        Return Process.Start(New ProcessStartInfo("mono", "Support.exe " & arguments) With {.UseShellExecute = False, .WorkingDirectory = here})
    End Function

    Private Shared Function XDoTool(arguments As String) As String
        Using tool As Process = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return tool.StandardOutput.ReadToEnd()
        End Using
    End Function

End Class
