Public Class FrmAssistance


    Dim IsTWLoad As Boolean
    Dim appPath As String = Application.StartupPath
    Dim xLanguage As String

    Private Sub FrmAssistance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Check de la langue de l'application 
        GetCommandLineArg()

        ' CheckProcess returns a count, and any nonzero count converts to True. For example, one
        ' TeamViewer and one TeamViewer_Service process give 2, which becomes True.
        IsTWLoad = CheckProcess()

        'Remplacement des contrôles selon la langue
        If (xLanguage = "FR") Then
            If (IsTWLoad) Then
                txtLog.AppendText("TeamViewer a été détecté sur votre ordinateur, ce qui ne permet pas le lancement de notre outil de support." & vbCrLf)
            Else
                txtLog.AppendText("Vous pouvez brancher le technicien." & vbCrLf)
            End If
        Else
            Button1.Text = "Close TeamViewer"
            Button2.Text = "Connect the technician"
            TextBox1.Text = "Before requesting the connection of a technician you must be online with it because any uncoordinated request will be automatically rejected."
            Me.Text = "Technical assistance ... Need help?"
            If (IsTWLoad) Then
                txtLog.AppendText("TeamViewer has been detected on your computer, which does not allow the launch of our support tool." & vbCrLf)
            Else
                txtLog.AppendText("You can connect the technician." & vbCrLf)
            End If
        End If

        'Si le programme est lancé sans élévation et qu'il y a un TW qui traîne, on rafraîchi avec l'élévation
        If (Not My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) And IsTWLoad) Then ReloadWithElevation()

        'Si TW détecté, on clique tout de suite sur le bouton qui le ferme
        If (IsTWLoad = True) Then Button1.PerformClick()

    End Sub

    'Force l'application d'être éleveé en admin
    Private Sub ReloadWithElevation()

        Dim startInfo As New ProcessStartInfo()   'va contenir ce qui sera éxécuté par Process

        'Préparation de la structure contenant ce qui sera envoyé au Process
        With startInfo
            .UseShellExecute = True               'utilisation de l'Exec Shell pour augmenter ensuite les privilèges
            .FileName = appPath & "\Support.exe"     'fichier à rouler
            ' This passes /FR or /EN so the relaunched instance keeps the language. Only /EN is
            ' recognised, and /FR falls back to the French default.
            .Arguments = "/" & xLanguage          'Arguments à envoyer 
            .WindowStyle = ProcessWindowStyle.Normal 'style de la fenêtre qui s'ouvrira 
            ' The runas verb takes effect only because UseShellExecute is True.
            If (Not My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator)) Then .Verb = "runas" 'L'application est lancé avec les droits administrator
        End With

        ' End closes this instance only after Process.Start returns. If the file is missing or the
        ' elevation prompt is refused, the exception is swallowed and the form keeps running
        ' without elevation.
        Try
            Process.Start(startInfo)   'démarre le processus avec les paramètres spécifiés           
            End
        Catch
            'Si jamais le fichier .exe est introuvable, pas besoin de lancer une sous-echappe très grave.
        End Try

    End Sub

    ''' <summary>
    ''' This is the total of both process names, or 0 if neither is running. It also shows Button1
    ''' only when something was found.
    ''' </summary>
    Public Function CheckProcess() As Long
        Dim TWProcessCount As Long = 0
        Dim TW_Process() As Process = Process.GetProcessesByName("TeamViewer")
        TWProcessCount += TW_Process.Count()

        Dim TWServices_Process() As Process = Process.GetProcessesByName("TeamViewer_Service")
        TWProcessCount += TWServices_Process.Count()

        If (TWProcessCount = 0) Then
            Button1.Visible = False
        Else
            Button1.Visible = True
        End If
        Return TWProcessCount 'retourne une valeur si le processus est trouvé, 0 si non trouvé.
    End Function

    Public Sub KillProcess()

        ' The service is stopped before any process is killed. The TeamViewer_Service list is read
        ' again afterwards, so it only holds processes still running at that point.
        Call StopService("TeamViewer")
        Dim TW_Process() As Process = Process.GetProcessesByName("TeamViewer")
        Dim TWServices_Process() As Process

        For Each proc As Process In TW_Process
            txtLog.AppendText(IIf(xLanguage = "FR", "Fermeture de : ", "Closing : ") & proc.ProcessName & "... ")
            Try
                proc.Kill()
                ' WaitForExit has no timeout, so the UI thread blocks until each process ends.
                proc.WaitForExit()
                txtLog.AppendText(IIf(xLanguage = "FR", "Succès.", "Success.") & vbCrLf)
            Catch
                txtLog.AppendText(IIf(xLanguage = "FR", "Échec.", "Fail.") & vbCrLf)
            End Try
        Next proc

        TWServices_Process = Process.GetProcessesByName("TeamViewer_Service")
        For Each sproc As Process In TWServices_Process
            txtLog.AppendText(IIf(xLanguage = "FR", "Fermeture de : ", "Closing : ") & sproc.ProcessName & "... ")
            Try
                sproc.Kill()
                sproc.WaitForExit()
                txtLog.AppendText(IIf(xLanguage = "FR", "Succès.", "Success.") & vbCrLf)
            Catch
                txtLog.AppendText(IIf(xLanguage = "FR", "Échec.", "Fail.") & vbCrLf)
            End Try
        Next sproc

    End Sub
    Private Sub StopService(ByVal ServiceName As String)

        Dim sv As New ServiceProcess.ServiceController(ServiceName)

        Try

            ' Stopped and StopPending both count as already closing, so Stop is never called
            ' twice.
            If (sv.Status.Equals(ServiceProcess.ServiceControllerStatus.Stopped) Or sv.Status.Equals(ServiceProcess.ServiceControllerStatus.StopPending)) Then
                Exit Sub
            Else
                txtLog.AppendText(IIf(xLanguage = "FR", "Fermeture du service ...  ", "Closing service ... "))
                Try
                    sv.Stop()
                    ' This has no timeout, so it waits for as long as the service takes to stop.
                    sv.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped)
                    txtLog.AppendText(IIf(xLanguage = "FR", "Succès.", "Success.") & vbCrLf)
                Catch
                    txtLog.AppendText(IIf(xLanguage = "FR", "Échec.", "Fail.") & vbCrLf)
                End Try
            End If

        Catch ex As Exception
            ' Reading Status throws when the service is not installed, and that case is reported
            ' as no active service.
            txtLog.AppendText(IIf(xLanguage = "FR", "Fermeture du service ... Aucun service en fonction.", "Closing service ... No active service.") & vbCrLf)
        Finally
            sv.Dispose()
        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        KillProcess()
        ' The result is re-checked after the kill because IsTWLoad alone decides whether Button2
        ' may launch the client.
        IsTWLoad = CheckProcess()
        txtLog.AppendText(IIf(xLanguage = "FR", "Vérification ... ", "Checkup ..."))
        If (IsTWLoad = False) Then
            txtLog.AppendText(IIf(xLanguage = "FR", "Succès.", "Success.") & vbCrLf)
        Else
            txtLog.AppendText(IIf(xLanguage = "FR", "Échec.", "Fail.") & vbCrLf)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim startInfo As New ProcessStartInfo()   'va contenir ce qui sera éxécuté par Process

        If Not IsTWLoad Then
            With startInfo
                .UseShellExecute = True              'utilisation de l'Exec Shell pour augmenter ensuite les privilèges
                .FileName = appPath & "\TeamViewerQS_en-idcxxxxxxxx.exe"    'fichier à rouler
                .Arguments = "1"
                .WindowStyle = ProcessWindowStyle.Normal 'style de la fenêtre qui s'ouvrira 
            End With

            Try
                Process.Start(startInfo)   'démarre le processus avec les paramètres spécifiés
                End
            Catch ex As Exception
                txtLog.AppendText(ex.Message & vbCrLf)
            End Try
        Else
            If xLanguage = "FR" Then
                MsgBox("Teamviewer est chargé sur votre ordinateur, vous devez le fermer avant de continuer !")
            Else
                MsgBox("Teamviewer is loaded on your computer, you must close it before continuing!")
            End If

        End If
    End Sub

    Public Sub GetCommandLineArg()
        ' Index 0 is the executable path and never matches. The match ignores case, and any other
        ' argument leaves French.
        Dim args() As String = System.Environment.GetCommandLineArgs()

        'Charge par défaut la langue Française.
        xLanguage = "FR"

        Dim myArg As String
        For Each myArg In args
            Select Case UCase(myArg)
                Case "/EN" : xLanguage = "EN"
            End Select
        Next
    End Sub

End Class
