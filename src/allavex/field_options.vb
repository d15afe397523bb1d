' Edits per-field settings held in shared module arrays: lower and upper limits for the height,
' crown and canopy fields, a tree-name list, a list of types, and a list of categories that each
' carry a colour, a code and a flag. Load copies the stored values into labels and working lists.
' Label clicks open sub-dialogs or text prompts that change only those working copies, and range
' checks paint bad labels red. OK validates, packs the lists into "~"-terminated strings, writes
' everything back, raises changez_field_settings on any difference and sets fo_return to 1. Cancel
' sets -1 and writes nothing.
Namespace allavex
Public Class field_options
    ''' <summary>
    ''' Working copy of the name field's "~"-separated list. It is read on Load, replaced by the
    ''' name-list editor, and written back only on OK.
    ''' </summary>
    Dim name_dd_data As String = ""
    ''' <summary>
    ''' Scratch index reused by every method that looks up a field by name. No method relies on the
    ''' value left by a previous call.
    ''' </summary>
    Dim gindex As Integer
    ''' <summary>
    ''' Result read by the caller after the form closes: 1 after a successful OK. It is -1 after
    ''' Cancel, and also when the form is closed any other way, because it starts at -1.
    ''' </summary>
    Friend fo_return As Int16 = -1
    ''' <summary>
    ''' True while cat_lb_SelectedIndexChanged is loading a category's values, so the colour, code,
    ''' flag and text handlers don't write them back. It is cleared only when an item is actually
    ''' selected.
    ''' </summary>
    Dim ignore_edit_cat As Boolean = False
    ''' <summary>
    ''' Text left by edit_the_number on success. It is blank unless the number dialog returned
    ''' exactly one value.
    ''' </summary>
    Dim edit_number_return As String
    ''' <summary>
    ''' Raised while a list box is rebuilt after an add, so both selection-changed handlers skip the
    ''' transient selections. It guards the type list as well as the category list.
    ''' </summary>
    Dim ignore_cat_lb As Boolean = False
    ''' <summary>
    ''' Shows the AXIOM number dialog for field daf, seeded from labar's text, and returns True when
    ''' the user confirms. Only fields whose type code is 105 or 106 are edited; any other field
    ''' returns False with no dialog. The chosen text is left in edit_number_return rather than
    ''' returned.
    ''' </summary>
    Friend Function edit_the_number(ByVal daf As Integer, ByVal labar As Label) As Boolean
        axom_strip_field_index = -1
        '
        AXIOM.new_kode = fields_typea(daf)
        '
        If fields_typea(daf) = 105 Or fields_typea(daf) = 106 Then
            'ok want to edit this
            '
            jolak = labar.Text
            '
            AXIOM.axiom_return_status = -1
            ' Puts the dialog in single-number mode: the multi-number box is unchecked, its panel
            ' disabled and the old value list emptied.
            AXIOM.idf_index = daf
            AXIOM.use_mn_cb.Checked = False
            AXIOM.main_mult_numa_pana.Enabled = False
            '
            AXIOM.numbox.Text = ""
            AXIOM.mnum_lb.Items.Clear()
            '
            If chk_negnumber_string_is_legal(jolak) = False Then
                '
                AXIOM.numbox.Text = ""
                '
            Else
                '
                AXIOM.numbox.Text = Val(jolak)
                '
            End If
            '
            AXIOM.ShowDialog()
            '
            If AXIOM.axiom_return_status < 0 Then
                '
                edit_the_number = False
            Else
                '
                tp = ""
                '
                If AXIOM.ret_text_count = 1 Then
                    ' A single returned value is kept. Zero or several values give "", which
                    ' edit_field_number turns into a blank label.
                    tp = AXIOM.ret_texti(0)
                End If
                '
                edit_number_return = tp
                edit_the_number = True
                '
            End If
            '
        Else
            edit_the_number = False
        End If
        '
    End Function
    ''' <summary>
    ''' Refuses to close while chk_for_errorz reports any bad label. Each list is joined with "~"
    ''' after every entry, so types "Oak","Ash" become "Oak~Ash~" and an empty list becomes "".
    ''' Every stored value is compared before it is overwritten, so changez_field_settings is raised
    ''' only on a real change. It is never cleared here.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If chk_for_errorz() <> 0 Then
            MsgBox("Correct Errors to continue with exit.", MsgBoxStyle.Critical, "Errors Found")
            Exit Sub
        End If
        gindex = get_field_index_from_name("type")
        tp = ""
        If typ_list_count <> 0 Then
            For gr = 0 To typ_list_count - 1
                tp = tp & typ_list_text(gr) & "~"
            Next gr
        End If
        gindex = get_field_index_from_name("type")
        If fields_controldata1(gindex) <> tp Then
            changez_field_settings = True
        End If
        fields_controldata1(gindex) = tp
        '
        gindex = get_field_index_from_name("category")
        tp = ""
        tp2 = ""
        Dim tp3 As String
        tp3 = ""
        Dim tp4 As String
        tp4 = ""
        ' The four category arrays are packed in parallel, so the nth piece of each string belongs
        ' to the same category: text goes into controldata1, colour into controldata22, code into
        ' controldata33 and flag into controldata4.
        If cat_list_count <> 0 Then
            For gr = 0 To cat_list_count - 1
                tp = tp & cat_list_text(gr) & "~"
                tp2 = tp2 & cat_list_colrs(gr) & "~"
                tp3 = tp3 & cat_list_ccii(gr) & "~"
                tp4 = tp4 & cat_list_nsgg(gr) & "~"
            Next gr
        End If
        gindex = get_field_index_from_name("category")
        If fields_controldata1(gindex) <> tp Then
            changez_field_settings = True
        End If
        fields_controldata1(gindex) = tp
        If fields_controldata22(gindex) <> tp2 Then
            changez_field_settings = True
        End If
        fields_controldata22(gindex) = tp2
        If fields_controldata33(gindex) <> tp3 Then
            changez_field_settings = True
        End If
        fields_controldata33(gindex) = tp3
        If fields_controldata4(gindex) <> tp4 Then
            changez_field_settings = True
        End If
        fields_controldata4(gindex) = tp4
        '
        gindex = get_field_index_from_name("name")
        If fields_controldata1(gindex) <> name_dd_data Then
            changez_field_settings = True
        End If
        fields_controldata1(gindex) = name_dd_data
        '
        Call save_a_box("height", ec_hgt_LL, True)
        Call save_a_box("height", ec_hgt_UL, False)
        '
        Call save_a_box("ultimate_height", ec_uhgt_LL, True)
        Call save_a_box("ultimate_height", ec_uhgt_UL, False)
        '
        Call save_a_box("crown_height", ec_chgt_LL, True)
        Call save_a_box("crown_height", ec_chgt_UL, False)
        '
        Call save_a_box("north_canopy", ec_can_LL, True)
        Call save_a_box("north_canopy", ec_can_uL, False)
        '
        Call save_a_box("south_canopy", ec_can_LL, True)
        Call save_a_box("south_canopy", ec_can_uL, False)
        '
        Call save_a_box("east_canopy", ec_can_LL, True)
        Call save_a_box("east_canopy", ec_can_uL, False)
        '
        Call save_a_box("west_canopy", ec_can_LL, True)
        Call save_a_box("west_canopy", ec_can_uL, False)
        '
        Call save_a_box("ultimate_north", ec_can_LL, True)
        Call save_a_box("ultimate_north", ec_can_uL, False)
        '
        Call save_a_box("ultimate_south", ec_can_LL, True)
        Call save_a_box("ultimate_south", ec_can_uL, False)
        '
        Call save_a_box("ultimate_east", ec_can_LL, True)
        Call save_a_box("ultimate_east", ec_can_uL, False)
        '
        Call save_a_box("ultimate_west", ec_can_LL, True)
        Call save_a_box("ultimate_west", ec_can_uL, False)
        '
        fo_return = 1
        Me.Close()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        fo_return = -1
        Me.Close()
    End Sub
    ''' <summary>
    ''' Fills the form from the shared arrays. Only north_canopy is read into the canopy labels; the
    ''' other directions are overwritten from those labels on OK. Types are rebuilt from the stored
    ''' "~" string, and categories come from unpack_cat_list. The closing chk_for_errorz call paints
    ''' any stored limit that is already out of range.
    ''' </summary>
    Private Sub field_options_Load(sender As Object, e As EventArgs) Handles Me.Load
        type_lab.Text = ""
        cat_lab.Text = ""
        gindex = get_field_index_from_name("name")
        name_dd_data = fields_controldata1(gindex)
        ec_can_na.Text = "Edit Tree Name List"
        Call load_a_box("height", ec_hgt_LL, True)
        Call load_a_box("height", ec_hgt_UL, False)
        '
        Call load_a_box("ultimate_height", ec_uhgt_LL, True)
        Call load_a_box("ultimate_height", ec_uhgt_UL, False)
        '
        Call load_a_box("crown_height", ec_chgt_LL, True)
        Call load_a_box("crown_height", ec_chgt_UL, False)
        '
        Call load_a_box("north_canopy", ec_can_LL, True)
        Call load_a_box("north_canopy", ec_can_uL, False)
        '
        gindex = get_field_index_from_name("type")
        ' Empties the working type list before refilling it from the unpacked pieces. Each append
        ' is preceded by chk_array and writes at slot typ_list_count.
        typ_list_count = 0
        Call unpack_combo_line(fields_controldata1(gindex))
        If unpack_combo_count <> 0 Then
            For gr = 0 To unpack_combo_count - 1
                Call chk_array("typ_list", 5, 1, False)
                typ_list_text(typ_list_count) = unpack_combo_data(gr)
                typ_list_count = typ_list_count + 1
            Next gr
        End If
        '
        Call load_typa()
        Call unpack_cat_list()
        Call load_catta()
        '
        If cat_list_count > 0 Then
            cat_lb.SelectedIndex = 0
        End If
        '
        chk_for_errorz()

    End Sub
    ''' <summary>
    ''' Writes one label into the named field's min limit (save_lower True) or max limit. It raises
    ''' changez_field_settings when the new value differs from the stored one. Val reads leading
    ''' digits, so "12abc" stores 12 and "" stores 0.
    ''' </summary>
    Private Sub save_a_box(ByVal fnam As String, ByVal laba As Label, ByVal save_lower As Boolean)
        gindex = get_field_index_from_name(fnam)
        If save_lower = True Then
            If fields_min_limitt(gindex) <> Val(laba.Text) Then
                changez_field_settings = True
            End If
            fields_min_limitt(gindex) = Val(laba.Text)
        Else
            If fields_max_limit(gindex) <> Val(laba.Text) Then
                changez_field_settings = True
            End If
            fields_max_limit(gindex) = Val(laba.Text)
        End If
    End Sub
    ''' <summary>
    ''' Reverse of save_a_box: shows the named field's stored min or max limit in the label.
    ''' </summary>
    Private Sub load_a_box(ByVal fnam As String, ByVal laba As Label, ByVal get_lower As Boolean)
        gindex = get_field_index_from_name(fnam)
        If get_lower = True Then
            laba.Text = fields_min_limitt(gindex)
        Else
            laba.Text = fields_max_limit(gindex)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds type_lb from typ_list_text and reselects the previous index, or -1 when the list is
    ''' empty. The reselection fires type_lb_SelectedIndexChanged, which refreshes type_lab.
    ''' </summary>
    Private Sub load_typa()
        Dim l As Integer = type_lb.SelectedIndex
        type_lb.Items.Clear()
        If typ_list_count <> 0 Then
            For i = 0 To typ_list_count - 1
                type_lb.Items.Add(typ_list_text(i))
            Next i
        End If
        If typ_list_count = 0 Then
            l = -1
        End If
        type_lb.SelectedIndex = l
    End Sub
    ''' <summary>
    ''' Rebuilds cat_lb from cat_list_text and reselects the previous index, or -1 when the list is
    ''' empty. The reselection reruns cat_lb_SelectedIndexChanged, which refreshes the detail
    ''' labels.
    ''' </summary>
    Private Sub load_catta()
        Dim l As Integer = cat_lb.SelectedIndex()
        cat_lb.Items.Clear()
        If cat_list_count <> 0 Then
            For i = 0 To cat_list_count - 1
                cat_lb.Items.Add(cat_list_text(i))
            Next i
        End If
        If cat_list_count = 0 Then
            l = -1
        End If
        cat_lb.SelectedIndex = l
    End Sub
    ''' <summary>
    ''' Shared by the limit-label click handlers. It runs the number dialog for the named field; on
    ''' confirmation it shows the result through Val (so "007" shows 7) or blanks the label. It then
    ''' rechecks every range so the red marking follows the new value. The arrays change only on OK.
    ''' </summary>
    Private Sub edit_field_number(ByVal fnam As String, ByVal flab As Label)
        gindex = get_field_index_from_name(fnam)
        If edit_the_number(gindex, flab) = True Then
            If edit_number_return = "" Then
                flab.Text = ""
            Else
                flab.Text = Val(edit_number_return)
            End If
        End If
        Call chk_for_errorz()
    End Sub
    Private Sub ec_hgt_LL_Click(sender As System.Object, e As System.EventArgs) Handles ec_hgt_LL.Click
        Call edit_field_number("height", ec_hgt_LL)
    End Sub
    Private Sub ec_hgt_UL_Click(sender As Object, e As EventArgs) Handles ec_hgt_UL.Click
        Call edit_field_number("height", ec_hgt_UL)
    End Sub
    Private Sub ec_uhgt_LL_Click(sender As Object, e As EventArgs) Handles ec_uhgt_LL.Click
        Call edit_field_number("ultimate_height", ec_uhgt_LL)
    End Sub
    Private Sub ec_uhgt_UL_Click(sender As Object, e As EventArgs) Handles ec_uhgt_UL.Click
        Call edit_field_number("ultimate_height", ec_uhgt_UL)
    End Sub
    Private Sub ec_chgt_UL_Click(sender As Object, e As EventArgs) Handles ec_chgt_UL.Click
        Call edit_field_number("crown_height", ec_chgt_UL)
    End Sub
    Private Sub ec_chgt_LL_Click(sender As Object, e As EventArgs) Handles ec_chgt_LL.Click
        Call edit_field_number("crown_height", ec_chgt_LL)
    End Sub
    ''' <summary>
    ''' Adds up the per-label results, so any failing label makes the total nonzero; OK only tests
    ''' for nonzero. A lower label is checked only against the minimum and an upper label only
    ''' against the maximum. For example, a height lower limit of 0 fails (below 1) while an upper
    ''' limit of 0 passes. Lower and upper are not compared with each other.
    ''' </summary>
    Private Function chk_for_errorz() As Integer
        chk_for_errorz = 0
        chk_for_errorz = chk_for_errorz + check_numb_error_range(ec_can_LL, True, 0, 50)
        chk_for_errorz = chk_for_errorz + check_numb_error_range(ec_can_uL, False, 0, 50)
        chk_for_errorz = chk_for_errorz + check_numb_error_range(ec_hgt_LL, True, 1, 100)
        chk_for_errorz = chk_for_errorz + check_numb_error_range(ec_hgt_UL, False, 1, 100)
        chk_for_errorz = chk_for_errorz + check_numb_error_range(ec_uhgt_LL, True, 4, 100)
        chk_for_errorz = chk_for_errorz + check_numb_error_range(ec_uhgt_UL, False, 4, 100)
        chk_for_errorz = chk_for_errorz + check_numb_error_range(ec_chgt_LL, True, 0, 100)
        chk_for_errorz = chk_for_errorz + check_numb_error_range(ec_chgt_UL, False, 0, 100)
        '
    End Function
    ''' <summary>
    ''' Resets the label to white, then returns 0 for a good value. It returns 1 when
    ''' chk_negnumber_string_is_legal rejects the text, or 2 when Val falls outside the single bound
    ''' chosen by doing_lower; a range failure replaces 1. Any nonzero result paints the label red.
    ''' For example, an upper label "120" with highval 100 returns 2.
    ''' </summary>
    Private Function check_numb_error_range(ByVal flabb As Label, ByVal doing_lower As Boolean, ByVal lowval As Integer, ByVal highval As Integer) As Int16
        flabb.BackColor = Color.White
        check_numb_error_range = 0
        If chk_negnumber_string_is_legal(flabb.Text) = False Then
            check_numb_error_range = 1
            '
        End If
        If doing_lower = True Then
            If Val(flabb.Text) < lowval Then
                check_numb_error_range = 2
            End If
        Else
            If Val(flabb.Text) > highval Then
                check_numb_error_range = 2
            End If
        End If
        '
        If check_numb_error_range > 0 Then
            flabb.BackColor = Color.Red
        End If
    End Function
    ''' <summary>
    ''' Both canopy labels use north_canopy's field type, since only that field's limits are loaded
    ''' into them.
    ''' </summary>
    Private Sub ec_can_LL_Click(sender As Object, e As EventArgs) Handles ec_can_LL.Click
        Call edit_field_number("north_canopy", ec_can_LL)
    End Sub
    Private Sub ec_can_uL_Click(sender As Object, e As EventArgs) Handles ec_can_uL.Click
        Call edit_field_number("north_canopy", ec_can_uL)
    End Sub
    ''' <summary>
    ''' Opens edit_combo_form on the working name list: unpack_combo_line is run on name_dd_data
    ''' before load_listboxx fills kc.ec_lb. Only when the editor reports confirmation is its list
    ''' rejoined with "~" into name_dd_data. Nothing is stored until OK.
    ''' </summary>
    Private Sub ec_can_na_Click(sender As Object, e As EventArgs) Handles ec_can_na.Click
        Dim kc As New edit_combo_form
        kc.edit_control_return = False
        kc.doing_simple = False
        Call unpack_combo_line(name_dd_data)
        Call load_listboxx(kc.ec_lb)
        kc.ShowDialog()
        If kc.edit_control_return = True Then
            name_dd_data = unload_listbox(kc.ec_lb, "~")
        End If
    End Sub
    ''' <summary>
    ''' Shows the selected category's text, colour, code and flag. Colour, code and flag appear only
    ''' when the stored colour is nonzero, so a freshly added category shows white, a blank code and
    ''' an unchecked box.
    ''' </summary>
    Private Sub cat_lb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cat_lb.SelectedIndexChanged
        If ignore_cat_lb = True Then Exit Sub
        ' Held True while the check box is set below, so nsg_cb_CheckedChanged does not write the
        ' loaded flag straight back. It stays True when nothing is selected, which blocks the edit
        ' handlers.
        ignore_edit_cat = True
        cci_lab.Text = ""
        cat_lab.Text = ""
        col_lab.BackColor = Color.White
        nsg_cb.Checked = False
        If cat_lb.SelectedIndex >= 0 Then
            If cat_list_colrs(cat_lb.SelectedIndex) <> 0 Then
                col_lab.BackColor = Color.FromArgb(cat_list_colrs(cat_lb.SelectedIndex))
                cci_lab.Text = cat_list_ccii(cat_lb.SelectedIndex)
                If cat_list_nsgg(cat_lb.SelectedIndex) <> 0 Then
                    nsg_cb.Checked = True
                End If
            End If
            cat_lab.Text = cat_list_text(cat_lb.SelectedIndex)
            ignore_edit_cat = False
        End If
    End Sub
    ''' <summary>
    ''' Appends a placeholder category "?" with zero colour, code and flag, then selects it.
    ''' ignore_cat_lb suppresses the selection event during the rebuild, so the event fires once,
    ''' for the new item.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        'add
        ignore_cat_lb = True
        Call chk_array("cat_list", 5, 1, False)
        cat_list_text(cat_list_count) = "?"
        cat_list_ccii(cat_list_count) = 0
        cat_list_nsgg(cat_list_count) = 0
        cat_list_colrs(cat_list_count) = 0
        cat_list_count = cat_list_count + 1
        load_catta()
        ignore_cat_lb = False
        cat_lb.SelectedIndex = cat_list_count - 1
    End Sub
    ''' <summary>
    ''' Deletes the selected category after a yes/no prompt. Removing the last entry only shortens
    ''' the count. Otherwise each later entry shifts down one place in all four arrays, so deleting
    ''' index 1 of A,B,C leaves A,C.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        'delete
        If cat_list_count = 0 Then Exit Sub
        If cat_lb.SelectedIndex < 0 Then Exit Sub
        If do_yesno_box("delete_one", "") = False Then Exit Sub
        If cat_lb.SelectedIndex = cat_list_count - 1 Then
            cat_list_count = cat_list_count - 1
            If cat_list_count = 0 Then
                cat_lb.SelectedIndex = -1
            End If
            If cat_list_count > 0 Then
                cat_lb.SelectedIndex = cat_list_count - 1
            End If
            load_catta()
            Exit Sub
        End If
        For i = cat_lb.SelectedIndex To cat_list_count - 1
            cat_list_text(i) = cat_list_text(i + 1)
            cat_list_colrs(i) = cat_list_colrs(i + 1)
            cat_list_ccii(i) = cat_list_ccii(i + 1)
            cat_list_nsgg(i) = cat_list_nsgg(i + 1)
        Next i
        cat_list_count = cat_list_count - 1
        load_catta()
    End Sub
    ''' <summary>
    ''' Clears all categories after confirmation by resetting the count; the array contents stay but
    ''' are ignored.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        'del all
        If cat_list_count = 0 Then Exit Sub
        If do_yesno_box("delete_all", "") = False Then Exit Sub
        cat_list_count = 0
        load_catta()
    End Sub
    ''' <summary>
    ''' Swaps the selected category with the one above it in all four arrays. load_catta restores
    ''' the old index, so subtracting 1 moves the selection along with the item: moving index 2
    ''' leaves index 1 selected.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        'up
        If cat_list_count < 2 Then Exit Sub
        If cat_lb.SelectedIndex <= 0 Then Exit Sub
        Dim cc As Integer = cat_list_colrs(cat_lb.SelectedIndex)
        Dim ci As Integer = cat_list_ccii(cat_lb.SelectedIndex)
        Dim cd As Integer = cat_list_nsgg(cat_lb.SelectedIndex)
        tp = cat_list_text(cat_lb.SelectedIndex)
        cat_list_text(cat_lb.SelectedIndex) = cat_list_text(cat_lb.SelectedIndex - 1)
        cat_list_colrs(cat_lb.SelectedIndex) = cat_list_colrs(cat_lb.SelectedIndex - 1)
        cat_list_ccii(cat_lb.SelectedIndex) = cat_list_ccii(cat_lb.SelectedIndex - 1)
        cat_list_nsgg(cat_lb.SelectedIndex) = cat_list_nsgg(cat_lb.SelectedIndex - 1)
        cat_list_text(cat_lb.SelectedIndex - 1) = tp
        cat_list_colrs(cat_lb.SelectedIndex - 1) = cc
        cat_list_ccii(cat_lb.SelectedIndex - 1) = ci
        cat_list_nsgg(cat_lb.SelectedIndex - 1) = cd
        load_catta()
        cat_lb.SelectedIndex = cat_lb.SelectedIndex - 1
    End Sub
    ''' <summary>
    ''' Mirror of the move-up handler: swaps the selected category with the one below it and moves
    ''' the selection down one place. The last entry can't move.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        'dn
        If cat_list_count = 0 Then Exit Sub
        If cat_lb.SelectedIndex < 0 Then Exit Sub
        If cat_lb.SelectedIndex = cat_list_count - 1 Then Exit Sub
        Dim cc As Integer = cat_list_colrs(cat_lb.SelectedIndex)
        Dim ci As Integer = cat_list_ccii(cat_lb.SelectedIndex)
        Dim cd As Integer = cat_list_nsgg(cat_lb.SelectedIndex)
        tp = cat_list_text(cat_lb.SelectedIndex)
        '
        cat_list_ccii(cat_lb.SelectedIndex) = cat_list_ccii(cat_lb.SelectedIndex + 1)
        cat_list_nsgg(cat_lb.SelectedIndex) = cat_list_nsgg(cat_lb.SelectedIndex + 1)
        cat_list_text(cat_lb.SelectedIndex) = cat_list_text(cat_lb.SelectedIndex + 1)
        cat_list_colrs(cat_lb.SelectedIndex) = cat_list_colrs(cat_lb.SelectedIndex + 1)
        cat_list_text(cat_lb.SelectedIndex + 1) = tp
        cat_list_colrs(cat_lb.SelectedIndex + 1) = cc
        cat_list_ccii(cat_lb.SelectedIndex + 1) = ci
        cat_list_nsgg(cat_lb.SelectedIndex + 1) = cd
        load_catta()
        cat_lb.SelectedIndex = cat_lb.SelectedIndex + 1
    End Sub
    ''' <summary>
    ''' Mirrors the selected type into type_lab. It shares the ignore_cat_lb guard with the category
    ''' list.
    ''' </summary>
    Private Sub type_lb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles type_lb.SelectedIndexChanged
        If ignore_cat_lb = True Then Exit Sub
        type_lab.Text = ""
        If type_lb.SelectedIndex >= 0 Then
            type_lab.Text = typ_list_text(type_lb.SelectedIndex)
        End If
    End Sub
    ''' <summary>
    ''' Clears all types after confirmation by resetting the count only.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        If typ_list_count = 0 Then Exit Sub
        If do_yesno_box("delete_all", "") = False Then Exit Sub
        typ_list_count = 0
        Call load_typa()
        '
    End Sub
    ''' <summary>
    ''' Appends a placeholder type "?" and selects it. The guard is lowered before the selection so
    ''' type_lab shows the new item.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ignore_cat_lb = True
        Call chk_array("typ_list", 5, 1, False)
        typ_list_text(typ_list_count) = "?"
        typ_list_count = typ_list_count + 1
        Call load_typa()
        'select the next one
        ignore_cat_lb = False
        type_lb.SelectedIndex = typ_list_count - 1
    End Sub
    ''' <summary>
    ''' Deletes the selected type after confirmation. Removing the last entry only shortens the
    ''' count; otherwise later entries shift down one place.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        If typ_list_count = 0 Then Exit Sub
        If type_lb.SelectedIndex < 0 Then Exit Sub
        If do_yesno_box("delete_one", "") = False Then Exit Sub
        '
        If type_lb.SelectedIndex = typ_list_count - 1 Then
            typ_list_count = typ_list_count - 1
            If typ_list_count = 0 Then
                type_lb.SelectedIndex = -1
            End If
            If typ_list_count > 0 Then
                type_lb.SelectedIndex = typ_list_count - 1
            End If
            Call load_typa()
            Exit Sub
        End If
        For i = type_lb.SelectedIndex To typ_list_count - 1
            typ_list_text(i) = typ_list_text(i + 1)
        Next i
        '
        typ_list_count = typ_list_count - 1
        Call load_typa()
    End Sub
    ''' <summary>
    ''' Swaps the selected type with the one above it; the reselection after load_typa follows the
    ''' moved item.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        If typ_list_count < 2 Then Exit Sub
        If type_lb.SelectedIndex <= 0 Then Exit Sub
        tp = typ_list_text(type_lb.SelectedIndex)
        typ_list_text(type_lb.SelectedIndex) = typ_list_text(type_lb.SelectedIndex - 1)
        typ_list_text(type_lb.SelectedIndex - 1) = tp
        Call load_typa()
        type_lb.SelectedIndex = type_lb.SelectedIndex - 1
    End Sub
    ''' <summary>
    ''' Swaps the selected type with the one below it. The last entry can't move.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        If typ_list_count = 0 Then Exit Sub
        If type_lb.SelectedIndex < 0 Then Exit Sub
        If type_lb.SelectedIndex = typ_list_count - 1 Then Exit Sub
        tp = typ_list_text(type_lb.SelectedIndex)
        typ_list_text(type_lb.SelectedIndex) = typ_list_text(type_lb.SelectedIndex + 1)
        typ_list_text(type_lb.SelectedIndex + 1) = tp
        Call load_typa()
        type_lb.SelectedIndex = type_lb.SelectedIndex + 1
    End Sub
    Private Sub cat_tb_TextChanged(sender As Object, e As EventArgs)
        If ignore_edit_cat = True Then Exit Sub

    End Sub
    Private Sub Panel4_Paint(sender As Object, e As PaintEventArgs) Handles Panel4.Paint

    End Sub
    Private Sub cci_lab_Click(sender As Object, e As EventArgs) Handles cci_lab.Click
        Call ciim()
    End Sub
    ''' <summary>
    ''' Opens cci_selector seeded with the current code and colour. A returned code below 1 keeps
    ''' nothing. Otherwise the code, and the colour as an ARGB integer, are stored for the selected
    ''' category; cat_lb_SelectedIndexChanged later tests that integer against 0 to decide whether
    ''' to show the code and flag.
    ''' </summary>
    Private Sub ciim()
        If cat_lb.SelectedIndex < 0 Then Exit Sub
        If ignore_edit_cat = True Then Exit Sub
        Dim cc As New cci_selector
        cc.cci_vala = Val(cci_lab.Text)
        cc.dsc_lab.BackColor = col_lab.BackColor
        cc.ShowDialog()
        If cc.cci_vala < 1 Then
            'invalid
        Else
            cci_lab.Text = cc.cci_vala
            col_lab.BackColor = cc.dsc_lab.BackColor
            cat_list_ccii(cat_lb.SelectedIndex) = CInt(cci_lab.Text)
            cat_list_colrs(cat_lb.SelectedIndex) = col_lab.BackColor.ToArgb()
        End If
        cc.Dispose()
    End Sub
    Private Sub col_lab_Click(sender As Object, e As EventArgs) Handles col_lab.Click
        Call ciim()
    End Sub
    ''' <summary>
    ''' Stores the check box as 1 or 0 for the selected category. It is skipped while the selection
    ''' handler is loading values.
    ''' </summary>
    Private Sub nsg_cb_CheckedChanged(sender As Object, e As EventArgs) Handles nsg_cb.CheckedChanged
        If cat_lb.SelectedIndex < 0 Then Exit Sub
        If ignore_edit_cat = True Then Exit Sub
        cat_list_nsgg(cat_lb.SelectedIndex) = 0
        If nsg_cb.Checked = True Then
            cat_list_nsgg(cat_lb.SelectedIndex) = 1
        End If
    End Sub
    ''' <summary>
    ''' Prompts for new category text. An empty reply leaves the text unchanged, so a category can't
    ''' be blanked here. The list box is rebuilt so it shows the new text.
    ''' </summary>
    Private Sub cat_lab_Click(sender As Object, e As EventArgs) Handles cat_lab.Click
        If ignore_edit_cat = True Then Exit Sub
        If cat_lb.SelectedIndex < 0 Then Exit Sub
        Dim new_text As String = do_edit_string(Me.cat_lab.Text, "Enter Text", 1)
        If new_text = "" Then Exit Sub
        cat_lab.Text = new_text
        cat_list_text(cat_lb.SelectedIndex) = cat_lab.Text
        load_catta()
    End Sub
    Private Sub type_tb_TextChanged(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Same as the category text edit, for the selected type. It has no ignore_edit_cat check.
    ''' </summary>
    Private Sub type_lab_Click(sender As Object, e As EventArgs) Handles type_lab.Click
        If type_lb.SelectedIndex < 0 Then Exit Sub
        Dim new_text As String = do_edit_string(Me.type_lab.Text, "Enter Text", 1)
        If new_text = "" Then Exit Sub
        type_lab.Text = new_text
        typ_list_text(type_lb.SelectedIndex) = type_lab.Text
        Call load_typa()
    End Sub
    ''' <summary>
    ''' The heading labels open help topics by key string.
    ''' </summary>
    Private Sub Label22_Click(sender As Object, e As EventArgs) Handles Label22.Click
        Call helpme("fo_hgts")
    End Sub
    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        Call helpme("fo_can")
    End Sub
    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click
        Call helpme("fo_cat")
    End Sub
    Private Sub Label9_Click(sender As Object, e As EventArgs) Handles Label9.Click
        Call helpme("fo_typ")
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub Button14_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub field_options_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub
End Class
End Namespace
