' Builds the apps panel from text files in appData's Apps directory. Every file there other than
' apps.txt is treated as a folder whose lines are app paths, and apps.txt lists the loose apps.
' loadmyapps rebuilds everything from disk: it clears the shared lists, reads the rename.txt and
' picture.txt override pairs, and lays out one hidden item grid plus one icon per folder. It then
' adds the loose apps in the same 60 by 70 px flowing layout and sets theme colours and arrow
' visibility. The folder context-menu handlers change files on disk and then call loadmyapps, so
' the panel and its index-aligned lists are rebuilt together.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports Microsoft.Win32

Partial Public Class MainWindow
    Inherits System.Windows.Window

    'Myapps

    Public Sub loadmyapps()
        ' Every shared list and counter is reset first because the loops below only append;
        ' without this a second load would duplicate entries, and the indexes stored in folder
        ' icon Tags would point at the wrong grid.
        myappstoptotal = 0
        myappsfoldertoptotal = 0
        myappslistgrid.Children.Clear()
        myappsappspath.Clear()
        myappsfolderheight.Clear()
        myappsfolderpath.Clear()
        myappspath.Clear()
        myappscustomname.Clear()
        myappscustompic.Clear()
        myappspicpath.Clear()
        myappsfoldergrid.Clear()
        myappsfolderalltotal.Clear()

        ' Layout restarts at the top-left cell (10,10) in a one-row grid 80 px high that grows 70
        ' px per wrap. A reload always returns to the top-level view: no current folder, back
        ' button hidden, add-folder button shown.
        myappstop = 10
        myappsleft = 10
        myappslistgrid.Height = 80
        myappslistgrid.Width = myapps.Width
        myappscurrentfolder = ""

        myappsbackfolder.Visibility = Windows.Visibility.Hidden
        myappsbackfolderlabel.Visibility = Windows.Visibility.Hidden
        myappsaddfolder.Visibility = Windows.Visibility.Visible
        myappsaddfolderlabel.Visibility = Windows.Visibility.Visible

        ' rename.txt is read in pairs. The first line of each pair goes to myappspath and the
        ' second to myappscustomname, so index i in one list belongs with index i in the other.
        If File.Exists(appData + "Apps\Modif\rename.txt") Then
            Dim sr As New StreamReader(appData + "Apps\Modif\rename.txt", True)
            Dim line As String
            ' Each pass reads two lines, and only the second read ends the loop. A Nothing string
            ' equals "" in VB, so blank lines and end of file are skipped, not stored. Example:
            ' lines A, Bob, C, Carl give myappspath {A, C} and myappscustomname {Bob, Carl}.
            Do
                line = sr.ReadLine
                If Not line = "" Then
                    myappspath.Add(line)
                End If

                line = sr.ReadLine
                If Not line = "" Then
                    myappscustomname.Add(line)
                End If
            Loop Until line Is Nothing
            sr.Close()
        End If
        ' picture.txt uses the same pairing: an app path, then an absolute picture location. They
        ' are stored at matching indexes in myappspicpath and myappscustompic.
        If File.Exists(appData + "Apps\Modif\picture.txt") Then
            Dim sr As New StreamReader(appData + "Apps\Modif\picture.txt", True)
            Dim line As String
            Do
                line = sr.ReadLine
                If Not line = "" Then
                    myappspicpath.Add(line)
                End If

                line = sr.ReadLine
                If Not line = "" Then
                    myappscustompic.Add(line)
                End If
            Loop Until line Is Nothing
            sr.Close()
        End If


        ' First pass: every file directly in Apps except apps.txt becomes a folder, and its lines
        ' become the apps inside it. GetFiles lists files only, so the Modif subdirectory is not
        ' read here.
        For Each appfile As String In Directory.GetFiles(appData + "Apps\")
            If Not getfilename(appfile) = "apps.txt" Then
                Dim itemstop As Integer = 10
                Dim itemsleft As Integer = 10
                ' Each folder gets its own grid with coordinates local to that grid, starting one
                ' row (80 px) high. The grid's Tag keeps the folder's file name with its
                ' extension.
                Dim itemsgrid As New Grid
                itemsgrid.VerticalAlignment = Windows.VerticalAlignment.Top
                itemsgrid.HorizontalAlignment = Windows.HorizontalAlignment.Left
                itemsgrid.Height = 80
                itemsgrid.Width = myappsgrid.Width
                itemsgrid.Margin = New Thickness(0, 0, 0, 0)
                itemsgrid.Background = New SolidColorBrush(Colors.White)
                itemsgrid.Opacity = 0.8
                itemsgrid.Tag = getfilename(appfile)


                ' Folder file names are added in enumeration order, the same order in which their
                ' grids are added below.
                myappsfolderpath.Add(getfilename(appfile))

                Dim streader As New StreamReader(appfile, True)
                Dim line As String
                ' coltotal counts rows beyond the first. In a 400 px wide grid, 13 items fill rows
                ' of 6, 6 and 1, so it wraps twice and stores 2.
                Dim coltotal As Integer = 0
                Do
                    line = streader.ReadLine
                    ' Wrap test runs before placing an item, so an item never starts past Width -
                    ' 60. With Width 400, items sit at left 10, 70 and so on up to 310, which
                    ' gives six per row. Each wrap adds a 70 px row and counts one more row in
                    ' coltotal; a blank line or the end of the file places nothing and wraps nothing.
                    If itemsleft > itemsgrid.Width - 60 AndAlso Not line = "" Then
                        itemsleft = 10
                        itemstop = itemstop + 70
                        itemsgrid.Height = itemsgrid.Height + 70
                        coltotal = coltotal + 1
                    End If
                    If Not line = "" Then
                        ' Folder items are recorded as the folder name without extension, an
                        ' asterisk, then the app path. Loose apps are added bare in the second
                        ' pass, so both kinds share one list but stay distinguishable.
                        myappsappspath.Add(getfilenamewithoutextension(appfile) + "*" + line)
                        Dim itemspic As New Image
                        Dim itemslabel As New TextBlock
                        itemsgrid.Children.Add(itemspic)
                        itemsgrid.Children.Add(itemslabel)
                        itemspic.HorizontalAlignment = Windows.HorizontalAlignment.Left
                        itemspic.VerticalAlignment = Windows.VerticalAlignment.Top
                        itemslabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
                        itemslabel.VerticalAlignment = Windows.VerticalAlignment.Top
                        ' The 30 px picture sits 10 px into the 60 px cell, so it is centred over
                        ' the 50 px label placed 35 px lower: both centres fall at itemsleft + 25.
                        itemspic.Margin = New Thickness(itemsleft + 10, itemstop, 0, 0)
                        itemspic.Width = 30
                        itemspic.Height = 30
                        itemspic.Stretch = Stretch.Fill
                        itemspic.Source = geticon(line)
                        If File.Exists(appData + "Apps\Modif\picture.txt") Then
                            If myappspicpath.Count > 0 Then
                                Try
                                    Dim i As Integer = 0
                                    Do
                                        ' The scan does not stop at a match, so when a path
                                        ' appears several times in picture.txt the last entry
                                        ' wins. Any exception, such as a relative or malformed URI
                                        ' or a picture list shorter than the path list, falls back
                                        ' to geticon even if an earlier entry matched.
                                        If myappspicpath(i) = line Then
                                            itemspic.Source = New BitmapImage(New Uri(myappscustompic(i), UriKind.Absolute))
                                        End If
                                        i += 1
                                    Loop Until i >= myappspicpath.Count
                                Catch ex As Exception
                                    itemspic.Source = geticon(line)
                                End Try
                            Else
                                itemspic.Source = geticon(line)
                            End If
                        Else
                            itemspic.Source = geticon(line)
                        End If
                        itemspic.Cursor = Cursors.Hand
                        itemslabel.Cursor = Cursors.Hand
                        itemslabel.Margin = New Thickness(itemsleft, itemstop + 35, 0, 0)
                        itemslabel.Width = 50
                        itemslabel.Height = 25
                        itemslabel.Text = getfilenamewithoutextension(line)
                        If File.Exists(appData + "Apps\Modif\rename.txt") Then
                            If myappspath.Count > 0 Then
                                Try
                                    Dim i As Integer = 0
                                    Do
                                        ' Names follow the same rule: the last matching rename.txt
                                        ' entry wins, and any exception puts back the file name
                                        ' without extension.
                                        If myappspath(i) = line Then
                                            itemslabel.Text = myappscustomname(i)
                                        End If
                                        i += 1
                                    Loop Until i >= myappspath.Count
                                Catch ex As Exception
                                    itemslabel.Text = getfilenamewithoutextension(line)
                                End Try
                            Else
                                itemslabel.Text = getfilenamewithoutextension(line)
                            End If
                        Else
                            itemslabel.Text = getfilenamewithoutextension(line)
                        End If
                        itemslabel.FontSize = 9
                        itemslabel.TextAlignment = TextAlignment.Center
                        itemslabel.TextWrapping = TextWrapping.Wrap
                        itemslabel.FontWeight = FontWeights.Bold

                        ' Both elements Tag the full app path, but only the picture gets the item
                        ' context menu and the MouseDown handler; the label has neither.
                        itemspic.Tag = line
                        itemslabel.Tag = line
                        itemspic.ContextMenu = myappsitemcontextmenu
                        AddHandler itemspic.MouseDown, AddressOf myappslist_MouseDown

                        ' Moving on by 60 px gives each item a 60 px cell.
                        itemsleft = itemsleft + 60
                    End If
                Loop Until line Is Nothing
                streader.Close()

                ' myappsfolderalltotal, myappsfoldergrid and myappsfolderheight are filled in the
                ' same order. One index points to the same folder in all three lists.
                myappsfolderalltotal.Add(coltotal)
                myappsfoldergrid.Add(itemsgrid)
                myappslistgrid.Children.Add(itemsgrid)

                ' Height is recorded after all wraps, so a folder with two wraps stores 80 + 140 =
                ' 220. The grid is hidden right after being added to myappslistgrid, so at the top
                ' level only its folder icon shows.
                myappsfolderheight.Add(CInt(itemsgrid.Height))
                itemsgrid.Visibility = Windows.Visibility.Hidden

                ' The main list wraps by the same rule as inside folders. Here the extra rows are
                ' counted in myappstoptotal, which the arrow checks at the end compare with the
                ' scroll position.
                If myappsleft > myappslistgrid.Width - 60 Then
                    myappsleft = 10
                    myappstop = myappstop + 70
                    myappslistgrid.Height = myappslistgrid.Height + 70
                    myappstoptotal = myappstoptotal + 1
                End If
                Dim itemspic1 As New Image
                Dim itemslabel1 As New TextBlock
                myappslistgrid.Children.Add(itemspic1)
                myappslistgrid.Children.Add(itemslabel1)
                itemspic1.HorizontalAlignment = Windows.HorizontalAlignment.Left
                itemspic1.VerticalAlignment = Windows.VerticalAlignment.Top
                itemslabel1.HorizontalAlignment = Windows.HorizontalAlignment.Left
                itemslabel1.VerticalAlignment = Windows.VerticalAlignment.Top
                itemspic1.Margin = New Thickness(myappsleft + 10, myappstop, 0, 0)
                itemspic1.Width = 30
                itemspic1.Height = 30
                itemspic1.Stretch = Stretch.Fill
                ' A file in Modif\Folder named like the folder's file holds the file name of its
                ' custom picture, resolved in that same directory. Without that file the bundled
                ' addfolder.png resource is used.
                If File.Exists(appData + "Apps\Modif\Folder\" + getfilename(appfile)) Then
                    Dim sreader As New StreamReader(appData + "Apps\Modif\Folder\" + getfilename(appfile))
                    Dim text As String = sreader.ReadToEnd
                    sreader.Close()
                    itemspic1.Source = New BitmapImage(New Uri(appData + "Apps\Modif\Folder\" + text, UriKind.Absolute))
                Else
                    itemspic1.Source = New BitmapImage(New Uri("pack://application:,,,/addfolder.png"))
                End If
                itemspic1.Cursor = Cursors.Hand
                itemslabel1.Cursor = Cursors.Hand
                itemslabel1.Margin = New Thickness(myappsleft, myappstop + 35, 0, 0)
                itemslabel1.Width = 50
                itemslabel1.Height = 25
                itemslabel1.Text = getfilenamewithoutextension(appfile)
                itemslabel1.FontSize = 9
                itemslabel1.TextAlignment = TextAlignment.Center
                itemslabel1.TextWrapping = TextWrapping.Wrap
                itemslabel1.FontWeight = FontWeights.Bold
                ' Folder icons carry an index, not a path: Count - 1 right after the Add above, so
                ' the third folder listed gets Tag 2. The same index finds its entries in
                ' myappsfolderheight and myappsfolderalltotal.
                itemspic1.Tag = myappsfoldergrid.Count - 1
                itemslabel1.Tag = myappsfoldergrid.Count - 1
                itemspic1.ContextMenu = myappsfoldercontextmenu
                AddHandler itemspic1.MouseDown, AddressOf myfolderlist_MouseDown
                myappsleft = myappsleft + 60
            End If
        Next

        ' Second pass, run after every folder is placed: loose apps from apps.txt continue the
        ' same flow. They therefore always follow the folder icons, whatever order GetFiles
        ' returned.
        For Each appfile As String In Directory.GetFiles(appData + "Apps\")
            If getfilename(appfile) = "apps.txt" Then
                Dim sr As New StreamReader(appfile, True)
                Dim line As String
                Do
                    line = sr.ReadLine
                    If Not line = "" Then
                        ' The wrap test sits inside the non-blank check, so blank lines never add
                        ' a row.
                        If myappsleft > myappslistgrid.Width - 60 Then
                            myappsleft = 10
                            myappstop = myappstop + 70
                            myappslistgrid.Height = myappslistgrid.Height + 70
                            myappstoptotal = myappstoptotal + 1
                        End If
                        ' Loose apps are stored bare, without the folder prefix used in the first
                        ' pass.
                        myappsappspath.Add(line)
                        Dim itemspic As New Image
                        Dim itemslabel As New TextBlock
                        myappslistgrid.Children.Add(itemspic)
                        myappslistgrid.Children.Add(itemslabel)
                        itemspic.HorizontalAlignment = Windows.HorizontalAlignment.Left
                        itemspic.VerticalAlignment = Windows.VerticalAlignment.Top
                        itemslabel.HorizontalAlignment = Windows.HorizontalAlignment.Left
                        itemslabel.VerticalAlignment = Windows.VerticalAlignment.Top
                        itemspic.Margin = New Thickness(myappsleft + 10, myappstop, 0, 0)
                        itemspic.Width = 30
                        itemspic.Height = 30
                        itemspic.Stretch = Stretch.Fill
                        itemspic.Source = geticon(line)
                        If File.Exists(appData + "Apps\Modif\picture.txt") Then
                            If myappspicpath.Count > 0 Then
                                Try
                                    Dim i As Integer = 0
                                    Do
                                        If myappspicpath(i) = line Then
                                            itemspic.Source = New BitmapImage(New Uri(myappscustompic(i), UriKind.Absolute))
                                        End If
                                        i += 1
                                    Loop Until i >= myappspicpath.Count
                                Catch ex As Exception
                                    itemspic.Source = geticon(line)
                                End Try
                            Else
                                itemspic.Source = geticon(line)
                            End If
                        Else
                            itemspic.Source = geticon(line)
                        End If
                        itemspic.Cursor = Cursors.Hand
                        itemslabel.Cursor = Cursors.Hand
                        itemslabel.Margin = New Thickness(myappsleft, myappstop + 35, 0, 0)
                        itemslabel.Width = 50
                        itemslabel.Height = 25
                        itemslabel.Text = getfilenamewithoutextension(line)
                        If File.Exists(appData + "Apps\Modif\rename.txt") Then
                            If myappspath.Count > 0 Then
                                Try
                                    Dim i As Integer = 0
                                    Do
                                        If myappspath(i) = line Then
                                            itemslabel.Text = myappscustomname(i)
                                        End If
                                        i += 1
                                    Loop Until i >= myappspath.Count
                                Catch ex As Exception
                                    itemslabel.Text = getfilenamewithoutextension(line)
                                End Try
                            Else
                                itemslabel.Text = getfilenamewithoutextension(line)
                            End If
                        Else
                            itemslabel.Text = getfilenamewithoutextension(line)
                        End If
                        itemslabel.FontSize = 9
                        itemslabel.TextAlignment = TextAlignment.Center
                        itemslabel.TextWrapping = TextWrapping.Wrap
                        itemslabel.FontWeight = FontWeights.Bold
                        itemspic.ContextMenu = myappsitemcontextmenu
                        itemspic.Tag = line
                        itemslabel.Tag = line
                        AddHandler itemspic.MouseDown, AddressOf myappslist_MouseDown
                        myappsleft = myappsleft + 60
                    End If
                Loop Until line Is Nothing
                sr.Close()
            End If
        Next

        ' These arrow settings are provisional; the checks after the theme colouring decide the
        ' final visibility.
        myappsuparrow.Visibility = Windows.Visibility.Hidden
        If myappstop > 0 Then
            myappsdownarrow.Visibility = Windows.Visibility.Visible
        Else
            myappsdownarrow.Visibility = Windows.Visibility.Hidden
        End If
        ' A themecolor of 0 gives black, 1 gives white, and anything else gives aqua. Foreground
        ' is set through late binding on direct TextBlock and Label children only, so labels
        ' nested inside the folder grids keep their default foreground on their white background.
        If themecolor = 0 Then
            For Each listchild In myappslistgrid.Children
                If TypeOf listchild Is TextBlock Then
                    listchild.foreground = New SolidColorBrush(Colors.Black)
                ElseIf TypeOf listchild Is Label Then
                    listchild.foreground = New SolidColorBrush(Colors.Black)
                End If
            Next
            For Each folderchild In myfolderlistgrid.Children
                If TypeOf folderchild Is TextBlock Then
                    folderchild.foreground = New SolidColorBrush(Colors.Black)
                ElseIf TypeOf folderchild Is Label Then
                    folderchild.foreground = New SolidColorBrush(Colors.Black)
                End If
            Next

        ElseIf themecolor = "1" Then
            For Each listchild In myappslistgrid.Children
                If TypeOf listchild Is TextBlock Then
                    listchild.foreground = New SolidColorBrush(Colors.White)
                ElseIf TypeOf listchild Is Label Then
                    listchild.foreground = New SolidColorBrush(Colors.White)
                End If
            Next
            For Each folderchild In myfolderlistgrid.Children
                If TypeOf folderchild Is TextBlock Then
                    folderchild.foreground = New SolidColorBrush(Colors.White)
                ElseIf TypeOf folderchild Is Label Then
                    folderchild.foreground = New SolidColorBrush(Colors.White)
                End If
            Next
        Else
            For Each listchild In myappslistgrid.Children
                If TypeOf listchild Is TextBlock Then
                    listchild.foreground = New SolidColorBrush(Colors.Aqua)
                ElseIf TypeOf listchild Is Label Then
                    listchild.foreground = New SolidColorBrush(Colors.Aqua)
                End If
            Next
            For Each folderchild In myfolderlistgrid.Children
                If TypeOf folderchild Is TextBlock Then
                    folderchild.foreground = New SolidColorBrush(Colors.Aqua)
                ElseIf TypeOf folderchild Is Label Then
                    folderchild.foreground = New SolidColorBrush(Colors.Aqua)
                End If
            Next
        End If

        ' myappstopnow is not reset here and is compared with the row count. With myappstoptotal
        ' 2, myappstopnow 0 shows only the down arrow, -1 shows both arrows, and -2 shows only the
        ' up arrow.
        If myappstopnow > 0 - myappstoptotal Then
            myappsdownarrow.Visibility = Windows.Visibility.Visible
        Else
            myappsdownarrow.Visibility = Windows.Visibility.Hidden
        End If
        If myappstopnow < 0 Then
            myappsuparrow.Visibility = Windows.Visibility.Visible
        Else
            myappsuparrow.Visibility = Windows.Visibility.Hidden
        End If
    End Sub


    Private Sub showhidedeskcom_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Toggles the window and keeps the text of the first item of context in step, so it names
        ' what the next click will do.
        If Me.Visibility = Windows.Visibility.Visible Then
            Me.Visibility = Windows.Visibility.Hidden
            context.Items.Item(0).Text = "Show Deskcom"
        Else
            Me.Visibility = Windows.Visibility.Visible
            context.Items.Item(0).Text = "Hide Deskcom"
        End If
    End Sub
    Private Sub settingsdeskcom_Click(ByVal sender As Object, ByVal e As EventArgs)
        settings.Show()
    End Sub
    Private Sub helpdeskcom_Click(ByVal sender As Object, ByVal e As EventArgs)
        help.Show()
        ' Help opens on the intro entry every time, after its window is shown.
        showhelp("intro")
    End Sub
    Private Sub aboutdeskcom_Click(ByVal sender As Object, ByVal e As EventArgs)
        about.Show()
    End Sub
    Private Sub checkupdatedeskcom_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' If the updater next to App_Path() cannot be started, its exception message is shown
        ' rather than the error leaving the handler.
        Try
            Process.Start(App_Path() & "autoupdater.exe")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub exitdeskcom_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    Private Sub myappsfolderrename_Click(sender As Object, e As RoutedEventArgs)
        Dim fname, fnewname As String
        ' Only the value indonesia switches the prompt language; any other value gets English. A
        ' cancelled InputBox returns an empty string, which skips the rename.
        If languages = "indonesia" Then
            fnewname = InputBox("Masukan nama baru untuk folder ini.", "Ubah Nama Folder")
        Else
            fnewname = InputBox("Enter new name for this folder. ", "Rename Folder")
        End If
        ' The path below is built directly from targetfolder.Tag, so that Tag must hold the
        ' folder's file name with its extension.
        fname = targetfolder.Tag
        If Not fnewname = "" Then
            ' An existing folder of the new name silently blocks the rename, so two folder files
            ' never share a name. RenameFile takes only the new name, with .txt appended, and
            ' keeps the file in the same directory.
            If Not File.Exists(appData + "Apps\" + fnewname + ".txt") Then
                Try
                    My.Computer.FileSystem.RenameFile(appData + "Apps\" + fname, fnewname + ".txt")
                    ' The picture pointer is keyed by the folder's file name, so it is renamed
                    ' too; otherwise the reload would find no pointer and show the default icon.
                    ' The picture file itself keeps its name.
                    If File.Exists(appData + "Apps\Modif\Folder\" + fname) Then
                        My.Computer.FileSystem.RenameFile(appData + "Apps\Modif\Folder\" + fname, fnewname + ".txt")
                    End If
                Catch ex As Exception
                    If languages = "indonesia" Then
                        MsgBox("Folder ini tidak dapat diubah namanya.", MsgBoxStyle.Information, "Ubah Nama Folder")
                    Else
                        MsgBox("This folder cannot be renamed.", MsgBoxStyle.Information, "Rename Folder")
                    End If
                End Try
            End If
        End If
        ' The reload runs on every path, including cancel and failure, so grids, indexes and the
        ' folder prefixes in myappsappspath are rebuilt from the files on disk.
        loadmyapps()
    End Sub

    Private Sub myappsfolderchangepicture_Click(sender As Object, e As RoutedEventArgs)
        Dim fname As String = targetfolder.Tag
        Dim MyLoadDialog As New OpenFileDialog
        ' Only PNG and JPG files are offered, which BitmapImage can load when the panel is
        ' rebuilt.
        MyLoadDialog.Filter = "PNG Files (*.png)|*.png|JPG Files (*.jpg)|*.jpg"
        If MyLoadDialog.ShowDialog = True Then
            Try
                ' The picture is copied into Modif\Folder under its own file name and overwrites a
                ' file with that name. Two folders given pictures with the same file name
                ' therefore share the latest copy.
                My.Computer.FileSystem.CopyFile(MyLoadDialog.FileName, appData + "Apps\Modif\Folder\" + getfilename(MyLoadDialog.FileName), True)
                ' Only once the picture is in, this overwrites any earlier pointer. It records only
                ' the picture's file name, which is later resolved inside Modif\Folder.
                Dim sw As New StreamWriter(appData + "Apps\Modif\Folder\" + fname)
                sw.Write(getfilename(MyLoadDialog.FileName))
                sw.Close()
            Catch ex As Exception

            End Try

        End If
        ' Reloading applies the new picture; it runs even when the dialog is cancelled or the copy
        ' fails.
        loadmyapps()
    End Sub
End Class
