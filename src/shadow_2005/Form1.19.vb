' Handles the main form's mouse, menu and button events for a tree shadow display. Mouse moves
' over pb_main pan the view, update rubber-band points and distance labels, drag the title or
' compass, or hit-test trees and area points to choose a cursor, and mouse-up commits the pending
' drag. Most handlers change shared module state, such as soperation, synch, the tree and area
' arrays or the current month, day and minute, and then call dsp_scrn to redraw, often after
' clear_ali. A mode set from a menu (soperation, point_move, tree_move, synch) decides which
' branch later mouse events take, and mouse-up or a right click sets it back to zero.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports shadow_2005.main_code
Imports shadow_2005.routines
Namespace shadow_2005
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Routes each mouse move by the current mode, checked in a fixed order: pan drag (soperation
	''' 20), two-point measuring (synch), prompt-only modes, point and tree drags, title and compass
	''' drags, live distance, and finally hover hit-testing that only sets the cursor.
	''' </summary>
	Private Sub pb_main_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_main.MouseMove
        ' The pick position is stored before the anaz check, so it stays current even when the
        ' rest of the handler is skipped.
        pb_main_xpick = e.X
        pb_main_ypick = e.Y
        Dim a, b, c As Single
        Dim i, j As Short
        If anaz Then Exit Sub
        ' Pan drag: x1 and y1 are the pointer's movement since the previous event, and midd_x and
        ' midd_y are then reset to this position, so each event moves the view by only that
        ' increment. Moving the pointer 5 pixels left gives x1 = 5, which raises the horizontal
        ' scroll value by 5.
        If soperation = 20 Then
            c = 1
            a = vb_hsb.Value
            b = vb_vsb.Value
            x1 = midd_x - e.X
            y1 = midd_y - e.Y
            midd_x = e.X
            midd_y = e.Y
            x1 = x1 * c
            y1 = y1 * c
            ' When both deltas are zero the handler leaves without redrawing; in every other case
            ' both branches apply the same clamped scroll and redraw.
            If a = a + x1 Then
                If b = b + y1 Then Exit Sub
                a = a + x1
                b = b + y1
                ' Clamping keeps the new values inside each scrollbar's Minimum..Maximum, because
                ' assigning an out-of-range Value to a scrollbar throws.
                a = System.Math.Max(vb_hsb.Minimum, System.Math.Min(vb_hsb.Maximum, a))
                b = System.Math.Max(vb_vsb.Minimum, System.Math.Min(vb_vsb.Maximum, b))
                ' mmb is True only while the two scroll values are written, so any code that reads
                ' it during those writes sees True, and it is False again before the redraw.
                mmb = True
                vb_hsb.Value = a
                vb_vsb.Value = b
                mmb = False
                dsp_scrn()
            Else
                a = a + x1
                b = b + y1
                a = System.Math.Max(vb_hsb.Minimum, System.Math.Min(vb_hsb.Maximum, a))
                b = System.Math.Max(vb_vsb.Minimum, System.Math.Min(vb_vsb.Maximum, b))
                mmb = True
                vb_hsb.Value = a
                vb_vsb.Value = b
                mmb = False
                dsp_scrn()
            End If
            Exit Sub
        End If
        If synch = 1 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
            do_mmess(True, "Pick first point")
            Exit Sub
        ElseIf synch = 2 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
            convert_to_map(pb_main_xpick, pb_main_ypick)
            user_point_x2 = pixel_x
            user_point_y2 = pixel_y
            user_point2 = 1
            pixel_x = Int(get_distance(pixel_x, pixel_y, user_point_x, user_point_y))
            user_text = "Pick 2nd point: " & pixel_x & " pixels"
            dsp_scrn()
            Exit Sub
        End If
        ' These modes only show a cross cursor and a prompt; this handler does nothing else for
        ' them.
        If soperation = 2 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
            do_mmess(True, "Pick first point")
        ElseIf soperation = 5 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
            do_mmess(True, "Pick first corner")
        ElseIf soperation = 9 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
            do_mmess(True, "Pick grid reference point")
        ElseIf soperation = 8 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
            do_mmess(True, "Pick screen centre")
        ElseIf soperation = 11 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
            do_mmess(True, "Pick screen centre")
        ElseIf point_move <> 0 Then
            convert_to_map(pb_main_xpick, pb_main_ypick)
            user_point_x2 = pixel_x
            user_point_y2 = pixel_y
            user_point2 = 1
            user_text = ""
            dsp_scrn()
            Exit Sub
        ElseIf tree_move <> 0 Then
            convert_to_map(pb_main_xpick, pb_main_ypick)
            user_point_x2 = pixel_x
            user_point_y2 = pixel_y
            user_point2 = 1
            user_text = ""
            dsp_scrn()
            Exit Sub
        ElseIf soperation = 10 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.SizeAll
            title_x = pb_main_xpick - user_point_x
            title_y = pb_main_ypick - user_point_y
            If title_x < 0 Then title_x = 0
            If title_y < 0 Then title_y = 0
            If title_x + title_w > pb_main.Width Then title_x = pb_main.Width - title_w
            If title_y + title_h > pb_main.Height Then title_y = pb_main.Height - title_h
            dsp_scrn()
        ElseIf soperation = 7 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.SizeAll
            compass_x = pb_main_xpick - user_point_x
            compass_y = pb_main_ypick - user_point_y
            If compass_x < 0 Then compass_x = 0
            If compass_y < 0 Then compass_y = 0
            If compass_x + compass_w > pb_main.Width Then compass_x = pb_main.Width - compass_w
            If compass_y + compass_h > pb_main.Height Then compass_y = pb_main.Height - compass_h
            dsp_scrn()
        ElseIf soperation = 6 Or soperation = 8 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
            convert_to_map(pb_main_xpick, pb_main_ypick)
            user_point_x2 = pixel_x
            user_point_y2 = pixel_y
            user_point2 = 2
            user_text = ""
            dsp_scrn()
        ElseIf soperation = 1 Or soperation = 3 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
            convert_to_map(pb_main_xpick, pb_main_ypick)
            user_point_x2 = pixel_x
            user_point_y2 = pixel_y
            user_point2 = 1
            pixel_x = user_point_x - pixel_x
            pixel_y = user_point_y - pixel_y
            pixel_x = System.Math.Abs(pixel_x)
            pixel_y = System.Math.Abs(pixel_y)
            pixel_x = (pixel_x ^ 2 + pixel_y ^ 2) ^ 0.5
            pixel_x = pixel_x * picked_mm_per_pix
            user_text = System.Math.Round(pixel_x / 1000, 2) & " meters"
            dsp_scrn()
        Else
            'click on trees
            cas1_short = 10 / bit_zoom
            convert_to_map(e.X, e.Y)
            For loop1_short = 1 To total_trees
                If pixel_x > trees_xpos(loop1_short) - cas1_short And pixel_x < trees_xpos(loop1_short) + cas1_short Then
                    If pixel_y > trees_ypos(loop1_short) - cas1_short And pixel_y < trees_ypos(loop1_short) + cas1_short Then
                        If locked = False Then
                            If current_tree = loop1_short Then
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.SizeAll
                                Exit Sub
                            Else
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            Next loop1_short
            'click on areas
            If Not tot_areas = 0 Then
                cas1_short = 10 / bit_zoom

                convert_to_map(pb_main_xpick, pb_main_ypick)

                For loop1_short = 0 To tot_areas - 1
                    If areas_stat(loop1_short) = 0 Then
                        If pixel_x > areas_poz(loop1_short, 0, 0) - cas1_short Then
                            If pixel_x < areas_poz(loop1_short, 0, 0) + cas1_short Then
                                If pixel_y > areas_poz(loop1_short, 0, 1) - cas1_short Then
                                    If pixel_y < areas_poz(loop1_short, 0, 1) + cas1_short Then
                                        If locked = False Then
                                            If current_area - 1 = loop1_short Then
                                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.SizeAll
                                                Exit Sub
                                            Else
                                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next loop1_short
            End If
            ' For the current area with status 1, its points 0 to 4 are each tested as drag
            ' handles, and a hit gives the SizeAll cursor.
            If Not tot_areas = 0 Then
                If areas_stat(current_area - 1) = 1 Then
                    If Not locked Then

                        cas1_short = 10 / bit_zoom

                        convert_to_map(pb_main_xpick, pb_main_ypick)
                        For loop1_short = 0 To 4
                            If pixel_x > areas_poz(current_area - 1, loop1_short, 0) - cas1_short Then
                                If pixel_x < areas_poz(current_area - 1, loop1_short, 0) + cas1_short Then
                                    If pixel_y > areas_poz(current_area - 1, loop1_short, 1) - cas1_short Then
                                        If pixel_y < areas_poz(current_area - 1, loop1_short, 1) + cas1_short Then
                                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.SizeAll
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                        Next loop1_short
                    End If
                End If
            End If
            ' Nothing was hit, so the default arrow cursor is restored.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        End If
    End Sub
    ''' <summary>
    ''' The minute buttons step the clock by 1, 10 or 60 minutes through inc_min and red_min and
    ''' then refresh the month list; none of them run while anaz is set.
    ''' </summary>
    Private Sub mr2_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mr2_but.Click
        If anaz Then Exit Sub
        inc_min(1)
        update_mon_list()
    End Sub
	Private Sub mr_but_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mr_but.Click
        If anaz Then Exit Sub
        inc_min(10)
        update_mon_list()
    End Sub
	Private Sub ml_but_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ml_but.Click
        If anaz Then Exit Sub
        red_min(10)
        update_mon_list()
    End Sub
	Private Sub ml2_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ml2_but.Click
        If anaz Then Exit Sub
        red_min(1)
        update_mon_list()
    End Sub
	''' <summary>
	''' Saving runs before the drawing objects are disposed. On Error Resume Next lets each later
	''' step run even if an earlier one fails, and the Nothing checks skip bitmaps and graphics that
	''' were never created.
	''' </summary>
	Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        On Error Resume Next
        destroy_options()
        save_file("", 1)
        analyse_win.Dispose()
        blue_bold.Dispose()
        bold_red.Dispose()
        bold_green.Dispose()
        bold_brown.Dispose()
        bold_orange.Dispose()
        If m_bit IsNot Nothing Then m_bit.Dispose()
        If m_gra IsNot Nothing Then m_gra.Dispose()
        If s_bit IsNot Nothing Then s_bit.Dispose()
        If s_gra IsNot Nothing Then s_gra.Dispose()
        If c_bit IsNot Nothing Then c_bit.Dispose()
        If c_gra IsNot Nothing Then c_gra.Dispose()
        kill_files()
    End Sub
    ''' <summary>
    ''' Each Kill is attempted in turn under On Error Resume Next, so a missing temporary file does
    ''' not stop the others from being removed.
    ''' </summary>
    Private Sub kill_files()
        On Error Resume Next
        Kill(napp_path & "ana_day_scan_file.tmp")
        Kill(napp_path & "ana_year_scan_file.tmp")
        Kill(napp_path & "arbor_image.tmp")
        Kill(napp_path & "allavexow_pos.tmp")
    End Sub
	''' <summary>
	''' trace cycles 0, 1, 0 and so on. This toggle, the shadow toggle and the current toggle call
	''' clear_ali before redrawing, whereas the canopy, bold, text and tag toggles below only
	''' redraw.
	''' </summary>
	Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtm.Click
        trace = trace + 1
        If trace > 1 Then trace = 0
        clear_ali()
        dsp_scrn()
    End Sub

	Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ttm.Click
        If shadow = True Then
            shadow = False
        Else
            shadow = True
        End If
        clear_ali()
        dsp_scrn()
    End Sub
	Private Sub pcto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pcto.Click
        If show_current = True Then
            show_current = False
        Else
            show_current = True
        End If
        clear_ali()
        dsp_scrn()
    End Sub

	Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sco.Click
        If canopy = True Then
            canopy = False
        Else
            canopy = True
        End If
        dsp_scrn()
    End Sub
	''' <summary>
	''' Entering a pick mode sets soperation, which the mouse handlers then read; disable_gaff(0) is
	''' called on entry and disable_gaff(True) when mouse-up ends the mode.
	''' </summary>
	Private Sub mt_mdtp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mt_mdtp.Click
        soperation = 2
        disable_gaff(0)
    End Sub
	Private Sub ubcl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubcl.Click
        If bold_canopy = True Then
            bold_canopy = False
        Else
            bold_canopy = True
        End If
        dsp_scrn()
    End Sub
	Private Sub utth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles utth.Click
        If back_text = True Then
            back_text = False
        Else
            back_text = True
        End If
        dsp_scrn()
    End Sub

	Private Sub sttag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sttag.Click
        If show_tag = True Then
            show_tag = False
        Else
            show_tag = True
        End If
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' The checks run in order, so a pan drag ends on any button, and a right click cancels any
    ''' pending operation or measurement without committing it.
    ''' </summary>
    Private Sub pb_main_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_main.MouseUp
        If anaz Then Exit Sub

        If soperation = 20 Then
            soperation = 0
            dsp_scrn()
            Exit Sub
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If soperation <> 0 Or synch <> 0 Then
                use_copy = False
                sop_lab.Visible = False
                synch = 0
                soperation = 0
                dsp_scrn()
                disable_gaff(True)
            End If
            Exit Sub
        End If
        ' point_move is a 1-based area number and point_move2 the vertex. Status 0 areas keep only
        ' point 0, so the vertex index is ignored for them. The committed position is the last
        ' rubber-band end set by the mouse move.
        If point_move <> 0 Then
            If areas_stat(point_move - 1) = 0 Then
                areas_poz(point_move - 1, 0, 0) = user_point_x2
                areas_poz(point_move - 1, 0, 1) = user_point_y2
            Else
                areas_poz(point_move - 1, point_move2, 0) = user_point_x2
                areas_poz(point_move - 1, point_move2, 1) = user_point_y2
            End If
            point_move = 0
            use_copy = False
            changes = True
            disable_gaff(True)
            dsp_scrn()
            Exit Sub
        End If
        ' Title and compass positions were already updated live during the move, so release only
        ' leaves the mode and flags the change.
        If soperation = 10 Or soperation = 7 Then
            soperation = 0
            dsp_scrn()
            changes = True
            disable_gaff(True)
            Exit Sub
        End If
        ' tree_move holds the 1-based tree number; its position is written from the last
        ' rubber-band point and the drag state is cleared.
        If tree_move <> 0 Then
            trees_xpos(tree_move) = user_point_x2
            trees_ypos(tree_move) = user_point_y2
            tree_move = 0
            use_copy = False
            changes = True
            dsp_scrn()
            disable_gaff(True)
            Exit Sub
        End If
    End Sub
	Private Sub ltp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ltp.Click
        If locked = True Then
            locked = False
        Else
            locked = True
        End If
        dsp_scrn()
    End Sub
	Private Sub pzm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pzm.Click
        If anaz Then Exit Sub
        soperation = 5
        disable_gaff(0)
    End Sub
	Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        zoom_tree()
    End Sub
	''' <summary>
	''' dsp_flag is False while both scroll values change and True again before the single redraw at
	''' zoom 2. The tree's coordinates must lie within the scrollbar ranges, or the assignment
	''' throws.
	''' </summary>
	Private Sub zct1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zct1.Click
        dsp_flag = False
        vb_hsb.Value = trees_xpos(current_tree)
        vb_vsb.Value = trees_ypos(current_tree)
        dsp_flag = True
        bit_zoom = 2
        dsp_scrn()
    End Sub
	Private Sub me_ect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles me_ect.Click
        edit_the_tree()
    End Sub
	''' <summary>
	''' Menu item Index is 0-based and trees are 1-based, so the first item selects tree 1.
	''' </summary>
	Private Sub st_menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles st_menu.Click
        Dim menu As Windows.Forms.MenuItem = sender
        current_tree = menu.Index + 1
        update_menu()
        centre_tree()
    End Sub
    ''' <summary>
    ''' Sizes the per-tree working arrays with total_trees as the upper bound, 801 entries in the
    ''' second dimension and 2 in the third; the dano arrays get twice the tree bound. ReDim without
    ''' Preserve discards their contents, so it is called after each change to total_trees.
    ''' </summary>
    Private Sub redim_arrays()
        ReDim alizon(total_trees, 800, 1)
        ReDim alizon_x(total_trees, 800, 1)
        ReDim dano(total_trees + total_trees, 800, 1)
        ReDim dano_x(total_trees + total_trees, 800, 1)
        ReDim dano_cont(total_trees + total_trees, 800, 1)
    End Sub
	''' <summary>
	''' At most 10 trees are allowed. The new tree is appended at index total_trees, reset and
	''' positioned, and the arrays are resized after that to the new count.
	''' </summary>
	Private Sub atree_m_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles atree_m.Click
        If total_trees >= 10 Then
            MsgBox("Can not Proceed - you have already reached the maximum tree limit of 10.", MsgBoxStyle.Information, "Add New Tree")
            Exit Sub
        End If
        total_trees = total_trees + 1
        current_tree = total_trees
        rst_tree(current_tree)
        mod_tree_position(current_tree)
        redim_arrays()
        changes = True
        update_tree_menu()
        clear_ali()
        dsp_scrn()
    End Sub

	''' <summary>
	''' At least one tree always remains, because deletion needs two or more. Trees from the current
	''' one onward go through copy_tree over adjacent pairs: deleting tree 2 of 4 calls
	''' copy_tree(2,3) and copy_tree(3,4), then the count drops to 3 and the last tree becomes
	''' current.
	''' </summary>
	Private Sub del_mt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles del_mt.Click
        If total_trees < 2 Then Exit Sub
        If MsgBox("Delete the currently active Tree?", MsgBoxStyle.YesNo, "Delete Tree") = MsgBoxResult.No Then Exit Sub
        If current_tree < total_trees Then
            For cas1_short = current_tree To total_trees - 1
                copy_tree(cas1_short, cas1_short + 1)
            Next cas1_short
        End If

        total_trees = total_trees - 1
        current_tree = total_trees

        redim_arrays()
        changes = True
        update_tree_menu()
        clear_ali()
        dsp_scrn()
    End Sub

    ''' <summary>
    ''' The chosen folder is kept in user_other_path so the next dialog opens there; cancelling
    ''' leaves everything unchanged.
    ''' </summary>
    Private Sub ipff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ipff.Click
        ofd.InitialDirectory = user_other_path
        ofd.FileName = ""
        ofd.Filter = "Image Files(*.BMP;*.JPG;*.GIF)|*.BMP;*.JPG;*.GIF|All files (*.*)|*.*"
        ofd.Title = "Open Bitmap File"
        If ofd.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        user_other_path = remove_filename(ofd.FileName)
        set_source(ofd.FileName, True)
        dsp_scrn()
        changes = True
    End Sub
	''' <summary>
	''' Checks only that the clipboard holds a bitmap before calling set_source without a file name;
	''' any other clipboard content shows an error and changes nothing.
	''' </summary>
	Private Sub ppfc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ppfc.Click
        Dim iData As IDataObject
        iData = Windows.Forms.Clipboard.GetDataObject()

        If iData.GetDataPresent(GetType(System.Drawing.Bitmap)) Then
            set_source("", True)
            changes = True
            dsp_scrn()
        Else
            MsgBox("Clipboard is empty or its data is not a bitmap image", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
    End Sub
	''' <summary>
	''' Only print_type 0 draws anything: the screen bitmap m_bit is drawn at the page origin,
	''' scaled to the picture box's current size.
	''' </summary>
	Private Sub pdoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pdoc.PrintPage
        If print_type = 0 Then
            actual_x = 0
            actual_y = 0
            actual_w = pb_main.Width
            actual_h = pb_main.Height
            e.Graphics.DrawImage(m_bit, actual_x, actual_y, actual_w, actual_h)
        End If
    End Sub
	''' <summary>
	''' Toggles the data window, blanks the screen bitmap and redraws, with disable_splitter raised
	''' only for that one dsp_scrn call.
	''' </summary>
	Private Sub sdw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sdw.Click
        data_win = Not data_win
        m_gra.Clear(Color.White)
        pb_main.Refresh()
        disable_splitter = True
        dsp_scrn()
        disable_splitter = False
    End Sub
	Private Sub MenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        zoom_point()
    End Sub
	Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oaw.Click
        analyse_win.Show()
        analyse_win.WindowState = Windows.Forms.FormWindowState.Normal
        analyse_win.BringToFront()
    End Sub
	Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aeb.Click
        add_area()
    End Sub

	Private Sub earea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ear.Click
        edit_area()
    End Sub
	Private Sub MenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles apb.Click
        add_point()
    End Sub
	Private Sub MenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles darea.Click
        delete_area()
    End Sub
	''' <summary>
	''' Menu index 0 selects area 1, and current_area stays 1-based throughout.
	''' </summary>
	Private Sub ap_menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ap_menu.Click
        Dim menu As Windows.Forms.MenuItem = sender
        current_area = menu.Index + 1
        update_area_menu()
        dsp_scrn()
    End Sub
    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    End Sub

    ''' <summary>
    ''' Jumps to day counter 20 of the given month at minute 720, which is 12 hours into the day.
    ''' Months are 0-based, so January is 0 and December 11.
    ''' </summary>
    Private Sub mid_day_mon(ByVal mog As Byte)
        If anaz Then Exit Sub
        cmin = 720
        cday = 20
        cmonth = mog
        clear_ali()
        dsp_scrn()
    End Sub

	Private Sub jun_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles jun_k.Click
        If anaz Then Exit Sub
        mid_day_mon(5)
    End Sub
	Private Sub dec_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dec_k.Click
        If anaz Then Exit Sub
        mid_day_mon(11)
    End Sub
	Private Sub jan_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles jan_k.Click
        If anaz Then Exit Sub
        mid_day_mon(0)
    End Sub
	Private Sub feb_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles feb_k.Click
        If anaz Then Exit Sub
        mid_day_mon(1)
    End Sub
	Private Sub mar_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mar_k.Click
        If anaz Then Exit Sub
        mid_day_mon(2)
    End Sub
	Private Sub apr_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles apr_k.Click
        If anaz Then Exit Sub
        mid_day_mon(3)
    End Sub
	Private Sub may_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles may_k.Click
        If anaz Then Exit Sub
        mid_day_mon(4)
    End Sub
	Private Sub jul_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles jul_k.Click
        If anaz Then Exit Sub
        mid_day_mon(6)
    End Sub
	Private Sub aug_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aug_k.Click
        If anaz Then Exit Sub
        mid_day_mon(7)
    End Sub
	Private Sub sep_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sep_k.Click
        If anaz Then Exit Sub
        mid_day_mon(8)
    End Sub
	Private Sub oct_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oct_k.Click
        If anaz Then Exit Sub
        mid_day_mon(9)
    End Sub
	Private Sub nov_k_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nov_k.Click
        If anaz Then Exit Sub
        mid_day_mon(10)
    End Sub
	''' <summary>
	''' Days are 0-based: the next-day button stops at months_dc(cmonth) - 1, so a month whose
	''' months_dc entry is 31 can reach day 30 at most.
	''' </summary>
	Private Sub Button1_Click_5(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If anaz Then Exit Sub
        cday = cday + 1
        If cday > months_dc(cmonth) - 1 Then
            cday = months_dc(cmonth) - 1
        End If
        clear_ali()
        update_mon_list()
        dsp_scrn()
    End Sub
	Private Sub hr_but_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hr_but.Click
        If anaz Then Exit Sub
        inc_min(60)
        update_mon_list()
    End Sub
	Private Sub hl_but_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hl_but.Click
        If anaz Then Exit Sub
        red_min(60)
        update_mon_list()
    End Sub
	''' <summary>
	''' The previous-day button stops at day 0 rather than moving into the previous month.
	''' </summary>
	Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If anaz Then Exit Sub
        If cday > 0 Then
            cday = cday - 1
        End If
        clear_ali()
        update_mon_list()
        dsp_scrn()
    End Sub

	''' <summary>
	''' The month stops at 11 rather than wrapping into a new year.
	''' </summary>
	Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If anaz Then Exit Sub
        cmonth = cmonth + 1
        If cmonth > 11 Then
            cmonth = 11
        End If
        clear_ali()
        update_mon_list()
        dsp_scrn()
    End Sub

End Class
End Namespace
