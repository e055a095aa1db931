Imports System.Windows
Imports System.IO
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Interop
Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' Shows one help topic: tipe picks the text and languages picks the language. Any languages
    ''' value other than "indonesia" gets English. An unknown tipe leaves converttext empty and
    ''' leaves help.Title as it was.
    ''' </summary>
    Sub showhelp(ByVal tipe As String)
        ' Each matched branch overwrites this with the full topic text, or appends to the empty
        ' start in one case, and sets help.Title itself. The text box is written only after the
        ' whole chain ends. Example: tipe "hotkey" with languages "english" gives the English key
        ' list and the English hotkey title.
        Dim converttext As String = ""
        'general
        If tipe = "intro" Then
            ' Every topic repeats this same two-way test on languages. Supporting another language
            ' means adding a branch inside each of the nine topics here, in translate and in
            ' closeall_MouseDown.
            If languages = "indonesia" Then
                ' += joins the pieces with nothing in between. The space that separates two
                ' sentences therefore has to sit at the end of the earlier literal, as it does
                ' here.
                converttext = "Deskcom adalah sebuah aplikasi dari Fentenor yang akan membantu anda dalam penggunaan komputer anda (Windows OS). "
                converttext += "Deskcom dibuat sebagai sebuah 'bar' yang terletak pada bagian atas desktop anda sehingga mudah untuk diakses "
                converttext += "Deskcom memiliki menu-menu yang namanya tertera pada bar. Anda dapat membuka dan menggunakan isi menu tersebut dengan mengklik namanya."
                ' The title is set next to the text, so the window heading and the body name the
                ' same topic whenever a branch matches.
                help.Title = "Bantuan Deskcom - Memulai Deskcom "
            Else
                ' The English wording is a separate parallel text, not built from the Indonesian
                ' one. Any change to a topic has to be made by hand in both branches.
                converttext = "Deskcom is an application by Fentenor which will assist you in your Computer (Windows OS) experience. "
                converttext += "Deskcom created as bar which located in top side of your desktop. It is easy to access Deskcom."
                converttext += "Deskcom contains menus which name displayed in the bar. You can open and use the menu by click on the name."
                help.Title = "Deskcom's Help - Introduction"
            End If
        ElseIf tipe = "features" Then
            If languages = "indonesia" Then
                converttext = "Deskcom dilengkapi dengan fitur-fitur yang akan memudahkan anda dalam menggunakan komputer. "
                ' vbCrLf ends the intro sentence so the numbered list starts on a new line. Each
                ' item below also ends with vbCrLf, so items 1 to 6 each get a line of their own.
                converttext += "Inilah fitur-fitur yang tersedia dari Deskcom" & vbCrLf
                converttext += "1.Akses yang mudah untuk aplikasi umum (notepad,paint,dll)" & vbCrLf
                converttext += "2.Menu Aplikasi" & vbCrLf
                converttext += "3.Multi Jendela (Multiwindow)" & vbCrLf
                converttext += "4.Quicknote yang mirip dengan notepad" & vbCrLf
                converttext += "5.Menangkap layar(screenshot) secara instan" & vbCrLf
                converttext += "6.Pemutar Musik" & vbCrLf
                ' This sentence describes minimising and closing all windows, which is what
                ' minall_MouseDown and closeall_MouseDown below do. If their behaviour changes,
                ' this sentence and its English twin need the same change.
                converttext += "Di bagian kanan bar Deskcom, terdapat tombol hijau dan merah. Tombol hijau berfungsi untuk meminimize semua jendela, sedangkan tombol merah berfungsi untuk menutup semua jendela. " & vbCrLf
                help.Title = "Bantuan Deskcom - Fitur Deskcom"
            Else
                converttext = "Deskcom comes with many features to enhance your computer experience. "
                converttext += "Here is list of Deskcom's Features" & vbCrLf
                converttext += "1.Quick general application access (notepad,paint,etc)" & vbCrLf
                converttext += "2.Application menu" & vbCrLf
                converttext += "3.Multiple Window (Multiwindow)" & vbCrLf
                converttext += "4.Quick Note (easy access , looks like notepad)" & vbCrLf
                converttext += "5.Instant screenshot" & vbCrLf
                converttext += "6.Music Player" & vbCrLf
                ' The closing vbCrLf leaves an empty last line, which shows only as a little blank
                ' space at the end of the scrollable text.
                converttext += "In the right corner of Deskcom Bar, there are green and red button. The green button is used to minimize all windows, while the red is used to close all windows. " & vbCrLf
                help.Title = "Deskcom's Help - Features"
            End If
        ElseIf tipe = "general" Then
            If languages = "indonesia" Then
                converttext = "Menu Umum berisi tentang aplikasi umum bawaan Windows seperti "
                converttext += "Windows Explorer, Notepad,Paint, dan Calculator yang dapat anda akses dengan mudah dan cepat. "
                converttext += "Pengaturan dan bantuan untuk Deskcom juga tersedia pada Menu Umum."
                help.Title = "Bantuan Deskcom - Menu Umum"
            Else
                converttext = "General Menu contains general application from Windows such as "
                converttext += "Windows Explorer, Notepad,Paint, and Calculator which you can access easier and faster. "
                converttext += "Settings and help for Deskcom are also put in General Menu."
                help.Title = "Deskcom's Help - General Menu"
            End If
        ElseIf tipe = "apps" Then
            If languages = "indonesia" Then
                converttext = "Di menu aplikasi, anda dapat menambahkan shortcut dari aplikasi favorit anda tanpa batas, baik di dalam kategori ataupun tidak.  "
                converttext += "Shortcut aplikasi anda dapat dimodifikasi dengan cara mengklik kanan icon aplikasi. "
                converttext += "Fitur 'Drag and Drop' juga terdapat dalam menu aplikasi. Tinggal drag aplikasi anda dan lihat kemunculannya dalam Menu Aplikasi."
                converttext += "1.Klik tombol 'Tambah File' yang terletak di pojok kiri bawah menu aplikasi." & vbCrLf
                converttext += "2.Pilih file/apps yang diinginkan" & vbCrLf
                help.Title = "Bantuan Deskcom - Menu Aplikasi"
            Else
                ' This follows the same pattern as the other topics: opening sentences with no
                ' line breaks, then numbered steps that each end in vbCrLf.
                converttext = "In Application Menu, you can add your favorite apps' shortcuts with no limit, either in a category folder or not. "
                converttext += "You can also customize your application's shortcuts by right click the icon and customize it. "
                ' Two vbCrLf in a row end the paragraph and leave one blank line before the how-to
                ' heading.
                converttext += "Drag and drop are also supported. Just drag your apps and you will see it in Application Menu." & vbCrLf & vbCrLf
                converttext += "How to add file/apps manually to Application Menu :" & vbCrLf
                converttext += "1.Click 'Add File' button which located in left bottom corner of Application Menu." & vbCrLf
                converttext += "2.Select your desired file/apps" & vbCrLf
                help.Title = "Deskcom's Help - Application Menu"
            End If
        ElseIf tipe = "multiwindow" Then
            If languages = "indonesia" Then
                ' The limit of four windows given here matches the largest layout listed below,
                ' the four-way Quad Window split.
                converttext = "Fitur Multiwindow membantu anda untuk membuka beberapa jendela sekaligus (maks. 4) secara proporsional dalam 1 layar." & vbCrLf
                converttext += "Mode yang tersedia untuk fitur Multiwindow : " & vbCrLf
                converttext += "1.Dual Vertical. Mode ini akan membagi layar anda menjadi 2 bagian : kiri dan kanan." & vbCrLf
                converttext += "2.Dual Horizontal. Mode ini akan membagi layar anda menjadi 2 bagian : atas dan bawah." & vbCrLf
                converttext += "3.Combo Left. Mode ini akan membagi layar anda menjadi 3 bagian : kiri atas, kiri bawah, dan kanan" & vbCrLf
                converttext += "4.Combo Right. Mode ini akan membagi layar anda menjadi 3 bagian : kiri, kanan atas, dan kanan bawah." & vbCrLf
                converttext += "5.Quad Window. Mode ini akan membagi layar anda menjadi 4 bagian : kiri atas, kiri bawah, kanan atas, dan kanan bawah." & vbCrLf & vbCrLf
                converttext += "Ukuran dari tiap sisi dapat diubah dengan men-drag titik bagi (ditandai dengan bar hitam). Cara mengubah ukuran split point : " & vbCrLf
                converttext += "1.Arahkan mouse ke daerah titik bagi. Sebuah bar hitam akan muncul." & vbCrLf
                converttext += "2.Klik dan drag bar tersebut untuk mengubah ukuran titik bagi." & vbCrLf & vbCrLf
                converttext += "Anda dapat mengubah mode Multiwindow dengan menggunakan menu Multiwindow ataupun menggunakan hotkey. Lihat daftar hotkey untuk keterangan lebih lanjut."
                help.Title = "Bantuan Deskcom - Multiwindow"
            Else
                ' Items 1 to 5 below list the split layouts. The hotkey topic numbers the same
                ' layouts from Alt + W + 2 to Alt + W + 6, with Alt + W + 1 for the normal mode,
                ' which this list does not include.
                converttext = "Multiwindow feature let you to open multiple windows proportionately in one screen(max 4 windows)." & vbCrLf
                converttext += "Mode available for Multiwindow Feature : " & vbCrLf
                converttext += "1.Dual Vertical. This mode will split your screen into 2 sides : left and right" & vbCrLf
                converttext += "2.Dual Horizontal. This mode will split your screen into 2 sides : top and bottom" & vbCrLf
                converttext += "3.Combo Left. This mode will split your windows into 3 sides : topleft, bottomleft, and right" & vbCrLf
                converttext += "4.Combo Right. This mode will split your windows into 3 sides : left, topright, and bottomright" & vbCrLf
                converttext += "5.Quad Window. This mode will split your windows into 4 sides : topleft, bottomleft, topright, and bottomright" & vbCrLf & vbCrLf
                converttext += "Size of each side is customizable by drag the split point(signed by black bar). How to resize split point : " & vbCrLf
                converttext += "1.Hover your mouse around the split point. A black bar will appeared." & vbCrLf
                converttext += "2.Click and drag the black bar to resize the split point." & vbCrLf & vbCrLf
                ' This sentence points readers to the "hotkey" topic of this method, which opens
                ' from the helpmenuhotkey item that createhelp tags.
                converttext += "You can select mode from Multiwindow Menu or using hotkey. See hotkey list for details."
                help.Title = "Deskcom's Help - Multiwindow"
            End If
        ElseIf tipe = "musicplayer" Then
            If languages = "indonesia" Then
                ' The Indonesian player steps name the captions that translate sets in its
                ' Indonesian branch, such as 'Atur Album' and 'Tambah Musik'.
                converttext = "Pemutar Musik Deskcom dapat memainkan file .mp3 anda secara terus menerus. Untuk menggunakan Deskcom Music Player, "
                converttext += "anda harus membuat album dan menambahkan file .mp3 ke dalamnya. Cara membuat album dan menambah musik : " & vbCrLf
                converttext += "1.Buka 'Pemutar Musik' dan klik tombol 'Atur Album'. Jendela Pengatur Album akan muncul. " & vbCrLf
                converttext += "2.Klik tombol 'Album Baru' dan masukan nama yang diinginkan. Setelah itu, anda dapat segera melihat album baru akan muncul dalam daftar album. " & vbCrLf
                converttext += "3.Untuk menambahkan musik pada album, pilih album yang diinginkan pada daftar album. Anda akan melihat daftar musik muncul pada bagian kanan. " & vbCrLf
                converttext += "4.Klik Tombol 'Tambah Musik' dan pilih file .mp3 yang anda inginkan." & vbCrLf & vbCrLf
                converttext += "Untuk memainkan album : buka Pemutar Musik dan disamping tombol 'Atur Album' ada sebuah combobox yang berisi daftar album anda. Klik dan pilih album yang anda mau. Setelah itu musik akan diputar secara otomatis." & vbCrLf
                converttext += "Untuk menghapus album atau musik : Pada Jendela Pengatur Album, pilih album atau musik dan klik 'Hapus Album' atau 'Hapus Musik'" & vbCrLf
                help.Title = "Bantuan Deskcom - Pemutar Musik"
            Else
                converttext = "Deskcom Music Player can play your .mp3 file continuously. In order to use Deskcom Music Player, "
                converttext += "you must create an album and add your .mp3 file(s) there. How to create album and add music : " & vbCrLf
                ' These steps quote button captions that translate sets, such as 'Manage Album'
                ' and 'Add Music'. Renaming a caption there means editing the matching step here
                ' as well.
                converttext += "1.Open Music Player and click on 'Manage Album' button. Album Manager window will be opened." & vbCrLf
                converttext += "2.Click 'Add New Album' button and enter desired name. After enter the name, you can see your new album immediately" & vbCrLf
                converttext += "3.Now to add music to your album, select the album that you want your music to be contained in. A list of music will appear in the right side." & vbCrLf
                converttext += "4.Click 'Add Music' button and select .mp3 file that you want." & vbCrLf & vbCrLf
                converttext += "How to play album : open Music Player and besides the 'Manage Album' button there is a combobox which contains your album(s). Click and select the album. After that the music will automatically be played. " & vbCrLf
                converttext += "How to delete album or music : In Album Manager window, select the album or the music and then click delete album or delete music." & vbCrLf
                help.Title = "Deskcom's Help - Music Player'"
            End If

            'settings
        ElseIf tipe = "settings" Then
            If languages = "indonesia" Then
                ' Each paragraph describes one option whose caption translate puts on the settings
                ' window. The paragraphs are separated by a blank line made of two vbCrLf.
                converttext = "Fitur 'Sembunyikan bar secara otomatis (Autohide)' membuat Deskcom anda akan bersembunyi seperti taskbar. Jika anda ingin mengaksesnya, anda dapat menggerakan cursor anda ke bagian atas layar dan bar Deskcom akan muncul. " & vbCrLf & vbCrLf
                converttext += "Fitur 'Tutup menu secara otomatis (Autoclose)' membuat Deskcom anda dapat menutup beberapa menu secara otomatis setelah digunakan (Tergantung yang anda pilih. Hanya beberapa menu seperti Multiwindow dan Menu Umum" & vbCrLf & vbCrLf
                converttext += "Fitur 'Menyimpan Screenshot secara otomatis' akan menyimpan screenshot anda pada folder yang anda inginkan " & vbCrLf & vbCrLf
                converttext += "Fitur 'Aktifkan Hotkey' membuat anda dapat mengakses beberapa fitur Deskcom dengan keyboard. Lihat daftar hotkey di 'Daftar Hotkey'" & vbCrLf & vbCrLf
                converttext += "Dan karena Deskcom ditujukan untuk semua orang dimanapun, Deskcom memberikan pilihan bahasa (dengan English sebagai ). Anda dapat membantu menerjemahkan Deskcom ke dalam bahasa negara anda dengan mengikuti prosedur yang ada pada Website Fentenor." & vbCrLf & vbCrLf
                help.Title = "Bantuan Deskcom - Pengaturan"

            Else
                ' This branch appends to the empty starting string instead of assigning, which
                ' gives the same result as an assignment here.
                converttext += "Autohide let your Deskcom Bar hide just like a taskbar. You can call the bar again by hovering your mouse around the top of screen." & vbCrLf & vbCrLf
                ' Each English paragraph also ends with two vbCrLf, so the spacing between options
                ' matches the Indonesian branch.
                converttext += "Autoclose Menu let your Deskcom to close the menu after you have use it (according to what you do. Only some menu like Multiwindow and General)" & vbCrLf & vbCrLf
                converttext += "Autosave Screenshot makes you to easily saved the screenshot in desired folder." & vbCrLf & vbCrLf
                converttext += "Enable Hotkey allows you to access some Deskcom's features with keypress. See the list in 'Hotkey List'" & vbCrLf & vbCrLf
                converttext += "And because Deskcom created for any users on any places, Deskcom provides languagess choice (with English as default). You can help translating Deskcom for with your own country's languages by following the procedure in Fentenor's Websites. " & vbCrLf & vbCrLf
                help.Title = "Deskcom's Help - Settings"
            End If
        ElseIf tipe = "hotkey" Then
            If languages = "indonesia" Then
                ' The list is plain text and nothing here reads the real key bindings. When a
                ' hotkey changes, this list has to be edited by hand in both language branches.
                converttext = "Daftar hotkey Deskcom : " & vbCrLf
                ' The key combinations are written the same way in both branches; only the
                ' description after the equals sign is translated.
                converttext += "Alt + W + 1 = Multiwindow Normal Mode" & vbCrLf
                converttext += "Alt + W + 2 = Multiwindow Dual Vertical Mode" & vbCrLf
                converttext += "Alt + W + 3 = Multiwindow Dual Horizontal Mode" & vbCrLf
                converttext += "Alt + W + 4 = Multiwindow Combo Left Mode" & vbCrLf
                converttext += "Alt + W + 5 = Multiwindow Combo Right Mode" & vbCrLf
                converttext += "Alt + W + 6 = Multiwindow Quad Window Mode" & vbCrLf
                converttext += "Alt + A = Musik selanjutnya" & vbCrLf
                converttext += "Alt + S = Music sebelumnya" & vbCrLf
                converttext += "Alt + D = Hentikan Musik" & vbCrLf
                converttext += "Alt + F = Screenshot" & vbCrLf
                converttext += "Alt + Q = Menyalin teks dari clipboard ke Catatan" & vbCrLf
                help.Title = "Bantuan Deskcom - Daftar Hotkey"
            Else
                ' This is the English counterpart; keep its eleven key lines in the same order as
                ' the Indonesian ones so the two lists stay comparable.
                converttext = "List of hotkey for Deskcom : " & vbCrLf
                converttext += "Alt + W + 1 = Multiwindow Normal Mode" & vbCrLf
                converttext += "Alt + W + 2 = Multiwindow Dual Vertical Mode" & vbCrLf
                converttext += "Alt + W + 3 = Multiwindow Dual Horizontal Mode" & vbCrLf
                converttext += "Alt + W + 4 = Multiwindow Combo Left Mode" & vbCrLf
                converttext += "Alt + W + 5 = Multiwindow Combo Right Mode" & vbCrLf
                converttext += "Alt + W + 6 = Multiwindow Quad Window Mode" & vbCrLf
                converttext += "Alt + A = Music Next Song" & vbCrLf
                converttext += "Alt + S = Music Previous Song" & vbCrLf
                converttext += "Alt + D = Stop Music" & vbCrLf
                converttext += "Alt + F = Screenshot" & vbCrLf
                converttext += "Alt + Q = Copy text from clipboard to Quicknote" & vbCrLf
                help.Title = "Deskcom's Help - Hotkey List"
            End If
        ElseIf tipe = "disappear" Then
            If languages = "indonesia" Then
                ' This topic is one long literal with no vbCrLf. Its layout comes only from the
                ' word wrapping that createhelp turns on for helpcontent.
                converttext = "Dengan mode menghilang anda dapat menghilangkan Deskcom secara otomatis apabila salah satu executeable file yang sudah anda pilih difokuskan atau dijalankan. Untuk menggunakan fitur ini pilih General-> Pengaturan -> Klik Tombol Manage yang berada disebelah tulisan Menghilang Otomatis jika . Masukan nama executable file pada kotak text (contoh dota2.exe) atau klik browse. Lalu klik tombol add untuk menambahkan ke daftar disappear. Apabila anda ingin menghapus salah satu item, pilih item yang ingin anda hapus, lalu klik tombol delete selected item."
                help.Title = "Bantuan Deskcom - Mode Menghilang"
            Else
                converttext = " With Disappear Mode, you can automatically hide Deskcom whenever spesific executeable file is focused or run. To use this feature, click General->Deskcom Settings-> Click Manage button beside Disappear When. You can add executeable file name in the textbox (For Example : dota2.exe) or click browse button, and then click add button. To delete an item, select the item from the list, and click delete selected item"
                help.Title = "Deskcom's Help - Disappear Mode"
            End If
        End If
        ' The text is written once, after all the branches. An unmatched tipe therefore blanks the
        ' help text box instead of keeping the previous topic.
        helpcontent.Text = converttext
    End Sub

#Region "Help"
    ''' <summary>
    ''' The topic key is read late-bound from the clicked element's Tag. Every help menu item needs
    ''' a Tag that equals one of the tipe keys in showhelp.
    ''' </summary>
    Private Sub helpmenu_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' sender.tag is resolved at run time. A sender with no Tag property throws a
        ' missing-member exception here, and a Tag of Nothing gives Nothing in the string.
        Dim showhelptype As String = sender.tag
        ' Passing Nothing does no harm: Visual Basic compares Nothing as an empty string, so no
        ' branch in showhelp matches and the text box is cleared.
        showhelp(showhelptype)
    End Sub
#End Region

#Region "Translate Function"
    ''' <summary>
    ''' Switches every translated label between Indonesian and any other value, which falls through
    ''' to English. Text already shown in helpcontent is not rebuilt here, so an open help topic
    ''' stays in the old language until it is clicked again.
    ''' </summary>
    Sub translate(ByVal bahasa As String)
        ' This is stored before the labels change because showhelp and closeall_MouseDown read
        ' languages later to pick their own text.
        languages = bahasa
        ' The English labels sit in the Else branch, so the English choice and any unexpected
        ' value both end up there.
        If bahasa = "indonesia" Then

            'Help Menu
            helpmenuintro.Text = "Memulai Deskcom"
            ' Only the visible captions change. The Tag keys that createhelp gives these items
            ' stay the same, so showhelp gets the same keys in either language.
            helpmenufeatures.Text = "Fitur Deskcom"
            helpmenugeneral.Text = "Menu Umum"
            helpmenuapps.Text = "Menu Aplikasi"
            helpmenumultiwindow.Text = "Multiwindow"
            helpmenumusicplayer.Text = "Pemutar Musik"
            helpmenusettings.Text = "Bantuan Pengaturan"
            helpmenuhotkey.Text = "Daftar Hotkey"

            'Album Manager
            album.Title = "Pengatur Album"
            ' album is a separate window. Its title is set here even while it is closed, so it
            ' already shows the chosen language the next time it opens.
            albumalbumlisttext.Text = "Daftar Albumku"
            albumaddalbum.Content = "Album Baru"
            albumdeletealbum.Content = "Hapus Album"
            albummusiclisttext.Text = "Daftar Musikku"
            albumaddmusic.Content = "Tambah Musik"
            albumdeletemusic.Content = "Hapus Musik"

            'MusicPlayer
            musicplayeralbumbutton.Content = "Atur Album"

            'Apps Menu
            myappsaddfilelabel.Text = "Tambah Apps"
            ' vbCrLf splits the label over two lines so it fits the button. The English text does
            ' the same.
            myappsaddfolderlabel.Text = "Folder" & vbCrLf & "Baru"
            ' These apps-menu captions are short enough to stay on one line, unlike the folder
            ' caption above.
            myappsbackfolderlabel.Text = "Kembali"
            myappsclearalllabel.Text = "Hapus Semua"

            'General Menu
            settingslabel.Content = "Pengaturan"
            ' These four captions label the general menu entries for settings, help, about and
            ' exit.
            helplabel.Content = "Bantuan"
            aboutlabel.Content = "Tentang"
            exitlabel.Content = "Tutup Deskcom"

            'Settings 
            settings.Title = "Pengaturan Deskcom"
            ' Only the captions change here. No setting value is read or written, so switching
            ' language leaves every option as it was.
            settingsautohide.Content = "Sembunyikan bar secara otomatis (Autohide)"
            settingsautoclose.Content = "Tutup Menu secara otomatis (Autoclose)"
            settingsautoupdate.Content = "Unduh Update secara otomatis (Autoupdate)"
            settingsautosavess.Content = "Simpan screenshot secara otomatis"
            settingsenablehotkey.Content = "Aktifkan fitur Hotkey"
            settingslanguagestext.Text = "Bahasa"

            'About
            abouttext.Text = "Copyright (c) 2015 Fentenor" & vbCrLf & "Website : www.fentenor.com" & vbCrLf & "Kontak : support@fentenor.com" & vbCrLf & "Silahkan menghubungi kapan saja apabila anda ingin bertanya, memberi masukan, atau apapun yang berhubungan dengan Fentenor Deskcom." & vbCrLf & vbCrLf & "Produk ini dilindungi hak cipta"

            'Settings Category
            personallabel.Content = "Umum"
            ' These are the settings window's category captions; personallabel carries the word
            ' for the general category.
            myappslabel.Content = "Aplikasi"
            musiclabel.Content = "Pemutar Musik"
            cursoreffectlabel.Content = "Efek Cursor"

            'Cursor Option
            cursoreffectnotif.Text = "Fitur ini masih dalam tahap pengembangan. Oleh karena itu untuk sementara hanya ada 2 tipe Efek Kursor "

            'Disappear Mode
            settingsdisappear.Text = "Menghilang Otomatis Jika"
            ' The long explanation is set as one string with no line breaks.
            disappeartext.Text = "Deskcom selalu berada diatas segala jendela aplikasi pada layar anda. Hal itu bukan merupakan masalah karena Deskcom dapat menyesuaikan ukuran jendela aplikasi. Tapi akan menjadi masalah jika jendela yang dibuka adalah jendela yang tidak dapat diubah ukurannya atau anda ingin fokus pada jendela itu (seperti game) . Mode menghilang membantu anda untuk menghilang deskcom apabila path aplikasi yang anda pilih terbuka. Klik browse untuk menelusuri aplikasi atau masukan nama executable file (contoh : dota2.exe)"

        Else
            'english

            'Help Menu
            helpmenuintro.Text = "Introduction"
            ' createhelp gives the help items no fixed Width, so each one sizes itself to its
            ' caption whether the English text is longer or shorter.
            helpmenufeatures.Text = "Features"
            helpmenugeneral.Text = "General Menu"
            helpmenuapps.Text = "Application Menu"
            helpmenumultiwindow.Text = "Multiwindow"
            helpmenumusicplayer.Text = "Music Player"
            helpmenusettings.Text = "Settings Help"
            helpmenuhotkey.Text = "Hotkey List"

            'Album Manager
            album.Title = "Album Manager"
            ' The album window's list headings and buttons get their English captions here,
            ' matching the Indonesian branch control for control.
            albumalbumlisttext.Text = "My Album List"
            albumaddalbum.Content = "New Album"
            albumdeletealbum.Content = "Delete Album"
            albummusiclisttext.Text = "My Music List"
            albumaddmusic.Content = "Add Music"
            albumdeletemusic.Content = "Delete Music"

            'MusicPlayer
            musicplayeralbumbutton.Content = "Manage Album"

            'Apps Menu
            myappsaddfilelabel.Text = "Add Apps"
            ' Kept on two lines like the Indonesian label so the button layout is the same in both
            ' languages.
            myappsaddfolderlabel.Text = "Add" & vbCrLf & "Folder"
            myappsbackfolderlabel.Text = "Back"
            myappsclearalllabel.Text = "Clear All"

            'General Menu
            settingslabel.Content = "Deskcom's Settings"
            ' The exit caption reads simply "Exit" in English. The control is the same one that
            ' carries the Indonesian close caption.
            helplabel.Content = "Help"
            aboutlabel.Content = "About"
            exitlabel.Content = "Exit"

            'Settings 
            settings.Title = "Deskcom's Settings"
            ' The English captions use a short "Enable ..." form in place of the Indonesian
            ' descriptions. The controls they label are the same.
            settingsautohide.Content = "Enable Autohide"
            settingsautoclose.Content = "Enable Autoclose"
            settingsautoupdate.Content = "Enable Autoupdate"
            settingsautosavess.Content = "Enable Autosave Screenshot"
            settingsenablehotkey.Content = "Enable Hotkey"
            settingslanguagestext.Text = "languages"


            'About
            abouttext.Text = "Copyright (c) 2015 Fentenor" & vbCrLf & "Website : www.fentenor.com" & vbCrLf & "Contact : support@fentenor.com" & vbCrLf & "Feel free to contact if you want to ask, give suggestion, or anything related to Fentenor Deskcom." & vbCrLf & vbCrLf & "This product is protected by copyright"

            'Settings Category
            personallabel.Content = "General"
            ' These are the English category captions for the same four controls set in the
            ' Indonesian branch.
            myappslabel.Content = "Applications"
            musiclabel.Content = "Music Player"
            cursoreffectlabel.Content = "Cursor Effect"

            'Cursor Option
            cursoreffectnotif.Text = "This feature is still in development. Therefore there are only 2 type of Cursor Effect currently. "


            'Disappear Mode
            settingsdisappear.Text = "Auto Disappear When"
            ' Like its Indonesian twin, the disappear explanation is one unbroken string.
            disappeartext.Text = "Deskcom is always in top of every windows in your screen. It is not a problem while it can adjust your windows size. But it is become a problem when you open a window that cannot be resized or you want to focus on it (like game). Disappear Mode helps you to auto hide your deskcom whenever spesific path is opened. Just click browse or enter the filename (example : dota2.exe)"
        End If
    End Sub
#End Region

    Private Sub mainbar_ManipulationCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Input.ManipulationCompletedEventArgs) Handles mainbar.ManipulationCompleted

    End Sub

    ''' <summary>
    ''' Marking every key as handled in the tunnelling phase stops the bubbling KeyDown from
    ''' reaching controls inside mainbar, unless they listen for handled events too.
    ''' </summary>
    Private Sub mainbar_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles mainbar.PreviewKeyDown
        e.Handled = True


    End Sub

#Region "shortcut Functions"

    ''' <summary>
    ''' Puts a DeskCom.lnk shortcut in the current user's Startup folder through the late-bound
    ''' WScript.Shell COM object, so the program starts at logon.
    ''' </summary>
    Sub createshortcut()
        ' All three variables are Object, so every member call on them below is late-bound and
        ' resolved only when it runs. A mistyped member name shows up as a run-time error, not a
        ' compile error.
        Dim startupfolder As Object
        Dim objShortcut As Object
        ' WScript.Shell has to be registered on the machine; CreateObject throws if it cannot
        ' create the object, and nothing here catches that.
        Dim oShell As Object = CreateObject("WScript.Shell")
        With oShell
            ' SpecialFolders("Startup") returns the folder path without a trailing separator, so
            ' the file name below adds its own backslash.
            startupfolder = .SpecialFolders("Startup")
            ' CreateShortcut only builds the shortcut in memory, or loads it if the file already
            ' exists. Nothing reaches disk until Save.
            objShortcut = .CreateShortcut(startupfolder & "\DeskCom.lnk")
        End With
        ' App_Path() is joined straight to the file name with no separator, so it has to return
        ' the folder with a trailing backslash.
        objShortcut.TargetPath = App_Path() & "DeskCom.exe"
        ' Setting the working folder to the program folder lets relative paths used at run time
        ' resolve next to the executable when it starts from this shortcut.
        objShortcut.WorkingDirectory = App_Path()
        objShortcut.WindowStyle = 4
        ' The shortcut needs deskcom.ico as a real file next to the executable. The windows in
        ' this class load their icon from the embedded pack resource, which the shortcut cannot
        ' use.
        objShortcut.IconLocation = App_Path() & "deskcom.ico"
        ' Save writes the .lnk and replaces any existing file of the same name. Errors from COM
        ' are not caught in this method.
        objShortcut.Save()
    End Sub

    ''' <summary>
    ''' Removes the Startup shortcut. When the file does not exist, File.Delete does nothing, so
    ''' calling this with no shortcut present is harmless. Any other failure is swallowed.
    ''' </summary>
    Sub deleteshortcut()
        ' A WScript.Shell object is created here only to read the Startup folder path.
        Dim oShell As Object = CreateObject("WScript.Shell")
        Dim shortcutfile As Object
        With oShell
            shortcutfile = .SpecialFolders("Startup")
            ' This must name the same file that createshortcut writes. Windows looks up file names
            ' without regard to case, so "Deskcom.lnk" and "DeskCom.lnk" refer to the same file.
            shortcutfile = shortcutfile & "\Deskcom.lnk"
            ' Because the Catch is empty, a caller cannot tell a failed delete from a successful
            ' one. checkshortcut can be called afterwards to see whether the file is still there.
            Try
                File.Delete(shortcutfile)
            Catch ex As Exception

            End Try
        End With
    End Sub

    ''' <summary>
    ''' Only checks that a file with the shortcut's name exists in Startup. It does not check where
    ''' the shortcut points.
    ''' </summary>
    Function checkshortcut() As Boolean
        ' checkshortcut creates its own WScript.Shell object instead of sharing one with the other
        ' two methods, so it can be called on its own at any time.
        Dim startupfolder As Object
        Dim oShell As Object = CreateObject("WScript.Shell")
        Dim shortcutfile As Object
        With oShell
            startupfolder = .SpecialFolders("Startup")
        End With
        ' Built the same way as in deleteshortcut, so the result agrees with what that method
        ' removes.
        shortcutfile = startupfolder & "\Deskcom.lnk"
        ' File.Exists returns False instead of throwing for a path it cannot reach, so a Startup
        ' folder that cannot be read looks the same as a missing shortcut.
        If File.Exists(shortcutfile) Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Closemenu"

    Private Sub minall_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' This runs for any mouse button, because e.ChangedButton is not checked, and it asks for
        ' no confirmation, unlike closeall_MouseDown below.
        MinimizeWindows()
    End Sub

    ''' <summary>
    ''' Asks for confirmation in the current language before ending processes. Answering No leaves
    ''' everything running.
    ''' </summary>
    Private Sub closeall_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' languages is read at click time, so the prompt follows the most recent translate call.
        Dim ans As MsgBoxResult
        If languages = "indonesia" Then
            ' MsgBoxStyle.YesNo offers only Yes and No, and only Yes goes on to the process loop
            ' below.
            ans = MsgBox("Apakah anda ingin menutup semua jendela aplikasi yang ada ?", MsgBoxStyle.YesNo, "Menutup Semua Jendela")
        Else
            ans = MsgBox("Do you really want to close all windows ?", MsgBoxStyle.YesNo, "Close All Windows")
        End If

        If ans = MsgBoxResult.Yes Then
            ' Takes a snapshot of the processes at this moment. Processes started after this call
            ' are not touched.
            Dim procList() As Process = System.Diagnostics.Process.GetProcesses()
            ' The loop walks the snapshot by index; with an empty array the body never runs.
            For i = 0 To procList.Length - 1
                Dim _proc As Process = procList(i)
                ' Only processes that report a non-empty main window title are ended. Background
                ' processes without a titled main window are skipped.
                If Not _proc.MainWindowTitle = String.Empty Then
                    ' Kill ends the process immediately instead of asking its windows to close, so
                    ' those programs get no chance to prompt or save. One that can't be ended, such
                    ' as an elevated or already exiting one, is skipped.
                    Try
                        _proc.Kill()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

    End Sub

#End Region

    ''' <summary>
    ''' This runs in Loaded because the window's native handle exists by then. Earlier,
    ''' WindowInteropHelper.Handle would be zero.
    ''' </summary>
    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Helper.RemoveFromAltTab(New WindowInteropHelper(Me).Handle)

    End Sub

    ''' <summary>
    ''' Builds the help window: the topic menu on the left, each item tagged with the topic that
    ''' showhelp takes, and the topic text on the right. Both sides scroll.
    ''' </summary>
    Public Sub createhelp()
        ' help is laid out entirely in code. It opens centred and at a fixed 600 by 400 px.
        help.WindowStartupLocation = WindowStartupLocation.CenterScreen
        help.Width = 600
        help.Height = 400
        ' NoResize keeps the window at 600 by 400, which the fixed child sizes computed below
        ' depend on.
        help.ResizeMode = ResizeMode.NoResize
        ' The pack URI loads deskcom.ico from the application's embedded resources, so the window
        ' icon does not depend on a file next to the executable.
        help.Icon = Media.Imaging.BitmapFrame.Create(New Uri("pack://application:,,,/deskcom.ico"))
        helpgrid.VerticalAlignment = VerticalAlignment.Top
        helpgrid.HorizontalAlignment = HorizontalAlignment.Left
        helpgrid.Margin = New Thickness(0, 0, 0, 0)
        helpmenuscroll.VerticalAlignment = VerticalAlignment.Top
        helpmenuscroll.HorizontalAlignment = HorizontalAlignment.Left
        helpmenuscroll.Width = 170
        ' 360 is 40 px less than the 400 px window height, and the text column below reuses it so
        ' both sides are the same height.
        helpmenuscroll.Height = 360
        helpmenuscroll.VerticalScrollBarVisibility = ScrollBarVisibility.Auto
        ' The menu fills its column, so the theme background set on it covers the whole side.
        helpmenu.MinHeight = helpmenuscroll.Height
        ' translate names the other items.
        helpmenudisappear.Text = "Disappear Mode"
        ' Each item is tagged with its topic for showhelp, 30 px below the one before.
        helpmenuintro.Tag = "intro"
        helpmenuintro.VerticalAlignment = VerticalAlignment.Top
        helpmenuintro.HorizontalAlignment = HorizontalAlignment.Left
        ' The top margins are offsets from the top of helpmenu. That only works if helpmenu places
        ' all children in one cell, as a Grid does. In a panel that stacks children, each margin
        ' would be added below the item above.
        helpmenuintro.Margin = New Thickness(10, 10, 0, 0)
        helpmenuintro.FontSize = 14
        helpmenuintro.FontWeight = FontWeights.Bold
        helpmenuintro.Cursor = Cursors.Hand
        helpmenufeatures.Tag = "features"
        helpmenufeatures.VerticalAlignment = VerticalAlignment.Top
        helpmenufeatures.HorizontalAlignment = HorizontalAlignment.Left
        helpmenufeatures.Margin = New Thickness(10, 40, 0, 0)
        helpmenufeatures.FontSize = 14
        helpmenufeatures.FontWeight = FontWeights.Bold
        helpmenufeatures.Cursor = Cursors.Hand
        helpmenugeneral.Tag = "general"
        helpmenugeneral.VerticalAlignment = VerticalAlignment.Top
        helpmenugeneral.HorizontalAlignment = HorizontalAlignment.Left
        helpmenugeneral.Margin = New Thickness(10, 70, 0, 0)
        helpmenugeneral.FontSize = 14
        helpmenugeneral.FontWeight = FontWeights.Bold
        helpmenugeneral.Cursor = Cursors.Hand
        helpmenuapps.Tag = "apps"
        helpmenuapps.VerticalAlignment = VerticalAlignment.Top
        helpmenuapps.HorizontalAlignment = HorizontalAlignment.Left
        helpmenuapps.Margin = New Thickness(10, 100, 0, 0)
        helpmenuapps.FontSize = 14
        helpmenuapps.FontWeight = FontWeights.Bold
        helpmenuapps.Cursor = Cursors.Hand
        helpmenumultiwindow.Tag = "multiwindow"
        helpmenumultiwindow.VerticalAlignment = VerticalAlignment.Top
        helpmenumultiwindow.HorizontalAlignment = HorizontalAlignment.Left
        helpmenumultiwindow.Margin = New Thickness(10, 130, 0, 0)
        helpmenumultiwindow.FontSize = 14
        helpmenumultiwindow.FontWeight = FontWeights.Bold
        helpmenumultiwindow.Cursor = Cursors.Hand
        helpmenumusicplayer.Tag = "musicplayer"
        helpmenumusicplayer.VerticalAlignment = VerticalAlignment.Top
        helpmenumusicplayer.HorizontalAlignment = HorizontalAlignment.Left
        helpmenumusicplayer.Margin = New Thickness(10, 160, 0, 0)
        helpmenumusicplayer.FontSize = 14
        helpmenumusicplayer.FontWeight = FontWeights.Bold
        helpmenumusicplayer.Cursor = Cursors.Hand
        helpmenusettings.Tag = "settings"
        helpmenusettings.VerticalAlignment = VerticalAlignment.Top
        helpmenusettings.HorizontalAlignment = HorizontalAlignment.Left
        helpmenusettings.Margin = New Thickness(10, 190, 0, 0)
        helpmenusettings.FontSize = 14
        helpmenusettings.FontWeight = FontWeights.Bold
        helpmenusettings.Cursor = Cursors.Hand
        helpmenuhotkey.Tag = "hotkey"
        helpmenuhotkey.VerticalAlignment = VerticalAlignment.Top
        helpmenuhotkey.HorizontalAlignment = HorizontalAlignment.Left
        helpmenuhotkey.Margin = New Thickness(10, 220, 0, 0)
        helpmenuhotkey.FontSize = 14
        helpmenuhotkey.FontWeight = FontWeights.Bold
        helpmenuhotkey.Cursor = Cursors.Hand
        ' The disappear item is last, at offset 250. Continuing the 30 px steps from 10, a tenth
        ' item would go at 280.
        helpmenudisappear.Tag = "disappear"
        helpmenudisappear.VerticalAlignment = VerticalAlignment.Top
        helpmenudisappear.HorizontalAlignment = HorizontalAlignment.Left
        helpmenudisappear.Margin = New Thickness(10, 250, 0, 0)
        helpmenudisappear.FontSize = 14
        helpmenudisappear.FontWeight = FontWeights.Bold
        helpmenudisappear.Cursor = Cursors.Hand
        ' The order of adding sets drawing and keyboard order only; the position on screen comes
        ' from the margins set above.
        helpmenu.Children.Add(helpmenuintro)
        helpmenu.Children.Add(helpmenufeatures)
        helpmenu.Children.Add(helpmenugeneral)
        helpmenu.Children.Add(helpmenuapps)
        helpmenu.Children.Add(helpmenumultiwindow)
        helpmenu.Children.Add(helpmenumusicplayer)
        helpmenu.Children.Add(helpmenusettings)
        helpmenu.Children.Add(helpmenuhotkey)
        helpmenu.Children.Add(helpmenudisappear)
        ' createhelp must run only once. A second call would attach each handler again, so one
        ' click would run showhelp twice, and WPF rejects adding children that already have a
        ' parent.
        AddHandler helpmenuintro.MouseDown, AddressOf helpmenu_MouseDown
        AddHandler helpmenufeatures.MouseDown, AddressOf helpmenu_MouseDown
        AddHandler helpmenugeneral.MouseDown, AddressOf helpmenu_MouseDown
        AddHandler helpmenuapps.MouseDown, AddressOf helpmenu_MouseDown
        AddHandler helpmenumultiwindow.MouseDown, AddressOf helpmenu_MouseDown
        AddHandler helpmenumusicplayer.MouseDown, AddressOf helpmenu_MouseDown
        AddHandler helpmenusettings.MouseDown, AddressOf helpmenu_MouseDown
        AddHandler helpmenuhotkey.MouseDown, AddressOf helpmenu_MouseDown
        AddHandler helpmenudisappear.MouseDown, AddressOf helpmenu_MouseDown
        ' The menu panel becomes the scroll viewer's content only after all nine items and
        ' handlers are in place.
        helpmenuscroll.Content = helpmenu
        helpcontentscroll.VerticalAlignment = VerticalAlignment.Top
        helpcontentscroll.HorizontalAlignment = HorizontalAlignment.Left
        ' The left margin equals the menu width, 170 px, so the text column starts exactly where
        ' the menu column ends.
        helpcontentscroll.Margin = New Thickness(helpmenuscroll.Width, 0, 0, 0)
        ' 600 − 170 − 20 = 410 px. The 20 px taken off keeps the text column's right edge inside
        ' the window frame.
        helpcontentscroll.Width = help.Width - helpmenuscroll.Width - 20
        ' This reuses the menu's 360 px height, so both sides scroll over the same visible area.
        helpcontentscroll.Height = helpmenuscroll.Height
        helpcontentscroll.VerticalScrollBarVisibility = ScrollBarVisibility.Auto
        helpcontent.Margin = New Thickness(10, 10, 10, 10)
        helpcontent.FontSize = 14
        ' Wrap is needed because most topic sentences are much wider than 410 px, and the
        ' disappear topic has no line breaks at all.
        helpcontent.TextWrapping = TextWrapping.Wrap
        helpcontentscroll.Content = helpcontent
        helpgrid.Children.Add(helpmenuscroll)
        helpgrid.Children.Add(helpcontentscroll)
        ' helpgrid holds the two scroll viewers side by side, placed only by the margins set
        ' above.
        help.Content = helpgrid
        AddHandler help.Closing, AddressOf help_Closing
    End Sub

    ''' <summary>
    ''' Builds the about window: the logo and the product name at the top and the text that
    ''' translate sets below them.
    ''' </summary>
    Public Sub createabout()
        ' The about window opens centred at a fixed 400 by 260 px; the offsets below depend on
        ' that size.
        about.WindowStartupLocation = WindowStartupLocation.CenterScreen
        about.Width = 400
        about.Height = 260
        about.ResizeMode = ResizeMode.NoResize
        about.Title = "About Deskcom"
        about.Icon = Media.Imaging.BitmapFrame.Create(New Uri("pack://application:,,,/deskcom.ico"))
        aboutgrid.VerticalAlignment = VerticalAlignment.Top
        aboutgrid.HorizontalAlignment = HorizontalAlignment.Left
        aboutgrid.Margin = New Thickness(0, 0, 0, 0)
        ' The logo shows the same embedded icon used for the window icon.
        aboutlogo.Source = New Media.Imaging.BitmapImage(New Uri("pack://application:,,,/deskcom.ico"))
        aboutlogo.VerticalAlignment = VerticalAlignment.Top
        aboutlogo.HorizontalAlignment = HorizontalAlignment.Left
        aboutlogo.Margin = New Thickness(10, 10, 0, 0)
        ' At left 10 and 48 px wide, the logo ends at 58 px, so the title at left 70 leaves a 12
        ' px gap.
        aboutlogo.Width = 48
        aboutlogo.Height = 48
        abouttitle.VerticalAlignment = VerticalAlignment.Top
        abouttitle.HorizontalAlignment = HorizontalAlignment.Left
        abouttitle.Margin = New Thickness(70, 20, 0, 0)
        abouttitle.Text = "Fentenor Deskcom"
        abouttitle.FontSize = 20
        abouttitle.FontWeight = FontWeights.Bold
        abouttext.VerticalAlignment = VerticalAlignment.Top
        abouttext.HorizontalAlignment = HorizontalAlignment.Left
        ' A top offset of 70 puts the text 12 px below the logo's bottom edge at 58.
        abouttext.Margin = New Thickness(10, 70, 0, 0)
        ' 400 − 40 = 360 px. With the 10 px left margin, this leaves 30 px on the right inside the
        ' window.
        abouttext.Width = about.Width - 40
        abouttext.TextWrapping = TextWrapping.Wrap
        aboutgrid.Children.Add(aboutlogo)
        aboutgrid.Children.Add(abouttitle)
        aboutgrid.Children.Add(abouttext)
        about.Content = aboutgrid
        ' The Closing handler is attached after the content is set, and like createhelp, this
        ' method attaches it again on each call.
        AddHandler about.Closing, AddressOf about_Closing
    End Sub

End Class
