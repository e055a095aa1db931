' These methods build four pieces of auxiliary UI entirely in code: an album manager window, a
' small borderless music player window, a system tray icon with a context menu, and a
' click-through cursor aura window. The three window builders size controls and place them with
' absolute top-left margins, often computed from a sibling's margin plus its size, so a control's
' geometry must be set before any control positioned from it. Each window builder fills a grid,
' wires its event handlers, and sets the grid as the window's content. The fields it configures
' are shared with the handlers it wires. Each builder is meant to run once per instance, because a
' second call would add already-parented children again and attach every handler twice.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Controls
Imports System.Windows.Interop

Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' Builds a 500x400 fixed-size window with two columns, albums on the left and music on the
    ''' right, each with a bold label above, a 200x250 list, and two buttons below; an informational
    ''' line spans the bottom.
    ''' </summary>
    Public Sub createmusicalbum()
        album.Width = 500
        album.Height = 400
        album.ResizeMode = ResizeMode.NoResize
        album.Title = "My Album Manager"
        album.Icon = BitmapFrame.Create(New Uri("pack://application:,,,/deskcom.ico"))
        ' The grid takes its size from the settings object's Width and Height, not from the album
        ' window's 500x400.
        albumgrid.Width = settings.Width
        albumgrid.Height = settings.Height
        albumgrid.VerticalAlignment = VerticalAlignment.Top
        albumgrid.HorizontalAlignment = HorizontalAlignment.Left
        albumgrid.Margin = New Thickness(0, 0, 0, 0)
        albumalbumlist.Width = 200
        albumalbumlist.Height = 250
        albumalbumlist.VerticalAlignment = VerticalAlignment.Top
        albumalbumlist.HorizontalAlignment = HorizontalAlignment.Left
        albumalbumlist.Margin = New Thickness(40, 40, 0, 0)
        albumalbumlisttext.Width = 200
        albumalbumlisttext.Height = 30
        albumalbumlisttext.VerticalAlignment = VerticalAlignment.Top
        albumalbumlisttext.HorizontalAlignment = HorizontalAlignment.Left
        ' The label shares the list's left edge of 40 and sits at top 10 with height 30, so it
        ' ends exactly where the list begins at top 40.
        albumalbumlisttext.Margin = New Thickness(albumalbumlist.Margin.Left, 10, 0, 0)
        albumalbumlisttext.FontSize = 20
        albumalbumlisttext.Text = "My Album List"
        albumalbumlisttext.FontWeight = FontWeights.Bold
        albumaddalbum.Width = 80
        albumaddalbum.Height = 30
        albumaddalbum.VerticalAlignment = VerticalAlignment.Top
        albumaddalbum.HorizontalAlignment = HorizontalAlignment.Left
        ' The button row sits 10 below the list: 40 + 250 + 10 = 300.
        albumaddalbum.Margin = New Thickness(albumalbumlist.Margin.Left, albumalbumlist.Margin.Top + albumalbumlist.Height + 10, 0, 0)
        albumaddalbum.Content = "New Album"
        albumdeletealbum.Width = 80
        albumdeletealbum.Height = 30
        albumdeletealbum.VerticalAlignment = VerticalAlignment.Top
        albumdeletealbum.HorizontalAlignment = HorizontalAlignment.Left
        ' Placed 10 to the right of "New Album": left = 40 + 80 + 10 = 130, on the same row at top
        ' 300.
        albumdeletealbum.Margin = New Thickness(albumaddalbum.Margin.Left + albumaddalbum.Width + 10, albumalbumlist.Margin.Top + albumalbumlist.Height + 10, 0, 0)
        albumdeletealbum.Content = "Delete Album"
        albummusiclist.Width = 200
        albummusiclist.Height = 250
        albummusiclist.VerticalAlignment = VerticalAlignment.Top
        albummusiclist.HorizontalAlignment = HorizontalAlignment.Left
        ' The music column starts 20 past the album list's right edge: 40 + 200 + 20 = 260.
        albummusiclist.Margin = New Thickness(40 + albumalbumlist.Width + 20, 40, 0, 0)
        albummusiclisttext.Width = 200
        albummusiclisttext.Height = 30
        albummusiclisttext.VerticalAlignment = VerticalAlignment.Top
        albummusiclisttext.HorizontalAlignment = HorizontalAlignment.Left
        albummusiclisttext.Margin = New Thickness(albummusiclist.Margin.Left, 10, 0, 0)
        albummusiclisttext.FontSize = 20
        albummusiclisttext.Text = "My Music List"
        albummusiclisttext.FontWeight = FontWeights.Bold
        albuminfo.Width = 500
        albuminfo.Height = 20
        albuminfo.VerticalAlignment = VerticalAlignment.Top
        albuminfo.HorizontalAlignment = HorizontalAlignment.Left
        ' Placed 3 below the button row: 300 + 30 + 3 = 333. It is 500 wide so it spans the whole
        ' window, and wrapping lets long text continue downward.
        albuminfo.Margin = New Thickness(10, albumaddalbum.Margin.Top + albumaddalbum.Height + 3, 0, 0)
        albuminfo.FontSize = 10
        albuminfo.Text = "*To manage and show your music, select the album and musics inside the album will be shown"
        albuminfo.TextWrapping = TextWrapping.Wrap
        albumaddmusic.Width = 80
        albumaddmusic.Height = 30
        albumaddmusic.VerticalAlignment = VerticalAlignment.Top
        albumaddmusic.HorizontalAlignment = HorizontalAlignment.Left
        ' Mirrors the album buttons under the music list: left 260, top 40 + 250 + 10 = 300.
        albumaddmusic.Margin = New Thickness(albummusiclist.Margin.Left, albummusiclist.Margin.Top + albummusiclist.Height + 10, 0, 0)
        albumaddmusic.Content = "Add Music"
        albumdeletemusic.Width = 80
        albumdeletemusic.Height = 30
        albumdeletemusic.VerticalAlignment = VerticalAlignment.Top
        albumdeletemusic.HorizontalAlignment = HorizontalAlignment.Left
        ' left = 260 + 80 + 10 = 350, on the same row as "Add Music".
        albumdeletemusic.Margin = New Thickness(albumaddmusic.Margin.Left + albumaddmusic.Width + 10, albummusiclist.Margin.Top + albummusiclist.Height + 10, 0, 0)
        albumdeletemusic.Content = "Delete Music"

        AddHandler album.Closing, AddressOf album_Closing
        AddHandler albumalbumlist.SelectionChanged, AddressOf albumalbumlist_SelectionChanged
        AddHandler albumaddalbum.Click, AddressOf albumaddalbum_Click
        AddHandler albumdeletealbum.Click, AddressOf albumdeletealbum_Click
        AddHandler albumaddmusic.Click, AddressOf albumaddmusic_Click
        AddHandler albumdeletemusic.Click, AddressOf albumdeletemusic_Click
        ' Children draw in insertion order, so a later element would paint over an earlier one
        ' where they overlap; the computed margins keep them apart.
        albumgrid.Children.Add(albumalbumlist)
        albumgrid.Children.Add(albummusiclist)
        albumgrid.Children.Add(albuminfo)
        albumgrid.Children.Add(albumalbumlisttext)
        albumgrid.Children.Add(albumaddalbum)
        albumgrid.Children.Add(albummusiclisttext)
        albumgrid.Children.Add(albumaddmusic)
        albumgrid.Children.Add(albumdeletealbum)
        albumgrid.Children.Add(albumdeletemusic)
        album.Content = albumgrid
    End Sub

    ''' <summary>
    ''' Builds a 300x100 borderless, topmost window that is kept off the taskbar and holds a hidden
    ''' media element, an album selector, a song display, a volume slider and four image buttons. It
    ''' starts fully transparent and positioned at the main window's Height, so it stays invisible
    ''' until other code changes its opacity or position.
    ''' </summary>
    Public Sub createmusicplayer()
        musicplayer.Background = Me.Background
        musicplayer.AllowsTransparency = True
        musicplayer.Width = 300
        musicplayer.Height = 100
        ' Top is a screen coordinate, so the main window's height value is used here as a vertical
        ' screen offset.
        musicplayer.Top = Me.Height
        musicplayer.Opacity = 0
        musicplayer.ResizeMode = ResizeMode.NoResize
        musicplayer.WindowStyle = WindowStyle.None
        musicplayer.ShowInTaskbar = False
        musicplayer.Topmost = True

        musicplayervolume.Maximum = 100
        musicplayervolume.Minimum = 0

        ' The media element only supplies audio, so it is hidden. With Manual loaded behavior,
        ' playback never starts by itself and happens only through explicit Play, Pause and Stop
        ' calls.
        musicplayergrid.Children.Add(mplayer)
        mplayer.Visibility = Visibility.Hidden
        mplayer.LoadedBehavior = MediaState.Manual
        musicplayergrid.Width = musicplayer.Width
        musicplayergrid.Height = musicplayer.Height
        musicplayergrid.VerticalAlignment = VerticalAlignment.Top
        musicplayergrid.HorizontalAlignment = HorizontalAlignment.Left
        musicplayergrid.Margin = New Thickness(0, 0, 0, 0)

        ' The selector takes 300 - 100 = 200 pixels, leaving exactly 100 for the "Manage Album"
        ' button placed at its right edge.
        musicplayeralbum.Width = musicplayer.Width - 100
        musicplayeralbum.Height = 20
        musicplayeralbum.VerticalAlignment = VerticalAlignment.Top
        musicplayeralbum.HorizontalAlignment = HorizontalAlignment.Left
        musicplayeralbum.Text = "Select Album to Play"
        musicplayeralbum.FontSize = 12
        musicplayeralbum.Margin = New Thickness(0, 0, 0, 0)
        ' The selector starts with one placeholder entry at index 0, so its selection handler can
        ' be raised for an item that is not an album.
        musicplayeralbum.Items.Add("Select Album")
        musicplayeralbum.FontWeight = FontWeights.Bold

        musicplayeralbumbutton.Width = 100
        musicplayeralbumbutton.Height = 20
        musicplayeralbumbutton.Content = "Manage Album"
        musicplayeralbumbutton.VerticalAlignment = VerticalAlignment.Top
        musicplayeralbumbutton.HorizontalAlignment = HorizontalAlignment.Left
        musicplayeralbumbutton.Margin = New Thickness(musicplayeralbum.Margin.Left + musicplayeralbum.Width, 0, 0, 0)
        musicplayeralbumbutton.IsEnabled = True

        musicplayersong.Width = musicplayer.Width
        musicplayersong.Height = 40
        musicplayersong.VerticalAlignment = VerticalAlignment.Top
        musicplayersong.HorizontalAlignment = HorizontalAlignment.Left
        ' The song display sits just below the 20-high selector and spans the full 300 width,
        ' covering top 20 to 60.
        musicplayersong.Margin = New Thickness(0, 0 + musicplayeralbum.Height, 0, 0)
        musicplayersong.Cursor = Cursors.Hand
        musicplayersong.Background = New SolidColorBrush(Colors.Black)
        musicplayersong.Foreground = New SolidColorBrush(Colors.Green)
        musicplayersong.TextAlignment = TextAlignment.Center
        musicplayersong.FontSize = 20
        musicplayersong.Text = "Deskcom Music Player"

        musicplayervolume.Width = 120
        musicplayervolume.Maximum = 100
        musicplayervolume.Minimum = 0
        musicplayervolume.Value = 50
        musicplayervolume.VerticalAlignment = VerticalAlignment.Top
        musicplayervolume.HorizontalAlignment = HorizontalAlignment.Left
        ' top = 20 + 40 + 11 = 71. The starting value of 50 is the midpoint of the 0-100 range.
        musicplayervolume.Margin = New Thickness(3, musicplayersong.Margin.Top + musicplayersong.Height + 11, 0, 0)
        musicplayervolume.Background = New SolidColorBrush(Colors.Black)

        musicplayerplay.Source = New BitmapImage(New Uri("pack://application:,,,/play.png"))
        musicplayerplay.Width = 30
        musicplayerplay.Height = 30
        musicplayerplay.VerticalAlignment = VerticalAlignment.Top
        musicplayerplay.HorizontalAlignment = HorizontalAlignment.Left
        ' left = 3 + 120 + 5 = 128, top = 20 + 40 + 5 = 65, so the 30-high icons end at 95, inside
        ' the 100-high window.
        musicplayerplay.Margin = New Thickness(musicplayervolume.Margin.Left + musicplayervolume.Width + 5, musicplayersong.Margin.Top + musicplayersong.Height + 5, 0, 0)
        musicplayerplay.Cursor = Cursors.Hand

        musicplayerstop.Source = New BitmapImage(New Uri("pack://application:,,,/stop.png"))
        musicplayerstop.Width = 30
        musicplayerstop.Height = 30
        musicplayerstop.VerticalAlignment = VerticalAlignment.Top
        musicplayerstop.HorizontalAlignment = HorizontalAlignment.Left
        ' Each following icon steps 40 to the right (30 wide plus a 10 gap): stop at 168, backward
        ' at 208, forward at 248, ending at 278 of 300.
        musicplayerstop.Margin = New Thickness(musicplayerplay.Margin.Left + musicplayerplay.Width + 10, musicplayerplay.Margin.Top, 0, 0)
        musicplayerstop.Cursor = Cursors.Hand

        musicplayerbackward.Source = New BitmapImage(New Uri("pack://application:,,,/backward.png"))
        musicplayerbackward.Width = 30
        musicplayerbackward.Height = 30
        musicplayerbackward.VerticalAlignment = VerticalAlignment.Top
        musicplayerbackward.HorizontalAlignment = HorizontalAlignment.Left
        musicplayerbackward.Margin = New Thickness(musicplayerstop.Margin.Left + musicplayerstop.Width + 10, musicplayerplay.Margin.Top, 0, 0)
        musicplayerbackward.Cursor = Cursors.Hand

        musicplayerforward.Source = New BitmapImage(New Uri("pack://application:,,,/forward.png"))
        musicplayerforward.Width = 30
        musicplayerforward.Height = 30
        musicplayerforward.VerticalAlignment = VerticalAlignment.Top
        musicplayerforward.HorizontalAlignment = HorizontalAlignment.Left
        musicplayerforward.Margin = New Thickness(musicplayerbackward.Margin.Left + musicplayerbackward.Width + 10, musicplayerplay.Margin.Top, 0, 0)
        musicplayerforward.Cursor = Cursors.Hand

        musicplayergrid.Children.Add(musicplayeralbum)
        musicplayergrid.Children.Add(musicplayervolume)
        musicplayergrid.Children.Add(musicplayerplay)
        musicplayergrid.Children.Add(musicplayersong)
        musicplayergrid.Children.Add(musicplayerstop)
        musicplayergrid.Children.Add(musicplayerbackward)
        musicplayergrid.Children.Add(musicplayerforward)
        musicplayergrid.Children.Add(musicplayeralbumbutton)
        ' The controls are Image elements, which raise no Click event, so MouseDown acts as the
        ' press action.
        AddHandler mplayer.MediaEnded, AddressOf mplayer_MediaEnded
        AddHandler musicplayeralbum.SelectionChanged, AddressOf musicplayeralbum_SelectedIndexChanged
        AddHandler musicplayerplay.MouseDown, AddressOf musicplayerplay_MouseDown
        AddHandler musicplayerstop.MouseDown, AddressOf musicplayerstop_MouseDown
        AddHandler musicplayervolume.ValueChanged, AddressOf musicplayervolume_ValueChanged
        AddHandler musicplayerforward.MouseDown, AddressOf musicplayerforward_MouseDown
        AddHandler musicplayerbackward.MouseDown, AddressOf musicplayerbackward_MouseDown
        AddHandler musicplayeralbumbutton.Click, AddressOf musicplayeralbumbutton_Click
        musicplayer.Content = musicplayergrid
    End Sub

    ''' <summary>
    ''' Creates the tray icon and its six-item context menu. Handlers are attached by item index, so
    ''' the order of the Items.Add calls must match the handler order below; inserting or reordering
    ''' an item would send clicks to the wrong handler.
    ''' </summary>
    Public Sub createnotif()
        context.Items.Add("Hide Deskcom")
        context.Items.Add("Settings")
        context.Items.Add("Help")
        context.Items.Add("About")
        context.Items.Add("Check For Update")
        context.Items.Add("Exit")
        ' This loads the icon from a file path resolved against the current working directory,
        ' unlike the pack URIs elsewhere, which read embedded application resources. A missing
        ' file makes the constructor throw.
        notif.Icon = New System.Drawing.Icon("deskcom.ico")
        notif.Text = "Fentenor Deskcom"
        notif.ContextMenuStrip = context
        ' Setting Visible shows the icon in the tray immediately, before any menu item is clicked.
        notif.Visible = True
        AddHandler context.Items(0).Click, AddressOf showhidedeskcom_Click
        AddHandler context.Items(1).Click, AddressOf settingsdeskcom_Click
        AddHandler context.Items(2).Click, AddressOf helpdeskcom_Click
        AddHandler context.Items(3).Click, AddressOf aboutdeskcom_Click
        AddHandler context.Items(4).Click, AddressOf checkupdatedeskcom_Click
        AddHandler context.Items(5).Click, AddressOf exitdeskcom_Click
    End Sub


    ''' <summary>
    ''' Builds a 100x100 transparent, topmost overlay window at 20% opacity that does not take focus
    ''' or activate when shown. It is made click-through so it can sit under the cursor without
    ''' intercepting input, and two timers are wired to drive it.
    ''' </summary>
    Public Sub createmouseaura()
        mouseaura.AllowsTransparency = True
        mouseaura.Background = New SolidColorBrush(Colors.Transparent)
        mouseaura.Width = 100
        mouseaura.Height = 100
        mouseaura.ResizeMode = ResizeMode.NoResize
        mouseaura.WindowStyle = WindowStyle.None
        mouseaura.ShowInTaskbar = False
        mouseaura.Topmost = True
        mouseaura.Focusable = False
        mouseaura.Opacity = 0.2
        mouseaura.ShowActivated = False
        mouseauragrid.Background = New SolidColorBrush(Colors.Transparent)
        mouseauragrid.VerticalAlignment = VerticalAlignment.Top
        mouseauragrid.HorizontalAlignment = HorizontalAlignment.Left
        mouseauragrid.Width = mouseaura.Width
        mouseauragrid.Height = mouseaura.Height
        mouseauragrid.Margin = New Thickness(0, 0, 0, 0)
        mouseauraimage.VerticalAlignment = VerticalAlignment.Top
        mouseauraimage.HorizontalAlignment = HorizontalAlignment.Left
        ' The image is 1500 wide but sits in a 100-wide grid at zero margin, so only its leftmost
        ' 100 pixels show unless something moves it.
        mouseauraimage.Width = 1500
        mouseauraimage.Height = mouseaura.Height
        mouseauraimage.Margin = New Thickness(0, 0, 0, 0)
        ' The window is hidden at creation, so it stays out of view until some other code shows
        ' it.
        mouseaura.Hide()
        mouseaura.Content = mouseauragrid
        mouseauragrid.Children.Add(mouseauraimage)
        ' A 1 ms interval asks the timers to tick as often as the dispatcher and system timer
        ' resolution allow; the real rate is much slower.
        mouseauraplayer.Interval = TimeSpan.FromMilliseconds(1)
        mouseauradetector.Interval = TimeSpan.FromMilliseconds(1)

        'Makes the aura ignore mouse clicks
        Dim wndHelper As New WindowInteropHelper(mouseaura)
        ' EnsureHandle creates the native window without showing it, so the extended style can be
        ' changed before first display, and the Handle used on the next call is already valid.
        ' OR-ing keeps the existing extended styles, including the layered style that
        ' AllowsTransparency requires, which click-through depends on.
        Dim exStyle As Integer = GetWindowLong(wndHelper.EnsureHandle(), GWL_EXSTYLE)
        exStyle = exStyle Or WS_EX_TRANSPARENT
        SetWindowLong(wndHelper.Handle, GWL_EXSTYLE, exStyle)

        ' The timers are only wired here; nothing in this method starts them, so they stay idle
        ' until started elsewhere.
        AddHandler mouseauraplayer.Tick, AddressOf mouseauraplayer_Tick
        AddHandler mouseauradetector.Tick, AddressOf mouseauradetector_Tick
    End Sub

End Class
