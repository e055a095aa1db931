' Builds four borderless, taskbar-hidden helper windows in code: a quick-note editor with a file
' button row, a small run box, a layout chooser with six options plus four thin black bar windows,
' and a messenger strip. Each create method sets sizes and hand-computed margins on shared fields
' of MainWindow, adds the child controls to a grid, sets that grid as the window's Content, and
' wires event and timer handlers. Because controls are added to grids and handlers subscribed on
' each call, each create method must run once, before its window is first shown.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public Class MainWindow
    Inherits System.Windows.Window
#Region "Panels"

#Region "Quick Note"
    ''' <summary>
    ''' Lays out the note window as one 400x270 menu grid that holds a 400x200 text area on top and
    ''' a row of icon buttons, captions and a font-size box in the bottom 70 pixels, then hooks the
    ''' button and font-size handlers.
    ''' </summary>
    Public Sub createquicknote()
        quicknote.Background = Me.Background
        ' WPF only honours a window Opacity below 1 when AllowsTransparency is True, which in turn
        ' needs WindowStyle None before the window is shown; both are set here, so this method has
        ' to run before the window is first shown.
        quicknote.AllowsTransparency = True
        quicknote.Width = 400
        quicknote.Height = 270
        ' The window starts fully transparent, with its Top equal to the main window's Height, so
        ' it stays invisible until other code changes Opacity and position.
        quicknote.Top = Me.Height
        quicknote.Opacity = 0
        quicknote.ResizeMode = Windows.ResizeMode.NoResize
        quicknote.WindowStyle = Windows.WindowStyle.None
        quicknote.ShowInTaskbar = False
        quicknote.Topmost = True
        quicknotegrid.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknotegrid.HorizontalAlignment = Windows.HorizontalAlignment.Left
        quicknotegrid.Width = quicknote.Width
        ' 270 minus 70 gives a 200-pixel-tall text area; the 70 pixels below it are kept for the
        ' buttons and their captions.
        quicknotegrid.Height = quicknote.Height - 70
        quicknotegrid.Margin = New Thickness(0, 0, 0, 0)
        quicknotemenugrid.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknotemenugrid.HorizontalAlignment = Windows.HorizontalAlignment.Left
        quicknotemenugrid.Width = quicknote.Width
        ' The menu grid covers the whole window, so the text grid and the button row share one
        ' coordinate space starting at the window's top-left corner.
        quicknotemenugrid.Height = quicknote.Height
        quicknotemenugrid.Margin = New Thickness(0, 0, 0, 0)
        quicknotetext.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknotetext.HorizontalAlignment = Windows.HorizontalAlignment.Left
        quicknotetext.Width = quicknotegrid.Width
        quicknotetext.Height = quicknotegrid.Height
        quicknotetext.TextWrapping = TextWrapping.Wrap
        quicknotetext.FontSize = 16
        quicknotetext.Margin = New Thickness(0, 0, 0, 0)
        ' Without AcceptsReturn, Enter would not insert a line break in this TextBox; the
        ' always-visible vertical scroll bar lets text longer than 200 pixels scroll.
        quicknotetext.AcceptsReturn = True
        quicknotetext.VerticalScrollBarVisibility = ScrollBarVisibility.Visible
        quicknotenew.Source = New BitmapImage(New Uri("pack://application:,,,/addfile.png"))
        quicknotenew.Width = 30
        quicknotenew.Height = 30
        quicknotenew.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknotenew.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' Top margin is 270 - 60 = 210, which puts every icon 10 pixels below the bottom of the
        ' 200-pixel text area, so the two never overlap.
        quicknotenew.Margin = New Thickness(10, quicknotemenugrid.Height - 60, 0, 0)
        quicknotenew.Cursor = Cursors.Hand
        quicknotenewtext.Width = 30
        quicknotenewtext.Height = 20
        quicknotenewtext.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknotenewtext.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' Each caption sits directly under its icon: top is 210 + 30 = 240, and its left edge
        ' matches the icon's left edge.
        quicknotenewtext.Margin = New Thickness(quicknotenew.Margin.Left, quicknotenew.Margin.Top + quicknotenew.Height, 0, 0)
        quicknotenewtext.Text = "New"
        quicknotenewtext.FontWeight = FontWeights.Bold
        quicknotenewtext.FontSize = 10
        quicknotenewtext.TextAlignment = TextAlignment.Center
        quicknoteopen.Source = New BitmapImage(New Uri("pack://application:,,,/open.png"))
        quicknoteopen.Width = 30
        quicknoteopen.Height = 30
        quicknoteopen.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknoteopen.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' Icons step 40 pixels to the right, 30 for the icon and a 10-pixel gap, so New, Open,
        ' Save and Save As start at 10, 50, 90 and 130.
        quicknoteopen.Margin = New Thickness(quicknotenew.Margin.Left + 40, quicknotemenugrid.Height - 60, 0, 0)
        quicknoteopen.Cursor = Cursors.Hand
        quicknoteopentext.Width = 30
        quicknoteopentext.Height = 20
        quicknoteopentext.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknoteopentext.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' Caption tops are all taken from the New icon rather than from their own icon, which
        ' works only while every icon shares the same top and height.
        quicknoteopentext.Margin = New Thickness(quicknoteopen.Margin.Left, quicknotenew.Margin.Top + quicknotenew.Height, 0, 0)
        quicknoteopentext.Text = "Open"
        quicknoteopentext.FontWeight = FontWeights.Bold
        quicknoteopentext.FontSize = 10
        quicknoteopentext.TextAlignment = TextAlignment.Center
        quicknotesave.Source = New BitmapImage(New Uri("pack://application:,,,/save.png"))
        quicknotesave.Width = 30
        quicknotesave.Height = 30
        quicknotesave.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknotesave.HorizontalAlignment = Windows.HorizontalAlignment.Left
        quicknotesave.Margin = New Thickness(quicknoteopen.Margin.Left + 40, quicknotemenugrid.Height - 60, 0, 0)
        quicknotesave.Cursor = Cursors.Hand
        quicknotesavetext.Width = 30
        quicknotesavetext.Height = 20
        quicknotesavetext.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknotesavetext.HorizontalAlignment = Windows.HorizontalAlignment.Left
        quicknotesavetext.Margin = New Thickness(quicknotesave.Margin.Left, quicknotenew.Margin.Top + quicknotenew.Height, 0, 0)
        quicknotesavetext.Text = "Save"
        quicknotesavetext.FontWeight = FontWeights.Bold
        quicknotesavetext.FontSize = 10
        quicknotesavetext.TextAlignment = TextAlignment.Center
        quicknotesaveas.Source = New BitmapImage(New Uri("pack://application:,,,/saveas.png"))
        quicknotesaveas.Width = 30
        quicknotesaveas.Height = 30
        quicknotesaveas.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknotesaveas.HorizontalAlignment = Windows.HorizontalAlignment.Left
        quicknotesaveas.Margin = New Thickness(quicknotesave.Margin.Left + 40, quicknotemenugrid.Height - 60, 0, 0)
        quicknotesaveas.Cursor = Cursors.Hand
        quicknotesaveastext.Width = 30
        ' This caption is twice as tall as the others and wraps, so "Save As" can break onto a
        ' second line inside its 30-pixel width.
        quicknotesaveastext.Height = 40
        quicknotesaveastext.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknotesaveastext.HorizontalAlignment = Windows.HorizontalAlignment.Left
        quicknotesaveastext.Margin = New Thickness(quicknotesaveas.Margin.Left, quicknotenew.Margin.Top + quicknotenew.Height, 0, 0)
        quicknotesaveastext.Text = "Save As"
        quicknotesaveastext.FontWeight = FontWeights.Bold
        quicknotesaveastext.FontSize = 10
        quicknotesaveastext.TextAlignment = TextAlignment.Center
        quicknotesaveastext.TextWrapping = TextWrapping.Wrap
        quicknotefonttext.Width = 50
        quicknotefonttext.Height = 20
        quicknotefonttext.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknotefonttext.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' The font label starts at 130 + 40 = 170 and at top 270 - 50 = 220, which is 10 pixels
        ' lower than the icons and so level with their middle.
        quicknotefonttext.Margin = New Thickness(quicknotesaveas.Margin.Left + 40, quicknotemenugrid.Height - 50, 0, 0)
        quicknotefonttext.TextWrapping = TextWrapping.NoWrap
        quicknotefonttext.Text = "Font Size"
        quicknotefonttext.FontWeight = FontWeights.Bold
        quicknotefont.Width = 30
        quicknotefont.Height = 20
        quicknotefont.VerticalAlignment = Windows.VerticalAlignment.Top
        quicknotefont.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' The size box starts 60 pixels after the label's left edge, at 230, leaving room for the
        ' 50-pixel "Font Size" label.
        quicknotefont.Margin = New Thickness(quicknotefonttext.Margin.Left + 60, quicknotemenugrid.Height - 50, 0, 0)
        ' The Integer 16 is converted to the string "16", so the box starts out showing the same
        ' size given to the text area's FontSize above.
        quicknotefont.Text = 16
        quicknotefont.TextWrapping = TextWrapping.NoWrap
        ' The TextBox goes into the text grid, and that grid is then added to the menu grid as one
        ' child among the buttons; later children draw on top, but none of them overlap here.
        quicknotegrid.Children.Add(quicknotetext)
        quicknotemenugrid.Children.Add(quicknotenew)
        quicknotemenugrid.Children.Add(quicknoteopen)
        quicknotemenugrid.Children.Add(quicknotefont)
        quicknotemenugrid.Children.Add(quicknotesave)
        quicknotemenugrid.Children.Add(quicknotesaveas)
        quicknotemenugrid.Children.Add(quicknotefonttext)
        quicknotemenugrid.Children.Add(quicknotegrid)
        quicknotemenugrid.Children.Add(quicknotenewtext)
        quicknotemenugrid.Children.Add(quicknoteopentext)
        quicknotemenugrid.Children.Add(quicknotesavetext)
        quicknotemenugrid.Children.Add(quicknotesaveastext)
        quicknote.Content = quicknotemenugrid
        ' Each AddHandler adds another subscription, so a second call to this method would make
        ' every click and font-size change run its handler twice.
        AddHandler quicknotenew.MouseDown, AddressOf quicknotenew_MouseDown
        AddHandler quicknoteopen.MouseDown, AddressOf quicknoteopen_MouseDown
        AddHandler quicknotesave.MouseDown, AddressOf quicknotesave_MouseDown
        AddHandler quicknotesaveas.MouseDown, AddressOf quicknotesaveas_MouseDown
        AddHandler quicknotefont.TextChanged, AddressOf quicknotefont_TextChanged
    End Sub
#End Region

#Region "Run"
    ''' <summary>
    ''' Builds the 190x80 run box: a bold prompt label at (10,10) with a 180x20 path box 30 pixels
    ''' below it, and hooks key presses in that box.
    ''' </summary>
    Public Sub createrun()
        run.Background = bar.Background
        run.Width = 190
        run.Height = 80
        ' Top = -80 places the whole window just above the top edge of the screen, out of view
        ' until its Top is changed.
        run.Top = -run.Height
        run.ResizeMode = Windows.ResizeMode.NoResize
        run.WindowStyle = Windows.WindowStyle.None
        run.ShowInTaskbar = False
        ' Unlike the note and layout windows, this one keeps full opacity and does not set
        ' AllowsTransparency; the brush from bar is its background.
        run.Topmost = True
        rungrid.VerticalAlignment = Windows.VerticalAlignment.Top
        rungrid.HorizontalAlignment = Windows.HorizontalAlignment.Left
        rungrid.Width = personal.Width
        rungrid.Height = personal.Height
        rungrid.Margin = New Thickness(0, 0, 0, 0)
        runpath.VerticalAlignment = Windows.VerticalAlignment.Top
        runpath.HorizontalAlignment = Windows.HorizontalAlignment.Left
        runinfo.VerticalAlignment = Windows.VerticalAlignment.Top
        runinfo.HorizontalAlignment = Windows.HorizontalAlignment.Left
        runinfo.Margin = New Thickness(10, 10, 0, 0)
        runinfo.Height = 30
        runinfo.Width = 280
        runinfo.Content = "Enter an executeable path"
        runinfo.FontWeight = FontWeights.Bold
        ' Path box left edge matches the label (10) and its top is 10 + 30 = 40, directly under
        ' the 30-pixel-tall label.
        runpath.Margin = New Thickness(runinfo.Margin.Left, runinfo.Margin.Top + 30, 0, 0)
        runpath.Height = 20
        runpath.Width = 180
        rungrid.Children.Add(runinfo)
        rungrid.Children.Add(runpath)
        ' Typed input is handled only through this KeyDown subscription; the box has no button
        ' next to it.
        AddHandler runpath.KeyDown, AddressOf runpath_KeyDown
        run.Content = rungrid
    End Sub
#End Region

#Region "Multi Window System"
    ''' <summary>
    ''' Builds the 170x250 layout chooser, with six rows of a 30x30 icon and a caption, four black
    ''' bar windows 20 pixels thick, and the timers and mouse handlers they use.
    ''' </summary>
    Public Sub createmultiwindow()
        multiwindow.Background = Me.Background
        multiwindow.AllowsTransparency = True
        multiwindow.Width = 170
        multiwindow.Height = 250
        multiwindow.Top = Me.Height
        ' Starts transparent at a Top equal to the main window's height, the same hidden start as
        ' the note window.
        multiwindow.Opacity = 0
        multiwindow.ResizeMode = Windows.ResizeMode.NoResize
        multiwindow.WindowStyle = Windows.WindowStyle.None
        multiwindow.ShowInTaskbar = False
        multiwindow.Topmost = True
        ' The four bars get only their 20-pixel thickness here; their length, position and Opacity
        ' of 0 are left for other code to change.
        multivertical.Background = New SolidColorBrush(Colors.Black)
        multivertical.Width = 20
        multivertical.ResizeMode = Windows.ResizeMode.NoResize
        multivertical.WindowStyle = Windows.WindowStyle.None
        multivertical.ShowInTaskbar = False
        multivertical.Topmost = True
        ' AllowsTransparency is required for the Opacity of 0 on the next line to hide this
        ' borderless bar.
        multivertical.AllowsTransparency = True
        multivertical.Opacity = 0
        multihorizontal.Background = New SolidColorBrush(Colors.Black)
        multihorizontal.Height = 20
        multihorizontal.ResizeMode = Windows.ResizeMode.NoResize
        multihorizontal.WindowStyle = Windows.WindowStyle.None
        multihorizontal.ShowInTaskbar = False
        multihorizontal.Topmost = True
        multihorizontal.AllowsTransparency = True
        multihorizontal.Opacity = 0
        multivertical2.Background = New SolidColorBrush(Colors.Black)
        multivertical2.Width = 20
        multivertical2.ResizeMode = Windows.ResizeMode.NoResize
        multivertical2.WindowStyle = Windows.WindowStyle.None
        multivertical2.ShowInTaskbar = False
        multivertical2.Topmost = True
        multivertical2.AllowsTransparency = True
        multivertical2.Opacity = 0
        multihorizontal2.Background = New SolidColorBrush(Colors.Black)
        multihorizontal2.Height = 20
        multihorizontal2.ResizeMode = Windows.ResizeMode.NoResize
        multihorizontal2.WindowStyle = Windows.WindowStyle.None
        multihorizontal2.ShowInTaskbar = False
        multihorizontal2.Topmost = True
        multihorizontal2.AllowsTransparency = True
        multihorizontal2.Opacity = 0
        multiwindowgrid.VerticalAlignment = Windows.VerticalAlignment.Top
        multiwindowgrid.HorizontalAlignment = Windows.HorizontalAlignment.Left
        multiwindowgrid.Width = personal.Width
        multiwindowgrid.Height = personal.Height
        multiwindowgrid.Margin = New Thickness(0, 0, 0, 0)
        multi0.VerticalAlignment = Windows.VerticalAlignment.Top
        multi0.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' Rows are 40 pixels apart: icon tops are 10, 50, 90, 130, 170 and 210, so the last icon
        ' ends at 240 inside the 250-pixel window.
        multi0.Margin = New Thickness(10, 10, 0, 0)
        multi0.Width = 30
        multi0.Height = 30
        ' Stretch.Fill scales each icon image to exactly 30x30 whatever its source size, ignoring
        ' its aspect ratio.
        multi0.Stretch = Stretch.Fill
        multi0.Source = New BitmapImage(New Uri("pack://application:,,,/multi0.png"))
        multitype0.VerticalAlignment = Windows.VerticalAlignment.Top
        multitype0.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' Captions start at 50, after the 10-pixel margin, the 30-pixel icon and a 10-pixel gap,
        ' and are 170 - 50 = 120 pixels wide so they end at the window's right edge.
        multitype0.Width = multiwindow.Width - 50
        multitype0.Height = 20
        ' Caption top is the icon top plus 10, so for the first row the 20-pixel caption spans 20
        ' to 40, centred on the icon's 10 to 40.
        multitype0.Margin = New Thickness(50, 20, 0, 0)
        multitype0.Text = "Normal Window"
        multitype0.FontSize = 10
        multitype0.FontWeight = FontWeights.Bold
        multi1.VerticalAlignment = Windows.VerticalAlignment.Top
        multi1.HorizontalAlignment = Windows.HorizontalAlignment.Left
        multi1.Margin = New Thickness(10, 50, 0, 0)
        multi1.Width = 30
        multi1.Height = 30
        multi1.Stretch = Stretch.Fill
        multi1.Source = New BitmapImage(New Uri("pack://application:,,,/multi1.png"))
        multitype1.VerticalAlignment = Windows.VerticalAlignment.Top
        multitype1.HorizontalAlignment = Windows.HorizontalAlignment.Left
        multitype1.Width = multiwindow.Width - 50
        multitype1.Height = 20
        multitype1.Margin = New Thickness(50, 60, 0, 0)
        multitype1.Text = "Dual Vertical Window"
        multitype1.FontSize = 10
        multitype1.FontWeight = FontWeights.Bold
        multi2.VerticalAlignment = Windows.VerticalAlignment.Top
        multi2.HorizontalAlignment = Windows.HorizontalAlignment.Left
        multi2.Margin = New Thickness(10, 90, 0, 0)
        multi2.Width = 30
        multi2.Height = 30
        multi2.Stretch = Stretch.Fill
        multi2.Source = New BitmapImage(New Uri("pack://application:,,,/multi2.png"))
        multitype2.VerticalAlignment = Windows.VerticalAlignment.Top
        multitype2.HorizontalAlignment = Windows.HorizontalAlignment.Left
        multitype2.Width = multiwindow.Width - 50
        multitype2.Height = 20
        multitype2.Margin = New Thickness(50, 100, 0, 0)
        multitype2.Text = "Dual Horizontal Window"
        multitype2.FontSize = 10
        multitype2.FontWeight = FontWeights.Bold
        multi3.VerticalAlignment = Windows.VerticalAlignment.Top
        multi3.HorizontalAlignment = Windows.HorizontalAlignment.Left
        multi3.Margin = New Thickness(10, 130, 0, 0)
        multi3.Width = 30
        multi3.Height = 30
        multi3.Stretch = Stretch.Fill
        multi3.Source = New BitmapImage(New Uri("pack://application:,,,/multi3.png"))
        multitype3.VerticalAlignment = Windows.VerticalAlignment.Top
        multitype3.HorizontalAlignment = Windows.HorizontalAlignment.Left
        multitype3.Width = multiwindow.Width - 50
        multitype3.Height = 20
        multitype3.Margin = New Thickness(50, 140, 0, 0)
        multitype3.Text = "Combo Left Window"
        multitype3.FontSize = 10
        multitype3.FontWeight = FontWeights.Bold
        multi4.VerticalAlignment = Windows.VerticalAlignment.Top
        multi4.HorizontalAlignment = Windows.HorizontalAlignment.Left
        multi4.Margin = New Thickness(10, 170, 0, 0)
        multi4.Width = 30
        multi4.Height = 30
        multi4.Stretch = Stretch.Fill
        multi4.Source = New BitmapImage(New Uri("pack://application:,,,/multi4.png"))
        multitype4.VerticalAlignment = Windows.VerticalAlignment.Top
        multitype4.HorizontalAlignment = Windows.HorizontalAlignment.Left
        multitype4.Width = multiwindow.Width - 50
        multitype4.Height = 20
        multitype4.Margin = New Thickness(50, 180, 0, 0)
        multitype4.Text = "Combo Right Window"
        multitype4.FontSize = 10
        multitype4.FontWeight = FontWeights.Bold
        multi5.VerticalAlignment = Windows.VerticalAlignment.Top
        multi5.HorizontalAlignment = Windows.HorizontalAlignment.Left
        multi5.Margin = New Thickness(10, 210, 0, 0)
        multi5.Width = 30
        multi5.Height = 30
        multi5.Stretch = Stretch.Fill
        multi5.Source = New BitmapImage(New Uri("pack://application:,,,/multi5.png"))
        multitype5.VerticalAlignment = Windows.VerticalAlignment.Top
        multitype5.HorizontalAlignment = Windows.HorizontalAlignment.Left
        multitype5.Width = multiwindow.Width - 50
        multitype5.Height = 20
        multitype5.Margin = New Thickness(50, 220, 0, 0)
        multitype5.Text = "Quad Window"
        multitype5.FontSize = 10
        multitype5.FontWeight = FontWeights.Bold
        ' These timers are only given an interval and, below, a Tick handler; nothing here starts
        ' them, so they tick only after other code starts them.
        hwndchange.Interval = TimeSpan.FromMilliseconds(1)
        multiscrolldetect.Interval = TimeSpan.FromMilliseconds(1)
        multigridposition.Interval = TimeSpan.FromMilliseconds(1)
        multiwindowmove.Interval = TimeSpan.FromMilliseconds(1)
        ' Icons are added before captions, so a caption would draw over an icon where they
        ' overlap; with captions starting at 50 and icons ending at 40 they do not.
        multiwindowgrid.Children.Add(multi0)
        multiwindowgrid.Children.Add(multi1)
        multiwindowgrid.Children.Add(multi2)
        multiwindowgrid.Children.Add(multi3)
        multiwindowgrid.Children.Add(multi4)
        multiwindowgrid.Children.Add(multi5)
        multiwindowgrid.Children.Add(multitype0)
        multiwindowgrid.Children.Add(multitype1)
        multiwindowgrid.Children.Add(multitype2)
        multiwindowgrid.Children.Add(multitype3)
        multiwindowgrid.Children.Add(multitype4)
        multiwindowgrid.Children.Add(multitype5)
        multiwindow.Content = multiwindowgrid
        ' Each caption stores its row index 0 to 5 in Tag; all six captions share the same
        ' MouseMove, MouseLeave and MouseDown handlers, and the Tag is what tells the rows apart.
        multitype0.Tag = 0
        multitype1.Tag = 1
        multitype2.Tag = 2
        multitype3.Tag = 3
        multitype4.Tag = 4
        multitype5.Tag = 5
        ' hwndchange gets its interval above and its Tick handler here, apart from the other
        ' timers.
        AddHandler hwndchange.Tick, AddressOf hwndchange_Tick
        AddHandler multitype0.MouseMove, AddressOf anylabel_MouseMove
        AddHandler multitype1.MouseMove, AddressOf anylabel_MouseMove
        AddHandler multitype2.MouseMove, AddressOf anylabel_MouseMove
        AddHandler multitype3.MouseMove, AddressOf anylabel_MouseMove
        AddHandler multitype4.MouseMove, AddressOf anylabel_MouseMove
        AddHandler multitype5.MouseMove, AddressOf anylabel_MouseMove
        AddHandler multitype0.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler multitype1.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler multitype2.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler multitype3.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler multitype4.MouseLeave, AddressOf anylabel_MouseLeave
        AddHandler multitype5.MouseLeave, AddressOf anylabel_MouseLeave
        ' Only the captions receive MouseDown for choosing a layout; the icons next to them have
        ' no handlers here, so clicking an icon does nothing.
        AddHandler multitype0.MouseDown, AddressOf multiwindowchoice_MouseDown
        AddHandler multitype1.MouseDown, AddressOf multiwindowchoice_MouseDown
        AddHandler multitype2.MouseDown, AddressOf multiwindowchoice_MouseDown
        AddHandler multitype3.MouseDown, AddressOf multiwindowchoice_MouseDown
        AddHandler multitype4.MouseDown, AddressOf multiwindowchoice_MouseDown
        AddHandler multitype5.MouseDown, AddressOf multiwindowchoice_MouseDown
        ' Four timers named window1 to window4, one per Tick handler, all set to a 1 ms interval
        ' like the others.
        window1.Interval = TimeSpan.FromMilliseconds(1)
        window2.Interval = TimeSpan.FromMilliseconds(1)
        window3.Interval = TimeSpan.FromMilliseconds(1)
        window4.Interval = TimeSpan.FromMilliseconds(1)
        AddHandler window1.Tick, AddressOf window1_Tick
        AddHandler window2.Tick, AddressOf window2_Tick
        AddHandler window3.Tick, AddressOf window3_Tick
        AddHandler window4.Tick, AddressOf window4_Tick
        AddHandler multiscrolldetect.Tick, AddressOf multiscrolldetect_Tick
        AddHandler multigridposition.Tick, AddressOf multigridposition_Tick
        AddHandler multiwindowmove.Tick, AddressOf multiwindowmove_Tick
        ' multivertical, multihorizontal and multihorizontal2 each get a Down, Move and Up handler
        ' trio; multivertical2 gets no mouse handlers in this method.
        AddHandler multivertical.MouseDown, AddressOf multivertical_MouseDown
        AddHandler multivertical.MouseMove, AddressOf multivertical_MouseMove
        AddHandler multivertical.MouseUp, AddressOf multivertical_MouseUp
        AddHandler multihorizontal.MouseDown, AddressOf multihorizontal_MouseDown
        AddHandler multihorizontal.MouseMove, AddressOf multihorizontal_MouseMove
        AddHandler multihorizontal.MouseUp, AddressOf multihorizontal_MouseUp
        AddHandler multihorizontal2.MouseDown, AddressOf multihorizontal2_MouseDown
        AddHandler multihorizontal2.MouseMove, AddressOf multihorizontal2_MouseMove
        AddHandler multihorizontal2.MouseUp, AddressOf multihorizontal2_MouseUp
    End Sub
#End Region

#End Region

#Region "Super Fast Messenger"
    ''' <summary>
    ''' Builds a 200x40 black strip with centred white text and a timer; unlike the other windows
    ''' here it is not set Topmost and is not positioned.
    ''' </summary>
    Public Sub createmessenger()
        messenger.Width = 200
        messenger.Height = 40
        messenger.Background = New SolidColorBrush(Colors.Black)
        messenger.AllowsTransparency = True
        ' The 0.8 opacity takes effect only because AllowsTransparency is True and WindowStyle is
        ' None before the window is shown.
        messenger.Opacity = 0.8
        ' Content alignment on the window places the grid at its top-left, and the grid is sized
        ' to the full 200x40 anyway.
        messenger.VerticalContentAlignment = Windows.VerticalAlignment.Top
        messenger.HorizontalContentAlignment = Windows.HorizontalAlignment.Left
        messenger.ResizeMode = Windows.ResizeMode.NoResize
        messenger.WindowStyle = Windows.WindowStyle.None
        messenger.ShowInTaskbar = False
        messengergrid.Height = messenger.Height
        messengergrid.Width = messenger.Width
        messengergrid.VerticalAlignment = Windows.VerticalAlignment.Top
        messengergrid.HorizontalAlignment = Windows.HorizontalAlignment.Left
        messengergrid.Margin = New Thickness(0, 0, 0, 0)
        messengertext.VerticalAlignment = Windows.VerticalAlignment.Top
        messengertext.HorizontalAlignment = Windows.HorizontalAlignment.Left
        messengertext.Margin = New Thickness(0, 0, 0, 0)
        messengertext.Width = messengergrid.Width
        ' The text block fills the whole grid, so the 14-point text is centred horizontally but
        ' sits at the top of the 40-pixel strip.
        messengertext.Height = messengergrid.Height
        messengertext.TextAlignment = TextAlignment.Center
        messengertext.FontSize = 14
        messengertext.Foreground = New SolidColorBrush(Colors.White)
        ' "test" is only the starting text; whatever replaces it must still fit the 200-pixel
        ' width, since no wrapping is set.
        messengertext.Text = "test"
        ' messengershowtime also gets a 1 ms interval and, on the next lines, its Tick handler; it
        ' is not started here.
        messengershowtime.Interval = TimeSpan.FromMilliseconds(1)
        messengergrid.Children.Add(messengertext)
        ' The grid becomes the window's Content only after its child is added, the same order used
        ' for the other windows.
        messenger.Content = messengergrid
        AddHandler messengershowtime.Tick, AddressOf messengershowtime_Tick
    End Sub
#End Region

End Class
