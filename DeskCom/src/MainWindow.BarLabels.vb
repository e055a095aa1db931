' Handles the top-bar labels and the window-tiling layouts. Each popup label toggles its own small
' window by sliding that window's grid in from -150 and fading the window in below the main
' window, or by sliding and fading it back out, with one Boolean flag per window telling which way
' the next click goes. multichangemode stores the chosen layout in multimode, fills the per-slot
' rectangle fields and starts only the slot timers that layout uses. Each windowN_Tick then pushes
' its slot's current window handle into that rectangle with MoveWindow. The winlistN lists hold
' the candidate handles per slot, multiclearlist removes a handle from all of them, and a separate
' timer fades the messenger popup in and then out.
Imports System.Windows
Imports System.Windows.Media.Animation

Partial Public Class MainWindow
    Inherits Window

#Region "Bar Labels"
    ''' <summary>
    ''' Toggles the multi window, with ismultiwindow as the state: False opens it and sets the flag,
    ''' True animates it closed. closewindow runs first with this window's name, Show runs on both
    ''' branches, and Activate hands focus back to the main window.
    ''' </summary>
    Private Sub multilabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles multilabel.MouseDown
        closewindow("multiwindow")
        multiwindow.Show() : Me.Activate()

        If ismultiwindow = False Then
            ' Top = Me.Height lines the popup up with the bottom edge of the main window only
            ' while the main window sits at Top 0.
            multiwindow.Top = Me.Height
            Dim anm As New ThicknessAnimation
            ' The grid starts 150 units left of its resting place, so over 0.5 s it slides right
            ' into view while the window fades from 0.1 to 0.9.
            anm.From = New Thickness(-150, 0, 0, 0)
            anm.To = New Thickness(0, 0, 0, 0)
            anm.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            multiwindowgrid.BeginAnimation(Window.MarginProperty, anm)
            Dim anm2 As New DoubleAnimation
            anm2.From = 0.1
            anm2.To = 0.9
            anm2.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            multiwindow.BeginAnimation(Window.OpacityProperty, anm2)
            ' sender is late-bound here, so sender.margin.left reads the clicked label's left
            ' margin and the popup opens under that label; this only works with Option Strict Off
            ' and a sender that has a Margin.
            multiwindow.Left = sender.margin.left
            ismultiwindow = True
        Else
            Dim anm As New ThicknessAnimation
            ' From reads the grid's current left margin, which includes any running animation, so
            ' a click during a slide-in reverses from where the grid is instead of jumping.
            anm.From = New Thickness(multiwindowgrid.Margin.Left, 0, 0, 0)
            anm.To = New Thickness(-150, 0, 0, 0)
            anm.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            multiwindowgrid.BeginAnimation(Window.MarginProperty, anm)
            Dim anm2 As New DoubleAnimation
            anm2.From = 0.9
            ' Fading to 0 does not hide the window; it stays shown but invisible, and the next
            ' opening click calls Show again.
            anm2.To = 0.0
            anm2.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            multiwindow.BeginAnimation(Window.OpacityProperty, anm2)
            ismultiwindow = False
        End If
    End Sub

    Private Sub multilabel_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles multilabel.MouseLeave
        ' Every label in this region passes itself and themecolor to the same pair of shared
        ' helpers, mouseleaveme and mousehoverme.
        mouseleaveme(themecolor, sender)
    End Sub

    Private Sub multilabel_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles multilabel.MouseMove

        ' Hover is driven by MouseMove, so mousehoverme runs on every pointer move over the label,
        ' not once on entry.
        mousehoverme(themecolor, sender)

    End Sub

    ''' <summary>
    ''' Same toggle as multilabel_MouseDown, for the music player and ismusicplayer. Unlike the
    ''' other label handlers it has no Handles clause, so this declaration alone attaches it to no
    ''' event; the same holds for its leave and move handlers below.
    ''' </summary>
    Private Sub musiclabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        closewindow("musicplayer")
        musicplayer.Show() : Me.Activate()

        If ismusicplayer = False Then
            musicplayer.Top = Me.Height
            Dim anm As New ThicknessAnimation
            anm.From = New Thickness(-150, 0, 0, 0)
            anm.To = New Thickness(0, 0, 0, 0)
            anm.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            musicplayergrid.BeginAnimation(Window.MarginProperty, anm)
            Dim anm2 As New DoubleAnimation
            anm2.From = 0.1
            anm2.To = 0.9
            anm2.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            musicplayer.BeginAnimation(Window.OpacityProperty, anm2)
            musicplayer.Left = sender.margin.left
            ismusicplayer = True
        Else
            Dim anm As New ThicknessAnimation
            anm.From = New Thickness(musicplayergrid.Margin.Left, 0, 0, 0)
            anm.To = New Thickness(-150, 0, 0, 0)
            anm.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            musicplayergrid.BeginAnimation(Window.MarginProperty, anm)
            Dim anm2 As New DoubleAnimation
            anm2.From = 0.9
            anm2.To = 0
            anm2.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            musicplayer.BeginAnimation(Window.OpacityProperty, anm2)
            ismusicplayer = False
        End If
    End Sub

    Private Sub musiclabel_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs)
        mouseleaveme(themecolor, sender)
    End Sub

    Private Sub musiclabel_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs)
        mousehoverme(themecolor, sender)
    End Sub

    ''' <summary>
    ''' Same toggle for myapps and ismyapps. In the closing branch the fade starts before the slide,
    ''' but both run for 0.5 s together.
    ''' </summary>
    Private Sub myappslabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles myappslabel.MouseDown
        closewindow("myapps")
        myapps.Show() : Me.Activate()

        If ismyapps = False Then
            myapps.Top = Me.Height
            Dim anm As New ThicknessAnimation
            anm.From = New Thickness(-150, 0, 0, 0)
            anm.To = New Thickness(0, 0, 0, 0)
            anm.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            myappsgrid.BeginAnimation(Window.MarginProperty, anm)
            Dim anm2 As New DoubleAnimation
            anm2.From = 0.1
            anm2.To = 0.9
            anm2.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            myapps.BeginAnimation(Window.OpacityProperty, anm2)
            myapps.Left = sender.margin.left
            ismyapps = True
        Else
            Dim anm2 As New DoubleAnimation
            anm2.From = 0.9
            anm2.To = 0
            anm2.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            myapps.BeginAnimation(Window.OpacityProperty, anm2)
            Dim anm As New ThicknessAnimation
            anm.From = New Thickness(myappsgrid.Margin.Left, 0, 0, 0)
            anm.To = New Thickness(-150, 0, 0, 0)
            anm.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            myappsgrid.BeginAnimation(Window.MarginProperty, anm)
            ismyapps = False
        End If
    End Sub
    Private Sub myappslabel_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles myappslabel.MouseLeave
        mouseleaveme(themecolor, sender)
    End Sub

    Private Sub myappslabel_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles myappslabel.MouseMove
        mousehoverme(themecolor, sender)
    End Sub

    ''' <summary>
    ''' Same toggle for quicknote, with isquicknote as its state flag.
    ''' </summary>
    Private Sub quicklabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles quicklabel.MouseDown
        closewindow("quicknote")
        quicknote.Show() : Me.Activate()

        If isquicknote = False Then
            quicknote.Top = Me.Height
            Dim anm As New ThicknessAnimation
            anm.From = New Thickness(-150, 0, 0, 0)
            anm.To = New Thickness(0, 0, 0, 0)
            anm.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            quicknotegrid.BeginAnimation(Window.MarginProperty, anm)
            Dim anm2 As New DoubleAnimation
            anm2.From = 0.1
            anm2.To = 0.9
            anm2.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            quicknote.BeginAnimation(Window.OpacityProperty, anm2)
            quicknote.Left = sender.margin.left
            isquicknote = True
        Else
            Dim anm As New ThicknessAnimation
            anm.From = New Thickness(quicknotegrid.Margin.Left, 0, 0, 0)
            anm.To = New Thickness(-150, 0, 0, 0)
            anm.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            quicknotegrid.BeginAnimation(Window.MarginProperty, anm)
            Dim anm2 As New DoubleAnimation
            anm2.From = 0.9
            anm2.To = 0.0
            anm2.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            quicknote.BeginAnimation(Window.OpacityProperty, anm2)
            isquicknote = False
        End If
    End Sub
    Private Sub quicklabel_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles quicklabel.MouseLeave
        mouseleaveme(themecolor, sender)
    End Sub

    Private Sub quicklabel_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles quicklabel.MouseMove
        mousehoverme(themecolor, sender)
    End Sub

    Private Sub sslabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles sslabel.MouseDown
        ' The screenshot label opens no popup and keeps no toggle flag; a click only calls
        ' TakeScreenShot.
        TakeScreenShot()
    End Sub
    Private Sub sslabel_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles sslabel.MouseLeave
        mouseleaveme(themecolor, sender)
    End Sub

    Private Sub sslabel_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles sslabel.MouseMove
        mousehoverme(themecolor, sender)
    End Sub

#End Region

    ''' <summary>
    ''' Switches the tiling layout: 0 normal, 1 dual vertical, 2 dual horizontal, 3 combo left, 4
    ''' combo right, 5 quad. When minimizing is True it also minimizes windows and forgets every
    ''' slot assignment. Any other mode value still stores multimode, stops the four slot timers and
    ''' restarts the detection timers, but sets no rectangles.
    ''' </summary>
    Public Sub multichangemode(mode As Integer, minimizing As Boolean)
        Dim TotalWidth As Integer
        Dim TotalWidth2 As Integer
        Dim TotalLeft As Integer

        'get the cool screen size
        TotalWidth = SystemParameters.WorkArea.Width
        ' The work-area width (taskbar excluded) sizes the slots. The full primary-screen width is
        ' used only to centre multivertical in mode 1. A Double assigned to these Integers is
        ' rounded, for example 1365.5 becomes 1366.
        TotalWidth2 = SystemParameters.PrimaryScreenWidth
        TotalLeft = SystemParameters.WorkArea.Left

        'stop all timer
        window1.Stop()
        ' All four slot timers are stopped before the mode logic, so a slot stays idle unless the
        ' chosen branch starts it again.
        window2.Stop()
        window3.Stop()
        window4.Stop()

        'minimize all screen collection before changing mode
        If minimizing = True Then
            ' currentwinN = 0 marks a slot as empty, and every slot tick skips an empty slot.
            MinimizeWindows()
            winlist1.Clear()
            winlist2.Clear()
            winlist3.Clear()
            winlist4.Clear()
            currentwin1 = 0
            currentwin2 = 0
            currentwin3 = 0
            currentwin4 = 0
        End If

        'Stop the autoactive small gui window
        multiscrolldetect.Stop()
        ' These two timers are paused during the change and restarted at the end of the method for
        ' every mode, including 0.
        multigridposition.Stop()


        isclick = False

        'First, save the model
        multimode = mode
        'Second, stop all timer and reset the value
        If mode = 0 Then
            ' Any languages value other than "indonesia" gets the English message.
            If languages = "indonesia" Then
                showmessenger("Normal Window Aktif")
            Else
                showmessenger("Normal Window is Activated")
            End If
            ' Mode 0 assigns no rectangles, so the old slot values stay in the fields.
            ' window1_Tick and window2_Tick return early when multimode is 0.
            window1.Stop()
            window2.Stop()
            window3.Stop()
            window4.Stop()
        ElseIf mode = 1 Then
            If languages = "indonesia" Then
                showmessenger("Dual Vertical Aktif")
            Else
                showmessenger("Dual Vertical is Activated")
            End If
            ' Two side-by-side halves. With a 1920 work area, screenheight 1040 and screentop 0,
            ' slot 1 is left 0, top 0, 960x1040, and slot 2 is left 960, top 0, 960x1040.
            multivertical.Height = screenheight 'menyesuaikan laptop dengan tinggi appbar ini
            height1 = screenheight
            width1 = TotalWidth / 2
            left1 = 0
            top1 = screentop

            height2 = screenheight
            width2 = TotalWidth / 2
            left2 = width1
            top2 = screentop


            ' Only slots 1 and 2 have running timers in the two-slot modes.
            window1.Start()
            window2.Start()
            window3.Stop()
            window4.Stop()

            ' winmax is one less than the number of slots the mode uses: 1 for two slots, 2 for
            ' three and 3 for four.
            winmax = 1

            'Active The Main Window
            multivertical.Left = (TotalWidth2 - multivertical.Width) / 2
            multivertical.Top = screentop
        ElseIf mode = 2 Then
            '2 HORIZONTAL
            If languages = "indonesia" Then
                showmessenger("Dual Horizontal Aktif")
            Else
                showmessenger("Dual Horizontal is Activated")
            End If

            ' Two stacked full-width halves. With screenheight 1040 and screentop 0, slot 1 sits
            ' at top 0 and slot 2 at top 520, each 520 high.
            height1 = screenheight / 2
            width1 = TotalWidth
            top1 = screentop
            left1 = 0

            height2 = screenheight / 2
            width2 = TotalWidth
            top2 = height1 + top1
            left2 = 0

            window1.Start()
            window2.Start()
            window3.Stop()
            window4.Stop()

            winmax = 1

            'Active The Main Window
            multihorizontal.Width = TotalWidth
            ' The horizontal bar spans the whole work area and is centred within screenheight;
            ' screentop is not added.
            multihorizontal.Top = (screenheight - multihorizontal.Height) / 2
            multihorizontal.Left = TotalLeft
        ElseIf mode = 3 Then
            If languages = "indonesia" Then
                showmessenger("Combo Left Aktif")
            Else
                showmessenger("Combo Left is Activate")
            End If

            ' The left column is split and the right is whole. For 1920x1040 the slots are
            ' (0,0,960,520), (0,520,960,520) and (960,0,960,1040), as left, top, width, height.
            height1 = screenheight / 2
            width1 = TotalWidth / 2
            top1 = screentop
            left1 = 0

            height2 = screenheight / 2
            width2 = TotalWidth / 2
            top2 = height1 + top1
            left2 = 0

            height3 = screenheight
            width3 = TotalWidth / 2
            top3 = screentop
            left3 = width1

            window1.Start()
            window2.Start()
            window3.Start()
            window4.Stop()

            winmax = 2

            'Active the Main Window
            multivertical.Height = screenheight 'menyesuaikan laptop dengan tinggi appbar ini
            multivertical.Left = (TotalWidth - multivertical.Width) / 2
            multivertical.Top = screentop
            ' The horizontal bar covers only the left half, where the split is.
            multihorizontal.Width = TotalWidth / 2
            multihorizontal.Left = TotalLeft
            multihorizontal.Top = (screenheight - multihorizontal.Height) / 2
        ElseIf mode = 4 Then
            If languages = "indonesia" Then
                showmessenger("Combo Right Aktif")
            Else
                showmessenger("Combo Right is Activated")
            End If

            ' Mirror of mode 3: slot 1 fills the left column and slots 2 and 3 stack on the right.
            ' For 1920x1040 the slots are (0,0,960,1040), (960,0,960,520) and (960,520,960,520).
            height1 = screenheight
            width1 = TotalWidth / 2
            left1 = 0
            top1 = screentop


            height2 = screenheight / 2
            width2 = TotalWidth / 2
            left2 = width1
            top2 = screentop

            height3 = screenheight / 2
            width3 = TotalWidth / 2
            left3 = width1
            top3 = height2 + top2

            window1.Start()
            window2.Start()
            window3.Start()
            window4.Stop()

            winmax = 2

            'Active the Main Window
            multivertical.Height = screenheight 'menyesuaikan laptop dengan tinggi appbar ini
            multivertical.Left = (TotalWidth - multivertical.Width) / 2
            multivertical.Top = screentop
            multihorizontal.Width = TotalWidth / 2
            ' The bar moves to the right half. Its Left is TotalWidth / 2 measured from 0, not
            ' offset by TotalLeft.
            multihorizontal.Left = TotalWidth / 2
            multihorizontal.Top = (screenheight - multihorizontal.Height) / 2
        ElseIf mode = 5 Then
            If languages = "indonesia" Then
                showmessenger("Quad Window Aktif")
            Else
                showmessenger("Quad Window is Activated")
            End If

            ' Quadrants: slot 1 is top-left, 2 bottom-left, 3 top-right and 4 bottom-right, each
            ' half the width and half the height.
            height1 = screenheight / 2
            width1 = TotalWidth / 2
            top1 = screentop
            left1 = 0

            height2 = screenheight / 2
            width2 = TotalWidth / 2
            top2 = height1 + top1
            left2 = 0

            height3 = screenheight / 2
            width3 = TotalWidth / 2
            top3 = screentop
            left3 = width1

            height4 = screenheight / 2
            width4 = TotalWidth / 2
            top4 = height3 + top3
            left4 = width1

            window1.Start()
            window2.Start()
            window3.Start()
            window4.Start()

            winmax = 3

            'Active The Main Window
            multivertical.Height = screenheight 'menyesuaikan laptop dengan tinggi appbar ini
            multivertical.Left = (TotalWidth - multivertical.Width) / 2
            multivertical.Top = screentop
            multihorizontal.Width = TotalWidth / 2
            multihorizontal.Left = TotalLeft
            multihorizontal.Top = (screenheight - multihorizontal.Height) / 2
            ' A second horizontal bar covers the right half, so each column has its own divider.
            multihorizontal2.Width = TotalWidth / 2
            multihorizontal2.Left = TotalWidth / 2
            multihorizontal2.Top = (screenheight - multihorizontal.Height) / 2
        End If

        'Start the gui scroll detection
        multiscrolldetect.Start()
        multigridposition.Start()

    End Sub

    ''' <summary>
    ''' messengertime is the fade phase: 0 fades in by 0.02 per tick and 1 fades out by 0.01 per
    ''' tick. From opacity 0 it reaches 0.8 in about 40 ticks and fades out in about 80. It then
    ''' hides the messenger, resets the phase to 0 for the next show and stops its own timer.
    ''' </summary>
    Private Sub messengershowtime_Tick(sender As Object, e As System.EventArgs)


        If messengertime = 0 Then
            messenger.Opacity += 0.02
            If messenger.Opacity >= 0.8 Then
                messengertime = 1
            End If
        Else
            messenger.Opacity -= 0.01
            If messenger.Opacity <= 0.0 Then
                messenger.Hide()
                messengertime = 0
                messengershowtime.Stop()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps slot 1's window in its rectangle. It does nothing in mode 0 or when the slot is empty.
    ''' While the left mouse button is held the move is skipped, so a window being dragged is not
    ''' snapped back mid-drag. Otherwise every tick re-applies the rectangle, so a window moved by
    ''' other means returns on the next tick.
    ''' </summary>
    Private Sub window1_Tick(sender As Object, e As System.EventArgs)
        If multimode = 0 Then
        ElseIf currentwin1 <> 0 Then
            If System.Windows.Forms.Control.MouseButtons = Forms.MouseButtons.Left Then
            Else
                Try
                    MoveWindow(currentwin1, left1, top1, width1, height1, True)
                Catch
                    ' If MoveWindow throws, the handle is dropped from the slot's list and the
                    ' last remaining entry becomes the slot's window, or 0 when the list is empty.
                    ' A failure during that clean-up also leaves 0.
                    Try
                        winlist1.Remove(currentwin1)
                        If winlist1.Count > 0 Then
                            currentwin1 = winlist1(winlist1.Count - 1)
                        Else
                            currentwin1 = 0
                        End If
                    Catch ex As Exception
                        currentwin1 = 0
                    End Try
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as window1_Tick, for slot 2 with its own list and rectangle.
    ''' </summary>
    Private Sub window2_Tick(sender As Object, e As System.EventArgs)
        If multimode = 0 Then
        ElseIf currentwin2 <> 0 Then
            If System.Windows.Forms.Control.MouseButtons = Forms.MouseButtons.Left Then
            Else
                Try
                    MoveWindow(currentwin2, left2, top2, width2, height2, True)
                Catch
                    Try
                        winlist2.Remove(currentwin2)
                        If winlist2.Count > 0 Then
                            currentwin2 = winlist2(winlist2.Count - 1)
                        Else
                            currentwin2 = 0
                        End If
                    Catch ex As Exception
                        currentwin2 = 0
                    End Try
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as window1_Tick, for slot 3. multichangemode starts its timer only in modes 3, 4 and 5.
    ''' </summary>
    Private Sub window3_Tick(sender As Object, e As System.EventArgs)
        If Not multimode = 0 Or Not multimode = 1 Or Not multimode = 2 Then
            If currentwin3 <> 0 Then
                If System.Windows.Forms.Control.MouseButtons = Forms.MouseButtons.Left Then
                Else
                    Try
                        MoveWindow(currentwin3, left3, top3, width3, height3, True)
                    Catch
                        Try
                            winlist3.Remove(currentwin3)
                            If winlist3.Count > 0 Then
                                currentwin3 = winlist3(winlist3.Count - 1)
                            Else
                                currentwin3 = 0
                            End If
                        Catch ex As Exception
                            currentwin3 = 0
                        End Try
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 4 has no mode check. Its timer is started only in mode 5 and is stopped at the top of
    ''' every multichangemode call.
    ''' </summary>
    Private Sub window4_Tick(sender As Object, e As System.EventArgs)
        If currentwin4 <> 0 Then
            If System.Windows.Forms.Control.MouseButtons = Forms.MouseButtons.Left Then
            Else
                Try
                    MoveWindow(currentwin4, left4, top4, width4, height4, True)
                Catch
                    Try
                        winlist4.Remove(currentwin4)
                        If winlist4.Count > 0 Then
                            currentwin4 = winlist4(winlist4.Count - 1)
                        Else
                            currentwin4 = 0
                        End If
                    Catch ex As Exception
                        currentwin4 = 0
                    End Try
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes a handle from all four slot lists. List.Remove takes only the first match, so a
    ''' handle listed twice in one list keeps one entry. The currentwinN fields are not changed
    ''' here.
    ''' </summary>
    Public Sub multiclearlist(val As Integer)
        If winlist1.Contains(val) = True Then
            winlist1.Remove(val)
        End If
        If winlist2.Contains(val) = True Then
            winlist2.Remove(val)
        End If
        If winlist3.Contains(val) = True Then
            winlist3.Remove(val)
        End If
        If winlist4.Contains(val) = True Then
            winlist4.Remove(val)
        End If
    End Sub
End Class
