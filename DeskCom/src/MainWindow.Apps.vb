' Manages the applications panel, a borderless window that lists shortcuts and folders stored as
' text files under appData's Apps directory. createmyapps lays out the panel and wires its
' buttons, arrows and drop target. The two context-menu builders refill shared menus on each right
' click. Each add, rename, picture, delete or drop handler changes the files on disk and then
' calls loadmyapps to rebuild the list from them. Those files are apps.txt, one file per folder,
' and rename.txt, picture.txt and per-folder pictures under Apps\Modif. The handlers share state
' set by the mouse handlers: myappscurrentpath for the right-clicked app, targetfolder and
' myappscurrentfolder for the clicked or open folder, and the scroll counters that the arrows move
' in 72-pixel rows.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation

Partial Public Class MainWindow
    Inherits Window

    ' ===================================================================================================================
    ' M A I N    P R O C E S S
    ' ===================================================================================================================

    ' =========================================================================
    ' CONTEXTMENU
    ' =========================================================================

    Private Sub myappsfolderdefaultpic_Click(sender As Object, e As RoutedEventArgs)
        ' Removes the folder's custom picture by deleting Apps\Modif\Folder\<Tag>, the file named
        ' after the folder's Tag. When there is no such file nothing changes. IO errors are
        ' swallowed and the list is reloaded anyway.
        Try
            ' targetfolder is set by myfolderlist_MouseDown before the menu is built, so its Tag
            ' names the right-clicked folder.
            Dim t As Object = targetfolder.Tag
            If IO.File.Exists(appData & "Apps\Modif\Folder\" & t) Then
                IO.File.Delete(appData & "Apps\Modif\Folder\" & t)
            End If
        Catch ex As Exception

        End Try

        ' The list is rebuilt from the files on disk after every change, even when the delete
        ' failed.
        loadmyapps()

    End Sub

    ''' <summary>
    ''' Deletes the folder's own list file, Apps\&lt;Tag&gt;, which holds the entries added while
    ''' the folder is open, then its picture file if there is one.
    ''' </summary>
    Private Sub myappsfolderdelete_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim t As Object = targetfolder.Tag
            ' File.Delete does not throw for a missing file, so only an access or path error here
            ' skips the picture step and jumps to the Catch.
            IO.File.Delete(appData & "Apps\" & t)
            If IO.File.Exists(appData & "Apps\Modif\Folder\" & t) Then
                IO.File.Delete(appData & "Apps\Modif\Folder\" & t)
            End If
        Catch ex As Exception

        End Try

        loadmyapps()

    End Sub

    ''' <summary>
    ''' Stores a rename as a pair of appended lines in Apps\Modif\rename.txt: first the
    ''' right-clicked path from myappscurrentpath, then the new name. Earlier pairs are kept, so the
    ''' file grows with each rename.
    ''' </summary>
    Private Sub myappsitemrename_Click(sender As Object, e As RoutedEventArgs)
        Dim input As String
        ' languages only selects the prompt text. What is written does not depend on it.
        If languages = "indonesia" Then
            input = InputBox("Masukan nama baru untuk shortcut ini. Nama ini akan mengubah semua nama shortcut yang memiliki lokasi sama.", "Ubah Nama Shortcut", "")
        Else
            input = InputBox("Enter desired name for this shortcut. It will change every shortcut's name with the same location", "Rename Shortcut", "")
        End If
        ' InputBox returns an empty string on Cancel, so Cancel and a blank entry both leave
        ' rename.txt untouched.
        If Not input = "" Then
            ' The True argument opens the file for appending and creates it if it is missing.
            Dim writer As New IO.StreamWriter(appData & "Apps\Modif\rename.txt", True)
            writer.WriteLine(myappscurrentpath)
            writer.WriteLine(input)
            writer.Close()
        End If
        loadmyapps()
    End Sub

    ''' <summary>
    ''' Lets the user pick a PNG or JPG as the right-clicked app's picture. Cancelling writes
    ''' nothing but still reloads the list.
    ''' </summary>
    Private Sub myappsitemchangepic_Click(sender As Object, e As RoutedEventArgs)
        Dim dialog As New Microsoft.Win32.OpenFileDialog()
        dialog.Filter = "PNG Files (*.png)|*.png|JPG Files (*.jpg)|*.jpg"
        If dialog.ShowDialog() = True Then
            ' Appends a path line and then a picture line to picture.txt. This is the same pair
            ' format the default-picture handler rewrites. The record is written only once the
            ' picture is copied.
            Try
                ' The image is copied into Apps\Modif under its own file name and overwrites any
                ' file of that name. Two apps given pictures with the same file name therefore
                ' both point to the latest copy.
                My.Computer.FileSystem.CopyFile(dialog.FileName, appData & "Apps\Modif\" & getfilename(dialog.FileName), True)
                Dim writer As New IO.StreamWriter(appData & "Apps\Modif\picture.txt", True)
                writer.WriteLine(myappscurrentpath)
                writer.WriteLine(appData & "Apps\Modif\" & getfilename(dialog.FileName))
                writer.Close()
            Catch ex As Exception

            End Try
        End If

        loadmyapps()
    End Sub

    ''' <summary>
    ''' Removes the right-clicked app from the in-memory list myappsappspath, then rewrites every
    ''' Apps file from what remains.
    ''' </summary>
    Private Sub myappsitemdelete_Click(sender As Object, e As RoutedEventArgs)
        Dim i As Integer = 0
        ' check for duplicates and erase
        Do
            ' Entries of the form folder*path belong to a folder. For these, only the part after
            ' the last * is compared, so the app is removed from the top level and from every
            ' folder that holds it.
            If InStr(myappsappspath(i), "*") Then
                If myappscurrentpath = retrieveappfromfolder(myappsappspath(i)) Then
                    myappsappspath.RemoveAt(i)
                    ' After RemoveAt, the next entry has moved into index i, and stepping back
                    ' makes the i += 1 below land on it again. Example: with [a, x, x, b] and x
                    ' removed, i goes 1 to 0 to 1, so the second x, now at index 1, is removed
                    ' too.
                    i -= 1
                End If
            Else
                If myappscurrentpath = myappsappspath(i) Then
                    myappsappspath.RemoveAt(i)
                    i -= 1
                End If
            End If
            i += 1
        Loop While i < myappsappspath.Count
        ' cleanup process
        i = 0
        ' Every file directly inside Apps, meaning apps.txt and each folder file, is emptied but
        ' kept, so a folder whose entries are all gone still exists. GetFiles is not recursive, so
        ' the files under Apps\Modif stay as they are.
        For Each val As String In IO.Directory.GetFiles(appData & "Apps\")
            Dim removeapps As New IO.StreamWriter(val)
            removeapps.Write("")
            removeapps.Close()
        Next
        ' Each remaining non-empty entry is appended back to its file: folder*path entries go to
        ' <folder>.txt with only the path, and plain paths go to apps.txt. Within each file the
        ' order follows myappsappspath.
        Do While i < myappsappspath.Count
            If Not myappsappspath(i) = "" Then
                Dim onlyat As Boolean
                ' This local hides the targetfolder field inside the loop. It holds a folder name,
                ' not a grid.
                Dim targetfolder As String
                ' InStr returns the 1-based position of the first *, or 0 if there is none.
                ' Converting it to Boolean makes any nonzero position True.
                onlyat = InStr(myappsappspath(i), "*")
                If onlyat Then
                    targetfolder = retrievefolder(myappsappspath(i))
                    Dim apps As New IO.StreamWriter(appData & "Apps\" & targetfolder & ".txt", True)
                    apps.WriteLine(retrieveappfromfolder(myappsappspath(i)))
                    apps.Close()
                Else
                    Dim apps As New IO.StreamWriter(appData & "Apps\apps.txt", True)
                    apps.WriteLine(myappsappspath(i))
                    apps.Close()
                End If
            End If
            i += 1
        Loop
        ' reload appslist with delete selected items
        loadmyapps()
    End Sub

    ''' <summary>
    ''' Returns the text after the last * by dropping one leading character at a time until no *
    ''' remains. Example: "Games*C:\a.exe" loses G, a, m, e, s and * and returns "C:\a.exe". The
    ''' body runs before the test, so at least one character is always dropped; both callers pass
    ''' only entries that contain *.
    ''' </summary>
    Function retrieveappfromfolder(ByVal path As String) As String
        Dim newline As String = path
        Dim count As Integer
        Do
            newline = Mid(newline, 2)
            count = InStr(newline, "*")
        Loop While Not count = 0
        Return newline
    End Function

    ''' <summary>
    ''' Returns the text before the last *. count2 counts the dropped characters, so when the loop
    ''' stops it equals the position of the last *, and one less is the folder name's length.
    ''' Example: "Games*C:\a.exe" stops after 6 drops, count2 becomes 5, and Left returns "Games".
    ''' </summary>
    Function retrievefolder(ByVal path As String) As String
        Dim newline As String = path
        Dim count, count2 As Integer
        count = 0
        count2 = 0
        Do
            newline = Mid(newline, 2)
            count2 += 1
            count = InStr(newline, "*")
        Loop While Not count = 0
        count2 -= 1
        newline = Strings.Left(path, count2)
        Return newline
    End Function

    ''' <summary>
    ''' myappspicpath and myappscustompic are parallel lists in which index n of each holds one
    ''' app's path and its picture. Every pair whose path matches the right-clicked app is removed
    ''' from both lists.
    ''' </summary>
    Private Sub myappsitemdefaultpic_Click(sender As Object, e As RoutedEventArgs)
        Dim count As Integer = 0
        Dim comparetext As String
        ' check if there is a custom pic
        Do While count < myappspicpath.Count
            comparetext = myappspicpath(count)
            If comparetext = myappscurrentpath Then
                myappscustompic.RemoveAt(count)
                myappspicpath.RemoveAt(count)
                ' After a removal the scan restarts at index 0, so the pair that shifted into the
                ' removed slot is checked as well.
                count = 0
            Else
                count += 1
            End If
        Loop
        ' writing and cleanup process
        Dim picwriter As New IO.StreamWriter(appData & "Apps\Modif\picture.txt")
        ' The writer above was opened without append, so picture.txt is emptied first. The
        ' remaining pairs are then written back as a path line followed by a picture line, in list
        ' order. Copied image files in Apps\Modif are not deleted.
        Dim writerc As Integer = 0
        Do While writerc < myappspicpath.Count
            picwriter.WriteLine(myappspicpath(writerc))
            picwriter.WriteLine(myappscustompic(writerc))
            writerc += 1
        Loop
        picwriter.Close()
        loadmyapps()
    End Sub

    ' =========================================================================
    ' ARROW CTRL
    ' =========================================================================

    Private Sub myappsdownarrow_MouseDown(sender As Image, e As MouseButtonEventArgs)
        ' Scrolls down by one 72-pixel row. The top-level list and an open folder keep separate
        ' counters, myappstopnow and myappsfoldertopnow, each 0 at the top and falling to minus
        ' its total. Whether a folder is open decides which counter moves.
        If myappscurrentfolder = "" Then
            Dim targetmargin As Thickness
            targetmargin = myappslistgrid.Margin
            ' Example: with myappstoptotal 2 the counter steps 0, -1, -2. At -2 the down arrow
            ' collapses, and further clicks leave the counter where it is.
            If myappstopnow > -myappstoptotal Then
                myappstopnow -= 1
                myappsdownarrow.Visibility = Windows.Visibility.Visible
                If myappstopnow <= -myappstoptotal Then
                    myappsdownarrow.Visibility = Windows.Visibility.Collapsed
                End If
            Else
                myappsdownarrow.Visibility = Windows.Visibility.Collapsed
            End If
            ' The up arrow shows whenever the list is scrolled at all.
            If myappstopnow < 0 Then
                myappsuparrow.Visibility = Windows.Visibility.Visible
            Else
                myappsuparrow.Visibility = Windows.Visibility.Collapsed
            End If
            Dim marginanimation As New ThicknessAnimation()
            marginanimation.From = myappslistgrid.Margin
            ' The target top margin is the counter times 72, so -2 moves the list up 144 pixels
            ' inside the clipped core grid. Left is kept from the current margin.
            marginanimation.To = New Thickness(targetmargin.Left, myappstopnow * 72, 0, 0)
            marginanimation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            myappslistgrid.BeginAnimation(Grid.MarginProperty, marginanimation)
        Else
            Dim targetmargin As Thickness
            targetmargin = targetfolder.Margin
            ' Same steps for the open folder's grid, bounded by myappsfoldertoptotal, which
            ' myfolderlist_MouseDown sets when the folder opens.
            If myappsfoldertopnow > -myappsfoldertoptotal Then
                myappsfoldertopnow -= 1
                myappsdownarrow.Visibility = Windows.Visibility.Visible
                If myappsfoldertopnow <= -myappsfoldertoptotal Then
                    myappsdownarrow.Visibility = Windows.Visibility.Collapsed
                End If
            Else
                myappsdownarrow.Visibility = Windows.Visibility.Collapsed
            End If
            If myappsfoldertopnow < 0 Then
                myappsuparrow.Visibility = Windows.Visibility.Visible
            Else
                myappsuparrow.Visibility = Windows.Visibility.Collapsed
            End If
            Dim marginanimation As New ThicknessAnimation()
            marginanimation.From = targetfolder.Margin
            marginanimation.To = New Thickness(targetmargin.Left, myappsfoldertopnow * 72, 0, 0)
            marginanimation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            targetfolder.BeginAnimation(Grid.MarginProperty, marginanimation)
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the down arrow: each click adds one row back until the counter reaches 0, where
    ''' the up arrow collapses.
    ''' </summary>
    Private Sub myappsuparrow_MouseDown(sender As Image, e As MouseButtonEventArgs)
        If myappscurrentfolder = "" Then
            Dim targetmargin As Thickness
            targetmargin = myappslistgrid.Margin
            If myappstopnow < 0 Then
                myappstopnow += 1
                myappsuparrow.Visibility = Windows.Visibility.Visible
                If myappstopnow >= 0 Then
                    myappsuparrow.Visibility = Windows.Visibility.Collapsed
                End If
            Else
                myappsuparrow.Visibility = Windows.Visibility.Collapsed
            End If
            ' The down arrow shows again as soon as the counter is above minus the total, for
            ' example at -1 when the total is 2.
            If myappstopnow > -myappstoptotal Then
                myappsdownarrow.Visibility = Windows.Visibility.Visible
            Else
                myappsdownarrow.Visibility = Windows.Visibility.Collapsed
            End If
            Dim marginanimation As New ThicknessAnimation()
            marginanimation.From = myappslistgrid.Margin
            marginanimation.To = New Thickness(targetmargin.Left, myappstopnow * 72, 0, 0)
            marginanimation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            myappslistgrid.BeginAnimation(Grid.MarginProperty, marginanimation)
        Else
            ' Open-folder branch: same bounds using myappsfoldertopnow and myappsfoldertoptotal,
            ' and it animates targetfolder instead of the list.
            Dim targetmargin As Thickness
            targetmargin = targetfolder.Margin
            If myappsfoldertopnow < 0 Then
                myappsfoldertopnow += 1
                myappsuparrow.Visibility = Windows.Visibility.Visible
                If myappsfoldertopnow >= 0 Then
                    myappsuparrow.Visibility = Windows.Visibility.Collapsed
                End If
            Else
                myappsuparrow.Visibility = Windows.Visibility.Collapsed
            End If
            If myappsfoldertopnow > -myappsfoldertoptotal Then
                myappsdownarrow.Visibility = Windows.Visibility.Visible
            Else
                myappsdownarrow.Visibility = Windows.Visibility.Collapsed
            End If
            Dim marginanimation As New ThicknessAnimation()
            marginanimation.From = targetfolder.Margin
            marginanimation.To = New Thickness(targetmargin.Left, myappsfoldertopnow * 72, 0, 0)
            marginanimation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            targetfolder.BeginAnimation(Grid.MarginProperty, marginanimation)
        End If

    End Sub

    ''' <summary>
    ''' Only a Yes answer to the confirmation deletes anything. No leaves everything as it is.
    ''' </summary>
    Private Sub myappsclearall_MouseDown(sender As Image, e As MouseButtonEventArgs)
        Dim confirmation As MsgBoxResult
        If languages = "indonesia" Then
            confirmation = MsgBox("Apakah anda ingin menghapus seluruh file dan folder dari Menu Aplikasi ?", MsgBoxStyle.YesNo, "Menghapus Semua")
        Else
            confirmation = MsgBox("Do you really intend to remove all shortcut(s) and folder(s) from Application Menu ?", MsgBoxStyle.YesNo, "Delete All Application")
        End If
        If confirmation = vbYes Then
            Try
                ' The whole Apps tree is deleted, including Apps\Modif, so renames and custom
                ' pictures are lost as well. Apps, Apps\Modif and Apps\Modif\Folder are then
                ' recreated so later writers can append to them.
                IO.Directory.Delete(appData & "Apps", True)
                IO.Directory.CreateDirectory(appData & "Apps\Modif\Folder")
                loadmyapps()
            Catch ex As Exception
                ' A failure in the delete, the recreation or the reload shows an error box in the
                ' current language. The list is not reloaded on this path.
                If languages = "indonesia" Then
                    MsgBox("Terjadi sebuah kesalahan dalam penghapusan. Coba lagi atau laporkan pada Fentenor.", MsgBoxStyle.Critical, "Kesalahan Penghapusan")
                Else
                    MsgBox("An error occured during process. Try again later or send report to Fentenor", MsgBoxStyle.Critical, "Error Delete")
                End If
            End Try

        End If
    End Sub

    ' =========================================================================
    ' GRID CTRL
    ' =========================================================================

    Private Sub myappsgrid_DragEnter(sender As Object, e As DragEventArgs)
        ' Only drags that carry files are marked Copy. The Drop handler reads the data as file
        ' paths.
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            e.Effects = DragDropEffects.Copy
        End If
    End Sub

    Private Sub myappsgrid_Drop(sender As Object, e As DragEventArgs)
        ' Each dropped path is appended as its own line to apps.txt, so drops go to the top-level
        ' list even while a folder is open. FileDrop also lists dropped directories, and they are
        ' stored the same way.
        Dim files() As String = e.Data.GetData(DataFormats.FileDrop)
        For Each file As String In files
            Dim writer As New IO.StreamWriter(appData & "Apps\apps.txt", True)
            writer.WriteLine(file)
            writer.Close()
        Next

        loadmyapps()
    End Sub

    ' =========================================================================
    ' ADD SECTION
    ' =========================================================================


    Private Sub myappsaddfile_MouseDown(sender As Image, e As MouseButtonEventArgs)
        ' Appends each chosen file to the list on screen: apps.txt at the top level, or
        ' Apps\<myappscurrentfolder>, the open folder's file named by its Tag.
        Dim dialog As New Microsoft.Win32.OpenFileDialog()
        dialog.Multiselect = True
        If dialog.ShowDialog() = True Then
            If myappscurrentfolder = "" Then
                For Each file As String In dialog.FileNames
                    Dim writer As New IO.StreamWriter(appData & "Apps\apps.txt", True)
                    writer.WriteLine(file)
                    writer.Close()
                Next
            Else
                For Each file As String In dialog.FileNames
                    Dim writer As New IO.StreamWriter(appData & "Apps\" & myappscurrentfolder, True)
                    writer.WriteLine(file)
                    writer.Close()
                Next
            End If
            ' Cancelling the dialog skips the reload as well as the writes.
            loadmyapps()
        End If
    End Sub

    ''' <summary>
    ''' A folder is a &lt;name&gt;.txt file in Apps. It starts empty, and entries added while it is
    ''' open go into it.
    ''' </summary>
    Private Sub myappsaddfolder_MouseDown(sender As Image, e As MouseButtonEventArgs)

        Dim foldername As String
        If languages = "indonesia" Then
            foldername = InputBox("Masukan nama folder", "Membuat Folder", "")
        Else
            foldername = InputBox("Enter your foldername", "Create Folder", "")
        End If
        If Not foldername = "" Then
            Dim folderfile As IO.FileStream
            ' File.Create truncates an existing file, so entering the name of an existing folder
            ' empties that folder's entries.
            folderfile = IO.File.Create(appData & "Apps\" & foldername & ".txt")
            folderfile.Close()
            loadmyapps()
        Else
            ' A blank or cancelled name creates no file and shows a warning in the current
            ' language.
            If languages = "indonesia" Then
                MsgBox("Nama folder tidak boleh kosong", MsgBoxStyle.Exclamation, "Masalah Dalam Pembuatan Folder")
            Else
                MsgBox("Folder name cannot be empty", MsgBoxStyle.Exclamation, "Error Creating Folder")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Leaves the open folder. Clearing myappscurrentfolder makes the arrows and Add File act on
    ''' the top-level list again. Arrow visibility is restored from myappstopnow, whose top-level
    ''' scroll position was kept while the folder was open.
    ''' </summary>
    Private Sub myappsbackfolder_MouseDown(sender As Image, e As MouseButtonEventArgs)
        myappscurrentfolder = ""
        If Not myappstopnow <= -myappstoptotal Then
            myappsdownarrow.Visibility = Windows.Visibility.Visible
        End If
        If Not myappstopnow >= 0 Then
            myappsuparrow.Visibility = Windows.Visibility.Visible
        End If
        myappsbackfolder.Visibility = Windows.Visibility.Collapsed
        myappsbackfolderlabel.Visibility = Windows.Visibility.Collapsed
        myappsaddfolder.Visibility = Windows.Visibility.Visible
        myappsaddfolderlabel.Visibility = Windows.Visibility.Visible
        ' The folder grid shrinks to 5 by 5 and fades from 0.8 to 0, the reverse of the opening
        ' animation in myfolderlist_MouseDown. Its Visibility is left as it is.
        Dim lheight As New DoubleAnimation()
        lheight.To = 5
        lheight.From = myappslistgrid.Height
        lheight.Duration = New Duration(TimeSpan.FromSeconds(0.7))
        targetfolder.BeginAnimation(Grid.HeightProperty, lheight)
        Dim lwidth As New DoubleAnimation()
        lwidth.To = 5
        lwidth.From = myappslistgrid.Width
        lwidth.Duration = New Duration(TimeSpan.FromSeconds(0.5))
        targetfolder.BeginAnimation(Grid.WidthProperty, lwidth)
        Dim folderanimation As New DoubleAnimation()
        folderanimation.From = 0.8
        folderanimation.To = 0
        folderanimation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
        targetfolder.BeginAnimation(Grid.OpacityProperty, folderanimation)
    End Sub

    ' =========================================================================
    ' MOUSE EVENT FOR LISTGRID
    ' =========================================================================

    Private Sub myfolderlist_MouseDown(sender As Image, e As MouseButtonEventArgs)
        ' The Tag is an index shared by myappsfoldergrid, myappsfolderalltotal and
        ' myappsfolderheight. targetfolder is set before the button check, so the context menu
        ' acts on the clicked folder.
        targetfolder = myappsfoldergrid(sender.Tag)
        ' A left press opens the folder. Any other button builds the folder context menu instead.
        If e.LeftButton = MouseButtonState.Pressed Then
            ' Each opening starts the folder at the top. Its scroll limit and content height come
            ' from the per-folder arrays at the Tag index.
            myappsfoldertopnow = 0
            myappsfoldertoptotal = myappsfolderalltotal(sender.Tag)
            Dim listheight As Integer = myappsfolderheight(sender.Tag)
            myappsuparrow.Visibility = Windows.Visibility.Collapsed
            ' The down arrow shows only when the folder has rows beyond the visible area.
            If myappsfoldertoptotal > 0 Then
                myappsdownarrow.Visibility = Windows.Visibility.Visible
            Else
                myappsdownarrow.Visibility = Windows.Visibility.Collapsed
            End If
            targetfolder.Visibility = Windows.Visibility.Visible
            ' myappscurrentfolder takes the grid's Tag. The Add File and arrow handlers use it to
            ' act on this folder.
            myappscurrentfolder = targetfolder.Tag
            myappsbackfolder.Visibility = Windows.Visibility.Visible
            myappsbackfolderlabel.Visibility = Windows.Visibility.Visible
            myappsaddfolder.Visibility = Windows.Visibility.Collapsed
            myappsaddfolderlabel.Visibility = Windows.Visibility.Collapsed
            ' Setting the Z index to the list grid's child count draws this folder above any
            ' sibling with a lower Z index while it is open.
            Panel.SetZIndex(targetfolder, myappslistgrid.Children.Count)
            Dim lheight As New DoubleAnimation()
            lheight.From = 5
            ' The grid grows from 5 to the folder's content height plus 140 over 0.7 s and to the
            ' list's width over 0.5 s. Its top margin animates to 0, so it covers the list from
            ' the first row.
            lheight.To = listheight + 140
            lheight.Duration = New Duration(TimeSpan.FromSeconds(0.7))
            targetfolder.BeginAnimation(Grid.HeightProperty, lheight)
            Dim lwidth As New DoubleAnimation()
            lwidth.From = 5
            lwidth.To = myappslistgrid.Width
            lwidth.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            targetfolder.BeginAnimation(Grid.WidthProperty, lwidth)
            Dim folderanimation As New DoubleAnimation()
            folderanimation.From = 0
            folderanimation.To = 0.8
            folderanimation.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            targetfolder.BeginAnimation(Grid.OpacityProperty, folderanimation)
            Dim toppos As New ThicknessAnimation()
            toppos.From = targetfolder.Margin
            toppos.To = New Thickness(targetfolder.Margin.Left, 0, 0, 0)
            toppos.Duration = New Duration(TimeSpan.FromSeconds(0.5))
            targetfolder.BeginAnimation(Grid.MarginProperty, toppos)
        Else
            createmyappsfoldercontextmenu()
        End If

    End Sub

    ' =========================================================================
    ' MOUSE EVENT FOR ITEM LIST
    ' =========================================================================

    Private Sub myappslist_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' A left press starts the item's Tag, its stored path, through Process.Start. A failure to
        ' start is ignored.
        If e.LeftButton = MouseButtonState.Pressed Then
            Try
                Call Process.Start(sender.tag)
            Catch ex As Exception

            End Try
            ' With isautoclose set, closewindow is called even when the start failed.
            If isautoclose Then
                closewindow("null")
            End If
        Else
            ' Other buttons store the path in myappscurrentpath before the menu is rebuilt, so
            ' Rename, Change Picture, Default Picture and Delete act on this item.
            myappscurrentpath = sender.tag
            createmyappsitemcontextmenu()
        End If
    End Sub

    ''' <summary>
    ''' Builds the applications panel: a 400-wide window whose myappsgrid holds the scrolling list
    ''' that loadmyapps fills, the up and down arrows, and a row of buttons below with their
    ''' captions. Files dropped anywhere on the grid are added to the list.
    ''' </summary>
    Public Sub createmyapps()
        ' The panel takes the main window's background and starts fully transparent, with Top
        ' equal to the main window's height. WPF allows AllowsTransparency only together with
        ' WindowStyle None, which is set below.
        myapps.Background = Me.Background
        myapps.AllowsTransparency = True
        myapps.Width = 400
        myapps.Height = 290
        myapps.Top = Me.Height
        myapps.Opacity = 0
        myapps.ResizeMode = Windows.ResizeMode.NoResize
        myapps.WindowStyle = Windows.WindowStyle.None
        myapps.ShowInTaskbar = False
        myapps.Topmost = True
        myappsgrid.VerticalAlignment = Windows.VerticalAlignment.Top
        myappsgrid.HorizontalAlignment = Windows.HorizontalAlignment.Left
        myappsgrid.Width = myapps.Width
        myappsgrid.Height = myapps.Height
        myappsgrid.Margin = New Thickness(0, 0, 0, 0)
        ' A transparent brush, unlike none, lets drops on the empty parts of the grid arrive.
        myappsgrid.Background = New Media.SolidColorBrush(Media.Colors.Transparent)
        myappsgrid.AllowDrop = True
        ' The list scrolls by 72 px a row inside myappscoregrid, which shows three rows and cuts
        ' off the rest.
        myappscoregrid.VerticalAlignment = Windows.VerticalAlignment.Top
        myappscoregrid.HorizontalAlignment = Windows.HorizontalAlignment.Left
        myappscoregrid.Width = myapps.Width
        myappscoregrid.Height = 216
        myappscoregrid.Margin = New Thickness(0, 0, 0, 0)
        myappscoregrid.ClipToBounds = True
        myappslistgrid.VerticalAlignment = Windows.VerticalAlignment.Top
        myappslistgrid.HorizontalAlignment = Windows.HorizontalAlignment.Left
        myappslistgrid.Margin = New Thickness(0, 0, 0, 0)
        myappscoregrid.Children.Add(myappslistgrid)
        ' myfolderlistgrid shares the clipped core grid with the list, so an open folder is
        ' clipped to the same 216-pixel area.
        myappscoregrid.Children.Add(myfolderlistgrid)
        ' Added first, so the arrows and buttons stay above the list.
        myappsgrid.Children.Add(myappscoregrid)
        ' Pack URIs load these images from resources built into the application.
        myappsuparrow.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/uparrow.png"))
        myappsdownarrow.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/downarrow.png"))
        myappsaddfile.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/addfile.png"))
        myappsaddfolder.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/addfolder.png"))
        myappsbackfolder.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/back.png"))
        myappsclearall.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/clearall.png"))
        ' The arrows sit at the right edge of the list, one at its top and one at its bottom.
        myappsuparrow.VerticalAlignment = Windows.VerticalAlignment.Top
        myappsuparrow.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' The up arrow is placed at x 370. The down arrow goes at y 196, 20 pixels above the core
        ' grid's bottom.
        myappsuparrow.Margin = New Thickness(myapps.Width - 30, 0, 0, 0)
        myappsuparrow.Width = 20
        myappsuparrow.Height = 20
        myappsuparrow.Cursor = Cursors.Hand
        myappsdownarrow.VerticalAlignment = Windows.VerticalAlignment.Top
        myappsdownarrow.HorizontalAlignment = Windows.HorizontalAlignment.Left
        myappsdownarrow.Margin = New Thickness(myapps.Width - 30, myappscoregrid.Height - 20, 0, 0)
        myappsdownarrow.Width = 20
        myappsdownarrow.Height = 20
        myappsdownarrow.Cursor = Cursors.Hand
        ' The buttons stand 50 apart under the list, each with its caption below it. Back takes
        ' the place of Add Folder while a folder is open.
        myappsaddfile.VerticalAlignment = Windows.VerticalAlignment.Top
        myappsaddfile.HorizontalAlignment = Windows.HorizontalAlignment.Left
        ' Buttons sit at y 222 and captions at y 254 inside the 290-high window. Each caption
        ' starts 10 pixels left of its button and is 50 wide, so it is centred under the 30-wide
        ' icon.
        myappsaddfile.Margin = New Thickness(20, myappscoregrid.Height + 6, 0, 0)
        myappsaddfile.Width = 30
        myappsaddfile.Height = 30
        myappsaddfile.Cursor = Cursors.Hand
        myappsaddfilelabel.VerticalAlignment = Windows.VerticalAlignment.Top
        myappsaddfilelabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        myappsaddfilelabel.Margin = New Thickness(10, myappscoregrid.Height + 38, 0, 0)
        myappsaddfilelabel.Width = 50
        myappsaddfilelabel.Height = 30
        myappsaddfilelabel.FontSize = 9
        myappsaddfilelabel.FontWeight = FontWeights.Bold
        myappsaddfilelabel.TextAlignment = TextAlignment.Center
        myappsaddfolder.VerticalAlignment = Windows.VerticalAlignment.Top
        myappsaddfolder.HorizontalAlignment = Windows.HorizontalAlignment.Left
        myappsaddfolder.Margin = New Thickness(70, myappscoregrid.Height + 6, 0, 0)
        myappsaddfolder.Width = 30
        myappsaddfolder.Height = 30
        myappsaddfolder.Cursor = Cursors.Hand
        myappsaddfolderlabel.VerticalAlignment = Windows.VerticalAlignment.Top
        myappsaddfolderlabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        myappsaddfolderlabel.Margin = New Thickness(60, myappscoregrid.Height + 38, 0, 0)
        myappsaddfolderlabel.Width = 50
        myappsaddfolderlabel.Height = 30
        myappsaddfolderlabel.FontSize = 9
        myappsaddfolderlabel.FontWeight = FontWeights.Bold
        myappsaddfolderlabel.TextAlignment = TextAlignment.Center
        myappsbackfolder.VerticalAlignment = Windows.VerticalAlignment.Top
        myappsbackfolder.HorizontalAlignment = Windows.HorizontalAlignment.Left
        myappsbackfolder.Margin = New Thickness(70, myappscoregrid.Height + 6, 0, 0)
        myappsbackfolder.Width = 30
        myappsbackfolder.Height = 30
        myappsbackfolder.Cursor = Cursors.Hand
        myappsbackfolderlabel.VerticalAlignment = Windows.VerticalAlignment.Top
        myappsbackfolderlabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        myappsbackfolderlabel.Margin = New Thickness(60, myappscoregrid.Height + 38, 0, 0)
        myappsbackfolderlabel.Width = 50
        myappsbackfolderlabel.Height = 30
        myappsbackfolderlabel.FontSize = 9
        myappsbackfolderlabel.FontWeight = FontWeights.Bold
        myappsbackfolderlabel.TextAlignment = TextAlignment.Center
        myappsclearall.VerticalAlignment = Windows.VerticalAlignment.Top
        myappsclearall.HorizontalAlignment = Windows.HorizontalAlignment.Left
        myappsclearall.Margin = New Thickness(120, myappscoregrid.Height + 6, 0, 0)
        myappsclearall.Width = 30
        myappsclearall.Height = 30
        myappsclearall.Cursor = Cursors.Hand
        myappsclearalllabel.VerticalAlignment = Windows.VerticalAlignment.Top
        myappsclearalllabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
        myappsclearalllabel.Margin = New Thickness(110, myappscoregrid.Height + 38, 0, 0)
        myappsclearalllabel.Width = 50
        myappsclearalllabel.Height = 30
        myappsclearalllabel.FontSize = 9
        myappsclearalllabel.FontWeight = FontWeights.Bold
        myappsclearalllabel.TextAlignment = TextAlignment.Center
        myappsgrid.Children.Add(myappsuparrow)
        myappsgrid.Children.Add(myappsdownarrow)
        myappsgrid.Children.Add(myappsaddfile)
        myappsgrid.Children.Add(myappsaddfilelabel)
        myappsgrid.Children.Add(myappsaddfolder)
        myappsgrid.Children.Add(myappsaddfolderlabel)
        myappsgrid.Children.Add(myappsbackfolder)
        myappsgrid.Children.Add(myappsbackfolderlabel)
        myappsgrid.Children.Add(myappsclearall)
        myappsgrid.Children.Add(myappsclearalllabel)
        myapps.Content = myappsgrid
        ' The arrows and buttons are Images, so they respond to MouseDown rather than Click.
        AddHandler myappsaddfile.MouseDown, AddressOf myappsaddfile_MouseDown
        AddHandler myappsaddfolder.MouseDown, AddressOf myappsaddfolder_MouseDown
        AddHandler myappsbackfolder.MouseDown, AddressOf myappsbackfolder_MouseDown
        AddHandler myappsclearall.MouseDown, AddressOf myappsclearall_MouseDown
        AddHandler myappsuparrow.MouseDown, AddressOf myappsuparrow_MouseDown
        AddHandler myappsdownarrow.MouseDown, AddressOf myappsdownarrow_MouseDown
        AddHandler myappsgrid.DragEnter, AddressOf myappsgrid_DragEnter
        AddHandler myappsgrid.Drop, AddressOf myappsgrid_Drop
    End Sub

    ''' <summary>
    ''' Fills the menu that loadmyapps gives every app icon. A right click on an icon builds it
    ''' again, so it always shows the current language.
    ''' </summary>
    Public Sub createmyappsitemcontextmenu()
        ' New MenuItems are created on each call and the handlers are attached to them.
        ' Items.Clear then removes the previous set from the shared menu, so the menu never holds
        ' more than these four items.
        Dim myappsitemrename As New MenuItem
        Dim myappsitemchangepic As New MenuItem
        Dim myappsitemdefaultpic As New MenuItem
        Dim myappsitemdelete As New MenuItem
        If languages = "indonesia" Then
            myappsitemrename.Header = "Ubah Nama"
            myappsitemchangepic.Header = "Ubah Gambar"
            myappsitemdefaultpic.Header = "Gambar Bawaan"
            myappsitemdelete.Header = "Hapus"
        Else
            myappsitemrename.Header = "Rename"
            myappsitemchangepic.Header = "Change Picture"
            myappsitemdefaultpic.Header = "Default Picture"
            myappsitemdelete.Header = "Delete"
        End If
        AddHandler myappsitemrename.Click, AddressOf myappsitemrename_Click
        AddHandler myappsitemchangepic.Click, AddressOf myappsitemchangepic_Click
        AddHandler myappsitemdefaultpic.Click, AddressOf myappsitemdefaultpic_Click
        AddHandler myappsitemdelete.Click, AddressOf myappsitemdelete_Click
        myappsitemcontextmenu.Items.Clear()
        myappsitemcontextmenu.Items.Add(myappsitemrename)
        myappsitemcontextmenu.Items.Add(myappsitemchangepic)
        myappsitemcontextmenu.Items.Add(myappsitemdefaultpic)
        myappsitemcontextmenu.Items.Add(myappsitemdelete)
    End Sub

    ''' <summary>
    ''' Fills the menu that loadmyapps gives every folder icon, built again on each right click
    ''' like the app menu. Its items act on targetfolder.
    ''' </summary>
    Public Sub createmyappsfoldercontextmenu()
        ' As with the item menu, new items replace the old ones on each call. Default Picture and
        ' Delete run myappsfolderdefaultpic_Click and myappsfolderdelete_Click, which act on
        ' targetfolder's Tag.
        Dim myappsfolderrename As New MenuItem
        Dim myappsfolderchangepicture As New MenuItem
        Dim myappsfolderdefaultpic As New MenuItem
        Dim myappsfolderdelete As New MenuItem
        If languages = "indonesia" Then
            myappsfolderrename.Header = "Ubah Nama"
            myappsfolderchangepicture.Header = "Ubah Gambar"
            myappsfolderdefaultpic.Header = "Gambar Bawaan"
            myappsfolderdelete.Header = "Hapus"
        Else
            myappsfolderrename.Header = "Rename"
            myappsfolderchangepicture.Header = "Change Picture"
            myappsfolderdefaultpic.Header = "Default Picture"
            myappsfolderdelete.Header = "Delete"
        End If
        AddHandler myappsfolderrename.Click, AddressOf myappsfolderrename_Click
        AddHandler myappsfolderchangepicture.Click, AddressOf myappsfolderchangepicture_Click
        AddHandler myappsfolderdefaultpic.Click, AddressOf myappsfolderdefaultpic_Click
        AddHandler myappsfolderdelete.Click, AddressOf myappsfolderdelete_Click
        myappsfoldercontextmenu.Items.Clear()
        myappsfoldercontextmenu.Items.Add(myappsfolderrename)
        myappsfoldercontextmenu.Items.Add(myappsfolderchangepicture)
        myappsfoldercontextmenu.Items.Add(myappsfolderdefaultpic)
        myappsfoldercontextmenu.Items.Add(myappsfolderdelete)
    End Sub

End Class
