' Keeps the dividers of the multi-window layout working. One timer fades each divider in when the
' pointer comes near it and out when it leaves. Drag handlers and a second timer move a divider
' and recompute the shared width, height, left and top fields of each pane from its new position.
' multimode chooses the layout and multigridtype records which divider the last mouse-down
' grabbed, while isclick, MouseDownX and MouseDownY are shared between the mouse handlers and the
' timers. A third timer watches the foreground window and assigns each newly seen window to one of
' four lists in turn, and the rest shows a notice popup and clears, loads or saves the quick note
' text.
Imports System.IO
Imports Microsoft.Win32
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation

Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' Runs on a timer and decides, from the pointer's screen position, whether each divider used
    ''' by the current multimode fades in or out. Each branch builds a new 0.1 second
    ''' DoubleAnimation from the divider's current Opacity to 1 or 0, so a fade that reverses midway
    ''' continues from where it is rather than jumping. No branch runs for a multimode outside 1 to
    ''' 5.
    ''' </summary>
    Private Sub multiscrolldetect_Tick(sender As Object, e As EventArgs)
        ' MousePosition is the Windows Forms cursor position in screen pixels, compared directly
        ' against the Left and Top of the divider windows.
        Dim mousepos As System.Drawing.Point = System.Windows.Forms.Control.MousePosition
        Dim posX As Integer = mousepos.X
        Dim posY As Integer = mousepos.Y


        If multimode = 1 Then
            ' In mode 1 the hot zone is the divider's own span, from Left to Left plus Width; the
            ' other modes use a 10 pixel band either side of the edge. Example: Left 800 and Width
            ' 10 show it for posX 800 to 810.
            If posX >= multivertical.Left And posX <= multivertical.Left + multivertical.Width Then
                multivertical.Show()
                Dim OShow As New DoubleAnimation
                OShow.From = multivertical.Opacity
                OShow.To = 1
                OShow.Duration = TimeSpan.FromSeconds(0.1)
                multivertical.BeginAnimation(DockPanel.OpacityProperty, OShow)
            Else
                Dim OHide As New DoubleAnimation
                OHide.From = multivertical.Opacity
                OHide.To = 0
                OHide.Duration = TimeSpan.FromSeconds(0.1)
                multivertical.BeginAnimation(DockPanel.OpacityProperty, OHide)
                ' Only this mode-1 hide path also clears isclick when the pointer leaves the
                ' divider.
                isclick = False
            End If
        ElseIf multimode = 2 Then
            ' A 10 pixel band either side of Top: with Top 500, posY 490 to 510 fades the
            ' horizontal divider in.
            If posY >= multihorizontal.Top - 10 And posY <= multihorizontal.Top + 10 Then
                multihorizontal.Show()
                Dim OShow As New DoubleAnimation
                OShow.From = multihorizontal.Opacity
                OShow.To = 1
                OShow.Duration = TimeSpan.FromSeconds(0.1)
                multihorizontal.BeginAnimation(DockPanel.OpacityProperty, OShow)
            Else
                multihorizontal.Show()
                Dim OHide As New DoubleAnimation
                OHide.From = multihorizontal.Opacity
                OHide.To = 0
                OHide.Duration = TimeSpan.FromSeconds(0.1)
                multihorizontal.BeginAnimation(DockPanel.OpacityProperty, OHide)
            End If
        ElseIf multimode = 3 Then
            ' Modes 3, 4 and 5 all use this same test for the vertical divider around its Left
            ' edge.
            If posX >= multivertical.Left - 10 And posX <= multivertical.Left + 10 Then
                multivertical.Show()
                Dim OShow As New DoubleAnimation
                OShow.From = multivertical.Opacity
                OShow.To = 1
                OShow.Duration = TimeSpan.FromSeconds(0.1)
                multivertical.BeginAnimation(DockPanel.OpacityProperty, OShow)
            Else
                Dim OHide As New DoubleAnimation
                OHide.From = multivertical.Opacity
                OHide.To = 0
                OHide.Duration = TimeSpan.FromSeconds(0.1)
                multivertical.BeginAnimation(DockPanel.OpacityProperty, OHide)
            End If
            ' In mode 3 the horizontal divider is only offered while the pointer is at or left of
            ' the vertical divider; on the right it is always faded out, matching the layout where
            ' multihorizontal spans only the left column.
            If posX <= multivertical.Left Then
                If posY >= multihorizontal.Top - 10 And posY <= multihorizontal.Top + 10 Then
                    multihorizontal.Show()
                    Dim OShow As New DoubleAnimation
                    OShow.From = multihorizontal.Opacity
                    OShow.To = 1
                    OShow.Duration = TimeSpan.FromSeconds(0.1)
                    multihorizontal.BeginAnimation(DockPanel.OpacityProperty, OShow)
                Else
                    multihorizontal.Show()
                    Dim OHide As New DoubleAnimation
                    OHide.From = multihorizontal.Opacity
                    OHide.To = 0
                    OHide.Duration = TimeSpan.FromSeconds(0.1)
                    multihorizontal.BeginAnimation(DockPanel.OpacityProperty, OHide)
                End If
            Else
                multihorizontal.Show()
                Dim OHide As New DoubleAnimation
                OHide.From = multihorizontal.Opacity
                OHide.To = 0
                OHide.Duration = TimeSpan.FromSeconds(0.1)
                multihorizontal.BeginAnimation(DockPanel.OpacityProperty, OHide)
            End If
        ElseIf multimode = 4 Then
            If posX >= multivertical.Left - 10 And posX <= multivertical.Left + 10 Then
                multivertical.Show()
                Dim OShow As New DoubleAnimation
                OShow.From = multivertical.Opacity
                OShow.To = 1
                OShow.Duration = TimeSpan.FromSeconds(0.1)
                multivertical.BeginAnimation(DockPanel.OpacityProperty, OShow)
            Else
                Dim OHide As New DoubleAnimation
                OHide.From = multivertical.Opacity
                OHide.To = 0
                OHide.Duration = TimeSpan.FromSeconds(0.1)
                multivertical.BeginAnimation(DockPanel.OpacityProperty, OHide)
            End If
            ' Mode 4 mirrors mode 3: the horizontal divider covers the right column, so it is only
            ' offered when posX is at or right of the vertical divider.
            If posX >= multivertical.Left Then
                If posY >= multihorizontal.Top - 10 And posY <= multihorizontal.Top + 10 Then
                    multihorizontal.Show()
                    Dim OShow As New DoubleAnimation
                    OShow.From = multihorizontal.Opacity
                    OShow.To = 1
                    OShow.Duration = TimeSpan.FromSeconds(0.1)
                    multihorizontal.BeginAnimation(DockPanel.OpacityProperty, OShow)
                Else
                    multihorizontal.Show()
                    Dim OHide As New DoubleAnimation
                    OHide.From = multihorizontal.Opacity
                    OHide.To = 0
                    OHide.Duration = TimeSpan.FromSeconds(0.1)
                    multihorizontal.BeginAnimation(DockPanel.OpacityProperty, OHide)
                End If
            Else
                multihorizontal.Show()
                Dim OHide As New DoubleAnimation
                OHide.From = multihorizontal.Opacity
                OHide.To = 0
                OHide.Duration = TimeSpan.FromSeconds(0.1)
                multihorizontal.BeginAnimation(DockPanel.OpacityProperty, OHide)
            End If
        ElseIf multimode = 5 Then
            If posX >= multivertical.Left - 10 And posX <= multivertical.Left + 10 Then
                multivertical.Show()
                Dim OShow As New DoubleAnimation
                OShow.From = multivertical.Opacity
                OShow.To = 1
                OShow.Duration = TimeSpan.FromSeconds(0.1)
                multivertical.BeginAnimation(DockPanel.OpacityProperty, OShow)
            Else
                Dim OHide As New DoubleAnimation
                OHide.From = multivertical.Opacity
                OHide.To = 0
                OHide.Duration = TimeSpan.FromSeconds(0.1)
                multivertical.BeginAnimation(DockPanel.OpacityProperty, OHide)
            End If
            ' Mode 5 has two horizontal dividers, multihorizontal for the left column and
            ' multihorizontal2 for the right; a pointer exactly on the vertical divider's Left
            ' passes both column tests.
            If posX <= multivertical.Left Then
                If posY >= multihorizontal.Top - 10 And posY <= multihorizontal.Top + 10 Then
                    multihorizontal.Show()
                    Dim OShow As New DoubleAnimation
                    OShow.From = multihorizontal.Opacity
                    OShow.To = 1
                    OShow.Duration = TimeSpan.FromSeconds(0.1)
                    multihorizontal.BeginAnimation(DockPanel.OpacityProperty, OShow)
                Else
                    multihorizontal.Show()
                    Dim OHide As New DoubleAnimation
                    OHide.From = multihorizontal.Opacity
                    OHide.To = 0
                    OHide.Duration = TimeSpan.FromSeconds(0.1)
                    multihorizontal.BeginAnimation(DockPanel.OpacityProperty, OHide)
                End If
            Else
                multihorizontal.Show()
                Dim OHide As New DoubleAnimation
                OHide.From = multihorizontal.Opacity
                OHide.To = 0
                OHide.Duration = TimeSpan.FromSeconds(0.1)
                multihorizontal.BeginAnimation(DockPanel.OpacityProperty, OHide)
            End If
            ' Right-column test for multihorizontal2, using the same 10 pixel band around its own
            ' Top.
            If posX >= multivertical.Left Then
                If posY >= multihorizontal2.Top - 10 And posY <= multihorizontal2.Top + 10 Then
                    multihorizontal2.Show()
                    Dim OShow As New DoubleAnimation
                    OShow.From = multihorizontal2.Opacity
                    OShow.To = 1
                    OShow.Duration = TimeSpan.FromSeconds(0.1)
                    multihorizontal2.BeginAnimation(DockPanel.OpacityProperty, OShow)
                Else
                    multihorizontal2.Show()
                    Dim OHide As New DoubleAnimation
                    OHide.From = multihorizontal2.Opacity
                    OHide.To = 0
                    OHide.Duration = TimeSpan.FromSeconds(0.1)
                    multihorizontal2.BeginAnimation(DockPanel.OpacityProperty, OHide)
                End If
            Else
                multihorizontal2.Show()
                Dim OHide As New DoubleAnimation
                OHide.From = multihorizontal2.Opacity
                OHide.To = 0
                OHide.Duration = TimeSpan.FromSeconds(0.1)
                multihorizontal2.BeginAnimation(DockPanel.OpacityProperty, OHide)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Timer tick that, while the left button is held, moves the divider named by multigridtype to
    ''' follow the pointer and recomputes the pane geometry fields from it. The local screenwidth
    ''' and screenheight come from the work area, which excludes the taskbar, converted to Integer.
    ''' A divider with Opacity 0 is not moved, so it must be at least partly faded in before a drag
    ''' takes effect.
    ''' </summary>
    Private Sub multigridposition_Tick(sender As Object, e As EventArgs)
        Dim screenwidth As Integer = SystemParameters.WorkArea.Width
        Dim screenheight As Integer = SystemParameters.WorkArea.Height
        If Mouse.LeftButton = MouseButtonState.Pressed Then
            If multigridtype = 1 Then
                If multivertical.Opacity > 0 Then
                    If multimode = 1 Or multimode = 3 Or multimode = 4 Or multimode = 5 Then
                        Dim np As Point = New Point
                        np.Y = multivertical.Top
                        ' The grab offset MouseDownX, captured at mouse-down, keeps the same point
                        ' of the divider under the pointer. Example: pressing at X 805 on a
                        ' divider at Left 800 gives offset 5; moving to X 905 then puts Left at
                        ' 900.
                        np.X = System.Windows.Forms.Control.MousePosition.X - MouseDownX
                        multivertical.Top = np.Y
                        multivertical.Left = np.X
                        ' Mode 1 example with a 1920 wide work area and Left 800: width1 800,
                        ' width2 1120, left2 800, so pane 2 starts exactly at the divider.
                        If multimode = 1 Then
                            width1 = multivertical.Left
                            width2 = screenwidth - width1
                            left2 = width1
                        ElseIf multimode = 3 Then
                            width1 = multivertical.Left
                            width2 = width1
                            left2 = left1
                            width3 = screenwidth - width1
                            left3 = width1
                            multihorizontal.Width = multivertical.Left
                        ElseIf multimode = 4 Then
                            width1 = multivertical.Left
                            left2 = width1
                            width2 = screenwidth - width1
                            width3 = screenwidth - width1
                            left3 = width1
                            multihorizontal.Width = screenwidth - multivertical.Left
                            multihorizontal.Left = multivertical.Left
                        ElseIf multimode = 5 Then
                            width1 = multivertical.Left
                            width3 = screenwidth - width1
                            left3 = width1
                            width2 = width1
                            width4 = width3
                            left4 = left3
                            multihorizontal2.Width = screenwidth - multivertical.Left
                            multihorizontal.Width = multivertical.Left
                            multihorizontal2.Left = multivertical.Left
                        End If
                    End If
                End If
            End If
            If multigridtype = 2 Then
                If multihorizontal.Opacity > 0 Then
                    If multimode = 2 Or multimode = 3 Or multimode = 4 Or multimode = 5 Then
                        Dim np As Point = New Point
                        np.X = multihorizontal.Left
                        ' Vertical counterpart of the X drag: MouseDownY keeps the grab point and
                        ' Left is kept unchanged.
                        np.Y = System.Windows.Forms.Control.MousePosition.Y - MouseDownY
                        multihorizontal.Top = np.Y
                        multihorizontal.Left = np.X
                        ' Example with a 1040 high work area and Top 400: height1 400, height2
                        ' 640, top2 400, top1 0.
                        If multimode = 2 Then
                            height1 = multihorizontal.Top
                            height2 = screenheight - height1
                            top2 = height1
                            top1 = 0
                        ElseIf multimode = 3 Then
                            height1 = multihorizontal.Top
                            height2 = screenheight - height1
                            top2 = height1
                            top1 = 0
                        ElseIf multimode = 4 Then
                            ' In mode 4 the horizontal divider separates panes 2 and 3 in the
                            ' right column, so it sets height2, height3 and top3 instead of pane
                            ' 1's fields.
                            height2 = multihorizontal.Top
                            height3 = screenheight - height2
                            top3 = height2
                            top2 = 0
                        ElseIf multimode = 5 Then
                            height1 = multihorizontal.Top
                            height2 = screenheight - height1
                            top2 = height1
                            top1 = 0
                        End If
                    End If
                End If
            End If
            If multigridtype = 3 Then
                If multihorizontal2.Opacity > 0 Then
                    If multimode = 5 Then
                        Dim np As Point = New Point
                        np.X = multihorizontal2.Left
                        np.Y = System.Windows.Forms.Control.MousePosition.Y - MouseDownY
                        multihorizontal2.Top = np.Y
                        multihorizontal2.Left = np.X
                        If multimode = 5 Then
                            ' multihorizontal2 separates panes 3 and 4 in the right column of mode
                            ' 5 by the same rule: the upper pane's height equals the divider's Top
                            ' and the lower pane takes the remainder.
                            height3 = multihorizontal2.Top
                            height4 = screenheight - height3
                            top4 = height3
                            top3 = 0
                        End If
                    End If
                End If
            End If
        Else
            ' Once the button is up, the drag state set by the mouse-down handlers is cleared.
            isclick = False
        End If
    End Sub

    ''' <summary>
    ''' Timer tick that tracks the foreground window and files each new one into a pane's list. A
    ''' handle not seen before goes into the list picked by winnow, which is then advanced; a handle
    ''' already in a list only becomes that list's current window.
    ''' </summary>
    Private Sub hwndchange_Tick(sender As Object, e As EventArgs)
        Dim hwnd As Integer = GetForegroundWindow()
        Dim AppHandle As IntPtr = (New Interop.WindowInteropHelper(Me)).Handle
        Dim Length As Integer
        Dim WText As String
        Dim WindowTitle As String
        ' The title buffer is filled with Length spaces and GetWindowText is given Length + 1 so
        ' room remains for the terminating null; Strings.Left then trims to the reported length.
        ' An untitled window gives Length 0 and an empty title, which the checks below skip.
        Length = GetWindowTextLength(hwnd)
        WText = Space(Length)
        GetWindowText(hwnd, WText, Length + 1)
        WindowTitle = Strings.Left(WText, Length)

        If hwnd <> 0 Then
            ' The app's own window and untitled windows are ignored.
            If hwnd <> AppHandle Then
                If WindowTitle <> "" Then
                    ' These four tests compare hwndnow, the handle recorded on an earlier tick,
                    ' with the handles of the settings, about, help and album windows, not the new
                    ' foreground handle.
                    If hwndnow <> (New Interop.WindowInteropHelper(settings)).Handle Then
                        If hwndnow <> (New Interop.WindowInteropHelper(about)).Handle Then
                            If hwndnow <> (New Interop.WindowInteropHelper(help)).Handle Then
                                If hwndnow <> (New Interop.WindowInteropHelper(album)).Handle Then
                                    ' Only a change of foreground window goes further, so a window
                                    ' kept in front is handled once, not on every tick.
                                    If hwndnow <> hwnd Then
                                        hwndnow = hwnd
                                        If Not winlist1.Contains(hwnd) Then
                                            If Not winlist2.Contains(hwnd) Then
                                                If Not winlist3.Contains(hwnd) Then
                                                    If Not winlist4.Contains(hwnd) Then
                                                        ' winnow picks the list round-robin: 0 goes to list
                                                        ' 1, 1 to list 2, 2 to list 3, and any other value
                                                        ' to list 4.
                                                        If winnow = 0 Then
                                                            winlist1.Add(hwnd)
                                                            currentwin1 = hwnd
                                                        ElseIf winnow = 1 Then
                                                            winlist2.Add(hwnd)
                                                            currentwin2 = hwnd
                                                        ElseIf winnow = 2 Then
                                                            winlist3.Add(hwnd)
                                                            currentwin3 = hwnd
                                                        Else
                                                            winlist4.Add(hwnd)
                                                            currentwin4 = hwnd
                                                        End If
                                                        winnow = winnow + 1

                                                        ' Wraps after winmax. Example with winmax 1: the
                                                        ' first new window goes to list 1 and winnow becomes
                                                        ' 1, the next goes to list 2 and winnow becomes 2,
                                                        ' which exceeds 1 and resets it to 0.
                                                        If winnow > winmax Then
                                                            winnow = 0
                                                        End If
                                                    Else
                                                        currentwin4 = hwnd
                                                    End If
                                                Else
                                                    currentwin3 = hwnd
                                                End If
                                            Else
                                                currentwin2 = hwnd
                                            End If
                                        Else
                                            currentwin1 = hwnd
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Click handler for a layout choice: the TextBlock's Tag holds the number passed to
    ''' multichangemode, converted with CInt, so a non-numeric Tag throws. hwndchange is stopped
    ''' around the call and started again afterwards, which also restarts its interval.
    ''' </summary>
    Private Sub multiwindowchoice_MouseDown(sender As TextBlock, e As Input.MouseButtonEventArgs)
        Dim tag As Integer = CInt(sender.Tag)
        hwndchange.Stop()
        multichangemode(tag, True)
        hwndchange.Start()
        ' With isautoclose set, the click also calls closewindow with the "null" argument.
        If isautoclose = True Then
            closewindow("null")
        End If
    End Sub

    ''' <summary>
    ''' Returns the window's screen Top plus half the height stored for pane win. A win outside 1 to
    ''' 4 leaves winheight 0, giving just the Top. The division is floating point and the result is
    ''' rounded when assigned to Integer: Top 100 with height1 501 gives 350.5, which rounds to 350.
    ''' </summary>
    Function multireturntop(hwnd As Integer, win As Integer) As Integer
        Dim winrect As RECT
        GetWindowRect(hwnd, winrect)
        Dim winheight As Integer
        If win = 1 Then
            winheight = height1
        ElseIf win = 2 Then
            winheight = height2
        ElseIf win = 3 Then
            winheight = height3
        ElseIf win = 4 Then
            winheight = height4
        End If
        multireturntop = winrect.Top + winheight / 2
    End Function

    ''' <summary>
    ''' Horizontal counterpart of multireturntop: the window's Left plus half the stored width of
    ''' pane win, with the same rounding and the same 0 for an unknown pane number.
    ''' </summary>
    Function multireturnleft(hwnd As Integer, win As Integer) As Integer
        Dim winrect As RECT
        GetWindowRect(hwnd, winrect)
        Dim winwidth As Integer
        If win = 1 Then
            winwidth = width1
        ElseIf win = 2 Then
            winwidth = width2
        ElseIf win = 3 Then
            winwidth = width3
        ElseIf win = 4 Then
            winwidth = width4
        End If
        multireturnleft = winrect.Left + winwidth / 2
    End Function

    ''' <summary>
    ''' Starts a drag of the vertical divider: records the pointer's offset from the window's Left
    ''' and marks it as the grabbed divider for multigridposition_Tick.
    ''' </summary>
    Private Sub multivertical_MouseDown(sender As Window, e As Input.MouseEventArgs)
        isclick = True
        MouseDownX = System.Windows.Forms.Control.MousePosition.X - sender.Left
        multigridtype = 1
    End Sub

    ''' <summary>
    ''' Moves the divider while the button is held, using the same formula as
    ''' multigridposition_Tick; only the tick updates the pane fields.
    ''' </summary>
    Private Sub multivertical_MouseMove(sender As Window, e As Input.MouseEventArgs)
        If isclick = True Then
            If e.LeftButton = MouseButtonState.Pressed Then
                Dim np As Point = New Point
                np.Y = sender.Top
                np.X = System.Windows.Forms.Control.MousePosition.X - MouseDownX
                sender.Top = np.Y
                sender.Left = np.X
            End If
        End If
    End Sub

    Private Sub multivertical_MouseUp(sender As Window, e As Input.MouseEventArgs)
        isclick = False
    End Sub

    ''' <summary>
    ''' sender is typed Object, so sender.top is resolved by late binding at run time against the
    ''' divider window.
    ''' </summary>
    Private Sub multihorizontal_MouseDown(sender As Object, e As Input.MouseEventArgs)
        isclick = True
        MouseDownY = System.Windows.Forms.Control.MousePosition.Y - sender.top
        multigridtype = 2
    End Sub

    Private Sub multihorizontal_MouseMove(sender As Window, e As Input.MouseEventArgs)
        If isclick = True Then
            If e.LeftButton = MouseButtonState.Pressed Then
                Dim np As Point = New Point
                np.X = sender.Left
                np.Y = System.Windows.Forms.Control.MousePosition.Y - MouseDownY
                sender.Top = np.Y
                sender.Left = np.X
            End If
        End If
    End Sub

    Private Sub multihorizontal_MouseUp(sender As Object, e As Input.MouseEventArgs)
        isclick = False
    End Sub

    ''' <summary>
    ''' Same as multihorizontal_MouseDown, but marks multigridtype 3, the right-column divider of
    ''' mode 5.
    ''' </summary>
    Private Sub multihorizontal2_MouseDown(sender As Object, e As Input.MouseEventArgs)
        isclick = True
        MouseDownY = System.Windows.Forms.Control.MousePosition.Y - sender.top
        multigridtype = 3
    End Sub

    Private Sub multihorizontal2_MouseMove(sender As Window, e As Input.MouseEventArgs)
        If isclick = True Then
            If e.LeftButton = MouseButtonState.Pressed Then
                Dim np As Point = New Point
                np.X = sender.Left
                np.Y = System.Windows.Forms.Control.MousePosition.Y - MouseDownY
                sender.Top = np.Y
                sender.Left = np.X
            End If
        End If
    End Sub

    Private Sub multihorizontal2_MouseUp(sender As Object, e As Input.MouseEventArgs)
        isclick = False
    End Sub

    ''' <summary>
    ''' Shows the notice popup at the top-right, directly below mainbar, starting at Opacity 0.1;
    ''' messengertime is reset and messengershowtime started. Example: screenwidth 1920 and a width
    ''' of 300 give Left 1620.
    ''' </summary>
    Public Sub showmessenger(isi As String)
        messengertext.Text = isi
        messenger.Opacity = 0.1
        messenger.Show()
        messenger.Left = screenwidth - messenger.Width
        messenger.Top = mainbar.Height
        messengertime = 0
        messengershowtime.Start()
    End Sub

    ''' <summary>
    ''' Lets the user pick a .txt path and writes isi to it with append False, so an existing file
    ''' is replaced.
    ''' </summary>
    Sub saveas(isi As String)
        Dim saveFileDialog1 As New SaveFileDialog
        saveFileDialog1.Filter = "TXT Files (*.txt)|*.txt"

        If saveFileDialog1.ShowDialog() = True Then
            Try
                My.Computer.FileSystem.WriteAllText(saveFileDialog1.FileName, isi, False)
                ' The path is recorded only after a successful write. A failed write shows an error
                ' and keeps the previous path.
                quicknotefilepath = saveFileDialog1.FileName
            Catch ex As Exception
                ' Any exception from the write shows an error in Indonesian when languages is
                ' "indonesia", otherwise in English.
                If languages = "indonesia" Then
                    MsgBox("Tidak dapat menyimpan ke lokasi ini.", vbCritical, "Kesalahan Menyimpan Quick Note")
                Else
                    MsgBox("Something went wrong when saving to this location.", vbCritical, "Error saving Quick Note")
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Empties the note and forgets its file path.
    ''' </summary>
    Private Sub quicknotenew_MouseDown(sender As Image, e As Input.MouseButtonEventArgs)
        quicknotetext.Text = ""
        quicknotefilepath = ""
    End Sub

    ''' <summary>
    ''' Reads the chosen file whole into the note and records its path only after the read succeeds.
    ''' </summary>
    Private Sub quicknoteopen_MouseDown(sender As Image, e As Input.MouseButtonEventArgs)
        Dim OFD As New OpenFileDialog
        If OFD.ShowDialog = True Then
            Try
                Dim sr As New StreamReader(OFD.FileName)
                quicknotetext.Text = sr.ReadToEnd
                sr.Close()
                quicknotefilepath = OFD.FileName
            Catch ex As Exception
                ' On a read failure both the note text and the path are set to a single apostrophe
                ' before the message is shown.
                quicknotetext.Text = "'"
                quicknotefilepath = "'"
                If languages = "indonesia" Then
                    MsgBox("File ini tidak dapat dibaca !", MsgBoxStyle.Critical, "Kesalahan Dalam Membaca File")
                Else
                    MsgBox("This file cannot be read !", MsgBoxStyle.Critical, "Error Reading File")
                End If
            End Try
        End If
    End Sub

End Class
