' Handles the main window's label hover colours, the saved cursor effect, a list of file names
' kept in a settings file for disappear mode, and a clipboard history. The history is a folder of
' numbered text files. A one-second timer compares the clipboard with copyhistorylastcopy and, on
' a change, writes a file holding a time stamp line followed by the text. refreshcopyhistory then
' reads the newest files back into three recent slots and a five-entry box. The Copy buttons carry
' a file path in Tag and put that file's text back on the clipboard without the timer recording it
' again. The two create methods build the disappear and history windows and attach their handlers,
' so they run before those windows are used.
Imports System.IO
Imports Microsoft.Win32
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class MainWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' Sets the hover colour by theme: with type "1" the label turns black, and with "0" or any
    ''' other value it turns white. mouseleaveme sets the matching resting colour, so both must get
    ''' the same type. selectedlabel is late bound, so any object whose Foreground takes a brush
    ''' works, and anything else fails at run time.
    ''' </summary>
    Public Sub mousehoverme(type As String, selectedlabel As Object)

        If type = "1" Then
            selectedlabel.Foreground = New SolidColorBrush(Color.FromArgb(255, 0, 0, 0))
        ElseIf type = "0" Then
            selectedlabel.Foreground = New SolidColorBrush(Color.FromArgb(255, 255, 255, 255))
        Else
            selectedlabel.Foreground = New SolidColorBrush(Color.FromArgb(255, 255, 255, 255))
        End If

    End Sub
    ''' <summary>
    ''' Restores the resting colour: white for "1", black for "0", and cyan (0, 255, 255) for any
    ''' other value, which the hover method turns white.
    ''' </summary>
    Public Sub mouseleaveme(type As String, selectedlabel As Object)

        If type = "1" Then
            selectedlabel.Foreground = New SolidColorBrush(Color.FromArgb(255, 255, 255, 255))
        ElseIf type = "0" Then
            selectedlabel.Foreground = New SolidColorBrush(Color.FromArgb(255, 0, 0, 0))
        Else
            selectedlabel.Foreground = New SolidColorBrush(Color.FromArgb(255, 0, 255, 255))
        End If

    End Sub
    ''' <summary>
    ''' Saves the raw index to cursortheme.txt before applying the effect. Index 1 picks ripple.png.
    ''' Every other value, including -1 when nothing is selected, falls back to ball2.PNG and index
    ''' 0, so after a cleared selection the file holds -1 rather than the index that is applied.
    ''' </summary>
    Private Sub cursoreffectselection_SelectedIndexChanged(sender As Object, e As SelectionChangedEventArgs)
        ' appData is joined by plain concatenation, so it must end with a path separator; this
        ' writer overwrites the file rather than appending.
        Dim toWrite As New StreamWriter(appData & "Settings\cursortheme.txt")
        toWrite.Write(cursoreffectselection.SelectedIndex)
        toWrite.Close()
        Select Case CStr(cursoreffectselection.SelectedIndex)
            Case "0"
                setmouseaura("ball2.PNG")
                cursoreffectselection.SelectedIndex = 0
                mouseaura.Opacity = 0.2
            Case "1"
                setmouseaura("ripple.png")
                cursoreffectselection.SelectedIndex = 1
                mouseaura.Opacity = 0.2
            Case Else
                setmouseaura("ball2.PNG")
                cursoreffectselection.SelectedIndex = 0
                mouseaura.Opacity = 0.2
        End Select

    End Sub
    Private Sub disappearbrowse_Click(sender As Object, e As RoutedEventArgs)

        Dim openFileDialog1 As New OpenFileDialog()
        ' ShowDialog returns a nullable Boolean, so cancelling or closing the dialog leaves the
        ' box untouched. Only what getfilename returns for the chosen path goes into the box.
        If openFileDialog1.ShowDialog() = True Then
            disappearpath.Text = getfilename(openFileDialog1.FileName)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Empty text does nothing. DESKCOM.EXE in any letter case is refused silently and stays in the
    ''' box, since the clear at the end sits inside the other branch.
    ''' </summary>
    Private Sub disappearadd_Click(sender As Object, e As RoutedEventArgs)
        'Add files
        If disappearpath.Text = "" Then
        Else
            If UCase(disappearpath.Text) = "DESKCOM.EXE" Then
            Else

                Dim isExist = False
                ' Linear scan over the list items using an exact string comparison; the list on
                ' screen, not the file, decides what counts as a duplicate.
                For Each i In disappearlist.Items
                    If i = disappearpath.Text Then
                        isExist = True
                    End If
                Next
                If isExist = False Then
                    ' True opens the file in append mode, so the name goes on a new last line and
                    ' earlier entries stay; file and list grow in the same order.
                    Dim objWriter2 As New System.IO.StreamWriter(appData & "Settings\" & "disappear.txt", True)
                    objWriter2.WriteLine(disappearpath.Text)
                    objWriter2.Close()
                    disappearlist.Items.Add(disappearpath.Text)
                Else
                    MsgBox("The existing file name already exist", MsgBoxStyle.Information, "Fail to Add")
                End If
                ' Cleared whether the name was added or rejected as a duplicate.
                disappearpath.Text = ""
            End If

        End If
    End Sub
    Private Sub disappeardelete_Click(sender As Object, e As RoutedEventArgs)
        'Delete function
        Try
            ' With no selection, SelectedIndex is -1 and RemoveAt throws; the empty Catch swallows
            ' that before the file is touched.
            disappearlist.Items.RemoveAt(disappearlist.SelectedIndex)
            ' The file is then rebuilt from the list, one name per line, so after the removal its
            ' order follows the list.
            Dim objWriter200 As New System.IO.StreamWriter(appData & "Settings\" & "disappear.txt")
            objWriter200.Write("")
            objWriter200.Close()
            Dim objWriter2 As New System.IO.StreamWriter(appData & "Settings\" & "disappear.txt")
            For Each i In disappearlist.Items
                objWriter2.WriteLine(i)
            Next
            objWriter2.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Toggles the history panel using iscopyhistory. Opening slides the grid in from 150 units to
    ''' the left and fades the window from 0.1 to 0.9 in half a second. Closing fades it to 0 but
    ''' leaves it shown, so the next open only has to animate it back.
    ''' </summary>
    Private Sub copyhistorylabel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        closewindow("copyhistory")
        copyhistory.Show()
        Activate()
        If iscopyhistory = False Then
            ' Placed just below the main window's height, and at the left margin of the clicked
            ' label, which is read late bound from sender.
            copyhistory.Top = Height
            Dim animation1 As New Animation.ThicknessAnimation()
            animation1.From = New Thickness(-150, 0, 0, 0)
            animation1.To = New Thickness(0, 0, 0, 0)

            animation1.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            ' An animation started with BeginAnimation holds its end value after it finishes, so
            ' the margin and opacity stay at 0 and 0.9 until the next call replaces them.
            copyhistorygrid.BeginAnimation(FrameworkElement.MarginProperty, animation1)

            Dim animation As New Animation.DoubleAnimation()
            animation.From = 0.1
            animation.To = 0.9
            animation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            copyhistory.BeginAnimation(Window.OpacityProperty, animation)


            'Left

            copyhistory.Left = sender.margin.left
            iscopyhistory = True

        Else
            ' close animation

            Dim animation1 As New Animation.ThicknessAnimation()
            ' Runs from the grid's current margin to the same left with a zero top. After an open
            ' this is 0 to 0, so the close is carried by the fade alone.
            animation1.From = copyhistorygrid.Margin
            animation1.To = New Thickness(copyhistorygrid.Margin.Left, 0, 0, 0)

            animation1.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            copyhistorygrid.BeginAnimation(FrameworkElement.MarginProperty, animation1)

            Dim animation As New Animation.DoubleAnimation()
            animation.From = 0.9
            animation.To = 0
            animation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            copyhistory.BeginAnimation(Window.OpacityProperty, animation)
            iscopyhistory = False
        End If
    End Sub
    ''' <summary>
    ''' Writes a new entry only when the clipboard text differs from copyhistorylastcopy, so text
    ''' copied once is stored once however many ticks pass.
    ''' </summary>
    Private Sub copyhistorytimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        'This timer is for copyhistory function ( Please do not abuse it and don't use functions with longer process time.
        Try
            Dim readclipboard As String
            ' GetText can throw while another program holds the clipboard. The outer Catch then
            ' leaves copyhistorylastcopy as it was, so the same text is tried again on the next
            ' tick.
            readclipboard = Clipboard.GetText
            If copyhistorylastcopy = readclipboard Then

            Else


                'start process.
                'check files number
                Dim fileslist As Integer
                Try
                    Dim copyhistoryfolder = appData & "Copyhistory"
                    ' The next file name is the count of files already there: with 0.txt, 1.txt
                    ' and 2.txt present, the new entry is 3.txt. After Delete All the count is 0
                    ' and numbering restarts.
                    fileslist = Directory.GetFiles(copyhistoryfolder).Count
                Catch ex As Exception
                    ' When the folder can't be listed, the string is converted to a fixed number
                    ' so that a path is still built; a failing write below is swallowed.
                    fileslist = "1234"
                End Try

                'create files
                Dim path As String = appData & "Copyhistory\" & fileslist & ".txt"
                'Write to files
                Dim data As String = Now.Day & "/" & Now.Month & "/" & Now.Year & ", " & Now.Hour & ":" & Now.Minute
                ' Entry layout is a stamp line of day/month/year, hour:minute without zero padding
                ' (9:05 is written 9:5), then the raw text. refresh, Show All and Copy all rely on
                ' the stamp being the first line.
                Dim outputdata As String = data & vbNewLine & readclipboard

                Dim objWriter2 As System.IO.StreamWriter
                Try
                    ' False overwrites any file of the same name; a failed write is ignored and
                    ' the tick carries on.
                    objWriter2 = New System.IO.StreamWriter(path, False)
                    objWriter2.Write(outputdata)
                    objWriter2.Close()
                Catch ex As Exception

                End Try
                refreshcopyhistory()

                ' Set even when the write failed, so text that could not be saved is not retried
                ' on later ticks.
                copyhistorylastcopy = readclipboard
            End If

        Catch ex As Exception
        End Try
    End Sub
    Private Sub copyhistorylabel_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs)
        mouseleaveme(themecolor, sender)
    End Sub
    Private Sub copyhistorylabel_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs)
        mousehoverme(themecolor, sender)
    End Sub
    Private Sub copyhistoryenable_Click(sender As Object, e As System.EventArgs)
        ' IsChecked is nullable, so only True enables, and an indeterminate state takes the
        ' disable branch. The choice is saved as 1 or 0 in copyhistory.txt.
        If copyhistoryenable.IsChecked = True Then
            copyhistorytimer.Start()
            iscopyhistoryenable = True
            ' Seeded with the current clipboard, so text already there when the feature is
            ' switched on is not recorded on the first tick.
            copyhistorylastcopy = Clipboard.GetText
            Dim objWriter200 As New System.IO.StreamWriter(appData & "Settings\" & "copyhistory.txt")
            objWriter200.Write("1")
            objWriter200.Close()

        Else
            copyhistorytimer.Stop()
            iscopyhistoryenable = False
            Dim objWriter200 As New System.IO.StreamWriter(appData & "Settings\" & "copyhistory.txt")
            objWriter200.Write("0")
            objWriter200.Close()
        End If
    End Sub ' copy history :D 
    ''' <summary>
    ''' Clears the slots, sorts the entry files by the number in their names and reads at most the
    ''' five newest, newest first. Val makes the sort numeric: 10.txt comes after 9.txt, where a
    ''' text sort would put it before 2.txt. A name with no leading digits counts as 0.
    ''' </summary>
    Public Sub refreshcopyhistory()
        Try
            copyhistoryrecentcombinetextbox.Clear()
            copyhistoryrecent1text.Text = ""
            copyhistoryrecent2text.Text = ""
            copyhistoryrecent3text.Text = ""
            copyhistoryrecent1date.Text = ""
            copyhistoryrecent2date.Text = ""
            copyhistoryrecent3date.Text = ""
            copyhistoryrecent1copy.Tag = ""
            copyhistoryrecent2copy.Tag = ""
            copyhistoryrecent3copy.Tag = ""
            Dim listdate As New List(Of String)()
            For Each foundfile As String In System.IO.Directory.GetFiles(appData & "Copyhistory")
                listdate.Add(foundfile)
            Next
            listdate.Sort(Function(a, b) Val(System.IO.Path.GetFileNameWithoutExtension(a)).CompareTo(Val(System.IO.Path.GetFileNameWithoutExtension(b))))

            Dim length As Integer
            Dim result As String
            Dim skippeddate As String

            length = listdate.Count

            result = ""
            Dim counti As Integer = 0

            counti = length
            ' counti is the smaller of the file count and 5; an empty folder skips the loop and
            ' leaves everything cleared.
            If counti > 5 Then
                counti = 5
            End If

            If length > 0 Then
                For i As Integer = 1 To counti
                    ' i = 1 reads the last file in sorted order, the newest. With seven files
                    ' named 0 to 6, the loop reads 6, 5, 4, 3 and 2.
                    Dim objReader As New System.IO.StreamReader(listdate(length - i))
                    'Get date
                    If i = 1 Then
                        copyhistoryrecent1date.Text = objReader.ReadLine
                        ' The slot's Copy button keeps the path in Tag for copyhistorycopy_Click
                        ' to read back.
                        copyhistoryrecent1copy.Tag = listdate(length - i)

                    ElseIf i = 2 Then

                        copyhistoryrecent2date.Text = objReader.ReadLine
                        copyhistoryrecent2copy.Tag = listdate(length - i)
                    ElseIf i = 3 Then

                        copyhistoryrecent3date.Text = objReader.ReadLine
                        copyhistoryrecent3copy.Tag = listdate(length - i)
                    Else
                        ' Entries 4 and 5 have no slot, but their stamp line must still be
                        ' consumed so that ReadToEnd gets only the text.
                        skippeddate = objReader.ReadLine
                    End If
                    result = objReader.ReadToEnd

                    ' The newest entry is read first and each older one is put in front of it. The
                    ' box therefore lists the five entries from oldest at the top to newest at the
                    ' bottom: with the example above, 2 through 6.
                    copyhistoryrecentcombinetextbox.Text = result & vbNewLine & copyhistoryrecentcombinetextbox.Text

                    ' Slot previews keep 8 characters: "Hello, world!" has 13, so it shows as
                    ' "Hello, w...". The full text has already gone into the box above.
                    If result.Count > 8 Then
                        result = Strings.Left(result, 8) & "..."
                    End If


                    If i = 1 Then

                        copyhistoryrecent1text.Text = result

                    ElseIf i = 2 Then

                        copyhistoryrecent2text.Text = result
                    ElseIf i = 3 Then

                        copyhistoryrecent3text.Text = result
                    End If

                    objReader.Close()
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the Show All text from every entry, newest first. Each entry is prefixed with a row
    ''' of equals signs and includes its stamp line. Errors are shown in a message box rather than
    ''' swallowed.
    ''' </summary>
    Public Sub readallcopyhistory()
        Try
            copyhistoryallhistorytext.Clear()

            Dim listall As New List(Of String)()

            For Each foundall As String In System.IO.Directory.GetFiles(appData & "Copyhistory")
                listall.Add(foundall)
            Next
            listall.Sort(Function(a, b) Val(System.IO.Path.GetFileNameWithoutExtension(a)).CompareTo(Val(System.IO.Path.GetFileNameWithoutExtension(b))))

            ' Count - 1 is -1 on an empty folder, so the loop runs zero times and the box stays
            ' empty.
            Dim length As Integer = listall.Count - 1
            Dim result As String = ""
            Dim historyentry As String = ""
            For i As Integer = 0 To length
                ' length - i walks from the highest sorted number down to the lowest.
                Dim objReader As New System.IO.StreamReader(listall(length - i))
                result = objReader.ReadToEnd
                objReader.Close()
                historyentry = "============" & result & vbNewLine
                copyhistoryallhistorytext.Text = copyhistoryallhistorytext.Text & historyentry
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub copyhistoryshowall_Click(sender As Object, e As System.Windows.RoutedEventArgs)

        copyhistoryallhistory.Show()
        ' Read after showing, so the text is rebuilt from disk on every open.
        readallcopyhistory()
    End Sub
    Private Sub copyhistoryallhistory_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' Cancelling the close and hiding keeps the window object alive. A closed WPF window
        ' cannot be shown again, and copyhistoryshowall_Click calls Show on this same instance.
        e.Cancel = True
        sender.hide()
    End Sub
    Private Sub copyhistorydeleteall_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Try
            ' Every file in the folder is removed. The refresh then empties the slots and the box,
            ' and the next entry is named 0.txt.
            For Each foundfile As String In System.IO.Directory.GetFiles(appData & "Copyhistory")
                System.IO.File.Delete(foundfile)
            Next
            refreshcopyhistory()
        Catch ex As Exception
        End Try

    End Sub
    Private Sub copyhistorycopy_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Tag holds the path refreshcopyhistory stored. For an empty slot it is an empty string,
        ' which makes the StreamReader throw, so the click does nothing.
        Dim copypath As String = sender.tag
        Dim copydata As String = ""
        Try
            ' The first ReadLine drops the stamp line and its line break, so ReadToEnd returns
            ' exactly the text the timer saved.
            Dim objReader As New System.IO.StreamReader(copypath)
            'Get date
            copydata = objReader.ReadLine
            ' Read rest
            copydata = objReader.ReadToEnd
            objReader.Close()

            'kill timer below
            If iscopyhistoryenable = True Then
                ' The timer is paused around the clipboard write, and copyhistorylastcopy is set
                ' to the same text. The next tick therefore sees no change and does not store the
                ' restored text as a new entry.
                copyhistorytimer.Stop()
            End If

            Clipboard.SetText(copydata)
            copyhistorylastcopy = copydata

            If iscopyhistoryenable = True Then
                copyhistorytimer.Start()
            End If
            'kill function end.


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the disappear list window: the explanation that translate sets, a name box with
    ''' Browse and Add, the list that loadpreference fills and the delete button.
    ''' </summary>
    Public Sub createdisappear()
        ' A fixed 400 by 400 window; its controls stack down it at top margins of 10, 140, 170 and
        ' 330.
        disappear.WindowStartupLocation = WindowStartupLocation.CenterScreen
        disappear.Width = 400
        disappear.Height = 400
        disappear.ResizeMode = ResizeMode.NoResize
        disappear.Title = "Disappear Mode"
        disappear.Icon = Media.Imaging.BitmapFrame.Create(New Uri("pack://application:,,,/deskcom.ico"))
        disappeargrid.VerticalAlignment = VerticalAlignment.Top
        disappeargrid.HorizontalAlignment = HorizontalAlignment.Left
        disappeargrid.Margin = New Thickness(0, 0, 0, 0)
        disappeartext.VerticalAlignment = VerticalAlignment.Top
        disappeartext.HorizontalAlignment = HorizontalAlignment.Left
        disappeartext.Margin = New Thickness(10, 10, 0, 0)
        disappeartext.Width = 360
        disappeartext.Height = 120
        disappeartext.TextWrapping = TextWrapping.Wrap
        disappearpath.VerticalAlignment = VerticalAlignment.Top
        disappearpath.HorizontalAlignment = HorizontalAlignment.Left
        disappearpath.Margin = New Thickness(10, 140, 0, 0)
        disappearpath.Width = 200
        disappearpath.Height = 22
        disappearbrowse.VerticalAlignment = VerticalAlignment.Top
        disappearbrowse.HorizontalAlignment = HorizontalAlignment.Left
        disappearbrowse.Margin = New Thickness(220, 140, 0, 0)
        disappearbrowse.Width = 70
        disappearbrowse.Height = 22
        disappearbrowse.Content = "Browse"
        disappearadd.VerticalAlignment = VerticalAlignment.Top
        disappearadd.HorizontalAlignment = HorizontalAlignment.Left
        disappearadd.Margin = New Thickness(300, 140, 0, 0)
        disappearadd.Width = 70
        disappearadd.Height = 22
        disappearadd.Content = "Add"
        disappearlist.VerticalAlignment = VerticalAlignment.Top
        disappearlist.HorizontalAlignment = HorizontalAlignment.Left
        disappearlist.Margin = New Thickness(10, 170, 0, 0)
        disappearlist.Width = 360
        disappearlist.Height = 150
        disappeardelete.VerticalAlignment = VerticalAlignment.Top
        disappeardelete.HorizontalAlignment = HorizontalAlignment.Left
        disappeardelete.Margin = New Thickness(10, 330, 0, 0)
        disappeardelete.Width = 150
        disappeardelete.Height = 22
        disappeardelete.Content = "Delete Selected Item"
        ' Children are added and handlers attached here. Running this method again would attach
        ' each handler a second time.
        disappeargrid.Children.Add(disappeartext)
        disappeargrid.Children.Add(disappearpath)
        disappeargrid.Children.Add(disappearbrowse)
        disappeargrid.Children.Add(disappearadd)
        disappeargrid.Children.Add(disappearlist)
        disappeargrid.Children.Add(disappeardelete)
        disappear.Content = disappeargrid
        AddHandler disappearadd.Click, AddressOf disappearadd_Click
        AddHandler disappearbrowse.Click, AddressOf disappearbrowse_Click
        AddHandler disappeardelete.Click, AddressOf disappeardelete_Click
        AddHandler disappear.Closing, AddressOf disappear_Closing
    End Sub

    ''' <summary>
    ''' Builds the copy history panel: the enable box, the three recent slots that
    ''' refreshcopyhistory fills, each with a Copy button whose Tag is the entry's file, the box
    ''' with the last five copies, and Show All and Delete All. Show All opens a separate window
    ''' with every entry. The timer that records new copies is set up here; loadpreference and the
    ''' enable box start it.
    ''' </summary>
    Public Sub createcopyhistory()
        copyhistory.Background = Me.Background
        ' AllowsTransparency is needed for the opacity fades and works only with WindowStyle None,
        ' set below. The window starts at opacity 0, so it stays invisible until the first open
        ' fades it in.
        copyhistory.AllowsTransparency = True
        copyhistory.Width = 300
        copyhistory.Height = 260
        copyhistory.Top = Me.Height
        copyhistory.Opacity = 0
        copyhistory.ResizeMode = ResizeMode.NoResize
        copyhistory.WindowStyle = WindowStyle.None
        copyhistory.ShowInTaskbar = False
        copyhistory.Topmost = True
        copyhistorygrid.VerticalAlignment = VerticalAlignment.Top
        copyhistorygrid.HorizontalAlignment = HorizontalAlignment.Left
        ' The grid matches the window's size; copyhistorylabel_MouseDown slides it by animating
        ' its margin.
        copyhistorygrid.Width = copyhistory.Width
        copyhistorygrid.Height = copyhistory.Height
        copyhistorygrid.Margin = New Thickness(0, 0, 0, 0)
        copyhistoryenable.VerticalAlignment = VerticalAlignment.Top
        copyhistoryenable.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryenable.Margin = New Thickness(10, 10, 0, 0)
        copyhistoryenable.Content = "Enable Copy History"
        copyhistoryenable.FontWeight = FontWeights.Bold
        copyhistoryrecent.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecent.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryrecent.Margin = New Thickness(0, 35, 0, 0)
        copyhistoryrecent.Width = copyhistory.Width
        copyhistoryrecent.Height = 100
        copyhistoryrecentlabel.Margin = New Thickness(10, 0, 0, 0)
        copyhistoryrecentlabel.Text = "Recent Copies"
        copyhistoryrecentlabel.FontWeight = FontWeights.Bold
        copyhistoryrecent.Children.Add(copyhistoryrecentlabel)
        ' One row a slot, 25 apart: the date, the start of the text and the Copy button.
        copyhistoryrecent1date.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecent1date.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryrecent1date.Margin = New Thickness(10, 22, 0, 0)
        copyhistoryrecent1date.Width = 100
        copyhistoryrecent1text.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecent1text.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryrecent1text.Margin = New Thickness(115, 22, 0, 0)
        copyhistoryrecent1text.Width = 110
        copyhistoryrecent1copy.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecent1copy.HorizontalAlignment = HorizontalAlignment.Left
        ' Each Copy button sits 2 units higher than the date and text of its row.
        copyhistoryrecent1copy.Margin = New Thickness(235, 20, 0, 0)
        copyhistoryrecent1copy.Width = 50
        copyhistoryrecent1copy.Height = 20
        copyhistoryrecent1copy.Content = "Copy"
        copyhistoryrecent2date.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecent2date.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryrecent2date.Margin = New Thickness(10, 47, 0, 0)
        copyhistoryrecent2date.Width = 100
        copyhistoryrecent2text.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecent2text.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryrecent2text.Margin = New Thickness(115, 47, 0, 0)
        copyhistoryrecent2text.Width = 110
        copyhistoryrecent2copy.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecent2copy.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryrecent2copy.Margin = New Thickness(235, 45, 0, 0)
        copyhistoryrecent2copy.Width = 50
        copyhistoryrecent2copy.Height = 20
        copyhistoryrecent2copy.Content = "Copy"
        copyhistoryrecent3date.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecent3date.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryrecent3date.Margin = New Thickness(10, 72, 0, 0)
        copyhistoryrecent3date.Width = 100
        copyhistoryrecent3text.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecent3text.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryrecent3text.Margin = New Thickness(115, 72, 0, 0)
        copyhistoryrecent3text.Width = 110
        copyhistoryrecent3copy.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecent3copy.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryrecent3copy.Margin = New Thickness(235, 70, 0, 0)
        copyhistoryrecent3copy.Width = 50
        copyhistoryrecent3copy.Height = 20
        copyhistoryrecent3copy.Content = "Copy"
        copyhistoryrecent.Children.Add(copyhistoryrecent1date)
        copyhistoryrecent.Children.Add(copyhistoryrecent1text)
        copyhistoryrecent.Children.Add(copyhistoryrecent1copy)
        copyhistoryrecent.Children.Add(copyhistoryrecent2date)
        copyhistoryrecent.Children.Add(copyhistoryrecent2text)
        copyhistoryrecent.Children.Add(copyhistoryrecent2copy)
        copyhistoryrecent.Children.Add(copyhistoryrecent3date)
        copyhistoryrecent.Children.Add(copyhistoryrecent3text)
        copyhistoryrecent.Children.Add(copyhistoryrecent3copy)
        AddHandler copyhistoryrecent1copy.Click, AddressOf copyhistorycopy_Click
        AddHandler copyhistoryrecent2copy.Click, AddressOf copyhistorycopy_Click
        AddHandler copyhistoryrecent3copy.Click, AddressOf copyhistorycopy_Click
        copyhistoryrecentcombine.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecentcombine.HorizontalAlignment = HorizontalAlignment.Left
        ' Sections stack inside the 260-high window: the recent slots from 35 to 135, the
        ' five-copy box from 135 to 225 and the buttons at 230.
        copyhistoryrecentcombine.Margin = New Thickness(0, 135, 0, 0)
        copyhistoryrecentcombine.Width = copyhistory.Width
        copyhistoryrecentcombine.Height = 90
        copyhistoryrecentcombinelabel.Margin = New Thickness(10, 0, 0, 0)
        copyhistoryrecentcombinelabel.Text = "Last Five Copies"
        copyhistoryrecentcombinelabel.FontWeight = FontWeights.Bold
        copyhistoryrecentcombinetextbox.VerticalAlignment = VerticalAlignment.Top
        copyhistoryrecentcombinetextbox.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryrecentcombinetextbox.Margin = New Thickness(10, 20, 0, 0)
        ' Leaves 10 units on each side of the 300-wide panel.
        copyhistoryrecentcombinetextbox.Width = copyhistory.Width - 20
        copyhistoryrecentcombinetextbox.Height = 65
        copyhistoryrecentcombinetextbox.IsReadOnly = True
        copyhistoryrecentcombinetextbox.TextWrapping = TextWrapping.Wrap
        copyhistoryrecentcombinetextbox.VerticalScrollBarVisibility = ScrollBarVisibility.Auto
        copyhistoryrecentcombine.Children.Add(copyhistoryrecentcombinelabel)
        copyhistoryrecentcombine.Children.Add(copyhistoryrecentcombinetextbox)
        copyhistoryshowall.VerticalAlignment = VerticalAlignment.Top
        copyhistoryshowall.HorizontalAlignment = HorizontalAlignment.Left
        copyhistoryshowall.Margin = New Thickness(10, 230, 0, 0)
        copyhistoryshowall.Width = 80
        copyhistoryshowall.Content = "Show All"
        copyhistorydelete.VerticalAlignment = VerticalAlignment.Top
        copyhistorydelete.HorizontalAlignment = HorizontalAlignment.Left
        copyhistorydelete.Margin = New Thickness(100, 230, 0, 0)
        copyhistorydelete.Width = 80
        copyhistorydelete.Content = "Delete All"
        copyhistorygrid.Children.Add(copyhistoryenable)
        copyhistorygrid.Children.Add(copyhistoryrecent)
        copyhistorygrid.Children.Add(copyhistoryrecentcombine)
        copyhistorygrid.Children.Add(copyhistoryshowall)
        copyhistorygrid.Children.Add(copyhistorydelete)
        copyhistory.Content = copyhistorygrid
        ' The clipboard is looked at once a second.
        copyhistorytimer.Interval = TimeSpan.FromSeconds(1)
        AddHandler copyhistorytimer.Tick, AddressOf copyhistorytimer_Tick
        AddHandler copyhistoryenable.Click, AddressOf copyhistoryenable_Click
        AddHandler copyhistoryshowall.Click, AddressOf copyhistoryshowall_Click
        AddHandler copyhistorydelete.Click, AddressOf copyhistorydeleteall_Click

        ' Show All is a normal, resizable window; the Closing handler attached below only hides
        ' it, so it can be reopened.
        copyhistoryallhistory.WindowStartupLocation = WindowStartupLocation.CenterScreen
        copyhistoryallhistory.Width = 400
        copyhistoryallhistory.Height = 400
        copyhistoryallhistory.Title = "Copy History"
        copyhistoryallhistory.Icon = Media.Imaging.BitmapFrame.Create(New Uri("pack://application:,,,/deskcom.ico"))
        copyhistoryallhistorytext.Margin = New Thickness(10, 10, 10, 10)
        copyhistoryallhistorytext.IsReadOnly = True
        copyhistoryallhistorytext.TextWrapping = TextWrapping.Wrap
        copyhistoryallhistorytext.VerticalScrollBarVisibility = ScrollBarVisibility.Auto
        copyhistoryallhistorygrid.Children.Add(copyhistoryallhistorytext)
        copyhistoryallhistory.Content = copyhistoryallhistorygrid
        AddHandler copyhistoryallhistory.Closing, AddressOf copyhistoryallhistory_Closing
    End Sub

End Class
