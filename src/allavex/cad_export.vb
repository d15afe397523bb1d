' Exports the loaded trees, shadows, canopies, structures and targets in one of two forms: an
' AutoCAD command script or a DXF file. The form's checkboxes pick the layer scheme for either
' form. Both exports start with reset_drawstak, which recomputes each item's outline into flat
' drawstak arrays and records a start index and count per item. They then walk the data row by
' row, filtering with chk_proceed and the on-screen tests. The script path writes commands
' straight to the shared writer sw, while the DXF path builds each entity in the chunk string and
' tracks its layers in layers_installed_namaa and layers_installed_cola. The DXF export runs its
' entity pass twice, once without writing so the layer table and handle seed are known, then again
' while copying a template file, and the layer choices are saved to shared settings on close and
' restored on load.
Imports System.IO
Namespace allavex
Public Class cad_export
    ''' <summary>
    ''' Loop counter for the vertex copies in reset_drawstak; because it is a field, all those loops
    ''' share this one variable rather than each owning a local.
    ''' </summary>
    Dim dec As Integer
    ''' <summary>
    ''' Text buffer for the DXF table or entity being built. do_a_hatch and do_a_DXF_LWpoly only
    ''' append to it, while do_a_DXF_Mtext, do_a_DXF_text and do_a_dxf_circle clear it first, so
    ''' callers clear it themselves before using the appending writers.
    ''' </summary>
    Dim chunk As String = ""
    ''' <summary>
    ''' Handle seed for the DXF file. After the dry run in make_autocad_dxf_drawstak it holds the
    ''' first handle value not handed out, and it is written in hex at the #hs template marker.
    ''' </summary>
    Dim ahandle As Integer = 0
    ''' <summary>
    ''' Next DXF handle to hand out. do_an_andle writes it in hex and then increments it, and
    ''' make_autocad_dxf_drawstak sets it to 7971 before both the dry run and the real pass so both
    ''' count from the same start.
    ''' </summary>
    Dim andle As Integer = 0
    ''' <summary>
    ''' Current DXF layer colour, name and per-entity colour override. process_DXF_layar sets them,
    ''' and make_cat_layerr changes them in category mode; every DXF entity writer reads them. An
    ''' empty override means no group 62 is written, so the entity takes its layer colour.
    ''' </summary>
    Dim DXF_layar_colar As String = ""
    Dim DXF_layar_name As String = ""
    Dim DXF_layar_colar_overide As String = ""
    ''' <summary>
    ''' Set True at the start of cad_export_Load and back to False at its end, so it is True only
    ''' while saved settings are being pushed into the controls.
    ''' </summary>
    Dim iga As Boolean = True
    ''' <summary>
    ''' False until update_min_max sees the first point of a script run; that first point sets all
    ''' four extents directly and later points only widen them.
    ''' </summary>
    Dim min_stat As Boolean = False
    ''' <summary>
    ''' Extents of what the script draws, used for the closing zoom window; only update_min_max
    ''' changes them and nothing else resets them between runs.
    ''' </summary>
    Dim x_min As Double = 0.0
    Dim x_max As Double = 0.0
    Dim y_min As Double = 0.0
    Dim y_max As Double = 0.0
    ''' <summary>
    ''' Bounding box of the polygon being collected in the target and house loops; its centre is
    ''' where the polygon's name label is placed.
    ''' </summary>
    Dim lowest_pix_cx, lowest_pix_cy, highest_pix_cx, highest_pix_cy As Double
    ''' <summary>
    ''' Number of used slots in the two parallel layer arrays below; slots at or past this count
    ''' hold stale entries from earlier growth or runs.
    ''' </summary>
    Dim layers_installed_count As Integer = 0
    ''' <summary>
    ''' Layer names already created or recorded in this export, matched by plain string equality so
    ''' each name is held once. Slot k here and slot k of layers_installed_cola describe the same
    ''' layer. Both arrays start with a single slot and are grown to ten past the count whenever the
    ''' upper bound reaches it.
    ''' </summary>
    Dim layers_installed_namaa(0) As String
    Dim layers_installed_cola(0) As String

    ''' <summary>
    ''' Formats a handle as uppercase hexadecimal with no prefix or padding: 7971 becomes 1F23 and
    ''' 255 becomes FF.
    ''' </summary>
    Private Function conv_to_hexx(ByVal aq As Integer) As String
        Return aq.ToString("X")
    End Function

    ''' <summary>
    ''' Looks up the current row's category in the category list and, on an exact match, forms a
    ''' per-category layer from the base layer laynum. It reads the category through
    ''' fields_userdata, so the row must already be unpacked. The result is left in DXF_layar_name
    ''' and DXF_layar_colar as well as returned, and in script mode the layer is also created. An
    ''' empty string means no category list, no category on the row, or no match.
    ''' </summary>
    Private Function make_cat_layerr(ByVal doing_DXF As Boolean, ByVal laynum As Integer, ByVal use_cat_cols_flag As Boolean) As String
        ' With no categories loaded there is nothing to match, and the DXF layer state stays
        ' exactly as the caller set it.
        If cat_list_count = 0 Then
            Return ""
        End If
        Dim doog As String = ""
        ' A negative field index means the row has no category field; doog then stays empty and
        ' the function returns just below.
        get_true_or_field_value_return_index = get_field_index_from_name("category")
        If get_true_or_field_value_return_index >= 0 Then
            doog = fields_userdata(get_true_or_field_value_return_index)
        End If
        If doog = "" Then
            Return ""
        End If
        ' The base colour is stored before searching, so even when no category matches,
        ' DXF_layar_colar ends up as the laynum colour while the name is untouched.
        DXF_layar_colar = Clayer_cciii(laynum)
        Dim vvq As Integer
        ' The first match wins, and matching is exact string equality, so a category that differs
        ' only in case or spacing is not found.
        For vvq = 0 To cat_list_count - 1
            If cat_list_text(vvq) = doog Then
                ' The layer name joins the base name and the category with an underscore: base
                ' layer Canopy and category Oak give Canopy_Oak.
                DXF_layar_name = Clayer_layername(laynum) & "_" & cat_list_text(vvq)
                ' Without category colours the new layer keeps the base layer colour chosen before
                ' the loop.
                If use_cat_cols_flag = True Then
                    DXF_layar_colar = cat_list_ccii(vvq)
                End If
                ' Only the script path creates the layer here; the DXF path records layers later
                ' in process_DXF_layar. The colour text is converted with CShort, so it must hold
                ' a whole number.
                If doing_DXF = False Then
                    install_a_SCRIPT_layer(DXF_layar_name, CShort(DXF_layar_colar))
                End If
                Return DXF_layar_name
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Finds the colour of the current row's category with the same lookup as make_cat_layerr. In
    ''' script mode it also writes a -color command, so the following objects take that colour. It
    ''' returns the colour text, or an empty string for no list, no category or no match; callers
    ''' use the empty result to choose a fallback.
    ''' </summary>
    Private Function make_cat_colourrr(ByVal doing_DXF As Boolean) As String
        If cat_list_count = 0 Then
            Return ""
        End If
        Dim doog As String = ""
        get_true_or_field_value_return_index = get_field_index_from_name("category")
        If get_true_or_field_value_return_index >= 0 Then
            doog = fields_userdata(get_true_or_field_value_return_index)
        End If
        If doog = "" Then
            Return ""
        End If
        Dim vvq As Integer
        For vvq = 0 To cat_list_count - 1
            If cat_list_text(vvq) = doog Then
                If doing_DXF = False Then
                    sw.Write("-color" & nl)
                    sw.Write(cat_list_ccii(vvq) & nl)
                End If
                Return cat_list_ccii(vvq)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Decides whether the current row is exported, reading the fields_svr_ values that the caller
    ''' must already have set for that row. Disabled rows are always skipped, and when Export Marked
    ''' is chosen unmarked rows are skipped as well; every other row goes ahead.
    ''' </summary>
    Private Function chk_proceed() As Boolean
        If fields_svr_disabledd = True Then
            Return False
        End If
        If exp_marked_rb.Checked = True And fields_svr_marked = False Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Recomputes the outlines that both exports draw and stores them in the drawstak arrays. Each
    ''' house shadow, trace shadow, true shadow and canopy outline is appended to its own flat
    ''' array. The rebuild index and count arrays record where each item's vertices start and how
    ''' many there are, and the export loops read them back. Rows are filtered with the same tests
    ''' the exports use, so outlines are stored only for rows that could be drawn.
    ''' </summary>
    Private Sub reset_drawstak()
        ' The screen limits are refreshed first so the on-screen tests here and in the exports use
        ' the current view; the calls that follow mark houses, areas, canopy and trace data for
        ' rebuilding before the rebuild flags below are read.
        Form1.set_true_scrn_limits()
        reset_house_to_not_built()
        reset_area_to_not_built()
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        setup_display_arrayz()

        Dim i As Integer
        ' House shadows are built only when a structure shadow style is on, there are houses, and
        ' calc_alt_and_lan_check_sm2 succeeds for the current time and date.
        If (show_structure_shadow_line = True Or show_structure_shadow_hatch = True) And houses_count <> 0 Then
            If calc_alt_and_lan_check_sm2(False, time_is_local, cmin, cday, cmonth) = True Then
                For i = 0 To houses_count - 1
                    ' Clearing the flag before building means a later reset skips this house
                    ' unless something sets its flag again.
                    If house_rebuildd(i) = True Then
                        house_rebuildd(i) = False
                        Form1.Process_house_shadow(i)
                        ' Outlines with fewer than three vertices are not stored, so the house
                        ' keeps its previous index; the export loops skip any item whose index is
                        ' negative.
                        If xya_plot_array_count > 2 Then
                            ' The index is the array's fill level before this house is appended:
                            ' with 40 vertices already stored and a 6-vertex outline, the index is
                            ' 40, the count is 6, and vertices 40 to 45 belong to this house.
                            house_rebuild_index(i) = house_shad_xy_drawstak_count
                            house_rebuild_count(i) = xya_plot_array_count
                            For dec = 0 To xya_plot_array_count - 1
                                chk_array("house_drawstak", 5, 1, False)
                                ' The house outline arrives in rows 1 and 2 of xya_plot_array and
                                ' is stored unrotated as rows 0 and 1 of the drawstak.
                                house_shad_xy_drawstakk(0, house_shad_xy_drawstak_count) = xya_plot_array(1, dec)
                                house_shad_xy_drawstakk(1, house_shad_xy_drawstak_count) = xya_plot_array(2, dec)
                                house_shad_xy_drawstak_count = house_shad_xy_drawstak_count + 1
                            Next
                            ' The area is read from xya_plot_array while it still holds this
                            ' house's outline, before the next house replaces it.
                            houses_rebuild_area(i) = getarrayPolygonArea()
                        End If
                    End If
                Next
            End If
        End If

        ' Trace and true shadows are built only for rows whose tree_data_catt_nsgggg value is 0;
        ' the canopy pass further down does not apply that test.
        If show_trace_shadd = True And data_count <> 0 Then
            For i = 0 To data_count - 1
                ' Each row is unpacked into the fields_svr_ values first, because chk_proceed
                ' reads them.
                If tree_data_catt_nsgggg(i) = 0 Then
                    unpack_data_linea(data(i))
                    fields_svr_marked = unpack_svr_marked
                    fields_svr_disabledd = unpack_svr_disabledd
                    fields_svr_mtypa = unpack_svr_mtypa
                    fields_svr_xyz = unpack_svr_xyz
                    If chk_proceed() = True Then
                        ' Only rows of mtypa 0 or 1 get outlines; decode_xyz_field_stringy then
                        ' fills xyz_array for the on-screen test.
                        If fields_svr_mtypa = 0 Or fields_svr_mtypa = 1 Then
                            decode_xyz_field_stringy(fields_svr_xyz)
                            If chk_any_xyz_on_screen() = True Then
                                If tree_data_loadedd(i) = True Then
                                    If trace_rebuild(i) = True Then
                                        trace_rebuild(i) = False
                                        process_into_alizon_tracee(time_is_local, i)
                                        ' The trace outline comes back in sxya_plot_array rows 0
                                        ' and 1 and is rotated to the map angle before storing, so
                                        ' the exports only have to add the tree position.
                                        If sxya_plot_array_count > 2 Then
                                            If mapsett_rot_flag = True Then
                                                rotate_sxya_arrayyx(mapsett_rot_angla)
                                            End If
                                            trace_rebuild_index(i) = trace_shad_xy_drawstak_count
                                            trace_rebuild_count(i) = sxya_plot_array_count
                                            For dec = 0 To sxya_plot_array_count - 1
                                                chk_array("trace_drawstak", 5, 1, False)
                                                trace_shad_xy_drawstakk(0, trace_shad_xy_drawstak_count) = sxya_plot_array(0, dec)
                                                trace_shad_xy_drawstakk(1, trace_shad_xy_drawstak_count) = sxya_plot_array(1, dec)
                                                trace_shad_xy_drawstak_count = trace_shad_xy_drawstak_count + 1
                                            Next
                                        End If
                                        ' Resetting the count after each row keeps a short or
                                        ' empty trace from carrying vertices into the next row's
                                        ' check.
                                        sxya_plot_array_count = 0
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End If

        If show_true_shad = True And data_count <> 0 Then
            ' The sun position is checked once for the whole pass with the True argument; if it
            ' fails no true shadow is rebuilt, yet each visited row's rebuild flag is still
            ' cleared first.
            universal_alt_azi_statuss = False
            If calc_alt_and_lan_check_sm2(True, time_is_local, cmin, cday, cmonth) = True Then
                universal_alt_azi_statuss = True
            End If
            For i = 0 To data_count - 1
                If tree_data_catt_nsgggg(i) = 0 Then
                    unpack_data_linea(data(i))
                    fields_svr_marked = unpack_svr_marked
                    fields_svr_disabledd = unpack_svr_disabledd
                    fields_svr_mtypa = unpack_svr_mtypa
                    fields_svr_xyz = unpack_svr_xyz
                    If chk_proceed() = True Then
                        If fields_svr_mtypa = 0 Or fields_svr_mtypa = 1 Then
                            decode_xyz_field_stringy(fields_svr_xyz)
                            If chk_any_xyz_on_screen() = True Then
                                If tree_data_loadedd(i) = True Then
                                    If true_rebuildd(i) = True Then
                                        true_rebuildd(i) = False
                                        If universal_alt_azi_statuss = True Then
                                            ' pre_setup_tree_vars must succeed before
                                            ' setup_tree_varz fills the stem values that
                                            ' create_new_shadow_outlinee reads.
                                            If pre_setup_tree_vars(i) = True Then
                                                setup_tree_varz(i)
                                                sxya_plot_array_count = 0
                                                create_new_shadow_outlinee(False, i, tree_stem_bx, tree_stem_by, tree_stem_tx, tree_stem_ty)
                                                If sxya_plot_array_count > 2 Then
                                                    If mapsett_rot_flag = True Then
                                                        rotate_sxya_arrayyx(mapsett_rot_angla)
                                                    End If
                                                    ' setup_tree_prox_rect_using_SXYA runs after
                                                    ' rotation, so it sees the same coordinates that are
                                                    ' stored in the drawstak.
                                                    setup_tree_prox_rect_using_SXYA(i)
                                                    true_rebuild_indexx(i) = true_shad_xy_drawstak_count
                                                    true_rebuild_count(i) = sxya_plot_array_count
                                                    For dec = 0 To sxya_plot_array_count - 1
                                                        chk_array("true_drawstak", 5, 1, False)
                                                        true_shad_xy_drawstakk(0, true_shad_xy_drawstak_count) = sxya_plot_array(0, dec)
                                                        true_shad_xy_drawstakk(1, true_shad_xy_drawstak_count) = sxya_plot_array(1, dec)
                                                        true_shad_xy_drawstak_count = true_shad_xy_drawstak_count + 1
                                                    Next
                                                    true_rebuild_area(i) = getarrayPolygonArea_sxy()
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End If

        ' Canopies are built for every row that passes the row tests, whatever its
        ' tree_data_catt_nsgggg value.
        If show_canopy = True And data_count <> 0 Then
            For i = 0 To data_count - 1
                unpack_data_linea(data(i))
                fields_svr_marked = unpack_svr_marked
                fields_svr_disabledd = unpack_svr_disabledd
                fields_svr_mtypa = unpack_svr_mtypa
                fields_svr_xyz = unpack_svr_xyz
                If chk_proceed() = True Then
                    If fields_svr_mtypa = 0 Or fields_svr_mtypa = 1 Then
                        decode_xyz_field_stringy(fields_svr_xyz)
                        If chk_any_xyz_on_screen() = True Then
                            If tree_data_loadedd(i) = True Then
                                If canopy_rebuildd(i) = True Then
                                    canopy_rebuildd(i) = False
                                    If fields_svr_mtypa = 0 Or fields_svr_mtypa = 1 Then
                                        ' The canopy outline comes back in xya_plot_array rows 1
                                        ' and 2, like the house shadows, so it is rotated with
                                        ' rotate_xya_array rather than the sxya version.
                                        Form1.loadup_new_canopy_offsetzxx(i, False, 72, 0)
                                        If xya_plot_array_count > 2 Then
                                            If mapsett_rot_flag = True Then
                                                rotate_xya_array(mapsett_rot_angla)
                                            End If
                                            canopy_rebuild_indexx(i) = canopy_shad_xy_drawstak_count
                                            canopy_rebuild_count(i) = xya_plot_array_count
                                            For dec = 0 To xya_plot_array_count - 1
                                                chk_array("canopy_drawstak", 5, 1, False)
                                                canopy_shad_xy_drawstakk(0, canopy_shad_xy_drawstak_count) = xya_plot_array(1, dec)
                                                canopy_shad_xy_drawstakk(1, canopy_shad_xy_drawstak_count) = xya_plot_array(2, dec)
                                                canopy_shad_xy_drawstak_count = canopy_shad_xy_drawstak_count + 1
                                            Next
                                            canopy_rebuild_area(i) = getarrayPolygonArea()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' True when the current row has at least one coordinate and, with Export Screen on, at least
    ''' one of them lies inside the screen limits. A row with no coordinates is rejected even when
    ''' screen filtering is off.
    ''' </summary>
    Private Function chk_any_xyz_on_screen() As Boolean
        If xyz_count = 0 Then
            Return False
        End If
        If exp_screen_rb.Checked = False Then
            Return True
        End If
        Dim ii As Integer
        For ii = 0 To xyz_count - 1
            If is_tree_xy_on_screen(xyz_array(0, ii), xyz_array(1, ii)) = True Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Tests one point against the screen limits, or accepts every point when Export Screen is off.
    ''' Points on an edge count as inside. The y test treats top_scrn as the smaller bound and
    ''' bot_scrn as the larger, so with top 0 and bottom 500, y = 500 is inside and y = 501 is not.
    ''' </summary>
    Private Function is_tree_xy_on_screen(ByVal tx As Double, ByVal ty As Double) As Boolean
        If exp_screen_rb.Checked = False Then
            Return True
        End If
        If tx > rght_scrn Then
            Return False
        End If
        If tx < left_scrn Then
            Return False
        End If
        If ty > bot_scrn Then
            Return False
        End If
        If ty < top_scrn Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes an AutoCAD command script to fname, returning False only when the file cannot be
    ''' created. Each command and each answer to its prompts takes one line, so the order of writes
    ''' is the order AutoCAD reads them, and a blank line ends a prompt sequence. Objects are
    ''' written in this order: house shadows, trace shadows, true shadows, canopies, targets,
    ''' points, houses, tree symbols and tree labels. Most written points pass through
    ''' update_min_max, so the closing zoom frames the drawing.
    ''' </summary>
    Private Function make_autocad_script(ByVal fname As String) As Boolean
        ' Clearing min_stat makes the first point of this run reset the extents instead of
        ' widening old ones.
        min_stat = False
        ' The drawstak is rebuilt before the file is opened; the loops below only read the index
        ' and count arrays it fills.
        reset_drawstak()
        Dim xx1, yy1 As Double
        Dim i As New Integer
        If create_sw(fname) = False Then
            Return False
        End If

        ' Preamble: switch to model space, set colour and linetype to bylayer, and turn off object
        ' snap, ortho and snap so typed coordinates are used exactly. PLINEGEN 1 makes linetypes
        ' run continuously around polyline vertices.
        sw.Write("model" & nl)
        sw.Write("-color" & nl)
        sw.Write("bylayer" & nl)
        sw.Write("-linetype" & nl)
        sw.Write("s" & nl)
        sw.Write("bylayer" & nl)
        sw.Write(nl)
        sw.Write("-osnap" & nl)
        sw.Write("off" & nl)
        sw.Write("ortho" & nl)
        sw.Write("off" & nl)
        sw.Write("snap" & nl)
        sw.Write("off" & nl)
        sw.Write("PLINEGEN" & nl)
        sw.Write("1" & nl)
        ' Defines the text style Allavexow on the arial font; the blank lines accept the defaults
        ' for the remaining style prompts. The DXF text writers name the same style.
        sw.Write("-style" & nl)
        sw.Write("Allavexow" & nl)
        sw.Write("arial" & nl)
        sw.Write(nl) '//effects
        sw.Write(nl) '//effects
        sw.Write(nl) '//effects
        sw.Write(nl) '//effects
        sw.Write(nl) '//vscurrent
        ' The category list must be unpacked before any category lookup in
        ' process_set_laya_for_poss_cata or make_cat_layerr.
        unpack_cat_list()
        Dim sing_laya_name As String
        Dim t As New Integer
        ' Emptying the layer list makes this run create every layer it uses, even layers an
        ' earlier run in the same session already created.
        layers_installed_count = 0
        sing_laya_name = layname_tb.Text
        ' In single-layer mode everything goes on the one user-named layer with colour 7, and each
        ' object later gets its type colour through an explicit -color. Otherwise the fixed layers
        ' 2, 3 and 11 to 15 are created up front, and tree layers are created when first used.
        If sing_cat_cb.Checked = True Then
            install_a_SCRIPT_layer(sing_laya_name, 7)
            do_layer_set(sing_laya_name)
        Else
            install_a_SCRIPT_layer(Clayer_layername(2), Clayer_cciii(2))
            install_a_SCRIPT_layer(Clayer_layername(3), Clayer_cciii(3))

            install_a_SCRIPT_layer(Clayer_layername(11), Clayer_cciii(11))
            install_a_SCRIPT_layer(Clayer_layername(12), Clayer_cciii(12))
            install_a_SCRIPT_layer(Clayer_layername(13), Clayer_cciii(13))
            install_a_SCRIPT_layer(Clayer_layername(14), Clayer_cciii(14))
            install_a_SCRIPT_layer(Clayer_layername(15), Clayer_cciii(15))
        End If

        If (show_structure_shadow_hatch = True Or show_structure_shadow_line = True) And houses_count <> 0 Then
            For i = 0 To houses_count - 1
                ' A negative index means reset_drawstak stored no outline for this house.
                If house_rebuild_index(i) >= 0 Then
                    xya_plot_array_count = 0
                    ' chk_array is given the vertex count with xya_redim before the copy below
                    ' fills xya_plot_array.
                    chk_array("xya_redim", house_rebuild_count(i), -1, True)
                    For t = house_rebuild_index(i) To house_rebuild_index(i) + house_rebuild_count(i) - 1
                        xya_plot_array(0, xya_plot_array_count) = 0
                        xya_plot_array(1, xya_plot_array_count) = house_shad_xy_drawstakk(0, t)
                        ' The y value is negated on the way out, so a stored vertex (5, 12) is
                        ' written as 5,-12.
                        xya_plot_array(2, xya_plot_array_count) = house_shad_xy_drawstakk(1, t) * -1
                        xya_plot_array_count = xya_plot_array_count + 1
                    Next

                    ' The shadow outline goes on layer 15 and its hatch on layer 14; in
                    ' single-layer mode the same colours are applied with -color instead.
                    If xya_plot_array_count <> 0 Then
                        If sing_cat_cb.Checked = True Then
                            sw.Write("-color" & nl)
                            sw.Write(CStr(Clayer_cciii(15)) & nl)
                        Else
                            install_a_SCRIPT_layer(Clayer_layername(15), Clayer_cciii(15))
                            do_layer_set(Clayer_layername(15))
                        End If
                        ' Polyline pattern used throughout: first vertex, then w 0 0 to set zero
                        ' start and end width, then the remaining vertices, then c to close back
                        ' to the first vertex and end the command.
                        sw.Write("pline" & nl)
                        For t = 0 To xya_plot_array_count - 1
                            sw.Write(xya_plot_array(1, t) & "," & xya_plot_array(2, t) & nl)
                            If t = 0 Then
                                sw.Write("w" & nl)
                                sw.Write("0" & nl)
                                sw.Write("0" & nl)
                            End If
                            update_min_max(xya_plot_array(1, t), xya_plot_array(2, t))
                        Next
                        sw.Write("c" & nl)
                        sw.Write("-color" & nl)
                        sw.Write("bylayer" & nl)
                        ' do_hatch picks the last drawn object as its boundary, so it must follow
                        ' directly after the closed polyline it fills.
                        If show_structure_shadow_hatch = True Then
                            If sing_cat_cb.Checked = True Then
                                sw.Write("-color" & nl)
                                sw.Write(CStr(Clayer_cciii(14)) & nl)
                            Else
                                install_a_SCRIPT_layer(Clayer_layername(14), Clayer_cciii(14))
                                do_layer_set(Clayer_layername(14))
                            End If
                            do_hatch(i)
                            sw.Write("-color" & nl)
                            sw.Write("bylayer" & nl)
                        End If
                    End If
                End If
            Next
        End If

        'trace bounds
        If show_trace_shadd = True And data_count <> 0 Then
            ' update_fields_userdata loads the row's fields, coordinates and fields_svr_ values,
            ' which chk_proceed and the coordinate loop then read.
            For i = 0 To data_count - 1
                update_fields_userdata(i, 1, False)
                If chk_proceed() = True Then
                    If trace_rebuild_index(i) >= 0 Then
                        ' The stored trace outline is relative to the tree, so one copy is drawn
                        ' for every on-screen coordinate of the row, shifted by that coordinate.
                        For t = 0 To xyz_count - 1
                            If is_tree_xy_on_screen(xyz_array(0, t), xyz_array(1, t)) = True Then
                                xya_plot_array_count = 0
                                chk_array("xya_redim", trace_rebuild_count(i), -1, True)
                                For y = trace_rebuild_index(i) To trace_rebuild_index(i) + trace_rebuild_count(i) - 1
                                    xya_plot_array(0, xya_plot_array_count) = 0
                                    ' For example, a stored vertex (2, -3) for a tree at (100, 50)
                                    ' is written as 102,47.
                                    xya_plot_array(1, xya_plot_array_count) = trace_shad_xy_drawstakk(0, y) + xyz_array(0, t)
                                    xya_plot_array(2, xya_plot_array_count) = trace_shad_xy_drawstakk(1, y) + xyz_array(1, t)
                                    xya_plot_array_count = xya_plot_array_count + 1
                                Next
                                If xya_plot_array_count <> 0 Then
                                    If sing_cat_cb.Checked = True Then
                                        sw.Write("-color" & nl)
                                        sw.Write(CStr(Clayer_cciii(8)) & nl)
                                    Else
                                        install_a_SCRIPT_layer(Clayer_layername(8), Clayer_cciii(8))
                                        do_layer_set(Clayer_layername(8))
                                    End If
                                    sw.Write("pline" & nl)
                                    For y = 0 To xya_plot_array_count - 1
                                        sw.Write(xya_plot_array(1, y) & "," & xya_plot_array(2, y) & nl)
                                        If y = 0 Then
                                            sw.Write("w" & nl)
                                            sw.Write("0" & nl)
                                            sw.Write("0" & nl)
                                        End If
                                        update_min_max(xya_plot_array(1, y), xya_plot_array(2, y))
                                    Next
                                    sw.Write("c" & nl)
                                    ' The trace outline uses layer 8 and its hatch layer 7, either
                                    ' as layers or, in single-layer mode, as colours.
                                    If show_trace_shadd_hatch = True Then
                                        If sing_cat_cb.Checked = True Then
                                            sw.Write("-color" & nl)
                                            sw.Write(CStr(Clayer_cciii(7)) & nl)
                                        Else
                                            install_a_SCRIPT_layer(Clayer_layername(7), Clayer_cciii(7))
                                            do_layer_set(Clayer_layername(7))
                                        End If

                                        do_hatch(i)
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If

        ' True shadows are copied per coordinate like traces. Their layer comes from
        ' process_set_laya_for_poss_cata so categories can change it: type 1 for the outline and
        ' type 0 for the fill, each with its own category-colour setting.
        If show_true_shad = True And data_count <> 0 Then
            For i = 0 To data_count - 1
                update_fields_userdata(i, 1, False)
                If chk_proceed() = True Then
                    If true_rebuild_indexx(i) >= 0 Then
                        For t = 0 To xyz_count - 1
                            If is_tree_xy_on_screen(xyz_array(0, t), xyz_array(1, t)) = True Then
                                xya_plot_array_count = 0
                                chk_array("xya_redim", true_rebuild_count(i), -1, True)
                                For y = true_rebuild_indexx(i) To true_rebuild_indexx(i) + true_rebuild_count(i) - 1
                                    xya_plot_array(0, xya_plot_array_count) = 0
                                    xya_plot_array(1, xya_plot_array_count) = true_shad_xy_drawstakk(0, y) + xyz_array(0, t)
                                    xya_plot_array(2, xya_plot_array_count) = true_shad_xy_drawstakk(1, y) + xyz_array(1, t)
                                    xya_plot_array_count = xya_plot_array_count + 1
                                Next
                                If xya_plot_array_count <> 0 Then
                                    process_set_laya_for_poss_cata(1, use_cat_trueLine_cols)
                                    sw.Write("pline" & nl)
                                    For y = 0 To xya_plot_array_count - 1
                                        sw.Write(xya_plot_array(1, y) & "," & xya_plot_array(2, y) & nl)
                                        If y = 0 Then
                                            sw.Write("w" & nl)
                                            sw.Write("0" & nl)
                                            sw.Write("0" & nl)
                                        End If
                                        update_min_max(xya_plot_array(1, y), xya_plot_array(2, y))
                                    Next
                                    sw.Write("c" & nl)
                                    sw.Write("-color" & nl)
                                    sw.Write("bylayer" & nl)
                                    If show_true_shadd_hatch = True Then
                                        process_set_laya_for_poss_cata(0, use_cat_truefill_cols)
                                        do_hatch(i)
                                        sw.Write("-color" & nl)
                                        sw.Write("bylayer" & nl)
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If

        ' Canopies follow the same pattern with type 10 for the outline and type 9 for the fill.
        If show_canopy = True And data_count <> 0 Then
            For i = 0 To data_count - 1
                update_fields_userdata(i, 1, False)
                If chk_proceed() = True Then
                    If canopy_rebuild_indexx(i) >= 0 Then
                        For t = 0 To xyz_count - 1
                            If is_tree_xy_on_screen(xyz_array(0, t), xyz_array(1, t)) = True Then
                                xya_plot_array_count = 0
                                chk_array("xya_redim", canopy_rebuild_count(i), -1, True)
                                For y = canopy_rebuild_indexx(i) To canopy_rebuild_indexx(i) + canopy_rebuild_count(i) - 1
                                    xya_plot_array(0, xya_plot_array_count) = 0
                                    xya_plot_array(1, xya_plot_array_count) = canopy_shad_xy_drawstakk(0, y) + xyz_array(0, t)
                                    xya_plot_array(2, xya_plot_array_count) = canopy_shad_xy_drawstakk(1, y) + xyz_array(1, t)
                                    xya_plot_array_count = xya_plot_array_count + 1
                                Next
                                If xya_plot_array_count <> 0 Then
                                    process_set_laya_for_poss_cata(10, use_cat_canopy_line_cols)
                                    sw.Write("pline" & nl)
                                    For y = 0 To xya_plot_array_count - 1
                                        sw.Write(xya_plot_array(1, y) & "," & xya_plot_array(2, y) & nl)
                                        If y = 0 Then
                                            sw.Write("w" & nl)
                                            sw.Write("0" & nl)
                                            sw.Write("0" & nl)
                                        End If
                                        update_min_max(xya_plot_array(1, y), xya_plot_array(2, y))
                                    Next
                                    sw.Write("c" & nl)
                                    sw.Write("-color" & nl)
                                    sw.Write("bylayer" & nl)
                                    If show_canopy_hatch = True Then
                                        process_set_laya_for_poss_cata(9, use_cat_canopy_fill_cols)
                                        do_hatch(i)
                                        sw.Write("-color" & nl)
                                        sw.Write("bylayer" & nl)
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If

        Dim vc As New Integer

        'structures
        If areas_countt <> 0 Then
            ' Targets: with Export Current Target on, only areas_current is drawn. An area is
            ' drawn whole if any vertex is on screen, and its name is centred on its bounding box.
            Dim xx2, yy2 As Double
            Dim ot As Boolean
            For i = 0 To areas_countt - 1
                ot = True
                If exp_target_cb.Checked = True Then
                    If areas_current <> i Then
                        ot = False
                    End If
                End If
                If ot = True Then
                    xya_plot_array_count = 0
                    chk_array("xya_redim", areas_pozz_count(i), -1, True)
                    ' showit turns on if any one vertex is on screen, while every vertex is still
                    ' copied, so a partly visible outline is drawn complete rather than clipped.
                    Dim showit As Boolean = False
                    For vc = 0 To areas_pozz_count(i) - 1
                        If is_tree_xy_on_screen(areas_pozz(vc, 0, i), areas_pozz(vc, 1, i)) = True Then
                            showit = True
                        End If
                        xya_plot_array(0, xya_plot_array_count) = 0
                        xya_plot_array(1, xya_plot_array_count) = areas_pozz(vc, 0, i)
                        xya_plot_array(2, xya_plot_array_count) = areas_pozz(vc, 1, i)
                        If vc = 0 Then
                            lowest_pix_cx = areas_pozz(vc, 0, i)
                            highest_pix_cx = areas_pozz(vc, 0, i)
                            lowest_pix_cy = areas_pozz(vc, 1, i)
                            highest_pix_cy = areas_pozz(vc, 1, i)
                        Else
                            If areas_pozz(vc, 0, i) < lowest_pix_cx Then
                                lowest_pix_cx = areas_pozz(vc, 0, i)
                            End If
                            If areas_pozz(vc, 1, i) < lowest_pix_cy Then
                                lowest_pix_cy = areas_pozz(vc, 1, i)
                            End If
                            If areas_pozz(vc, 0, i) > highest_pix_cx Then
                                highest_pix_cx = areas_pozz(vc, 0, i)
                            End If
                            If areas_pozz(vc, 1, i) > highest_pix_cy Then
                                highest_pix_cy = areas_pozz(vc, 1, i)
                            End If
                        End If
                        xya_plot_array_count = xya_plot_array_count + 1
                    Next
                    If showit = True Then
                        ' Centre of the bounding box: x from 10 to 30 gives (30 - 10) / 2 + 10 =
                        ' 20.
                        xx2 = highest_pix_cx - lowest_pix_cx
                        yy2 = highest_pix_cy - lowest_pix_cy
                        xx2 = xx2 / 2
                        yy2 = yy2 / 2
                        xx2 += lowest_pix_cx
                        yy2 += lowest_pix_cy
                        If xya_plot_array_count <> 0 Then
                            If sing_cat_cb.Checked = True Then
                                sw.Write("-color" & nl)
                                sw.Write(CStr(Clayer_cciii(3)) & nl)
                            Else
                                install_a_SCRIPT_layer(Clayer_layername(3), Clayer_cciii(3))
                                do_layer_set(Clayer_layername(3))
                            End If
                            ' Target outlines go on layer 3 and their hatches on layer 2.
                            sw.Write("pline" & nl)
                            For ww = 0 To xya_plot_array_count - 1
                                sw.Write(xya_plot_array(1, ww) & "," & xya_plot_array(2, ww) & nl)
                                If ww = 0 Then
                                    sw.Write("w" & nl)
                                    sw.Write("0" & nl)
                                    sw.Write("0" & nl)
                                End If
                                update_min_max(xya_plot_array(1, ww), xya_plot_array(2, ww))
                            Next
                            sw.Write("c" & nl)
                            If show_target_hatchh = True Then
                                If sing_cat_cb.Checked = True Then
                                    sw.Write("-color" & nl)
                                    sw.Write(CStr(Clayer_cciii(2)) & nl)
                                Else
                                    install_a_SCRIPT_layer(Clayer_layername(2), Clayer_cciii(2))
                                    do_layer_set(Clayer_layername(2))
                                End If
                                do_hatch(i)
                            End If
                        End If
                        ' Labels use layer 11. With MText the anchor is raised by one text height
                        ' and justified top-left with width 0. Plain text puts its insertion point
                        ' at the centre, and the blank line accepts the default for the prompt
                        ' after the height.
                        Dim tagy As String = Trim(areas_namea(i))
                        If tagy <> "" Then
                            If sing_cat_cb.Checked = True Then
                                sw.Write("-color" & nl)
                                sw.Write(CStr(Clayer_cciii(11)) & nl)
                            Else
                                install_a_SCRIPT_layer(Clayer_layername(11), Clayer_cciii(11))
                                do_layer_set(Clayer_layername(11))
                            End If
                            If use_mtext_cb.Checked = True Then
                                ' For MText the extents take the centre before it is raised by the
                                ' text height.
                                update_min_max(xx2, yy2)
                                sw.Write("-mtext" & nl)
                                yy2 = yy2 + (size_target_text * map_units_factor)
                                sw.Write(xx2 & "," & yy2 & ",0" & nl)
                                sw.Write("h" & nl)
                                sw.Write(CStr(size_target_text * map_units_factor) & nl)
                                sw.Write("j" & nl)
                                sw.Write("tl" & nl)
                                sw.Write("w" & nl)
                                sw.Write("0" & nl)
                                sw.Write(tagy & nl)
                                sw.Write(nl) 'blank end
                            Else
                                sw.Write("text" & nl)
                                sw.Write(xx2 & "," & yy2 & ",0" & nl)
                                sw.Write(CStr(size_target_text * map_units_factor) & nl)
                                sw.Write(nl)
                                sw.Write(tagy & nl)
                                update_min_max(xx2, yy2)
                            End If
                        End If
                    End If
                End If
            Next
        End If

        'points
        If pt_count <> 0 Then
            ' Points: a solid dot of outer diameter 1.5 and a ring of diameter 3, both scaled by
            ' map_units_factor, on layer 3. Only the marker position is added to the extents, not
            ' its label.
            Dim ot As Boolean
            For i = 0 To pt_count - 1
                ot = True
                If exp_target_cb.Checked = True Then
                    If pt_current <> i Then
                        ot = False
                    End If
                End If
                If ot = True Then
                    If is_tree_xy_on_screen(pt_pozz(0, i), pt_pozz(1, i)) = True Then
                        update_min_max(pt_pozz(0, i), pt_pozz(1, i))
                        If sing_cat_cb.Checked = True Then
                            sw.Write("-color" & nl)
                            sw.Write(CStr(Clayer_cciii(3)) & nl)
                        Else
                            install_a_SCRIPT_layer(Clayer_layername(3), Clayer_cciii(3))
                            do_layer_set(Clayer_layername(3))
                        End If
                        ' A donut with inside diameter 0 is a filled disc; the blank line after
                        ' the centre ends the command, which would otherwise ask for another
                        ' centre.
                        sw.Write("donut" & nl)
                        sw.Write("0" & nl)
                        sw.Write(CStr(1.5 * map_units_factor) & nl)
                        sw.Write(pt_pozz(0, i) & "," & pt_pozz(1, i) & ",0" & nl)
                        sw.Write(nl)

                        sw.Write("circle" & nl)
                        sw.Write(pt_pozz(0, i) & "," & pt_pozz(1, i) & ",0" & nl)
                        sw.Write("d" & nl)
                        sw.Write(3 * map_units_factor & nl)
                        xx1 = pt_pozz(0, i)
                        yy1 = pt_pozz(1, i)
                        Dim tagy As String = Trim(pt_namea(i))
                        If tagy <> "" Then
                            If sing_cat_cb.Checked = True Then
                                sw.Write("-color" & nl)
                                sw.Write(CStr(Clayer_cciii(11)) & nl)
                            Else
                                install_a_SCRIPT_layer(Clayer_layername(11), Clayer_cciii(11))
                                do_layer_set(Clayer_layername(11))
                            End If
                            If use_mtext_cb.Checked = True Then
                                sw.Write("-mtext" & nl)
                                yy1 = yy1 + (size_target_text * map_units_factor)
                                sw.Write(xx1 & "," & yy1 & ",0" & nl)
                                sw.Write("h" & nl)
                                sw.Write(CStr(size_target_text * map_units_factor) & nl)
                                sw.Write("j" & nl)
                                sw.Write("tl" & nl)
                                sw.Write("w" & nl)
                                sw.Write("0" & nl)
                                sw.Write(tagy & nl)
                                sw.Write(nl) 'blank end
                            Else
                                sw.Write("text" & nl)
                                sw.Write(xx1 & "," & yy1 & ",0" & nl)
                                sw.Write(CStr(size_target_text * map_units_factor) & nl) '//height
                                sw.Write(nl)

                                sw.Write(tagy & nl)
                            End If
                        End If
                    End If
                End If
            Next
        End If

        'draw houses
        If (show_structure_hatchh = True Or show_structure_line = True) And houses_count <> 0 Then
            ' Houses: every house is considered, with no current-only option. The outline goes on
            ' layer 13 and the hatch on 12, and the name goes on layer 11 at the bounding-box
            ' centre.
            Dim xx2, yy2 As Double
            For i = 0 To houses_count - 1
                xya_plot_array_count = 0
                chk_array("xya_redim", houses_pozz_count(i), -1, True)
                Dim showit As Boolean = False
                For vc = 0 To houses_pozz_count(i) - 1
                    If is_tree_xy_on_screen(houses_pozz(vc, 0, i), houses_pozz(vc, 1, i)) = True Then
                        showit = True
                    End If
                    xya_plot_array(0, xya_plot_array_count) = 0
                    xya_plot_array(1, xya_plot_array_count) = houses_pozz(vc, 0, i)
                    xya_plot_array(2, xya_plot_array_count) = houses_pozz(vc, 1, i)
                    If vc = 0 Then
                        lowest_pix_cx = houses_pozz(vc, 0, i)
                        highest_pix_cx = houses_pozz(vc, 0, i)
                        lowest_pix_cy = houses_pozz(vc, 1, i)
                        highest_pix_cy = houses_pozz(vc, 1, i)
                    Else
                        If houses_pozz(vc, 0, i) < lowest_pix_cx Then
                            lowest_pix_cx = houses_pozz(vc, 0, i)
                        End If
                        If houses_pozz(vc, 1, i) < lowest_pix_cy Then
                            lowest_pix_cy = houses_pozz(vc, 1, i)
                        End If
                        If houses_pozz(vc, 0, i) > highest_pix_cx Then
                            highest_pix_cx = houses_pozz(vc, 0, i)
                        End If
                        If houses_pozz(vc, 1, i) > highest_pix_cy Then
                            highest_pix_cy = houses_pozz(vc, 1, i)
                        End If
                    End If
                    xya_plot_array_count = xya_plot_array_count + 1
                Next
                If showit = True Then
                    xx2 = highest_pix_cx - lowest_pix_cx
                    yy2 = highest_pix_cy - lowest_pix_cy
                    xx2 = xx2 / 2
                    yy2 = yy2 / 2
                    xx2 += lowest_pix_cx
                    yy2 += lowest_pix_cy
                    If xya_plot_array_count <> 0 Then
                        If sing_cat_cb.Checked = True Then
                            sw.Write("-color" & nl)
                            sw.Write(CStr(Clayer_cciii(13)) & nl)
                        Else
                            install_a_SCRIPT_layer(Clayer_layername(13), Clayer_cciii(13))
                            do_layer_set(Clayer_layername(13))
                        End If
                        sw.Write("pline" & nl)
                        For vc = 0 To xya_plot_array_count - 1
                            sw.Write(xya_plot_array(1, vc) & "," & xya_plot_array(2, vc) & nl)
                            If vc = 0 Then
                                sw.Write("w" & nl)
                                sw.Write("0" & nl)
                                sw.Write("0" & nl)
                            End If
                            update_min_max(xya_plot_array(1, vc), xya_plot_array(2, vc))
                        Next
                        sw.Write("c" & nl)
                        If show_structure_hatchh = True Then
                            If sing_cat_cb.Checked = True Then
                                sw.Write("-color" & nl)
                                sw.Write(CStr(Clayer_cciii(12)) & nl)
                            Else
                                install_a_SCRIPT_layer(Clayer_layername(12), Clayer_cciii(12))
                                do_layer_set(Clayer_layername(12))
                            End If
                            do_hatch(i)
                        End If
                    End If
                    Dim tagy As String = Trim(houses_namea(i))
                    If tagy <> "" Then
                        If sing_cat_cb.Checked = True Then
                            sw.Write("-color" & nl)
                            sw.Write(CStr(Clayer_cciii(11)) & nl)
                        Else
                            install_a_SCRIPT_layer(Clayer_layername(11), Clayer_cciii(11))
                            do_layer_set(Clayer_layername(11))
                        End If
                        If use_mtext_cb.Checked = True Then
                            update_min_max(xx2, yy2)
                            sw.Write("-mtext" & nl)
                            yy2 = yy2 + (size_target_text * map_units_factor)
                            sw.Write(xx2 & "," & yy2 & ",0" & nl)
                            sw.Write("h" & nl)
                            sw.Write(CStr(size_target_text * map_units_factor) & nl)
                            sw.Write("j" & nl)
                            sw.Write("tl" & nl)
                            sw.Write("w" & nl)
                            sw.Write("0" & nl)
                            sw.Write(tagy & nl)
                            sw.Write(nl) 'blank end
                        Else
                            sw.Write("text" & nl)
                            sw.Write(xx2 & "," & yy2 & ",0" & nl)
                            sw.Write(CStr(size_target_text * map_units_factor) & nl)
                            sw.Write(nl)
                            sw.Write(tagy & nl)
                            update_min_max(xx2, yy2)
                        End If
                    End If
                End If
            Next
        End If

        'balls
        If data_count <> 0 Then
            ' Tree symbols: for every on-screen coordinate of every exported row, an optional
            ' filled donut of type 4 and always a ring circle of type 5. Both have diameter
            ' size_tree_symb times map_units_factor, and the coordinate's z value is kept in the
            ' centre point.
            For i = 0 To data_count - 1
                update_fields_userdata(i, 1, False)
                If chk_proceed() = True Then
                    For t = 0 To xyz_count - 1
                        If is_tree_xy_on_screen(xyz_array(0, t), xyz_array(1, t)) = True Then
                            If show_tree_sym_fill = True Then
                                process_set_laya_for_poss_cata(4, use_cat_sym_fill_colors)
                                sw.Write("donut" & nl)
                                sw.Write("0" & nl)
                                sw.Write(CStr(size_tree_symb * map_units_factor) & nl)
                                sw.Write(xyz_array(0, t) & "," & xyz_array(1, t) & "," & xyz_array(2, t) & nl)
                                sw.Write(nl) 'to end
                                update_min_max(xyz_array(0, t), xyz_array(1, t))
                                sw.Write("-color" & nl)
                                sw.Write("bylayer" & nl)
                            End If
                            process_set_laya_for_poss_cata(5, use_cat_sym_ring_cols)
                            sw.Write("circle" & nl) 'ring
                            sw.Write(xyz_array(0, t) & "," & xyz_array(1, t) & "," & xyz_array(2, t) & nl)
                            sw.Write("d" & nl)
                            sw.Write(CStr(size_tree_symb * map_units_factor) & nl)
                            update_min_max(xyz_array(0, t), xyz_array(1, t))
                            sw.Write("-color" & nl)
                            sw.Write("bylayer" & nl)
                        End If
                    Next
                End If
            Next
        End If

        'draw texts
        If show_tree_text = True And data_count <> 0 Then
            For i = 0 To data_count - 1
                update_fields_userdata(i, 1, False)
                If chk_proceed() = True Then
                    ' The label is type, then tag, then a dash and the category, each part
                    ' optional: type A, tag 12 and category Big give A12-Big. A row whose label
                    ' comes out empty draws nothing.
                    Dim ta As String = tree_data_tagg(i)
                    If show_tree_text_type = True Then
                        ta = tree_data_typa(i) & ta
                    End If
                    If show_tree_text_cat = True Then
                        If tree_data_catt(i) <> "" Then
                            ta = ta & "-" & tree_data_catt(i)
                        End If
                    End If
                    If ta <> "" Then
                        For t = 0 To xyz_count - 1
                            If is_tree_xy_on_screen(xyz_array(0, t), xyz_array(1, t)) = True Then
                                If sing_cat_cb.Checked = True Then
                                    sw.Write("-color" & nl)
                                    sw.Write(CStr(Clayer_cciii(6)) & nl)
                                Else
                                    install_a_SCRIPT_layer(Clayer_layername(6), Clayer_cciii(6))
                                    do_layer_set(Clayer_layername(6))
                                End If

                                ' The label sits below and right of the point: with factor 1, text
                                ' size 2, offset 0.5 and point (100, 50) it goes to 100.5,47.5,
                                ' and MText then raises it by the size to 100.5,49.5.
                                xx1 = xyz_array(0, t)
                                yy1 = xyz_array(1, t) - (size_tree_textt * map_units_factor)
                                xx1 = xx1 + (ofs_tree_text * map_units_factor)
                                yy1 = yy1 - (ofs_tree_text * map_units_factor)
                                If use_mtext_cb.Checked = True Then
                                    update_min_max(xx1, yy1)
                                    sw.Write("-mtext" & nl)
                                    yy1 = yy1 + (size_tree_textt * map_units_factor)
                                    sw.Write(xx1 & "," & yy1 & ",0" & nl)
                                    sw.Write("h" & nl)
                                    sw.Write(CStr(size_tree_textt * map_units_factor) & nl) '//height
                                    sw.Write("j" & nl)
                                    sw.Write("tl" & nl)
                                    sw.Write("w" & nl)
                                    sw.Write("0" & nl)
                                    sw.Write(ta & nl)
                                    sw.Write(nl) 'blank end
                                Else
                                    sw.Write("text" & nl)
                                    sw.Write(xx1 & "," & yy1 & ",0" & nl)
                                    sw.Write(CStr(size_tree_textt * map_units_factor) & nl) '//height
                                    sw.Write(nl)
                                    sw.Write(ta & nl)
                                    update_min_max(xx1, yy1)
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If

        ' Closing: reset the colour and linetype scale, zoom to the window built by
        ' update_min_max, then regenerate. If nothing was drawn, min_stat is still False and the
        ' window uses whatever extents were last held.
        sw.Write("-color" & nl)
        sw.Write("bylayer" & nl)
        sw.Write("celtscale" & nl)
        sw.Write("1" & nl)
        sw.Write("zoom" & nl)
        sw.Write("w" & nl)
        sw.Write(x_min & "," & y_min & nl)
        sw.Write(x_max & "," & y_max & nl)
        sw.Write("_regen" & nl)
        sw.Close()
        Return True
    End Function

    ''' <summary>
    ''' Sets the DXF layer name, colour and colour override for the next entity of type teepo, and
    ''' records the layer if it is new. Single-layer mode puts everything on the user's layer with
    ''' colour 7 and carries the type or category colour as a per-entity override. Otherwise the
    ''' type's own layer is used, changed by category in multi-category mode or given a category
    ''' colour override. Outside single-layer mode the append suffix is added here, because the DXF
    ''' path never calls install_a_SCRIPT_layer.
    ''' </summary>
    Private Sub process_DXF_layar(ByVal teepo As Integer, ByVal use_catcol_flag As Boolean)
        DXF_layar_name = Clayer_layername(teepo)
        DXF_layar_colar = Clayer_cciii(teepo)
        ' The override is cleared first so a colour set for the previous entity does not carry
        ' over.
        DXF_layar_colar_overide = ""
        If sing_cat_cb.Checked = True Then
            DXF_layar_name = layname_tb.Text
            DXF_layar_colar = "7"
            If use_catcol_flag = True Then
                ' When the row has no matching category this override stays empty, and the entity
                ' then takes colour 7 from the shared layer.
                DXF_layar_colar_overide = make_cat_colourrr(True)
            Else
                DXF_layar_colar_overide = Clayer_cciii(teepo)
            End If
        Else
            ' In multi-category mode make_cat_layerr can replace a tree layer's name and colour as a
            ' side effect; its return value is not needed here. Without multi-category mode, a
            ' category colour becomes only a per-entity override.
            If mult_cat_cb.Checked = True And teepo <> 2 And teepo <> 3 And teepo < 11 Then
                make_cat_layerr(True, teepo, use_catcol_flag)
            ElseIf use_catcol_flag = True Then
                DXF_layar_colar_overide = make_cat_colourrr(True)
            End If
            If append_cat_cb.Checked = True Then
                DXF_layar_name = DXF_layar_name & Alayname_tb.Text
            End If
        End If
        'update layy list
        Dim dogum As Integer
        ' A name already in the list keeps the colour recorded when it was first seen, so two
        ' types sharing a name cannot give one layer two colours.
        Dim loft As Boolean = False
        If layers_installed_count <> 0 Then
            For dogum = 0 To layers_installed_count - 1
                If layers_installed_namaa(dogum) = DXF_layar_name Then
                    loft = True
                End If
            Next
        End If
        If loft = False Then
            ' Growth step: starting with one slot (upper bound 0) and a count of 0, both arrays
            ' become eleven slots long before the first name is stored.
            If layers_installed_namaa.GetUpperBound(0) <= layers_installed_count Then
                ReDim Preserve layers_installed_namaa(layers_installed_count + 10)
                ReDim Preserve layers_installed_cola(layers_installed_count + 10)
            End If
            layers_installed_namaa(layers_installed_count) = DXF_layar_name
            layers_installed_cola(layers_installed_count) = DXF_layar_colar
            layers_installed_count = layers_installed_count + 1
        End If
    End Sub

    ''' <summary>
    ''' Script counterpart of process_DXF_layar, writing the commands that give the next object the
    ''' layer and colour of type teepo. Single-layer mode writes only a colour. It prefers the
    ''' category colour when use_catcol_flag is set and falls back to the type colour. Layer modes
    ''' set the type layer, or in multi-category mode the category layer from make_cat_layerr,
    ''' falling back to the type layer when the row has no matching category.
    ''' </summary>
    Private Sub process_set_laya_for_poss_cata(ByVal teepo As Integer, ByVal use_catcol_flag As Boolean)
        If sing_cat_cb.Checked = True Then
            If use_catcol_flag = True Then
                ' make_cat_colourrr has already written its -color command when it finds the
                ' category, so the type colour is written only when it returns empty.
                If make_cat_colourrr(False) = "" Then
                    sw.Write("-color" & nl)
                    sw.Write(CStr(Clayer_cciii(teepo)) & nl)
                End If
            Else
                sw.Write("-color" & nl)
                sw.Write(CStr(Clayer_cciii(teepo)) & nl)
            End If
        Else
            If mult_cat_cb.Checked = False Then
                install_a_SCRIPT_layer(Clayer_layername(teepo), Clayer_cciii(teepo))
                do_layer_set(Clayer_layername(teepo))
                If use_catcol_flag = True Then
                    ' The category colour becomes an explicit -color on top of the type layer; the
                    ' returned text is not needed here.
                    make_cat_colourrr(False)
                End If
            Else
                ' tp is a shared string, so its value matters only until do_layer_set has used it.
                tp = make_cat_layerr(False, teepo, use_catcol_flag)
                If tp <> "" Then
                    do_layer_set(tp)
                Else
                    install_a_SCRIPT_layer(Clayer_layername(teepo), Clayer_cciii(teepo))
                    do_layer_set(Clayer_layername(teepo))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes a solid -hatch that selects the last drawn object as its boundary, so callers must
    ''' write it directly after the closed polyline. The blank after l ends object selection, p and
    ''' s choose the solid pattern, and the final blank ends the command.
    ''' </summary>
    Private Sub do_hatch(ByVal gpi As Integer)
        sw.Write("-hatch" & nl)
        sw.Write("s" & nl)
        sw.Write("l" & nl)
        sw.Write(nl) '//select lines
        sw.Write("p" & nl) '//properites
        sw.Write("s" & nl) '//solid

        sw.Write("dr" & nl) 'dont remain
        sw.Write("h" & nl)
        sw.Write(nl) '//end hatch
    End Sub

    ''' <summary>
    ''' Starts a _pline command, or _3dpoly when d3d is set, for the index range from start_index up
    ''' to end_index minus one. An empty or reversed range writes nothing. A 3D request while
    ''' doing_3d_xy_drawstak is False shows an error box and writes nothing.
    ''' </summary>
    Private Sub draw_new_xy_array_script(ByVal start_index As Integer, ByVal end_index As Integer, ByVal closeat As Short, ByVal d3d As Boolean, ByVal drawstak_index As Integer)
        Dim i As Integer
        If end_index <= start_index Then
            Exit Sub
        End If
        If d3d = True Then
            If doing_3d_xy_drawstak = False Then
                MsgBox("3d_drawstak_error")
                Exit Sub
            End If
            sw.Write("_3dpoly" & nl)
        Else
            sw.Write("_pline" & nl)
        End If
        For i = start_index To end_index - 1
            If d3d = False Then
            End If
        Next
        ' A closeat value of 3 appends c to close the shape; the line ending is written in every
        ' case to finish the command.
        If closeat = 3 Then
            sw.Write("c")
        End If
        sw.Write(nl)
    End Sub

    ''' <summary>
    ''' Creates a script layer unless Do Not Install Layers is ticked, at most once per name per
    ''' run. The append suffix is added before the duplicate check, so the list holds the final
    ''' names. -layer new creates the name, color applies the colour to that same name, and the
    ''' blank line leaves the layer command.
    ''' </summary>
    Private Sub install_a_SCRIPT_layer(ByVal layaname As String, ByVal layercci As Short)
        If no_install_laya_cb.Checked = True Then
            Exit Sub
        End If
        Dim i As Integer
        If append_cat_cb.Checked = True Then
            layaname = layaname & Alayname_tb.Text
        End If
        If layers_installed_count <> 0 Then
            For i = 0 To layers_installed_count - 1
                If layers_installed_namaa(i) = layaname Then
                    'already installedd
                    Exit Sub
                End If
            Next
        End If
        ' Same growth rule as in process_DXF_layar: the two arrays grow together to ten slots past
        ' the count once the upper bound reaches it.
        If layers_installed_namaa.GetUpperBound(0) <= layers_installed_count Then
            ReDim Preserve layers_installed_cola(layers_installed_count + 10)
            ReDim Preserve layers_installed_namaa(layers_installed_count + 10)
        End If
        layers_installed_namaa(layers_installed_count) = layaname
        ' The Short colour is converted to text to fit the String array shared with the DXF layer
        ' table.
        layers_installed_cola(layers_installed_count) = layercci
        layers_installed_count = layers_installed_count + 1
        sw.Write("-layer" & nl)
        sw.Write("new" & nl)
        sw.Write(layaname & nl)
        sw.Write("color" & nl)
        sw.Write(CStr(layercci) & nl)
        sw.Write(layaname & nl)
        sw.Write(nl)
    End Sub

    ''' <summary>
    ''' Saves the form's choices into shared settings for the next opening. The layer mode is packed
    ''' into CAD_install_layerz: -2 none, -1 no install, 0 multi-category, 1 single layer, 2 append,
    ''' 3 append with multi-category. Later tests overwrite earlier ones, so append together with
    ''' multi-category gives 3.
    ''' </summary>
    Private Sub cad_export_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        hold_export_cadd_tab = tabc.SelectedIndex
        CAD_install_layerz = -2
        If no_install_laya_cb.Checked = True Then
            CAD_install_layerz = -1
        End If
        If mult_cat_cb.Checked = True Then
            CAD_install_layerz = 0
        End If
        If sing_cat_cb.Checked = True Then
            CAD_install_layerz = 1
        End If
        If append_cat_cb.Checked = True Then
            CAD_install_layerz = 2
        End If
        If append_cat_cb.Checked = True And mult_cat_cb.Checked = True Then
            CAD_install_layerz = 3
        End If
        lay_sing_text = layname_tb.Text
        lay_app_text = Alayname_tb.Text
        use_single_datetimea = use_single_datetime_cb.Checked
        use_append_datetime = use_append_datetime_cb.Checked
        CAD_use_mtext = use_mtext_cb.Checked
        CAD_use_mcat = mult_cat_cb.Checked
    End Sub

    ''' <summary>
    ''' Widens the script extents to take in one point. The first call after min_stat is cleared
    ''' copies the point into all four values, so (3, 8) then (-1, 10) give x from -1 to 3 and y
    ''' from 8 to 10.
    ''' </summary>
    Private Sub update_min_max(ByVal bnx As Double, ByVal bny As Double)
        If min_stat = False Then
            min_stat = True
            x_min = bnx
            x_max = bnx
            y_min = bny
            y_max = bny
        Else
            If bnx < x_min Then
                x_min = bnx
            End If
            If bnx > x_max Then
                x_max = bnx
            End If
            If bny < y_min Then
                y_min = bny
            End If
            If bny > y_max Then
                y_max = bny
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the single-layer date-time option is on, replaces the layer name with ArbShad_ followed
    ''' by the formatted time, the day and the month name. A month name longer than four characters
    ''' is cut to its first three; one of four or fewer is kept whole.
    ''' </summary>
    Private Sub process_dt_sing()
        If use_single_datetime_cb.Checked = True Then
            tp = months(cmonth)
            If Len(tp) > 4 Then
                tp = Mid(tp, 1, 3)
            End If
            ' cday is written plus one, so a stored 4 appears as 5, giving text of the form
            ' time_day_month.
            tp = sort_time(CShort(cmin)) & "_" & (cday + 1) & "_" & tp
            layname_tb.Text = "ArbShad_" & tp
        End If
    End Sub

    ''' <summary>
    ''' Builds the same time, day and month text as process_dt_sing, but writes it to the append
    ''' suffix with a leading underscore instead of the ArbShad_ prefix.
    ''' </summary>
    Private Sub process_dt_app()
        If use_append_datetime_cb.Checked = True Then
            tp = months(cmonth)
            If Len(tp) > 4 Then
                tp = Mid(tp, 1, 3)
            End If
            tp = sort_time(CShort(cmin)) & "_" & (cday + 1) & "_" & tp
            Alayname_tb.Text = "_" & tp
        End If
    End Sub

    ''' <summary>
    ''' Restores the saved choices. Setting each Checked property fires its CheckedChanged handler,
    ''' so sort_buttz_script may clear boxes as they are set. mult_cat_cb is set again from
    ''' CAD_use_mcat near the end, and that value wins. The date-time routines run after the
    ''' checkboxes so the layer texts are rebuilt from the current time and date.
    ''' </summary>
    Private Sub cad_export_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tabc.SelectedIndex = hold_export_cadd_tab
        iga = True
        If CAD_install_layerz = -1 Then
            no_install_laya_cb.Checked = True
        End If

        If CAD_install_layerz = 0 Then
            mult_cat_cb.Checked = True

        End If
        If CAD_install_layerz = 1 Then
            sing_cat_cb.Checked = True
        End If
        If CAD_install_layerz = 2 Then

            append_cat_cb.Checked = True
        End If
        ' Code 3 ticks append before multi-category; ticking multi-category clears only no-install
        ' and single, so both boxes stay ticked.
        If CAD_install_layerz = 3 Then

            append_cat_cb.Checked = True
            mult_cat_cb.Checked = True
        End If
        layname_tb.Text = lay_sing_text
        Alayname_tb.Text = lay_app_text
        use_single_datetime_cb.Checked = use_single_datetimea
        use_append_datetime_cb.Checked = use_append_datetime
        use_mtext_cb.Checked = CAD_use_mtext
        mult_cat_cb.Checked = CAD_use_mcat
        process_dt_sing()
        process_dt_app()
        script_path_lab.Text = export_arborcad_script_patha
        dxf_path_lab.Text = export_arborcad_dxf_patha
        iga = False
    End Sub

    ''' <summary>
    ''' Picks the script target with the save dialog; cancelling leaves both the stored path and the
    ''' label unchanged.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        'SET SCR PATH
        asfd.Filter = "Script Files [*.scr]|*.scr"
        asfd.Title = "Set Target for AutoCAD Script File"
        Dim dois As DialogResult = asfd.ShowDialog()
        If dois = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        export_arborcad_script_patha = asfd.FileName
        script_path_lab.Text = asfd.FileName
    End Sub

    ''' <summary>
    ''' Replaces the script target with the path from get_default_autocad_script_path and shows it.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        'SET DEAULT SCR FILE
        export_arborcad_script_patha = get_default_autocad_script_path()
        script_path_lab.Text = export_arborcad_script_patha
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Re-enables the tab control and mepa after a build; lockitup disables them so settings cannot
    ''' be changed while a file is being written.
    ''' </summary>
    Private Sub lockitfree()
        tabc.Enabled = True
        mepa.Enabled = True
    End Sub

    Private Sub lockitup()
        tabc.Enabled = False
        mepa.Enabled = False
    End Sub

    ''' <summary>
    ''' Validates the settings before either export, showing a message and returning False on the
    ''' first problem. The checks run in order: demo limits, then at least one tree, then layers
    ''' required for DXF, then the append and single-layer texts. Last come a selected target when
    ''' exporting it and at least one marked row when exporting marked rows. Both text boxes are
    ''' trimmed in place, so the build itself uses the trimmed text.
    ''' </summary>
    Private Function do_prechecks(ByVal doing_dxf As Boolean) As Boolean
        If check_demo_constraints() = False Then
            Return False
        End If
        If data_count = 0 Then
            MsgBox("No trees exist!", MsgBoxStyle.Critical, "Build Failed")
            Return False
        End If
        If doing_dxf = True Then
            If no_install_laya_cb.Checked = True Then
                MsgBox("You must install layers for DXF export.", MsgBoxStyle.Critical, "Build Failed")
                Return False
            End If
        End If
        Alayname_tb.Text = Trim(Alayname_tb.Text)
        If append_cat_cb.Checked = True Then
            If Alayname_tb.Text = "" Then
                MsgBox("You have selected 'Append Layer' but no text is defined!", MsgBoxStyle.Critical, "Build Failed")
                Return False
            End If
            ' text_chk_org is given 7 and a caption; a False result stops the build with no
            ' further message from this method.
            If text_chk_org(7, Alayname_tb.Text, "Append Text", False) = False Then
                Return False
            End If
        End If
        layname_tb.Text = Trim(layname_tb.Text)

        If sing_cat_cb.Checked = True Then
            If layname_tb.Text = "" Then
                MsgBox("You have selected 'Use Single Layer' but no layer text is defined!", MsgBoxStyle.Critical, "Build Failed")
                Return False
            End If
            If text_chk_org(7, layname_tb.Text, "Layer Name", False) = False Then
                Return False
            End If
        End If
        If exp_target_cb.Checked = True Then
            If areas_current < 0 Then
                MsgBox("You have selected 'Export Current Selected target' but no target is selected.", MsgBoxStyle.Critical, "Build Failed")
                Return False
            End If
        End If
        ' Each row is loaded with update_fields_userdata so fields_svr_marked reflects that row;
        ' one marked row is enough.
        If exp_marked_rb.Checked = True Then
            Dim srt As Boolean = False
            Dim i As New Integer
            If data_count <> 0 Then
                For i = 0 To data_count - 1
                    update_fields_userdata(i, 1, False)
                    If fields_svr_marked = True Then
                        srt = True
                    End If
                Next
                If srt = False Then
                    MsgBox("You have selected 'Export Marked Rows' but NO rows have been marked!", MsgBoxStyle.Critical, "Error")
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds the script to the saved script path: prechecks first, then the form is locked for the
    ''' build and unlocked again after the success or failure message.
    ''' </summary>
    Private Sub bs_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bs_but.Click
        If do_prechecks(False) = False Then
            Exit Sub
        End If
        lockitup()
        If make_autocad_script(export_arborcad_script_patha) = False Then
            MsgBox("Build Failed", MsgBoxStyle.Critical)
        Else
            MsgBox("Build Completed.", MsgBoxStyle.Information)
        End If
        lockitfree()
    End Sub

    ''' <summary>
    ''' Makes laya current with -layer set, then a blank line to leave the command. An empty name
    ''' writes nothing. The append suffix is added here just as install_a_SCRIPT_layer adds it, so
    ''' callers pass the unsuffixed name to both.
    ''' </summary>
    Private Sub do_layer_set(ByVal laya As String)
        If laya = "" Then
            Exit Sub
        End If
        If append_cat_cb.Checked = True Then
            laya = laya & Alayname_tb.Text
        End If
        sw.Write("-layer" & nl)
        sw.Write("set" & nl)
        sw.Write(laya & nl)
        sw.Write(nl)
    End Sub

    ''' <summary>
    ''' Builds the DXF to the saved DXF path with the same precheck, lock and message pattern as the
    ''' script button, with layer installation required.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If do_prechecks(True) = False Then
            Exit Sub
        End If
        lockitup()
        If make_autocad_dxf_drawstak(export_arborcad_dxf_patha) = False Then
            MsgBox("Build Failed", MsgBoxStyle.Critical)
        Else
            MsgBox("Build Completed.", MsgBoxStyle.Information)
        End If
        lockitfree()
    End Sub

    ''' <summary>
    ''' Picks the DXF target with the save dialog; cancelling leaves both the stored path and the
    ''' label unchanged.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        asfd.Filter = "DXF Files [*.dxf]|*.dxf"
        asfd.Title = "Set Target for DXF File"
        Dim dois As DialogResult = asfd.ShowDialog()
        If dois = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        export_arborcad_dxf_patha = asfd.FileName
        dxf_path_lab.Text = asfd.FileName
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'SET DEAULT DXF FILE
        export_arborcad_dxf_patha = get_default_autocad_dxf_path()
        dxf_path_lab.Text = export_arborcad_dxf_patha

    End Sub

    ''' <summary>
    ''' The help labels each open helpme on one fixed topic key.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        helpme("cad_layers")
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        helpme("cad_autocad_script")
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click
        helpme("cad_autocad_dxf")
    End Sub

    Private Sub mult_cat_cb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mult_cat_cb.CheckedChanged
        sort_buttz_script(1)
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        helpme("cad_multcat")
    End Sub

    Private Sub Label3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        helpme("cad_mtext")
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        helpme("cad_mark")
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click
        helpme("cad_ctar")
    End Sub

    Private Sub script_path_lab_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles script_path_lab.TextChanged

    End Sub

    Private Sub use_datetime_cb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles use_single_datetime_cb.CheckedChanged

        process_dt_sing()
    End Sub

    Private Sub no_install_laya_cb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles no_install_laya_cb.CheckedChanged
        sort_buttz_script(0)
    End Sub

    ''' <summary>
    ''' Keeps the layer checkboxes consistent when one becomes ticked: no-install clears the other
    ''' three, multi-category clears no-install and single, and single clears no-install,
    ''' multi-category and append. Append clears no-install and single. Unticking a box clears
    ''' nothing, so the handlers fired by these changes do not cascade. Values 3 and 4 act the same
    ''' way.
    ''' </summary>
    Private Sub sort_buttz_script(ByVal butt As Short)
        If butt = 0 Then
            If no_install_laya_cb.Checked = True Then
                mult_cat_cb.Checked = False
                sing_cat_cb.Checked = False
                append_cat_cb.Checked = False
            End If
        End If
        If butt = 1 Then
            If mult_cat_cb.Checked = True Then
                no_install_laya_cb.Checked = False
                sing_cat_cb.Checked = False
            End If
        End If
        If butt = 2 Then
            If sing_cat_cb.Checked = True Then
                no_install_laya_cb.Checked = False
                mult_cat_cb.Checked = False
                append_cat_cb.Checked = False
            End If
        End If
        If butt = 3 Then
            If append_cat_cb.Checked = True Then
                no_install_laya_cb.Checked = False
                sing_cat_cb.Checked = False
            End If
        End If
        If butt = 4 Then
            If append_cat_cb.Checked = True Then
                no_install_laya_cb.Checked = False
                sing_cat_cb.Checked = False
            End If
        End If
    End Sub

    Private Sub sing_cat_cb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sing_cat_cb.CheckedChanged
        sort_buttz_script(2)
    End Sub

    Private Sub append_cat_cb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles append_cat_cb.CheckedChanged
        sort_buttz_script(3)
    End Sub

    Private Sub use_append_datetime_cb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles use_append_datetime_cb.CheckedChanged
        process_dt_app()
    End Sub

    ''' <summary>
    ''' Copies the layer name list to the clipboard when it is not empty.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim vozzt As String = setup_export_layers()
        If vozzt <> "" Then
            set_clipboard_text(vozzt, True)
        End If
    End Sub

    ''' <summary>
    ''' Returns the names of layers 0, 1, 7, 8, 9, 10, 4, 5, 6, 2, 3 and 11, in that order, one per
    ''' line with no separator after the last.
    ''' </summary>
    Private Function setup_export_layers() As String
        Return "" & _
            Clayer_layername(0) & nl & _
            Clayer_layername(1) & nl & _
            Clayer_layername(7) & nl & _
            Clayer_layername(8) & nl & _
            Clayer_layername(9) & nl & _
            Clayer_layername(10) & nl & _
            Clayer_layername(4) & nl & _
            Clayer_layername(5) & nl & _
            Clayer_layername(6) & nl & _
            Clayer_layername(2) & nl & _
            Clayer_layername(3) & nl & _
            Clayer_layername(11)

    End Function

    ''' <summary>
    ''' Saves the same list to a text file chosen by the user, clearing the dialog's previous name
    ''' and folder first. Nothing is written if the dialog is cancelled or the file cannot be
    ''' created.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim vozzt As String = setup_export_layers()
        asfd.Title = "Save Layer Text File"
        asfd.FileName = ""
        asfd.InitialDirectory = ""
        asfd.Filter = "Text files (*.txt)|*.txt"
        Dim bn As DialogResult = asfd.ShowDialog()
        If bn = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        If create_sw(asfd.FileName) = False Then
            Exit Sub
        End If
        sw.Write(vozzt)
        sw.Close()
    End Sub

    ''' <summary>
    ''' Produces DXF text for one section: kom 3 builds the LAYER records from the installed layer
    ''' list, and kom 1 builds every entity. With send_to_file False nothing is written, but handles
    ''' are still used up and kom 1 still records layers through process_DXF_layar. The dry run in
    ''' make_autocad_dxf_drawstak relies on this. With send_to_file True, each piece goes to sw as
    ''' soon as it is built.
    ''' </summary>
    Private Sub get_dxf_chunk(ByVal send_to_file As Boolean, ByVal kom As Short)
        chunk = ""
        Dim xx1, yy1 As Double
        Dim i As Integer
        Dim t As Integer
        ' Each layer record has its own handle, name, flags 0, colour, linetype CONTINUOUS,
        ' lineweight -3 (the DXF value for default), and a fixed group 390 value written the same
        ' for every layer.
        If kom = 3 Then    'layers
            chunk = ""
            If layers_installed_count <> 0 Then
                For t = 0 To layers_installed_count - 1
                    chunk += "0" & nl
                    chunk += "LAYER" & nl
                    do_an_andle()
                    chunk += "100" & nl
                    chunk += "AcDbSymbolTableRecord" & nl
                    chunk += "100" & nl
                    chunk += "AcDbLayerTableRecord" & nl
                    chunk += "2" & nl
                    chunk += layers_installed_namaa(t) & nl
                    chunk += "70" & nl
                    chunk += "0" & nl
                    chunk += "62" & nl
                    chunk += layers_installed_cola(t) & nl
                    tp = "CONTINUOUS"
                    chunk += "6" & nl
                    chunk += (tp & nl)
                    chunk += "370" & nl
                    chunk += CStr(-3) & nl
                    chunk += "390" & nl
                    chunk += "1E8C" & nl
                Next
            End If
            ' All layer records are written as one string, while the entity section below writes
            ' one entity at a time.
            If send_to_file = True And chunk <> "" Then
                sw.Write(chunk)
            End If
        End If


        ' Entities follow the same selection rules as the script export, but each filled shape is
        ' written as a HATCH before its LWPOLYLINE outline. yy1 = -1 tells do_a_DXF_LWpoly to omit
        ' a width.
        If kom = 1 Then
            Dim vc As New Integer

            'structures shadows
            If (show_structure_shadow_hatch = True Or show_structure_shadow_line = True) And houses_count <> 0 Then
                For i = 0 To houses_count - 1
                    If house_rebuild_index(i) >= 0 Then
                        xya_plot_array_count = 0
                        chk_array("xya_redim", house_rebuild_count(i), -1, True)
                        For t = house_rebuild_index(i) To house_rebuild_index(i) + house_rebuild_count(i) - 1
                            xya_plot_array(0, xya_plot_array_count) = 0
                            xya_plot_array(1, xya_plot_array_count) = house_shad_xy_drawstakk(0, t)
                            ' As in the script, structure shadow y values are negated when copied.
                            xya_plot_array(2, xya_plot_array_count) = house_shad_xy_drawstakk(1, t) * -1
                            xya_plot_array_count = xya_plot_array_count + 1
                        Next

                        If xya_plot_array_count <> 0 Then
                            If show_structure_shadow_hatch = True Then
                                ' chunk is cleared before do_a_hatch because the hatch and
                                ' polyline writers only append.
                                chunk = ""
                                yy1 = -1
                                ' Structure shadows use type 14 for the fill and 15 for the
                                ' outline, with no category handling.
                                process_DXF_layar(14, False)
                                do_a_hatch(xya_plot_array_count)
                                If send_to_file = True And chunk <> "" Then
                                    sw.Write(chunk)
                                End If
                            End If
                            chunk = ""
                            yy1 = -1
                            process_DXF_layar(15, False)
                            do_a_DXF_LWpoly(False, yy1, True, xya_plot_array_count, False)
                            If send_to_file = True And chunk <> "" Then
                                sw.Write(chunk)
                            End If
                        End If
                    End If
                Next
            End If

            'trace bounds
            If show_trace_shadd = True And data_count <> 0 Then
                For i = 0 To data_count - 1
                    update_fields_userdata(i, 1, False)
                    If chk_proceed() = True Then
                        If trace_rebuild_index(i) >= 0 Then
                            For t = 0 To xyz_count - 1
                                If is_tree_xy_on_screen(xyz_array(0, t), xyz_array(1, t)) = True Then
                                    xya_plot_array_count = 0
                                    chk_array("xya_redim", trace_rebuild_count(i), -1, True)
                                    For vc = trace_rebuild_index(i) To trace_rebuild_index(i) + trace_rebuild_count(i) - 1
                                        xya_plot_array(0, xya_plot_array_count) = 0
                                        xya_plot_array(1, xya_plot_array_count) = trace_shad_xy_drawstakk(0, vc) + xyz_array(0, t)
                                        xya_plot_array(2, xya_plot_array_count) = trace_shad_xy_drawstakk(1, vc) + xyz_array(1, t)
                                        xya_plot_array_count = xya_plot_array_count + 1
                                    Next
                                    If xya_plot_array_count <> 0 Then
                                        If show_trace_shadd_hatch = True Then
                                            chunk = ""
                                            yy1 = -1
                                            ' Trace shadows use type 7 for the fill and 8 for the
                                            ' outline, each copy shifted by the tree coordinate as
                                            ' in the script.
                                            process_DXF_layar(7, False)
                                            do_a_hatch(xya_plot_array_count)
                                            If send_to_file = True And chunk <> "" Then
                                                sw.Write(chunk)
                                            End If
                                        End If
                                        chunk = ""
                                        yy1 = -1
                                        process_DXF_layar(8, False)
                                        do_a_DXF_LWpoly(False, yy1, True, xya_plot_array_count, False)
                                        If send_to_file = True And chunk <> "" Then
                                            sw.Write(chunk)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If

            'true bounds
            If show_true_shad = True And data_count <> 0 Then
                For i = 0 To data_count - 1
                    update_fields_userdata(i, 1, False)
                    If chk_proceed() = True Then
                        If true_rebuild_indexx(i) >= 0 Then
                            For t = 0 To xyz_count - 1
                                If is_tree_xy_on_screen(xyz_array(0, t), xyz_array(1, t)) = True Then
                                    xya_plot_array_count = 0
                                    chk_array("xya_redim", true_rebuild_count(i), -1, True)
                                    For vc = true_rebuild_indexx(i) To true_rebuild_indexx(i) + true_rebuild_count(i) - 1
                                        xya_plot_array(0, xya_plot_array_count) = 0
                                        xya_plot_array(1, xya_plot_array_count) = true_shad_xy_drawstakk(0, vc) + xyz_array(0, t)
                                        xya_plot_array(2, xya_plot_array_count) = true_shad_xy_drawstakk(1, vc) + xyz_array(1, t)
                                        xya_plot_array_count = xya_plot_array_count + 1
                                    Next
                                    If xya_plot_array_count <> 0 Then
                                        If show_true_shadd_hatch = True Then
                                            chunk = ""
                                            yy1 = -1
                                            ' True shadows use type 0 for the fill and 1 for the
                                            ' outline, with category colours or layers controlled
                                            ' by the two flags.
                                            process_DXF_layar(0, use_cat_truefill_cols)
                                            do_a_hatch(xya_plot_array_count)
                                            If send_to_file = True And chunk <> "" Then
                                                sw.Write(chunk)
                                            End If
                                        End If
                                        chunk = ""
                                        yy1 = -1
                                        process_DXF_layar(1, use_cat_trueLine_cols)
                                        do_a_DXF_LWpoly(False, yy1, True, xya_plot_array_count, False)
                                        If send_to_file = True And chunk <> "" Then
                                            sw.Write(chunk)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If

            'canopy
            If show_canopy = True And data_count <> 0 Then
                For i = 0 To data_count - 1
                    update_fields_userdata(i, 1, False)
                    If chk_proceed() = True Then
                        If canopy_rebuild_indexx(i) >= 0 Then
                            For t = 0 To xyz_count - 1
                                If is_tree_xy_on_screen(xyz_array(0, t), xyz_array(1, t)) = True Then
                                    xya_plot_array_count = 0
                                    chk_array("xya_redim", canopy_rebuild_count(i), -1, True)
                                    For vc = canopy_rebuild_indexx(i) To canopy_rebuild_indexx(i) + canopy_rebuild_count(i) - 1
                                        xya_plot_array(0, xya_plot_array_count) = 0
                                        xya_plot_array(1, xya_plot_array_count) = canopy_shad_xy_drawstakk(0, vc) + xyz_array(0, t)
                                        xya_plot_array(2, xya_plot_array_count) = canopy_shad_xy_drawstakk(1, vc) + xyz_array(1, t)
                                        xya_plot_array_count = xya_plot_array_count + 1
                                    Next
                                    If xya_plot_array_count <> 0 Then
                                        If show_canopy_hatch = True Then
                                            chunk = ""
                                            yy1 = -1
                                            ' Canopies use type 9 for the fill and 10 for the
                                            ' outline, again with their own category flags.
                                            process_DXF_layar(9, use_cat_canopy_fill_cols)
                                            do_a_hatch(xya_plot_array_count)
                                            If send_to_file = True And chunk <> "" Then
                                                sw.Write(chunk)
                                            End If
                                        End If
                                        chunk = ""
                                        yy1 = -1
                                        process_DXF_layar(10, use_cat_canopy_line_cols)
                                        do_a_DXF_LWpoly(False, yy1, True, xya_plot_array_count, False)
                                        If send_to_file = True And chunk <> "" Then
                                            sw.Write(chunk)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If

            'draw hozzs
            If (show_structure_hatchh = True Or show_structure_line = True) And houses_count <> 0 Then
                ' Houses are written before targets here, whereas the script writes targets first;
                ' the types are the same, 12 for the fill, 13 for the outline and 11 for labels.
                Dim xx2, yy2 As Double
                For i = 0 To houses_count - 1
                    xya_plot_array_count = 0
                    chk_array("xya_redim", houses_pozz_count(i), -1, True)
                    Dim showit As Boolean = False
                    For vc = 0 To houses_pozz_count(i) - 1
                        If is_tree_xy_on_screen(houses_pozz(vc, 0, i), houses_pozz(vc, 1, i)) = True Then
                            showit = True
                        End If
                        xya_plot_array(0, xya_plot_array_count) = 0
                        xya_plot_array(1, xya_plot_array_count) = houses_pozz(vc, 0, i)
                        xya_plot_array(2, xya_plot_array_count) = houses_pozz(vc, 1, i)
                        If vc = 0 Then
                            lowest_pix_cx = houses_pozz(vc, 0, i)
                            highest_pix_cx = houses_pozz(vc, 0, i)
                            lowest_pix_cy = houses_pozz(vc, 1, i)
                            highest_pix_cy = houses_pozz(vc, 1, i)
                        Else
                            If houses_pozz(vc, 0, i) < lowest_pix_cx Then
                                lowest_pix_cx = houses_pozz(vc, 0, i)
                            End If
                            If houses_pozz(vc, 1, i) < lowest_pix_cy Then
                                lowest_pix_cy = houses_pozz(vc, 1, i)
                            End If
                            If houses_pozz(vc, 0, i) > highest_pix_cx Then
                                highest_pix_cx = houses_pozz(vc, 0, i)
                            End If
                            If houses_pozz(vc, 1, i) > highest_pix_cy Then
                                highest_pix_cy = houses_pozz(vc, 1, i)
                            End If
                        End If
                        xya_plot_array_count = xya_plot_array_count + 1
                    Next
                    If showit = True Then
                        xx2 = highest_pix_cx - lowest_pix_cx
                        yy2 = highest_pix_cy - lowest_pix_cy
                        xx2 = xx2 / 2
                        yy2 = yy2 / 2
                        xx2 += lowest_pix_cx
                        yy2 += lowest_pix_cy
                        If xya_plot_array_count <> 0 Then
                            If show_structure_hatchh = True Then
                                chunk = ""
                                yy1 = -1
                                process_DXF_layar(12, False)
                                do_a_hatch(xya_plot_array_count)
                                If send_to_file = True And chunk <> "" Then
                                    sw.Write(chunk)
                                End If
                            End If
                            chunk = ""
                            yy1 = -1
                            process_DXF_layar(13, False)
                            do_a_DXF_LWpoly(False, yy1, True, xya_plot_array_count, False)
                            If send_to_file = True And chunk <> "" Then
                                sw.Write(chunk)
                            End If
                        End If
                        Dim tagy As String = Trim(houses_namea(i))
                        If tagy <> "" Then
                            If use_mtext_cb.Checked = True Then
                                process_DXF_layar(11, False)
                                chunk = ""
                                ' The DXF MText goes to the bounding-box centre itself, since its
                                ' top-left attachment is set inside do_a_DXF_Mtext.
                                do_a_DXF_Mtext(tagy, xx2, yy2, size_target_text * map_units_factor)
                                If send_to_file = True And chunk <> "" Then
                                    sw.Write(chunk)
                                End If
                            Else
                                process_DXF_layar(11, False)
                                chunk = ""
                                do_a_DXF_text(tagy, xx2, yy2, size_target_text * map_units_factor)
                                If send_to_file = True And chunk <> "" Then
                                    sw.Write(chunk)
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            'structures
            If areas_countt <> 0 Then
                Dim xx2, yy2 As Double
                Dim ot As Boolean
                For i = 0 To areas_countt - 1
                    ot = True
                    If exp_target_cb.Checked = True Then
                        If areas_current <> i Then
                            ot = False
                        End If
                    End If
                    If ot = True Then
                        xya_plot_array_count = 0
                        chk_array("xya_redim", areas_pozz_count(i), -1, True)
                        Dim showit As Boolean = False
                        For vc = 0 To areas_pozz_count(i) - 1
                            If is_tree_xy_on_screen(areas_pozz(vc, 0, i), areas_pozz(vc, 1, i)) = True Then
                                showit = True
                            End If
                            xya_plot_array(0, xya_plot_array_count) = 0
                            xya_plot_array(1, xya_plot_array_count) = areas_pozz(vc, 0, i)
                            xya_plot_array(2, xya_plot_array_count) = areas_pozz(vc, 1, i)
                            If vc = 0 Then
                                lowest_pix_cx = areas_pozz(vc, 0, i)
                                highest_pix_cx = areas_pozz(vc, 0, i)
                                lowest_pix_cy = areas_pozz(vc, 1, i)
                                highest_pix_cy = areas_pozz(vc, 1, i)
                            Else
                                If areas_pozz(vc, 0, i) < lowest_pix_cx Then
                                    lowest_pix_cx = areas_pozz(vc, 0, i)
                                End If
                                If areas_pozz(vc, 1, i) < lowest_pix_cy Then
                                    lowest_pix_cy = areas_pozz(vc, 1, i)
                                End If
                                If areas_pozz(vc, 0, i) > highest_pix_cx Then
                                    highest_pix_cx = areas_pozz(vc, 0, i)
                                End If
                                If areas_pozz(vc, 1, i) > highest_pix_cy Then
                                    highest_pix_cy = areas_pozz(vc, 1, i)
                                End If
                            End If
                            xya_plot_array_count = xya_plot_array_count + 1
                        Next
                        If showit = True Then
                            xx2 = highest_pix_cx - lowest_pix_cx
                            yy2 = highest_pix_cy - lowest_pix_cy
                            xx2 = xx2 / 2
                            yy2 = yy2 / 2
                            xx2 += lowest_pix_cx
                            yy2 += lowest_pix_cy
                            If xya_plot_array_count <> 0 Then
                                If show_target_hatchh = True Then
                                    chunk = ""
                                    yy1 = -1
                                    ' Target fills use type 2 and outlines type 3, with names on
                                    ' type 11 at the bounding-box centre.
                                    process_DXF_layar(2, False)
                                    do_a_hatch(xya_plot_array_count)
                                    If send_to_file = True And chunk <> "" Then
                                        sw.Write(chunk)
                                    End If
                                End If
                                chunk = ""
                                yy1 = -1
                                process_DXF_layar(3, False)
                                do_a_DXF_LWpoly(False, yy1, True, xya_plot_array_count, False)
                                If send_to_file = True And chunk <> "" Then
                                    sw.Write(chunk)
                                End If
                            End If
                            Dim tagy As String = Trim(areas_namea(i))
                            If tagy <> "" Then

                                If use_mtext_cb.Checked = True Then
                                    process_DXF_layar(11, False)
                                    chunk = ""
                                    do_a_DXF_Mtext(tagy, xx2, yy2, size_target_text * map_units_factor)
                                    If send_to_file = True And chunk <> "" Then
                                        sw.Write(chunk)
                                    End If
                                Else
                                    process_DXF_layar(11, False)
                                    chunk = ""
                                    do_a_DXF_text(tagy, xx2, yy2, size_target_text * map_units_factor)
                                    If send_to_file = True And chunk <> "" Then
                                        sw.Write(chunk)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            'balls
            If data_count <> 0 Then
                For i = 0 To data_count - 1
                    update_fields_userdata(i, 1, False)
                    If chk_proceed() = True Then
                        For t = 0 To xyz_count - 1
                            If is_tree_xy_on_screen(xyz_array(0, t), xyz_array(1, t)) = True Then
                                If show_tree_sym_fill = True Then
                                    chunk = ""
                                    ' The filled symbol is a closed two-vertex LWPOLYLINE with
                                    ' bulge 1 on each vertex, so each segment is a half circle,
                                    ' drawn with constant width yy1. With size 2 and factor 1, yy1
                                    ' is 1 and the vertices sit at x - 0.5 and x + 0.5. The centre
                                    ' line then has radius 0.5, and a width of 1 fills it out to
                                    ' radius 1: a solid disc of diameter 2, the same size as the
                                    ' ring.
                                    yy1 = size_tree_symb * map_units_factor / 2.0!
                                    process_DXF_layar(4, use_cat_sym_fill_colors)
                                    ' just_header True leaves the vertices to be appended here,
                                    ' because they need bulge values the general writer does not
                                    ' emit.
                                    do_a_DXF_LWpoly(True, yy1, True, 2, False)
                                    chunk += "10" & nl
                                    chunk += CStr(xyz_array(0, t) - (yy1 / 2)) & nl
                                    chunk += "20" & nl
                                    chunk += CStr(xyz_array(1, t)) & nl
                                    chunk += "42" & nl
                                    chunk += "1" & nl
                                    chunk += "10" & nl
                                    chunk += CStr(xyz_array(0, t) + (yy1 / 2)) & nl
                                    chunk += "20" & nl
                                    chunk += CStr(xyz_array(1, t)) & nl
                                    chunk += "42" & nl
                                    chunk += "1" & nl
                                    If send_to_file = True And chunk <> "" Then
                                        sw.Write(chunk)
                                    End If
                                End If
                                process_DXF_layar(5, use_cat_sym_ring_cols)
                                chunk = ""
                                ' The ring's radius is half of size_tree_symb times
                                ' map_units_factor, and its centre keeps the z value of the
                                ' coordinate.
                                do_a_dxf_circle(xyz_array(0, t), xyz_array(1, t), xyz_array(2, t), (size_tree_symb / 2.0!) * map_units_factor, True)
                                If send_to_file = True And chunk <> "" Then
                                    sw.Write(chunk)
                                End If
                            End If
                        Next
                    End If
                Next
            End If

            'draw texts
            If show_tree_text = True And data_count <> 0 Then
                For i = 0 To data_count - 1
                    update_fields_userdata(i, 1, False)
                    If chk_proceed() = True Then
                        Dim ta As String = tree_data_tagg(i)
                        If show_tree_text_type = True Then
                            ta = tree_data_typa(i) & ta
                        End If
                        If show_tree_text_cat = True Then
                            If tree_data_catt(i) <> "" Then
                                ta = ta & "-" & tree_data_catt(i)
                            End If
                        End If
                        If ta <> "" Then
                            For t = 0 To xyz_count - 1
                                If is_tree_xy_on_screen(xyz_array(0, t), xyz_array(1, t)) = True Then
                                    ' Same offset as the script: right by the offset, down by the
                                    ' text size plus the offset; the DXF MText is not raised back
                                    ' by the size.
                                    xx1 = xyz_array(0, t)
                                    yy1 = xyz_array(1, t) - (size_tree_textt * map_units_factor)
                                    xx1 = xx1 + (ofs_tree_text * map_units_factor)
                                    yy1 = yy1 - (ofs_tree_text * map_units_factor)

                                    If use_mtext_cb.Checked = True Then
                                        process_DXF_layar(6, False)
                                        chunk = ""
                                        do_a_DXF_Mtext(ta, xx1, yy1, size_tree_textt * map_units_factor)
                                        If send_to_file = True And chunk <> "" Then
                                            sw.Write(chunk)
                                        End If
                                    Else
                                        process_DXF_layar(6, False)
                                        chunk = ""
                                        do_a_DXF_text(ta, xx1, yy1, size_tree_textt * map_units_factor)
                                        If send_to_file = True And chunk <> "" Then
                                            sw.Write(chunk)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        End If  'end kom == 1
    End Sub

    ''' <summary>
    ''' Builds an MTEXT entity in chunk, replacing what it held, on the current DXF layer with the
    ''' colour override if any. Attachment 71 = 1 anchors it top-left at (xi, yi, 0), matching the
    ''' script's tl justification, and 72 = 5 takes the drawing direction from the style. The
    ''' reference width is the character count times three quarters of the height, so three
    ''' characters at height 2 give 4.5.
    ''' </summary>
    Private Sub do_a_DXF_Mtext(ByVal taxt As String, ByVal xi As Double, ByVal yi As Double, ByVal tsize As Double)
        chunk = ""
        chunk += "0" & nl
        chunk += "MTEXT" & nl
        do_an_andle()
        chunk += "100" & nl
        chunk += "AcDbEntity" & nl
        chunk += "8" & nl
        chunk += (DXF_layar_name & nl)
        chunk += ("100" & nl)
        chunk += ("AcDbMText" & nl)
        If DXF_layar_colar_overide <> "" Then
            chunk += "62" & nl
            chunk += DXF_layar_colar_overide & nl
        End If
        chunk += "10" & nl
        chunk += CStr(xi) & nl
        chunk += "20" & nl
        chunk += CStr(yi) & nl
        chunk += "30" & nl
        chunk += "0" & nl
        chunk += "40" & nl
        chunk += CStr(tsize) & nl
        xx1 = Len(taxt) * (tsize * 0.75)
        chunk += ("41" & nl)
        chunk += (CStr(xx1) & nl)
        chunk += ("71" & nl)
        chunk += ("1" & nl)
        chunk += ("72" & nl)
        chunk += ("5" & nl)
        chunk += ("1" & nl)
        chunk += (taxt & nl)
        chunk += ("7" & nl)
        chunk += ("Allavexow" & nl)
        chunk += ("72" & nl)
        chunk += ("5" & nl)
    End Sub

    ''' <summary>
    ''' Builds a TEXT entity in chunk, replacing what it held, with its first point at (xi, yi, 0),
    ''' height tsize and style Allavexow. The AcDbText subclass marker appears twice because DXF
    ''' TEXT entities carry it once before the main text data and again before the alignment groups.
    ''' </summary>
    Private Sub do_a_DXF_text(ByVal taxt As String, ByVal xi As Double, ByVal yi As Double, ByVal tsize As Double)
        chunk = ""
        chunk += "0" & nl
        chunk += "TEXT" & nl
        do_an_andle()
        chunk += "100" & nl
        chunk += "AcDbEntity" & nl
        chunk += "8" & nl
        chunk += (DXF_layar_name & nl)
        chunk += "100" & nl
        chunk += (("AcDbText" & nl))
        If DXF_layar_colar_overide <> "" Then
            chunk += "62" & nl
            chunk += DXF_layar_colar_overide & nl
        End If
        chunk += "10" & nl
        chunk += CStr(xi) & nl
        chunk += "20" & nl
        chunk += CStr(yi) & nl
        chunk += "30" & nl
        chunk += "0" & nl
        chunk += "40" & nl
        chunk += CStr(tsize) & nl
        chunk += ("1" & nl)
        chunk += (taxt & nl)
        chunk += ("7" & nl)
        chunk += ("Allavexow" & nl)
        chunk += "100" & nl
        chunk += (("AcDbText" & nl))
    End Sub

    ''' <summary>
    ''' Appends an LWPOLYLINE to chunk without clearing it. Flag 70 is 128, the linetype-generation
    ''' bit, plus 1 when closed, giving 129. A constant width is written only when awidth is zero or
    ''' more, so callers pass -1 for none. vert_count fills group 90, but unless just_header is set
    ''' the vertices written are all xya_plot_array_count entries of rows 1 and 2, so the two must
    ''' agree.
    ''' </summary>
    Private Sub do_a_DXF_LWpoly(ByVal just_header As Boolean, ByVal awidth As Double, ByVal isitclosed As Boolean, ByVal vert_count As Integer, ByVal force_linetype_cont As Boolean)
        chunk += "0" & nl
        chunk += "LWPOLYLINE" & nl
        do_an_andle()
        chunk += "100" & nl
        chunk += "AcDbEntity" & nl
        chunk += "8" & nl
        chunk += DXF_layar_name & nl
        If force_linetype_cont = True Then
            chunk += "6" & nl
            chunk += "Continuous" & nl
        End If
        chunk += "100" & nl
        chunk += "AcDbPolyline" & nl
        If DXF_layar_colar_overide <> "" Then
            chunk += "62" & nl
            chunk += DXF_layar_colar_overide & nl
        End If
        chunk += "90" & nl
        chunk += CStr(vert_count) & nl
        tp = "128"
        If isitclosed = True Then
            tp = "129"
        End If
        chunk += "70" & nl
        chunk += tp & nl
        If awidth >= 0 Then
            chunk += "43" & nl
            chunk += CStr(awidth) & nl
        End If
        If just_header = False Then
            For i = 0 To xya_plot_array_count - 1
                chunk += "10" & nl
                chunk += CStr(xya_plot_array(1, i)) & nl
                chunk += "20" & nl
                chunk += CStr(xya_plot_array(2, i)) & nl
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends a solid HATCH with one external boundary of straight edges between consecutive
    ''' vertices of xya_plot_array, plus a closing edge from the last vertex back to the first. Four
    ''' vertices give three edges in the loop and one closing edge, four in all, matching the edge
    ''' count callers pass as vert_count. At least one vertex is needed because the closing edge
    ''' reads index count - 1, and callers check the count first.
    ''' </summary>
    Private Sub do_a_hatch(ByVal vert_count As Integer)
        chunk += "0" & nl
        chunk += "HATCH" & nl
        do_an_andle()
        chunk += "100" & nl
        chunk += "AcDbEntity" & nl
        chunk += "8" & nl
        chunk += DXF_layar_name & nl
        chunk += "100" & nl
        chunk += "AcDbHatch" & nl
        If DXF_layar_colar_overide <> "" Then
            chunk += "62" & nl
            chunk += DXF_layar_colar_overide & nl
        End If
        chunk += "10" & nl
        chunk += "0.0" & nl
        chunk += "20" & nl
        chunk += "0.0" & nl
        chunk += "30" & nl
        chunk += "0.0" & nl
        chunk += "210" & nl
        chunk += "0.0" & nl
        chunk += "220" & nl
        chunk += "0.0" & nl
        chunk += "230" & nl
        chunk += "1" & nl
        chunk += "2" & nl
        chunk += "SOLID" & nl
        chunk += "70" & nl
        chunk += "1" & nl
        chunk += "71" & nl
        chunk += "1" & nl
        chunk += "91" & nl
        chunk += "1" & nl
        chunk += "92" & nl
        chunk += "1" & nl
        chunk += "93" & nl
        chunk += CStr(vert_count) & nl
        For i = 0 To xya_plot_array_count - 2
            chunk += "72" & nl
            chunk += "1" & nl
            chunk += "10" & nl
            chunk += CStr(xya_plot_array(1, i)) & nl
            chunk += "20" & nl
            chunk += CStr(xya_plot_array(2, i)) & nl
            chunk += "11" & nl
            chunk += CStr(xya_plot_array(1, i + 1)) & nl
            chunk += "21" & nl
            chunk += CStr(xya_plot_array(2, i + 1)) & nl
        Next
        chunk += "72" & nl
        chunk += "1" & nl
        chunk += "10" & nl
        chunk += CStr(xya_plot_array(1, xya_plot_array_count - 1)) & nl
        chunk += "20" & nl
        chunk += CStr(xya_plot_array(2, xya_plot_array_count - 1)) & nl
        chunk += "11" & nl
        chunk += CStr(xya_plot_array(1, 0)) & nl
        chunk += "21" & nl
        chunk += CStr(xya_plot_array(2, 0)) & nl
        ' Trailing groups: one source boundary reference, odd-parity style 0, predefined pattern
        ' type 1, one seed point at the origin, then ACAD extended data holding zeros.
        chunk += "97" & nl
        chunk += "1" & nl
        chunk += "330" & nl
        chunk += "0" & nl
        chunk += "75" & nl
        chunk += "0" & nl
        chunk += "76" & nl
        chunk += "1" & nl
        chunk += "98" & nl
        chunk += "1" & nl
        chunk += "10" & nl
        chunk += "0" & nl
        chunk += "20" & nl
        chunk += "0" & nl
        chunk += "1001" & nl
        chunk += "ACAD" & nl
        chunk += "1010" & nl
        chunk += "0" & nl
        chunk += "1020" & nl
        chunk += "0" & nl
        chunk += "1030" & nl
        chunk += "0" & nl
    End Sub


    ''' <summary>
    ''' Builds a CIRCLE entity in chunk, replacing what it held, centred at (xq, yq, zq) with radius
    ''' wq; force_linetype_cont gives the entity its own Continuous linetype instead of the layer's.
    ''' </summary>
    Private Sub do_a_dxf_circle(ByVal xq As Double, ByVal yq As Double, ByVal zq As Double, ByVal wq As Double, ByVal force_linetype_cont As Boolean)
        chunk = ""
        chunk += "0" & nl
        chunk += "CIRCLE" & nl
        do_an_andle()
        chunk += "100" & nl
        chunk += "AcDbEntity" & nl
        chunk += "8" & nl
        chunk += DXF_layar_name & nl
        If force_linetype_cont = True Then
            chunk += "6" & nl
            chunk += "Continuous" & nl
        End If
        chunk += "100" & nl
        chunk += "AcDbCircle" & nl
        If DXF_layar_colar_overide <> "" Then
            chunk += "62" & nl
            chunk += DXF_layar_colar_overide & nl
        End If
        chunk += "10" & nl
        chunk += CStr(xq) & nl
        chunk += "20" & nl
        chunk += CStr(yq) & nl
        chunk += "30" & nl
        chunk += CStr(zq) & nl
        chunk += "40" & nl
        chunk += CStr(wq) & nl
    End Sub

    ''' <summary>
    ''' Appends group 5 with the next handle in hex and returns the number used: with andle at 7971
    ''' it writes 1F23, leaves andle at 7972 and returns 7971.
    ''' </summary>
    Private Function do_an_andle() As Integer
        chunk += "5" & nl
        chunk += conv_to_hexx(andle) & nl
        andle = andle + 1
        Return andle - 1
    End Function

    ''' <summary>
    ''' Writes a DXF file by copying a template and filling in its marker lines. Layers are only
    ''' discovered while entities are generated, yet the layer table must be complete whenever the
    ''' #lt marker is met. A dry run of both sections therefore comes first, to fill the layer list
    ''' and count the handles used. The handle counter is then set back to 7971 so the real pass
    ''' uses the same number of handles, and the seed written at #hs is the first value past them.
    ''' </summary>
    Friend Function make_autocad_dxf_drawstak(ByVal fnam As String) As Boolean
        reset_drawstak()
        Dim i As Integer
        Dim firstx As Double = 0.0
        Dim firsty As Double = 0.0

        ' The first row with any coordinate gives the insertion point written at #insx and #insy;
        ' if no row has one, both stay 0.
        For i = 0 To data_count - 1
            unpack_data_linea(data(i))
            decode_xyz_field_stringy(unpack_svr_xyz)
            If xyz_count <> 0 Then
                firstx = xyz_array(0, 0)
                firsty = xyz_array(1, 0)
                Exit For
            End If
        Next

        layers_installed_count = 0
        ahandle = -1
        andle = 7971
        get_dxf_chunk(False, 1)
        get_dxf_chunk(False, 3)
        ' The order of handles can differ between the two passes when #lt comes before #en, but
        ' the total is the same, so ahandle still lies past every handle in the file.
        tp = andle.ToString("X")
        ahandle = andle
        andle = 7971
        ' An empty layer list means the dry run produced no entities, so the export fails instead
        ' of writing a file with no layers.
        If layers_installed_count = 0 Then
            MsgBox("no layers")
            Return False
        End If
        Dim ffpt As String = system_work_path & "\System\base_dxf.axr"
        If My.Computer.FileSystem.FileExists(ffpt) = False Then
            MsgBox("Source DXF file not found", MsgBoxStyle.Critical)
            Return False
        End If

        ' The template is opened before the output file; if the output cannot be created, the
        ' template reader is closed before returning.
        If open_sr(ffpt, "Open DXF Base File") = False Then
            Return False
        End If
        If create_sw(fnam) = False Then
            sr.Close()
            Return False
        End If
        Do While sr.Peek() >= 0
            tp = sr.ReadLine()
            ' A marker must fill the whole line to match; every other line is copied unchanged.
            If tp = "#insx" Then
                sw.WriteLine(firstx)
            ElseIf tp = "#insy" Then
                sw.WriteLine(firsty)
            ElseIf tp = "#ecx" Then
                ' The extents centre: x1 0 and x2 100 give 50, and the y centre is negated, so y1
                ' 20 and y2 40 give -30.
                sw.WriteLine(data_map_x1 + ((data_map_x2 - data_map_x1) / 2))
            ElseIf tp = "#ecy" Then
                sw.WriteLine(-(data_map_y1 + ((data_map_y2 - data_map_y1) / 2)))
            ElseIf tp = "#hs" Then
                sw.WriteLine(conv_to_hexx(ahandle))
            ElseIf tp = "#lt" Then
                ' At #lt and #en the sections are generated again, this time written. The layer
                ' list already holds every layer found in the dry run, so process_DXF_layar finds
                ' each name present during this pass.
                get_dxf_chunk(True, 3)
            ElseIf tp = "#en" Then
                get_dxf_chunk(True, 1)
            Else
                sw.WriteLine(tp)
            End If
        Loop
        sw.Close()
        sr.Close()

        Return True
    End Function

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click
        helpme("cad_screen")
    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click
        helpme("cad_singlaya")
    End Sub

    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click
        helpme("cad_append")
    End Sub
End Class
End Namespace
