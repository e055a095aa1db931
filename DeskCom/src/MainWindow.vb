' Declares the bar, a borderless, always-on-top WPF window with no taskbar entry, built in code
' with a logo, a row of eight menu labels and minimise-all and close-all images at the right. Its
' public fields hold the settings flags and each feature's working state, so every part of the
' partial class reads and writes the same values. The Win32 declarations read the cursor, the
' foreground window and window rectangles, and move, query or post messages to other windows. Main
' creates the Application and runs a new MainWindow, and the program ends when that window closes.
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' GWL_EXSTYLE is the Win32 index that selects the extended window style for GetWindowLong and
    ''' SetWindowLong. WS_EX_TRANSPARENT is the extended-style bit, 0x20, that lets mouse input pass
    ''' through a window.
    ''' </summary>
    Private Const GWL_EXSTYLE As Integer = (-20)
    Private Const WS_EX_TRANSPARENT As Integer = 32
    ''' <summary>
    ''' WM_COMMAND is the standard Win32 command message number, a value of the kind PostMessage
    ''' below sends.
    ''' </summary>
    Private Const WM_COMMAND As Integer = &H111
    Private Const MIN As Integer = &H1A3
    Private Const CLS As Integer = &H3
    Private Const RESTORE As Integer = &H1A0

    'Variable Declaration

    '-------------Messenger Variables-------------
    Public messengertime As Integer

    '--------------------Bar--------------------
    Friend WithEvents mainbar As MainWindow
    ''' <summary>
    ''' With WithEvents, any Handles clause attaches as soon as a control is assigned to the field.
    ''' Assigning a new control moves those handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents bar As Grid
    Friend WithEvents personallabel As Label
    Friend WithEvents myappslabel As Label
    Friend WithEvents multilabel As Label
    Friend WithEvents quicklabel As Label
    Friend WithEvents sslabel As Label
    Friend WithEvents musiclabel As Label
    Friend WithEvents closeall As Image
    Friend WithEvents minall As Image
    Friend WithEvents logo As Image
    Friend WithEvents cursoreffectlabel As Label
    Friend WithEvents copyhistorylabel As Label
    '-------------------------------------------

    '---------------------Settings Data---------------
    Public ispersonal As Boolean
    ''' <summary>
    ''' Boolean fields start as False, so each feature counts as off until its flag is set.
    ''' </summary>
    Public isrun As Boolean
    Public ismyapps As Boolean
    Public ismultiwindow As Boolean
    Public isquicknote As Boolean
    Public ismusicplayer As Boolean
    Public iscursoreffect As Boolean
    Public iscopyhistory As Boolean

    '---------Autohide-------
    Public isautohide As Boolean
    ' The last foreground window that autohide looked at; hwndnow is Multiwindow's own.
    Public autohidehwnd As Integer
    '-------------------------

    '---------Soundeffect-------
    Public issoundeffect As Boolean
    '-------------------------

    Public isautoclose As Boolean
    Public isautoupdate As Boolean
    Public isautosavess As Boolean

    '-------Hotkey-------
    Public isenablehotkey As Boolean
    '-----------------------

    '--------------------------------------------------------

    '-------------MyApps Variables----------------
    Public myappstop As Integer
    Public myappsleft As Integer
    Public targetfolder As Grid
    ''' <summary>
    ''' These strings are Nothing until assigned, not empty strings, so code that reads them first
    ''' must allow for Nothing.
    ''' </summary>
    Public myappscurrentfolder As String
    Public myappscurrentpath As String
    Public myappstopnow As Integer
    Public myappstoptotal As Integer
    Public myappsfoldertopnow As Integer
    Public myappsfoldertoptotal As Integer
    '---------------------------------------------

    '-----------Multiwindow Variables----------
    Public multigridtype As Integer
    Public multimode As Integer
    Public forewindow As Integer
    Public winpos As Integer
    Public windowisclick As Boolean
    Public currentwin1 As Integer
    Public currentwin2 As Integer
    Public currentwin3 As Integer
    Public currentwin4 As Integer
    ''' <summary>
    ''' There are four position-and-size sets, numbered 1 to 4 like currentwin1 to currentwin4.
    ''' Their values run in the same order as MoveWindow's x, y, nWidth and nHeight.
    ''' </summary>
    Public left1 As Integer
    Public top1 As Integer
    Public width1 As Integer
    Public height1 As Integer
    Public left2 As Integer
    Public top2 As Integer
    Public width2 As Integer
    Public height2 As Integer
    Public left3 As Integer
    Public top3 As Integer
    Public width3 As Integer
    Public height3 As Integer
    Public left4 As Integer
    Public top4 As Integer
    Public width4 As Integer
    Public height4 As Integer
    Public winnow As Integer
    Public winmax As Integer
    Public hwndnow As Integer
    Public isclick As Boolean
    Public MouseDownX As Integer
    Public MouseDownY As Integer
    '-------------------------------------------

    '------------Music Player Variables--------------
    Public ismusicplaying As Boolean
    Public musicresume As Boolean
    Public musicplayercurrentalbum As String
    Public musicplayercurrent As Integer
    '----------------------------------------------------

    '----------------Cursor Effect Variables------------
    Public ismouseclicked As Boolean
    '----------------------------------------------------

    '------------Copy History Variables----------
    Public iscopyhistoryenable As Boolean
    '------------------------------------------------

    '----------------------------------------------------------------------------------------

#Region "Own Library"

    '-----------------Dll Import for Windows-----------------
    Private Declare Function GetCursorPos Lib "user32" (ByRef lpPoint As POINTAPI) As Integer

    ''' <summary>
    ''' Sequential layout keeps the fields in declared order, which matches the Win32 structure that
    ''' the API fills in.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure POINTAPI
        Public x As Integer
        Public y As Integer
    End Structure
    Public Declare Function GetWindowRect Lib "user32" (ByVal HWND As Integer, ByRef lpRect As RECT) As Boolean

    <StructLayout(LayoutKind.Sequential)>
    Public Structure RECT
        ''' <summary>
        ''' Right and Bottom are far edges, not sizes, so the width is Right - Left. For example,
        ''' Left 100 and Right 400 give a width of 300.
        ''' </summary>
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    Private Declare Function GetForegroundWindow Lib "user32" () As Integer
    Private Declare Function GetWindowTextLength Lib "user32" Alias "GetWindowTextLengthA" (ByVal hwnd As Integer) As Integer
    ''' <summary>
    ''' The A alias makes this the ANSI call. The caller must pass a string already padded to cch
    ''' characters, because the API writes the title into that buffer.
    ''' </summary>
    Private Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    ''' <summary>
    ''' MoveWindow takes a size, not a far edge. To restore a window where GetWindowRect found it,
    ''' pass Right - Left and Bottom - Top.
    ''' </summary>
    Public Declare Function MoveWindow Lib "user32" (ByVal hwnd As Integer,
    ByVal x As Integer, ByVal y As Integer,
    ByVal nWidth As Integer, ByVal nHeight As Integer,
    ByVal bRepaint As Boolean) As Boolean
    ''' <summary>
    ''' The return value is the thread id; the process id comes back through lpdwProcessId.
    ''' </summary>
    Public Declare Auto Function GetWindowThreadProcessId Lib "user32" (ByVal hwnd As Integer, ByRef lpdwProcessId As Integer) As Integer
    ''' <summary>
    ''' The result is nonzero when the window is maximised.
    ''' </summary>
    Private Declare Function IsZoomed Lib "user32" (ByVal hwnd As Integer) As Integer
    ''' <summary>
    ''' The most significant bit (&amp;H8000) is set when the key is down at the moment of the call.
    ''' </summary>
    Public Declare Function GetAsyncKeyState Lib "user32.dll" (ByVal vKey As Integer) As UShort
    ''' <summary>
    ''' SetWindowLong replaces the whole style value and returns the previous one. To change one
    ''' bit, read the value with GetWindowLong, set or clear that bit, and write it back, or the
    ''' other style bits are lost.
    ''' </summary>
    Private Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Private Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer) As Integer
    ''' <summary>
    ''' GetDC returns a device context for the window's client area, or for the whole screen when
    ''' passed IntPtr.Zero.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function GetDC(hwnd As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' FindWindowEx searches the children of hWnd1 that come after hWnd2 for class lpsz1 and title
    ''' lpsz2. A parent of 0 searches top-level windows, and a Nothing string matches any class or
    ''' title.
    ''' </summary>
    Private Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" _
        (ByVal hWnd1 As Integer, ByVal hWnd2 As Integer, ByVal lpsz1 As String, _
            ByVal lpsz2 As String) As Integer

    ''' <summary>
    ''' PostMessage queues the message and returns at once without waiting for the target window; a
    ''' nonzero result means the message was queued.
    ''' </summary>
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hWnd _
       As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) _
        As Integer
    '--------------------------------------------------------

#End Region

#Region "Common Variables"

    Public themefont As String
    Public themecolor As String

#End Region

    ''' <summary>
    ''' Starts the program: a WPF application that runs the bar and ends when the bar closes.
    ''' </summary>
    <STAThread>
    Public Shared Sub Main()
        Dim app As New Application
        ' With OnMainWindowClose, the app ends when the bar closes, even if other windows are
        ' still open. Run makes the new window the MainWindow, shows it and blocks until shutdown.
        app.ShutdownMode = ShutdownMode.OnMainWindowClose
        app.Run(New MainWindow)
    End Sub

    ''' <summary>
    ''' Builds the bar in code. The window itself is mainbar and bar is its content: the logo at the
    ''' left, the menu labels side by side, and minimise all and close all at the right end. Each
    ''' label's left margin is where its panel opens.
    ''' </summary>
    Private Sub InitializeComponent()
        mainbar = Me
        Title = "Fentenor Deskcom"
        Icon = Media.Imaging.BitmapFrame.Create(New Uri("pack://application:,,,/deskcom.ico"))
        WindowStyle = WindowStyle.None
        ' Needed for the bar's opacity to take effect.
        AllowsTransparency = True
        ResizeMode = ResizeMode.NoResize
        ShowInTaskbar = False
        Topmost = True
        bar = New Grid
        Content = bar

        ' The logo sits at the left edge, minimise all and close all at the right end.
        logo = New Image
        logo.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/deskcom.ico"))
        logo.Width = 20
        logo.Height = 20
        logo.VerticalAlignment = VerticalAlignment.Top
        logo.HorizontalAlignment = HorizontalAlignment.Left
        minall = New Image
        minall.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/minall.png"))
        minall.Width = 20
        minall.Height = 20
        minall.VerticalAlignment = VerticalAlignment.Top
        minall.HorizontalAlignment = HorizontalAlignment.Right
        minall.Margin = New Thickness(0, 0, 25, 0)
        minall.Cursor = Cursors.Hand
        closeall = New Image
        closeall.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/closeall.png"))
        closeall.Width = 20
        closeall.Height = 20
        closeall.VerticalAlignment = VerticalAlignment.Top
        closeall.HorizontalAlignment = HorizontalAlignment.Right
        closeall.Cursor = Cursors.Hand
        bar.Children.Add(logo)
        bar.Children.Add(minall)
        bar.Children.Add(closeall)

        ' translate names the personal, apps, music and cursor effect labels.
        personallabel = New Label
        myappslabel = New Label
        multilabel = New Label
        multilabel.Content = "Multiwindow"
        quicklabel = New Label
        quicklabel.Content = "Quick Note"
        sslabel = New Label
        sslabel.Content = "Screenshot"
        musiclabel = New Label
        cursoreffectlabel = New Label
        copyhistorylabel = New Label
        copyhistorylabel.Content = "Copy History"
        ' The labels stand 100 apart after the logo, so the panels open at 30, 130, 230 and so on.
        personallabel.VerticalAlignment = VerticalAlignment.Top
        personallabel.HorizontalAlignment = HorizontalAlignment.Left
        personallabel.Margin = New Thickness(30, 0, 0, 0)
        personallabel.Width = 100
        personallabel.Height = 20
        personallabel.Padding = New Thickness(0)
        personallabel.HorizontalContentAlignment = HorizontalAlignment.Center
        personallabel.VerticalContentAlignment = VerticalAlignment.Center
        personallabel.FontWeight = FontWeights.Bold
        personallabel.Cursor = Cursors.Hand
        myappslabel.VerticalAlignment = VerticalAlignment.Top
        myappslabel.HorizontalAlignment = HorizontalAlignment.Left
        myappslabel.Margin = New Thickness(130, 0, 0, 0)
        myappslabel.Width = 100
        myappslabel.Height = 20
        myappslabel.Padding = New Thickness(0)
        myappslabel.HorizontalContentAlignment = HorizontalAlignment.Center
        myappslabel.VerticalContentAlignment = VerticalAlignment.Center
        myappslabel.FontWeight = FontWeights.Bold
        myappslabel.Cursor = Cursors.Hand
        multilabel.VerticalAlignment = VerticalAlignment.Top
        multilabel.HorizontalAlignment = HorizontalAlignment.Left
        multilabel.Margin = New Thickness(230, 0, 0, 0)
        multilabel.Width = 100
        multilabel.Height = 20
        multilabel.Padding = New Thickness(0)
        multilabel.HorizontalContentAlignment = HorizontalAlignment.Center
        multilabel.VerticalContentAlignment = VerticalAlignment.Center
        multilabel.FontWeight = FontWeights.Bold
        multilabel.Cursor = Cursors.Hand
        quicklabel.VerticalAlignment = VerticalAlignment.Top
        quicklabel.HorizontalAlignment = HorizontalAlignment.Left
        quicklabel.Margin = New Thickness(330, 0, 0, 0)
        quicklabel.Width = 100
        quicklabel.Height = 20
        quicklabel.Padding = New Thickness(0)
        quicklabel.HorizontalContentAlignment = HorizontalAlignment.Center
        quicklabel.VerticalContentAlignment = VerticalAlignment.Center
        quicklabel.FontWeight = FontWeights.Bold
        quicklabel.Cursor = Cursors.Hand
        sslabel.VerticalAlignment = VerticalAlignment.Top
        sslabel.HorizontalAlignment = HorizontalAlignment.Left
        sslabel.Margin = New Thickness(430, 0, 0, 0)
        sslabel.Width = 100
        sslabel.Height = 20
        sslabel.Padding = New Thickness(0)
        sslabel.HorizontalContentAlignment = HorizontalAlignment.Center
        sslabel.VerticalContentAlignment = VerticalAlignment.Center
        sslabel.FontWeight = FontWeights.Bold
        sslabel.Cursor = Cursors.Hand
        musiclabel.VerticalAlignment = VerticalAlignment.Top
        musiclabel.HorizontalAlignment = HorizontalAlignment.Left
        musiclabel.Margin = New Thickness(530, 0, 0, 0)
        musiclabel.Width = 100
        musiclabel.Height = 20
        musiclabel.Padding = New Thickness(0)
        musiclabel.HorizontalContentAlignment = HorizontalAlignment.Center
        musiclabel.VerticalContentAlignment = VerticalAlignment.Center
        musiclabel.FontWeight = FontWeights.Bold
        musiclabel.Cursor = Cursors.Hand
        cursoreffectlabel.VerticalAlignment = VerticalAlignment.Top
        cursoreffectlabel.HorizontalAlignment = HorizontalAlignment.Left
        cursoreffectlabel.Margin = New Thickness(630, 0, 0, 0)
        cursoreffectlabel.Width = 100
        cursoreffectlabel.Height = 20
        cursoreffectlabel.Padding = New Thickness(0)
        cursoreffectlabel.HorizontalContentAlignment = HorizontalAlignment.Center
        cursoreffectlabel.VerticalContentAlignment = VerticalAlignment.Center
        cursoreffectlabel.FontWeight = FontWeights.Bold
        cursoreffectlabel.Cursor = Cursors.Hand
        copyhistorylabel.VerticalAlignment = VerticalAlignment.Top
        copyhistorylabel.HorizontalAlignment = HorizontalAlignment.Left
        copyhistorylabel.Margin = New Thickness(730, 0, 0, 0)
        copyhistorylabel.Width = 100
        copyhistorylabel.Height = 20
        copyhistorylabel.Padding = New Thickness(0)
        copyhistorylabel.HorizontalContentAlignment = HorizontalAlignment.Center
        copyhistorylabel.VerticalContentAlignment = VerticalAlignment.Center
        copyhistorylabel.FontWeight = FontWeights.Bold
        copyhistorylabel.Cursor = Cursors.Hand
        bar.Children.Add(personallabel)
        bar.Children.Add(myappslabel)
        bar.Children.Add(multilabel)
        bar.Children.Add(quicklabel)
        bar.Children.Add(sslabel)
        bar.Children.Add(musiclabel)
        bar.Children.Add(cursoreffectlabel)
        bar.Children.Add(copyhistorylabel)

        ' The other labels are handed on through their Handles clauses.
        AddHandler musiclabel.MouseDown, AddressOf musiclabel_MouseDown
        AddHandler musiclabel.MouseMove, AddressOf musiclabel_MouseMove
        AddHandler musiclabel.MouseLeave, AddressOf musiclabel_MouseLeave
        AddHandler cursoreffectlabel.MouseDown, AddressOf cursoreffectlabel_MouseDown
        AddHandler cursoreffectlabel.MouseMove, AddressOf cursoreffectlabel_MouseMove
        AddHandler cursoreffectlabel.MouseLeave, AddressOf cursoreffectlabel_MouseLeave
        AddHandler copyhistorylabel.MouseDown, AddressOf copyhistorylabel_MouseDown
        AddHandler copyhistorylabel.MouseMove, AddressOf copyhistorylabel_MouseMove
        AddHandler copyhistorylabel.MouseLeave, AddressOf copyhistorylabel_MouseLeave
        AddHandler minall.MouseDown, AddressOf minall_MouseDown
        AddHandler closeall.MouseDown, AddressOf closeall_MouseDown
    End Sub

End Class
