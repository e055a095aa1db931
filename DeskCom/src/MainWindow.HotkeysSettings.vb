' Holds the main window's hotkey, quick note, screenshot, autohide and settings-window code,
' driven by two timer ticks and a few click handlers. hotkeydetect_Tick polls Alt plus a second
' key on each tick and calls into music playback, TakeScreenShot, the quick note window and
' multichangemode. autohide_Tick collapses the bar for foreground processes on disappearlist,
' slides it up and down in autohide mode, and otherwise fits maximized windows below it. Both
' ticks share flags such as isquicknote, isdisappear and ismusicplaying with the rest of the
' class. createsettings builds the settings window in code once, wiring its handlers and stacking
' each control's margin on the one above it.
Imports System.Threading.Thread
Imports System.Windows.Media.Imaging
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports System.Windows
Imports System.IO
Imports Keys = System.Windows.Forms.Keys

Partial Public Class MainWindow
    Inherits Window

    'Quick Note Save Button
    Private Sub quicknotesave_MouseDown(ByVal sender As Controls.Image, ByVal e As Input.MouseButtonEventArgs)
        ' An empty path means the note was never saved, so the user is sent to saveas; otherwise
        ' the file is overwritten in place.
        If quicknotefilepath <> "" Then
            Try
                ' StreamWriter on a path replaces any existing content, and WriteLine adds a
                ' trailing line break after the note text.
                Dim sw As New System.IO.StreamWriter(quicknotefilepath)
                sw.WriteLine(quicknotetext.Text)
                sw.Close()
            Catch ex As Exception
                ' Any write error, such as a missing folder or a denied file, shows a localized
                ' message and then falls back to saveas so the text is not lost.
                If languages = "indonesia" Then
                    MsgBox("Tidak dapat menyimpan ke lokasi ini.", vbCritical, "Kesalahan Menyimpan Quick Note")
                Else
                    MsgBox("Something went wrong when saving to this location.", vbCritical, "Error saving Quick Note")
                End If
                saveas(quicknotetext.Text)
            End Try
        Else
            saveas(quicknotetext.Text)
        End If
    End Sub
    'Quick Note Save As Button
    Private Sub quicknotesaveas_MouseDown(ByVal sender As Controls.Image, ByVal e As Input.MouseButtonEventArgs)
        ' Always goes to saveas, even when quicknotefilepath is already set.
        saveas(quicknotetext.Text)
    End Sub
    'Quick Note Font changing as textbox content change
    Private Sub quicknotefont_TextChanged(sender As Object, e As EventArgs)
        Try
            ' Font box edits apply at once; IsNumeric accepts decimals, which CInt rounds, so
            ' "12.6" gives size 13.
            If IsNumeric(quicknotefont.Text) Then
                quicknotetext.FontSize = CInt(quicknotefont.Text)
            Else
                ' Non-numeric input such as "abc" is replaced by the current size, for example
                ' "14". This assignment raises TextChanged again, but that pass sees numeric text
                ' and stops.
                quicknotefont.Text = CStr(quicknotetext.FontSize)
            End If
        Catch ex As Exception
            ' Values IsNumeric accepts but CInt or WPF reject, such as an overflowing number or a
            ' size of zero, land here and also revert the box.
            quicknotefont.Text = CStr(quicknotetext.FontSize)
        End Try
    End Sub
    ''' <summary>
    ''' Captures the primary screen into a PNG, either through a save dialog or by auto-numbering a
    ''' file in the autosave folder, depending on isautosavess.
    ''' </summary>
    Public Sub TakeScreenShot()
        Dim sz As New System.Drawing.Size(My.Computer.Screen.Bounds.Width, My.Computer.Screen.Bounds.Height)
        Dim bmp As New System.Drawing.Bitmap(My.Computer.Screen.Bounds.Width, My.Computer.Screen.Bounds.Height)
        Dim gr As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
        ' Copies from screen origin (0,0) at the primary screen's size, so other monitors are not
        ' captured.
        gr.CopyFromScreen(New System.Drawing.Point(0, 0), New System.Drawing.Point(0, 0), sz)
        ' The Graphics is released right after the copy; the bitmap stays alive until the final
        ' Dispose.
        gr.Dispose()
        If isautosavess = False Then
            Dim saveFileDialog = New Microsoft.Win32.SaveFileDialog()
            saveFileDialog.DefaultExt = "png"
            saveFileDialog.Filter = "Png Files|*.png"
            saveFileDialog.FileName = "Screenshot"

            ' ShowDialog returns a nullable Boolean; Cancel or closing the dialog skips saving
            ' without any message.
            If saveFileDialog.ShowDialog() = True Then
                Try
                    bmp.Save(saveFileDialog.FileName, System.Drawing.Imaging.ImageFormat.Png)
                Catch ex As Exception
                    If languages = "indonesia" Then
                        showmessenger("Screenshot tidak dapat disimpan")
                    Else
                        showmessenger("The Screenshot cannot be saved")
                    End If
                End Try
            End If
        Else
            ' The folder comes from the settings text box, so createsettings and the browse
            ' handler determine its value.
            Dim x As String = settingsautosavesspath.Text
            Try
                ' i starts as the text "0"; i + 1 converts it to a number and back, so candidates
                ' run Screenshot1.png, Screenshot2.png and so on.
                Dim i As String = "0"
                Dim f As String = ""
                Do
                    i = i + 1
                    ' If Screenshot1.png and Screenshot2.png already exist, the loop stops at
                    ' Screenshot3.png, so earlier shots are never overwritten.
                    f = x + "\Screenshot" + i + ".png"
                Loop While File.Exists(f)
                ' A failure to save, such as a bad folder, is told in the same notice.
                bmp.Save(f, System.Drawing.Imaging.ImageFormat.Png)
                If languages = "indonesia" Then
                    showmessenger("Screenshot telah disimpan")
                Else
                    showmessenger("The Screenshot has been saved")
                End If
            Catch ex As Exception
                If languages = "indonesia" Then
                    showmessenger("Screenshot tidak dapat disimpan")
                Else
                    showmessenger("The Screenshot cannot be saved")
                End If
            End Try
        End If
        ' Reached on every path, including cancel and failed saves, so the bitmap is always
        ' released.
        bmp.Dispose()
    End Sub
    'Hotkey Detector
    Private Sub hotkeydetect_Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' Each check below is independent, so holding several combos in one tick runs each
        ' matching action. With the keys held, an action repeats on every tick.
        If isenablehotkey = True Then
            ' GetAsyncKeyState is the Win32 key-state call; any nonzero result counts as pressed,
            ' and And with AltKeyDown's True (-1) keeps those bits.
            If My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(Keys.A) Or GetAsyncKeyState(Keys.NumPad1)) Then 'ALT + A = Music Previous
                If ismusicplaying = True Then
                    If musicplayerlist.Count > 0 Then
                        mplayer.Stop()
                        ' Steps back with wraparound: with 5 tracks and index 0, it becomes -1 and
                        ' then 4.
                        musicplayercurrent -= 1
                        If musicplayercurrent < 0 Then
                            musicplayercurrent = (musicplayerlist.Count - 1)
                        End If
                        ' Sleep pauses the calling thread for 100 ms between stopping and starting
                        ' the next track.
                        Sleep(100)
                        playmusic(musicplayerlist(musicplayercurrent))
                    End If
                End If
            End If
            If My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(Keys.S) Or GetAsyncKeyState(Keys.NumPad2)) Then 'ALT + S = Music Next
                If ismusicplaying = True Then
                    If musicplayerlist.Count > 0 Then
                        mplayer.Stop()
                        musicplayercurrent += 1
                        ' Steps forward with wraparound: with 5 tracks, index 4 becomes 5 and is
                        ' reset to 0.
                        If musicplayercurrent > (musicplayerlist.Count - 1) Then
                            musicplayercurrent = 0
                        End If
                        Sleep(100)
                        playmusic(musicplayerlist(musicplayercurrent))
                    End If
                End If
            End If
            ' Stop works whether or not music is playing, resetting the index to the first track,
            ' the title text and the play icon.
            If My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(Keys.D) Or GetAsyncKeyState(Keys.NumPad3)) Then 'ALT+D = Music Stop
                ' Errors from the player or the icon load are ignored so a stop never breaks the
                ' polling tick.
                Try
                    mplayer.Stop()
                    musicplayercurrent = 0
                    musicplayersong.Text = "Deskcom Music Player"
                    ismusicplaying = False
                    musicplayerplay.Source = New BitmapImage(New Uri("pack://application:,,,/play.png"))
                Catch ex As Exception

                End Try
            End If
            If My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(Keys.F) Or GetAsyncKeyState(Keys.NumPad4)) Then 'ALT+F = Screenshot
                TakeScreenShot()
            End If
            ' Brings up the quick note and appends clipboard text to it; the slide-in animation
            ' runs only on the first open, while isquicknote is False.
            If My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(Keys.Q) Or GetAsyncKeyState(Keys.NumPad5)) Then 'ALT+Q = Quicknote
                closewindow("quicknote")
                quicknote.Show()
                quicknote.Top = 0
                quicknote.Activate()
                If isquicknote = False Then
                    Dim heightAnimation = New DoubleAnimation()
                    ' Top animates from fully above the screen down to this window's Height, so
                    ' the note lands just under the bar.
                    heightAnimation.From = -quicknote.Height
                    heightAnimation.To = Height
                    heightAnimation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
                    quicknote.BeginAnimation(Window.TopProperty, heightAnimation)
                    Dim widthAnimation = New DoubleAnimation()
                    ' Width grows from 10 to 400 over the same half second as the drop.
                    widthAnimation.From = 10
                    widthAnimation.To = 400
                    widthAnimation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
                    quicknote.BeginAnimation(Window.WidthProperty, widthAnimation)
                    ' The note fades in and its grid slides back from -150, as from the label.
                    Dim anm As New ThicknessAnimation
                    anm.From = New Thickness(-150, 0, 0, 0)
                    anm.To = New Thickness(0, 0, 0, 0)
                    anm.Duration = New Duration(TimeSpan.FromSeconds(0.5))
                    quicknotegrid.BeginAnimation(Window.MarginProperty, anm)
                    Dim anm2 As New DoubleAnimation
                    ' Opacity rises to 0.9 rather than 1, leaving the note slightly see-through.
                    anm2.From = 0.1
                    anm2.To = 0.9
                    anm2.Duration = New Duration(TimeSpan.FromSeconds(0.5))
                    quicknote.BeginAnimation(Window.OpacityProperty, anm2)
                    ' Lines the note's left edge up with quicklabel's left margin.
                    quicknote.Left = quicklabel.Margin.Left
                    ' Set after the animations so later presses only refocus the note and append
                    ' text instead of replaying the slide.
                    isquicknote = True
                End If
                Try
                    ' Each press appends the current clipboard text again; a failed clipboard read
                    ' is ignored and leaves the note unchanged.
                    Dim ip As String = Clipboard.GetText
                    quicknotetext.Text += ip
                Catch ex As Exception

                End Try
            End If
            ' Alt with W or F8 plus digit 1 through 6 picks mode 0 through 5; the digit keys are
            ' the top-row ones, not the numpad.
            If My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(Keys.W) Or GetAsyncKeyState(Keys.F8)) _
                And GetAsyncKeyState(Keys.D1) Then
                ' Sound effects are muted and hwndchange is stopped only around multichangemode,
                ' then both are restored, so switching by hotkey is silent and the timer does not
                ' run mid-change.
                issoundeffect = False
                hwndchange.Stop()
                multichangemode(0, True)
                hwndchange.Start()
                issoundeffect = True
            End If
            If My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(Keys.W) Or GetAsyncKeyState(Keys.F8)) _
                And GetAsyncKeyState(Keys.D2) Then
                issoundeffect = False
                hwndchange.Stop()
                multichangemode(1, True)
                hwndchange.Start()
                issoundeffect = True
            End If
            If My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(Keys.W) Or GetAsyncKeyState(Keys.F8)) _
                And GetAsyncKeyState(Keys.D3) Then
                issoundeffect = False
                hwndchange.Stop()
                multichangemode(2, True)
                hwndchange.Start()
                issoundeffect = True
            End If
            If My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(Keys.W) Or GetAsyncKeyState(Keys.F8)) _
                And GetAsyncKeyState(Keys.D4) Then
                issoundeffect = False
                hwndchange.Stop()
                multichangemode(3, True)
                hwndchange.Start()
                issoundeffect = True
            End If
            If My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(Keys.W) Or GetAsyncKeyState(Keys.F8)) _
                And GetAsyncKeyState(Keys.D5) Then
                issoundeffect = False
                hwndchange.Stop()
                multichangemode(4, True)
                hwndchange.Start()
                issoundeffect = True
            End If
            If My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(Keys.W) Or GetAsyncKeyState(Keys.F8)) _
                And GetAsyncKeyState(Keys.D6) Then
                issoundeffect = False
                hwndchange.Stop()
                multichangemode(5, True)
                hwndchange.Start()
                issoundeffect = True
            End If
        End If
    End Sub
    'Check When We Should Autohide Deskcom
    Private Sub autohide_Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs on each autohide timer tick: first the per-application disappear check, then either
        ' autohide sliding or fitting maximized windows below the bar.
        Dim checkfullscreen As Boolean = False
        Dim foregrounditem, windowprocessid As Integer
        Dim foregrndprocessname As String
        windowprocessid = 0
        foregrounditem = GetForegroundWindow()
        ' The process lookup and list scan run only when the foreground window changes;
        ' isdisappear keeps its last result between changes.
        If autohidehwnd <> foregrounditem Then
            autohidehwnd = foregrounditem
            GetWindowThreadProcessId(autohidehwnd, windowprocessid)
            Dim proc As Process = Process.GetProcessById(windowprocessid)
            ' ProcessName has no extension, so ".exe" is added to match list entries, for example
            ' notepad becomes notepad.exe.
            foregrndprocessname = proc.ProcessName + ".exe"
            isdisappear = False
            For Each item As Object In disappearlist.Items
                If isdisappear = False Then
                    ' Comparison ignores case, so "NOTEPAD.EXE" in the list matches notepad.exe.
                    ' After the first match isdisappear is True and the remaining items are
                    ' skipped.
                    If UCase(item) = UCase(foregrndprocessname) Then
                        Me.Visibility = Visibility.Collapsed
                        isdisappear = True
                    End If
                End If
            Next
            ' With no match the bar is made visible again, undoing an earlier collapse when focus
            ' moves away.
            If isdisappear = False Then
                Me.Visibility = Visibility.Visible
            End If
        End If
        If isautohide = True Then 'Deskcom Hide
            screenheight = SystemParameters.PrimaryScreenHeight
            screentop = 0
            ' Only the top five pixels of the screen (Y from 0 to 5) reveal the bar.
            If System.Windows.Forms.Control.MousePosition.Y >= 0 And System.Windows.Forms.Control.MousePosition.Y <= 5 Then
                ' Reveals 3 px per tick; from just below zero one step can pass 0, and the next
                ' tick's else branch sets it back to 0.
                If Top < 0 Then
                    Top += 3
                Else
                    Top = 0
                End If
            Else
                ' The bar hides only while all seven open-state flags are False, so it stays down
                ' while any of them is set.
                If ispersonal = False Then
                    If ismyapps = False Then
                        If ismultiwindow = False Then
                            If isquicknote = False Then
                                If isrun = False Then
                                    If ismusicplayer = False Then
                                        If iscursoreffect = False Then
                                            If Top > -Height Then
                                                ' Hides 3 px per tick. With Height 40 it goes 0, -3,
                                                ' ... -42, and the next tick clamps it to -40.
                                                Top -= 3
                                            Else
                                                Top = -Height
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Else 'Deskcom Show
            ' Without autohide the bar reserves its own height at the top, so the usable area
            ' starts at Height and is that much shorter.
            screentop = Height
            screenheight = SystemParameters.PrimaryScreenHeight - Height
            Dim foregroundwindow As Integer = GetForegroundWindow
            ' IsZoomed is nonzero for a maximized window; only such windows are resized, and only
            ' in multimode 0.
            If IsZoomed(foregroundwindow) <> 0 Then
                If multimode = 0 Then
                    Dim wr As New RECT
                    GetWindowRect(foregroundwindow, wr)
                    If isdisappear = False Then
                        ' Resizes only when the height differs, so a window that already fits is
                        ' not moved on every tick. On a 1080 px screen with a 40 px bar it goes to
                        ' top 40, height 1040.
                        If (wr.Bottom - wr.Top) <> screenheight Then
                            MoveWindow(foregroundwindow, 0, Height, screenwidth, screenheight, True)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the settings window in code and must run once per settings instance: a second call
    ''' would attach every handler again, and WPF refuses to add an element that already has a
    ''' parent.
    ''' </summary>
    Public Sub createsettings()
        settings.WindowStartupLocation = WindowStartupLocation.CenterScreen
        settings.Width = 400
        settings.Height = 500
        ' Fixed at 400 by 500 with resizing off, since every control below uses fixed sizes and
        ' margins.
        settings.ResizeMode = ResizeMode.NoResize
        settings.Title = "Deskcom's Settings"
        settings.Icon = BitmapFrame.Create(New Uri("pack://application:,,,/deskcom.ico"))
        settingsgrid.Width = settings.Width
        settingsgrid.Height = settings.Height
        settingsgrid.VerticalAlignment = VerticalAlignment.Top
        settingsgrid.HorizontalAlignment = HorizontalAlignment.Left
        settingsgrid.Margin = New Thickness(0, 0, 0, 0)

        settingsautohide.VerticalAlignment = VerticalAlignment.Top
        settingsautohide.HorizontalAlignment = HorizontalAlignment.Left
        settingsautohide.Margin = New Thickness(10, 10, 0, 0)
        settingsautohide.Height = 20
        ' Checkboxes span the grid's width so the whole row is clickable.
        settingsautohide.Width = settingsgrid.Width
        settingsautohide.Content = "Autohide Deskcom"
        settingsautohide.FontSize = 16
        settingsautohide.VerticalContentAlignment = VerticalAlignment.Center

        settingsautoclose.VerticalAlignment = VerticalAlignment.Top
        settingsautoclose.HorizontalAlignment = HorizontalAlignment.Left
        ' Each row's top margin is read from the row above, so these blocks must run in this
        ' order: autohide 10, autoclose 40, autostart 70, autoupdate 100, hotkey 130, autosave
        ' 160.
        settingsautoclose.Margin = New Thickness(10, settingsautohide.Margin.Top + 30, 0, 0)
        settingsautoclose.Height = 20
        settingsautoclose.Width = settingsgrid.Width
        settingsautoclose.Content = "Autoclose Submenu"
        settingsautoclose.FontSize = 16
        settingsautoclose.VerticalContentAlignment = VerticalAlignment.Center

        settingsautostart.VerticalAlignment = VerticalAlignment.Top
        settingsautostart.HorizontalAlignment = HorizontalAlignment.Left
        settingsautostart.Margin = New Thickness(10, settingsautoclose.Margin.Top + 30, 0, 0)
        settingsautostart.Height = 20
        settingsautostart.Width = settingsgrid.Width
        settingsautostart.Content = "Autorun on Startup"
        settingsautostart.FontSize = 16
        settingsautostart.VerticalContentAlignment = VerticalAlignment.Center

        settingsautoupdate.VerticalAlignment = VerticalAlignment.Top
        settingsautoupdate.HorizontalAlignment = HorizontalAlignment.Left
        settingsautoupdate.Margin = New Thickness(10, settingsautostart.Margin.Top + 30, 0, 0)
        settingsautoupdate.Height = 20
        settingsautoupdate.Width = settingsgrid.Width
        settingsautoupdate.Content = "Enable Autoupdate"
        settingsautoupdate.FontSize = 16
        settingsautoupdate.VerticalContentAlignment = VerticalAlignment.Center

        settingsenablehotkey.VerticalAlignment = VerticalAlignment.Top
        settingsenablehotkey.HorizontalAlignment = HorizontalAlignment.Left
        settingsenablehotkey.Margin = New Thickness(10, settingsautoupdate.Margin.Top + 30, 0, 0)
        settingsenablehotkey.Height = 20
        settingsenablehotkey.Width = settingsgrid.Width
        settingsenablehotkey.Content = "Enable Hotkey"
        settingsenablehotkey.FontSize = 16
        settingsenablehotkey.VerticalContentAlignment = VerticalAlignment.Center

        settingsautosavess.VerticalAlignment = VerticalAlignment.Top
        settingsautosavess.HorizontalAlignment = HorizontalAlignment.Left
        settingsautosavess.Margin = New Thickness(10, settingsenablehotkey.Margin.Top + 30, 0, 0)
        settingsautosavess.Height = 20
        settingsautosavess.Width = settingsgrid.Width
        settingsautosavess.Content = "Autosave Screenshot in : "
        settingsautosavess.FontSize = 16
        settingsautosavess.VerticalContentAlignment = VerticalAlignment.Center

        settingsautosavesspath.VerticalAlignment = VerticalAlignment.Top
        settingsautosavesspath.HorizontalAlignment = HorizontalAlignment.Left
        settingsautosavesspath.Margin = New Thickness(10, settingsautosavess.Margin.Top + 30, 0, 0)
        settingsautosavesspath.Height = 20
        settingsautosavesspath.Width = 220
        settingsautosavesspath.Text = ""
        settingsautosavesspath.FontSize = 16
        ' Disabled so the user cannot type in the path; it is filled in code, for example by the
        ' Browse button's handler.
        settingsautosavesspath.IsEnabled = False

        settingsautosavessbutton.VerticalAlignment = VerticalAlignment.Top
        settingsautosavessbutton.HorizontalAlignment = HorizontalAlignment.Left
        ' Sits on the path box's row, 10 px to its right: 10 + 220 + 10 = 240.
        settingsautosavessbutton.Margin = New Thickness(settingsautosavesspath.Margin.Left + settingsautosavesspath.Width + 10, settingsautosavess.Margin.Top + 30, 0, 0)
        settingsautosavessbutton.Height = 20
        settingsautosavessbutton.Width = 50
        settingsautosavessbutton.Content = "Browse"
        settingsautosavessbutton.FontSize = 12
        settingsautosavessbutton.VerticalContentAlignment = VerticalAlignment.Center

        settingslanguagestext.VerticalAlignment = VerticalAlignment.Top
        settingslanguagestext.HorizontalAlignment = HorizontalAlignment.Left
        ' The label is offset 35 px below the path box (top 225) while the combo box is offset 30
        ' (top 220), so their text lines up.
        settingslanguagestext.Margin = New Thickness(10, settingsautosavesspath.Margin.Top + 35, 0, 0)
        settingslanguagestext.Height = 25
        settingslanguagestext.Width = 70
        settingslanguagestext.Text = "languages"
        settingslanguagestext.FontSize = 16
        settingslanguages.VerticalAlignment = VerticalAlignment.Top
        settingslanguages.HorizontalAlignment = HorizontalAlignment.Left
        ' The combo box starts 10 px after the label: 10 + 70 + 10 = 90.
        settingslanguages.Margin = New Thickness(10 + settingslanguagestext.Width + settingslanguagestext.Margin.Left, settingsautosavesspath.Margin.Top + 30, 0, 0)
        settingslanguages.Height = 30
        settingslanguages.Width = 150
        settingslanguages.FontSize = 16
        ' Selections are passed to settingslanguages_SelectedIndexChanged through the
        ' SelectionChanged handler wired below.
        settingslanguages.Items.Add("English")
        settingslanguages.Items.Add("Bahasa Indonesia")

        settingsthemetext.VerticalAlignment = VerticalAlignment.Top
        settingsthemetext.HorizontalAlignment = HorizontalAlignment.Left
        settingsthemetext.Margin = New Thickness(10, settingslanguages.Margin.Top + 40, 0, 0)
        settingsthemetext.Height = 25
        settingsthemetext.Width = 90
        settingsthemetext.Text = "Basic Theme"
        settingsthemetext.FontSize = 16
        settingstheme.VerticalAlignment = VerticalAlignment.Top
        settingstheme.HorizontalAlignment = HorizontalAlignment.Left
        ' The left offset adds the languages label's left margin, not the theme label's; both are
        ' 10, giving 10 + 90 + 10 = 110, with top 255 after the label's 260.
        settingstheme.Margin = New Thickness(10 + settingsthemetext.Width + settingslanguagestext.Margin.Left, settingslanguages.Margin.Top + 35, 0, 0)
        settingstheme.Height = 30
        settingstheme.Width = 150
        settingstheme.FontSize = 16
        ' Nine theme names; settingstheme_SelectedIndexChanged receives each selection.
        settingstheme.Items.Add("Steel")
        settingstheme.Items.Add("Aqua")
        settingstheme.Items.Add("Grass")
        settingstheme.Items.Add("Sun")
        settingstheme.Items.Add("Gold")
        settingstheme.Items.Add("Rose")
        settingstheme.Items.Add("Violet")
        settingstheme.Items.Add("Lava")
        settingstheme.Items.Add("Black and Blue")

        settingsdisappear.VerticalAlignment = VerticalAlignment.Top
        settingsdisappear.HorizontalAlignment = HorizontalAlignment.Left
        ' Top is 255 + 30 + 8 = 293, clearing the theme combo box's 30 px height with 8 px to
        ' spare.
        settingsdisappear.Margin = New Thickness(10, settingstheme.Margin.Top + 30 + 8, 0, 0)
        settingsdisappear.Height = 20
        settingsdisappear.Width = 170
        settingsdisappear.Text = "Auto Disappear When"
        settingsdisappear.FontSize = 16
        settingsdisappearbutton.VerticalAlignment = VerticalAlignment.Top
        settingsdisappearbutton.HorizontalAlignment = HorizontalAlignment.Left
        ' The Manage button shares the label's top (293) and starts at 10 + 170 + 5 = 185.
        settingsdisappearbutton.Margin = New Thickness(settingsdisappear.Margin.Left + settingsdisappear.Width + 5, settingsdisappear.Margin.Top, 0, 0)
        settingsdisappearbutton.Height = 25
        settingsdisappearbutton.Width = 65
        settingsdisappearbutton.Content = "Manage"
        settingsdisappearbutton.FontSize = 14

        settingscheckupdate.VerticalAlignment = VerticalAlignment.Top
        settingscheckupdate.HorizontalAlignment = HorizontalAlignment.Left
        ' Top is 293 + 38 = 331, the last row of the 500 px window.
        settingscheckupdate.Margin = New Thickness(10, settingsdisappear.Margin.Top + 30 + 8, 0, 0)
        settingscheckupdate.Height = 20
        settingscheckupdate.Width = 100
        settingscheckupdate.Content = "Check for Update"
        settingscheckupdate.FontSize = 12
        settingscheckupdate.VerticalContentAlignment = VerticalAlignment.Center

        ' Handlers are attached before the controls are shown, so the first user change already
        ' reaches them; settings_Closing also receives the window's Closing event.
        AddHandler settingsautohide.Click, AddressOf settingsautohide_Click
        AddHandler settingsautoclose.Click, AddressOf settingsautoclose_Click
        AddHandler settingsautoupdate.Click, AddressOf settingsautoupdate_Click
        AddHandler settingsautosavess.Click, AddressOf settingsautosavess_Click
        AddHandler settingsenablehotkey.Click, AddressOf settingsenablehotkey_Click
        AddHandler settingsautosavessbutton.Click, AddressOf settingsautosavessbutton_Click
        AddHandler settingslanguages.SelectionChanged, AddressOf settingslanguages_SelectedIndexChanged
        AddHandler settingstheme.SelectionChanged, AddressOf settingstheme_SelectedIndexChanged
        AddHandler settingsautostart.Click, AddressOf settingsautostart_Click
        AddHandler settingscheckupdate.Click, AddressOf settingscheckupdate_Click
        AddHandler settings.Closing, AddressOf settings_Closing
        AddHandler settingsdisappearbutton.Click, AddressOf settingsdisappear_Click

        ' Order here sets only z-order; position comes entirely from the margins set above.
        settingsgrid.Children.Add(settingsautohide)
        settingsgrid.Children.Add(settingsautoclose)
        settingsgrid.Children.Add(settingsautostart)
        settingsgrid.Children.Add(settingsautoupdate)
        settingsgrid.Children.Add(settingsautosavess)
        settingsgrid.Children.Add(settingsautosavesspath)
        settingsgrid.Children.Add(settingsautosavessbutton)
        settingsgrid.Children.Add(settingslanguages)
        settingsgrid.Children.Add(settingslanguagestext)
        settingsgrid.Children.Add(settingsenablehotkey)
        settingsgrid.Children.Add(settingstheme)
        settingsgrid.Children.Add(settingsthemetext)
        settingsgrid.Children.Add(settingsdisappear)
        settingsgrid.Children.Add(settingsdisappearbutton)
        settingsgrid.Children.Add(settingscheckupdate)

        ' The grid goes inside settingscore, which becomes the window's content.
        settingscore.Content = settingsgrid

        settings.Content = settingscore
    End Sub

    Private Sub logo_MouseDown(sender As Object, e As MouseButtonEventArgs)

    End Sub
End Class
