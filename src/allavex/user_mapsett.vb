' A settings dialog that edits map display options, colours, per-layer data, trace hours, map
' units and rotation. These values live in shared module-level fields and in shadow, and the OK
' button writes them back. Load copies the per-layer index, opacity and name arrays into private
' working arrays, then fills the controls from the stored values while iga keeps the change
' handlers quiet. Colour labels and the working arrays are edited through picker dialogs and the
' two reset buttons, and ok_clozeup copies them back together with the checkbox states. Map units
' and rotation are the exception: their handlers call update_poss_acad_vars as soon as a control
' changes, so those settings apply even if the dialog is closed without OK.
Namespace allavex
Public Class user_mapsett
    ''' <summary>
    ''' Working copies of shadow's per-layer arrays, 16 entries each (indexes 0 to 15). Edits from
    ''' do_laya and the reset buttons land here and only reach shadow when ok_clozeup copies them
    ''' back.
    ''' </summary>
    Dim Alayer_opa(15), Alayer_ccii(15) As Short, Alayer_name(15) As String
    ''' <summary>
    ''' Guard flag that is True while Load fills the controls, so that the units and rotation
    ''' handlers don't push half-loaded values into the shared settings. Load sets it to False at
    ''' its end.
    ''' </summary>
    Dim iga As Boolean = True

    Private Sub loadup_mapfactor_uservb()

        ' Only the factors 1000 and 1 select a radio button; any other stored factor leaves both
        ' buttons as the designer set them.
        If map_units_factor = 1000 Then mu1mm_rb.Checked = True
        If map_units_factor = 1 Then mu1m_rb.Checked = True
    End Sub

    Private Sub ok_clozeup()
        Dim k, it1, it2 As Integer

        ' The map colour is stored as the decimal text of its ARGB integer, which is the same form
        ' Load passes back to Color.FromArgb.
        shadow.map_colourr = mcol_lab.BackColor.ToArgb.ToString

        ignore_dxf_textt = dxf_imt_cb.Checked
        use_map_colour = dxf_usmc_cb.Checked
        show_zoom_window = show_zoom_but_cb.Checked
        show_sun_symbol = show_sun_sym.Checked

        show_title = show_title_cb.Checked
        show_scalebar = show_scalebar_cb.Checked
        show_SUNtitle = show_SUNtitle_cb.Checked


        ' Only the first clayer_countt entries are copied back, which matches the count Load
        ' copied in.
        For k = 0 To (clayer_countt - 1)
            shadow.Clayer_opa(k) = Alayer_opa(k)
            shadow.Clayer_cciii(k) = Alayer_ccii(k)
            shadow.Clayer_layername(k) = Alayer_name(k)

        Next
        hide_image = hide_image_cb.Checked

        ' Val reads the leading number of the combo text, so "5 am" gives 5, "12 noon" gives 12
        ' and the blank first item gives 0.
        it1 = Val(ts_st_combo.Text)
        it2 = Val(ts_et_combo.Text)
        ' The end-hour default is applied before the 12-hour shift below. A blank end time becomes
        ' 8 and then 20.
        If (it2 = 0) Then it2 = 8

        ' This converts the pm list to 24-hour form: "1 pm" gives 1+12=13 and "7 pm" gives 19,
        ' while "12 noon" stays 12.
        If (it2 <> 12) Then it2 = it2 + 12
        If (it1 = 0) Then it1 = 5

        ' If both hours end up equal (for example, 12 noon to 12 noon) the rest is skipped and the
        ' form stays open. The map colour, layer arrays and flags assigned above are already
        ' stored by then.
        If (it1 <> it2) Then
            trace_start_hourr = it1
            trace_end_hour = it2
            ' Each clayer_systcoll slot takes the ARGB text of the label whose picker passes the
            ' same index to do_laya (symR 5, sym 4, txt 6, and so on). Slot 11 has no label here
            ' and is not written.
            clayer_systcoll(5) = symR_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(4) = sym_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(6) = txt_col_lab.BackColor.ToArgb.ToString
            true_bold_linea = true_bl_cb.Checked
            trace_bold_line = trace_bl_cb.Checked
            canopy_bold_line = canopy_bl_cb.Checked
            use_cat_sym_ring_cols = treesymring_ucc_cb.Checked
            use_cat_sym_fill_colors = treesymfill_ucc_cb.Checked
            use_cat_trueLine_cols = trueline_ucc_cb.Checked
            use_cat_truefill_cols = truehatch_ucc_cb.Checked
            use_cat_canopy_line_cols = canline_ucc_cb.Checked
            use_cat_canopy_fill_cols = canhatch_ucc_cb.Checked
            clayer_systcoll(2) = tgch_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(3) = tgcl_col_lab.BackColor.ToArgb.ToString
            target_bold_line = target_bl_cb.Checked
            show_target_hatchh = show_target_hatch_cb.Checked
            show_target_text = show_targ_txt_cb.Checked
            show_structure_text = show_house_txt_cb.Checked
            clayer_systcoll(0) = tsh_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(1) = tsl_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(7) = ttsh_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(8) = ttsl_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(9) = tch_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(10) = tcl_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(12) = sch_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(13) = scl_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(14) = ssch_col_lab.BackColor.ToArgb.ToString
            clayer_systcoll(15) = sscl_col_lab.BackColor.ToArgb.ToString
            ' These labels hold plain numbers because their click handlers store Val of the AXIOM
            ' result, so Val here reads back the full value.
            size_tree_symb = Val(sym_size_lab.Text)
            size_tree_textt = Val(text_size_lab.Text)
            ofs_tree_text = Val(text_ofs_lab.Text)

            show_trace_shadd_hatch = show_trace_hatch_cb.Checked
            show_true_shadd_hatch = show_shad_hatch_cb.Checked
            show_canopy_hatch = show_canopy_hatch_cb.Checked
            show_structure_hatchh = show_structure_hatch_cb.Checked
            show_structure_shadow_hatch = show_Sstructure_hatch_cb.Checked
            show_structure_line = show_structure_line_cb.Checked
            show_structure_shadow_line = show_Sstructure_line_cb.Checked
            show_area_shad_overlap = show_Aso_cb.Checked
            show_area_text_bgg = show_Atxtbg_cb.Checked
            show_tree_text_bggg = show_txtbg_cb.Checked
            show_tree_text = show_txt_cb.Checked
            show_tree_sym_fill = show_sym_cb.Checked
            show_trace_shadd = show_trace_line_cb.Checked
            show_true_shad = show_shad_line_cb.Checked
            show_canopy = show_canopy_line_cb.Checked
            show_tree_text_type = show_txtTYPE_cb.Checked
            show_tree_text_cat = show_txtCAT_cb.Checked

            ' Map units and rotation are applied again here, so their final control state is
            ' stored even if no change event fired.
            Call update_poss_acad_vars()
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Writes the map units and rotation straight into the shared settings. It runs from OK and
    ''' from the units and rotation change handlers once iga is False.
    ''' </summary>
    Private Sub update_poss_acad_vars()
        map_units_factor = 1
        If mu1mm_rb.Checked Then map_units_factor = 1000
        mapsett_rot_flag = rota_cb.Checked
        mapsett_rot_angla = Val(rota_tb.Text)
        ' An angle of 0 (including blank or non-numeric text, which Val reads as 0) turns rotation
        ' off even when the checkbox is ticked.
        If (mapsett_rot_angla = 0) Then mapsett_rot_flag = False
    End Sub
    ''' <summary>
    ''' Fills the dialog from the stored settings. Layer arrays are copied first, then the combos,
    ''' checkboxes, colour labels and finally the units and rotation controls, all while iga is
    ''' True.
    ''' </summary>
    Private Sub user_mapsett_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim k As Integer

        ' Reset on each load; Button4 sets it to True only when the map form is actually opened.
        accessed_map_screen = False


        ' Copies into the working arrays, so a later Close without OK leaves shadow's arrays as
        ' they were.
        For k = 0 To (clayer_countt - 1)
            Alayer_ccii(k) = shadow.Clayer_cciii(k)

            Alayer_opa(k) = shadow.Clayer_opa(k)
            Alayer_name(k) = shadow.Clayer_layername(k)
        Next


        ts_st_combo.Items.Clear()
        ' The blank first entry lets the user clear the time, which ok_clozeup then replaces with
        ' its default hour.
        ts_st_combo.Items.Add("")

        ts_st_combo.Items.Add("5 am")
        ts_st_combo.Items.Add("6 am")
        ts_st_combo.Items.Add("7 am")
        ts_st_combo.Items.Add("8 am")
        ts_st_combo.Items.Add("9 am")
        ts_st_combo.Items.Add("10 am")
        ts_st_combo.Items.Add("11 am")
        ts_st_combo.Items.Add("12 noon")
        ' Builds text that matches a list item, so that Val in ok_clozeup reads the same hour back
        ' (8 gives "8 am").
        tp = Trim(trace_start_hourr) & " am"
        If (trace_start_hourr = 12) Then tp = "12 noon"
        ts_st_combo.Text = tp

        ts_et_combo.Items.Clear()
        ts_et_combo.Items.Add("")

        ts_et_combo.Items.Add("12 noon")
        ts_et_combo.Items.Add("1 pm")
        ts_et_combo.Items.Add("2 pm")
        ts_et_combo.Items.Add("3 pm")
        ts_et_combo.Items.Add("4 pm")
        ts_et_combo.Items.Add("5 pm")
        ts_et_combo.Items.Add("6 pm")
        ts_et_combo.Items.Add("7 pm")
        ' This reverses the +12 from ok_clozeup: a stored 15 shows as "3 pm", and 12 is shown as
        ' "12 noon" instead of "0 pm".
        tp = Trim(trace_end_hour - 12) & " pm"
        If (trace_end_hour = 12) Then tp = "12 noon"
        ts_et_combo.Text = tp


        dxf_usmc_cb.Checked = use_map_colour
        dxf_imt_cb.Checked = ignore_dxf_textt

        ' shadow.map_colourr holds ARGB text, which is converted to an integer for FromArgb.
        mcol_lab.BackColor = System.Drawing.Color.FromArgb(shadow.map_colourr)

        ' This must be True before the units radio buttons and rotation controls are set below.
        ' Otherwise their change handlers would call update_poss_acad_vars with partly filled
        ' controls.
        iga = True

        hide_image_cb.Checked = hide_image

        show_zoom_but_cb.Checked = show_zoom_window
        show_scalebar_cb.Checked = show_scalebar


        show_title_cb.Checked = show_title
        show_sun_sym.Checked = show_sun_symbol
        show_SUNtitle_cb.Checked = show_SUNtitle

        treesymring_ucc_cb.Checked = shadow.use_cat_sym_ring_cols
        treesymfill_ucc_cb.Checked = shadow.use_cat_sym_fill_colors
        trueline_ucc_cb.Checked = shadow.use_cat_trueLine_cols
        truehatch_ucc_cb.Checked = shadow.use_cat_truefill_cols
        canline_ucc_cb.Checked = shadow.use_cat_canopy_line_cols
        canhatch_ucc_cb.Checked = shadow.use_cat_canopy_fill_cols

        show_targ_txt_cb.Checked = shadow.show_target_text
        show_house_txt_cb.Checked = shadow.show_structure_text

        target_bl_cb.Checked = shadow.target_bold_line
        show_target_hatch_cb.Checked = shadow.show_target_hatchh
        true_bl_cb.Checked = shadow.true_bold_linea
        trace_bl_cb.Checked = shadow.trace_bold_line
        canopy_bl_cb.Checked = shadow.canopy_bold_line
        tsh_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(0))
        tsl_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(1))
        tgch_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(2))
        tgcl_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(3))
        sym_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(4))
        symR_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(5))
        txt_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(6))
        ttsh_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(7))
        ttsl_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(8))
        tch_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(9))
        tcl_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(10))


        sch_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(12))
        scl_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(13))

        ssch_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(14))
        sscl_col_lab.BackColor = System.Drawing.Color.FromArgb(shadow.Clayer_systcoll(15))
        show_txtTYPE_cb.Checked = show_tree_text_type
        show_txtCAT_cb.Checked = show_tree_text_cat

        show_txt_cb.Checked = shadow.show_tree_text
        show_txtbg_cb.Checked = shadow.show_tree_text_bggg
        show_Atxtbg_cb.Checked = shadow.show_area_text_bgg
        show_sym_cb.Checked = shadow.show_tree_sym_fill
        show_Aso_cb.Checked = shadow.show_area_shad_overlap

        show_canopy_hatch_cb.Checked = shadow.show_canopy_hatch
        show_trace_hatch_cb.Checked = shadow.show_trace_shadd_hatch
        show_shad_hatch_cb.Checked = shadow.show_true_shadd_hatch
        show_structure_hatch_cb.Checked = shadow.show_structure_hatchh
        show_Sstructure_hatch_cb.Checked = shadow.show_structure_shadow_hatch
        show_structure_line_cb.Checked = shadow.show_structure_line
        show_Sstructure_line_cb.Checked = shadow.show_structure_shadow_line
        text_ofs_lab.Text = shadow.ofs_tree_text
        sym_size_lab.Text = shadow.size_tree_symb
        text_size_lab.Text = shadow.size_tree_textt
        show_canopy_line_cb.Checked = shadow.show_canopy
        show_trace_line_cb.Checked = shadow.show_trace_shadd
        show_shad_line_cb.Checked = shadow.show_true_shad

        ' Called while iga is still True, so setting a radio button here does not recompute
        ' map_units_factor.
        Call loadup_mapfactor_uservb()
        ' The checkbox is only ever ticked here, never cleared, so it keeps the designer state
        ' when the flag is off.
        If (mapsett_rot_flag) Then rota_cb.Checked = True
        rota_tb.Text = mapsett_rot_angla

        ' From here on, user changes to units or rotation are written to the shared settings at
        ' once.
        iga = False

    End Sub

    ''' <summary>
    ''' The rotation and units handlers below all do the same thing: once loading is done, each
    ''' change re-runs update_poss_acad_vars so the shared values follow the controls.
    ''' </summary>
    Private Sub rota_cb_CheckedChanged(sender As Object, e As EventArgs) Handles rota_cb.CheckedChanged
        If iga = False Then Call update_poss_acad_vars()
    End Sub

    Private Sub mu1mm_rb_CheckedChanged(sender As Object, e As EventArgs) Handles mu1mm_rb.CheckedChanged
        If iga = False Then Call update_poss_acad_vars()
    End Sub

    Private Sub utf_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub mu1m_rb_CheckedChanged(sender As Object, e As EventArgs) Handles mu1m_rb.CheckedChanged
        If iga = False Then Call update_poss_acad_vars()
    End Sub

    Private Sub rota_tb_TextChanged(sender As Object, e As EventArgs) Handles rota_tb.TextChanged
        If iga = False Then Call update_poss_acad_vars()
    End Sub

    Private Sub Button6_Click_1(sender As Object, e As EventArgs)
        Dim o As String
        ' do_col_box takes and returns ARGB text; the return value "nocolorty" means no colour was
        ' chosen, and the label keeps its colour.
        o = do_col_box(mcol_lab.BackColor.ToArgb.ToString)
        If (o <> "nocolorty") Then mcol_lab.BackColor = System.Drawing.Color.FromArgb(o)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Call ok_clozeup()
    End Sub

    Private Sub Label13_Click(sender As Object, e As EventArgs) Handles Label13.Click
        Call helpme("di_mapunits")
    End Sub

    Private Sub Label12_Click(sender As Object, e As EventArgs) Handles Label12.Click
        Call helpme("di_rotate")
    End Sub

    Private Sub Label14_Click(sender As Object, e As EventArgs)
        Call helpme("di_control")
    End Sub

    Private Sub Label15_Click(sender As Object, e As EventArgs)
        Call helpme("di_pick")
    End Sub

    Private Sub Label10_Click(sender As Object, e As EventArgs) Handles Label10.Click
        Call helpme("di_map")
    End Sub

    Private Sub Label9_Click(sender As Object, e As EventArgs)
        Call helpme("di_lab")
    End Sub

    Private Sub Label16_Click(sender As Object, e As EventArgs)
        Call helpme("di_main")
    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs)
        Call helpme("di_order")
    End Sub

    Private Sub show_zoom_but_cb_CheckedChanged(sender As Object, e As EventArgs) Handles show_zoom_but_cb.CheckedChanged

    End Sub

    Private Sub sym_col_lab_Click(sender As Object, e As EventArgs) Handles sym_col_lab.Click
        ' Each colour label passes its own slot index. The label's BackColor is what ok_clozeup
        ' later saves into the clayer_systcoll slot with that index.
        Call do_laya(4, Me.sym_col_lab)
    End Sub

    Private Sub txt_col_lab_Click(sender As Object, e As EventArgs) Handles txt_col_lab.Click
        Call do_laya(6, Me.txt_col_lab)
    End Sub

    Private Sub tcl_col_lab_Click(sender As Object, e As EventArgs) Handles tcl_col_lab.Click
        Call do_laya(10, Me.tcl_col_lab)
    End Sub

    Private Sub tch_col_lab_Click(sender As Object, e As EventArgs) Handles tch_col_lab.Click
        Call do_laya(9, Me.tch_col_lab)
    End Sub

    Private Sub tsh_col_lab_Click(sender As Object, e As EventArgs) Handles tsh_col_lab.Click
        Call do_laya(0, Me.tsh_col_lab)
    End Sub

    Private Sub tsl_col_lab_Click(sender As Object, e As EventArgs) Handles tsl_col_lab.Click
        Call do_laya(1, Me.tsl_col_lab)
    End Sub

    ''' <summary>
    ''' Opens the set_col_laya dialog for one layer slot, seeded with the label colour and the
    ''' working index value and name. cciind must be 0 to 15 to fit the working arrays.
    ''' </summary>
    Private Sub do_laya(cciind As Short, muf As Label)
        Dim xx As New set_col_laya
        xx.typ_ind = cciind
        xx.typ_ind_col = muf.BackColor
        xx.typ_ind_cci = Alayer_ccii(cciind)
        xx.typ_ind_nme = Alayer_name(cciind)
        xx.ShowDialog()
        ' A negative ret_status leaves the label and the working arrays untouched. Otherwise the
        ' colour, index value and name all come back from the dialog together.
        If (xx.ret_status >= 0) Then
            muf.BackColor = xx.typ_ind_col
            Alayer_ccii(cciind) = xx.typ_ind_cci
            Alayer_name(cciind) = xx.typ_ind_nme

        End If
        ' The dialog is created fresh for each click and disposed once its results have been read.
        xx.Dispose()

    End Sub

    Private Sub ttsh_col_lab_Click(sender As Object, e As EventArgs) Handles ttsh_col_lab.Click
        Call do_laya(7, Me.ttsh_col_lab)
    End Sub

    Private Sub ttsl_col_lab_Click(sender As Object, e As EventArgs) Handles ttsl_col_lab.Click
        Call do_laya(8, Me.ttsl_col_lab)
    End Sub

    ''' <summary>
    ''' The chosen colour stays on the label only; it reaches shadow.map_colourr when ok_clozeup
    ''' runs.
    ''' </summary>
    Private Sub mcol_lab_Click(sender As Object, e As EventArgs) Handles mcol_lab.Click
        Dim o As String
        o = do_col_box(mcol_lab.BackColor.ToArgb.ToString)
        If (o <> "nocolorty") Then mcol_lab.BackColor = System.Drawing.Color.FromArgb(o)
    End Sub

    Private Sub Panel12_Paint(sender As Object, e As PaintEventArgs) Handles Panel12.Paint

    End Sub

    Private Sub tgcl_col_lab_Click(sender As Object, e As EventArgs) Handles tgcl_col_lab.Click
        Call do_laya(3, Me.tgcl_col_lab)
    End Sub

    Private Sub tgch_col_lab_Click(sender As Object, e As EventArgs) Handles tgch_col_lab.Click
        Call do_laya(2, Me.tgch_col_lab)
    End Sub

    ''' <summary>
    ''' AXIOM is a shared form instance. idf_index is set before ShowDialog so the form is primed
    ''' for this field, and use_mn_cb is cleared for each call.
    ''' </summary>
    Private Sub sym_size_lab_Click(sender As Object, e As EventArgs) Handles sym_size_lab.Click
        AXIOM.idf_index = -98
        AXIOM.use_mn_cb.Checked = False
        AXIOM.ShowDialog()
        ' The result is taken only when the dialog returned at least one text, and Val keeps just
        ' its numeric part.
        If (AXIOM.ret_text_count <> 0) Then Me.sym_size_lab.Text = Val(AXIOM.ret_texti(0))

    End Sub

    Private Sub text_size_lab_Click(sender As Object, e As EventArgs) Handles text_size_lab.Click
        AXIOM.idf_index = -97
        AXIOM.use_mn_cb.Checked = False
        AXIOM.ShowDialog()
        If (AXIOM.ret_text_count <> 0) Then Me.text_size_lab.Text = Val(AXIOM.ret_texti(0))

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Answering No leaves everything as it is. Yes resets the colour labels and all 16 working
        ' index values, but these only become permanent through OK.
        If MsgBox("Do you wish to Reset the system colours and ACI settings?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return

        Me.tsh_col_lab.BackColor = System.Drawing.Color.FromArgb("-7876885")
        Me.tsl_col_lab.BackColor = System.Drawing.Color.FromArgb("-16776961")
        Me.tgch_col_lab.BackColor = System.Drawing.Color.FromArgb("-29696")
        Me.tgcl_col_lab.BackColor = System.Drawing.Color.FromArgb("-47872")
        Me.sym_col_lab.BackColor = System.Drawing.Color.FromArgb("-8388480")
        Me.symR_col_lab.BackColor = System.Drawing.Color.FromArgb("-16777216")
        Me.txt_col_lab.BackColor = System.Drawing.Color.FromArgb("-16777216")
        Me.ttsh_col_lab.BackColor = System.Drawing.Color.FromArgb("-21846")
        Me.ttsl_col_lab.BackColor = System.Drawing.Color.FromArgb("-65536")
        Me.tch_col_lab.BackColor = System.Drawing.Color.FromArgb("-16751616")
        Me.tcl_col_lab.BackColor = System.Drawing.Color.FromArgb("-16760832")
        Me.sch_col_lab.BackColor = System.Drawing.Color.FromArgb("-6737204")
        Me.scl_col_lab.BackColor = System.Drawing.Color.FromArgb("-8388480")
        Me.ssch_col_lab.BackColor = System.Drawing.Color.FromArgb("-9868951")
        Me.sscl_col_lab.BackColor = System.Drawing.Color.FromArgb("-12566464")
        ' The index values are reset for all 16 slots, including slot 11, which has no colour
        ' label.
        Alayer_ccii(0) = 150
        Alayer_ccii(1) = 5
        Alayer_ccii(2) = 30
        Alayer_ccii(3) = 20
        Alayer_ccii(4) = 204
        Alayer_ccii(5) = 7
        Alayer_ccii(6) = 7
        Alayer_ccii(7) = 11
        Alayer_ccii(8) = 1
        Alayer_ccii(9) = 82
        Alayer_ccii(10) = 84
        Alayer_ccii(11) = 7
        Alayer_ccii(12) = 200
        Alayer_ccii(13) = 204
        Alayer_ccii(14) = 8
        Alayer_ccii(15) = 252
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles treesymfill_ucc_cb.CheckedChanged

    End Sub

    Private Sub Panel13_Paint(sender As Object, e As PaintEventArgs) Handles Panel13.Paint

    End Sub

    Private Sub show_sun_sym_CheckedChanged(sender As Object, e As EventArgs) Handles show_sun_sym.CheckedChanged

    End Sub

    Private Sub Label23_Click(sender As Object, e As EventArgs) Handles Label23.Click

    End Sub

    Private Sub target_bl_cb_CheckedChanged(sender As Object, e As EventArgs) Handles target_bl_cb.CheckedChanged

    End Sub

    Private Sub symR_col_lab_Click(sender As Object, e As EventArgs) Handles symR_col_lab.Click
        Call do_laya(5, Me.symR_col_lab)
    End Sub

    ''' <summary>
    ''' Resets the layer names after a Yes/No confirmation. The working names are overwritten, so
    ''' they take effect on OK like any other edit.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If MsgBox("Do you wish to Reset the Layer names?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return

        ' This runs before the working names below are set, so the names shown and later saved
        ' come from the assignments that follow.
        set_layer_name_defaults()

        Alayer_name(0) = "ArbShad_shadow_hatch"
        Alayer_name(1) = "ArbShad_shadow_line"
        Alayer_name(2) = "ArbShad_target_hatch"
        Alayer_name(3) = "ArbShad_target_line"
        Alayer_name(4) = "ArbShad_symbol_fill"
        Alayer_name(5) = "ArbShad_symbol_ring"
        Alayer_name(6) = "ArbShad_tree_text"
        Alayer_name(7) = "ArbShad_trace_hatch"
        Alayer_name(8) = "ArbShad_trace_line"
        Alayer_name(9) = "ArbShad_canopy_hatch"
        Alayer_name(10) = "ArbShad_canopy_line"
        Alayer_name(11) = "ArbShad_target_text"
        Alayer_name(12) = "ArbShad_struct_hatch"
        Alayer_name(13) = "ArbShad_struct_line"
        Alayer_name(14) = "ArbShad_struct_shad_hatch"
        Alayer_name(15) = "ArbShad_struct_shad_line"


    End Sub

    ''' <summary>
    ''' Closes without calling ok_clozeup, so the working arrays and controls are discarded. Units
    ''' and rotation changes made through their handlers have already been applied.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Me.Close()
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label3_Click_1(sender As Object, e As EventArgs) Handles Label3.Click
        Call helpme("mci_main")
    End Sub

    Private Sub Panel3_Paint(sender As Object, e As PaintEventArgs) Handles Panel3.Paint

    End Sub

    ''' <summary>
    ''' The map form opens only when Form1.chk_unloked_phase2 returns True, and only then is
    ''' accessed_map_screen set.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If (Form1.chk_unloked_phase2) Then
            Form1.open_map_form()
            accessed_map_screen = True
        End If
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        Call helpme("map_tit")
    End Sub

    Private Sub scl_col_lab_Click(sender As Object, e As EventArgs) Handles scl_col_lab.Click
        Call do_laya(13, Me.scl_col_lab)

    End Sub

    Private Sub sch_col_lab_Click(sender As Object, e As EventArgs) Handles sch_col_lab.Click
        Call do_laya(12, Me.sch_col_lab)
    End Sub

    Private Sub sscl_col_lab_Click(sender As Object, e As EventArgs) Handles sscl_col_lab.Click
        Call do_laya(15, Me.sscl_col_lab)
    End Sub

    Private Sub ssch_col_lab_Click(sender As Object, e As EventArgs) Handles ssch_col_lab.Click
        Call do_laya(14, Me.ssch_col_lab)
    End Sub

    ''' <summary>
    ''' This works like the size labels, with its own idf_index value. The offset read back by
    ''' ok_clozeup is Val of this text.
    ''' </summary>
    Private Sub text_ofs_lab_Click(sender As Object, e As EventArgs) Handles text_ofs_lab.Click
        AXIOM.idf_index = -90
        AXIOM.use_mn_cb.Checked = False
        AXIOM.ShowDialog()
        If (AXIOM.ret_text_count <> 0) Then text_ofs_lab.Text = Val(AXIOM.ret_texti(0))

    End Sub

    Private Sub Label33_Click(sender As Object, e As EventArgs) Handles Label33.Click
        Call helpme("mapsetts_offset")
    End Sub
End Class
End Namespace
