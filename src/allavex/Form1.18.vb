' Handles a mouse release on the map picture box by treating map_mode as a multi-step tool state
' machine. Fixed early checks run first: an ANAzzING guard, ending a middle or left drag pan,
' ignoring the right button, and ending a vertex drag. Then exactly one map_mode branch runs and
' exits. Multi-click tools store their first pick in scale_x1/scale_y1, or in xyz_pick_arrayy, and
' advance map_mode so the next release reaches the completing branch. Each pick comes from
' get_snap_or_map_poz through got_map_x, got_map_yy and got_map_z. Most completing branches set
' map_mode to 0, turn snapping off, refresh the menus and redraw.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Graphics
Imports System.IO
Imports System.Math
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing


Namespace allavex
Partial Public Class Form1
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' The branch order matters: drag endings and pan completion are checked before any map_mode
	''' action, so a release that ends a drag never also places a pick.
	''' </summary>
	Private Sub pb_main_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles mpb.MouseUp
		Dim Button As System.Windows.Forms.MouseButtons = eventArgs.Button
		Dim X As Integer = eventArgs.X
		Dim Y As Integer = eventArgs.Y


		' While ANAzzING is set, every release is ignored and scroll, drag and mode state stay
		' untouched.
		If ANAzzING Then Exit Sub
		list_select_stat = False
		' scroll_mode 2 is left alone here because the pan checks below need it to measure the
		' drag.
		If scroll_mode = 1 Then scroll_mode = 0 'scroll_mode flag is only for normal scroll mouse down/up cycle

		' The screen drag is turned into map units with pzoom_ratee. For example, a press at x 100
		' and release at x 90 with pzoom_ratee 2 gives xx1 = 10 * 2 = 20, added to pview_x.
		If Button = System.Windows.Forms.MouseButtons.Middle Then 'scroll map
			If scroll_mode = 2 Then
				xx1 = scroll_start_x - X
				yy1 = scroll_start_y - Y
				' If movement is within 4 pixels on both axes, it counts as a click rather than a
				' pan, but the scroll state is still cleared.
				If Abs(xx1) > 4 Or Abs(yy1) > 4 Then
					xx1 = xx1 * pzoom_ratee
					yy1 = yy1 * pzoom_ratee
					pview_x = pview_x + xx1
					pview_y = pview_y + yy1
					scroll_mode = 0
					disp_screens(False, True)
				Else
					scroll_mode = 0
				End If
			End If
			' A middle-button release never reaches the map_mode tools.
			Exit Sub
		ElseIf Button = System.Windows.Forms.MouseButtons.Right Then
			Exit Sub
		End If

		' Releasing the button ends a vertex drag. The branch exits, so that release cannot also
		' act on map_mode.
		If move_area_vertice_modw <> 0 Then 'left button only
			move_area_vertice_modw = 0
			set_snap_off()
			disp_screens(False, True)
			Exit Sub
		End If

		If move_house_vertice_modw <> 0 Then 'left button only
			move_house_vertice_modw = 0
			set_snap_off()
			disp_screens(False, True)
			Exit Sub
		End If

		move_house_vertice_modw = 0
		move_area_vertice_modw = 0
		' A left-button pan completes the same way as a middle one. A movement of 4 pixels or less
		' falls through, so the click can still be used by the current map_mode.
		If scroll_mode = 2 Then
			xx1 = scroll_start_x - X
			yy1 = scroll_start_y - Y
			If Abs(xx1) > 4 Or Abs(yy1) > 4 Then
				xx1 = xx1 * pzoom_ratee
				yy1 = yy1 * pzoom_ratee
				pview_x = pview_x + xx1
				pview_y = pview_y + yy1
				scroll_mode = 0
				disp_screens(False, True)
				Exit Sub
			End If
			scroll_mode = 0
		End If

		' This mode finishes on a single release and flags the bitmap status and the database as
		' changed.
		If map_mode = 3951 Then map_mode = 0 : set_snap_off() : update_map_menus() : map_bitmap_status = True : changez_database = True : disp_screens(False, True) : Exit Sub

		' First click of a two-click tool: the pick is kept in scale_x1/scale_y1 and marked with
		' blip 0 until the second-step branch reads it.
		If map_mode = 333 Then
			get_snap_or_map_poz(X, Y)
			scale_x1 = got_map_x
			scale_y1 = got_map_yy
			set_blip(0, scale_x1, scale_y1, "")
			map_mode = 334
			disp_screens(False, True)
			update_map_menus()
			Exit Sub
		End If

		' Same first-click step, but snapping is switched on for the second pick.
		If map_mode = 3130 Then
			get_snap_or_map_poz(X, Y)
			scale_x1 = got_map_x
			scale_y1 = got_map_yy
			set_blip(0, scale_x1, scale_y1, "")
			map_mode = 3131
			set_snap_on()
			disp_screens(False, True)
			update_map_menus()
			Exit Sub
		End If

		If map_mode = 3150 Then
			get_snap_or_map_poz(X, Y)
			scale_x1 = got_map_x
			scale_y1 = got_map_yy
			set_blip(0, scale_x1, scale_y1, "")
			map_mode = 3151
			disp_screens(False, True)
			update_map_menus()
			Exit Sub
		End If

		' Sets one of the two user circle centres and records it as picked, then
		' update_crossing_user_circles recomputes from both circles.
		If map_mode = 2000 Or map_mode = 2001 Then
			get_snap_or_map_poz(event_x, event_y)
			If map_mode = 2000 Then
				ucircle_pickedd(0) = True
				ucircle_x(0) = got_map_x
				ucircle_y(0) = got_map_yy
				map_mode = 0
				set_snap_off()
				update_map_menus()
				disp_screens(True, True)
			End If
			If map_mode = 2001 Then
				ucircle_pickedd(1) = True
				ucircle_x(1) = got_map_x
				ucircle_y(1) = got_map_yy
				map_mode = 0
				set_snap_off()
				update_map_menus()
				disp_screens(True, True)
			End If
			update_crossing_user_circles()
			disp_screens(False, True)
			update_map_menus()
			Exit Sub
		End If

		If map_mode = 796 Then
			get_snap_or_map_poz(X, Y)
			scale_x1 = got_map_x
			scale_y1 = got_map_yy
			set_blip(0, scale_x1, scale_y1, "")
			map_mode = 797
			disp_screens(False, True)
			update_map_menus()
			Exit Sub
		End If

		If map_mode = 3120 Then
			get_snap_or_map_poz(X, Y)
			scale_x1 = got_map_x
			scale_y1 = got_map_yy
			set_blip(0, scale_x1, scale_y1, "")
			map_mode = 3121
			disp_screens(False, True)
			update_map_menus()
			Exit Sub
		End If

		If map_mode = 334 Then 'measure distance
			get_snap_or_map_poz(X, Y)
			' Map-unit distance divided by map_units_factor gives meters, rounded to 5 places. For
			' example, 2500 map units with a factor of 1000 shows "2.5".
			scale_x1 = get_distance_double(scale_x1, scale_y1, got_map_x, got_map_yy)
			tp = CStr(Round(scale_x1 / map_units_factor, 5))
			MsgBox(tp & " meters" & nl & nl & "This value has been copied to the clipboard.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Measure Distance")
			set_clipboard_text(tp, False)
			reset_blips()
			map_mode = 0
			set_snap_off()
			disp_screens(True, True)
			Exit Sub
		End If

		' The vector from the first pick to this pick is added to both the bitmap position and its
		' rotation centre, so the image moves without its centre shifting relative to it.
		If map_mode = 3131 Then 'move map
			get_snap_or_map_poz(X, Y)
			scale_x1 = got_map_x - scale_x1
			scale_y1 = got_map_yy - scale_y1
			map_bitmap_x = map_bitmap_x + scale_x1
			map_bitmap_y = map_bitmap_y + scale_y1
			map_bitmap_rot_x = map_bitmap_rot_x + scale_x1
			map_bitmap_rot_y = map_bitmap_rot_y + scale_y1
			set_bitmap_limits()
			reset_blips()
			map_mode = 0
			set_snap_off()
			disp_screens(True, True)
			Exit Sub
		End If

		If map_mode = 797 Then
			get_snap_or_map_poz(X, Y)
			scale_x1 = got_map_x - scale_x1
			' The y shift is negated before it is applied to the dxf_map extents, so those extents
			' use the opposite y sense to got_map_yy.
			scale_y1 = (got_map_yy - scale_y1) * -1
			dxf_map_x1 = dxf_map_x1 + scale_x1
			dxf_map_x2 = dxf_map_x2 + scale_x1
			dxf_map_y1 = dxf_map_y1 + scale_y1
			dxf_map_y2 = dxf_map_y2 + scale_y1
			changez_map = True
			update_work_spacee()
			reset_blips()
			map_mode = 0
			set_snap_off()
			disp_screens(True, True)
			' changez_map is cleared only when the save returns a non-empty path, which then
			' becomes dxf_map_pathh.
			If do_yesno_box("mve_map", "") Then
				tp = save_mapparr(IO.Path.GetFileNameWithoutExtension(dxf_map_pathh))
				If tp <> "" Then
					changez_map = False
					dxf_map_pathh = tp
				End If
			End If
			Exit Sub
		End If

		' Each scale is replaced by the ratio of the new pick's offset from the rotation centre to
		' the first pick's offset. For example, a first pick 10 units right of the centre and a
		' second pick 12 units right gives map_bitmap_scale_x = 1.2. The two -1 factors cancel in
		' the ratio.
		If map_mode = 3151 Then 'move bitmap scale fine tune
			get_snap_or_map_poz(X, Y)

			Dim dx1, dx2, dy1, dy2 As Double
			dx1 = scale_x1 - map_bitmap_rot_x
			dy1 = (scale_y1 - map_bitmap_rot_y) * -1
			dx2 = got_map_x - map_bitmap_rot_x
			dy2 = (got_map_yy - map_bitmap_rot_y) * -1

			map_bitmap_scale_x = dx2 / dx1
			map_bitmap_scale_y = dy2 / dy1
			reset_blips()
			set_snap_off()
			map_mode = 0
			disp_screens(True, True)
			Exit Sub
		End If

		If map_mode = 3121 Then
			get_snap_or_map_poz(X, Y)
			' The map distance between the picks is divided by the current scales to get the
			' distance in image units. The entered meters times map_units_factor, divided by that
			' distance, gives the new scale. For example, picks 50 apart at scale 2 give 25, and
			' entering 10 with a factor of 1 gives a scale of 0.4.
			scale_x1 = get_distance_double(scale_x1, scale_y1, got_map_x, got_map_yy)
			scale_y1 = scale_x1
			scale_x1 = scale_x1 / map_bitmap_scale_x
			scale_y1 = scale_y1 / map_bitmap_scale_y
			reset_blips()
			Dim inp As String
			inp = InputBox("Enter Corresponding distance in meters.", "Image Scale")
			If Trim(inp) <> "" Then
				Dim a As Double
				a = Val(Trim(inp))
				' Val returns 0 for text, so a non-numeric, zero or negative entry leaves the
				' scale unchanged without a message. The mode is still reset below.
				If a > 0 Then 'value must be > 0
					' The bitmap origin's offset from the rotation centre is unscaled before the
					' scale changes and rescaled after it, so the rotation centre stays fixed on
					' the map.
					scale_x3 = (map_bitmap_x - map_bitmap_rot_x) / map_bitmap_scale_x
					scale_y3 = (map_bitmap_y - map_bitmap_rot_y) / map_bitmap_scale_y
					map_bitmap_scale_x = (a * map_units_factor) / scale_x1
					map_bitmap_scale_y = (a * map_units_factor) / scale_y1
					map_bitmap_x = map_bitmap_rot_x + scale_x3 * map_bitmap_scale_x
					map_bitmap_y = map_bitmap_rot_y + scale_y3 * map_bitmap_scale_y
					set_bitmap_limits()
					changez_database = True
				End If
			End If
			set_snap_off()
			map_mode = 0
			disp_screens(True, True)
			Exit Sub
		End If

		' The pick's distance and bearing from the current centre are taken with the bitmap
		' rotation removed; a bearing of 30 with rotation 45 wraps from -15 to 345. That gives an
		' intermediate centre. The bitmap and centre are then shifted together by the pick minus
		' that centre, so the centre ends exactly on the pick.
		If map_mode = 2089 Then 'Move Bitmap to Rotate here
			get_snap_or_map_poz(X, Y)

			Dim dist2, bear2 As Double
			Dim oX, oY As Double
			dist2 = get_distance_double(map_bitmap_rot_x, map_bitmap_rot_y, got_map_x, got_map_yy)
			bear2 = get_bearing(map_bitmap_rot_x, map_bitmap_rot_y, got_map_x, got_map_yy)
			bear2 = bear2 - map_bitmap_rotate
			If bear2 < 0 Then bear2 = bear2 + 360
			oX = get_ofst_x_dub(bear2, dist2)
			oY = get_ofst_y_dub(bear2, dist2) * -1
			map_bitmap_rot_x = map_bitmap_rot_x + oX
			map_bitmap_rot_y = map_bitmap_rot_y - oY

			scale_x1 = got_map_x - map_bitmap_rot_x 'move the bmp by the offset here
			scale_y1 = got_map_yy - map_bitmap_rot_y
			map_bitmap_x = map_bitmap_x + scale_x1
			map_bitmap_y = map_bitmap_y + scale_y1
			map_bitmap_rot_x = map_bitmap_rot_x + scale_x1
			map_bitmap_rot_y = map_bitmap_rot_y + scale_y1

			map_mode = 0
			set_snap_off()
			update_map_menus()
			disp_screens(False, True)
			Exit Sub
		End If

		' Moves the current point to the pick and clears the area selection.
		If map_mode = 23001 Then 'pt or arr shift mode
			get_snap_or_map_poz(X, Y)
			pt_pozz(0, pt_current) = got_map_x
			pt_pozz(1, pt_current) = got_map_yy
			areas_current = -1

			set_to_reload_drawstak_display(True, True, True)
			map_mode = 0
			set_snap_off()
			update_map_menus()
			set_data_map_limitz()
			disp_screens(True, True)
			Exit Sub
		End If

		If map_mode = 23000 Then 'new point
			get_snap_or_map_poz(X, Y)
			pt_pozz(0, pt_count) = got_map_x
			pt_pozz(1, pt_count) = got_map_yy

			chk_array("pt", 1, 1, False)
			Dim ii As Integer
			Dim say As String
			Dim not_found As Boolean
			Dim num_look As Short
			num_look = 0
			not_found = False
			say = "New Point"
			' A non-zero pt_count is treated as True. The loop picks the first free default name:
			' if "New Point" and "New Point 1" exist, the result is "New Point 2".
			If pt_count Then
				Do
					not_found = False
					For ii = 0 To pt_count - 1
						If pt_namea(ii) = say Then 'This name is already taken
							num_look = num_look + 1
							say = "New Point " & Trim(num_look.ToString)
							not_found = True
							Exit For
						End If
					Next
				Loop While not_found
			End If

			' An empty name cancels the whole action. A duplicate name shows a message and asks
			' again. pt_count only grows after a name is accepted.
			Do
				say = do_edit_string(say, "Enter Target Name", 1)
				If say = "" Then
					set_snap_off()
					map_mode = 0
					update_map_menus()
					disp_screens(False, True)
					Exit Sub
				Else
					If pt_count = 0 Then Exit Do

					not_found = False
					For ii = 0 To pt_count - 1
						If pt_namea(ii) = say Then
							MsgBox("Point name already used!")
							not_found = True
							Exit For
						End If
					Next
				End If
			Loop While not_found
			pt_heighttt(pt_count) = 0
			pt_namea(pt_count) = say
			pt_current = pt_count
			pt_count = pt_count + 1
			areas_current = -1
			loadup_PTcb_comboxx()
			set_PTTmode_to_index(pt_current)

			set_to_reload_drawstak_display(True, True, True)
			map_mode = 0
			set_snap_off()
			update_map_menus()
			set_data_map_limitz()
			disp_screens(True, True)
			Exit Sub
		End If

		' Starts a new pick sequence with the count reset to 0 and the first pick stored, then
		' moves to the matching next mode, for example 13000 to 13001.
		If map_mode = 13000 Or map_mode = 14000 Or map_mode = 17000 Or map_mode = 18000 Then
			get_snap_or_map_poz(X, Y)
			xyz_pick_count = 0 'reset
			chk_array("xyz_pick", 5, 1, False)
			xyz_pick_arrayy(0, xyz_pick_count) = got_map_x
			xyz_pick_arrayy(1, xyz_pick_count) = got_map_yy
			xyz_pick_arrayy(2, xyz_pick_count) = got_map_z
			xyz_pick_count = xyz_pick_count + 1
			If map_mode = 18000 Then map_mode = 18001
			If map_mode = 17000 Then map_mode = 17001
			If map_mode = 14000 Then map_mode = 14001
			If map_mode = 13000 Then map_mode = 13001
			dsp_build_items(True)
			update_map_menus()
			Exit Sub
		End If

		If map_mode = 13001 Or map_mode = 14001 Or map_mode = 17001 Or map_mode = 18001 Then
			get_snap_or_map_poz(X, Y)

			Dim ii As Integer
			' A pick that exactly matches an earlier x and y is ignored silently.
			For ii = 0 To xyz_pick_count - 1
				If xyz_pick_arrayy(0, ii) = got_map_x And xyz_pick_arrayy(1, ii) = got_map_yy Then Exit Sub
			Next
			' The sequence is capped at 19 picks. The mode stays the same, so further picks keep
			' coming through this branch.
			If xyz_pick_count + 1 > 19 Then
				MsgBox("Exceeded the maximum of 19 pick points to create an Area")
				Exit Sub
			End If
			chk_array("xyz_pick", 5, 1, False)
			xyz_pick_arrayy(0, xyz_pick_count) = got_map_x
			xyz_pick_arrayy(1, xyz_pick_count) = got_map_yy
			xyz_pick_arrayy(2, xyz_pick_count) = got_map_z
			xyz_pick_count = xyz_pick_count + 1
			dsp_build_items(True)
			update_map_menus()
			Exit Sub
		End If

		' 3181 scales from the x difference alone and 3191 from the y difference alone. Abs makes
		' the order of the two picks irrelevant.
		If map_mode = 3121 Or map_mode = 3181 Or map_mode = 3191 Then
			get_snap_or_map_poz(event_x, event_y)
			scale_x2 = got_map_x
			scale_y2 = got_map_yy
			If map_mode = 3121 Then
				scale_x1 = get_distance_double(scale_x1, scale_y1, scale_x2, scale_y2)
				scale_x1 = scale_x1 / map_bitmap_scale_x
				scale_y1 = scale_x1
			End If

			If map_mode = 3181 Then
				scale_x1 = (scale_x2 - scale_x1) / map_bitmap_scale_x
				scale_x1 = Abs(scale_x1)
			End If
			If map_mode = 3191 Then
				scale_y1 = (scale_y2 - scale_y1) / map_bitmap_scale_y
				scale_y1 = Abs(scale_y1)
			End If

			reset_blips()
			Dim inp As String
			inp = InputBox("Enter Corresponding distance in meters.", "Image Scale", "")
			If Trim(inp) <> "" Then
				Dim a As Double
				a = Val(Trim(inp))
				' Unlike the earlier scale branch, a zero, negative or text entry shows an error
				' here. changez_database is still set even when the prompt is cancelled.
				If a <= 0 Then
					MsgBox("Input error - Can not be negative, zero or text")
				Else
					scale_x3 = map_bitmap_x - map_bitmap_rot_x
					scale_y3 = map_bitmap_y - map_bitmap_rot_y

					If map_mode = 3121 Or map_mode = 3181 Then 'map bmp scale
						scale_x3 = scale_x3 / map_bitmap_scale_x
						map_bitmap_scale_x = (a * map_units_factor) / scale_x1
						scale_x3 = scale_x3 * map_bitmap_scale_x
						map_bitmap_x = map_bitmap_rot_x + scale_x3
					End If
					If map_mode = 3121 Or map_mode = 3191 Then
						scale_y3 = scale_y3 / map_bitmap_scale_y
						map_bitmap_scale_y = (a * map_units_factor) / scale_y1
						scale_y3 = scale_y3 * map_bitmap_scale_y
						map_bitmap_y = map_bitmap_rot_y + scale_y3
					End If
					set_bitmap_limits()
				End If
			End If
			changez_database = True
			reset_map_menu()
			disp_screens(True, True)
			Exit Sub
		End If

		If map_mode = 3120 Or map_mode = 3180 Or map_mode = 3190 Then
			get_snap_or_map_poz(event_x, event_y)
			scale_x1 = got_map_x
			scale_y1 = got_map_yy
			set_blip(0, scale_x1, scale_y1, "Scale Image 1st Pt")
			' Advances to the second-pick mode, for example 3180 to 3181.
			map_mode = map_mode + 1
			disp_screens(False, True)
			Exit Sub
		End If

		' Four-click scaling: two picks on known bitmap features, then two picks on the matching
		' map positions.
		If map_mode = 3170 Then
			get_snap_or_map_poz(event_x, event_y)
			scale_x1 = got_map_x
			scale_y1 = got_map_yy
			set_blip(0, scale_x1, scale_y1, "Scale Image 1st Bitmap Pt")
			map_mode = 3171
			disp_screens(False, True)
			Exit Sub
		End If

		If map_mode = 3171 Then
			get_snap_or_map_poz(event_x, event_y)
			scale_x2 = got_map_x
			scale_y2 = got_map_yy
			set_blip(1, scale_x2, scale_y2, "Scale Image 2nd Bitmap Pt")
			map_mode = 3172
			set_snap_on()
			disp_screens(False, True)
			Exit Sub
		End If

		If map_mode = 3172 Then
			get_snap_or_map_poz(event_x, event_y)
			scale_x3 = got_map_x
			scale_y3 = got_map_yy
			set_blip(2, scale_x3, scale_y3, "Scale Image 1st Map Pt")
			map_mode = 3173
			set_snap_on()
			disp_screens(False, True)
			Exit Sub
		End If

		If map_mode = 3173 Then
			get_snap_or_map_poz(event_x, event_y)
			scale_x4 = got_map_x
			scale_y4 = got_map_yy

			' Each pair is ordered by x so the leftmost pick comes first, and the y values are
			' swapped along with x to keep each point whole.
			If scale_x2 < scale_x1 Then
				xx1 = scale_x2
				scale_x2 = scale_x1
				scale_x1 = xx1
				yy1 = scale_y2
				scale_y2 = scale_y1
				scale_y1 = yy1
			End If
			If scale_x4 < scale_x3 Then
				xx1 = scale_x4
				scale_x4 = scale_x3
				scale_x3 = xx1
				yy1 = scale_y4
				scale_y4 = scale_y3
				scale_y3 = yy1
			End If

			Dim bmp_w_old, bmp_h_old As Double
			Dim nmp_w_old, nmp_h_old As Double
			Dim bmp_w_new, bmp_h_new As Double
			Dim bmp_x_new, bmp_y_new As Double
			Dim bmp_x_shfr, bmp_y_shfr As Double

			' The old image span is the bitmap-pick span divided by the old scale, and the new
			' scale is the map-pick span over that image span. For example, bitmap picks 100 apart
			' at scale 2 give 50 image units, and map picks 150 apart give a scale of 3.
			bmp_w_old = map_bitmap_scale_x
			bmp_h_old = map_bitmap_scale_y
			nmp_w_old = (scale_x2 - scale_x1) / bmp_w_old
			nmp_h_old = (scale_y2 - scale_y1) / bmp_h_old
			bmp_w_new = scale_x4 - scale_x3
			bmp_h_new = scale_y4 - scale_y3

			nmp_w_old = Abs(nmp_w_old)
			nmp_h_old = Abs(nmp_h_old)
			bmp_w_new = Abs(bmp_w_new)
			bmp_h_new = Abs(bmp_h_new)
			map_bitmap_scale_x = bmp_w_new / nmp_w_old
			map_bitmap_scale_y = bmp_h_new / nmp_h_old

			' The origin's offset from the first bitmap pick is rescaled. The image and its
			' rotation centre are then shifted together so the first bitmap pick lands on the
			' first map pick.
			bmp_x_new = map_bitmap_x - scale_x1
			bmp_y_new = map_bitmap_y - scale_y1
			bmp_x_new = bmp_x_new / bmp_w_old 'lose the original scale factor
			bmp_y_new = bmp_y_new / bmp_h_old
			bmp_x_new = bmp_x_new * map_bitmap_scale_x 'apply the new scale factor
			bmp_y_new = bmp_y_new * map_bitmap_scale_y
			bmp_x_new = map_bitmap_x - bmp_x_new
			bmp_y_new = map_bitmap_y - bmp_y_new 'new pos to offset from to get new bitmap pos

			bmp_x_shfr = scale_x3 - bmp_x_new 'shift bitmap some more here
			bmp_y_shfr = scale_y3 - bmp_y_new 'shift bitmap some more here

			map_bitmap_x = map_bitmap_x + bmp_x_shfr  'because no new bmp image in yet, will only shift current bmp to suit new scale
			map_bitmap_y = map_bitmap_y + bmp_y_shfr  'because no new bmp image in yet, will only shift current bmp to suit new scale
			map_bitmap_rot_x = map_bitmap_rot_x + bmp_x_shfr 'shift the rot centre from the new bmp position
			map_bitmap_rot_y = map_bitmap_rot_y + bmp_y_shfr

			set_bitmap_limits()
			changez_database = True
			reset_map_menu()
			disp_screens(False, True)
			Exit Sub
		End If

		' If chk_pik_wanted rejects the release, execution falls through; no later branch matches,
		' so the mode stays active.
		If map_mode = 795 Then 'move d obj module
			If chk_pik_wanted(X, Y) Then
				get_snap_or_map_poz(X, Y)
				unpack_data_linea(data(current_index))
				decode_xyz_field_stringy(unpack_svr_xyz)
				If xyz_count Then
					Dim dx, dy, dz As Double
					' The shift is measured from the object's first vertex, so that vertex lands
					' on the pick. zz1 holds that vertex's z rather than a difference. With no
					' vertices, nothing is modified, but the mode still ends.
					dx = got_map_x - xyz_array(0, 0)
					dy = got_map_yy - xyz_array(1, 0)
					dz = xyz_array(2, 0)
					xx1 = dx
					yy1 = dy
					zz1 = dz
					modify_data_file(30, 0, "", "", "", False)
					modify_area_xy_vertz(dx, dy)
					changez_database = True
					edit_changes_mada = True
				End If
				set_to_reload_drawstak_display(True, True, True)
				map_mode = 0
				set_snap_off()
				update_map_menus()
				set_data_map_limitz()
				disp_screens(True, True)
				Exit Sub
			End If
		End If

		' The current record's coordinates become the single picked vertex, built from
		' xyz_pick_arrayy by store_convert_mxyz with 0, and its mtypa is reset to 0.
		If map_mode = 95 Then 'add point to line
			get_snap_or_map_poz(X, Y)
			xyz_pick_arrayy(0, 0) = got_map_x
			xyz_pick_arrayy(1, 0) = got_map_yy
			xyz_pick_arrayy(2, 0) = got_map_z
			xyz_pick_count = 1
			unpack_data_linea(data(current_index))
			unpack_svr_xyz = store_convert_mxyz(0, -1) 'converts to correct type
			unpack_svr_mtypa = 0
			data(current_index) = repack_data_line()
			set_to_reload_drawstak_display(True, True, True)
			changez_database = True
			edit_changes_mada = True
			map_mode = 0
			set_snap_off()
			update_map_menus()
			set_data_map_limitz()
			disp_screens(True, True)
			Exit Sub
		End If

		' Only current_vertex is replaced. store_convert_mxyz with 1 rebuilds the field from
		' xyz_array.
		If map_mode = 96 Then 'move xyz value
			get_snap_or_map_poz(X, Y)
			xyz_array(0, current_vertex) = got_map_x
			xyz_array(1, current_vertex) = got_map_yy
			xyz_array(2, current_vertex) = got_map_z
			unpack_svr_xyz = store_convert_mxyz(1, -1) 'converts to correct type
			data(current_index) = repack_data_line()
			set_to_reload_drawstak_display(True, True, True)
			changez_database = True
			edit_changes_mada = True
			map_mode = 0
			set_snap_off()
			update_map_menus()
			set_data_map_limitz()
			disp_screens(True, True)
			Exit Sub
		End If

		' The new vertex is appended after the last one rather than inserted at a position, and it
		' becomes current_vertex.
		If map_mode = 97 Then 'ins point into xyz data
			get_snap_or_map_poz(X, Y)
			chk_array("xyz", 1, 1, False)
			xyz_array(0, xyz_count) = got_map_x
			xyz_array(1, xyz_count) = got_map_yy
			xyz_array(2, xyz_count) = got_map_z
			current_vertex = xyz_count
			xyz_count = xyz_count + 1
			unpack_svr_xyz = store_convert_mxyz(1, -1) 'converts to correct type
			data(current_index) = repack_data_line()
			set_to_reload_drawstak_display(True, True, True)
			changez_database = True
			edit_changes_mada = True
			map_mode = 0
			set_snap_off()
			update_map_menus()
			set_data_map_limitz()
			disp_screens(True, True)
			Exit Sub
		End If

		' A new record is appended and made current: for 1095 it starts empty, and for 1195 it
		' starts from the current record passed through remove_any_clear_on_copy. It is then given
		' the pick as its only vertex.
		If map_mode = 1095 Or map_mode = 1195 Then
			get_snap_or_map_poz(X, Y)
			Dim ttpp As String
			ttpp = ""
			If map_mode = 1195 Then
				ttpp = remove_xyzz(data(current_index))
				ttpp = remove_any_clear_on_copy(data(current_index))
			End If
			chk_array("data", 3, 1, False)
			data(data_count) = ttpp
			data_count = data_count + 1
			current_index = data_count - 1

			' The combo boxes are reloaded so that they include the new record before it is
			' selected below.
			loadup_Pcb_comboxxx()
			loadup_PTcb_comboxx()
			loadup_Hcb_combox()
			loadup_cb_combox()

			xyz_pick_arrayy(0, 0) = got_map_x
			xyz_pick_arrayy(1, 0) = got_map_yy
			xyz_pick_arrayy(2, 0) = got_map_z
			xyz_pick_count = 1
			unpack_data_linea(data(current_index))
			unpack_svr_xyz = store_convert_mxyz(0, -1)
			unpack_svr_mtypa = 0
			data(current_index) = repack_data_line()

			set_snap_off()
			map_mode = 0
			changez_database = True
			edit_changes_mada = True
			setup_true_trace_canopy_arrayz()
			edit_da_tree()
			set_to_reload_canopy_and_tree_data()
			set_to_reload_drawstak_display(True, True, True)
			set_data_map_limitz()
			sset_cbmode_to_index(current_index, True, False)
			disp_screens(True, True)
			Exit Sub
		End If

		' Starts a group pick sequence. The next-mode mapping is not uniform: 1973 goes to 1983
		' and 1974 to 1984, while the others add 1.
		If map_mode = 1032 Or map_mode = 1042 Or map_mode = 1933 Or map_mode = 1943 Or map_mode = 1973 Or map_mode = 1974 Then 'start group building
			get_snap_or_map_poz(X, Y)
			xyz_pick_count = 0 'reset
			chk_array("xyz_pick", 5, 1, False)
			xyz_pick_arrayy(0, xyz_pick_count) = got_map_x
			xyz_pick_arrayy(1, xyz_pick_count) = got_map_yy
			xyz_pick_arrayy(2, xyz_pick_count) = got_map_z
			xyz_pick_count = xyz_pick_count + 1
			If map_mode = 1032 Then map_mode = 1033
			If map_mode = 1973 Then map_mode = 1983
			If map_mode = 1042 Then map_mode = 1043
			If map_mode = 1933 Then map_mode = 1934
			If map_mode = 1943 Then map_mode = 1944
			If map_mode = 1974 Then map_mode = 1984
			dsp_build_items(True)
			changez_database = True
			edit_changes_mada = True
			update_map_menus()
			Exit Sub
		End If

		' Continuing group picks are appended with no duplicate check and no count limit, unlike
		' the 13001-type sequence above.
		If map_mode = 1033 Or map_mode = 1043 Or map_mode = 1934 Or map_mode = 1944 Or map_mode = 1111 Or map_mode = 1121 Or map_mode = 1983 Or map_mode = 1984 Then
			get_snap_or_map_poz(X, Y)
			chk_array("xyz_pick", 5, 1, False)
			xyz_pick_arrayy(0, xyz_pick_count) = got_map_x
			xyz_pick_arrayy(1, xyz_pick_count) = got_map_yy
			xyz_pick_arrayy(2, xyz_pick_count) = got_map_z
			xyz_pick_count = xyz_pick_count + 1
			dsp_build_items(True)
			changez_database = True
			edit_changes_mada = True
			update_map_menus()
			Exit Sub
		End If

	End Sub
End Class
End Namespace
