Namespace allavex
Partial Module shadow

    ''' <summary>
    ''' Every tree's data is read again, and every canopy outline rebuilt, when the map next draws
    ''' (setup_display_arrayz).
    ''' </summary>
    Friend Sub set_to_reload_canopy_and_tree_data()
        recalc_canopy_shadow_and_reload_tree_datar = True
    End Sub

    ''' <summary>
    ''' Marks the structure shadows, the true shadows and the trace shadows for rebuilding at the
    ''' next draw. A change of time needs the first two only, since a trace covers the whole day.
    ''' </summary>
    Friend Sub set_to_reload_drawstak_display(ByVal do_houses As Boolean, ByVal do_true As Boolean, ByVal do_trace As Boolean)
        If do_houses Then recalc_house_shadow = True
        If do_true Then recalc_true_shadow = True
        If do_trace Then recalc_trace_shadow = True
    End Sub

    ''' <summary>
    ''' Acts on the reload requests before a draw: each requested draw stack is emptied and its
    ''' outlines flagged for rebuilding, and the tree data is read again first when asked. The
    ''' per-item arrays must already be sized for data_count and houses_count. The trace column
    ''' tables are sized to index 1000 on the first call.
    ''' </summary>
    Friend Sub setup_display_arrayz()
        Dim i As Integer
        If trace_array_stat = False Then
            ReDim narySTAT(1, 1000)
            ReDim alizon_y_m2(1000, 1)
            ReDim alizon_x_m2(1000, 1)
            trace_array_stat = True
        End If
        If recalc_canopy_shadow_and_reload_tree_datar Then
            recalc_canopy_shadow_and_reload_tree_datar = False
            canopy_shad_xy_drawstak_count = 0
            For i = 0 To data_count - 1
                setup_tree_datar(i)
                canopy_rebuildd(i) = True
                canopy_rebuild_indexx(i) = -1
                canopy_rebuild_area(i) = -1
            Next
        End If
        If recalc_house_shadow Then
            recalc_house_shadow = False
            house_shad_xy_drawstak_count = 0
            For i = 0 To houses_count - 1
                house_rebuildd(i) = True
                house_rebuild_index(i) = -1
                houses_rebuild_area(i) = -1
            Next
        End If
        If recalc_true_shadow Then
            recalc_true_shadow = False
            true_shad_xy_drawstak_count = 0
            For i = 0 To data_count - 1
                true_rebuildd(i) = True
                true_rebuild_indexx(i) = -1
                true_rebuild_area(i) = -1
            Next
        End If
        If recalc_trace_shadow Then
            recalc_trace_shadow = False
            trace_shad_xy_drawstak_count = 0
            For i = 0 To data_count - 1
                trace_rebuild(i) = True
                trace_rebuild_index(i) = -1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads record tindex into the tree_data_ arrays: height and crown height, the four crown
    ''' spreads in meters (the ultimate ones while they are in use), the upper crown as uc_percent
    ''' of the lower, and tag, type and category with the category's colour, CAD colour and
    ''' no-shadow flag. A disabled tree, or one whose fields have errors, stays not loaded.
    ''' </summary>
    Friend Sub setup_tree_datar(ByVal tindex As Integer)
        tree_data_loadedd(tindex) = False
        update_fields_userdata(tindex, 1, False)
        tree_data_tagg(tindex) = tree_field_text(name_tag)
        tree_data_typa(tindex) = tree_field_text(name_type)
        tree_data_catt(tindex) = tree_field_text(name_cat)
        tree_data_catt_col(tindex) = 0
        tree_data_catt_ccii(tindex) = 0
        tree_data_catt_nsgggg(tindex) = 0
        If tree_data_catt(tindex) <> "" Then
            unpack_cat_list()
            For k As Integer = 0 To cat_list_count - 1
                If cat_list_text(k) = tree_data_catt(tindex) Then
                    tree_data_catt_col(tindex) = cat_list_colrs(k)
                    tree_data_catt_ccii(tindex) = cat_list_ccii(k)
                    tree_data_catt_nsgggg(tindex) = cat_list_nsgg(k)
                    Exit For
                End If
            Next
        End If
        If fields_svr_disabledd Or fields_data_errors_countt <> 0 Then Exit Sub

        tree_data_hgt(tindex) = Val(tree_field_text(name_hgt))
        If USE_height_ULT Then tree_data_hgt(tindex) = Val(tree_field_text(name_uhgt))
        tree_data_lhgtt(tindex) = Val(tree_field_text(name_chgt))
        If USE_canopy_ULTt Then
            tree_data_north_lower(tindex) = Val(tree_field_text(name_un))
            tree_data_south_lower(tindex) = Val(tree_field_text(name_us))
            tree_data_east_lower(tindex) = Val(tree_field_text(name_ue))
            tree_data_west_lower(tindex) = Val(tree_field_text(name_uw))
        Else
            tree_data_north_lower(tindex) = Val(tree_field_text(name_n))
            tree_data_south_lower(tindex) = Val(tree_field_text(name_s))
            tree_data_east_lower(tindex) = Val(tree_field_text(name_e))
            tree_data_west_lower(tindex) = Val(tree_field_text(name_w))
        End If
        Dim ucp As Single = Val(tree_field_text(name_ucp)) / 100
        tree_data_north_upperr(tindex) = tree_data_north_lower(tindex) * ucp
        tree_data_south_upper(tindex) = tree_data_south_lower(tindex) * ucp
        tree_data_east_upper(tindex) = tree_data_east_lower(tindex) * ucp
        tree_data_west_upper(tindex) = tree_data_west_lower(tindex) * ucp
        tree_data_loadedd(tindex) = True
    End Sub

    Private Function tree_field_text(ByVal fnam As String) As String
        Dim k As Integer = get_field_index_from_name(fnam)
        If k < 0 Then Return ""
        Return fields_userdata(k)
    End Function

    ''' <summary>
    ''' Stops a redraw in progress, of the main map or of the DXF preview: its loop leaves at the
    ''' next DoEvents. An idle map is left alone, so the next draw is not cut short.
    ''' </summary>
    Friend Sub stop_da_mapp()
        If map_running Or Form1.map_running Then stop_ffs = True
    End Sub

End Module
End Namespace
