' Sets up a 20-pixel bar across the top of the screen. When it loads, it builds every panel,
' creates its data folders under appData, loads saved apps, music and preferences, and then starts
' its timers and shows itself. Each preference is one small text file in the Settings folder, read
' whole, and each has its own default when the file is missing. Side windows cancel their close
' and hide instead, so the same objects can be shown again. The general menu panel is built once
' in createpersonal and toggled from personallabel; its shortcuts launch programs and then call
' closewindow when auto-close is on.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Interop
Imports System.Windows.Media.Animation

Partial Public Class MainWindow
    Inherits System.Windows.Window

    '---DEKLARASI FUNCTION-----------------------------------'
    'agar memudahkan maka nama path harus disederhanakan terlebih dahulu sebelum dicocokan dengan nama spesifik software pada mainapp.vb
    Function getfilename(ByVal path As String) As String
        Dim infolder As Integer
        Do
            ' Mid is 1-based, so Mid(path, 2) drops exactly the first character on each pass.
            path = Mid(path, 2)
            infolder = InStr(path, "\")
        Loop Until infolder <= 0
        getfilename = path
    End Function
    ''' <summary>
    ''' Remove file format and .exe file format
    ''' </summary>
    ''' <param name="path">the source name of file</param>
    Function getfilenamewithoutextension(ByVal path As String) As String
        Dim infolder As Integer
        Do
            path = Mid(path, 2)
            infolder = InStr(path, "\")
        Loop Until infolder <= 0
        getfilenamewithoutextension = path
        ' Nothing compared with the Integer from InStr acts as 0, so this branch runs only when
        ' the name contains a dot. A name without one is returned unchanged.
        If InStr(getfilenamewithoutextension, ".") <> Nothing Then
            Do
                ' Removes one character per pass from the right. The loop stops as soon as the
                ' last dot has been cut away along with everything after it.
                getfilenamewithoutextension = Strings.Left(getfilenamewithoutextension, getfilenamewithoutextension.Length - 1)
                infolder = InStr(getfilenamewithoutextension, ".")
            Loop Until infolder <= 0
        End If
    End Function
    ''' <summary>
    ''' Gives a WPF image source for the icon that Windows associates with a file. An empty path
    ''' gives Nothing, and any failure during extraction or conversion gives the packaged
    ''' addfile.png instead. No return type is declared, so callers receive it as Object.
    ''' </summary>
    Function geticon(path As String)
        If path = "" Then
            geticon = Nothing
        Else
            Try
                ' ExtractAssociatedIcon returns a GDI+ Icon. Its native handle is converted into a
                ' WPF BitmapSource on the next line.
                Dim extractedicon As System.Drawing.Icon = System.Drawing.Icon.ExtractAssociatedIcon(path)
                geticon = System.Windows.Interop.Imaging.CreateBitmapSourceFromHIcon(extractedicon.Handle, Int32Rect.Empty, System.Windows.Media.Imaging.BitmapSizeOptions.FromEmptyOptions())
                ' Disposed only after the conversion, because CreateBitmapSourceFromHIcon reads
                ' from the icon's handle.
                extractedicon.Dispose()
            Catch ex As Exception
                ' Any exception lands here, whether the file is missing, the path is unreadable or
                ' the conversion fails, so the caller always gets an image for a non-empty path.
                geticon = New System.Windows.Media.Imaging.BitmapImage(New Uri("pack://application:,,,/addfile.png"))
            End Try
        End If
    End Function

    ''' <summary>
    ''' Reads each saved preference and applies it to both its flag field and its settings control.
    ''' Most files count as on only when their whole content is exactly "1", so a trailing newline
    ''' reads as off. Each setting has its own default when its file is missing, and most read
    ''' errors are swallowed, leaving that setting as it was.
    ''' </summary>
    Sub loadpreference()
        ' A 1 ms interval makes the hotkey check run as often as the dispatcher allows. The Tick
        ' handler is attached after Start, which is fine because ticks are dispatched later on the
        ' UI thread.
        hotkeydetect.Interval = TimeSpan.FromMilliseconds(1)
        hotkeydetect.Start()
        AddHandler hotkeydetect.Tick, AddressOf hotkeydetect_Tick

        Dim loadable As String
        Dim locationfolder As String
        ' Preference paths are built by plain concatenation onto appData, the same way
        ' mainbar_Loaded builds the Settings folder it creates before calling this method.
        locationfolder = appData & "Settings\"
        loadable = ""
        '----Loading Autohide Preference------'
        If My.Computer.FileSystem.FileExists(locationfolder & "autohide.txt") = True Then
            Try
                Dim reader As New StreamReader(locationfolder & "autohide.txt")
                loadable = reader.ReadToEnd()
                reader.Close()
                If loadable = "1" Then
                    isautohide = True
                    settingsautohide.IsChecked = True
                Else
                    isautohide = False
                    settingsautohide.IsChecked = False
                End If
            Catch ex As Exception
            End Try
        End If

        '----Loading AutoClose preference------'
        If My.Computer.FileSystem.FileExists(locationfolder & "autoclose.txt") = True Then
            Try
                Dim reader As New StreamReader(locationfolder & "autoclose.txt")
                loadable = reader.ReadToEnd()
                reader.Close()
                If loadable = "1" Then
                    isautoclose = True
                    settingsautoclose.IsChecked = True
                Else
                    isautoclose = False
                    settingsautoclose.IsChecked = False
                End If
            Catch ex As Exception
            End Try
        Else
            isautoclose = True
            settingsautoclose.IsChecked = True
        End If

        'auto start/autorun
        If checkshortcut() = True Then
            settingsautostart.IsChecked = True
        Else
            settingsautostart.IsChecked = False
        End If

        '----check AutoUpdate preference------'
        If My.Computer.FileSystem.FileExists(locationfolder & "autoupdate.txt") = True Then
            Try
                Dim reader As New StreamReader(locationfolder & "autoupdate.txt")
                loadable = reader.ReadToEnd()
                reader.Close()
                If loadable = "1" Then
                    isautoupdate = True
                    settingsautoupdate.IsChecked = True
                    ' Process.Start sits inside the Try, so a missing autoupdater.exe is swallowed
                    ' here. The same call in the missing-file branch has no Try around it.
                    Process.Start(App_Path() & "autoupdater.exe")
                Else
                    isautoupdate = False
                    settingsautoupdate.IsChecked = False
                End If
            Catch ex As Exception
            End Try
        Else
            isautoupdate = True
            settingsautoupdate.IsChecked = True
            Process.Start(App_Path() & "autoupdater.exe")
        End If

        '----check auto save screenshot preference------'
        If My.Computer.FileSystem.FileExists(locationfolder & "autosavess.txt") = True Then
            Try
                Dim reader As New StreamReader(locationfolder & "autosavess.txt")
                loadable = reader.ReadToEnd()
                reader.Close()
                ' This file holds either "0" or a folder path rather than "1". Any other content,
                ' including an empty file, turns auto-save on and shows that content as the path.
                If loadable <> "0" Then
                    isautosavess = True
                    settingsautosavess.IsChecked = True
                    settingsautosavesspath.Text = loadable
                Else
                    isautosavess = False
                    settingsautosavess.IsChecked = False
                End If
            Catch ex As Exception
            End Try
        End If

        '----check enable hotkey preference------'
        If My.Computer.FileSystem.FileExists(locationfolder & "enablehotkey.txt") = True Then
            Try
                Dim reader As New StreamReader(locationfolder & "enablehotkey.txt")
                loadable = reader.ReadToEnd()
                reader.Close()
                If loadable = "1" Then
                    isenablehotkey = True
                    settingsenablehotkey.IsChecked = True
                Else
                    isenablehotkey = False
                    settingsenablehotkey.IsChecked = False
                End If
            Catch ex As Exception
            End Try
        Else
            isenablehotkey = True
            settingsenablehotkey.IsChecked = True
        End If

        '----Loading AutoClose preference------'
        If My.Computer.FileSystem.FileExists(locationfolder & "autoclose.txt") = True Then
            Try
                Dim reader As New StreamReader(locationfolder & "autoclose.txt")
                loadable = reader.ReadToEnd()
                reader.Close()
                If loadable = "1" Then
                    isautoclose = True
                    settingsautoclose.IsChecked = True
                Else
                    isautoclose = False
                    settingsautoclose.IsChecked = False
                End If
            Catch ex As Exception
            End Try
        End If

        '----check Copy History preference------'
        copyhistorylastcopy = Clipboard.GetText()
        ' Copy history is off unless the file says exactly "1". A read error also forces it off,
        ' and only the "1" case starts its timer.
        If My.Computer.FileSystem.FileExists(locationfolder & "copyhistory.txt") = True Then
            Try
                Dim reader As New StreamReader(locationfolder & "copyhistory.txt")
                loadable = reader.ReadToEnd()
                reader.Close()
                If loadable = "1" Then
                    copyhistoryenable.IsChecked = True
                    iscopyhistoryenable = True
                    copyhistorytimer.Start()
                Else
                    copyhistoryenable.IsChecked = False
                    iscopyhistoryenable = False
                End If
            Catch ex As Exception
                copyhistoryenable.IsChecked = False
                iscopyhistoryenable = False
            End Try
        Else
            copyhistoryenable.IsChecked = False
            iscopyhistoryenable = False
        End If

        '----Loading cursor effect preference----'
        If My.Computer.FileSystem.FileExists(locationfolder & "cursor.txt") = True Then
            Try
                Dim reader As New StreamReader(locationfolder & "cursor.txt")
                loadable = reader.ReadToEnd()
                reader.Close()
                If loadable = "1" Then
                    cursoreffectenable.IsChecked = True
                    mouseauradetector.Start()
                Else
                    cursoreffectenable.IsChecked = False
                End If
            Catch ex As Exception
                cursoreffectenable.IsChecked = False
            End Try
        Else
            cursoreffectenable.IsChecked = False
        End If

        '---Loading cursor theme preference------
        If My.Computer.FileSystem.FileExists(locationfolder & "cursortheme.txt") = True Then
            Dim reader As New StreamReader(locationfolder & "cursortheme.txt")
            loadable = reader.ReadToEnd()
            reader.Close()
            If loadable = "0" Then
                setmouseaura("ball2.PNG")
                cursoreffectselection.SelectedIndex = 0
                mouseaura.Opacity = 0.2
            ElseIf loadable = "1" Then
                setmouseaura("ripple.png")
                cursoreffectselection.SelectedIndex = 1
                mouseaura.Opacity = 0.2
            Else
                setmouseaura("ball2.PNG")
                cursoreffectselection.SelectedIndex = 0
                mouseaura.Opacity = 0.2
            End If
        End If

        '----check language preference------'
        If My.Computer.FileSystem.FileExists(locationfolder & "languages.txt") = True Then
            Try
                Dim reader As New StreamReader(locationfolder & "languages.txt")
                loadable = reader.ReadToEnd()
                reader.Close()
                ' The string is converted implicitly to an Integer index. Non-numeric content
                ' throws, which falls through to the English default below.
                settingslanguages.SelectedIndex = loadable
                ' The index string goes through getlanguages to get the name passed to translate.
                ' The fallback branches pass "english" directly.
                translate(getlanguages(loadable))
            Catch ex As Exception
                settingslanguages.SelectedIndex = 0
                translate("english")
            End Try
        Else
            settingslanguages.SelectedIndex = 0
            translate("english")
        End If

        '----check theme preference------'
        If My.Computer.FileSystem.FileExists(locationfolder & "theme.txt") = True Then
            Try
                Dim reader As New StreamReader(locationfolder & "theme.txt")
                loadable = reader.ReadToEnd()
                reader.Close()
                ' Same implicit string-to-index conversion as the language setting. Both fallback
                ' paths select list index 8 but call themechanger with 0.
                settingstheme.SelectedIndex = loadable
                themechanger(loadable)
            Catch ex As Exception
                settingstheme.SelectedIndex = 8
                themechanger(0)
            End Try
        Else
            settingstheme.SelectedIndex = 8
            themechanger(0)
        End If

        '---Loading disappear list---
        If My.Computer.FileSystem.FileExists(locationfolder & "disappear.txt") = True Then
            Try
                Dim reader As New StreamReader(locationfolder & "disappear.txt")
                Dim values As String
                values = ""
                Do
                    ' ReadLine returns Nothing at end of file. In VB, Nothing equals "" when
                    ' compared as strings, so the final Nothing is not added, and the loop then
                    ' ends.
                    values = reader.ReadLine
                    If values <> "" Then
                        disappearlist.Items.Add(values)
                    End If
                Loop Until values Is Nothing
                reader.Close()
            Catch ex As Exception

            End Try
        End If
    End Sub
    '-----EVENT CLOSING LIST -------------------------------------------------------------
    Private Sub disappear_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        e.Cancel = True
        disappear.Hide()
    End Sub
    Private Sub album_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        e.Cancel = True
        ' sender is typed as Object, so hide() is a late-bound call on whichever window raised the
        ' event.
        sender.hide()
    End Sub
    Private Sub about_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        e.Cancel = True
        sender.hide()
    End Sub
    Private Sub help_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        e.Cancel = True
        sender.hide()
    End Sub
    Private Sub settings_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        e.Cancel = True
        sender.hide()
    End Sub
    ''' <summary>
    ''' Only turns notif's visibility off. This close is not cancelled, so the bar itself does
    ''' close.
    ''' </summary>
    Private Sub mainbar_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mainbar.Closing
        notif.Visible = False
    End Sub
    ''' <summary>
    ''' Builds the whole UI while the bar is collapsed, then makes it visible at the very end. The
    ''' order matters: the panels are created first, then the folders are ensured, then the saved
    ''' data and preferences are loaded, and only then do the timers start.
    ''' </summary>
    Private Sub mainbar_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles mainbar.Loaded
        Me.Visibility = System.Windows.Visibility.Collapsed
        Me.Top = 0
        Me.Left = 0
        ' The bar spans the full screen width at the top-left corner and is 20 px high. Panels
        ' such as personal later use Me.Height as their Top, so they open just below the bar.
        Me.Width = screenwidth
        Me.Height = 20
        bar.Width = Me.Width
        bar.Height = Me.Height
        mainbar.Opacity = 0.9
        bar.Opacity = mainbar.Opacity
        createmessenger()
        createpersonal()
        createrun()
        createmyapps()
        createquicknote()
        createmultiwindow()
        createmyappsitemcontextmenu()
        createmyappsfoldercontextmenu()
        createmusicplayer()
        createmusicalbum()
        createsettings()
        createhelp()
        createabout()
        createnotif()
        createcursoreffect()
        createmouseaura()
        createdisappear()
        createcopyhistory()

        'Hide show desktop mouse aura
        Helper.RemoveFromAltTab(New WindowInteropHelper(mouseaura).Handle)

        'This is the important part - create application paths
        If System.IO.Directory.Exists(appData & "Apps") = False Then
            System.IO.Directory.CreateDirectory(appData & "Apps")
        End If
        If System.IO.Directory.Exists(appData & "Apps\Modif") = False Then
            System.IO.Directory.CreateDirectory(appData & "Apps\Modif")
        End If
        If System.IO.Directory.Exists(appData & "Apps\Modif\Folder") = False Then
            System.IO.Directory.CreateDirectory(appData & "Apps\Modif\Folder")
        End If
        ' A missing Settings folder is treated as a first run, so the help window opens on the
        ' intro page as soon as the folder is created.
        If System.IO.Directory.Exists(appData & "Settings") = False Then
            System.IO.Directory.CreateDirectory(appData & "Settings")
            help.Show()
            showhelp("intro")
        End If
        If System.IO.Directory.Exists(appData & "Music") = False Then
            System.IO.Directory.CreateDirectory(appData & "Music")
        End If
        If System.IO.Directory.Exists(appData & "Copyhistory") = False Then
            System.IO.Directory.CreateDirectory(appData & "Copyhistory")
        End If
        ' version.txt is overwritten with "143" on every load, and any write failure is ignored.
        Try
            Dim writer As New StreamWriter(appData & "version.txt")
            writer.Write("143")
            writer.Close()
        Catch ex As Exception

        End Try
        'Loading user saved preference
        loadmyapps() 'Loading apps
        loadmusic()  'loading music
        loadpreference()
        refreshcopyhistory()
        hwndchange.Start()
        multigridposition.Start()
        multiwindowmove.Start()
        ' Manual means the media element plays only when code calls Play, not automatically when a
        ' source is set.
        mplayer.LoadedBehavior = MediaState.Manual
        'Start autohide
        autohide.Interval = TimeSpan.FromMilliseconds(1)
        AddHandler autohide.Tick, AddressOf autohide_Tick
        autohide.Start()
        Me.Visibility = System.Windows.Visibility.Visible
    End Sub


    '-----APPS START HERE --------------------------------------------------------
    Private Sub runpath_KeyDown(sender As System.Windows.Controls.TextBox, e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Return Then
            Try
                System.Diagnostics.Process.Start(sender.Text)
            Catch ex As Exception
                ' Only "indonesia" gets the Indonesian message; every other language value gets
                ' the English one.
                If languages = "indonesia" Then
                    MsgBox("Perintah atau lokasi yang anda masukan tidak dapat dijalankan", MsgBoxStyle.Critical, "DeskCom Error")
                Else
                    MsgBox("Error - No such path or command can be executed", MsgBoxStyle.Critical, "DeskCom Error")
                End If
            End Try
            sender.Text = ""
            If isautoclose = True Then
                closewindow("null")
            End If
        End If
    End Sub
    '----personal--------
    Private Sub personallabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles personallabel.MouseDown
        closewindow("personal")
        personal.Show()
        Me.Activate()
        If ispersonal = False Then
            ' Re-anchors the panel just under the bar each time it opens, for example at 20 px for
            ' the 20 px bar.
            personal.Top = Me.Height
            Dim personalshow As New ThicknessAnimation()
            personalshow.From = New Thickness(-150, 0, 0, 0)
            personalshow.To = New Thickness(0, 0, 0, 0)
            personalshow.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            personalgrid.BeginAnimation(Grid.MarginProperty, personalshow)
            Dim personalfade As New DoubleAnimation()
            personalfade.From = 0.1
            personalfade.To = 0.9
            personalfade.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            personal.BeginAnimation(Window.OpacityProperty, personalfade)
            personal.Width = 150
            ' Late-bound read of the clicked label's left margin, so the panel opens under the
            ' label that was clicked.
            personal.Left = sender.margin.left
            ispersonal = True
            Exit Sub
        Else
            Dim personalhide As New ThicknessAnimation()
            ' Starting from the current margin rather than 0 keeps the slide smooth if the opening
            ' animation is still running.
            personalhide.From = New Thickness(personalgrid.Margin.Left, 0, 0, 0)
            personalhide.To = New Thickness(-150, 0, 0, 0)
            personalhide.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            personalgrid.BeginAnimation(Grid.MarginProperty, personalhide)
            Dim personalfade As New DoubleAnimation()
            personalfade.From = 0.9
            personalfade.To = 0
            personalfade.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            ' The window stays shown at opacity 0. With AllowsTransparency set in createpersonal,
            ' this makes it invisible without a Hide call.
            personal.BeginAnimation(Window.OpacityProperty, personalfade)
            ispersonal = False
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Shared by every menu label in the panel. Hover and leave both pass the current themecolor
    ''' along with the label.
    ''' </summary>
    Private Sub anylabel_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs)
        mouseleaveme(themecolor, sender)
    End Sub
    Private Sub anylabel_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs)
        mousehoverme(themecolor, sender)
    End Sub
    ''' <summary>
    ''' Each shortcut handler launches its program and silently ignores a launch failure. The
    ''' auto-close step runs whether or not the launch worked.
    ''' </summary>
    Private Sub personalexplorer_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Try
            Process.Start("explorer.exe")
        Catch ex As Exception
        End Try
        If isautoclose = True Then
            closewindow("null")
        End If
    End Sub
    Private Sub personalcontrol_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Try
            ' Started by name rather than by full path, like "calc" below.
            Process.Start("control")
        Catch ex As Exception
        End Try
        If isautoclose = True Then
            closewindow("null")
        End If
    End Sub
    Private Sub personalnotepad_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Try
            Process.Start("notepad.exe")
        Catch ex As Exception
        End Try
        If isautoclose = True Then
            closewindow("null")
        End If
    End Sub
    Private Sub personalpaint_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Try
            Process.Start("mspaint.exe")
        Catch ex As Exception
        End Try
        If isautoclose = True Then
            closewindow("null")
        End If
    End Sub
    ''' <summary>
    ''' Opens the settings window, which settings_Closing keeps alive by hiding it instead of
    ''' closing it.
    ''' </summary>
    Private Sub personalsettings_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        settings.Show()
        If isautoclose = True Then
            closewindow("null")
        End If
    End Sub
    Private Sub personalhelp_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Selects the intro page before showing the help window, so it always opens at the start.
        showhelp("intro")
        help.Show()
        If isautoclose = True Then
            closewindow("null")
        End If
    End Sub
    Private Sub personalabout_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        about.Show()
        If isautoclose = True Then
            closewindow("null")
        End If
    End Sub
    Private Sub personalexit_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Closes this window. Unlike the side windows, this close is not cancelled.
        Me.Close()
    End Sub

    Private Sub personalcalculator_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Try
            Process.Start("calc")
        Catch ex As Exception
        End Try
        If isautoclose = True Then
            closewindow("null")
        End If
    End Sub
    Private Sub personallabel_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles personallabel.MouseLeave
        mouseleaveme(themecolor, sender)
    End Sub
    Private Sub personallabel_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles personallabel.MouseMove
        mousehoverme(themecolor, sender)
    End Sub

    ''' <summary>
    ''' Builds the general menu: a 150-wide panel with one row for each shortcut, an icon and its
    ''' label, each row 30 px below the one before. Like the other panels it starts just below the
    ''' bar at zero opacity.
    ''' </summary>
    Public Sub createpersonal()
        ' AllowsTransparency must be set before the window is first shown. Together with the None
        ' window style, it lets the opacity animations in personallabel_MouseDown fade the panel.
        personal.Background = Me.Background
        personal.AllowsTransparency = True
        personal.Width = 150
        personal.Height = 280
        personal.Top = Me.Height
        ' Starts fully transparent, so the first Show is invisible until the fade-in animation
        ' runs.
        personal.Opacity = 0
        personal.ResizeMode = Windows.ResizeMode.NoResize
        personal.WindowStyle = Windows.WindowStyle.None
        personal.ShowInTaskbar = False
        personal.Topmost = True
        personalgrid.VerticalAlignment = Windows.VerticalAlignment.Top
        personalgrid.HorizontalAlignment = Windows.HorizontalAlignment.Left
        personalgrid.Width = personal.Width
        personalgrid.Height = personal.Height
        ' A zero left margin is the shown position; the toggle animations move it between -150 and
        ' 0.
        personalgrid.Margin = New Thickness(0, 0, 0, 0)
        explorerpic.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/explorer.png"))
        controlpic.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/control.png"))
        notepadpic.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/notepad.png"))
        calculatorpic.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/calculator.png"))
        paintpic.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/paint.png"))
        settingspic.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/settings.png"))
        helppic.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/help.png"))
        aboutpic.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/about.png"))
        exitpic.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/exit.png"))
        ' translate names the settings, help, about and exit labels.
        explorerlabel.Content = "Explorer"
        controllabel.Content = "Control Panel"
        notepadlabel.Content = "Notepad"
        calculatorlabel.Content = "Calculator"
        paintlabel.Content = "Paint"
        ' Row by row, 30 px apart: the icon at left 10 and its label beside it, and both start
        ' the same shortcut.
        explorerpic.VerticalAlignment = Windows.VerticalAlignment.Top
        explorerpic.HorizontalAlignment = Windows.HorizontalAlignment.Left
        explorerpic.Margin = New Thickness(10, 10, 0, 0)
        explorerpic.Width = 20
        explorerpic.Height = 20
        explorerpic.Cursor = Cursors.Hand
        explorerlabel.VerticalAlignment = Windows.VerticalAlignment.Top
        explorerlabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' Each label sits 3 px higher than its 20 px icon, so the 26 px label is centred on the
        ' icon row: top 7 against top 10.
        explorerlabel.Margin = New Thickness(35, 7, 0, 0)
        ' Fills the rest of the 150 px panel after the 35 px icon column, giving 115 px.
        explorerlabel.Width = personal.Width - 35
        explorerlabel.Height = 26
        explorerlabel.FontWeight = FontWeights.Bold
        explorerlabel.Cursor = Cursors.Hand
        controlpic.VerticalAlignment = Windows.VerticalAlignment.Top
        controlpic.HorizontalAlignment = Windows.HorizontalAlignment.Left
        controlpic.Margin = New Thickness(10, 40, 0, 0)
        controlpic.Width = 20
        controlpic.Height = 20
        controlpic.Cursor = Cursors.Hand
        controllabel.VerticalAlignment = Windows.VerticalAlignment.Top
        controllabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        controllabel.Margin = New Thickness(35, 37, 0, 0)
        controllabel.Width = personal.Width - 35
        controllabel.Height = 26
        controllabel.FontWeight = FontWeights.Bold
        controllabel.Cursor = Cursors.Hand
        notepadpic.VerticalAlignment = Windows.VerticalAlignment.Top
        notepadpic.HorizontalAlignment = Windows.HorizontalAlignment.Left
        notepadpic.Margin = New Thickness(10, 70, 0, 0)
        notepadpic.Width = 20
        notepadpic.Height = 20
        notepadpic.Cursor = Cursors.Hand
        notepadlabel.VerticalAlignment = Windows.VerticalAlignment.Top
        notepadlabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        notepadlabel.Margin = New Thickness(35, 67, 0, 0)
        notepadlabel.Width = personal.Width - 35
        notepadlabel.Height = 26
        notepadlabel.FontWeight = FontWeights.Bold
        notepadlabel.Cursor = Cursors.Hand
        calculatorpic.VerticalAlignment = Windows.VerticalAlignment.Top
        calculatorpic.HorizontalAlignment = Windows.HorizontalAlignment.Left
        calculatorpic.Margin = New Thickness(10, 100, 0, 0)
        calculatorpic.Width = 20
        calculatorpic.Height = 20
        calculatorpic.Cursor = Cursors.Hand
        calculatorlabel.VerticalAlignment = Windows.VerticalAlignment.Top
        calculatorlabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        calculatorlabel.Margin = New Thickness(35, 97, 0, 0)
        calculatorlabel.Width = personal.Width - 35
        calculatorlabel.Height = 26
        calculatorlabel.FontWeight = FontWeights.Bold
        calculatorlabel.Cursor = Cursors.Hand
        paintpic.VerticalAlignment = Windows.VerticalAlignment.Top
        paintpic.HorizontalAlignment = Windows.HorizontalAlignment.Left
        paintpic.Margin = New Thickness(10, 130, 0, 0)
        paintpic.Width = 20
        paintpic.Height = 20
        paintpic.Cursor = Cursors.Hand
        paintlabel.VerticalAlignment = Windows.VerticalAlignment.Top
        paintlabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        paintlabel.Margin = New Thickness(35, 127, 0, 0)
        paintlabel.Width = personal.Width - 35
        paintlabel.Height = 26
        paintlabel.FontWeight = FontWeights.Bold
        paintlabel.Cursor = Cursors.Hand
        settingspic.VerticalAlignment = Windows.VerticalAlignment.Top
        settingspic.HorizontalAlignment = Windows.HorizontalAlignment.Left
        settingspic.Margin = New Thickness(10, 160, 0, 0)
        settingspic.Width = 20
        settingspic.Height = 20
        settingspic.Cursor = Cursors.Hand
        settingslabel.VerticalAlignment = Windows.VerticalAlignment.Top
        settingslabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        settingslabel.Margin = New Thickness(35, 157, 0, 0)
        settingslabel.Width = personal.Width - 35
        settingslabel.Height = 26
        settingslabel.FontWeight = FontWeights.Bold
        settingslabel.Cursor = Cursors.Hand
        helppic.VerticalAlignment = Windows.VerticalAlignment.Top
        helppic.HorizontalAlignment = Windows.HorizontalAlignment.Left
        helppic.Margin = New Thickness(10, 190, 0, 0)
        helppic.Width = 20
        helppic.Height = 20
        helppic.Cursor = Cursors.Hand
        helplabel.VerticalAlignment = Windows.VerticalAlignment.Top
        helplabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        helplabel.Margin = New Thickness(35, 187, 0, 0)
        helplabel.Width = personal.Width - 35
        helplabel.Height = 26
        helplabel.FontWeight = FontWeights.Bold
        helplabel.Cursor = Cursors.Hand
        aboutpic.VerticalAlignment = Windows.VerticalAlignment.Top
        aboutpic.HorizontalAlignment = Windows.HorizontalAlignment.Left
        aboutpic.Margin = New Thickness(10, 220, 0, 0)
        aboutpic.Width = 20
        aboutpic.Height = 20
        aboutpic.Cursor = Cursors.Hand
        aboutlabel.VerticalAlignment = Windows.VerticalAlignment.Top
        aboutlabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        aboutlabel.Margin = New Thickness(35, 217, 0, 0)
        aboutlabel.Width = personal.Width - 35
        aboutlabel.Height = 26
        aboutlabel.FontWeight = FontWeights.Bold
        aboutlabel.Cursor = Cursors.Hand
        exitpic.VerticalAlignment = Windows.VerticalAlignment.Top
        exitpic.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' The ninth row ends at 250 + 20 = 270, inside the 280 px panel height.
        exitpic.Margin = New Thickness(10, 250, 0, 0)
        exitpic.Width = 20
        exitpic.Height = 20
        exitpic.Cursor = Cursors.Hand
        exitlabel.VerticalAlignment = Windows.VerticalAlignment.Top
        exitlabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        exitlabel.Margin = New Thickness(35, 247, 0, 0)
        exitlabel.Width = personal.Width - 35
        exitlabel.Height = 26
        exitlabel.FontWeight = FontWeights.Bold
        exitlabel.Cursor = Cursors.Hand
        ' Icons and labels are added in pairs in row order. The positions come from the margins,
        ' so the order does not affect the layout.
        personalgrid.Children.Add(explorerpic)
        personalgrid.Children.Add(explorerlabel)
        personalgrid.Children.Add(controlpic)
        personalgrid.Children.Add(controllabel)
        personalgrid.Children.Add(notepadpic)
        personalgrid.Children.Add(notepadlabel)
        personalgrid.Children.Add(calculatorpic)
        personalgrid.Children.Add(calculatorlabel)
        personalgrid.Children.Add(paintpic)
        personalgrid.Children.Add(paintlabel)
        personalgrid.Children.Add(settingspic)
        personalgrid.Children.Add(settingslabel)
        personalgrid.Children.Add(helppic)
        personalgrid.Children.Add(helplabel)
        personalgrid.Children.Add(aboutpic)
        personalgrid.Children.Add(aboutlabel)
        personalgrid.Children.Add(exitpic)
        personalgrid.Children.Add(exitlabel)
        personal.Content = personalgrid
        ' Each row's icon and label share one handler, so clicking either part starts the same
        ' action.
        AddHandler explorerpic.MouseDown, AddressOf personalexplorer_MouseDown
        AddHandler controlpic.MouseDown, AddressOf personalcontrol_MouseDown
        AddHandler notepadpic.MouseDown, AddressOf personalnotepad_MouseDown
        AddHandler calculatorpic.MouseDown, AddressOf personalcalculator_MouseDown
        AddHandler paintpic.MouseDown, AddressOf personalpaint_MouseDown
        AddHandler settingspic.MouseDown, AddressOf personalsettings_MouseDown
        AddHandler helppic.MouseDown, AddressOf personalhelp_MouseDown
        AddHandler aboutpic.MouseDown, AddressOf personalabout_MouseDown
        AddHandler exitpic.MouseDown, AddressOf personalexit_MouseDown
        AddHandler explorerlabel.MouseDown, AddressOf personalexplorer_MouseDown
        AddHandler controllabel.MouseDown, AddressOf personalcontrol_MouseDown
        AddHandler notepadlabel.MouseDown, AddressOf personalnotepad_MouseDown
        AddHandler calculatorlabel.MouseDown, AddressOf personalcalculator_MouseDown
        AddHandler paintlabel.MouseDown, AddressOf personalpaint_MouseDown
        AddHandler settingslabel.MouseDown, AddressOf personalsettings_MouseDown
        AddHandler helplabel.MouseDown, AddressOf personalhelp_MouseDown
        AddHandler aboutlabel.MouseDown, AddressOf personalabout_MouseDown
        AddHandler exitlabel.MouseDown, AddressOf personalexit_MouseDown
        ' Hover and leave handlers go on the labels only; the icons get click handlers but no
        ' hover effect.
        AddHandler explorerlabel.MouseMove, AddressOf anylabel_MouseMove
        AddHandler controllabel.MouseMove, AddressOf anylabel_MouseMove
        AddHandler notepadlabel.MouseMove, AddressOf anylabel_MouseMove
        AddHandler calculatorlabel.MouseMove, AddressOf anylabel_MouseMove
        AddHandler paintlabel.MouseMove, AddressOf anylabel_MouseMove
        AddHandler settingslabel.MouseMove, AddressOf anylabel_MouseMove
        AddHandler helplabel.MouseMove, AddressOf anylabel_MouseMove
        AddHandler aboutlabel.MouseMove, AddressOf anylabel_MouseMove
        AddHandler exitlabel.MouseMove, AddressOf anylabel_MouseMove
        AddHandler explorerlabel.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler controllabel.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler notepadlabel.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler calculatorlabel.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler paintlabel.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler settingslabel.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler helplabel.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler aboutlabel.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler exitlabel.MouseLeave, AddressOf anylabel_MouseLeave
    End Sub

End Class
