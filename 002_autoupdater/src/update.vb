Imports System.Threading
Imports System.IO
Imports System.IO.IsolatedStorage
Public Class update
    Dim timeouts As Integer = 0
    Public apppath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    Dim appData As String = apppath + "\Deskcom\"
    Private Sub update_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Control.CheckForIllegalCrossThreadCalls = False ' to allow access from other threads
        updater.RunWorkerAsync()
        timeout.Enabled = True
    End Sub
    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory()
    End Function
    Sub versioncheck()

        Dim wc As New System.Net.WebClient

        Try

            'Check versi
            Dim newver As String = wc.DownloadString("http://fentenor.example/Deskcom/version.txt")
            Dim oldreader As New StreamReader(appData + "version.txt")
            Dim oldver As String = oldreader.ReadToEnd()
            oldreader.Close()

            If oldver <> newver Then
                'Get changelog 
                Dim changelog As String = wc.DownloadString("http://fentenor.example/Deskcom/info.txt")
                info.Text = changelog

                'Set window state to normal
                Me.WindowState = FormWindowState.Normal


                Dim answer As MsgBoxResult = MsgBox("A new version is available. Would you like to update now ?", MsgBoxStyle.YesNo, "Updating Fentenor Deskcom")
                If answer = vbYes Then

                    Me.Show()

                    proses.Value = 0
                    'kill proses
                    For Each p As Process In Process.GetProcesses()
                        If UCase(p.ProcessName) = "DESKCOM" Then
                            Try
                                p.Kill()
                            Catch ex As Exception
                                MsgBox(ex)
                            End Try
                        End If
                    Next
                    proses.Value = 30

                    Thread.Sleep(500)   'delay wait file is free
                    If File.Exists(App_Path() + "DeskCom.exe") Then ' delete file
                        Try
                            File.Delete(App_Path() + "DeskCom.exe")
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                    proses.Value = 75
                    'update file
                    Try
                        Dim Updates As New Net.WebClient
                        Updates.DownloadFile("http://fentenor.example/Deskcom/DeskCom.exe", App_Path() + "DeskCom.exe")
                        Updates.Dispose()
                        'run new program
                        System.Diagnostics.Process.Start(App_Path() + "DeskCom.exe")
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                    proses.Value = 100

                End If
            End If

        Catch ex As Exception
            MsgBox("There is connection problem", MsgBoxStyle.Information, "Fail to Update")

        End Try
        Me.Close()
    End Sub

    Private Sub updater_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles updater.DoWork
        versioncheck()
    End Sub


    Private Sub timeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timeout.Tick
        timeouts += 1

        If timeouts > 100 Then
            MsgBox("Connection timeout", MsgBoxStyle.Information, "Fail to Update")
            Me.Close()

        End If
    End Sub
End Class
