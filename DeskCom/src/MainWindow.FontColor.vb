' Recolours the window's text in one pass. changefontcolor takes a code string and records it in
' themecolor. It then paints a fixed list of named labels and text blocks, plus every TextBlock or
' Label sitting directly inside myappslistgrid, myfolderlistgrid, bar and helpmenu. The code "1"
' gives white, "0" gives black and any other string gives aqua. The three branches touch the same
' named controls and the same four panels and differ only in colour, so a control added to one
' branch must be added to the other two or it keeps the previous theme's colour after a switch.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' The theme code is a string, so matching is exact text: only "1" and "0" have their own
    ''' colours, and values such as "01", " 1" or "2" all land in the aqua branch. The method
    ''' returns nothing and reads no state; its whole effect is the themecolor assignment plus the
    ''' Foreground of the controls. Calling it twice with the same code repeats the work and leaves
    ''' the same result.
    ''' </summary>
    Sub changefontcolor(tipe As String)
        ' This is stored before the Select runs, so themecolor holds exactly what the caller
        ' passed, even a code that only reaches the aqua fallback. Anything that later reads
        ' themecolor sees the raw string, not the colour that was chosen.
        themecolor = tipe
        ' Each branch sets properties that are independent of one another, so the order of
        ' assignments within a branch does not change the outcome; only the set of controls
        ' covered matters.
        Select Case tipe
            Case "1"
                ' Each control receives its own new SolidColorBrush instead of one shared brush,
                ' so replacing or changing one control's brush later will not recolour the others.
                myappsaddfilelabel.Foreground = New SolidColorBrush(Colors.White)
                myappsaddfolderlabel.Foreground = New SolidColorBrush(Colors.White)
                myappsbackfolderlabel.Foreground = New SolidColorBrush(Colors.White)
                myappsclearalllabel.Foreground = New SolidColorBrush(Colors.White)
                settingslabel.Foreground = New SolidColorBrush(Colors.White)
                helplabel.Foreground = New SolidColorBrush(Colors.White)
                aboutlabel.Foreground = New SolidColorBrush(Colors.White)
                ' abouttitle sits mid-list here but near the end in the other two branches; since
                ' the assignments are independent, its position has no effect.
                abouttitle.Foreground = New SolidColorBrush(Colors.White)
                exitlabel.Foreground = New SolidColorBrush(Colors.White)
                abouttext.Foreground = New SolidColorBrush(Colors.White)
                personallabel.Foreground = New SolidColorBrush(Colors.White)
                myappslabel.Foreground = New SolidColorBrush(Colors.White)
                explorerlabel.Foreground = New SolidColorBrush(Colors.White)
                paintlabel.Foreground = New SolidColorBrush(Colors.White)
                notepadlabel.Foreground = New SolidColorBrush(Colors.White)
                calculatorlabel.Foreground = New SolidColorBrush(Colors.White)
                controllabel.Foreground = New SolidColorBrush(Colors.White)
                multitype0.Foreground = New SolidColorBrush(Colors.White)
                multitype1.Foreground = New SolidColorBrush(Colors.White)
                multitype2.Foreground = New SolidColorBrush(Colors.White)
                multitype3.Foreground = New SolidColorBrush(Colors.White)
                multitype4.Foreground = New SolidColorBrush(Colors.White)
                multitype5.Foreground = New SolidColorBrush(Colors.White)
                cursoreffectlabel.Foreground = New SolidColorBrush(Colors.White)
                cursoreffectnotif.Foreground = New SolidColorBrush(Colors.White)
                cursoreffectenable.Foreground = New SolidColorBrush(Colors.White)
                cursoreffectselectlabel.Foreground = New SolidColorBrush(Colors.White)
                quicknotefonttext.Foreground = New SolidColorBrush(Colors.White)
                quicknotenewtext.Foreground = New SolidColorBrush(Colors.White)
                quicknoteopentext.Foreground = New SolidColorBrush(Colors.White)
                quicknotesavetext.Foreground = New SolidColorBrush(Colors.White)
                quicknotesaveastext.Foreground = New SolidColorBrush(Colors.White)
                musiclabel.Foreground = New SolidColorBrush(Colors.White)
                cursoreffectlabel.Foreground = New SolidColorBrush(Colors.White)
                cursoreffectnotif.Foreground = New SolidColorBrush(Colors.White)
                copyhistorylabel.Foreground = New SolidColorBrush(Colors.White)
                copyhistoryrecentcombinelabel.Foreground = New SolidColorBrush(Colors.White)
                copyhistoryrecentlabel.Foreground = New SolidColorBrush(Colors.White)
                copyhistoryrecent1date.Foreground = New SolidColorBrush(Colors.White)
                copyhistoryrecent1text.Foreground = New SolidColorBrush(Colors.White)
                copyhistoryrecent2date.Foreground = New SolidColorBrush(Colors.White)
                copyhistoryrecent2text.Foreground = New SolidColorBrush(Colors.White)
                copyhistoryrecent3date.Foreground = New SolidColorBrush(Colors.White)
                copyhistoryrecent3text.Foreground = New SolidColorBrush(Colors.White)
                copyhistoryenable.Foreground = New SolidColorBrush(Colors.White)
                ' Unlike the named controls above, these loops pick up whatever the panel holds at
                ' the moment of the call, which covers entries built at run time. Only direct
                ' children are visited: a TextBlock nested inside a child Border, StackPanel or
                ' other container is not reached and keeps its old colour.
                For Each text As Object In myappslistgrid.Children
                    ' TextBlock and Label are tested separately because their Foreground
                    ' properties come from different classes: TextBlock defines its own, while
                    ' Label inherits Control's. There is no common typed base to cast to, and any
                    ' other child type, such as an Image or Button, fails both tests and is left
                    ' alone.
                    If TypeOf text Is TextBlock Then
                        ' The loop variable is Object, so this assignment is resolved by late
                        ' binding at run time. The lowercase foreground still finds the Foreground
                        ' property because Visual Basic late binding matches member names without
                        ' regard to case.
                        text.foreground = New SolidColorBrush(Colors.White)
                    ElseIf TypeOf text Is Label Then
                        ' A TextBlock placed as a Label's content is not visited by the loop, but
                        ' it takes the Label's Foreground through WPF property inheritance unless
                        ' it sets its own.
                        text.foreground = New SolidColorBrush(Colors.White)
                    End If
                Next
                ' This is the same direct-children pass for the folder list panel, with the same
                ' TextBlock/Label filter.
                For Each text As Object In myfolderlistgrid.Children
                    If TypeOf text Is TextBlock Then
                        text.foreground = New SolidColorBrush(Colors.White)
                    ElseIf TypeOf text Is Label Then
                        text.foreground = New SolidColorBrush(Colors.White)
                    End If
                Next
                ' bar's children get the same treatment. A child of bar that is itself a panel is
                ' skipped, so the labels inside it are not recoloured here.
                For Each text As Object In bar.Children
                    If TypeOf text Is TextBlock Then
                        text.foreground = New SolidColorBrush(Colors.White)
                    ElseIf TypeOf text Is Label Then
                        text.foreground = New SolidColorBrush(Colors.White)
                    End If
                Next
                ' helpmenu is the last of the four panels; after this loop the white branch is
                ' complete and control leaves the Select.
                For Each text As Object In helpmenu.Children
                    If TypeOf text Is TextBlock Then
                        text.foreground = New SolidColorBrush(Colors.White)
                    ElseIf TypeOf text Is Label Then
                        text.foreground = New SolidColorBrush(Colors.White)
                    End If
                Next
            ' "0" selects black. The named list covers the same controls as the white branch in a
            ' different order, which has no effect on the result.
            Case "0"
                myappsaddfilelabel.Foreground = New SolidColorBrush(Colors.Black)
                myappsaddfolderlabel.Foreground = New SolidColorBrush(Colors.Black)
                myappsbackfolderlabel.Foreground = New SolidColorBrush(Colors.Black)
                myappsclearalllabel.Foreground = New SolidColorBrush(Colors.Black)
                settingslabel.Foreground = New SolidColorBrush(Colors.Black)
                helplabel.Foreground = New SolidColorBrush(Colors.Black)
                aboutlabel.Foreground = New SolidColorBrush(Colors.Black)
                exitlabel.Foreground = New SolidColorBrush(Colors.Black)
                abouttext.Foreground = New SolidColorBrush(Colors.Black)
                personallabel.Foreground = New SolidColorBrush(Colors.Black)
                myappslabel.Foreground = New SolidColorBrush(Colors.Black)
                musiclabel.Foreground = New SolidColorBrush(Colors.Black)
                cursoreffectlabel.Foreground = New SolidColorBrush(Colors.Black)
                cursoreffectnotif.Foreground = New SolidColorBrush(Colors.Black)
                cursoreffectenable.Foreground = New SolidColorBrush(Colors.Black)
                cursoreffectselectlabel.Foreground = New SolidColorBrush(Colors.Black)
                quicknotefonttext.Foreground = New SolidColorBrush(Colors.Black)
                quicknotenewtext.Foreground = New SolidColorBrush(Colors.Black)
                quicknoteopentext.Foreground = New SolidColorBrush(Colors.Black)
                quicknotesavetext.Foreground = New SolidColorBrush(Colors.Black)
                quicknotesaveastext.Foreground = New SolidColorBrush(Colors.Black)
                explorerlabel.Foreground = New SolidColorBrush(Colors.Black)
                paintlabel.Foreground = New SolidColorBrush(Colors.Black)
                notepadlabel.Foreground = New SolidColorBrush(Colors.Black)
                calculatorlabel.Foreground = New SolidColorBrush(Colors.Black)
                controllabel.Foreground = New SolidColorBrush(Colors.Black)
                multitype0.Foreground = New SolidColorBrush(Colors.Black)
                multitype1.Foreground = New SolidColorBrush(Colors.Black)
                multitype2.Foreground = New SolidColorBrush(Colors.Black)
                multitype3.Foreground = New SolidColorBrush(Colors.Black)
                multitype4.Foreground = New SolidColorBrush(Colors.Black)
                multitype5.Foreground = New SolidColorBrush(Colors.Black)
                abouttitle.Foreground = New SolidColorBrush(Colors.Black)
                copyhistorylabel.Foreground = New SolidColorBrush(Colors.Black)
                copyhistoryrecentcombinelabel.Foreground = New SolidColorBrush(Colors.Black)
                copyhistoryrecentlabel.Foreground = New SolidColorBrush(Colors.Black)
                copyhistoryrecent1date.Foreground = New SolidColorBrush(Colors.Black)
                copyhistoryrecent1text.Foreground = New SolidColorBrush(Colors.Black)
                copyhistoryrecent2date.Foreground = New SolidColorBrush(Colors.Black)
                copyhistoryrecent2text.Foreground = New SolidColorBrush(Colors.Black)
                copyhistoryrecent3date.Foreground = New SolidColorBrush(Colors.Black)
                copyhistoryrecent3text.Foreground = New SolidColorBrush(Colors.Black)
                copyhistoryenable.Foreground = New SolidColorBrush(Colors.Black)
                ' The four panel loops repeat in the same order as in the white branch, now
                ' painting black.
                For Each text As Object In myappslistgrid.Children
                    If TypeOf text Is TextBlock Then
                        text.foreground = New SolidColorBrush(Colors.Black)
                    ElseIf TypeOf text Is Label Then
                        text.foreground = New SolidColorBrush(Colors.Black)
                    End If
                Next
                For Each text As Object In myfolderlistgrid.Children
                    If TypeOf text Is TextBlock Then
                        text.foreground = New SolidColorBrush(Colors.Black)
                    ElseIf TypeOf text Is Label Then
                        text.foreground = New SolidColorBrush(Colors.Black)
                    End If
                Next
                For Each text As Object In bar.Children
                    If TypeOf text Is TextBlock Then
                        text.foreground = New SolidColorBrush(Colors.Black)
                    ElseIf TypeOf text Is Label Then
                        text.foreground = New SolidColorBrush(Colors.Black)
                    End If
                Next
                For Each text As Object In helpmenu.Children
                    If TypeOf text Is TextBlock Then
                        text.foreground = New SolidColorBrush(Colors.Black)
                    ElseIf TypeOf text Is Label Then
                        text.foreground = New SolidColorBrush(Colors.Black)
                    End If
                Next
            ' This is the fallback for every other code, including values the caller did not mean
            ' as a theme. It paints aqua, so an unrecognised code shows up as aqua text rather
            ' than being rejected or leaving the colours unchanged.
            Case Else
                myappsaddfilelabel.Foreground = New SolidColorBrush(Colors.Aqua)
                myappsaddfolderlabel.Foreground = New SolidColorBrush(Colors.Aqua)
                myappsbackfolderlabel.Foreground = New SolidColorBrush(Colors.Aqua)
                myappsclearalllabel.Foreground = New SolidColorBrush(Colors.Aqua)
                settingslabel.Foreground = New SolidColorBrush(Colors.Aqua)
                helplabel.Foreground = New SolidColorBrush(Colors.Aqua)
                aboutlabel.Foreground = New SolidColorBrush(Colors.Aqua)
                exitlabel.Foreground = New SolidColorBrush(Colors.Aqua)
                abouttext.Foreground = New SolidColorBrush(Colors.Aqua)
                personallabel.Foreground = New SolidColorBrush(Colors.Aqua)
                myappslabel.Foreground = New SolidColorBrush(Colors.Aqua)
                musiclabel.Foreground = New SolidColorBrush(Colors.Aqua)
                cursoreffectlabel.Foreground = New SolidColorBrush(Colors.Aqua)
                cursoreffectnotif.Foreground = New SolidColorBrush(Colors.Aqua)
                cursoreffectenable.Foreground = New SolidColorBrush(Colors.Aqua)
                cursoreffectselectlabel.Foreground = New SolidColorBrush(Colors.Aqua)
                explorerlabel.Foreground = New SolidColorBrush(Colors.Aqua)
                paintlabel.Foreground = New SolidColorBrush(Colors.Aqua)
                notepadlabel.Foreground = New SolidColorBrush(Colors.Aqua)
                calculatorlabel.Foreground = New SolidColorBrush(Colors.Aqua)
                controllabel.Foreground = New SolidColorBrush(Colors.Aqua)
                multitype0.Foreground = New SolidColorBrush(Colors.Aqua)
                multitype1.Foreground = New SolidColorBrush(Colors.Aqua)
                multitype2.Foreground = New SolidColorBrush(Colors.Aqua)
                multitype3.Foreground = New SolidColorBrush(Colors.Aqua)
                multitype4.Foreground = New SolidColorBrush(Colors.Aqua)
                multitype5.Foreground = New SolidColorBrush(Colors.Aqua)
                quicknotefonttext.Foreground = New SolidColorBrush(Colors.Aqua)
                quicknotenewtext.Foreground = New SolidColorBrush(Colors.Aqua)
                quicknoteopentext.Foreground = New SolidColorBrush(Colors.Aqua)
                quicknotesavetext.Foreground = New SolidColorBrush(Colors.Aqua)
                quicknotesaveastext.Foreground = New SolidColorBrush(Colors.Aqua)
                abouttitle.Foreground = New SolidColorBrush(Colors.Aqua)
                copyhistorylabel.Foreground = New SolidColorBrush(Colors.Aqua)
                copyhistoryrecentcombinelabel.Foreground = New SolidColorBrush(Colors.Aqua)
                copyhistoryrecentlabel.Foreground = New SolidColorBrush(Colors.Aqua)
                copyhistoryrecent1date.Foreground = New SolidColorBrush(Colors.Aqua)
                copyhistoryrecent1text.Foreground = New SolidColorBrush(Colors.Aqua)
                copyhistoryrecent2date.Foreground = New SolidColorBrush(Colors.Aqua)
                copyhistoryrecent2text.Foreground = New SolidColorBrush(Colors.Aqua)
                copyhistoryrecent3date.Foreground = New SolidColorBrush(Colors.Aqua)
                copyhistoryrecent3text.Foreground = New SolidColorBrush(Colors.Aqua)
                copyhistoryenable.Foreground = New SolidColorBrush(Colors.Aqua)
                ' This is the same four-panel pass as in the other branches, painting aqua; as
                ' there, text nested inside container children is not reached.
                For Each text As Object In myappslistgrid.Children
                    If TypeOf text Is TextBlock Then
                        text.foreground = New SolidColorBrush(Colors.Aqua)
                    ElseIf TypeOf text Is Label Then
                        text.foreground = New SolidColorBrush(Colors.Aqua)
                    End If
                Next
                For Each text As Object In myfolderlistgrid.Children
                    If TypeOf text Is TextBlock Then
                        text.foreground = New SolidColorBrush(Colors.Aqua)
                    ElseIf TypeOf text Is Label Then
                        text.foreground = New SolidColorBrush(Colors.Aqua)
                    End If
                Next
                For Each text As Object In bar.Children
                    If TypeOf text Is TextBlock Then
                        text.foreground = New SolidColorBrush(Colors.Aqua)
                    ElseIf TypeOf text Is Label Then
                        text.foreground = New SolidColorBrush(Colors.Aqua)
                    End If
                Next
                ' This is the final loop of the aqua branch. Once it finishes, every named control
                ' and each direct TextBlock or Label child of the four panels carries the new
                ' colour, and the method returns.
                For Each text As Object In helpmenu.Children
                    If TypeOf text Is TextBlock Then
                        text.foreground = New SolidColorBrush(Colors.Aqua)
                    ElseIf TypeOf text Is Label Then
                        text.foreground = New SolidColorBrush(Colors.Aqua)
                    End If
                Next
        End Select
    End Sub

End Class
