' Event handlers for a map editor form that work on a loaded map held in shared parallel arrays:
' lipkode holds entity codes, liplayy holds layer indices, lipodixx holds offsets into the
' lipod_xy_stak coordinate stack, and lipod_texti holds text strings, beside per-layer tables
' indexed by the layer combo box. The text, layer and polyline editors change entity codes in
' place and then run one fixed rebuild chain: remove_empty_post_conversion, stack cleanup, text
' stack update, limits, layer list, stats and redraw. If no entities remain, the map is dropped
' through reset_to_no_mapp instead. The selected layer is kept twice, as laya_cb.SelectedIndex and
' as current_nlayers, and deselect_laya clears both together. mapa_changes records edits, so that
' unload, load and open can ask before discarding them.
Namespace allavex
Partial Class dxf_form
    Inherits System.Windows.Forms.Form


    Private Sub Button22_Click(sender As System.Object, e As System.EventArgs) Handles Button22.Click
        If lipoo_total = 0 Then Exit Sub
        ' Passes the stored map limits to dsp_alls as the area to show, then redraws the screen.
        dsp_alls(dxf_map_x1, dxf_map_y1, dxf_map_x2, dxf_map_y2)
        disp_mapa_screen()
    End Sub

    Private Sub laycol_lab_Click(sender As System.Object, e As System.EventArgs) Handles laycol_lab.Click
        Dim dcol As String
        ' do_col_box is seeded with the current colour as a decimal ARGB string. It returns either
        ' an ARGB integer string or the sentinel "nocolorty" when nothing was chosen.
        dcol = do_col_box(laycol_lab.BackColor.ToArgb.ToString)
        If dcol = "nocolorty" Then Exit Sub
        laycol_lab.BackColor = Color.FromArgb(CInt(dcol))
        ' The layer's colour is kept as a signed ARGB integer, at the same index as the combo box
        ' selection.
        nlayers_prgcol(laya_cb.SelectedIndex) = CInt(laycol_lab.BackColor.ToArgb.ToString)
        ' Setting this flag makes unload, load and open ask before throwing the map away.
        mapa_changes = True
        disp_mapa_screen()
    End Sub

    Private Sub laynam_lab_Click(sender As System.Object, e As System.EventArgs) Handles laynam_lab.Click
        Dim istr As String
        istr = nlayers(laya_cb.SelectedIndex)
daybefor:
        ' Each failed check jumps back here, and the box is refilled with the user's last entry. A
        ' blank entry or a cancel leaves the name unchanged.
        istr = Trim(InputBox("Enter Layer Name Text.", "Text Input", istr))
        If istr = "" Then Exit Sub
        If text_chk(1, istr, "Error - Layer format.", False, False) = False Then GoTo daybefor
        ' A result of zero or more means the name was found in the layer table, so it is refused
        ' and the user is asked again.
        If is_layer_name_used(istr) >= 0 Then
            MsgBox("Layer name already used.", MsgBoxStyle.Critical)
            GoTo daybefor
        End If
        nlayers(laya_cb.SelectedIndex) = istr
        load_layaz()
        update_stats()
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles erase_os_but.Click
        ' With no box drawn there is nothing to erase, so only the box-drawing mode is cleared.
        If boun_box = False Then
            dxf_mod_moda = 0
            Exit Sub
        End If
        If MsgBox("Erase ALL Items Outside Box?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            dxf_mod_moda = 0
            disp_mapa_screen()
            Exit Sub
        End If
        ' The map UI is locked for the whole erase and unlocked only after the rebuild chain has
        ' finished.
        lock_unlock_for_dxfmap(False, True)
        deselect_laya()
        ' One zeroed status slot per entity gives the marking pass a clean start on every run.
        ReDim lipstat(lipoo_total)
        mod_the_stat_array(0)
        ' Both flags are True only for this single redraw, so the marking against the box happens
        ' inside that draw pass, between the two mod_the_stat_array calls. Only what the pass draws
        ' is marked, so it shows the whole box, and the view is put back after it.
        boun_boxx_markit = True
        boun_boxx_dspit = True
        ' The draw pass changes the view to fit the box, so the user's pan and zoom are saved here
        ' and put back after it.
        Dim vx As Double = pview_x, vy As Double = pview_y, vz As Double = pzoom_ratee
        dsp_alls(boun_box_x1, boun_box_y1, boun_box_x2, boun_box_y2)
        disp_mapa_screen()
        pview_x = vx : pview_y = vy : pzoom_ratee = vz
        mod_the_stat_array(4)
        boun_boxx_markit = False
        boun_boxx_dspit = False
        ' lipstat shrinks back to a single slot, the same idle size that reset_bounbox leaves.
        ReDim lipstat(0)
        dxf_mod_moda = 0
        ' The cleanup order matters: empty entities are dropped first, then the coordinate stack
        ' and the text stack are tidied, and only then are the limits and layer list rebuilt.
        remove_empty_post_conversion()
        cleanup_xyr_stak_post_conversionn()
        update_text_stack()
        set_dxf_limits_post_conversion()
        load_layaz()
        lock_unlock_for_dxfmap(True, True)
        If lipoo_total = 0 Then
            reset_to_no_mapp()
            Exit Sub
        End If
        update_stats()
        sendscrmess("")
        mapa_changes = True
        disp_mapa_screen()
    End Sub

    Private Sub szc_cb_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles szc_cb.CheckedChanged
        update_stats()
    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles db_but.Click
        deselect_laya()
        If lipoo_total = 0 Then Exit Sub
        ' Mode 800 is the box-drawing mode. The erase handler sets it back to 0. Clearing boun_box
        ' throws away any earlier box before the new one is drawn.
        dxf_mod_moda = 800
        boun_box = False
        sendscrmess("Draw box with mouse [click down...drag...release].")
        update_stats()
    End Sub

    Private Sub layaci_lab_Click(sender As System.Object, e As System.EventArgs) Handles layaci_lab.Click
        Dim istr As String
        istr = CStr(nlayers_cadcol(laya_cb.SelectedIndex))
doplace_holder:
        istr = Trim(InputBox("Enter ACI Number.", "Number Input", istr))
        If istr = "" Then Exit Sub
        If text_chk(4, istr, "ACI Format", False, False) = False Then GoTo doplace_holder
        ' For example, "0" or "256" is refused and the prompt repeats, while "7" is stored as 7.
        If Val(istr) <= 0 Or Val(istr) >= 256 Then
            MsgBox("Value must be in range 1-255", MsgBoxStyle.Critical, "Error")
            GoTo doplace_holder
        End If
        nlayers_cadcol(laya_cb.SelectedIndex) = CInt(Val(istr))
        load_layaz()
        update_stats()
    End Sub

    Private Sub spb_SizeChanged(sender As Object, e As System.EventArgs) Handles spb.SizeChanged
        disp_mapa_screen()
    End Sub

    Private Sub Button20_Click(sender As System.Object, e As System.EventArgs) Handles Button20.Click
        If lipoo_total = 0 Then Exit Sub
        zoomin()
        disp_mapa_screen()
    End Sub

    Private Sub Button21_Click(sender As System.Object, e As System.EventArgs) Handles Button21.Click
        If lipoo_total = 0 Then Exit Sub
        zoomout()
        disp_mapa_screen()
    End Sub

    Private Sub deselect_laya()
        ' -1 is the "no layer" value. makecsv and the layer menu actions test for it and do
        ' nothing.
        laya_cb.SelectedIndex = -1
        current_nlayers = -1
    End Sub

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        deselect_laya()
        disp_mapa_screen()
    End Sub

    Private Sub Button2_Click_1(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        reset_bounbox()
    End Sub

    Private Sub reset_bounbox()
        boun_box = False
        boun_boxx_markit = False
        ' The status array goes back to one element and the mark flag is cleared, so the next draw
        ' shows the map without a box.
        ReDim lipstat(0)
        update_stats()
        sendscrmess("")
        disp_mapa_screen()
    End Sub

    Private Sub Button10_Click_1(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        Dim a As Integer
        If lipoo_total = 0 Then Exit Sub
        If MsgBox("Erase ALL Text Entities?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        deselect_laya()
        'remove all text
        For a = 0 To lipoo_total - 1
            ' Code 63 marks text entities here, and code 0 marks an entity for removal by
            ' remove_empty_post_conversion.
            If lipkode(a) = 63 Then lipkode(a) = 0
        Next a
        ' All text strings are dropped along with their entities, so the text count goes to zero
        ' without calling update_text_stack.
        ReDim lipod_texti(0)
        lipoo_text_total = 0
        remove_empty_post_conversion()
        ' The empty-map check comes before the stack cleanup here, so a map that held only text is
        ' reset straight away.
        If lipoo_total = 0 Then
            reset_to_no_mapp()
            Exit Sub
        End If
        cleanup_xyr_stak_post_conversionn()
        set_dxf_limits_post_conversion()
        load_layaz()
        update_stats()
        sendscrmess("")
        mapa_changes = True
        disp_mapa_screen()
    End Sub

    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        Dim c As String
        c = makecsv()
        ' An empty result covers both cases: no layer selected, and no label found for any entity
        ' on that layer.
        If c = "" Then
            MsgBox("Export Error")
            Exit Sub
        End If
        set_clipboard_text(c, True)
    End Sub

    ''' <summary>
    ''' For each entity on the selected layer, finds two text labels on other visible layers by
    ''' their exact offset from the entity's reference point, and writes one line "outer*inner" per
    ''' entity. For example, an entity at (10,20) with text at (17,20.5) gets that text as its outer
    ''' name, and text at (3,21) gets its inner name. If the outer name is empty, o1 is still empty
    ''' when the inner name is added, so no "*" is written and the line holds only the inner name.
    ''' If both are empty, no line is written.
    ''' </summary>
    Private Function makecsv() As String
        'output=outer_name+inner_name
        Dim o1, spacs, peggy As String
        Dim a, b As Integer
        spacs = "*"
        peggy = ""
        o1 = ""
        If current_nlayers < 0 Then Return ""
        If lipoo_total = 0 Then Return peggy
        For b = 0 To lipoo_total - 1
            o1 = ""
            If liplayy(b) = current_nlayers Then
                ' Labels are placed from the entity's first stack slot, or a circle's centre.
                xx2 = lipod_xy_stak(0, lipodixx(b)) : yy2 = lipod_xy_stak(1, lipodixx(b))
                If lipkode(b) = 10 Then
                    If o1 <> "" Then o1 += spacs
                    xx2 = lipod_xy_stak(0, lipodixx(b) + 1) : yy2 = lipod_xy_stak(1, lipodixx(b) + 1)
                End If
                'get outer name
                tp = ""
                For a = 0 To lipoo_total - 1
                    If a = b Then GoTo gobb
                    If liplayy(a) = current_nlayers Then GoTo gobb
                    If nlayers_stata(liplayy(a)) = False Then GoTo gobb
                    If lipkode(a) <> 63 Then GoTo gobb
                    xx1 = lipod_xy_stak(0, lipodixx(a) + 2) : yy1 = lipod_xy_stak(1, lipodixx(a) + 2)
                    xx1 = Math.Abs(xx2 - xx1)
                    yy1 = Math.Abs(yy2 - yy1)
                    ' The comparisons are exact floating-point equality, so a label that is only
                    ' slightly off the 7 by 0.5 offset is not matched.
                    If xx1 <> 7 Then GoTo gobb
                    If yy1 <> 0.5 Then GoTo gobb
                    ' The x value of the text entity's second stack slot is an index into
                    ' lipod_texti.
                    tp = Trim(lipod_texti(lipod_xy_stak(0, lipodixx(a) + 1)))
                    Exit For
gobb:
                Next a
                If o1 <> "" Then o1 += spacs
                o1 += tp
                'get inner name
                tp = ""
                For a = 0 To lipoo_total - 1
                    If a = b Then GoTo gobbb
                    If liplayy(a) = current_nlayers Then GoTo gobbb
                    If nlayers_stata(liplayy(a)) = False Then GoTo gobbb
                    If lipkode(a) <> 63 Then GoTo gobbb
                    xx1 = lipod_xy_stak(0, lipodixx(a) + 2) : yy1 = lipod_xy_stak(1, lipodixx(a) + 2)
                    xx1 = Math.Abs(xx2 - xx1)
                    yy1 = Math.Abs(yy2 - yy1)
                    If xx1 <> 7 Then GoTo gobbb
                    ' The inner name uses the same horizontal offset of 7 but a vertical offset of
                    ' 1.
                    If yy1 <> 1 Then GoTo gobbb
                    tp = Trim(lipod_texti(lipod_xy_stak(0, lipodixx(a) + 1)))
                    Exit For
gobbb:
                Next a
                If o1 <> "" Then o1 += spacs
                o1 += tp
            End If
            If o1 <> "" Then peggy += o1 & nl
        Next b
        Return peggy
    End Function

    Private Sub Button13_Click(sender As System.Object, e As System.EventArgs) Handles Button13.Click
        setlayz(True)
    End Sub

    Private Sub setlayz(ByVal mug As Boolean)
        Dim a As Integer
        ' ig_dlaya is raised only while the visibility flags are written and is cleared before
        ' load_layaz rebuilds the list.
        ig_dlaya = True
        If total_nlayers = 0 Then GoTo Ennd
        For a = 0 To total_nlayers - 1
            nlayers_stata(a) = mug
        Next a
Ennd:
        ig_dlaya = False
        load_layaz()
        disp_mapa_screen()
    End Sub

    Private Sub Button14_Click(sender As System.Object, e As System.EventArgs) Handles Button14.Click
        setlayz(False)
    End Sub

    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click
        helpme("mset_col_scol")
    End Sub

    Private Sub Label44_Click(sender As System.Object, e As System.EventArgs) Handles Label44.Click
        helpme("mset_col_acol")
    End Sub

    Private Sub Button15_Click_1(sender As System.Object, e As System.EventArgs) Handles Button15.Click
        dxf_map_menu.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub

    Private Sub reset_to_no_mapp()
        ' This clears the map flag, path, counts, layer total and entity array, then switches the
        ' tab control to page 1 and refreshes every display.
        map_dxf_statas = False
        dxf_map_pathh = ""
        reset_dxf_countz()
        total_nlayers = 0
        chk_array("lipodk", 0, -1, True)
        boun_box = False
        dxf_tc.SelectedIndex = 1
        deselect_laya()
        load_layaz()
        update_stats()
        countup_ents_post_conversion()
        do_message(nl & "Map Removed.")
        sendscrmess("")
        update_stats()
        disp_mapa_screen()
    End Sub

    Private Sub Button16_Click(sender As System.Object, e As System.EventArgs) Handles Button16.Click
        abox_tb.Text = ""
    End Sub

    Private Sub Button17_Click(sender As System.Object, e As System.EventArgs) Handles Button17.Click
        abox_tb.Text = ""
        do_message(get_map_stats())
    End Sub

    Private Sub UnloadMapToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UnloadMapToolStripMenuItem.Click
        ' When there are unsaved edits, a false answer from do_yesno_box cancels the unload.
        If mapa_changes = True Then If do_yesno_box("changes_smp", "") = False Then Exit Sub
        changez_map = False
        mapa_changes = False
        reset_to_no_mapp()
    End Sub

    Private Sub LoadShapeFileshpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LoadShapeFileshpToolStripMenuItem.Click
        If mapa_changes = True Then If do_yesno_box("changes_smp", "") = False Then Exit Sub
        open_shape_file(0)
    End Sub

    Private Sub MergeShapeFileshpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ctxm_msf.Click
        ' Merging keeps the current map, so unlike loading it does not ask about unsaved changes.
        open_shape_file(1)
    End Sub

    Private Sub Button3_Click_1(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        helpme("io_dx")
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        helpme("io_shp")
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        helpme("io_optm")
    End Sub

    Private Sub Label7_Click(sender As System.Object, e As System.EventArgs) Handles Label7.Click
        helpme("di_dbb")
    End Sub

    Private Sub OpenDXFMapFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenDXFMapFileToolStripMenuItem.Click
        open_dxf()
    End Sub

    Private Sub open_dxf()
        If mapa_changes = True Then If do_yesno_box("changes_smp", "") = False Then Exit Sub
        open_a_dxf()
    End Sub

    Private Sub RemoveLayerEntitiesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveLayerEntitiesToolStripMenuItem.Click
        Dim a As Integer
        ' Entities on the selected layer are marked with code 0 and then removed by the same
        ' rebuild chain that the other erasers use.
        If current_nlayers < 0 Then Exit Sub
        If lipoo_total = 0 Then Exit Sub
        If MsgBox("Erase ALL Entities which Use This Layer?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        'remove all 
        For a = 0 To lipoo_total - 1
            If current_nlayers = liplayy(a) Then lipkode(a) = 0
        Next a
        remove_empty_post_conversion()
        If lipoo_total = 0 Then
            reset_to_no_mapp()
            Exit Sub
        End If
        cleanup_xyr_stak_post_conversionn()
        update_text_stack()
        set_dxf_limits_post_conversion()
        load_layaz()
        update_stats()
        sendscrmess("")
        mapa_changes = True
        disp_mapa_screen()
    End Sub

    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        dxf_map_layer_menu.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub

    Private Sub ConvertPolylinesIntoCirclesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConvertPolylinesIntoCirclesToolStripMenuItem.Click
        Dim a, b, c As Integer
        If current_nlayers < 0 Then Exit Sub
        If lipoo_total = 0 Then Exit Sub
        If MsgBox("Convert all multi-segment Polylines using this layer into circles using the polyline vertice limits to calculate diameter/centre point?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        '0vertices
        'convert all polylines to circles
        For a = 0 To lipoo_total - 1
            If current_nlayers <> liplayy(a) Then GoTo gonn
            If lipkode(a) <> 29 Then GoTo gonn
            ' For a polyline (code 29), the x value of the first slot holds the vertex count, and
            ' the vertices follow in the slots after it. Polylines with two or fewer vertices are
            ' left unchanged.
            c = CInt(lipod_xy_stak(0, lipodixx(a)))
            If c <= 2 Then GoTo gonn
            'got a polyline with more than 2 vertices
            For b = 0 To c - 1
                If b = 0 Then
                    xx1 = lipod_xy_stak(0, lipodixx(a) + b + 1)
                    xx2 = xx1
                    yy1 = lipod_xy_stak(1, lipodixx(a) + b + 1)
                    yy2 = yy1
                Else
                    If lipod_xy_stak(0, lipodixx(a) + b + 1) < xx1 Then xx1 = lipod_xy_stak(0, lipodixx(a) + b + 1)
                    If lipod_xy_stak(0, lipodixx(a) + b + 1) > xx2 Then xx2 = lipod_xy_stak(0, lipodixx(a) + b + 1)
                    If lipod_xy_stak(1, lipodixx(a) + b + 1) < yy1 Then yy1 = lipod_xy_stak(1, lipodixx(a) + b + 1)
                    If lipod_xy_stak(1, lipodixx(a) + b + 1) > yy2 Then yy2 = lipod_xy_stak(1, lipodixx(a) + b + 1)
                End If
            Next b
            ' Take the bounding box of the vertices. For example, x from 0 to 10 and y from 0 to 6
            ' gives centre (5,3) and a diameter of (10+6)/2 = 8.
            zz1 = xx2 - xx1
            zz2 = yy2 - yy1
            xx1 += zz1 / 2
            yy1 += zz2 / 2
            zz1 = (zz1 + zz2) / 2
            'convert poliline to circle
            lipkode(a) = 10
            lipod_xy_stak(0, lipodixx(a) + 1) = xx1
            lipod_xy_stak(1, lipodixx(a) + 1) = yy1
            lipod_xy_stak(0, lipodixx(a)) = zz1 / 2
            lipod_xy_stak(1, lipodixx(a)) = 0
gonn:
        Next a
        remove_empty_post_conversion()
        If lipoo_total = 0 Then
            reset_to_no_mapp()
            Exit Sub
        End If
        cleanup_xyr_stak_post_conversionn()
        update_text_stack()
        set_dxf_limits_post_conversion()
        load_layaz()
        update_stats()
        sendscrmess("")
        mapa_changes = True
        disp_mapa_screen()
    End Sub

    Private Sub ExportMapAsDXFToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportMapAsDXFToolStripMenuItem.Click
        sfd.Title = "Save as DXF Map File"
        sfd.FileName = ""
        sfd.InitialDirectory = ""
        sfd.Filter = "DXF Files (*.dxf)|*.dxf"
        ' The map is written only when the dialog returns OK. The chosen path goes straight to
        ' save_map_dxf.
        If sfd.ShowDialog() = DialogResult.OK Then save_map_dxf(sfd.FileName)
    End Sub

    Private Sub Button6_Click_1(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        open_dxf()
    End Sub

End Class
End Namespace
