' Holds the main window's fields for each floating panel (launcher, app list, multi-window, quick
' note, music player, album, settings, help, about, cursor effect, copy history and others), built
' as controls in code, along with screen size and the per-user data folder. MinimizeWindows posts
' a command to the taskbar window. closewindow takes every panel out of Alt+Tab, then slides out
' and fades each open panel except the one named. It depends on one Boolean open flag per panel
' and clears each flag as it closes that panel. Code that opens a panel must set that panel's
' flag, or closewindow will not animate it away later.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Interop
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' In Visual Basic, instance field initializers run after the base constructor and before the
    ''' rest of this body, so every panel Window, Grid and timer below already exists when
    ''' InitializeComponent loads the markup.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' PrimaryScreenWidth and PrimaryScreenHeight are Doubles in device-independent units, not
    ''' physical pixels, and the implicit conversion to Integer rounds them. For example, a
    ''' 1280-pixel-wide screen at 125% scaling gives 1024.
    ''' </summary>
    Dim screenwidth As Integer = System.Windows.SystemParameters.PrimaryScreenWidth
    Dim screenheight As Integer = System.Windows.SystemParameters.PrimaryScreenHeight
    Dim screentop As Integer = 0
    ''' <summary>
    ''' The roaming application-data folder of the current user; appData adds a trailing backslash
    ''' so file names can be appended directly, e.g. appData &amp; "x.txt".
    ''' </summary>
    Dim apppath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    Dim appData As String = apppath & "\Deskcom\"
    ''' <summary>
    ''' Finds the taskbar window by its window class name and posts the MIN command to it as a
    ''' WM_COMMAND message. PostMessage queues the message and returns without waiting for it to be
    ''' handled. The empty Catch swallows any exception from the lookup or the post, so this method
    ''' never throws to its caller.
    ''' </summary>
    Public Sub MinimizeWindows()
        Try
            Dim hwnd As Long
            Dim sc As String = "Shell_TrayWnd"
            hwnd = FindWindowEx(0, 0, sc, Nothing)
            PostMessage(hwnd, WM_COMMAND, MIN, 0)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Each timer field is a DispatcherTimer, so its Tick handler runs on the UI thread and may
    ''' touch these controls directly.
    ''' </summary>
    Dim hotkeydetect As New DispatcherTimer
    ''' <summary>
    ''' Each panel follows one pattern: a separate top-level Window, a Grid whose left margin is
    ''' animated to slide it in and out, and the controls placed on that grid.
    ''' </summary>
    Dim messenger As New Window
    Dim messengergrid As New Grid
    Dim messengertext As New TextBlock
    Dim messengershowtime As New DispatcherTimer
    Dim autohide As New DispatcherTimer
    Dim isdisappear As Boolean = False
    Dim languages As String = "english"
    ''' <summary>
    ''' These are the Windows Forms tray icon and menu strip, because WPF has no notification-area
    ''' icon of its own.
    ''' </summary>
    Dim notif As New System.Windows.Forms.NotifyIcon 'create NotifyIcon
    Dim context As New System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Launcher panel: each entry is an Image and Label pair, one pair per launcher item.
    ''' </summary>
    Dim personal As New Window
    Dim personalgrid As New Grid
    Dim explorerpic As New Image
    Dim explorerlabel As New Label
    Dim controlpic As New Image
    Dim controllabel As New Label
    Dim notepadpic As New Image
    Dim notepadlabel As New Label
    Dim calculatorpic As New Image
    Dim calculatorlabel As New Label
    Dim paintpic As New Image
    Dim paintlabel As New Label
    Dim mydocpic As New Image
    Dim mydoclabel As New Label
    Dim downloadpic As New Image
    Dim downloadlabel As New Label
    Dim settingspic As New Image
    Dim settingslabel As New Label
    Dim helppic As New Image
    Dim helplabel As New Label
    Dim aboutpic As New Image
    Dim aboutlabel As New Label
    Dim exitpic As New Image
    Dim exitlabel As New Label
    ''' <summary>
    ''' Uses the function-name assignment form to return the directory the running assembly was
    ''' loaded from. This differs from appData, which is the per-user folder.
    ''' </summary>
    Public Function App_Path() As String
        App_Path = AppDomain.CurrentDomain.BaseDirectory
    End Function
    Dim run As New Window
    Dim rungrid As New Grid
    Dim runpath As New TextBox
    Dim runinfo As New Label

    Dim disappear As New Window
    Dim disappeargrid As New Grid
    Dim disappeartext As New TextBlock
    Dim disappearlist As New ListBox
    Dim disappearpath As New TextBox
    Dim disappearadd As New Button
    Dim disappearbrowse As New Button
    Dim disappeardelete As New Button
    Dim myapps As New Window
    Dim myappscoregrid As New Grid
    ''' <summary>
    ''' With "Dim a, b, c As New Grid", Visual Basic creates a separate new instance for each name,
    ''' so these are distinct Grids and not one shared object. The same holds for every multi-name
    ''' declaration below.
    ''' </summary>
    Dim myappsgrid, myappslistgrid, myfolderlistgrid As New Grid
    Dim myappsaddfile, myappsaddfolder, myappsbackfolder, myappsclearall As New Image
    Dim myappsaddfilelabel, myappsaddfolderlabel, myappsbackfolderlabel, myappsclearalllabel As New TextBlock
    Dim myappsfoldergrid As New List(Of Grid)
    Dim myappsitemcontextmenu As New ContextMenu
    Dim myappsfoldercontextmenu As New ContextMenu
    ''' <summary>
    ''' Per-item data for the app panel, kept as parallel string lists.
    ''' </summary>
    Dim myappscustomname As New List(Of String)
    Dim myappspath As New List(Of String)
    Dim myappscustompic As New List(Of String)
    Dim myappspicpath As New List(Of String)
    Dim myappsappspath As New List(Of String)
    Dim myappsfolderpath As New List(Of String)
    Dim myappsfolderalltotal, myappsfolderheight As New List(Of Integer)
    Dim myappsuparrow, myappsdownarrow As New Image
    ''' <summary>
    ''' Five distinct windows for the multi-window feature, each one its own instance under the rule
    ''' above.
    ''' </summary>
    Dim multiwindow, multivertical, multivertical2, multihorizontal, multihorizontal2 As New Window
    Dim multiwindowgrid As New Grid
    Dim window1, window2, window3, window4 As New DispatcherTimer
    Dim hwndchange, multiwindowmove, multiscrolldetect As New DispatcherTimer
    Dim multi0, multi1, multi2, multi3, multi4, multi5 As New Image
    Dim multitype0, multitype1, multitype2, multitype3, multitype4, multitype5 As New TextBlock
    ''' <summary>
    ''' Four separate integer lists, one per window slot, matching the four timers window1 to
    ''' window4.
    ''' </summary>
    Dim winlist1, winlist2, winlist3, winlist4 As New List(Of Integer)
    Dim multigridposition As New DispatcherTimer
    Dim quicknote As New Window
    Dim quicknotegrid As New Grid
    Dim quicknotetext As New TextBox
    Dim quicknotesave As New Image
    Dim quicknotesaveas As New Image
    Dim quicknotefont As New TextBox
    Dim quicknotefonttext As New TextBlock
    Dim quicknoteopen As New Image
    Dim quicknotemenugrid As New Grid
    Dim quicknotenew As New Image
    Dim quicknotesavetext, quicknotesaveastext, quicknoteopentext, quicknotenewtext As New TextBlock
    Dim quicknotefilepath As String = ""
    Dim musicplayer As New Window
    Dim musicplayergrid As New Grid
    ''' <summary>
    ''' The MediaElement that actually plays audio for the music player panel; musicplayerlist holds
    ''' the paths it plays from.
    ''' </summary>
    Dim mplayer As New MediaElement
    Dim musicplayerplay, musicplayerstop, musicplayerbackward, musicplayerforward As New Image
    Dim musicplayervolume As New Slider
    Dim musicplayersong As New TextBlock
    Dim musicplayeralbum As New ComboBox
    Dim musicplayeralbumopen As New Image
    Dim musicplayerlist As New List(Of String)
    Dim musicplayeralbumbutton As New Button
    Dim album As New Window
    Dim albumgrid As New Grid
    Dim albumalbumlist As New ListBox
    Dim albummusiclist As New ListBox
    Dim albumalbumlisttext As New TextBlock
    Dim albummusiclisttext As New TextBlock
    Dim albumaddalbum As New Button
    Dim albumdeletealbum As New Button
    Dim albumaddmusic As New Button
    Dim albumdeletemusic As New Button
    Dim albuminfo As New TextBlock
    Dim settings As New Window
    Dim settingscore As New ScrollViewer
    Dim settingsgrid As New Grid
    Dim settingsautohide, settingssoundeffect, settingsautoclose, settingsautoupdate As New CheckBox
    Dim settingscheckupdate As New Button
    Dim settingsautosavess As New CheckBox
    Dim settingsautosavesspath As New TextBox
    Dim settingsautosavessbutton As New Button
    Dim settingsenablehotkey As New CheckBox
    Dim settingslanguagestext As New TextBlock
    Dim settingslanguages As New ComboBox
    Dim settingsthemetext As New TextBlock
    Dim settingstheme As New ComboBox
    Dim settingsautostart As New CheckBox
    Dim settingsdisappear As New TextBlock
    Dim settingsdisappearbutton As New Button
    Dim settingscheckforupdate As New Button
    Dim help As New Window
    Dim helpgrid As New Grid
    Dim helpcontentscroll As New ScrollViewer
    Dim helpcontent As New TextBlock
    Dim helpmenuscroll As New ScrollViewer
    Dim helpmenu As New Grid
    Dim helpmenutitle As New TextBlock
    Dim helpmenuintro As New TextBlock
    Dim helpmenufeatures As New TextBlock
    Dim helpmenugeneral As New TextBlock
    Dim helpmenuapps As New TextBlock
    Dim helpmenumultiwindow As New TextBlock
    Dim helpmenuquicknote As New TextBlock
    Dim helpmenumusicplayer As New TextBlock
    Dim helpmenusettings As New TextBlock
    Dim helpmenuhotkey As New TextBlock
    Dim helpmenudisappear As New TextBlock
    Dim about As New Window
    Dim aboutgrid As New Grid
    Dim abouttext As New TextBlock
    Dim aboutlogo As New Image
    Dim abouttitle As New TextBlock
    Dim cursoreffect As New Window
    Dim cursoreffectgrid As New Grid
    Dim cursoreffectenable As New CheckBox
    Dim cursoreffectselectlabel As New Label
    Dim cursoreffectselection As New ComboBox
    Dim mouseaura As New Window
    Dim mouseauragrid As New Grid
    Dim mouseauraimage As New Image
    Dim mouseauraplayer, mouseauradetector As New DispatcherTimer
    Dim cursoreffectnotif As New TextBlock
    Dim copyhistory As New Window
    Dim copyhistorygrid As New Grid
    Dim copyhistorytimer As New DispatcherTimer
    Dim copyhistoryenable As New CheckBox
    Dim copyhistoryrecent As New Grid
    Dim copyhistoryrecentlabel, copyhistoryrecent1date, copyhistoryrecent1text As New TextBlock
    Dim copyhistoryrecent1copy As New Button
    Dim copyhistoryrecent5date, copyhistoryrecent5text As New TextBlock
    Dim copyhistoryrecent5copy As New Button
    Dim copyhistoryrecent2date, copyhistoryrecent2text As New TextBlock
    Dim copyhistoryrecent2copy As New Button
    Dim copyhistoryrecent3date, copyhistoryrecent3text As New TextBlock
    Dim copyhistoryrecent3copy As New Button
    Dim copyhistoryrecentcombine As New Grid
    Dim copyhistoryrecentcombinelabel As New TextBlock
    Dim copyhistoryrecentcombinetextbox As New TextBox
    Dim copyhistoryshowall As New Button
    Dim copyhistorydelete As New Button
    Dim copyhistoryallhistory As New Window
    Dim copyhistoryallhistorygrid As New Grid
    Dim copyhistoryallhistorytext As New TextBox
    Dim copyhistorylastcopy As String = ""
    ''' <summary>
    ''' Closes every open side panel except the one whose name matches except. Any other string,
    ''' including one matching no panel, closes all of them. The panel named by except keeps its
    ''' open flag and its position.
    ''' </summary>
    Public Sub closewindow(except As String)
        ' Each call builds a WindowInteropHelper just to read the native handle. Handle is
        ' IntPtr.Zero for a window whose native window has not been created yet, for example one
        ' never shown.
        Helper.RemoveFromAltTab(New WindowInteropHelper(myapps).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(personal).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(cursoreffect).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(messenger).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(multiwindow).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(Me).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(run).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(musicplayer).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(myapps).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(quicknote).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(about).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(help).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(settings).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(album).Handle)
        Helper.RemoveFromAltTab(New WindowInteropHelper(copyhistory).Handle)
        ' Slides the panel grid from its current left margin to -150 over half a second while
        ' fading the window from 0.9 to 0. Margin reads the effective value, animations included,
        ' so a grid caught halfway at -40 continues from -40 with no jump. Opacity always restarts
        ' from 0.9. The window is neither closed nor hidden. The default HoldEnd fill keeps it at
        ' opacity 0 and the grid at -150 until another animation on those properties replaces
        ' them.
        If iscursoreffect = True And except <> "cursoreffect" Then
            Dim animation As ThicknessAnimation = New ThicknessAnimation()
            animation.From = New Thickness(cursoreffectgrid.Margin.Left, 0, 0, 0)
            animation.To = New Thickness(-150, 0, 0, 0)
            animation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            cursoreffectgrid.BeginAnimation(MarginProperty, animation)
            Dim doubleanim As New DoubleAnimation()
            doubleanim.From = 0.9
            doubleanim.To = 0
            doubleanim.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            cursoreffect.BeginAnimation(OpacityProperty, doubleanim)
            ' Clearing the flag is what stops a later call from animating this panel out again,
            ' and it tells the opening code the panel is closed.
            iscursoreffect = False
        End If
        ' Same slide-and-fade for the copy history panel.
        If iscopyhistory = True And except <> "copyhistory" Then
            Dim animation As ThicknessAnimation = New ThicknessAnimation()
            animation.From = New Thickness(copyhistorygrid.Margin.Left, 0, 0, 0)
            animation.To = New Thickness(-150, 0, 0, 0)
            animation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            copyhistorygrid.BeginAnimation(MarginProperty, animation)
            Dim doubleanim As New DoubleAnimation()
            doubleanim.From = 0.9
            doubleanim.To = 0
            doubleanim.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            copyhistory.BeginAnimation(OpacityProperty, doubleanim)
            iscopyhistory = False
        End If
        ' Same slide-and-fade for the music player panel. Only the panel is animated; playback in
        ' mplayer is not stopped here.
        If ismusicplayer = True And except <> "musicplayer" Then
            Dim animation As ThicknessAnimation = New ThicknessAnimation()
            animation.From = New Thickness(musicplayergrid.Margin.Left, 0, 0, 0)
            animation.To = New Thickness(-150, 0, 0, 0)
            animation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            musicplayergrid.BeginAnimation(MarginProperty, animation)
            Dim doubleanim As New DoubleAnimation()
            doubleanim.From = 0.9
            doubleanim.To = 0
            doubleanim.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            musicplayer.BeginAnimation(OpacityProperty, doubleanim)
            ismusicplayer = False
        End If
        ' Same slide-and-fade for the app list panel.
        If ismyapps = True And except <> "myapps" Then
            Dim animation As ThicknessAnimation = New ThicknessAnimation()
            animation.From = New Thickness(myappsgrid.Margin.Left, 0, 0, 0)
            animation.To = New Thickness(-150, 0, 0, 0)
            animation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            myappsgrid.BeginAnimation(MarginProperty, animation)
            Dim doubleanim As New DoubleAnimation()
            doubleanim.From = 0.9
            doubleanim.To = 0
            doubleanim.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            myapps.BeginAnimation(OpacityProperty, doubleanim)
            ismyapps = False
        End If
        ' Same slide-and-fade for the launcher panel.
        If ispersonal = True And except <> "personal" Then
            Dim animation As ThicknessAnimation = New ThicknessAnimation()
            animation.From = New Thickness(personalgrid.Margin.Left, 0, 0, 0)
            animation.To = New Thickness(-150, 0, 0, 0)
            animation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            personalgrid.BeginAnimation(MarginProperty, animation)
            Dim doubleanim As New DoubleAnimation()
            doubleanim.From = 0.9
            doubleanim.To = 0
            doubleanim.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            personal.BeginAnimation(OpacityProperty, doubleanim)
            ispersonal = False
        End If
        ' Same slide-and-fade for the multi-window panel. Its helper windows (multivertical,
        ' multihorizontal and the rest) are not animated here.
        If ismultiwindow = True And except <> "multiwindow" Then
            Dim animation As ThicknessAnimation = New ThicknessAnimation()
            animation.From = New Thickness(multiwindowgrid.Margin.Left, 0, 0, 0)
            animation.To = New Thickness(-150, 0, 0, 0)
            animation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            multiwindowgrid.BeginAnimation(MarginProperty, animation)
            Dim doubleanim As New DoubleAnimation()
            doubleanim.From = 0.9
            doubleanim.To = 0
            doubleanim.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            multiwindow.BeginAnimation(OpacityProperty, doubleanim)
            ismultiwindow = False
        End If
        ' Same slide-and-fade for the quick note panel. Its text box content stays in place, so
        ' reopening the panel shows the same note.
        If isquicknote = True And except <> "quicknote" Then
            Dim animation As ThicknessAnimation = New ThicknessAnimation()
            animation.From = New Thickness(quicknotegrid.Margin.Left, 0, 0, 0)
            animation.To = New Thickness(-150, 0, 0, 0)
            animation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            quicknotegrid.BeginAnimation(MarginProperty, animation)
            Dim doubleanim As New DoubleAnimation()
            doubleanim.From = 0.9
            doubleanim.To = 0
            doubleanim.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            quicknote.BeginAnimation(OpacityProperty, doubleanim)
            isquicknote = False
        End If
        ' Returning activation to the main window after the panels fade means keyboard focus lands
        ' there, not on a transparent panel that is still shown.
        Me.Activate()
    End Sub
End Class
