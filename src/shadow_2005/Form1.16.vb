' Loads a saved project or preference file into the form's shared fields and then rebuilds the
' display from them. load_file opens the path and reads the first line to pick a branch. One
' project header selects a layout where every field sits at a fixed line position. A second header
' is accepted without reading anything. The header chosen by hum selects a keyed layout in which
' each name line is followed by its value. tree_limit and area_limit cap tree and area counts and
' indexes at the smallest upper bound of their parallel arrays. Option Strict Off lets each text
' line convert implicitly into the numeric or Boolean field it is assigned to.
Option Strict Off
Option Explicit On
Namespace shadow_2005
Partial Friend Class Form1
Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' nomm is the path to load. iggy True suppresses the closing warning. hum 0 means project and
	''' 1 means preferences: it chooses the keyed header and which key groups are honoured. igh True
	''' passes the path to sort_history. The function returns 0 when the file was loaded or its
	''' header accepted, 2 for an unrecognised header or too many trees or areas, and 3 when the
	''' file is missing.
	''' </summary>
	Friend Function load_file(ByVal nomm As String, ByVal iggy As Boolean, ByVal hum As Byte, ByVal igh As Boolean) As Byte
		
		
		Dim asq, inp As String
		Dim ubb As Byte
		Dim tit As Byte
		Dim trash As String
		
		
		' Only the keyed branch uses asq. The fixed-layout and second headers below are tested
		' whatever hum is.
		Select Case hum
			Case 0
				asq = "Arbor-Shadow Project_file: atq5545"
			Case 1
				asq = "Arbor-Shadow Pref_file: hpa4470"
		End Select
		
		
		
		ubb = 0
		' Dir gives no name back when the path matches nothing, so a missing file goes straight to
		' the result-3 branch without opening a stream.
		trash = Dir(nomm)
		If trash <> "" Then
			sr = New System.IO.StreamReader(System.IO.File.Open(nomm, IO.FileMode.Open, IO.FileAccess.Read))
			Try
			ubb = 1
			inp = sr.ReadLine() 'ID of file
			' This header is tested before asq, so a fixed-layout file is loaded as a full project
			' even when hum is 1.
			If inp = "Arbor-Shadow Project_file: ats2954" Then
				clear_note()
				dsp_flag = False
				' The version and note-count lines are read and discarded. They still have to be
				' consumed, because every later field is found only by its position.
				inp = sr.ReadLine() 'version
				inp = sr.ReadLine() 'number of notes to load
				
				
				
				' The fixed layout carries no colour or note lines, so whatever clear_note,
				' loadin_cols and clear_area_data leave in place survives this load.
				loadin_cols()
				clear_area_data()
				
				total_trees = sr.ReadLine() 'total trees on plan
				current_tree = sr.ReadLine() 'number of tree that was on scrn when saved
				' The count is checked before the loop so that no tree array is written past its
				' end. For example, with tree_limit 30 a file claiming 31 trees returns 2 before
				' any tree is read.
				If total_trees > tree_limit() Then
					sr.Close()
					Return 2
				End If
				
				For tit = 1 To total_trees
					trees_name(tit) = sr.ReadLine() 'name of tree
					aythh(tit) = sr.ReadLine() 'tree's height
					ayshh(tit) = sr.ReadLine() 'tree's crown start
					trees_xpos(tit) = sr.ReadLine()
					trees_ypos(tit) = sr.ReadLine()
					trees_shape_p(tit) = sr.ReadLine()
					trees_shape_s(tit) = sr.ReadLine()
					aycs(tit, 0, 0) = sr.ReadLine()
					aycs(tit, 0, 1) = sr.ReadLine()
					aycs(tit, 0, 2) = sr.ReadLine()
					aycs(tit, 0, 3) = sr.ReadLine()
					aycs(tit, 1, 0) = sr.ReadLine()
					aycs(tit, 1, 1) = sr.ReadLine()
					aycs(tit, 1, 2) = sr.ReadLine()
					aycs(tit, 1, 3) = sr.ReadLine()
				Next
				' The global settings follow the last tree in a fixed order. Inserting or dropping
				' one line shifts every field after it, so any writer of this layout must keep the
				' same sequence.
				loc_area = sr.ReadLine()
				place = sr.ReadLine()
				lat_in_rad = sr.ReadLine()
				long_in_rad = sr.ReadLine()
				time_type = sr.ReadLine()
				def_zone = sr.ReadLine()
				def_hour = sr.ReadLine()
				cmin = sr.ReadLine()
				cday = sr.ReadLine()
				cmonth = sr.ReadLine()
				cyeara = sr.ReadLine()
				
				store_x = sr.ReadLine()
				store_y = sr.ReadLine()
				store_z = sr.ReadLine()
				bit_zoom = sr.ReadLine()
				view_x = sr.ReadLine()
				view_y = sr.ReadLine()
				
				prog_pixel = sr.ReadLine()
				prog_meter = sr.ReadLine()
				thatch = sr.ReadLine()
				outline = sr.ReadLine()
				trace = sr.ReadLine()
				shadow = sr.ReadLine()
				scaled = sr.ReadLine()
				hoverlap = sr.ReadLine()
				show_current = sr.ReadLine()
				compass_lock = sr.ReadLine()
				show_sun = sr.ReadLine()
				canopy = sr.ReadLine()
				show_clock = sr.ReadLine()
				
				dimensions = sr.ReadLine()
				bold_canopy = sr.ReadLine()
				back_text = sr.ReadLine()
				show_tag = sr.ReadLine()
				locked = sr.ReadLine()
				axis_lines = sr.ReadLine()
				data_win = sr.ReadLine()
				bold_shad = sr.ReadLine()
				xshad_opacity = sr.ReadLine()
				tshad_opacity = sr.ReadLine()
				plan_opacity = sr.ReadLine()
				grid_opacity = sr.ReadLine()
				area_opacity = sr.ReadLine()
				
				compass = sr.ReadLine()
				compass_x = sr.ReadLine()
				compass_y = sr.ReadLine()
				
				acad_frequency = sr.ReadLine()
				acad_unit = sr.ReadLine()
				acad_mts = sr.ReadLine()
				grid = sr.ReadLine()
				grid_x = sr.ReadLine()
				grid_y = sr.ReadLine()
				grid_size = sr.ReadLine()
				title_x = sr.ReadLine()
				title_y = sr.ReadLine()
				title_w = sr.ReadLine()
				title_h = sr.ReadLine()
				
				title_win = sr.ReadLine()
				tblock_head = sr.ReadLine()
				show_btitle = sr.ReadLine()
				hide_area = sr.ReadLine()
				tot_areas = sr.ReadLine()
				current_area = sr.ReadLine()
				' As with trees, the area count is checked before anything is written to the area
				' arrays.
				If tot_areas > area_limit() Then
					sr.Close()
					Return 2
				End If
				If tot_areas > 0 Then
					' Areas are numbered from 0, and each one takes 12 lines: name, status, then
					' ten position values. This layout has no line for areas_height.
					For tit = 0 To tot_areas - 1
						areas_name(tit) = sr.ReadLine()
						areas_stat(tit) = sr.ReadLine()
						areas_poz(tit, 0, 0) = sr.ReadLine()
						areas_poz(tit, 1, 0) = sr.ReadLine()
						areas_poz(tit, 2, 0) = sr.ReadLine()
						areas_poz(tit, 3, 0) = sr.ReadLine()
						areas_poz(tit, 4, 0) = sr.ReadLine()
						
						areas_poz(tit, 0, 1) = sr.ReadLine()
						areas_poz(tit, 1, 1) = sr.ReadLine()
						areas_poz(tit, 2, 1) = sr.ReadLine()
						areas_poz(tit, 3, 1) = sr.ReadLine()
						areas_poz(tit, 4, 1) = sr.ReadLine()
					Next
				End If
				
				scan_start_v = sr.ReadLine()
				scan_end_v = sr.ReadLine()
				
				' sort_history receives the project path here because nomm is reused for the plan
				' file's path just below.
				If igh = True Then
					Call sort_history(nomm)
				End If
				
				plan_stat = sr.ReadLine()
				' A True flag means a companion plan file is expected. Its path is nomm with the
				' extension changed by mod_fname to "asr".
				If plan_stat = True Then
					nomm = mod_fname(nomm, "asr")
					trash = Dir(nomm)
					If trash <> "" Then
						' plan_stat is cleared in both branches before set_source runs, so a
						' missing plan never leaves the flag raised.
						plan_stat = False
						set_source(nomm, False)
					Else
						MsgBox("The Bitmap plan associated with the requested file can not be found. Will proceed with load without plan image.", MsgBoxStyle.Exclamation, "Load File")
						plan_stat = False
					End If
				End If
				
				
				
				
				
				
				' A ScrollBar throws if Value is set outside its Minimum to Maximum range, so the
				' saved view position is held within the current bars.
				vb_hsb.Value = Math.Max(vb_hsb.Minimum, Math.Min(vb_hsb.Maximum, view_x))
				' For example, with Minimum 0 and Maximum 500, a saved view_x of 620 becomes 500
				' and -10 becomes 0.
				vb_vsb.Value = Math.Max(vb_vsb.Minimum, Math.Min(vb_vsb.Maximum, view_y))
				
				
				' dsp_flag has been False since parsing began and is raised only here, just before
				' dsp_scrn repaints. changes is then set False so the freshly loaded state counts
				' as unmodified.
				chk_slidzz()
				set_dst(0, cyeara)
				Call redim_arrays()
				Call clear_ali()
				update_tree_menu()
				update_area_menu()
				dsp_flag = True
				Call dsp_scrn()
				changes = False
				sr.Close()
				' The warning appears only when nemoo is set and the caller did not pass iggy
				' True.
				If nemoo = True And iggy = False Then
					MsgBox("This Demonstration version of AllaVexow restricts any changes to the tree dimensions. All tree dimensions contained within the loaded file will be reset to Default values.", MsgBoxStyle.Exclamation, "Warning")
				End If
				Return 0 'proceed with the action
			ElseIf inp = "Arbor-Shadow Pref_file: rzq3970" Then
				sr.Close()
				Return 0
			ElseIf inp = asq Then
				' In the keyed layout, entries may appear in any order or be absent. An absent
				' entry keeps whatever value load_reset and the clear calls left.
				Call load_reset()
				' Each array holds the R, G and B bytes of one colour. They start at 0, so a
				' missing component key leaves that channel at 0.
				Dim col_tts2(2), col_trs2(2), col_ttso2(2), col_grid2(2), col_canopy2(2), col_clock2(2), col_area2(2) As Byte
				dsp_flag = False
				
				
				' cas1_short counts each recognised key, and the notes marker, across the whole
				' loop.
				cas1_short = 0
				Dim asu As Boolean
				asu = False
				clear_note()
				If hum = 0 Then Call clear_area_data()
				
				' Peek returns -1 at end of stream, so the loop stops after the last line.
				Do While sr.Peek() >= 0
					inp = sr.ReadLine()
					' Once the notes marker has been seen, every remaining line is note text. inp
					' is blanked so that a note line spelling a key name is not parsed as a
					' setting. The marker line itself is not appended, because asu is set only
					' after this test.
					If asu = True Then
						notes_win.note_tb.Text = notes_win.note_tb.Text & inp & nl
						inp = ""
					End If
					If inp = "notes_project" Then
						asu = True
						cas1_short = cas1_short + 1
					End If
					' History and update entries are taken only from preference loads.
					If hum = 1 Then
						If inp = "history_0" Then
							history(0) = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "history_1" Then
							history(1) = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "history_2" Then
							history(2) = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "history_3" Then
							history(3) = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "history_4" Then
							history(4) = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "update_stat" Then
							update_stat = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "update_tog" Then
							update_tog = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						
					End If
					
					
					' Each component key is followed by its value line. Conversion into Byte
					' throws for a value outside 0 to 255, and the Finally still closes the
					' reader.
					If inp = "colour_tts.R" Then
						col_tts2(0) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_tts.G" Then
						col_tts2(1) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_tts.B" Then
						col_tts2(2) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					
					If inp = "colour_trs.R" Then
						col_trs2(0) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_trs.G" Then
						col_trs2(1) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_trs.B" Then
						col_trs2(2) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					
					If inp = "colour_ttso.R" Then
						col_ttso2(0) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_ttso.G" Then
						col_ttso2(1) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_ttso.B" Then
						col_ttso2(2) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					
					If inp = "colour_grid.R" Then
						col_grid2(0) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_grid.G" Then
						col_grid2(1) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_grid.B" Then
						col_grid2(2) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_canopy.R" Then
						col_canopy2(0) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_canopy.G" Then
						col_canopy2(1) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_canopy.B" Then
						col_canopy2(2) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_clock.R" Then
						col_clock2(0) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_clock.G" Then
						col_clock2(1) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_clock.B" Then
						col_clock2(2) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_area.R" Then
						col_area2(0) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_area.G" Then
						col_area2(1) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "colour_area.B" Then
						col_area2(2) = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					' Location, time and display settings are read for both kinds of file.
					If inp = "loc_area" Then
						loc_area = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "place" Then
						place = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "lat_in_rad" Then
						lat_in_rad = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "long_in_rad" Then
						long_in_rad = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "time_type" Then
						time_type = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "def_zone" Then
						def_zone = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "def_hour" Then
						def_hour = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "cmin" Then
						cmin = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "cday" Then
						cday = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "cmonth" Then
						cmonth = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "cyear" Then
						cyeara = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "thatch" Then
						thatch = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "bhatch" Then
						bhatch = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "outline" Then
						outline = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "trace" Then
						trace = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "shadow" Then
						shadow = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "scaled" Then
						scaled = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "hoverlap" Then
						hoverlap = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "show_current" Then
						show_current = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "compass_lock" Then
						compass_lock = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "show_sun" Then
						show_sun = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "show_clock" Then
						show_clock = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "canopy" Then
						canopy = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "dimensions" Then
						dimensions = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "bold_canopy" Then
						bold_canopy = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "back_text" Then
						back_text = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "show_tag" Then
						show_tag = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "locked" Then
						locked = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "axis_lines" Then
						axis_lines = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "data_win" Then
						data_win = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "bold_shad" Then
						bold_shad = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "xshad_opacity" Then
						xshad_opacity = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "bshad_opacity" Then
						bshad_opacity = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "tshad_opacity" Then
						tshad_opacity = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "plan_opacity" Then
						plan_opacity = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "grid_opacity" Then
						grid_opacity = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "area_opacity" Then
						area_opacity = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "compass" Then
						compass = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "compass_x" Then
						compass_x = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "compass_y" Then
						compass_y = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					
					If inp = "acad_frequency" Then
						acad_frequency = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "acad_unit" Then
						acad_unit = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "acad_mts" Then
						acad_mts = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "grid" Then
						grid = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "grid_x" Then
						grid_x = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "grid_y" Then
						grid_y = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "grid_size" Then
						grid_size = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "title_x" Then
						title_x = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "title_y" Then
						title_y = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "title_w" Then
						title_w = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "title_h" Then
						title_h = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "title_win" Then
						title_win = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "tblock_head" Then
						tblock_head = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "show_btitle" Then
						show_btitle = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "scan_start_v" Then
						scan_start_v = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "scan_end_v" Then
						scan_end_v = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "scan_start_h" Then
						scan_start_h = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					If inp = "scan_end_h" Then
						scan_end_h = sr.ReadLine()
						cas1_short = cas1_short + 1
					End If
					' View, scale, tree, area and plan entries are taken only from project loads,
					' so loading preferences leaves the current plan's geometry alone.
					If hum = 0 Then
						If inp = "store_x" Then
							store_x = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "store_y" Then
							store_y = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "store_z" Then
							store_z = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "bit_zoom" Then
							bit_zoom = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "view_x" Then
							view_x = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "view_y" Then
							view_y = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "prog_pixel" Then
							prog_pixel = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "prog_meter" Then
							prog_meter = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "total_trees" Then
							total_trees = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "current_tree" Then
							current_tree = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "hide_area" Then
							hide_area = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "tot_areas" Then
							tot_areas = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "current_area" Then
							current_area = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						If inp = "plan_stat" Then
							plan_stat = sr.ReadLine()
							cas1_short = cas1_short + 1
						End If
						tp = inp
						' zuhdo_tree is given a key prefix and its result is used as a tree
						' number. A zero result skips the entry. Otherwise the following line is
						' stored only if that number is within tree_limit, which keeps every write
						' inside the tree arrays.
						ubb = zuhdo_tree("trees_name")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							trees_name(ubb) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("trees_aythh")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							aythh(ubb) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("trees_ayshh")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							ayshh(ubb) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("trees_xpos")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							trees_xpos(ubb) = sr.ReadLine()
						End If
						
						ubb = zuhdo_tree("trees_ypos")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							trees_ypos(ubb) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("trees_shape_p")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							trees_shape_p(ubb) = sr.ReadLine()
						End If
						
						ubb = zuhdo_tree("trees_shape_s")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							trees_shape_s(ubb) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("trees_aycs_00")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							aycs(ubb, 0, 0) = sr.ReadLine()
						End If
						
						ubb = zuhdo_tree("trees_aycs_01")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							aycs(ubb, 0, 1) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("trees_aycs_02")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							aycs(ubb, 0, 2) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("trees_aycs_03")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							aycs(ubb, 0, 3) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("trees_aycs_10")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							aycs(ubb, 1, 0) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("trees_aycs_11")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							aycs(ubb, 1, 1) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("trees_aycs_12")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							aycs(ubb, 1, 2) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("trees_aycs_13")
						If ubb <> 0 AndAlso ubb <= tree_limit() Then
							
							aycs(ubb, 1, 3) = sr.ReadLine()
						End If
						tp = inp
						' Area numbers in the keys start at 1 and are stored at ubb - 1. With
						' area_limit 20, key number 20 writes to index 19, and 21 is skipped.
						ubb = zuhdo_tree("areas_name")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_name(ubb - 1) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("areas_stat")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_stat(ubb - 1) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("areas_height")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_height(ubb - 1) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("areas_poz_00")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_poz(ubb - 1, 0, 0) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("areas_poz_10")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_poz(ubb - 1, 1, 0) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("areas_poz_20")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_poz(ubb - 1, 2, 0) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("areas_poz_30")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_poz(ubb - 1, 3, 0) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("areas_poz_40")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_poz(ubb - 1, 4, 0) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("areas_poz_01")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_poz(ubb - 1, 0, 1) = sr.ReadLine()
						End If
						
						ubb = zuhdo_tree("areas_poz_11")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_poz(ubb - 1, 1, 1) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("areas_poz_21")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_poz(ubb - 1, 2, 1) = sr.ReadLine()
						End If
						ubb = zuhdo_tree("areas_poz_31")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_poz(ubb - 1, 3, 1) = sr.ReadLine()
						End If
						
						ubb = zuhdo_tree("areas_poz_41")
						If ubb <> 0 AndAlso ubb <= area_limit() Then
							
							areas_poz(ubb - 1, 4, 1) = sr.ReadLine()
						End If
					End If
					
				Loop 
				' Each note line was read back with a line end; save_file ends the last one itself.
				If asu AndAlso notes_win.note_tb.Text.EndsWith(nl) Then notes_win.note_tb.Text = Strings.Left(notes_win.note_tb.Text, Len(notes_win.note_tb.Text) - Len(nl))
				' The counts are checked only after the loop, so settings read above have already
				' replaced the current ones when this returns 2.
				If hum = 0 AndAlso (total_trees > tree_limit() OrElse tot_areas > area_limit()) Then
					sr.Close()
					Return 2
				End If
				' The three-argument FromArgb gives a fully opaque colour from the collected R, G
				' and B bytes.
				colour_tts = System.Drawing.Color.FromArgb(col_tts2(0), col_tts2(1), col_tts2(2))
				colour_trs = System.Drawing.Color.FromArgb(col_trs2(0), col_trs2(1), col_trs2(2))
				colour_ttso = System.Drawing.Color.FromArgb(col_ttso2(0), col_ttso2(1), col_ttso2(2))
				colour_grid = System.Drawing.Color.FromArgb(col_grid2(0), col_grid2(1), col_grid2(2))
				colour_clock = System.Drawing.Color.FromArgb(col_clock2(0), col_clock2(1), col_clock2(2))
				colour_canopy = System.Drawing.Color.FromArgb(col_canopy2(0), col_canopy2(1), col_canopy2(2))
				colour_area = System.Drawing.Color.FromArgb(col_area2(0), col_area2(1), col_area2(2))
				
				' A preference load ends here. It loads no plan image and does no history sort,
				' scrollbar update or repaint.
				If hum = 1 Then
					dsp_flag = True
					sr.Close()
					Return 0
				End If
				
				' As in the fixed branch, the history gets the project path before nomm is
				' rewritten to the plan path.
				If igh = True Then
					Call sort_history(nomm)
				End If
				If plan_stat = True Then
					nomm = mod_fname(nomm, "asr")
					trash = Dir(nomm)
					If trash <> "" Then
						plan_stat = False
						set_source(nomm, False)
					Else
						MsgBox("The Bitmap plan associated with the requested file can not be found. Will proceed with load without plan image.", MsgBoxStyle.Exclamation, "Load File")
						plan_stat = False
					End If
				End If
				
				' The same clamp is applied as in the fixed branch. With Maximum 500, a view_x of
				' 620 lands on 500.
				vb_hsb.Value = Math.Max(vb_hsb.Minimum, Math.Min(vb_hsb.Maximum, view_x))
				vb_vsb.Value = Math.Max(vb_vsb.Minimum, Math.Min(vb_vsb.Maximum, view_y))
				' history_count records the loaded note length and Modified is cleared, so the
				' notes loaded from the file count as unedited.
				history_count = Len(notes_win.note_tb.Text) : notes_win.note_tb.Modified = False
				chk_slidzz()
				set_dst(0, cyeara)
				Call redim_arrays()
				Call clear_ali()
				update_tree_menu()
				update_area_menu()
				dsp_flag = True
				Call dsp_scrn()
				changes = False
				sr.Close()
				If nemoo = True And iggy = False Then
					MsgBox("This Demonstration version of AllaVexow restricts any changes to the tree dimensions. All tree dimensions contained within the loaded file will be reset to Default values.", MsgBoxStyle.Exclamation, "Warning")
				End If
				Return 0 'proceed with the action
			Else
				'cancel because the file is not compatible
				sr.Close()
				ubb = 0
				' An unrecognised first line cancels the load with result 2 without reading
				' further.
				Return 2
			End If
			Finally
				' The Finally block runs on every exit from the Try, including a failed
				' conversion. It runs after any explicit Close above, and a StreamReader can be
				' closed again without error.
				sr.Close()
			End Try
			
		Else
			' Only project loads report the missing file. A missing preference file returns 3
			' silently.
			If hum = 0 Then
				MsgBox("Requested File could not be found!", MsgBoxStyle.Critical, "Load Project File")
			End If
			Return 3
		End If
		
		
	End Function
	
	''' <summary>
	''' The tree count may not exceed the smallest upper bound among all eight tree arrays, since
	''' trees use indexes 1 to total_trees. If trees_name has upper bound 40 and aycs only 30 in its
	''' first dimension, the result is 30.
	''' </summary>
	Private Function tree_limit() As Integer
		Return Math.Min(Math.Min(Math.Min(UBound(trees_name), UBound(aythh)), Math.Min(UBound(ayshh), UBound(trees_xpos))), Math.Min(Math.Min(UBound(trees_ypos), UBound(trees_shape_p)), Math.Min(UBound(trees_shape_s), UBound(aycs, 1))))
	End Function
	
	''' <summary>
	''' Areas use indexes 0 to count - 1, so the allowed count is one more than the smallest upper
	''' bound. Upper bounds of 19 give a limit of 20.
	''' </summary>
	Private Function area_limit() As Integer
		Return Math.Min(Math.Min(UBound(areas_name), UBound(areas_stat)), Math.Min(UBound(areas_height), UBound(areas_poz, 1))) + 1
	End Function
End Class
End Namespace
