' Keeps the settings panel and the music player in step with small settings files and the album
' folders under appData. Each settings handler updates a shared flag and overwrites its file in
' appData + "Settings\", and most of those files hold "1" or "0". The theme and language pickers
' store their selected index and apply it at once. Albums are subfolders of appData + "Music\",
' and loadmusic fills both album lists from them in the same order. The shared flag musicresume is
' set before the album lists are rebuilt and cleared after, so reselecting the player's album
' refreshes its queue (musicplayerlist, musicplayercurrent) without stopping the track that is
' playing.
Imports System.IO
Imports Microsoft.Win32
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging


Partial Public Class MainWindow
    Inherits System.Windows.Window


    ''' <summary>
    ''' Turns the auto-hide option on or off, updates isautohide and writes "1" or "0" to
    ''' autohide.txt.
    ''' </summary>
    Private Sub settingsautohide_Click(sender As Object, e As EventArgs)
        Dim settingsfile As String = appData + "Settings\autohide.txt"
        Dim settings As String = ""

        If settingsautohide.IsChecked = True Then
            settings = "1"
            isautohide = True
        Else
            settings = "0"
            isautohide = False
            ' With auto-hide off, the window goes back to the top edge of the screen.
            Top = 0
        End If

        ' A StreamWriter opened on a path without the append flag replaces the file, so the file
        ' only ever holds the latest value.
        Dim settingssw As StreamWriter = New StreamWriter(settingsfile)

        settingssw.Write(settings)
        settingssw.Close()

        ' Reapplies the current multimode through multichangemode once isautohide has its new
        ' value.
        multichangemode(multimode, False)
    End Sub

    ''' <summary>
    ''' Same pattern as auto-hide: the check state sets issoundeffect and is written to
    ''' soundeffect.txt as "1" or "0".
    ''' </summary>
    Private Sub settingssoundeffect_Click(sender As Object, e As EventArgs)
        Dim settingsfile As String = appData + "Settings\soundeffect.txt"
        Dim settings As String = ""

        If settingssoundeffect.IsChecked = True Then
            settings = "1"
            issoundeffect = True
        Else
            settings = "0"
            issoundeffect = False
        End If

        Dim settingsstreamwriter As StreamWriter = New StreamWriter(settingsfile)
        settingsstreamwriter.Write(settings)
        settingsstreamwriter.Close()

    End Sub

    ''' <summary>
    ''' Same pattern again, for isautoclose and autoclose.txt.
    ''' </summary>
    Private Sub settingsautoclose_Click(sender As Object, e As EventArgs)
        Dim settingsfile As String = appData + "Settings\autoclose.txt"
        Dim settings As String = ""

        If settingsautoclose.IsChecked = True Then
            settings = "1"
            isautoclose = True
        Else
            settings = "0"
            isautoclose = False
        End If

        Dim settingsstreamwriter As StreamWriter = New StreamWriter(settingsfile)
        settingsstreamwriter.Write(settings)
        settingsstreamwriter.Close()
    End Sub

    ''' <summary>
    ''' Only shows the disappear window and writes no setting.
    ''' </summary>
    Private Sub settingsdisappear_Click(sender As Object, e As RoutedEventArgs)
        disappear.Show()
    End Sub

    ''' <summary>
    ''' Same pattern, for isautoupdate and autoupdate.txt.
    ''' </summary>
    Private Sub settingsautoupdate_Click(sender As Object, e As EventArgs)
        Dim settingsfile As String = appData + "Settings\autoupdate.txt"
        Dim settings As String = ""

        If settingsautoupdate.IsChecked = True Then
            settings = "1"
            isautoupdate = True
        Else
            settings = "0"
            isautoupdate = False
        End If

        Dim settingsstreamwriter As StreamWriter = New StreamWriter(settingsfile)
        settingsstreamwriter.Write(settings)
        settingsstreamwriter.Close()
    End Sub

    ''' <summary>
    ''' Start-up is turned on or off by creating or deleting a shortcut, and no settings file is
    ''' written for it.
    ''' </summary>
    Private Sub settingsautostart_Click(sender As Object, e As EventArgs)

        If settingsautostart.IsChecked = True Then
            createshortcut()
        Else
            deleteshortcut()
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other toggles, autosavess.txt stores the folder path while the option is on, and
    ''' "0" while it is off.
    ''' </summary>
    Private Sub settingsautosavess_Click(sender As Object, e As EventArgs)
        Dim settingsfile As String = appData + "Settings\autosavess.txt"
        Dim settings As String = ""
        If settingsautosavess.IsChecked = True Then
            settings = settingsautosavesspath.Text
            isautosavess = True
            ' The path box can only be edited while the option is on.
            settingsautosavesspath.IsEnabled = True
        Else
            settings = "0"
            isautosavess = False
            settingsautosavesspath.IsEnabled = False
        End If

        Dim settingsstreamwriter As StreamWriter = New StreamWriter(settingsfile)
        settingsstreamwriter.Write(settings)
        settingsstreamwriter.Close()
    End Sub

    ''' <summary>
    ''' Same "1"/"0" pattern, for isenablehotkey and enablehotkey.txt.
    ''' </summary>
    Private Sub settingsenablehotkey_Click(sender As Object, e As EventArgs)
        Dim settingsfile As String = appData + "Settings\enablehotkey.txt"
        Dim settings As String = ""
        If settingsenablehotkey.IsChecked = True Then
            settings = "1"
            isenablehotkey = True
        Else
            settings = "0"
            isenablehotkey = False
        End If

        Dim settingsstreamwriter As StreamWriter = New StreamWriter(settingsfile)
        settingsstreamwriter.Write(settings)
        settingsstreamwriter.Close()
    End Sub

    ''' <summary>
    ''' Stores the selected item's text in languages.txt and passes that text to translate, whereas
    ''' the SelectedIndexChanged handler below stores the index number.
    ''' </summary>
    Private Sub settingslanguages_Click(sender As Object, e As EventArgs)
        Dim settingsfile As String = appData + "Settings\languages.txt"
        Dim settings As String = ""
        settings = settingslanguages.SelectedItem
        translate(settings)

        Dim settingsstreamwriter As StreamWriter = New StreamWriter(settingsfile)
        settingsstreamwriter.Write(settings)
        settingsstreamwriter.Close()
    End Sub

    ''' <summary>
    ''' Maps a language list index to the name used by translate and the languages checks: 1 gives
    ''' "indonesia", and any other index, including -1 for no selection, gives "english".
    ''' </summary>
    Function getlanguages(index As Integer) As String
        Dim hasil As String = "english"

        If index = 1 Then
            hasil = "indonesia"
        Else
            hasil = "english"
        End If

        Return hasil
    End Function

    ''' <summary>
    ''' Sets the bar's background for a Themepattern value and selects the matching entry in the
    ''' theme list. Each gradient runs at 90 degrees from the theme color to white. Every case
    ''' except the last sets the font color to black.
    ''' </summary>
    Sub themechanger(ByVal index As Integer)
        Select Case index
            ' The case values are the Themepattern constants that the theme handler reaches by
            ' putting "1" in front of the list index.
            Case Themepattern.grey
                bar.Background = New LinearGradientBrush(Color.FromRgb(154, 154, 154), Color.FromRgb(255, 255, 255), 90)
                settingstheme.SelectedIndex = 0
                changefontcolor(FontColor.black)
            Case Themepattern.blue
                bar.Background = New LinearGradientBrush(Color.FromRgb(77, 186, 218), Color.FromRgb(255, 255, 255), 90)
                settingstheme.SelectedIndex = 1
                changefontcolor(FontColor.black)
            Case Themepattern.green
                bar.Background = New LinearGradientBrush(Color.FromRgb(62, 241, 79), Color.FromRgb(255, 255, 255), 90)
                settingstheme.SelectedIndex = 2
                changefontcolor(FontColor.black)
            Case Themepattern.yellow
                bar.Background = New LinearGradientBrush(Color.FromRgb(229, 249, 26), Color.FromRgb(255, 255, 255), 90)
                settingstheme.SelectedIndex = 3
                changefontcolor(FontColor.black)
            Case Themepattern.gold
                bar.Background = New LinearGradientBrush(Color.FromRgb(174, 174, 52), Color.FromRgb(255, 255, 255), 90)
                settingstheme.SelectedIndex = 4
                changefontcolor(FontColor.black)
            Case Themepattern.pink
                bar.Background = New LinearGradientBrush(Color.FromRgb(241, 47, 162), Color.FromRgb(255, 255, 255), 90)
                settingstheme.SelectedIndex = 5
                changefontcolor(FontColor.black)
            Case Themepattern.magenta
                bar.Background = New LinearGradientBrush(Color.FromRgb(193, 50, 181), Color.FromRgb(255, 255, 255), 90)
                settingstheme.SelectedIndex = 6
                changefontcolor(FontColor.black)
            Case Themepattern.red
                bar.Background = New LinearGradientBrush(Color.FromRgb(238, 0, 0), Color.FromRgb(255, 255, 255), 90)
                settingstheme.SelectedIndex = 7
                changefontcolor(FontColor.black)
            ' Any value not matched above, Themepattern.unknown included, gives the image
            ' background, list entry 8 and white text.
            Case Else
                bar.Background = New ImageBrush(New BitmapImage(New Uri("pack://application:,,,/blueandblack.png")))
                settingstheme.SelectedIndex = 8
                changefontcolor(FontColor.white)

        End Select


        ' The panels copy the bar's brush after the Select, so they always match whatever case was
        ' taken.
        personal.Background = bar.Background
        myapps.Background = bar.Background
        multiwindow.Background = bar.Background
        quicknote.Background = bar.Background
        musicplayer.Background = bar.Background
        helpmenu.Background = bar.Background

        cursoreffect.Background = bar.Background
        copyhistory.Background = bar.Background


        about.Background = bar.Background
    End Sub

    ''' <summary>
    ''' Saves and applies the theme from the list position.
    ''' </summary>
    Private Sub settingstheme_SelectedIndexChanged(sender As Object, e As SelectionChangedEventArgs)
        Try
            Dim sw As StreamWriter = New StreamWriter(appData + "Settings\theme.txt")
            ' The stored text is "1" followed by the index, so index 3 is written as "13".
            sw.Write("1" + settingstheme.SelectedIndex.ToString())
            sw.Close()

            ' The same text is parsed back, so index 3 becomes 13 and themechanger matches it
            ' against the Themepattern cases. With no selection the text is "1-1", CInt cannot
            ' parse it, and the Catch below runs.
            themechanger(CInt("1" + settingstheme.SelectedIndex.ToString()))
        Catch ex As Exception
            ' A failed write or parse falls back to the image theme.
            themechanger(Themepattern.unknown)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the language index, for example "1", and applies the matching name. Any error is
    ''' ignored, so the language is left as it was.
    ''' </summary>
    Private Sub settingslanguages_SelectedIndexChanged(sender As Object, e As SelectionChangedEventArgs)
        Try
            Dim sw As StreamWriter = New StreamWriter(appData + "Settings\languages.txt")
            sw.Write(settingslanguages.SelectedIndex)
            sw.Close()

            ' getlanguages turns the index into the name that translate and the languages checks
            ' expect.
            translate(getlanguages(settingslanguages.SelectedIndex))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Starts autoupdater.exe from the application folder. If the process cannot start, nothing is
    ''' shown.
    ''' </summary>
    Private Sub settingscheckupdate_Click(sender As Object, e As EventArgs)
        Try
            System.Diagnostics.Process.Start(App_Path() + "autoupdater.exe")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder for auto-save and shows it in the path box.
    ''' </summary>
    Private Sub settingsautosavessbutton_Click(sender As Object, e As EventArgs)

        Dim fd As Forms.FolderBrowserDialog = New Forms.FolderBrowserDialog()
        ' Cancel leaves both the box and the file unchanged.
        If fd.ShowDialog = Forms.DialogResult.Cancel Then Return

        Try
            settingsautosavesspath.Text = fd.SelectedPath
        Catch ex As Exception

        End Try

        ' The path is saved only while auto-save is on. When it is off, the box is still updated,
        ' and ticking the option later saves the box text.
        If isautosavess = True Then
            Dim sw As StreamWriter = New StreamWriter(appData + "Settings\autosavess.txt")
            sw.Write(fd.SelectedPath)
            sw.Close()
        End If


    End Sub

    ''' <summary>
    ''' Loads and starts a track from an absolute file path. It shows the file name without its
    ''' extension in the player and the messenger, and shows a message box in the current language
    ''' if the path cannot be used.
    ''' </summary>
    Sub playmusic(ByVal path As String)
        Try
            mplayer.Source = New Uri(path, UriKind.Absolute)
            mplayer.Play()
            ' Any text other than "Deskcom Music Player" tells the play button that a track is
            ' already loaded.
            musicplayersong.Text = getfilenamewithoutextension(path)
            showmessenger(musicplayersong.Text)
        Catch
            If languages = "indonesia" Then
                MsgBox("File ini tidak dapat dimainkan. Mohon hapuskan dari daftar album.", MsgBoxStyle.Information, "Kesalahan Memutar Musik")
            Else
                MsgBox("File is corrupt. Please remove it from the album", MsgBoxStyle.Information, "Error Playing Music")
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Shows the songs of the album picked in the album manager, or hides the song controls when
    ''' the folder does not exist.
    ''' </summary>
    Private Sub albumalbumlist_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Try
            Dim targetdir As String = appData + "Music\" & albumalbumlist.SelectedItem

            ' Each file in the folder becomes an entry, whatever its type.
            If Directory.Exists(targetdir) Then
                albummusiclist.Items.Clear()

                Dim temp As String
                For Each temp In Directory.GetFiles(targetdir)

                    ' Entries are shown through getfilenamewithoutextension, and deletion relies on that form to match
                    ' a song.
                    albummusiclist.Items.Add(getfilenamewithoutextension(temp))
                Next

                albummusiclist.Visibility = Windows.Visibility.Visible
                albummusiclisttext.Visibility = Windows.Visibility.Visible
                albumaddmusic.Visibility = Windows.Visibility.Visible
                albumdeletemusic.Visibility = Windows.Visibility.Visible
            Else
                ' Hiding the add and delete buttons means they can only be used while an existing
                ' album is shown.
                albummusiclist.Visibility = Windows.Visibility.Hidden
                albummusiclisttext.Visibility = Windows.Visibility.Hidden
                albumaddmusic.Visibility = Windows.Visibility.Hidden
                albumdeletemusic.Visibility = Windows.Visibility.Hidden
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the player's queue from the chosen album folder. When musicresume is False the
    ''' current track is stopped and the album starts from its first file. When it is True, only the
    ''' queue is refreshed, and the track and index are left alone.
    ''' </summary>
    Private Sub musicplayeralbum_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
        If musicresume = False Then
            mplayer.Stop()
            musicplayercurrent = 0
        End If

        'add list
        musicplayerlist.Clear()
        ' If the folder is missing, the queue stays empty and musicplayercurrentalbum keeps its
        ' last value.
        If Directory.Exists(appData + "Music\" & musicplayeralbum.SelectedItem) Then
            musicplayercurrentalbum = appData + "Music\" & musicplayeralbum.SelectedItem

            For Each temp As String In Directory.GetFiles(musicplayercurrentalbum)
                musicplayerlist.Add(temp)
            Next

            'check is it call from program resume or not
            If musicresume = False Then
                ' An empty album resets the player to its idle state: placeholder title, play icon
                ' and index 0.
                If musicplayerlist.Count > 0 Then
                    playmusic(musicplayerlist(0))
                    ismusicplaying = True
                    musicplayerplay.Source = New BitmapImage(New Uri("pack://application:,,,/pause.png"))
                Else
                    musicplayersong.Text = "Deskcom Music Player"
                    If languages = "indonesia" Then
                        showmessenger("Tidak ada musik dalam album ini")
                    Else
                        showmessenger("No music in this album")
                    End If

                    ismusicplaying = False
                    musicplayerplay.Source = New BitmapImage(New Uri("pack://application:,,,/play.png"))
                    musicplayercurrent = 0
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Toggles between play and pause, and swaps the icon to show the next action.
    ''' </summary>
    Private Sub musicplayerplay_MouseDown(sender As Image, e As MouseButtonEventArgs)
        If ismusicplaying = False Then
            mplayer.Play()
            ' After Stop or an empty album the title is the placeholder, so the track at
            ' musicplayercurrent is loaded again. The bound check avoids indexing past a shorter
            ' queue.
            If musicplayersong.Text = "Deskcom Music Player" AndAlso musicplayercurrent < musicplayerlist.Count Then playmusic(musicplayerlist(musicplayercurrent))
            ismusicplaying = True
            musicplayerplay.Source = New BitmapImage(New Uri("pack://application:,,,/pause.png"))
        Else
            mplayer.Pause()
            ismusicplaying = False
            musicplayerplay.Source = New BitmapImage(New Uri("pack://application:,,,/play.png"))
        End If
    End Sub

    ''' <summary>
    ''' Resets to the first track with the placeholder title, so the next press of play reloads
    ''' track 0.
    ''' </summary>
    Private Sub musicplayerstop_MouseDown(sender As Image, e As MouseButtonEventArgs)
        Try
            mplayer.Stop()
            musicplayercurrent = 0
            musicplayersong.Text = "Deskcom Music Player"
            ismusicplaying = False
            musicplayerplay.Source = New BitmapImage(New Uri("pack://application:,,,/play.png"))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the album manager window.
    ''' </summary>
    Private Sub musicplayeralbumbutton_Click(sender As Object, e As RoutedEventArgs)
        album.Show()
    End Sub

    ''' <summary>
    ''' Skips to the next track and wraps at the end. With 3 tracks and index 2, the index goes to
    ''' 3, which is more than 2, so it becomes 0.
    ''' </summary>
    Private Sub musicplayerforward_MouseDown(sender As Image, e As MouseButtonEventArgs)
        If musicplayerlist.Count > 0 Then
            mplayer.Stop()
            musicplayercurrent = musicplayercurrent + 1
            If musicplayercurrent > (musicplayerlist.Count - 1) Then musicplayercurrent = 0
            playmusic(musicplayerlist(musicplayercurrent))
        End If
    End Sub

    ''' <summary>
    ''' Goes back one track and wraps at the start: with 3 tracks and index 0, the index goes to -1
    ''' and then to 2.
    ''' </summary>
    Private Sub musicplayerbackward_MouseDown(sender As Image, e As MouseButtonEventArgs)
        If musicplayerlist.Count > 0 Then
            mplayer.Stop()
            musicplayercurrent = musicplayercurrent - 1
            If musicplayercurrent < 0 Then musicplayercurrent = (musicplayerlist.Count - 1)
            playmusic(musicplayerlist(musicplayercurrent))
        End If
    End Sub

    ''' <summary>
    ''' Maps the slider value to MediaElement's 0 to 1 volume range, so 50 gives 0.5.
    ''' </summary>
    Private Sub musicplayervolume_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mplayer.Volume = musicplayervolume.Value / 100
    End Sub

    ''' <summary>
    ''' At the end of a track the next one plays, and after the last track the queue starts again at
    ''' 0, so an album loops.
    ''' </summary>
    Private Sub mplayer_MediaEnded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        If musicplayerlist.Count > 0 Then
            musicplayercurrent = musicplayercurrent + 1
            If musicplayercurrent > (musicplayerlist.Count - 1) Then musicplayercurrent = 0
        Else
            musicplayercurrent = 0
        End If
        If musicplayerlist.Count > 0 Then playmusic(musicplayerlist(musicplayercurrent))
    End Sub

    ''' <summary>
    ''' Copies the chosen MP3 files into the selected album and then rebuilds both album lists.
    ''' </summary>
    Private Sub albumaddmusic_Click(sender As Object, e As RoutedEventArgs)
        Dim tempindex As Integer = albumalbumlist.SelectedIndex
        Dim playerindex As Integer = musicplayeralbum.SelectedIndex
        ' With no album selected, SelectedItem is Nothing, which compares equal to "", so nothing
        ' is copied.
        If albumalbumlist.SelectedItem <> "" Then
            Dim dlg As New OpenFileDialog
            dlg.Filter = "MP3 Files (*.mp3)|*.mp3"
            dlg.Multiselect = True

            If dlg.ShowDialog = True Then

                For Each temp As String In dlg.FileNames
                    Try
                        ' A copy overwrites any file of the same name in the album. Each copy has
                        ' its own Try, so one failure does not skip the files after it.
                        My.Computer.FileSystem.CopyFile(temp, appData + "Music\" & albumalbumlist.SelectedItem & "\" & getfilename(temp), True)
                    Catch ex As Exception
                    End Try
                Next

            End If

            ' loadmusic reselects the player's album. With musicresume set, that only refreshes
            ' the queue and leaves the current track playing.
            musicresume = True
            loadmusic()
        End If

        albumalbumlist.SelectedIndex = tempindex
        ' Each album list gets its own saved index back, so the player stays on the album it
        ' plays. musicresume is still True here, so a selection change refreshes the track list
        ' without restarting playback.
        musicplayeralbum.SelectedIndex = playerindex
        ' Once cleared, album changes made by the user stop the track and start the new album
        ' again.
        musicresume = False
    End Sub

    ''' <summary>
    ''' Deletes the selected song file and then rebuilds the lists, stopping playback only when that
    ''' song is the one playing.
    ''' </summary>
    Private Sub albumdeletemusic_Click(sender As Object, e As RoutedEventArgs)
        Dim tempindex As Integer = albumalbumlist.SelectedIndex
        Dim playerindex As Integer = musicplayeralbum.SelectedIndex

        If albumalbumlist.SelectedItem <> "" Then
            ' The list holds names without extensions, so ".mp3" is added back. This matches the
            ' only type the add dialog accepts.
            Dim targetfile As String = appData + "Music\" & albumalbumlist.SelectedItem & "\" & albummusiclist.SelectedItem & ".mp3"

            Try
                If ismusicplaying = True Then
                    ' Compares the playing file's name, without extension, to the selected entry.
                    ' If the queue index is out of range, the Catch keeps playback going.
                    If getfilenamewithoutextension(musicplayerlist(musicplayercurrent)) = albummusiclist.SelectedItem Then
                        mplayer.Stop()
                        mplayer.Source = Nothing
                        mplayer.Close()
                        musicplayercurrent = 0
                    Else
                        ' Another song is playing, so the rebuild in loadmusic must not restart
                        ' the album.
                        musicresume = True
                    End If
                End If
            Catch ex As Exception
                musicresume = True
            End Try

            Try
                ' A loaded track that is paused or stopped still holds its file, so it is closed.
                If mplayer.Source IsNot Nothing AndAlso mplayer.Source.LocalPath = targetfile Then mplayer.Close()
                File.Delete(targetfile)
                loadmusic()
            Catch ex As Exception

            End Try
        End If

        ' loadmusic clears both lists, so the saved indices are restored. This works because both
        ' lists list the folders in the same order.
        albumalbumlist.SelectedIndex = tempindex
        musicplayeralbum.SelectedIndex = playerindex
        musicresume = False
    End Sub

    ''' <summary>
    ''' Asks for a new album name and creates its folder under Music, with messages in the current
    ''' language.
    ''' </summary>
    Private Sub albumaddalbum_Click(sender As Object, e As RoutedEventArgs)
        Dim albumname As String
        If languages = "indonesia" Then
            albumname = InputBox("Masukan nama untuk album baru. Karakter khusus tidak diterima.", "Membuat Album Baru", "")
        Else
            albumname = InputBox("Give name for new album. Special character are not allowed", "Create New Album", "")
        End If

        ' InputBox returns "" on Cancel or an empty entry, so no folder is created in that case.
        If albumname <> "" Then
            If Directory.Exists(appData + "Music\" + albumname) = False Then
                Try
                    Directory.CreateDirectory(appData + "Music\" + albumname)
                Catch ex As Exception
                    If languages = "indonesia" Then
                        MsgBox("Tidak dapat membuat album karena nama album tidak dapat digunakan.", MsgBoxStyle.Critical, "Kesalahan Membuat Album Baru")
                    Else
                        MsgBox("Cannot create album because the name is not acceptable", MsgBoxStyle.Critical, "Error Create New Album")
                    End If
                End Try
            Else
                If languages = "indonesia" Then
                    MsgBox("Album dengan nama ini sudah ada", MsgBoxStyle.Information, "Kesalahan Membuat Album Baru")
                Else
                    MsgBox("Album already exists", MsgBoxStyle.Information, "Error Create New Album")
                End If
            End If
        End If

        ' The lists are rebuilt even when nothing was created, and musicresume keeps the current
        ' track playing while that happens.
        musicresume = True
        loadmusic()

        ' Selecting the new album in the manager shows its empty song list through
        ' albumalbumlist_SelectionChanged.
        If albumalbumlist.Items.Contains(albumname) Then
            albumalbumlist.SelectedItem = albumname
        End If
        musicresume = False


    End Sub

    ''' <summary>
    ''' Deletes the selected album folder and everything in it, and stops the player first if that
    ''' album is the one loaded.
    ''' </summary>
    Private Sub albumdeletealbum_Click(sender As Object, e As RoutedEventArgs)
        If albumalbumlist.SelectedItem <> "" Then
            ' getfilename of the stored album path gives the same folder name that the lists show.
            If getfilename(musicplayercurrentalbum) = albumalbumlist.SelectedItem Then
                mplayer.Stop()
                mplayer.Close()
                musicplayercurrent = 0
            Else
                ' Another album is loaded, so its playback continues through the rebuild.
                musicresume = True
            End If

            Try
                ' The second argument deletes the files inside the folder as well.
                Directory.Delete(appData + "Music\" & albumalbumlist.SelectedItem, True)

                albumalbumlist.Items.Clear()
                albummusiclist.Items.Clear()

                loadmusic()
                ' musicresume is cleared on both the success and failure paths, so later album
                ' changes behave normally again.
                musicresume = False
            Catch ex As Exception
                musicresume = False
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Lists each album folder under appData + "Music\" in both the player's combo and the album
    ''' manager's list, in the same order, so one index names the same album in both. The player's
    ''' album is selected again when it is still listed, so its queue is rebuilt.
    ''' </summary>
    Sub loadmusic()
        ' The selection is saved before the lists are cleared, because Clear drops it.
        Dim playeralbum As Object = musicplayeralbum.SelectedItem
        musicplayeralbum.Items.Clear()
        albumalbumlist.Items.Clear()
        ' Each entry is the text getfilename returns for the folder path. The other handlers join
        ' that text back onto "Music\" to build paths.
        For Each albumfolder As String In Directory.GetDirectories(appData + "Music\")
            musicplayeralbum.Items.Add(getfilename(albumfolder))
            albumalbumlist.Items.Add(getfilename(albumfolder))
        Next
        If musicplayeralbum.Items.Contains(playeralbum) Then musicplayeralbum.SelectedItem = playeralbum
    End Sub

End Class
