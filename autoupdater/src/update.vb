Imports System.Threading
Imports System.IO
Public Class update
    ''' <summary>
    ''' Counts ticks of the timeout timer; once it passes 100, timeout_Tick closes the form.
    ''' </summary>
    Dim timeouts As Integer = 0
    Public apppath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    Dim appData As String = apppath + "\Deskcom\"
    ''' <summary>
    ''' The background worker runs versioncheck off the UI thread, while the timer acts as a
    ''' watchdog until the server answers.
    ''' </summary>
    Private Sub update_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        updater.RunWorkerAsync()
        timeout.Enabled = True
    End Sub
    ''' <summary>
    ''' BaseDirectory ends with a path separator, so file names below are joined to it by plain
    ''' concatenation.
    ''' </summary>
    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory()
    End Function
    ''' <summary>
    ''' Runs on the worker thread, so every form change goes through Me.Invoke and the progress bar
    ''' is driven through ReportProgress.
    ''' </summary>
    Sub versioncheck()

        Dim wc As New System.Net.WebClient

        Try

            'Check versi
            Dim newver As String = wc.DownloadString("https://fentenor.example/Deskcom/version.txt")
            Dim oldreader As New StreamReader(appData + "version.txt")
            Dim oldver As String = oldreader.ReadToEnd()
            oldreader.Close()

            ' The two texts are compared as raw strings, so any difference, even trailing
            ' whitespace, is treated as a new version.
            If oldver <> newver Then
                'Get changelog 
                Dim changelog As String = wc.DownloadString("https://fentenor.example/Deskcom/info.txt")
                ' Turning the watchdog off here keeps it from closing the form while the user
                ' reads the changelog and answers the prompt.
                Me.Invoke(New MethodInvoker(Sub() timeout.Enabled = False)) ' the server answered
                Me.Invoke(New MethodInvoker(Sub() info.Text = changelog))

                'Set window state to normal
                Me.Invoke(New MethodInvoker(Sub() Me.WindowState = FormWindowState.Normal))


                Dim answer As MsgBoxResult = MsgBox("A new version is available. Would you like to update now ?", MsgBoxStyle.YesNo, "Updating Fentenor Deskcom")
                If answer = vbYes Then

                    Me.Invoke(New MethodInvoker(AddressOf Show))

                    ' Progress steps of 0, 30, 75 and 100 mark the kill, move, download and finish
                    ' stages.
                    updater.ReportProgress(0)
                    'kill proses
                    For Each p As Process In Process.GetProcesses()
                        ' Uppercasing makes the name match case-insensitive, and every matching
                        ' process is killed; a failed kill only shows a message and the loop goes
                        ' on.
                        If UCase(p.ProcessName) = "DESKCOM" Then
                            Try
                                p.Kill()
                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try
                        End If
                    Next
                    updater.ReportProgress(30)

                    Thread.Sleep(500)   'delay wait file is free
                    If File.Exists(App_Path() + "DeskCom.exe") Then ' move the old file aside until the new one is in
                        Try
                            ' Deleting any earlier backup first lets the Move succeed, since Move
                            ' fails when the target already exists.
                            File.Delete(App_Path() + "DeskCom.old")
                            File.Move(App_Path() + "DeskCom.exe", App_Path() + "DeskCom.old")
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                    updater.ReportProgress(75)
                    'update file
                    Try
                        Dim Updates As New Net.WebClient
                        Try
                            Updates.DownloadFile("https://fentenor.example/Deskcom/DeskCom.exe", App_Path() + "DeskCom.exe")
                        Catch
                            ' On a failed download the backup is copied over whatever was written,
                            ' and the rethrow sends control to the handler below, so the program
                            ' is not started.
                            If File.Exists(App_Path() + "DeskCom.old") Then File.Copy(App_Path() + "DeskCom.old", App_Path() + "DeskCom.exe", True) ' put the old one back
                            Throw
                        End Try
                        Updates.Dispose()
                        'run new program
                        System.Diagnostics.Process.Start(App_Path() + "DeskCom.exe")
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                    updater.ReportProgress(100)

                End If
            End If

        Catch ex As Exception
            ' Any failure outside the inner handlers, including a missing local version file,
            ' shows this same message.
            MsgBox("There is connection problem", MsgBoxStyle.Information, "Fail to Update")

        End Try
        ' Reached on every path (up to date, declined, updated or failed), so the form always
        ' closes when the worker ends.
        Me.Invoke(New MethodInvoker(AddressOf Close))
    End Sub

    Private Sub updater_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles updater.DoWork
        versioncheck()
    End Sub

    Private Sub updater_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles updater.ProgressChanged
        proses.Value = e.ProgressPercentage
    End Sub


    Private Sub timeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timeout.Tick
        timeouts += 1

        ' The 101st tick ends the wait; the elapsed time depends on the timer's interval.
        If timeouts > 100 Then
            timeout.Enabled = False
            MsgBox("Connection timeout", MsgBoxStyle.Information, "Fail to Update")
            Me.Close()

        End If
    End Sub
End Class
