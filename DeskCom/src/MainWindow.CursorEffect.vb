' Runs the cursor effect: a dropdown panel that slides and fades under its bar label, and a click
' aura window that plays at the pointer. While the detector timer runs, it polls the left button,
' and after a press followed by a release it places the aura window at the pointer, makes it
' click-through and starts the player timer. The player scrolls the aura image left until the
' image has passed its own width, then hides the window. The enable box starts or stops the
' detector and saves 1 or 0 to the cursor setting file, and setmouseaura swaps the image that the
' player scrolls.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Interop
Imports System.Windows.Media.Animation
Imports System.IO

Partial Public Class MainWindow
    Inherits Window

    Private Sub cursoreffectlabel_MouseDown(sender As Object, e As MouseButtonEventArgs)
        closewindow("cursoreffect")
        cursoreffect.Show()
        Me.Activate()

        ' iscursoreffect records whether the panel is out, and each click flips it: the first
        ' click slides the grid in from a left margin of -150 while fading up to 0.9, and the next
        ' slides it back and fades to 0.
        If iscursoreffect = False Then
            ' Placing the panel at the main window's height puts it just below the bar.
            cursoreffect.Top = Me.Height
            Dim cursormargin As New ThicknessAnimation
            cursormargin.From = New Thickness(-150, 0, 0, 0)
            cursormargin.To = New Thickness(0, 0, 0, 0)
            cursormargin.Duration = TimeSpan.FromSeconds(0.5)
            cursoreffectgrid.BeginAnimation(MarginProperty, cursormargin)


            Dim cursoropa As New DoubleAnimation
            cursoropa.From = 0.1
            cursoropa.To = 0.9
            cursoropa.Duration = TimeSpan.FromSeconds(0.5)
            cursoreffect.BeginAnimation(OpacityProperty, cursoropa)
            ' This is late-bound, so sender must expose a Margin; its left offset lines the panel
            ' up under the clicked label.
            cursoreffect.Left = sender.margin.left
            iscursoreffect = True
        Else

            Dim cursormargin As New ThicknessAnimation
            ' Starting from the grid's current margin means a click during the slide-in reverses
            ' from where the grid is instead of jumping.
            cursormargin.From = New Thickness(cursoreffectgrid.Margin.Left, 0, 0, 0)
            cursormargin.To = New Thickness(-150, 0, 0, 0)
            cursormargin.Duration = TimeSpan.FromSeconds(0.5)
            cursoreffectgrid.BeginAnimation(MarginProperty, cursormargin)

            Dim cursoropa As New DoubleAnimation
            cursoropa.From = 0.9
            cursoropa.To = 0
            cursoropa.Duration = TimeSpan.FromSeconds(0.5)
            cursoreffect.BeginAnimation(OpacityProperty, cursoropa)
            iscursoreffect = False
        End If
    End Sub
    Private Sub cursoreffectlabel_MouseLeave(sender As Object, e As MouseEventArgs)
        mouseleaveme(themecolor, sender)
    End Sub
    Private Sub cursoreffectlabel_MouseMove(sender As Object, e As MouseEventArgs)
        mousehoverme(themecolor, sender)
    End Sub

    Private Sub mouseauraplayer_Tick(sender As Object, e As EventArgs)
        ' The image starts at margin 0 and moves 100 left per tick; with a Width of 500 it reads
        ' -100 to -500 over five ticks, and the sixth tick resets, stops and hides.
        If mouseauraimage.Margin.Left <= -mouseauraimage.Width Then
            mouseauraimage.Margin = New Thickness(0, 0, 0, 0)
            mouseauraplayer.Stop()
            mouseaura.Hide()
        Else
            mouseauraimage.Margin = New Thickness(mouseauraimage.Margin.Left - 100, 0, 0, 0)
        End If
    End Sub

    Private Sub mouseauradetector_Tick(sender As Object, e As EventArgs)
        ' GetAsyncKeyState is nonzero while the left button is down, so any tick that sees the
        ' button down arms ismouseclicked.
        Dim MouseState As Integer = GetAsyncKeyState(Forms.Keys.LButton)
        If Not MouseState = 0 Then
            ismouseclicked = True
        End If

        If ismouseclicked Then
            ' This is a fresh read, so the aura fires only on a later tick that finds the button
            ' up, that is on release rather than on press.
            Select Case GetAsyncKeyState(Forms.Keys.LButton)
                Case = 0
                    ismouseclicked = False
                    ' Resetting the margin and stopping the player restarts an aura that is still
                    ' scrolling from an earlier click.
                    mouseauraimage.Margin = New Thickness(0, 0, 0, 0)
                    mouseauraplayer.Stop()
                    mouseaura.Show()
                    ' Adding WS_EX_TRANSPARENT lets mouse input pass through the aura window to
                    ' whatever lies beneath it; it is set after Show, once the window has a
                    ' handle.
                    SetWindowLong(New WindowInteropHelper(mouseaura).Handle, GWL_EXSTYLE, GetWindowLong(New WindowInteropHelper(mouseaura).Handle, GWL_EXSTYLE) Or WS_EX_TRANSPARENT)
                    ' The window is offset by 50 in each direction, so its point 50,50 sits on the
                    ' pointer. The pointer's screen pixels are turned into the window's units first.
                    Dim aurapos As Point = PresentationSource.FromVisual(mouseaura).CompositionTarget.TransformFromDevice.Transform(New Point(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y))
                    mouseaura.Top = aurapos.Y - 50
                    mouseaura.Left = aurapos.X - 50
                    Helper.RemoveFromAltTab(New WindowInteropHelper(mouseaura).Handle)
                    mouseauraplayer.Start()
            End Select

        End If
    End Sub

    Public Sub setmouseaura(aura As String)
        ' aura is a resource path inside the application, appended to the pack URI root; the
        ' player scrolls whichever image is set here.
        mouseauraimage.Source = New System.Windows.Media.Imaging.BitmapImage(New Uri("pack://application:,,,/" & aura))
    End Sub
    Private Sub cursoreffectenable_Click(sender As Object, e As EventArgs)
        If (cursoreffectenable.IsChecked = True) Then
            mouseauradetector.Start()
            ' StreamWriter replaces the file, so it holds only the latest value, 1 when enabled
            ' and 0 when disabled.
            Dim f As New StreamWriter(appData & "Settings\cursor.txt")
            f.Write("1")
            f.Close()

        Else
            mouseauradetector.Stop()
            Dim f As New StreamWriter(appData & "Settings\cursor.txt")
            f.Write("0")
            f.Close()

        End If

    End Sub

    ''' <summary>
    ''' Builds the cursor effect panel: the enable box, the effect choice in the order loadpreference
    ''' uses (0 ball, 1 ripple) and the note that translate sets. It starts just below the bar at
    ''' zero opacity like the other panels.
    ''' </summary>
    Public Sub createcursoreffect()
        cursoreffect.Background = Me.Background
        cursoreffect.AllowsTransparency = True
        cursoreffect.Width = 200
        cursoreffect.Height = 150
        cursoreffect.Top = Me.Height
        cursoreffect.Opacity = 0
        cursoreffect.ResizeMode = ResizeMode.NoResize
        cursoreffect.WindowStyle = WindowStyle.None
        cursoreffect.ShowInTaskbar = False
        cursoreffect.Topmost = True
        cursoreffectgrid.VerticalAlignment = VerticalAlignment.Top
        cursoreffectgrid.HorizontalAlignment = HorizontalAlignment.Left
        cursoreffectgrid.Width = cursoreffect.Width
        cursoreffectgrid.Height = cursoreffect.Height
        cursoreffectgrid.Margin = New Thickness(0, 0, 0, 0)
        cursoreffectenable.VerticalAlignment = VerticalAlignment.Top
        cursoreffectenable.HorizontalAlignment = HorizontalAlignment.Left
        cursoreffectenable.Margin = New Thickness(10, 10, 0, 0)
        cursoreffectenable.Content = "Enable Cursor Effect"
        cursoreffectenable.FontWeight = FontWeights.Bold
        cursoreffectselectlabel.VerticalAlignment = VerticalAlignment.Top
        cursoreffectselectlabel.HorizontalAlignment = HorizontalAlignment.Left
        cursoreffectselectlabel.Margin = New Thickness(5, 35, 0, 0)
        cursoreffectselectlabel.Content = "Effect"
        cursoreffectselectlabel.FontWeight = FontWeights.Bold
        cursoreffectselection.VerticalAlignment = VerticalAlignment.Top
        cursoreffectselection.HorizontalAlignment = HorizontalAlignment.Left
        cursoreffectselection.Margin = New Thickness(60, 38, 0, 0)
        cursoreffectselection.Width = 120
        cursoreffectselection.Items.Add("Ball")
        cursoreffectselection.Items.Add("Ripple")
        cursoreffectnotif.VerticalAlignment = VerticalAlignment.Top
        cursoreffectnotif.HorizontalAlignment = HorizontalAlignment.Left
        cursoreffectnotif.Margin = New Thickness(10, 70, 0, 0)
        cursoreffectnotif.Width = cursoreffect.Width - 20
        cursoreffectnotif.FontSize = 10
        cursoreffectnotif.TextWrapping = TextWrapping.Wrap
        cursoreffectgrid.Children.Add(cursoreffectenable)
        cursoreffectgrid.Children.Add(cursoreffectselectlabel)
        cursoreffectgrid.Children.Add(cursoreffectselection)
        cursoreffectgrid.Children.Add(cursoreffectnotif)
        cursoreffect.Content = cursoreffectgrid
        ' Items and handlers are added on every call, so this must run only once for the panel, or
        ' the choices and click handling would be doubled.
        AddHandler cursoreffectenable.Click, AddressOf cursoreffectenable_Click
        AddHandler cursoreffectselection.SelectionChanged, AddressOf cursoreffectselection_SelectedIndexChanged
    End Sub

End Class
