Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports allavex
Imports Xunit

' I/O jobs of the map form, text export, field settings, the list and the analyzer.
Public Class IoJobTests

    ''' <summary>
    ''' Looks the method up among non-public instance methods only, so a public method is not found:
    ''' GetMethod then returns Nothing and the Invoke call throws. A name shared by several
    ''' overloads makes GetMethod throw instead.
    ''' </summary>
    Private Shared Function call_private(o As Object, name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, args)
    End Function

    ''' <summary>
    ''' Builds a fresh path in the temp folder from the prefix and the 32 hex digits of a new Guid,
    ''' so two calls never share a file; nothing is created on disk here.
    ''' </summary>
    Private Shared Function temp_file(ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "h7_" & Guid.NewGuid().ToString("N") & ext)
    End Function

    ' One entity: its type, layer and subclass, then its own group code and value pairs.
    Private Shared Function ent(typ As String, lay As String, subclass As String, ParamArray pairs() As String) As String()
        ' Every entity starts with the same four pairs: code 0 with the type, the AcDbEntity
        ' marker, code 8 with the layer, and the subclass marker. The pairs given are appended as
        ' they stand, so callers must pass them as alternating code and value strings.
        Return {"0", typ, "100", "AcDbEntity", "8", lay, "100", subclass}.Concat(pairs).ToArray()
    End Function

    ' An R2000 drawing with layers TREES and NAMES and the given entities, as CAD programs write it.
    Private Shared Sub write_dxf(p As String, ParamArray ents()() As String)
        ' The file is one token per line, alternating group code and value, as the DXF text format
        ' lays it out; the header carries only $ACADVER, set to AC1015.
        Dim l As New List(Of String) From {"0", "SECTION", "2", "HEADER", "9", "$ACADVER", "1", "AC1015", "0", "ENDSEC",
            "0", "SECTION", "2", "TABLES", "0", "TABLE", "2", "LAYER"}
        ' Both layers are always declared, whichever of them the entities use, so the layer list
        ' the loader builds can hold both even when one stays empty.
        For Each lay In {"TREES", "NAMES"}
            l.AddRange({"0", "LAYER", "100", "AcDbSymbolTableRecord", "100", "AcDbLayerTableRecord", "2", lay, "70", "0", "62", "3"})
        Next
        l.AddRange({"0", "ENDTAB", "0", "ENDSEC", "0", "SECTION", "2", "ENTITIES"})
        ' Entities go into the ENTITIES section in argument order, which is the file order the
        ' loader meets them in.
        For Each e In ents
            l.AddRange(e)
        Next
        l.AddRange({"0", "ENDSEC", "0", "EOF"})
        ' WriteAllLines overwrites any file already at the path, so a test can write the same temp
        ' path twice.
        File.WriteAllLines(p, l)
    End Sub

    ''' <summary>
    ''' Coordinates are taken as strings so they reach the file exactly as written, with z 0, height
    ''' 1 and the text under code 1, always on the NAMES layer.
    ''' </summary>
    Private Shared Function text_ent(x As String, y As String, s As String) As String()
        Return ent("TEXT", "NAMES", "AcDbText", "10", x, "20", y, "30", "0", "40", "1", "1", s)
    End Function

    ''' <summary>
    ''' The loader is private, so it is reached through reflection; a False result fails the calling
    ''' test at this point rather than at a later assertion. The map it reads goes into module-level
    ''' arrays (lipkode, lipod_texti and the like), which the tests read after this returns.
    ''' </summary>
    Private Shared Function load_map(p As String) As dxf_form
        Dim f As New dxf_form()
        Assert.True(CBool(call_private(f, "load_dxf_filee", p)))
        Return f
    End Function

    ''' <summary>
    ''' Array.IndexOf gives -1 when the name is absent, which the cast keeps as -1, so a layer that
    ''' was never loaded is not silently mapped to layer 0.
    ''' </summary>
    Private Shared Function layer_index(nam As String) As Short
        Return CShort(Array.IndexOf(nlayers, nam))
    End Function

    <Fact>
    Public Sub Layer_csv_takes_the_outer_and_inner_names_placed_beside_each_circle()
        Dim p As String = temp_file(".dxf")
        ' The circle has centre (100, 200) and radius 2; the two texts at x 107 sit just beside
        ' it, while NOTE at (50, 50) lies far away and must not be picked up.
        write_dxf(p, ent("CIRCLE", "TREES", "AcDbCircle", "10", "100", "20", "200", "30", "0", "40", "2"),
                  text_ent("107", "200.5", "OAK"), text_ent("107", "201", "T1"), text_ent("50", "50", "NOTE"))
        Dim f As dxf_form = load_map(p)
        ' makecsv works on the layer picked by current_nlayers, so it is set to the TREES index
        ' the load produced.
        current_nlayers = layer_index("TREES")
        ' The expected line is the name nearer the circle's top, then the one below, joined by "*"
        ' and ended by nl.
        Assert.Equal("OAK*T1" & nl, CStr(call_private(f, "makecsv")))
    End Sub

    ' Counts per kind, the texts, the layers, the extents and the sum of every stored value.
    Private Shared Function map_summary() As String
        ' Every stored coordinate pair is summed, so a point moved, lost or added in the round
        ' trip changes the sum; rounding to six places absorbs floating noise from writing numbers
        ' out and reading them back.
        Dim sum As Double = 0
        For i As Integer = 0 To lipod_xy_stak_totall - 1
            sum += lipod_xy_stak(0, i) + lipod_xy_stak(1, i)
        Next
        ' Kinds and texts are sorted, so the summary does not depend on the order the writer puts
        ' entities in, but layer names stay in stored order, so a reordering of layers still
        ' shows.
        Dim kinds = Enumerable.Range(0, lipoo_total).Select(Function(i) lipkode(i)).OrderBy(Function(k) k)
        Dim texts = lipod_texti.Take(lipoo_text_total).OrderBy(Function(s) s)
        Return String.Join(",", kinds) & "|" & String.Join(",", texts) & "|" & String.Join(",", nlayers.Take(total_nlayers)) &
            "|" & Math.Round(sum, 6) & "|" & Math.Round(dxf_map_x1, 6) & "," & Math.Round(dxf_map_y1, 6) & "," &
            Math.Round(dxf_map_x2, 6) & "," & Math.Round(dxf_map_y2, 6)
    End Function

    <Fact>
    Public Sub Map_exported_as_dxf_loads_back_into_the_map_form_unchanged()
        Dim p As String = temp_file(".dxf")
        write_dxf(p,
            ent("LINE", "TREES", "AcDbLine", "10", "0", "20", "0", "30", "0", "11", "40", "21", "30", "31", "0"),
            ent("CIRCLE", "TREES", "AcDbCircle", "10", "10", "20", "12", "30", "0", "40", "3.5"),
            ent("ARC", "TREES", "AcDbCircle", "10", "20", "20", "5", "30", "0", "40", "4", "100", "AcDbArc", "50", "30", "51", "120"),
            ent("LWPOLYLINE", "NAMES", "AcDbPolyline", "90", "3", "70", "1", "10", "1", "20", "1", "10", "9", "20", "1", "10", "5", "20", "8"),
            ent("LWPOLYLINE", "NAMES", "AcDbPolyline", "90", "2", "70", "1", "43", "0.5", "10", "30", "20", "30", "42", "1", "10", "34", "20", "30", "42", "1"),
            ent("SPLINE", "TREES", "AcDbSpline", "70", "0", "71", "3", "74", "3", "11", "0", "21", "10", "31", "0", "11", "5", "21", "14", "31", "0", "11", "10", "21", "10", "31", "0"),
            ent("SOLID", "NAMES", "AcDbTrace", "10", "2", "20", "2", "11", "6", "21", "2", "12", "4", "22", "6", "13", "4", "23", "6"),
            ent("POINT", "TREES", "AcDbPoint", "10", "15", "20", "25", "30", "0"),
            text_ent("12", "3", "Oak 12"))
        ' The returned form is dropped: the saving form below reads the module-level map this load
        ' leaves behind.
        load_map(p)
        Dim before As String = map_summary()
        ' One sorted kind code per stored entity, checked before saving, so a loss on the first
        ' load is reported here and not mistaken for a fault of the save.
        Assert.Equal("10,15,20,29,30,33,44,63,77", before.Split("|"c)(0))

        ' A new form does the save, so save_map_dxf works only from the shared map state, not from
        ' anything held by the form that loaded the file.
        Dim f As New dxf_form()
        Dim q As String = temp_file(".dxf")
        Assert.True(CBool(call_private(f, "save_map_dxf", q)))
        load_map(q)
        ' The whole summary must match: kinds, texts, layers, the coordinate sum and the extents.
        Assert.Equal(before, map_summary())
    End Sub

    <Fact>
    Public Sub Lwpolyline_arcs_keep_the_straight_segments_beside_them()
        ' The lambda writes one LWPOLYLINE on TREES from the given pairs, loads it and returns the
        ' kind codes in stored order, unsorted, so the order of arc and straight pieces is checked
        ' too. In the open case the last vertex's bulge of 0.5 has no following vertex, so it
        ' yields nothing and only two entities are expected. In the closed case the bulge sits on
        ' the second vertex, so the arc is the middle edge and the two straight edges surround it.
        Dim kinds = Function(pairs() As String)
                        Dim p As String = temp_file(".dxf")
                        write_dxf(p, ent("LWPOLYLINE", "TREES", "AcDbPolyline", pairs))
                        load_map(p)
                        Return String.Join(",", Enumerable.Range(0, lipoo_total).Select(Function(i) lipkode(i)))
                    End Function
        ' Open: an arc from (0,0) to (10,0), then straight to (20,0), whose bulge has no next vertex.
        Assert.Equal("77,29", kinds({"90", "3", "70", "0", "10", "0", "20", "0", "42", "1", "10", "10", "20", "0", "10", "20", "20", "0", "42", "0.5"}))
        ' Closed, with its last vertex after the arc: the edge back to the first vertex.
        Assert.Equal("29,77,29", kinds({"90", "3", "70", "1", "10", "0", "20", "0", "10", "10", "20", "0", "42", "0.5", "10", "20", "20", "10"}))
    End Sub

    <Fact>
    Public Sub Ellipse_missing_a_code_keeps_the_insert_after_it()
        Dim p As String = temp_file(".dxf")
        ' The file holds a BLOCKS section so the INSERT that follows the faulty ellipse has a
        ' block, SYM with one LINE, to refer to.
        Dim l As New List(Of String) From {"0", "SECTION", "2", "HEADER", "9", "$ACADVER", "1", "AC1015", "0", "ENDSEC",
            "0", "SECTION", "2", "TABLES", "0", "TABLE", "2", "LAYER",
            "0", "LAYER", "100", "AcDbSymbolTableRecord", "100", "AcDbLayerTableRecord", "2", "TREES", "70", "0", "62", "3",
            "0", "ENDTAB", "0", "ENDSEC", "0", "SECTION", "2", "BLOCKS",
            "0", "BLOCK", "100", "AcDbEntity", "8", "TREES", "100", "AcDbBlockBegin", "2", "SYM", "70", "0", "10", "0", "20", "0", "30", "0"}
        l.AddRange(ent("LINE", "TREES", "AcDbLine", "10", "0", "20", "0", "30", "0", "11", "4", "21", "0", "31", "0"))
        l.AddRange({"0", "ENDBLK", "100", "AcDbEntity", "8", "TREES", "100", "AcDbBlockEnd", "0", "ENDSEC", "0", "SECTION", "2", "ENTITIES"})
        ' No ratio (40).
        l.AddRange(ent("ELLIPSE", "TREES", "AcDbEllipse", "10", "5", "20", "5", "30", "0", "11", "3", "21", "0", "31", "0", "41", "0", "42", "6.283185307179586"))
        ' The ellipse before this has no code 40, and the expected two codes show the reader still
        ' reaches this INSERT after it instead of consuming it as part of the ellipse.
        l.AddRange(ent("INSERT", "TREES", "AcDbBlockReference", "2", "SYM", "10", "20", "20", "20", "30", "0"))
        l.AddRange({"0", "ENDSEC", "0", "EOF"})
        File.WriteAllLines(p, l)
        load_map(p)
        Assert.Equal("5,20", String.Join(",", Enumerable.Range(0, lipoo_total).Select(Function(i) lipkode(i))))
    End Sub

    <Fact>
    Public Sub A_refused_r12_dxf_is_left_free()
        Dim p As String = temp_file(".dxf")
        ' The version AC1009 is one the loader turns away, so the file needs nothing after its
        ' header.
        File.WriteAllLines(p, {"0", "SECTION", "2", "HEADER", "9", "$ACADVER", "1", "AC1009", "0", "ENDSEC", "0", "EOF"})
        ' Starts True so the assertion below proves the loader really returned False.
        Dim ok As Boolean = True
        Dim u As New UiDriver()
        u.Run(Sub() ok = CBool(call_private(New dxf_form(), "load_dxf_filee", p)))
        Assert.False(ok)
        ' FileShare.None makes the open throw if any handle on the file is still open, so this
        ' empty Using block fails the test when the refused load leaves the file locked.
        Using s As New FileStream(p, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        End Using
    End Sub

    <Fact>
    Public Sub Mtext_with_two_single_percent_signs_keeps_its_text()
        Dim p As String = temp_file(".dxf")
        ' The MTEXT string holds two lone % signs; the expected text drops both and keeps every
        ' other character, so the two need not pair up as a control sequence that swallows the
        ' text between them.
        write_dxf(p, ent("MTEXT", "NAMES", "AcDbMText", "10", "0", "20", "0", "30", "0", "40", "1", "41", "10", "71", "1", "1", "50% of 20% done"))
        load_map(p)
        Assert.Equal({"50 of 20 done"}, lipod_texti.Take(lipoo_text_total))
    End Sub

    ''' <summary>
    ''' Appends one field at index fields_count, with both its name and its grid title set to nam;
    ''' callers reset fields_count to 0 first, so their first field lands at index 0.
    ''' </summary>
    Private Shared Sub add_field(nam As String, typ As Short)
        chk_field_array(5, False, fields_count)
        preset_blank_fields(fields_count)
        fields_name(fields_count) = nam
        fields_gridtitle(fields_count) = nam
        fields_typea(fields_count) = typ
        fields_count += 1
    End Sub

    ''' <summary>
    ''' Gives each test its own work folder with an Active subfolder, and points system_work_path at
    ''' it, which is where the export form's filter file is read and saved.
    ''' </summary>
    Private Shared Function new_work_path() As String
        Dim p As String = Path.Combine(Path.GetTempPath(), "h7_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(p, "Active"))
        system_work_path = p
        Return p
    End Function

    <Fact>
    Public Sub Text_export_keeps_a_new_separator_and_an_added_option_in_the_filter_file()
        Dim wp As String = new_work_path()
        ' The filter file holds one filter, "trees", with one column taken from the field "name".
        File.WriteAllText(wp & "\Active\text_export_filters.axr", "@trees~#9~1name~Q~" & nl)
        ' All ten command slots, indices 0 to 9, are filled, so the form finds text in each of
        ' them.
        For k As Integer = 0 To 9
            export_command_list(k) = "command " & k
        Next
        fields_count = 0
        add_field("name", 101)
        ' The form is driven on the driver's thread, which answers the save prompt on closing.
        Dim u As New UiDriver() With {.Answer = Function(t) DialogResult.Yes}
        u.Run(Sub()
                  Dim et As New export_text()
                  et.Show()
                  et.sep_cb.SelectedIndex = et.sep_cb.Items.IndexOf(",")
                  ' Picking the comma rewrites the separator entry in export_data(0) at once,
                  ' before anything is saved.
                  Assert.Equal("@trees~#44~1name~Q~", export_data(0))

                  et.ttb.SelectedIndex = 0
                  et.add_but.PerformClick()
                  et.edit_dpec_cb.SelectedIndex = 3      ' Insert Text
                  et.edit_spec_text_tb.Text = "!"
                  et.Button13.PerformClick()
                  ' The Insert Text option with "!" is stored straight after the column it belongs
                  ' to and before the filter's closing "Q" entry.
                  Assert.Equal("@trees~#44~1name~y!~ze~Q~", export_data(0))
                  et.Close()
              End Sub)
        ' Closing with Yes answered writes the edited filter back to the file; Trim drops the
        ' ending nl.
        Assert.Equal("@trees~#44~1name~y!~ze~Q~", File.ReadAllText(wp & "\Active\text_export_filters.axr").Trim())
    End Sub

    ' Opens the text export form on a filter file of the given filters, with the one field "name",
    ' runs job on it and closes it, answering Yes to save the changes.
    Private Shared Sub with_export_form(filters As String, job As Action(Of export_text))
        ' Each call writes a new work folder through new_work_path, so a test's filter file never
        ' carries another test's edits.
        File.WriteAllText(new_work_path() & "\Active\text_export_filters.axr", filters & nl)
        For k As Integer = 0 To 9
            export_command_list(k) = "command " & k
        Next
        fields_count = 0
        add_field("name", 101)
        Dim u As New UiDriver() With {.Answer = Function(t) DialogResult.Yes}
        u.Run(Sub()
                  Dim et As New export_text()
                  et.Show()
                  job(et)
                  et.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub Text_export_saves_a_column_added_on_its_own()
        ' The filter starts with no columns; the first entry of stb is the one field, "name",
        ' which Button1 adds as a column.
        with_export_form("@trees~#9~", Sub(et)
                                           et.stb.SelectedIndex = 0
                                           et.Button1.PerformClick()
                                       End Sub)
        Assert.Equal("@trees~#9~1name~Q~", File.ReadAllText(system_work_path & "\Active\text_export_filters.axr").Trim())
    End Sub

    <Fact>
    Public Sub Text_export_option_of_a_field_and_text_keeps_its_text()
        with_export_form("@trees~#9~1name~Q~", Sub(et)
                                                  et.ttb.SelectedIndex = 0
                                                  et.add_but.PerformClick()
                                                  et.edit_dpec_cb.SelectedIndex = 5      ' Field with Text at End
                                                  et.edit_spec_field_cb.Text = "name"
                                                  et.edit_spec_text_tb.Text = " m"
                                                  et.Button13.PerformClick()
                                              End Sub)
        ' The field option is stored as the field name after an x entry, the text after a y entry
        ' and a closing z entry, here zg.
        Assert.Equal("@trees~#9~1name~xname~y m~zg~Q~", export_data(0))
    End Sub

    <Fact>
    Public Sub Text_export_add_option_before_a_column_is_chosen_does_nothing()
        ' No column is selected in ttb, so the add and apply clicks must leave the filter exactly
        ' as loaded.
        with_export_form("@trees~#9~1name~Q~", Sub(et)
                                                  et.add_but.PerformClick()
                                                  et.edit_dpec_cb.SelectedIndex = 3      ' Insert Text
                                                  et.edit_spec_text_tb.Text = "!"
                                                  et.Button13.PerformClick()
                                              End Sub)
        Assert.Equal("@trees~#9~1name~Q~", export_data(0))
    End Sub

    <Fact>
    Public Sub Text_export_run_leaves_the_options_of_the_selected_column_to_edit()
        Dim made As String = ""
        ' The first column carries two Insert Text options, "<" then "!", and the second carries
        ' ">".
        with_export_form("@trees~#9~1name~y<~ze~y!~ze~Q~1name~y>~ze~Q~", Sub(et)
                                                                           ' An export reads the tree fields the program ensures.
                                                                           Call New Form1().ensure_file_mandatory_correctorr()
                                                                           ' One record only, so the export gives one line.
                                                                           data_count = 1 : data = {"name#Oak~"}
                                                                           et.ttb.SelectedIndex = 0
                                                                           ' The record's name is Oak, so the first column
                                                                           ' gives "Oak<!" with its options applied in order
                                                                           ' and the second "Oak>", the two separated by the
                                                                           ' filter's tab.
                                                                           made = CStr(call_private(et, "makeit"))
                                                                           et.spec_lb.SelectedIndex = 0
                                                                           ' After the run, deleting entry 0 of spec_lb must
                                                                           ' remove the first column's "<" option, which shows
                                                                           ' the list still belongs to the column chosen in
                                                                           ' ttb.
                                                                           et.del_but.PerformClick()
                                                                       End Sub)
        Assert.Equal("Oak<!" & vbTab & "Oak>" & nl, made)
        Assert.Equal("@trees~#9~1name~y!~ze~Q~1name~y>~ze~Q~", export_data(0))
    End Sub

    <Fact>
    Public Sub Field_settings_import_from_a_database_takes_its_field_template()
        Dim p As String = temp_file(".asd")
        ' Each field block gives A with the grid width, B the grid title, C the field name and D
        ' the type code, and ends with "~"; the records follow after ":database data".
        File.WriteAllLines(p, {"ASdbt_421_01", "res", "res", "",
            "A90", "BTree Height m", "Cheight", "D106", "~",
            "A120", "BCommon Name", "Cname", "D101", "~",
            "", ":database data", "2-1", "--------------", "", "#height#12~name#Oak~"})
        ' "height" already exists before the import, so its title and width must be replaced by
        ' the file's, while "name" comes only from the file.
        fields_count = 0
        add_field("height", 106)
        Dim f As New Form1()
        ' The first argument, 39S, is passed as the Short the method takes.
        Assert.True(CBool(call_private(f, "load_databasexx", 39S, p)))
        Dim h As Integer = get_field_index_from_name("height")
        Assert.Equal("Tree Height m", fields_gridtitle(h))
        Assert.Equal(90, fields_grid_width(h))
        Assert.Equal("Common Name", fields_gridtitle(get_field_index_from_name("name")))
    End Sub

    <Fact>
    Public Sub Sort_numerically_orders_the_records_and_leaves_the_window_unlocked_on_its_error_exit()
        fields_count = 0
        data_count = 3
        ' The array has four slots for three records, so it is larger than data_count.
        data = New String(3) {}
        data(0) = "height#5~" : data(1) = "height#3~" : data(2) = "height#9~"
        Dim f As Form1 = Nothing
        Dim u As New UiDriver() With {.Answer = Function(t) DialogResult.Yes}
        u.Run(Sub()
                  f = New Form1()
                  f.ensure_file_mandatory_correctorr()
                  ' The numeric sort by height must give 3, 5, 9.
                  f.sort_order("height")
              End Sub)
        Assert.Equal({"height#3~", "height#5~", "height#9~"}, data.Take(3).ToArray())

        ' A record that reads as the copy check's marker stops the sort with an error.
        data_count = 1
        data(0) = "i3gz83jfV7HHH"
        ' The same window is reused, so its panel states show what the error path leaves behind.
        u.Run(Sub() f.sort_order("height"))
        Assert.Contains(u.Messages, Function(m) m.EndsWith(": error"))
        ' Both panels must be enabled after the error exit, so anything the sort disables while it
        ' runs has to be enabled again on that path as well.
        Assert.True(f.main_pana.Enabled)
        Assert.True(f.header_pana.Enabled)
    End Sub

    <Fact>
    Public Sub Analyzer_pixel_count_gives_the_painted_shadow_area()
        ' A 64 by 10 bitmap and its Graphics are stored in the module fields the analyzer counts
        ' from.
        P_bit = New Bitmap(64, 10)
        P_gra = Graphics.FromImage(P_bit)
        ' The area is cleared first, so only the rectangle painted next can be counted.
        clear_an_P_area()
        P_gra.FillRectangle(Brushes.White, 0, 0, 10, 5)
        LOCKBIT_make_lookup_table()
        ' The white rectangle is 10 by 5 pixels, which gives 50.
        Assert.Equal(50, countup_Pixy())
    End Sub

    <Fact>
    Public Sub The_21st_table_of_a_scan_without_samples_is_refused()
        Dim p As String = temp_file(".ssf")
        ' Three header lines, then the scan's entries, among them Z0.
        File.WriteAllLines(p, {"h1", "h2", "h3", "A5", "Z0", "D5", "E5"})
        ' The loader's -1 result is how the refusal shows.
        Assert.Equal(-1S, CShort(call_private(New ana_form(), "load_calc_shadd_filee", "", p)))
    End Sub

End Class
