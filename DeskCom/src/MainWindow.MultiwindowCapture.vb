Imports System.Windows
Imports System.Windows.Interop

Partial Public Class MainWindow
    Inherits Window

#Region "多窗口特效"

    ''' <summary>
    ''' Handles one tick by reading the state of the left mouse button. While the button stays down,
    ''' successive ticks alternate between a capture step and a record step. So one press that spans
    ''' two ticks first notes a foreground window and then files it. The capture step passes
    ''' windowisclick, forewindow and winpos to the record step. The record step writes into
    ''' winlist1 to winlist4 and currentwin1 to currentwin4. Both steps leave window1 to window4
    ''' running or stopped to match the number of areas that multimode gives. A press shorter than
    ''' one tick can be missed, because only the button state at each tick is seen.
    ''' </summary>
    Private Sub multiwindowmove_Tick(sender As Object, e As EventArgs)

        ' Mouse state is polled because a click in another program's window raises no event in
        ' this one.
        If Windows.Forms.Control.MouseButtons = Windows.Forms.MouseButtons.Left Then  '判断鼠标是否按下
            ' The flag alternates while the left button is down. A tick that finds it False
            ' captures the foreground window and the press area. The next such tick goes to the
            ' record branch.
            If windowisclick = False Then
                ' The flag is set before the capture work. If anything below throws out of the
                ' handler, the next tick with the button still held goes to the record step
                ' instead of capturing a second time.
                windowisclick = True
                ' All four timers stop first; the mode's branch restarts only the ones it uses.
                window1.Stop()
                window2.Stop()
                window3.Stop()
                window4.Stop()
                ' Both values are screen coordinates from the Forms API. They are compared as they
                ' are with multivertical.Left, multihorizontal.Top and multihorizontal2.Top, so
                ' the area tests place the press correctly only when those divider values use the
                ' same screen units.
                Dim mousex, mousey As Integer
                ' X and Y come from two separate MousePosition reads. With a moving cursor they
                ' can belong to slightly different instants, but the area tests below treat them
                ' as one point.
                mousex = Windows.Forms.Control.MousePosition.X '实时获取鼠标x
                mousey = Windows.Forms.Control.MousePosition.Y '实时获取鼠标y
                ' This handle is kept in forewindow until the record tick.
                forewindow = GetForegroundWindow()

                ' winpos is the area under the mouse at the press. Mode 1 is left 1 and right 2;
                ' mode 2 is top 1 and bottom 2; mode 3 is left column top 1, bottom 2, right 3;
                ' mode 4 is left 1, right column top 2, bottom 3; mode 5 is a 2x2 grid numbered
                ' down each column. Mode 0 matches no branch, so all four timers stay stopped.
                If multimode = 1 Then
                    ' The test is strictly less than, so a press exactly on the divider counts as
                    ' the right-hand area. Example: with multivertical.Left at 960, x 959 gives
                    ' winpos 1 and x 960 gives winpos 2.
                    If mousex < multivertical.Left Then
                        winpos = 1
                    Else
                        winpos = 2
                    End If
                    ' Each mode runs one timer per area: two for modes 1 and 2, three for modes 3
                    ' and 4, four for mode 5.
                    window1.Start()
                    ' All four timers were stopped above, and each mode branch then starts the
                    ' ones it needs. So which timers run after the capture step depends only on
                    ' multimode, not on what was running before.
                    window2.Start()
                    window3.Stop()
                    window4.Stop()
                ElseIf multimode = 2 Then
                    ' Same split on the other axis. Example: with multihorizontal.Top at 540, y
                    ' 300 gives winpos 1 and y 540 gives winpos 2.
                    If mousey < multihorizontal.Top Then
                        winpos = 1
                    Else
                        winpos = 2
                    End If
                    window1.Start()
                    window2.Start()
                    window3.Stop()
                    window4.Stop()
                ElseIf multimode = 3 Then
                    ' The vertical divider is tested first, and only a press left of it is checked
                    ' against multihorizontal.Top. Example: with Left 960 and Top 540, presses at
                    ' (1500, 100) and at (1500, 900) both give winpos 3.
                    If mousex < multivertical.Left Then
                        If mousey < multihorizontal.Top Then
                            winpos = 1
                        Else
                            winpos = 2
                        End If
                    Else
                        winpos = 3
                    End If
                    window1.Start()
                    window2.Start()
                    window3.Start()
                    window4.Stop()
                ElseIf multimode = 4 Then
                    ' The layout is the mirror of mode 3. Every press left of the divider is area
                    ' 1, and only the right column is split by multihorizontal.Top. Example: with
                    ' Left 960 and Top 540, (400, 900) gives 1 and (1500, 900) gives 3.
                    If mousex < multivertical.Left Then
                        winpos = 1
                    Else
                        If mousey < multihorizontal.Top Then
                            winpos = 2
                        Else
                            winpos = 3
                        End If

                    End If
                    window1.Start()
                    window2.Start()
                    window3.Start()
                    window4.Stop()
                ElseIf multimode = 5 Then
                    ' Example: with Left 960, multihorizontal.Top 540 and multihorizontal2.Top
                    ' 300, a press at (1200, 400) gives winpos 4. A press at (600, 400) in the
                    ' left column gives winpos 1.
                    If mousex < multivertical.Left Then
                        If mousey < multihorizontal.Top Then
                            winpos = 1
                        Else
                            winpos = 2
                        End If
                    Else
                        ' The right column has its own divider, so its rows can split at a
                        ' different height from the left column.
                        If mousey < multihorizontal2.Top Then
                            winpos = 3
                        Else
                            winpos = 4
                        End If
                    End If
                    ' The record step applies the same per-mode start and stop pattern again at
                    ' its end.
                    window1.Start()
                    window2.Start()
                    window3.Start()
                    window4.Start()
                End If


            Else
                ' Second tick with the button still down. Clearing the flag makes the tick after
                ' this one capture again. This tick records the handle taken on the capture tick.
                windowisclick = False
                ' This window's own handle, so a click on the helper itself is not recorded.
                Dim hHandle As IntPtr = New WindowInteropHelper(Me).Handle
                ' The title length and text are read before any exclusion test. So they are
                ' fetched even for a handle that is then skipped, including 0 and this program's
                ' own windows.
                Dim winlen As Integer = GetWindowTextLength(forewindow) '获取活动窗口标题长度
                ' The buffer is filled with winlen spaces so the title has room. cch is winlen + 1
                ' to leave space for the terminating null.
                Dim winname As String = Space(winlen) '设置winname长度，防止出现乱码  
                ' Because cch is winlen + 1, at most winlen characters are written, even if the
                ' title grew between the length call and this call.
                GetWindowText(forewindow, winname, winlen + 1) '获取激活窗口的标题
                ' Keeps only the first winlen characters of the buffer.
                Dim winname1 As String = Strings.Left(winname, winlen) '从字符串左开始截取winname的winlen个字

                '排除桌面
                If forewindow <> 0 Then
                    '排除自身中的窗口
                    If forewindow <> hHandle Then
                        ' Settings, about, help and album belong to this program and are skipped
                        ' as well.
                        If forewindow <> New WindowInteropHelper(settings).Handle Then
                            ' Each helper window is wrapped in a new WindowInteropHelper only to
                            ' read its handle. A window whose native handle does not exist yet
                            ' gives IntPtr.Zero, which cannot equal forewindow here because 0 was
                            ' already ruled out.
                            If forewindow <> New WindowInteropHelper(about).Handle Then
                                If forewindow <> New WindowInteropHelper(help).Handle Then
                                    If forewindow <> New WindowInteropHelper(album).Handle Then
                                        ' A window with an empty title is never recorded.
                                        If Not winname1 = "" Then
                                            ' Any exception while classifying is swallowed, so the
                                            ' timers below are still restarted.
                                            Try
                                                ' For modes 1 to 5, a run that raises no exception
                                                ' appends the handle to exactly one of winlist1 to
                                                ' winlist4 and makes it that list's current window.
                                                ' Mode 0, or any value outside 1 to 5, matches no
                                                ' branch and records nothing, but the timers are
                                                ' still restarted below.
                                                If multimode = 1 Then
                                                    ' The area the window is stored in comes from the
                                                    ' value returned for the window itself, not from
                                                    ' where the mouse was. In modes 1 and 2, winpos is
                                                    ' only passed along.
                                                    Dim winpos1 = multireturnleft(forewindow, winpos)
                                                    ' Example: if multireturnleft gives 400 and
                                                    ' multivertical.Left is 960, the handle goes to
                                                    ' winlist1 even when the press was at x 1500 with
                                                    ' winpos 2. A returned value equal to Left goes to
                                                    ' the right side.
                                                    If winpos1 < multivertical.Left Then '左边
                                                        ' multiclearlist is called with the same handle
                                                        ' before every Add in every branch.
                                                        multiclearlist(forewindow)
                                                        ' Each Add appends, so the most recent addition sits
                                                        ' last in winlist1. The fallbacks elsewhere read
                                                        ' that entry at index Count - 1.
                                                        winlist1.Add(forewindow)
                                                        ' currentwin1 now holds the handle just clicked,
                                                        ' whatever it held before.
                                                        currentwin1 = forewindow
                                                        ' The other area's current window falls back to the
                                                        ' newest entry of its list, or 0 when that list is
                                                        ' empty.
                                                        If winlist2.Count > 0 Then
                                                            ' In modes 1 and 2 the other area's current window
                                                            ' is reset on every record, whatever winpos was. In
                                                            ' modes 3 to 5, only the pressed area is touched.
                                                            currentwin2 = winlist2(winlist2.Count - 1)
                                                        Else
                                                            ' 0 is the same value that the record step treats as
                                                            ' no window when it checks forewindow.
                                                            currentwin2 = 0

                                                        End If

                                                    Else '右边
                                                        ' Mirror of the left case. A value at or right of
                                                        ' multivertical.Left is stored in winlist2, and
                                                        ' currentwin1 falls back to winlist1's last entry or
                                                        ' 0. Example: a returned 960 with Left 960 lands
                                                        ' here.
                                                        multiclearlist(forewindow)
                                                        winlist2.Add(forewindow)
                                                        currentwin2 = forewindow
                                                        If winlist1.Count > 0 Then
                                                            currentwin1 = winlist1(winlist1.Count - 1)

                                                        Else
                                                            currentwin1 = 0
                                                        End If

                                                    End If

                                                ElseIf multimode = 2 Then
                                                    ' The vertical position comes from multireturntop,
                                                    ' given the pressed area, and is compared with
                                                    ' multihorizontal.Top. Example: with Top 540, a
                                                    ' returned 600 goes to the lower list winlist2 and
                                                    ' 200 goes to winlist1.
                                                    Dim winpos1 = multireturntop(forewindow, winpos)
                                                    ' The test is strictly less than, so a returned
                                                    ' value equal to multihorizontal.Top is filed in the
                                                    ' lower list.
                                                    If winpos1 < multihorizontal.Top Then '上边
                                                        multiclearlist(forewindow)
                                                        winlist1.Add(forewindow)
                                                        currentwin1 = forewindow
                                                        If winlist2.Count > 0 Then
                                                            currentwin2 = winlist2(winlist2.Count - 1)
                                                        Else
                                                            currentwin2 = 0
                                                        End If


                                                    Else '下边
                                                        multiclearlist(forewindow)
                                                        winlist2.Add(forewindow)
                                                        currentwin2 = forewindow
                                                        ' Only currentwin1 is reset here; the handle just
                                                        ' stored stays current for area 2.
                                                        If winlist1.Count > 0 Then

                                                            currentwin1 = winlist1(winlist1.Count - 1)
                                                        Else
                                                            currentwin1 = 0
                                                        End If


                                                    End If

                                                ElseIf multimode = 3 Then
                                                    ' Column first: the value from multireturnleft picks
                                                    ' left or right. Only a left-column window also asks
                                                    ' multireturntop for its row.
                                                    Dim winpos1 = multireturnleft(forewindow, winpos)
                                                    If winpos1 < multivertical.Left Then
                                                        ' In this column, multiclearlist runs once here,
                                                        ' before the row is known, and again just before the
                                                        ' Add. So a left-column window passes through it
                                                        ' twice with the same handle.
                                                        multiclearlist(forewindow)
                                                        Dim winpos2 = multireturntop(forewindow, winpos)
                                                        ' Example: with multihorizontal.Top 540, a returned
                                                        ' top of 300 is stored in winlist1. With winpos 2
                                                        ' from the press, currentwin2 then falls back to
                                                        ' winlist2's last entry or 0, and currentwin3 keeps
                                                        ' its value.
                                                        If winpos2 < multihorizontal.Top Then
                                                            multiclearlist(forewindow)
                                                            winlist1.Add(forewindow)
                                                            currentwin1 = forewindow

                                                            ' Only the area the mouse was pressed in (winpos)
                                                            ' gets its current window reset. If winpos is this
                                                            ' same area, nothing else changes, and the remaining
                                                            ' area keeps its current value.
                                                            If winpos = 3 Then
                                                                ' Area 3 is the right column here. The Count test
                                                                ' keeps an empty winlist3 from being indexed and
                                                                ' gives 0 instead.
                                                                If winlist3.Count > 0 Then
                                                                    currentwin3 = winlist3(winlist3.Count - 1)
                                                                Else
                                                                    currentwin3 = 0
                                                                End If

                                                            ElseIf winpos = 2 Then
                                                                If winlist2.Count > 0 Then
                                                                    currentwin2 = winlist2(winlist2.Count - 1)
                                                                Else
                                                                    currentwin2 = 0
                                                                End If

                                                            End If


                                                        Else
                                                            ' Lower-left cell, area 2. A press in area 1 or 3
                                                            ' resets that area's current window; a press in area
                                                            ' 2 changes no other area.
                                                            multiclearlist(forewindow)
                                                            winlist2.Add(forewindow)
                                                            currentwin2 = forewindow
                                                            If winpos = 1 Then
                                                                If winlist1.Count > 0 Then
                                                                    currentwin1 = winlist1(winlist1.Count - 1)
                                                                Else
                                                                    currentwin1 = 0
                                                                End If

                                                            ElseIf winpos = 3 Then
                                                                If winlist3.Count > 0 Then
                                                                    currentwin3 = winlist3(winlist3.Count - 1)
                                                                Else
                                                                    currentwin3 = 0
                                                                End If

                                                            End If

                                                        End If

                                                    Else '右边
                                                        ' The right column is a single area in this mode, so
                                                        ' no row is computed and the handle goes straight to
                                                        ' winlist3.
                                                        multiclearlist(forewindow)
                                                        winlist3.Add(forewindow)
                                                        currentwin3 = forewindow
                                                        If winpos = 1 Then
                                                            If winlist1.Count > 0 Then
                                                                currentwin1 = winlist1(winlist1.Count - 1)
                                                            Else
                                                                currentwin1 = 0
                                                            End If

                                                        ElseIf winpos = 2 Then
                                                            If winlist2.Count > 0 Then
                                                                currentwin2 = winlist2(winlist2.Count - 1)
                                                            Else
                                                                currentwin2 = 0
                                                            End If

                                                        End If

                                                    End If

                                                ElseIf multimode = 4 Then
                                                    Dim winpos1 = multireturnleft(forewindow, winpos)
                                                    ' This mode tests with greater-than, so a value
                                                    ' exactly on a divider counts as area 1 (left) or
                                                    ' area 2 (upper right). Modes 1, 3 and 5 test with
                                                    ' less-than, so an equal value goes to the right or
                                                    ' lower area there.
                                                    If winpos1 > multivertical.Left Then
                                                        ' As in mode 3's left column, multiclearlist runs
                                                        ' here and again before the Add.
                                                        multiclearlist(forewindow)
                                                        Dim winpos2 = multireturntop(forewindow, winpos)
                                                        ' Example: with multihorizontal.Top 540, a returned
                                                        ' top of 600 is stored in winlist3 (lower right). A
                                                        ' returned 540 or 200 is stored in winlist2 (upper
                                                        ' right).
                                                        If winpos2 > multihorizontal.Top Then
                                                            multiclearlist(forewindow)
                                                            winlist3.Add(forewindow)
                                                            currentwin3 = forewindow
                                                            If winpos = 1 Then
                                                                If winlist1.Count > 0 Then
                                                                    currentwin1 = winlist1(winlist1.Count - 1)
                                                                Else
                                                                    currentwin1 = 0
                                                                End If

                                                            ElseIf winpos = 2 Then
                                                                If winlist2.Count > 0 Then
                                                                    currentwin2 = winlist2(winlist2.Count - 1)
                                                                Else
                                                                    currentwin2 = 0
                                                                End If

                                                            End If

                                                        Else

                                                            ' Upper-right cell, area 2 in this mode. A press in
                                                            ' area 1 or 3 resets that area's current window.
                                                            multiclearlist(forewindow)
                                                            winlist2.Add(forewindow)
                                                            currentwin2 = forewindow
                                                            If winpos = 1 Then
                                                                If winlist1.Count > 0 Then
                                                                    currentwin1 = winlist1(winlist1.Count - 1)
                                                                Else
                                                                    currentwin1 = 0
                                                                End If

                                                            ElseIf winpos = 3 Then
                                                                If winlist3.Count > 0 Then
                                                                    currentwin3 = winlist3(winlist3.Count - 1)
                                                                Else
                                                                    currentwin3 = 0
                                                                End If

                                                            End If

                                                        End If
                                                    Else

                                                        ' Left column, area 1. Example: a returned left of
                                                        ' 960 with multivertical.Left 960 is not greater, so
                                                        ' it lands here.
                                                        multiclearlist(forewindow)
                                                        winlist1.Add(forewindow)
                                                        currentwin1 = forewindow
                                                        If winpos = 3 Then
                                                            If winlist3.Count > 0 Then
                                                                currentwin3 = winlist3(winlist3.Count - 1)
                                                            Else
                                                                currentwin3 = 0
                                                            End If

                                                        ElseIf winpos = 2 Then
                                                            If winlist2.Count > 0 Then
                                                                currentwin2 = winlist2(winlist2.Count - 1)
                                                            Else
                                                                currentwin2 = 0
                                                            End If

                                                        End If

                                                    End If

                                                ElseIf multimode = 5 Then
                                                    ' Example: a press at x 300, y 700 with
                                                    ' multivertical.Left 960 and multihorizontal.Top 540
                                                    ' gives winpos 2. If the window's returned values
                                                    ' are 1200 and 200, with multihorizontal2.Top 500,
                                                    ' it goes to winlist3 and becomes currentwin3.
                                                    ' currentwin2 is then set to the last entry of
                                                    ' winlist2, or 0.
                                                    Dim winpos1 = multireturnleft(forewindow, winpos)
                                                    ' Unlike modes 3 and 4, this mode calls
                                                    ' multiclearlist only once per record, right before
                                                    ' each Add.
                                                    If winpos1 < multivertical.Left Then '第一列
                                                        Dim winpos2 = multireturntop(forewindow, winpos)
                                                        ' Left-column rows split on multihorizontal.Top, the
                                                        ' same divider the capture step used for left-column
                                                        ' presses.
                                                        If winpos2 < multihorizontal.Top Then '第一行
                                                            multiclearlist(forewindow)
                                                            winlist1.Add(forewindow)
                                                            currentwin1 = forewindow
                                                            ' Of the other three cells, only the one matching
                                                            ' winpos is reset. A winpos of 1 matches none of
                                                            ' these tests, so no other area changes.
                                                            If winpos = 3 Then
                                                                If winlist3.Count > 0 Then
                                                                    currentwin3 = winlist3(winlist3.Count - 1)
                                                                Else
                                                                    currentwin3 = 0
                                                                End If

                                                            ElseIf winpos = 2 Then
                                                                If winlist2.Count > 0 Then
                                                                    currentwin2 = winlist2(winlist2.Count - 1)
                                                                Else
                                                                    currentwin2 = 0
                                                                End If

                                                            ElseIf winpos = 4 Then
                                                                If winlist4.Count > 0 Then
                                                                    currentwin4 = winlist4(winlist4.Count - 1)
                                                                Else
                                                                    currentwin4 = 0
                                                                End If

                                                            End If
                                                        Else '第二行

                                                            ' Lower-left cell, area 2. Areas 1, 3 and 4 are
                                                            ' reset only when the press was in them.
                                                            multiclearlist(forewindow)
                                                            winlist2.Add(forewindow)
                                                            currentwin2 = forewindow
                                                            If winpos = 3 Then
                                                                If winlist3.Count > 0 Then
                                                                    currentwin3 = winlist3(winlist3.Count - 1)
                                                                Else
                                                                    currentwin3 = 0
                                                                End If

                                                            ElseIf winpos = 1 Then
                                                                If winlist1.Count > 0 Then
                                                                    currentwin1 = winlist1(winlist1.Count - 1)
                                                                Else
                                                                    currentwin1 = 0
                                                                End If

                                                            ElseIf winpos = 4 Then
                                                                If winlist4.Count > 0 Then
                                                                    currentwin4 = winlist4(winlist4.Count - 1)
                                                                Else
                                                                    currentwin4 = 0
                                                                End If

                                                            End If

                                                        End If


                                                    Else '第二列
                                                        Dim winpos2 = multireturntop(forewindow, winpos)
                                                        ' Right-column rows split on multihorizontal2.Top,
                                                        ' the divider the capture step used for right-column
                                                        ' presses. So a right-column window can land in a
                                                        ' different row than a left-column window at the
                                                        ' same height.
                                                        If winpos2 < multihorizontal2.Top Then '第一行
                                                            multiclearlist(forewindow)
                                                            winlist3.Add(forewindow)
                                                            currentwin3 = forewindow
                                                            If winpos = 1 Then
                                                                If winlist1.Count > 0 Then
                                                                    currentwin1 = winlist1(winlist1.Count - 1)
                                                                Else
                                                                    currentwin1 = 0
                                                                End If

                                                            ElseIf winpos = 2 Then
                                                                If winlist2.Count > 0 Then
                                                                    currentwin2 = winlist2(winlist2.Count - 1)
                                                                Else
                                                                    currentwin2 = 0
                                                                End If

                                                            ElseIf winpos = 4 Then
                                                                If winlist4.Count > 0 Then
                                                                    currentwin4 = winlist4(winlist4.Count - 1)
                                                                Else
                                                                    currentwin4 = 0
                                                                End If

                                                            End If

                                                        Else '第二行
                                                            ' Lower-right cell, area 4. Example: a returned left
                                                            ' of 1200 and top of 700, with Left 960 and
                                                            ' multihorizontal2.Top 500, lands here. With winpos
                                                            ' 1 from the press, currentwin1 then falls back to
                                                            ' winlist1's last entry or 0.
                                                            multiclearlist(forewindow)
                                                            winlist4.Add(forewindow)
                                                            currentwin4 = forewindow
                                                            If winpos = 3 Then
                                                                If winlist3.Count > 0 Then
                                                                    currentwin3 = winlist3(winlist3.Count - 1)
                                                                Else
                                                                    currentwin3 = 0
                                                                End If

                                                            ElseIf winpos = 1 Then
                                                                If winlist1.Count > 0 Then
                                                                    currentwin1 = winlist1(winlist1.Count - 1)
                                                                Else
                                                                    currentwin1 = 0
                                                                End If

                                                            ElseIf winpos = 2 Then
                                                                If winlist2.Count > 0 Then
                                                                    currentwin2 = winlist2(winlist2.Count - 1)
                                                                Else
                                                                    currentwin2 = 0
                                                                End If

                                                            End If

                                                        End If

                                                    End If

                                                End If


                                            Catch ex As Exception

                                            End Try

                                        End If
                                    End If
                                End If

                                ' Reached only when the foreground handle is not 0, this window,
                                ' settings or about. A help or album foreground still gets here.
                                ' Setting forewindow to 0 means a record tick without a fresh
                                ' capture stops at the 0 check and records nothing.
                                forewindow = 0
                                ' Mode 0 leaves every timer stopped. This matches the capture
                                ' step, where mode 0 starts none.
                                If multimode = 0 Then
                                    window1.Stop()
                                    window2.Stop()
                                    window3.Stop()
                                    window4.Stop()

                                ElseIf multimode = 1 Then
                                    ' Modes 1 and 2 run the two timers for their two areas.
                                    window1.Start()
                                    window2.Start()
                                    window3.Stop()
                                    window4.Stop()

                                ElseIf multimode = 2 Then
                                    window1.Start()
                                    window2.Start()
                                    window3.Stop()
                                    window4.Stop()

                                ElseIf multimode = 3 Then
                                    ' Modes 3 and 4 run three timers for their three areas.
                                    window1.Start()
                                    window2.Start()
                                    window3.Start()
                                    window4.Stop()

                                ElseIf multimode = 4 Then
                                    window1.Start()
                                    window2.Start()
                                    window3.Start()
                                    window4.Stop()
                                Else
                                    ' Every multimode value other than 0 to 4 takes this branch
                                    ' and starts all four timers.
                                    window1.Start()
                                    window2.Start()
                                    window3.Start()
                                    window4.Start()

                                End If

                            End If
                        End If
                    End If
                End If

            End If
        Else
            ' The button is up, so the next press captures afresh even after a one-tick click.
            windowisclick = False
        End If


    End Sub


#End Region

End Class
