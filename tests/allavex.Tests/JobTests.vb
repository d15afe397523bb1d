Imports System.IO
Imports System.Reflection
Imports allavex
Imports Xunit

' The jobs of the map form, the imports, CAD export, the analyzer, the location and settings
' dialogs and the list's menus, each run through the program's own handlers on files made here.
' Module state is shared, so each test sets what it reads.
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' Public members are included too, so call_private and fld here reach public and private
    ''' members alike.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ' The main window a test used belongs to that test's threads: the next test gets a new one,
    ' made as the start makes it.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The My.MyProject.Forms property is non-public and static, so reflection is the only way
        ' to reach the collection behind the Form1 default instance.
        Dim forms = GetType(Form1).Assembly.GetType("My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' Writing the backing field directly, rather than through the property, drops the instance
        ' without disposing it; the next access to Form1 then builds a new window on the next
        ' test's thread.
        forms.GetType().GetField("m_Form1", Flags).SetValue(forms, Nothing)
        ' Put back to True after every test, so the next test starts from that value.
        ignore_dsp_map_edit_list = True
    End Sub

    Private Shared Function call_private(o As Object, name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, Flags).Invoke(o, args)
    End Function

    ' The program's own main window, the default instance its other forms call as Form1.
    Private Shared Function main_form() As Form1
        ' Reading the Form1 property of My.Forms creates the default instance when none exists, so
        ' after Dispose cleared it this returns a new window.
        Dim forms = GetType(Form1).Assembly.GetType("My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Return DirectCast(forms.GetType().GetProperty("Form1", Flags).GetValue(forms), Form1)
    End Function

    Private Shared Function fld(o As Object, name As String) As Object
        Return o.GetType().GetField(name, Flags).GetValue(o)
    End Function

    Private Shared Function temp_file(ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "h8_" & Guid.NewGuid().ToString("N") & ext)
    End Function

    ' A work space as the first start leaves it, with the demonstration file loaded in the main window.
    Private Shared Function demo_site() As Form1
        ' The window is never shown here, so its Load event does not run; the lines below set by
        ' hand what Load would set.
        work_space()
        Dim f As Form1 = main_form()
        ' What the main window's Load sets before its setup.
        install_date = f.kate_to_str(DateTime.Now)
        LOCKBIT_make_lookup_table()
        set_system_opa_defaults() : set_ana_default_kolars_and_range() : set_system_col_defaults()
        set_layer_name_defaults() : set_layer_col_defaults()
        ' Month names come from the invariant culture, so the result does not depend on the
        ' machine's language. Day counts come from 2019, a year that is not a leap year, so
        ' February gets 28.
        For m As Integer = 0 To 11
            months(m) = Globalization.CultureInfo.InvariantCulture.DateTimeFormat.GetMonthName(m + 1)
            months_dc(m) = CByte(DateTime.DaysInMonth(2019, m + 1))
        Next
        f.setITup()
        changez_database = False            ' a new start has nothing unsaved
        ' Loads the demonstration file, which holds four records, as the assertion below checks.
        f.process_io_screen(30)
        Assert.Equal(4, data_count)
        Return f
    End Function

    Private Shared Sub work_space()
        ' beside_host copies the shipped support folders next to the test host, where the program
        ' looks for them.
        beside_host()
        ' A new folder for each call keeps one test's files away from another's.
        system_work_path = Path.Combine(Path.GetTempPath(), "h8_" & Guid.NewGuid().ToString("N"))
        ' Scans are written here; the analyzer test builds the expected scan path from this value.
        current_dump_folder_pathh = system_work_path & "\Active\Scans"
        For Each d In {"Demo_Files", "System", "Active", "Active\Scans", "CAD_Export"}
            Directory.CreateDirectory(system_work_path & "\" & d)
        Next
        For Each fnam In {"base_dxf.axr", "system_fields.sjt", "help_file.axr"}
            File.Copy(shipped("SYSFILES", fnam), system_work_path & "\System\" & fnam)
        Next
        ' The location lists go into Active, where the location dialog reads and edits them.
        For Each fnam In {"arbshad_loc_uk.txt", "arbshad_loc_na.txt", "arbshad_loc_eu.txt"}
            File.Copy(shipped("SYSFILES", fnam), system_work_path & "\Active\" & fnam)
        Next
        Dim demf As String = system_work_path & "\Demo_Files\ArbShad_Demo_Database.asd"
        File.Copy(shipped("RSCFILES", "ArbShad_Demo_Database.asd"), demf)
        ' The process environment variable XDG_CONFIG_HOME is pointed at the work folder, so
        ' anything in the process that reads that variable finds this test's folder.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", system_work_path)
    End Sub

    ' Runs a dialog of the program as its caller opens it, on the thread that make runs on, with
    ' job on it once it shows.
    Private Shared Function with_dialog(Of T As Form)(make As Func(Of T), job As Action(Of T), Optional answer As DialogResult = DialogResult.Yes) As List(Of String)
        ' Every prompt is answered with the same result, passed by the caller.
        Dim ui As New UiDriver With {.Answer = Function(m) answer}
        ' Returning False lets the driver keep waiting when another form shows; the dialog of type
        ' T gets the job and is then closed, which ends its ShowDialog.
        ui.OnForm = Function(f)
                        If TypeOf f IsNot T Then Return False
                        job(DirectCast(f, T))
                        f.Close()
                        Return True
                    End Function
        ' make runs inside the driver's Run, so the dialog and any module state make sets belong
        ' to the driver's thread.
        ui.Run(Sub() make().ShowDialog(), 120)
        Return ui.Messages
    End Function

#Region " CAD export "
    <Fact>
    Public Sub Cad_export_builds_the_script_and_a_dxf_that_the_map_form_reads()
        ' demo_site runs inside make, so the main window is made on the same thread as the dialog.
        Dim msgs = with_dialog(Function()
                                   demo_site()
                                   Return New cad_export()
                               End Function,
                               Sub(c)
                                   click(c.Button10) : click(c.bs_but)
                                   click(c.Button2) : click(c.Button11)
                               End Sub)
        Dim scr As String = get_default_autocad_script_path(), dxf As String = get_default_autocad_dxf_path()
        ' Two identical completion messages are expected, one for each of the two builds the
        ' clicks start.
        Assert.Equal({"allavex: Build Completed.", "allavex: Build Completed."}, msgs)
        Dim lines = File.ReadAllLines(scr)
        ' The script's first line must be "model".
        Assert.Equal("model", lines(0))
        Assert.Contains("-layer", lines)
        Dim d As New dxf_form()
        ' Reading the exported DXF back through the map form's own loader checks that the export
        ' is a file the program can read.
        Dim ok = CBool(call_private(d, "load_dxf_filee", dxf))
        Assert.True(ok)
        Assert.True(lipoo_total > 10)
        ' With categories used, a tree layer name is the layer name in capitals followed by "_A".
        Assert.Contains(nlayers.Take(total_nlayers), Function(n) n = Clayer_layername(1).ToUpper() & "_A")
    End Sub

    <Fact>
    Public Sub Cad_export_script_plines_take_one_width_answer_and_structure_shadows_keep_their_layer()
        ' The flag is shared module state, so Finally puts it back even when the dialog fails, and
        ' later tests start without structure shadows.
        Try
            with_dialog(Function()
                            demo_site()
                            show_structure_shadow_line = True
                            Return New cad_export()
                        End Function,
                        Sub(c)
                            c.mult_cat_cb.Checked = True
                            click(c.Button10) : click(c.bs_but)
                        End Sub)
        Finally
            show_structure_shadow_line = False
        End Try
        Dim lines = File.ReadAllLines(get_default_autocad_script_path())
        ' The indices of every line that starts a pline command.
        Dim plines = Enumerable.Range(0, lines.Length).Where(Function(k) lines(k) = "pline").ToList()
        ' The first is the structure shadow, on the layer set last before it, not a tree's category layer.
        Dim set_at = Enumerable.Range(0, plines(0)).Last(Function(k) lines(k) = "-layer" And lines(k + 1) = "set")
        Assert.Equal(Clayer_layername(15), lines(set_at + 2))
        ' Each takes its first point, then "w 0 0" once, then its other points.
        For Each k In plines
            Assert.Equal("w", lines(k + 2))
            ' From the first point up to the closing "c", exactly one "w" may appear. A pline
            ' without a "c" would make TakeWhile run on into later plines and count their widths
            ' too.
            Assert.Equal(1, lines.Skip(k + 1).TakeWhile(Function(l) l <> "c").Count(Function(l) l = "w"))
        Next
    End Sub

    <Fact>
    Public Sub Cad_export_dxf_gives_target_and_structure_layers_no_category_and_tree_labels_the_tree_text_height()
        ' The two text sizes are shared state, so Finally puts both back to 1.
        Try
            with_dialog(Function()
                            demo_site()
                            size_tree_textt = 2 : size_target_text = 5
                            Return New cad_export()
                        End Function,
                        Sub(c)
                            c.mult_cat_cb.Checked = True : c.use_mtext_cb.Checked = True
                            click(c.Button2) : click(c.Button11)
                        End Sub)
        Finally
            size_tree_textt = 1 : size_target_text = 1
        End Try
        ' Lines are trimmed because DXF writers may pad group codes with spaces.
        Dim p = File.ReadAllLines(get_default_autocad_dxf_path()).Select(Function(l) l.Trim()).ToArray()
        ' Even indices are the group codes, odd ones their values, which holds only because the
        ' file starts on a code line.
        Dim codes = Enumerable.Range(0, p.Length \ 2).Select(Function(j) 2 * j).ToList()
        ' The value of the first group of code c in the entity whose type is at line k.
        Dim group = Function(k As Integer, c As String) p(codes.First(Function(j) j > k And p(j) = c) + 1)
        Dim lays = codes.Where(Function(j) p(j) = "8").Select(Function(j) p(j + 1)).Distinct().ToList()
        ' Layers 2, 3 and 11 to 15 are the ones that must not get a category suffix.
        Dim own = {2, 3, 11, 12, 13, 14, 15}.Select(Function(n) Clayer_layername(n)).ToList()
        Assert.Contains(Clayer_layername(15), lays)
        ' No used layer may be one of those names followed by "_", the form category layers take.
        Assert.DoesNotContain(lays, Function(l) own.Any(Function(o) l.StartsWith(o & "_")))
        ' Only MTEXT on layers starting with the tree text layer's name is checked, and its height
        ' must be the tree text size, 2, scaled by the map units, not the target size of 5.
        Dim heights = codes.Where(Function(j) p(j) = "0" AndAlso p(j + 1) = "MTEXT" AndAlso group(j + 1, "8").StartsWith(Clayer_layername(6))).
            Select(Function(j) group(j + 1, "40")).ToList()
        Assert.NotEmpty(heights)
        ' The height must match the text CStr gives for the product.
        Assert.All(heights, Sub(h) Assert.Equal(CStr(2 * map_units_factor), h))
    End Sub

    <Fact>
    Public Sub Cad_export_dxf_on_one_layer_with_category_colours_and_no_categories_writes_no_false_colour()
        ' ci stays -1 until the field is found, so Finally restores the field only when make
        ' reached that point.
        Dim ci As Integer = -1, keep As String = ""
        Try
            with_dialog(Function()
                            demo_site()
                            ci = get_field_index_from_name(name_cat) : keep = fields_controldata1(ci)
                            ' The category field's first control data is emptied, so the file has
                            ' no categories to colour.
                            fields_controldata1(ci) = ""
                            use_cat_trueLine_cols = True
                            Return New cad_export()
                        End Function,
                        Sub(c)
                            c.sing_cat_cb.Checked = True
                            c.layname_tb.Text = "ALL"
                            click(c.Button2) : click(c.Button11)
                        End Sub)
        Finally
            ' Every setting this export can change is put back, since later tests read the same
            ' module state.
            CAD_install_layerz = -2 : CAD_use_mcat = True : lay_sing_text = "" : use_cat_trueLine_cols = False
            If ci >= 0 Then fields_controldata1(ci) = keep
        End Try
        Dim p = File.ReadAllLines(get_default_autocad_dxf_path())
        Assert.Contains("ALL", p)
        ' No line may be the text "False", which is what a Boolean written into a colour field
        ' would show.
        Assert.DoesNotContain("False", p)
    End Sub
#End Region

#Region " imports "
    ' An AxciScape file of two trees whose name, height and note columns have names of its own.
    Private Shared Function axd_file() As String
        Dim p As String = temp_file(".axd")
        ' Three field blocks: a tree name column, a height column and a note column, each with its
        ' own file name.
        File.WriteAllLines(p, {"AXdbt_901_01", "res", "res", "",
            "A80", "BTree", "Ctname", "D101", "~",
            "A60", "BHt", "Chgt", "D106", "~",
            "A60", "BNote", "Cnote", "D101", "~",
            "", ":database data", "2-1", "gPlace that stays", "--------------",
            "#SVX#1000x2000y0z~tname#Oak~hgt#12~note#old~",
            "#SVX#3000x2000y0z~tname#Ash~hgt#9~"})
        Return p
    End Function

    <Fact>
    Public Sub AxciScape_import_renames_the_chosen_columns_and_sets_the_upper_crown()
        Dim p As String = axd_file()
        Dim kept As String = ""
        Dim msgs = with_dialog(Function()
                                   demo_site()
                                   ' The place name is read after the demonstration file is loaded
                                   ' and before the import, to prove the import leaves it alone.
                                   kept = placee
                                   Return New import_axciscape With {.axciscape_filename = p}
                               End Function,
                               Sub(ia)
                                   ' The file's columns are mapped onto the program's name and
                                   ' height fields; the note column is left unmapped.
                                   ia.ia_name_cb.Text = "tname"
                                   ia.ia_hgt_cb.Text = "hgt"
                                   click(ia.Button1)
                               End Sub)
        ' The import replaces the demonstration records, so only the file's two remain.
        Assert.Equal(2, data_count)
        unpack_data_linea(data(0))
        Assert.Equal("Oak", get_raw_name_data("name", False))
        Assert.Equal("12", get_raw_name_data("height", False))
        ' The upper crown percentage comes from the dialog's default, not from the file.
        Assert.Equal("80", get_raw_name_data("uc_percent", False))
        ' The unmapped note column must not bring its value in.
        Assert.Equal("", get_raw_name_data("note", False))
        Assert.Equal("1000x2000y0z", unpack_svr_xyz)
        Assert.Equal(kept, placee)
        ' The filter file saved in System keeps the chosen column names for the next import.
        Assert.Contains("AQ7viAtname,Chgt,", File.ReadAllText(system_work_path & "\System\axci_import_filters.asr"))
    End Sub

    ' The import dialog on axd_file over the demonstration file, with job on it once it shows.
    ' Returns the records held before it.
    Private Shared Function import_axd_on_demo(job As Action(Of import_axciscape, String)) As String()
        Dim p As String = axd_file()
        Dim held() As String = Nothing
        with_dialog(Function()
                        demo_site()
                        ' Taken inside make, after the demonstration file is loaded and before the
                        ' dialog opens, so it is the state the import starts from.
                        held = data.Take(data_count).ToArray()
                        Return New import_axciscape With {.axciscape_filename = p}
                    End Function,
                    Sub(ia) job(ia, p))
        Return held
    End Function

    <Fact>
    Public Sub AxciScape_import_added_to_the_database_keeps_its_records_area_point_and_structure()
        Dim held() As String = import_axd_on_demo(Sub(ia, p)
                                                      ia.ia_name_cb.Text = "tname"
                                                      ia.ia_hgt_cb.Text = "hgt"
                                                      ia.add_edb_cb.Checked = True
                                                      click(ia.Button1)
                                                  End Sub)
        ' The four demonstration records plus the file's two.
        Assert.Equal(6, data_count)
        ' Adding keeps the existing records first and unchanged, so the imported ones start at
        ' index 4.
        Assert.Equal(held, data.Take(4).ToArray())
        ' The demonstration file's one area, one point and one structure are still there.
        Assert.Equal("1,1,1", areas_countt & "," & pt_count & "," & houses_count)
        unpack_data_linea(data(4))
        Assert.Equal("Oak", get_raw_name_data("name", False))
        Assert.Equal("12", get_raw_name_data("height", False))
        Assert.Equal("80", get_raw_name_data("uc_percent", False))
    End Sub

    <Fact>
    Public Sub AxciScape_import_of_a_file_gone_since_the_dialog_opened_leaves_the_records_as_they_were()
        Dim held() As String = import_axd_on_demo(Sub(ia, p)
                                                      ' The file is deleted only after the dialog has
                                                      ' opened on it, so the import must cope with it
                                                      ' being gone.
                                                      File.Delete(p)
                                                      click(ia.Button1)
                                                  End Sub)
        Assert.Equal(held, data.Take(data_count).ToArray())
    End Sub

    <Fact>
    Public Sub AxciScape_import_restores_an_unchecked_upper_crown_default()
        Dim p As String = axd_file()
        Dim checked As Boolean = True
        with_dialog(Function()
                        demo_site()
                        ' The saved filter holds the column choices and an upper crown value of
                        ' 80.
                        File.WriteAllText(system_work_path & "\System\axci_import_filters.asr", "AQ7viAtname,Chgt,P80," & nl)
                        Return New import_axciscape With {.axciscape_filename = p}
                    End Function,
                    Sub(ia) checked = ia.ucp_defa_cb.Checked)
        ' The dialog must open with the default-value box unchecked, as the saved filter left it.
        Assert.False(checked)
    End Sub
    ' The pair of old AllaVexow files shipped with the older program's sources.
    Private Shared Function old_demo(<Runtime.CompilerServices.CallerFilePath> Optional here As String = "") As String
        ' The two demonstration files are copied into a new temp folder, found from this source
        ' file's path through CallerFilePath, so the shipped copies are never written to.
        Dim d As String = Path.Combine(Path.GetTempPath(), "h8_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        For Each ext In {".atf", ".asr"}
            File.Copy(Path.Combine(Path.GetDirectoryName(here), "..", "..", "src", "shadow_2005", "demo", "demo" & ext), Path.Combine(d, "demo" & ext))
        Next
        Return Path.Combine(d, "demo.atf")
    End Function

    <Fact>
    Public Sub Old_allavexow_import_takes_every_tree_area_and_point_and_the_plan()
        Dim f As Form1 = demo_site()
        ' A result of 0 marks a successful load.
        Assert.Equal(0, CInt(f.load_original_allavexow_file(old_demo())))
        Assert.Equal(2, data_count)
        unpack_data_linea(data(0))
        Assert.Equal("19", get_raw_name_data("height", False))
        Assert.Equal("6", get_raw_name_data("north_canopy", False))
        ' The first tree sits at the origin and the second at (-5000, 5000).
        Assert.Equal("0x0y0z", unpack_svr_xyz)
        unpack_data_linea(data(1))
        Assert.Equal("-5000x5000y0z", unpack_svr_xyz)
        Assert.Equal(1, areas_countt)
        Assert.Equal("New Area", areas_namea(0))
        Assert.Equal(1, pt_count)
        Assert.Equal("New Point", pt_namea(0))
        Assert.Equal(0, houses_count)
        Assert.True(map_bitmap_status)
        ' The plan image is loaded with an x scale of 50.
        Assert.Equal(50.0, map_bitmap_scale_x)
    End Sub

    <Fact>
    Public Sub ArborCAD_import_replaces_the_trees_with_the_survey_at_85_percent_upper_crown()
        Dim f As Form1 = Nothing
        Dim p As String = temp_file(".axc")
        ' A comma-separated survey with a header line and two trees.
        File.WriteAllLines(p, {"Tag,Name,Height,North_Canopy,X,Y", "7,Beech,15,4,12.5,3", "8,Yew,6,2,20,4"})
        Dim ui As New UiDriver()
        ui.Run(Sub()
                   f = demo_site()
                   ' The open dialog is answered before the loader runs, since the loader shows it
                   ' and waits.
                   answer_files(f.ofd, p)
                   call_private(f, "load_arbfilea")
               End Sub)
        Assert.Equal(2, data_count)
        unpack_data_linea(data(1))
        Assert.Equal("Yew", get_raw_name_data(name_name, False))
        Assert.Equal("85", get_raw_name_data(name_ucp, False))
        ' The second tree at (20, 4) is stored as 20000x4000y0z, each coordinate times 1000.
        Assert.Equal("20000x4000y0z", unpack_svr_xyz)
        ' The demonstration file's areas, points and structures are cleared along with its trees.
        Assert.Equal(0, areas_countt + pt_count + houses_count)
        ' The database path is emptied, so the loaded survey is not tied to the demonstration
        ' file.
        Assert.Equal("", database_path)
    End Sub

#End Region

    ' Runs job on the first form of type T of this thread that shows, from within its own modal loop.
    Private Shared Sub on_show(Of T As Form)(job As Action(Of T))
        ' A forms Timer raises Tick on the thread that pumps its messages, so the job runs inside
        ' the modal loop of whatever dialog is open on this thread.
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                ' Only a visible form of type T made on this thread counts.
                                Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso Not x.InvokeRequired)
                                If f Is Nothing Then Exit Sub
                                ' Stopped before the job runs, so the job runs once even if it
                                ' opens more modal loops that keep pumping ticks.
                                tm.Stop()
                                job(f)
                            End Sub
        tm.Start()
    End Sub

#Region " analyzer "
    <Fact>
    Public Sub Analyzer_scan_writes_its_file_draws_the_chart_and_exports_image_and_21st_table()
        ' The exported image is read back below through Bitmap, whatever the file's extension.
        Dim png As String = temp_file(".bmp")
        Dim table As String = "", title As String = "", scan As String = ""
        ' From the program's start, in a work space holding the demonstration file, which the
        ' start dialog loads.
        work_space()
        ' The entry point runs the real start-up, so the start dialog and the main window show on
        ' their own.
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.OnForm = Function(w)
                        ' The start dialog opens over the main window as it loads.
                        Dim io = Application.OpenForms.OfType(Of start_io)().FirstOrDefault(Function(g) g.Visible AndAlso Not g.InvokeRequired)
                        ' The start dialog is answered here with the button that loads the
                        ' demonstration file; returning False keeps the driver waiting for the
                        ' main window.
                        If io IsNot Nothing Then click(io.Button2) : Return False
                        ' The main window may show before its records are loaded, so the job waits
                        ' until data_count is above zero.
                        If TypeOf w IsNot Form1 OrElse data_count = 0 Then Return False
                        Dim f = CType(w, Form1)
                        click(f.Button44)
                        Assert.True(ANAZA.Visible)
                        ' Set up before the click, because the click opens the new scan dialog
                        ' modally and does not return until it closes.
                        on_show(Of new_scan)(Sub(ns)
                                                 ns.scan_name_tb.Text = "h8"
                                                 ns.sr_60_rb.Checked = True
                                                 ns.targ_clb.SetItemChecked(0, True)
                                                 click(ns.ss_but)
                                             End Sub)
                        click(ANAZA.scan_but)
                        ' The scan is saved under the scan name and "Garden" in the dump folder
                        ' set by work_space.
                        scan = Path.Combine(current_dump_folder_pathh, "h8_Garden.ssf")
                        on_show(Of scan_setts)(Sub(ss)
                                                   ss.ana_tit_tb.Text = "Garden shade"
                                                   click(ss.ss_but)
                                               End Sub)
                        click(ANAZA.setts_but)
                        title = shadow.ana_grid_title1
                        ' The save dialog is answered before the menu item that opens it.
                        answer_files(ANAZA.sfd, png)
                        click(ANAZA.ToolStripMenuItem14)
                        click(ANAZA.ExportOverlapFor21stMonthToClipboardToolStripMenuItem)
                        ' The 21st-table export puts its table on the clipboard, where it is read
                        ' back as text.
                        table = Clipboard.GetText()
                        ' Closing shows the main window again.
                        ANAZA.Close()
                        Assert.True(f.Visible)
                        f.Close()
                        ' Disposing the analyzer here and putting a new one into ANAZA below lets
                        ' later tests find an analyzer that was never shown.
                        ANAZA.Dispose()
                        Return True
                    End Function
        ui.RunEntryPoint(GetType(Form1).Assembly, 120)
        ANAZA = New ana_form()
        Assert.True(File.Exists(scan))
        Assert.Equal("Garden shade", title)
        Using b As New Bitmap(png)
            Assert.True(b.Width > 100)
        End Using
        ' The row for June, split on tabs.
        Dim june = table.Split({nl}, StringSplitOptions.None).First(Function(l) l.StartsWith("June" & vbTab)).Split(vbTab(0))
        ' The fourth value of each "X5,20," line in the scan file.
        Dim lines = File.ReadAllLines(scan).Where(Function(l) l.StartsWith("X5,20,")).Select(Function(l) CInt(l.Split(","c)(3)))
        ' Column 1 of June must equal the count of values from 1 to 25, followed by ":00"; six
        ' such values would read "6:00".
        Assert.Equal(lines.Count(Function(v) v > 0 And v <= 25) & ":00", june(1))
        Assert.Equal(lines.Count(Function(v) v > 75) & ":00", june(4))
        Assert.True(lines.Any(Function(v) v > 0))
        ' The analyzer has closed, so it no longer counts as live.
        Assert.False(ANAZA_LIVE)
    End Sub

    <Fact>
    Public Sub New_scan_feedback_follows_a_check_set_on_the_selected_target()
        Dim ready As String = "", cleared As String = ""
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   demo_site()
                   Dim ns As New new_scan()
                   ns.Show()
                   ns.scan_name_tb.Text = "k1"
                   ' The target is selected before it is checked, so the check itself changes no
                   ' selection.
                   ns.targ_clb.SelectedIndex = 0
                   ' As the space bar checks the focused target: no change of selection.
                   ns.targ_clb.SetItemChecked(0, True)
                   ' DoEvents handles the pending messages, so the feedback text is updated before
                   ' it is read.
                   Application.DoEvents()
                   ready = ns.er_tb.Text
                   ns.targ_clb.SetItemChecked(0, False)
                   Application.DoEvents()
                   cleared = ns.er_tb.Text
                   ns.Close()
               End Sub)
        Assert.Contains("READY TO SCAN", ready)
        Assert.Contains("No target points have been selected.", cleared)
    End Sub
#End Region

#Region " location "
    <Fact>
    Public Sub Location_picks_adds_and_deletes_places_and_sets_the_site_year_and_summer_time()
        Dim f As Form1 = Nothing
        Dim loc As String = ""
        ' Filled inside the dialog and asserted only after it closes.
        Dim picked As String = "", added As Boolean, deleted As Boolean
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   f = demo_site()
                   loc = system_work_path & "\Active\arbshad_loc_uk.txt"
                   ' Set up before the dialog opens, since do_latlong_form shows it modally.
                   on_show(Of set_lat_long)(
                       Sub(ll)
                           ll.loc_lb.SelectedItem = "Belfast"
                           picked = ll.city_tb.Text & "," & ll.latdecbox.Text & "," & ll.longdecbox.Text
                           ' Only the city and latitude change, so the added line keeps Belfast's
                           ' longitude.
                           ll.city_tb.Text = "Testville" : ll.latdecbox.Text = "12.5"
                           click(ll.Button4)
                           ' The saved line is the city, the latitude as typed and the longitude
                           ' kept from Belfast.
                           added = File.ReadAllLines(loc).Contains("Testville,12.5,-5.933333")
                           click(ll.sd_butt)
                           ' The delete button must remove the added place from the file again.
                           deleted = Not File.ReadAllText(loc).Contains("Testville")
                           ll.year_sel.Value = 2021
                           ll.clb.SelectedIndex = 2
                           ' OK after the delete must still take the city and latitude from the
                           ' text boxes.
                           click(ll.Button1)
                       End Sub)
                   call_private(f, "do_latlong_form")
               End Sub)
        Assert.Equal("Belfast,54.58333,-5.933333", picked)
        Assert.True(added)
        Assert.True(deleted)
        Assert.Equal("Testville", placee)
        ' The latitude is stored in radians; converted back it must give 12.5 to three places.
        Assert.Equal(12.5, lat_in_rad * 180 / Math.PI, 3)
        Assert.Equal(2021S, cyeara)
        Assert.Equal(2, CInt(def_zonee))
        ' US summer time 2021: from Sunday 4 April to Sunday 31 October, zero-based days.
        Assert.Equal(3, CInt(bst_start))
        Assert.Equal(30, CInt(bst_end))
        ' A new location counts as an unsaved change to the database.
        Assert.True(changez_database)
    End Sub
#End Region

#Region " settings "
    <Fact>
    Public Sub Map_settings_set_a_layer_name_and_cad_colour_units_and_trace_hours()
        Dim f As Form1 = Nothing
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   f = demo_site()
                   ' All three dialogs are watched at once: each job's click opens the next dialog
                   ' modally, and the other timers keep ticking inside that inner loop, so the
                   ' watchers can be set up in any order.
                   on_show(Of cci_selector)(Sub(c)
                                                c.cci_tb.Text = "3"
                                                click(c.okbut)
                                            End Sub)
                   on_show(Of set_col_laya)(Sub(l)
                                                l.col_name_tb.Text = "My_shadow_line"
                                                ' Opens the colour picker answered above with colour
                                                ' 3.
                                                click(l.sck_lab)
                                                click(l.Button1)
                                            End Sub)
                   on_show(Of user_mapsett)(Sub(m)
                                                ' Opens the layer dialog answered above.
                                                click(m.tsl_col_lab)
                                                m.mu1m_rb.Checked = True
                                                m.ts_st_combo.Text = "7 am" : m.ts_et_combo.Text = "6 pm"
                                                click(m.Button1)
                                            End Sub)
                   click(f.ms_but)
               End Sub)
        Assert.Equal("My_shadow_line", Clayer_layername(1))
        Assert.Equal(3S, Clayer_cciii(1))
        ' The colour is stored as the ARGB integer, in text form, of the program's colour for CAD
        ' colour 3.
        Assert.Equal(Color.FromArgb(get_col_from_cad(3)).ToArgb().ToString(), CStr(Clayer_systcoll(1)))
        Assert.Equal(1, CInt(map_units_factor))
        ' "7 am" gives hour 7 and "6 pm" hour 18.
        Assert.Equal(7, CInt(trace_start_hourr))
        Assert.Equal(18, CInt(trace_end_hour))
    End Sub
    ' Answers each box of type T of this thread that shows, in turn, with the next text in its text box and OK.
    Private Shared Sub answer_boxes(Of T As Form)(box As Func(Of T, TextBox), ok As Func(Of T, Button), ParamArray texts() As String)
        ' The queue gives each box the next text in turn.
        Dim q As New Queue(Of String)(texts)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                ' A form already being answered carries a Tag, so a tick during
                                ' the nested click, which pumps messages, does not answer it
                                ' again.
                                Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso x.Tag Is Nothing AndAlso Not x.InvokeRequired)
                                If f Is Nothing Then Exit Sub
                                f.Tag = "answered"
                                box(f).Text = q.Dequeue()
                                click(ok(f))
                                ' Cleared after the click, so a box shown again later counts as a
                                ' new one.
                                f.Tag = Nothing
                                ' Stops once every text has been used; if fewer boxes show than
                                ' texts were given, the timer keeps running.
                                If q.Count = 0 Then tm.Stop()
                            End Sub
        tm.Start()
    End Sub

    <Fact>
    Public Sub Field_settings_set_limits_the_name_list_types_and_categories()
        Dim f As Form1 = Nothing
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   f = demo_site()
                   ' The two number boxes are answered 2 and then 4, in the order the clicks open
                   ' them.
                   answer_boxes(Of axon)(Function(a) a.numbox, Function(a) a.okbut, "2", "4")
                   on_show(Of edit_combo_form)(Sub(ec)
                                                   click(ec.Button1)
                                                   click(ec.okbut)
                                               End Sub)
                   on_show(Of cci_selector)(Sub(c)
                                                c.cci_tb.Text = "1"
                                                click(c.okbut)
                                            End Sub)
                   on_show(Of field_options)(Sub(fo)
                                                 ' The clicks open the number, list and text boxes
                                                 ' answered above, in the order their answers were
                                                 ' given.
                                                 click(fo.ec_hgt_LL) : click(fo.ec_uhgt_LL)
                                                 click(fo.ec_can_na)
                                                 click(fo.Button10) : click(fo.type_lab)
                                                 click(fo.Button7) : click(fo.cat_lab) : click(fo.cci_lab)
                                                 fo.nsg_cb.Checked = True
                                                 click(fo.Button1)
                                             End Sub)
                   ' "Rowan", "Z" and "Q" go to the name list, the type list and the category
                   ' list, in the order the clicks ask.
                   answer_boxes(Of edit_string_form)(Function(es) es.es_tb, Function(es) es.okbut, "Rowan", "Z", "Q")
                   click(f.ModifyTemplateFieldsToolStripMenuItem)
               End Sub)
        ' The first number answered, 2, becomes the height field's lower limit.
        Assert.Equal(2, CInt(fields_min_limitt(get_field_index_from_name("height"))))
        Assert.EndsWith("Rowan~", fields_controldata1(get_field_index_from_name("name")))
        Assert.EndsWith("Z~", fields_controldata1(get_field_index_from_name("type")))
        Dim cat As Integer = get_field_index_from_name("category")
        Assert.EndsWith("Q~", fields_controldata1(cat))
        ' The new category's colour, red, is kept in the second control data of the category
        ' field.
        Assert.EndsWith(Color.Red.ToArgb() & "~", fields_controldata22(cat))
        Assert.EndsWith("1~", fields_controldata33(cat))
        Assert.EndsWith("1~", fields_controldata4(cat))
        Assert.True(changez_field_settings)
    End Sub

    <Fact>
    Public Sub Field_settings_close_with_OK_on_the_demonstration_file_as_shipped()
        Dim still_open As Boolean = True
        ' OK is given to any prompt, so a prompt would not hold up the test.
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.OK}
        ui.Run(Sub()
                   Dim f As Form1 = demo_site()
                   on_show(Of field_options)(Sub(fo)
                                                 click(fo.Button1)
                                                 ' Read straight after the click: the dialog should
                                                 ' already be closed.
                                                 still_open = fo.Visible
                                                 ' Closed here if still open, so the test fails on
                                                 ' its assertion and does not hang.
                                                 If still_open Then fo.Close()
                                             End Sub)
                   click(f.ModifyTemplateFieldsToolStripMenuItem)
               End Sub)
        Assert.False(still_open)
        ' No prompt about correcting errors may come up for the data as shipped.
        Assert.DoesNotContain(ui.Messages, Function(m) m.Contains("Correct Errors"))
    End Sub

    <Fact>
    Public Sub Field_settings_a_category_added_to_an_empty_list_can_be_renamed()
        Dim rep As New List(Of String)
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   Dim f As Form1 = demo_site()
                   on_show(Of field_options)(Sub(fo)
                                                 click(fo.Button8)
                                                 ' Adds a category to the list the previous click
                                                 ' left empty.
                                                 click(fo.Button7)
                                                 ' The label shows "?" for the new entry before it is
                                                 ' renamed.
                                                 rep.Add(fo.cat_lab.Text)
                                                 click(fo.cat_lab)
                                                 ' After renaming through the text box answered "Q",
                                                 ' the list holds only Q.
                                                 rep.Add(String.Join(",", fo.cat_lb.Items.Cast(Of Object)()))
                                                 fo.Close()
                                             End Sub)
                   answer_boxes(Of edit_string_form)(Function(es) es.es_tb, Function(es) es.okbut, "Q")
                   click(f.ModifyTemplateFieldsToolStripMenuItem)
               End Sub)
        Assert.Equal({"?", "Q"}, rep)
    End Sub
#End Region

#Region " the list's menus "
    ''' <summary>
    ''' Unpacks into shared state, so unpack_svr_xyz and the other unpacked values afterwards refer
    ''' to this record.
    ''' </summary>
    Private Shared Function field_of(rec As Integer, nam As String) As String
        unpack_data_linea(data(rec))
        Return get_raw_name_data(nam, False)
    End Function

    <Fact>
    Public Sub Column_menu_replaces_cases_renumbers_computes_copies_enters_sorts_and_erases()
        Dim f As Form1 = Nothing, entered As String() = Nothing
        ' Sets the private selected column, which the column menu items act on.
        Dim col = Sub(nam As String) f.GetType().GetField("selected_grid_column", Flags).SetValue(f, get_field_index_from_name(nam))
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   f = demo_site()
                   col("name")
                   on_show(Of mod_clm_findrep)(Sub(fr)
                                                   ' Replaces Oak with Holm oak, which the upper case
                                                   ' conversion then turns into HOLM OAK.
                                                   fr.find_tb.Text = "Oak" : fr.rep_tb.Text = "Holm oak"
                                                   click(fr.Button7)
                                               End Sub)
                   click(f.ModifyColumnContentsToolStripMenuItem1)
                   click(f.ConvertToUpperCaseToolStripMenuItem)
                   col("tag")
                   on_show(Of mod_clm_renumber)(Sub(rn)
                                                    ' Renumbering starts at 10 with a step of 5, in the
                                                    ' record order before the sort: Oak 10, Ash 15,
                                                    ' Birch 20, Hawthorn 25.
                                                    rn.st_val_tb.Text = "10" : rn.inc_val_tb.Text = "5"
                                                    click(rn.Button7)
                                                End Sub)
                   click(f.ToolStripMenuItem13)
                   col("height")
                   ' The first text, 2, answers the multiply prompt; the second, X, answers the
                   ' enter-text prompt further on.
                   answer_boxes(Of edit_string_form)(Function(es) es.es_tb, Function(es) es.okbut, "2", "X")
                   click(f.MultiplyAllValuesByNumberToolStripMenuItem1)
                   on_show(Of mod_clm_copy)(Sub(cc)
                                                cc.fc_cb.Text = "ultimate_height"
                                                click(cc.Button7)
                                            End Sub)
                   ' The heights are copied after doubling, so ultimate_height takes the doubled
                   ' values.
                   click(f.CopyColumnToColumnToolStripMenuItem)
                   ' Sorting by the selected height reverses the four records, so the tags read
                   ' 25, 20, 15, 10.
                   click(f.SortToolStripMenuItem)
                   col("category")
                   click(f.EnterTextToColumnToolStripMenuItem)
                   ' Read before the erase, so both the entered and the erased states are checked.
                   entered = {0, 1, 2, 3}.Select(Function(i) field_of(i, "category")).ToArray()
                   click(f.EraseColumnContentsToolStripMenuItem1)
               End Sub)
        ' Sorted by the doubled heights 12, 16, 22, 28: Hawthorn, Birch, Ash, Oak.
        Assert.Equal({"12", "16", "22", "28"}, {0, 1, 2, 3}.Select(Function(i) field_of(i, "height")))
        Assert.Equal({"12", "16", "22", "28"}, {0, 1, 2, 3}.Select(Function(i) field_of(i, "ultimate_height")))
        Assert.Equal({"HAWTHORN", "BIRCH", "ASH", "HOLM OAK"}, {0, 1, 2, 3}.Select(Function(i) field_of(i, "name")))
        Assert.Equal({"25", "20", "15", "10"}, {0, 1, 2, 3}.Select(Function(i) field_of(i, "tag")))
        Assert.Equal({"X", "X", "X", "X"}, entered)
        Assert.Equal({"", "", "", ""}, {0, 1, 2, 3}.Select(Function(i) field_of(i, "category")))
        Assert.True(changez_database)
    End Sub

    <Fact>
    Public Sub Row_menu_copies_pastes_above_the_last_row_without_losing_it_cuts_marks_and_disables()
        Dim f As Form1 = Nothing
        Dim last As String = "", pasted As String = ""
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   f = demo_site()
                   ' Kept to prove the last record moves down unchanged when a row is pasted above
                   ' it.
                   last = data(3)
                   current_index = 3
                   click(f.CopyToolStripMenuItem)
                   click(f.PasteAboveToolStripMenuItem1)
                   ' The pasted copy is the last row, Hawthorn, and has no position.
                   pasted = data_count & "|" & (data(4) = last) & "|" & field_of(3, "name") & "|" & unpack_svr_xyz
                   current_index = 0
                   ' Cuts the first row, Oak.
                   click(f.CutToolStripMenuItem)
                   current_index = 3
                   ' Pasting below the last row puts Oak at the end: Ash, Birch, Hawthorn,
                   ' Hawthorn, Oak.
                   click(f.PasteBelowToolStripMenuItem1)
                   setup_display_arrayz()
                   ' Marking shows as SVK#t in every record.
                   click(f.MarkAllToolStripMenuItem)
                   current_index = 0
                   ' Disabling the first row puts SVD#t~ at its start and touches no other row.
                   click(f.DisableToolStripMenuItem)
               End Sub)
        Assert.Equal("5|True|Hawthorn|", pasted)
        Assert.Equal({"Ash", "Birch", "Hawthorn", "Hawthorn", "Oak"}, {0, 1, 2, 3, 4}.Select(Function(i) field_of(i, "name")))
        Assert.True(Enumerable.Range(0, 5).All(Function(i) data(i).Contains("SVK#t")))
        Assert.StartsWith("SVD#t~", data(0))
        Assert.DoesNotContain("SVD#", data(1))
    End Sub

    <Fact>
    Public Sub Copy_button_appends_the_selected_row_without_its_position()
        Dim before As String = ""
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   Dim f As Form1 = demo_site()
                   current_index = 1
                   unpack_data_linea(data(1))
                   ' The position must be non-empty, so the empty position of the copy below
                   ' proves the copy drops it.
                   before = unpack_svr_xyz
                   click(f.Button35)
               End Sub)
        Assert.NotEqual("", before)
        Assert.Equal(5, data_count)
        Assert.Equal(field_of(1, "name"), field_of(4, "name"))
        ' The copy's mtypa is 0 and its position is empty.
        Assert.Equal("0|", unpack_svr_mtypa & "|" & unpack_svr_xyz)
    End Sub

    <Fact>
    Public Sub Row_menu_replace_by_several_copied_rows_lists_every_row()
        Dim f As Form1 = Nothing
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   f = demo_site()
                   ' Selects rows 0 and 1, so the copy holds two rows.
                   list_select_stat = True : list_select_start = 0 : list_select_end = 1
                   click(f.CopyToolStripMenuItem)
                   list_select_stat = False
                   current_index = 3
                   ' Replacing the last row by two copied rows gives 4 - 1 + 2 = 5 records.
                   click(f.ReplaceToolStripMenuItem)
                   setup_display_arrayz()             ' as the map's next drawing does
               End Sub)
        Assert.Equal(5, data_count)
        Assert.Equal(5, f.cb_mode.Items.Count)
        ' The fifth list entry is the second copied row, Ash.
        Assert.EndsWith("Ash", f.cb_mode.Items(4).ToString())
    End Sub
    <Fact>
    Public Sub Notes_keep_two_lines_in_one_stored_line_and_colour_the_note_button()
        Dim f As Form1 = Nothing
        ' The notes state is shared, so it is cleared before the test.
        notes_user_notes = "" : notes_user_dispp = False : changez_database = False
        Dim shown As String = ""
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   f = demo_site()
                   on_show(Of notes)(Sub(n)
                                         n.notes_tb.Text = "Old oak" & vbCrLf & "TPO 12"
                                         n.notes_cb.Checked = True
                                         click(n.Button1)
                                     End Sub)
                   ' The first click saves the two-line note; the second opens the notes again and
                   ' reads them back.
                   click(f.note_but)
                   on_show(Of notes)(Sub(n)
                                         shown = n.notes_tb.Text
                                         click(n.Button8)
                                     End Sub)
                   click(f.note_but)
               End Sub)
        ' The line break is stored as "^", so the note stays one line.
        Assert.Equal("Old oak^TPO 12", notes_user_notes)
        Assert.True(notes_user_dispp)
        Assert.True(changez_database)
        Assert.Equal(Color.DarkOrange, f.note_but.ForeColor)
        ' When shown again, "^" turns back into nl.
        Assert.Equal("Old oak" & nl & "TPO 12", shown)
    End Sub

    <Fact>
    Public Sub Notes_saved_unchanged_stay_unchanged_and_blank_notes_are_emptied()
        Dim f As Form1 = Nothing, unchanged As Boolean
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   f = demo_site()
                   ' demo_site clears the change flag, so any change after this comes from the
                   ' save below.
                   notes_user_notes = "Old oak^TPO 12"
                   on_show(Of notes)(Sub(n) click(n.Button1))
                   click(f.note_but)
                   ' Saving the same text must not mark the database changed.
                   unchanged = Not changez_database
                   on_show(Of notes)(Sub(n)
                                         ' Text of only line breaks and a tab counts as empty.
                                         n.notes_tb.Text = vbCrLf & vbTab & vbCrLf
                                         click(n.Button1)
                                     End Sub)
                   click(f.note_but)
               End Sub)
        Assert.True(unchanged)
        Assert.Equal("", notes_user_notes)
        Assert.NotEqual(Color.DarkOrange, f.note_but.ForeColor)
    End Sub

#End Region

#Region " the map's image and animation "
    <Fact>
    Public Sub A_minimized_animation_still_stops_on_its_stop_button()
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   Dim f As Form1 = demo_site()
                   ' The animation is run with the window minimized.
                   f.WindowState = FormWindowState.Minimized
                   f.iv_combo.SelectedIndex = 7            ' 15 mins
                   ' After half a second the timer presses the stop button while the play loop is
                   ' running.
                   Dim tm As New Timer With {.Interval = 500}
                   AddHandler tm.Tick, Sub()
                                           tm.Stop()
                                           click(f.Button30)
                                       End Sub
                   tm.Start()
                   ' Play returns only once the stop button has been handled.
                   click(f.Button18)
                   ' cmin is put back to the time the demonstration file set, since the animation
                   ' moved it.
                   cmin = 720                              ' the time the demonstration file set
               End Sub, 30)
    End Sub

    <Fact>
    Public Sub Reset_image_scale_after_the_image_is_removed_changes_nothing()
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.Run(Sub()
                   Dim f As Form1 = demo_site()
                   click(f.RemoveImageToolStripMenuItem)
                   ' Resetting the scale with no image must not bring the image back.
                   click(f.ToolStripMenuItem32)
               End Sub)
        Assert.False(map_bitmap_status)
    End Sub

    <Fact>
    Public Sub Scaling_the_image_by_a_distance_keeps_its_rotation_centre_and_marks_the_change()
        Dim ui As New UiDriver With {.Answer = Function(t) DialogResult.Yes}
        ui.OnForm = Function(w)
                        ' The scale prompt is found by its title; the distance 5 is typed into its
                        ' first text box and confirmed with its accept button.
                        If w.Text <> "Image Scale" Then Return False
                        w.Controls.OfType(Of TextBox)().First().Text = "5"
                        DirectCast(w.AcceptButton, Button).PerformClick()
                        Return True
                    End Function
        ui.Run(Sub()
                   Dim f As Form1 = demo_site()
                   ' A 200 x 100 pixel image at scale 1, offset (100, -50) from its rotation centre.
                   map_bitmap = New Bitmap(200, 100) : map_bitmap_status = True : map_bitmap_rotate = 0
                   map_bitmap_scale_x = 1 : map_bitmap_scale_y = 1
                   ' The image sits at (100, -50) from a rotation centre at (0, 0).
                   map_bitmap_rot_x = 0 : map_bitmap_rot_y = 0 : map_bitmap_x = 100 : map_bitmap_y = -50
                   click(f.ToolStripMenuItem28)
                   ' Two clicks 100 pixels apart give the distance the prompt then sets to 5.
                   mouse(f.mpb, "Up", 0, 0) : mouse(f.mpb, "Up", 100, 0)
               End Sub)
        Assert.NotEqual(1.0, map_bitmap_scale_x)
        ' The offset divided by the new scale stays 100, so with a scale s the image x becomes 100
        ' × s; the image keeps its place relative to the rotation centre.
        Assert.Equal(100, (map_bitmap_x - map_bitmap_rot_x) / map_bitmap_scale_x, 6)
        Assert.Equal(-50, (map_bitmap_y - map_bitmap_rot_y) / map_bitmap_scale_y, 6)
        Assert.True(changez_database)
    End Sub
#End Region

#Region " map form "
    ' One entity: its type and layer, then its subclass markers and code/value pairs.
    Private Shared Function ent(typ As String, lay As String, ParamArray pairs() As String) As String()
        ' Every entity gets the same handle and layer header; callers pass their subclass markers
        ' in the pairs.
        Return {"0", typ, "5", "1F", "100", "AcDbEntity", "8", lay}.Concat(pairs).ToArray()
    End Function

    ' An R2000 drawing as CAD programs write it: HEADER, TABLES (layers), BLOCKS and ENTITIES.
    Friend Shared Sub write_full_dxf(p As String)
        ' The header also carries $INSUNITS and $EXTMIN, and the layer table declares layer 0
        ' beside WALLS and NOTES.
        Dim l As New List(Of String) From {"0", "SECTION", "2", "HEADER", "9", "$ACADVER", "1", "AC1015",
            "9", "$INSUNITS", "70", "6", "9", "$EXTMIN", "10", "0", "20", "0", "30", "0", "0", "ENDSEC",
            "0", "SECTION", "2", "TABLES", "0", "TABLE", "2", "LAYER", "70", "3"}
        For Each lay In {"0", "WALLS", "NOTES"}
            l.AddRange({"0", "LAYER", "5", "10", "100", "AcDbSymbolTableRecord", "100", "AcDbLayerTableRecord", "2", lay, "70", "0", "62", "5", "6", "CONTINUOUS"})
        Next
        ' The TREESYM block holds a circle of radius 1.5, a line and an ATTDEF, all on layer 0.
        l.AddRange({"0", "ENDTAB", "0", "ENDSEC", "0", "SECTION", "2", "BLOCKS",
            "0", "BLOCK", "5", "20", "100", "AcDbEntity", "8", "0", "100", "AcDbBlockBegin", "2", "TREESYM", "70", "2", "10", "0", "20", "0", "30", "0", "3", "TREESYM", "1", "",
            "0", "CIRCLE", "5", "21", "100", "AcDbEntity", "8", "0", "100", "AcDbCircle", "10", "0", "20", "0", "30", "0", "40", "1.5",
            "0", "LINE", "5", "22", "100", "AcDbEntity", "8", "0", "100", "AcDbLine", "10", "-1", "20", "0", "30", "0", "11", "1", "21", "0", "31", "0",
            "0", "ATTDEF", "5", "23", "100", "AcDbEntity", "8", "0", "100", "AcDbText", "10", "0", "20", "2", "30", "0", "40", "0.5", "1", "", "100", "AcDbAttributeDefinition", "3", "TAG?", "2", "TAG", "70", "0",
            "0", "ENDBLK", "5", "24", "100", "AcDbEntity", "8", "0", "100", "AcDbBlockEnd",
            "0", "ENDSEC", "0", "SECTION", "2", "ENTITIES"})
        ' The POLYLINE is followed by three VERTEX entities and a SEQEND, and the INSERT by an
        ' ATTRIB and a SEQEND, as the older polyline and attribute forms need.
        Dim ents As String()() = {
            ent("LINE", "WALLS", "100", "AcDbLine", "10", "0", "20", "0", "30", "0", "11", "40", "21", "0", "31", "0"),
            ent("CIRCLE", "WALLS", "100", "AcDbCircle", "10", "10", "20", "12", "30", "0", "40", "3.5"),
            ent("ARC", "WALLS", "100", "AcDbCircle", "10", "20", "20", "5", "30", "0", "40", "4", "100", "AcDbArc", "50", "30", "51", "120"),
            ent("LWPOLYLINE", "WALLS", "100", "AcDbPolyline", "90", "4", "70", "1", "43", "0", "10", "1", "20", "1", "10", "9", "20", "1", "10", "9", "20", "8", "10", "1", "20", "8"),
            ent("POLYLINE", "WALLS", "100", "AcDb2dPolyline", "66", "1", "10", "0", "20", "0", "30", "0", "70", "0"),
            ent("VERTEX", "WALLS", "100", "AcDbVertex", "100", "AcDb2dVertex", "10", "30", "20", "0", "30", "0"),
            ent("VERTEX", "WALLS", "100", "AcDbVertex", "100", "AcDb2dVertex", "10", "35", "20", "4", "30", "0"),
            ent("VERTEX", "WALLS", "100", "AcDbVertex", "100", "AcDb2dVertex", "10", "39", "20", "0", "30", "0"),
            ent("SEQEND", "WALLS"),
            ent("SPLINE", "WALLS", "100", "AcDbSpline", "210", "0", "220", "0", "230", "1", "70", "8", "71", "3", "72", "8", "73", "4", "74", "0",
                "40", "0", "40", "0", "40", "0", "40", "0", "40", "1", "40", "1", "40", "1", "40", "1",
                "10", "0", "20", "10", "30", "0", "10", "3", "20", "14", "30", "0", "10", "7", "20", "14", "30", "0", "10", "10", "20", "10", "30", "0"),
            ent("ELLIPSE", "WALLS", "100", "AcDbEllipse", "10", "25", "20", "25", "30", "0", "11", "5", "21", "0", "31", "0", "210", "0", "220", "0", "230", "1", "40", "0.5", "41", "0", "42", "6.283185307179586"),
            ent("SOLID", "WALLS", "100", "AcDbTrace", "10", "2", "20", "2", "30", "0", "11", "6", "21", "2", "31", "0", "12", "2", "22", "6", "32", "0", "13", "6", "23", "6", "33", "0"),
            ent("3DFACE", "WALLS", "100", "AcDbFace", "10", "12", "20", "20", "30", "0", "11", "16", "21", "20", "31", "0", "12", "16", "22", "24", "32", "0", "13", "12", "23", "24", "33", "0"),
            ent("TEXT", "NOTES", "100", "AcDbText", "10", "12", "20", "3", "30", "0", "40", "1", "1", "Oak 12", "100", "AcDbText"),
            ent("MTEXT", "NOTES", "100", "AcDbMText", "10", "14", "20", "30", "30", "0", "40", "1", "41", "10", "71", "1", "1", "Two\Plines"),
            ent("POINT", "WALLS", "100", "AcDbPoint", "10", "15", "20", "25", "30", "0"),
            ent("HATCH", "WALLS", "100", "AcDbHatch", "10", "0", "20", "0", "30", "0", "210", "0", "220", "0", "230", "1", "2", "SOLID", "70", "1", "71", "0", "91", "1",
                "92", "2", "72", "0", "73", "1", "93", "3", "10", "30", "20", "30", "10", "34", "20", "30", "10", "32", "20", "33", "97", "0", "75", "0", "76", "1", "98", "0"),
            ent("LEADER", "NOTES", "100", "AcDbLeader", "3", "Standard", "71", "1", "72", "0", "73", "3", "74", "0", "75", "0", "40", "0", "41", "0", "76", "2", "10", "40", "20", "40", "30", "0", "10", "44", "20", "44", "30", "0"),
            ent("INSERT", "NOTES", "100", "AcDbBlockReference", "66", "1", "2", "TREESYM", "10", "50", "20", "50", "30", "0"),
            ent("ATTRIB", "NOTES", "100", "AcDbText", "10", "50", "20", "52", "30", "0", "40", "0.5", "1", "T7", "100", "AcDbAttribute", "2", "TAG", "70", "0"),
            ent("SEQEND", "NOTES")}
        For Each e In ents
            l.AddRange(e)
        Next
        ' An OBJECTS section follows ENTITIES, so the reader has to pass over a section it does
        ' not use.
        l.AddRange({"0", "ENDSEC", "0", "SECTION", "2", "OBJECTS", "0", "DICTIONARY", "5", "C", "0", "ENDSEC", "0", "EOF"})
        File.WriteAllLines(p, l)
    End Sub

    ' Answers the file dialogs as they open, in order, with the file typed in and Open or Save
    ' pressed, as a user would.
    Private Shared Function answer_files(ParamArray steps() As Object) As Timer
        ' Steps alternate a file dialog and the file name to give it.
        Dim q As New Queue(Of Object)(steps)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               If q.Count = 0 Then t.Stop() : Exit Sub
                               ' Peek keeps the step queued until that dialog is actually showing.
                               Dim dlg As FileDialog = DirectCast(q.Peek(), FileDialog)
                               ' The dialog's window is read from a private field named form;
                               ' while it is unset or hidden, the tick does nothing.
                               Dim f = DirectCast(GetType(FileDialog).GetField("form", Flags).GetValue(dlg), Form)
                               If f Is Nothing OrElse Not f.Visible Then Exit Sub
                               q.Dequeue()
                               Dim fil As String = CStr(q.Dequeue())
                               ' The name is typed into the dialog's file name box and its open or
                               ' save button is pressed, as a user would.
                               DirectCast(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(dlg), ComboBox).Text = fil
                               DirectCast(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(dlg), Button).PerformClick()
                           End Sub
        t.Start()
        ' Returned so a caller can stop it; it also stops itself at the first tick after the queue
        ' empties.
        Return t
    End Function

    Private Shared Sub click(c As Object)
        ' Invokes the object's protected OnClick, so any control or menu item with that method
        ' raises Click as a user's click would.
        c.GetType().GetMethod("OnClick", Flags).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Sub mouse(c As Control, what As String, x As Integer, y As Integer, Optional b As MouseButtons = MouseButtons.Left)
        ' OnMouseDown, OnMouseMove or OnMouseUp on the control, with one click and no wheel
        ' movement.
        GetType(Control).GetMethod("OnMouse" & what, Flags).Invoke(c, {New MouseEventArgs(b, 1, x, y, 0)})
    End Sub

    ' Runs the map form as Map settings' button opens it, and job on it once it shows.
    Private Shared Function with_map_form(job As Action(Of dxf_form), Optional answer As DialogResult = DialogResult.Yes) As List(Of String)
        Dim ui As New UiDriver With {.Answer = Function(t) answer}
        ui.OnForm = Function(f)
                        If TypeOf f IsNot dxf_form Then Return False
                        job(DirectCast(f, dxf_form))
                        f.Close()
                        Return True
                    End Function
        ' The map form is opened through the main window's own method, on the driver's thread.
        ui.Run(Sub() main_form().open_map_form(), 120)
        Return ui.Messages
    End Function

    ' The first stored entity of a kind on a layer, as its points.
    Private Shared Function first_ent(kode As Integer, lay As Integer) As Integer
        ' lipodixx gives the index in lipod_xy_stak where that entity's values start; First throws
        ' if no entity matches.
        Return lipodixx(Enumerable.Range(0, lipoo_total).First(Function(i) lipkode(i) = kode And liplayy(i) = lay))
    End Function

    <Fact>
    Public Sub Dxf_import_reads_every_entity_kind_and_explodes_blocks_onto_the_insert_layer()
        Dim p As String = temp_file(".dxf")
        write_full_dxf(p)
        Dim f As New dxf_form()
        Assert.True(CBool(call_private(f, "load_dxf_filee", p)))
        ' Lines: LINE, LEADER, the block's LINE and the 3DFACE's four edges; a SOLID is two
        ' triangles; POLYLINE, LWPOLYLINE and ELLIPSE are polylines.
        Assert.Equal("10,10,20,20,20,20,20,20,20,29,29,29,30,33,33,44,63,63,63,77",
                     String.Join(",", Enumerable.Range(0, lipoo_total).Select(Function(i) lipkode(i)).OrderBy(Function(k) k)))
        Assert.Equal({"Oak 12", "T7", "Two" & nl & "lines"}, lipod_texti.Take(lipoo_text_total).OrderBy(Function(t) t))
        ' Layer 0 is declared but ends up holding nothing, since the block's entities move to the
        ' insert's layer.
        Assert.Equal({"WALLS", "NOTES"}, nlayers.Take(total_nlayers))
        ' The block's circle lands at the insert point on the insert's layer, y turned downward.
        Dim c As Integer = first_ent(10, 1)
        ' The first stored value is the radius, 1.5; the next pair is the centre (50, 50) with y
        ' stored as -50.
        Assert.Equal({1.5, 50, -50}, {lipod_xy_stak(0, c), lipod_xy_stak(0, c + 1), lipod_xy_stak(1, c + 1)})
        ' The entity of code 29 with the highest start index.
        Dim el As Integer = Enumerable.Range(0, lipoo_total).Where(Function(i) lipkode(i) = 29).Select(Function(i) lipodixx(i)).Max()
        Assert.True(lipod_xy_stak(0, el) > 30)
        ' The next pair is (30, -25): the ellipse centre (25, 25) plus its major axis (5, 0), with
        ' y turned downward.
        Assert.Equal({30.0, -25.0}, {lipod_xy_stak(0, el + 1), lipod_xy_stak(1, el + 1)})
        ' The x span of 51.5 runs from 0 to 51.5, the right edge of the block's circle at x 50
        ' with radius 1.5.
        Assert.Equal(51.5, dxf_map_x2 - dxf_map_x1, 6)
        Assert.Equal(1, CInt(map_units_factor))
    End Sub

    <Fact>
    Public Sub Map_form_opens_a_dxf_saves_unloads_and_reopens_the_system_map_and_edits_it()
        Dim p As String = temp_file(".dxf")
        write_full_dxf(p)
        Dim axm As String = temp_file(".axm")
        Dim rep As New List(Of String)
        ' The main window already holds a map change that is not saved.
        changez_map = True
        Dim msgs = with_map_form(
            Sub(d)
                ' Opening a DXF first asks for the DXF, then for the system map file to save it
                ' to.
                answer_files(d.ofd, p, main_form().sfd, axm)
                click(d.Button6)
                ' 20 entities and 3 texts, the map file written and the change flag cleared by
                ' that save.
                rep.Add(lipoo_total & "/" & lipoo_text_total & "/" & File.Exists(axm) & "/" & changez_map)
                click(d.Button17)
                rep.Add(d.abox_tb.Text.Contains("Text: 3") & "/" & d.abox_tb.Text.Contains("Layers: 2 (2 visible)"))
                click(d.UnloadMapToolStripMenuItem)
                ' Unloading leaves no map and no entities.
                rep.Add(map_dxf_statas & "/" & lipoo_total)
                answer_files(main_form().ofd, axm)
                click(d.Button5)
                ' Reopening the saved map gives the same 20 entities and 3 texts, and 2 layers in
                ' the combo box.
                rep.Add(map_dxf_statas & "/" & lipoo_total & "/" & lipoo_text_total & "/" & d.laya_cb.Items.Count)
                ' zoom and pan
                Dim z As Double = pzoom_ratee
                click(d.Button20)
                rep.Add(CStr(pzoom_ratee < z))
                Dim vx As Double = pview_x
                ' Dragging 50 pixels to the right moves the view's x to a lower value.
                mouse(d.spb, "Down", 100, 100) : mouse(d.spb, "Move", 150, 100) : mouse(d.spb, "Up", 150, 100)
                rep.Add(CStr(pview_x < vx))
                click(d.Button22)
                ' layers off and on
                click(d.Button14)
                rep.Add(CStr(nlayers_stata.Take(total_nlayers).All(Function(v) Not v)))
                click(d.Button13)
                ' erase text
                click(d.Button10)
                ' Erasing text leaves no text and no entity of code 63.
                rep.Add(lipoo_text_total & "/" & Enumerable.Range(0, lipoo_total).Count(Function(k) lipkode(k) = 63))
                ' a box round the lower left part, then erase inside it
                click(d.db_but)
                Dim n As Integer = lipoo_total
                ' A world point becomes a screen point as half the screen plus (world - view) /
                ' zoom. The box runs from (-1, 1) to (22, -22) in stored coordinates, where y is
                ' already negative.
                Dim x0 As Integer = CInt(screen_width_halff + (-1 - pview_x) / pzoom_ratee), y0 As Integer = CInt(screen_height_halff + (1 - pview_y) / pzoom_ratee)
                Dim x1 As Integer = CInt(screen_width_halff + (22 - pview_x) / pzoom_ratee), y1 As Integer = CInt(screen_height_halff + (-22 - pview_y) / pzoom_ratee)
                mouse(d.spb, "Down", x0, y0) : mouse(d.spb, "Move", x1, y1) : mouse(d.spb, "Up", x1, y1)
                ' The erase-inside button is enabled only once a box is drawn.
                rep.Add(CStr(d.erase_is_but.Enabled))
                click(d.erase_is_but)
                rep.Add(CStr(lipoo_total < n))
            End Sub)
        Assert.Equal({"20/3/True/False", "True/True", "False/0", "True/20/3/2", "True", "True", "True", "0/0", "True", "True"}, rep)
        ' The map file starts with the program's map header.
        Assert.StartsWith("AXdmp_901_Z012", File.ReadAllText(axm))
        ' Leaving the form with the erased map unsaved tells the main window of the change.
        Assert.Contains(msgs, Function(m) m.Contains("changes to the System Map"))
        Assert.True(changez_map)
    End Sub

    <Fact>
    Public Sub Erase_outside_or_inside_a_box_round_the_whole_map_after_zooming_in_keeps_or_erases_all_of_it()
        Dim p As String = temp_file(".dxf")
        write_full_dxf(p)
        Dim rep As New List(Of String)
        with_map_form(Sub(d)
                          answer_files(d.ofd, p, main_form().sfd, temp_file(".axm"))
                          click(d.Button6)
                          ' Each button gets a fresh load: the map, the view and the box are set
                          ' up again before erasing.
                          For Each erase_but As Button In {d.erase_os_but, d.erase_is_but}
                              click(d.Button22) : click(d.Button21)
                              click(d.db_but)
                              ' The box runs from one pixel in from the top left to two pixels in
                              ' from the bottom right, so it covers the whole visible map.
                              mouse(d.spb, "Down", 1, 1) : mouse(d.spb, "Move", d.spb.Width - 2, d.spb.Height - 2) : mouse(d.spb, "Up", d.spb.Width - 2, d.spb.Height - 2)
                              ' Zooming in twice after drawing the box leaves part of the box off
                              ' screen.
                              click(d.Button20) : click(d.Button20)
                              Dim z As Double = pzoom_ratee
                              click(erase_but)
                              ' The zoom must not change; after erasing everything, an empty map
                              ' is reported as true whatever the zoom.
                              rep.Add(lipoo_total & "/" & (pzoom_ratee = z Or lipoo_total = 0))
                          Next
                      End Sub)
        ' Erasing outside keeps all 20 entities, erasing inside removes them all.
        Assert.Equal({"20/True", "0/True"}, rep)
    End Sub

    <Fact>
    Public Sub Discarding_a_changed_map_for_a_failed_open_or_an_unload_asks_once_each()
        Dim p As String = temp_file(".dxf"), bad As String = temp_file(".dxf")
        write_full_dxf(p)
        ' A file holding only EOF, which the loader cannot read as a map.
        File.WriteAllLines(bad, {"0", "EOF"})
        changez_map = False
        Dim msgs = with_map_form(Sub(d)
                                     answer_files(d.ofd, p, main_form().sfd, temp_file(".axm"))
                                     click(d.Button6)
                                     click(d.Button10)                       ' erase the text: a change
                                     answer_files(d.ofd, bad)
                                     click(d.Button6)                        ' asks, then the open fails
                                     answer_files(d.ofd, p, main_form().sfd, temp_file(".axm"))
                                     click(d.Button6)
                                     click(d.Button10)
                                     click(d.UnloadMapToolStripMenuItem)     ' asks
                                 End Sub)
        ' Neither the next open nor the closing asks again.
        Assert.Equal(2, msgs.Where(Function(m) m.Contains("changes to the System Map")).Count())
        Assert.False(changez_map)
    End Sub

    <Fact>
    Public Sub A_failed_map_load_keeps_the_dxf_save_name()
        Dim p As String = temp_file(".dxf"), junk As String = temp_file(".axm")
        write_full_dxf(p)
        File.WriteAllText(junk, "junk")
        Dim kept As String = ""
        with_map_form(Sub(d)
                          answer_files(d.ofd, p, main_form().sfd, temp_file(".axm"))
                          click(d.Button6)
                          answer_files(main_form().ofd, junk)
                          click(d.Button5)
                          ' The private path field still names the DXF after the map file failed
                          ' to load.
                          kept = CStr(fld(d, "loaded_dxf_pathh"))
                      End Sub)
        Assert.Equal(p, kept)
    End Sub
    ' A shape file set (.shp, .shx, .dbf) of the given type: polylines or polygons given as x,y
    ' lists, or points.
    Private Shared Sub write_shp(p As String, typ As Integer, ParamArray shapes()() As Double)
        ' Builds shape files in the published ESRI layout. A point record is its type and one x, y
        ' pair; a line or polygon record is its type, a bounding box, one part starting at point
        ' 0, then every x, y pair.
        Dim recs As New List(Of Byte())
        For Each sh In shapes
            Dim ms As New MemoryStream, w As New BinaryWriter(ms)
            w.Write(typ)
            If typ = 1 Then
                w.Write(sh(0)) : w.Write(sh(1))
            Else
                Dim xs = Enumerable.Range(0, sh.Length \ 2).Select(Function(k) sh(2 * k)), ys = Enumerable.Range(0, sh.Length \ 2).Select(Function(k) sh(2 * k + 1))
                w.Write(xs.Min()) : w.Write(ys.Min()) : w.Write(xs.Max()) : w.Write(ys.Max())
                w.Write(1) : w.Write(sh.Length \ 2) : w.Write(0)
                For Each v In sh : w.Write(v) : Next
            End If
            recs.Add(ms.ToArray())
        Next
        ' Header file codes and record lengths are stored big-endian, while the version, the types
        ' and the coordinates stay little-endian.
        Dim big = Function(v As Integer) BitConverter.GetBytes(Net.IPAddress.HostToNetworkOrder(v))
        For Each ext In {".shp", ".shx"}
            Dim ms As New MemoryStream, w As New BinaryWriter(ms)
            ' Lengths count 16-bit words: a 100-byte header, plus each record's content and 8-byte
            ' header in .shp, or 8 bytes per record in .shx.
            Dim len As Integer = 100 + If(ext = ".shp", recs.Sum(Function(r) r.Length + 8), recs.Count * 8)
            w.Write(big(9994)) : w.Write(New Byte(19) {}) : w.Write(big(len \ 2)) : w.Write(1000) : w.Write(typ)
            Dim all = shapes.SelectMany(Function(x) x).ToArray()
            ' The overall bounds take even positions as x and odd ones as y, which holds because
            ' every shape gives whole x, y pairs.
            Dim ax = all.Where(Function(v, k) k Mod 2 = 0), ay = all.Where(Function(v, k) k Mod 2 = 1)
            For Each v In {ax.Min(), ay.Min(), ax.Max(), ay.Max(), 0.0, 0.0, 0.0, 0.0} : w.Write(v) : Next
            ' Offsets count words from the start of .shp: the first record follows the 50-word
            ' header, and a point record of 20 bytes, 10 words, puts the next one at 50 + 4 + 10 =
            ' 64.
            Dim off As Integer = 50
            For r As Integer = 0 To recs.Count - 1
                If ext = ".shp" Then
                    w.Write(big(r + 1)) : w.Write(big(recs(r).Length \ 2)) : w.Write(recs(r))
                Else
                    w.Write(big(off)) : w.Write(big(recs(r).Length \ 2))
                End If
                off += 4 + recs(r).Length \ 2
            Next
            File.WriteAllBytes(Path.ChangeExtension(p, ext), ms.ToArray())
        Next
        Dim dbf As New List(Of Byte) From {3, 126, 1, 1}
        ' Header length 65 is the 32-byte header, one 32-byte field descriptor and the terminator;
        ' record length 11 is the deletion flag plus the field's 10 characters.
        dbf.AddRange(BitConverter.GetBytes(recs.Count)) : dbf.AddRange(BitConverter.GetBytes(CShort(65))) : dbf.AddRange(BitConverter.GetBytes(CShort(11)))
        dbf.AddRange(New Byte(19) {})
        ' A single numeric field, ID, 10 characters wide.
        dbf.AddRange(Text.Encoding.ASCII.GetBytes("ID" & New String(Chr(0), 9) & "N")) : dbf.AddRange(New Byte(3) {}) : dbf.Add(10) : dbf.AddRange(New Byte(14) {})
        dbf.Add(13)
        For r As Integer = 1 To recs.Count
            ' Each record is a blank deletion flag and its number padded to 10 characters.
            dbf.AddRange(Text.Encoding.ASCII.GetBytes(" " & r.ToString().PadLeft(10)))
        Next
        dbf.Add(26)
        File.WriteAllBytes(Path.ChangeExtension(p, ".dbf"), dbf.ToArray())
    End Sub

    <Fact>
    Public Sub Shape_files_open_and_merge_into_layers_named_after_them()
        Dim plots As String = temp_file(".shp"), wells As String = Path.Combine(Path.GetTempPath(), "Wells " & Guid.NewGuid().ToString("N").Substring(0, 6) & ".shp")
        ' A closed square of five points and a two-point line, written as one polygon file.
        write_shp(plots, 5, {1000, 1000, 1040, 1000, 1040, 1030, 1000, 1030, 1000, 1000}, {1050, 1000, 1060, 1010})
        ' The file name starts "Wells " with a space, to see how the layer name is formed from it.
        write_shp(wells, 1, {1010, 1010}, {1020, 1015})
        Dim rep As New List(Of String)
        with_map_form(Sub(d)
                          answer_files(d.ofd, plots)
                          click(d.LoadShapeFileshpToolStripMenuItem)
                          rep.Add(lipoo_total & "/" & total_nlayers & "/" & map_dxf_statas & "/" & Math.Round(dxf_map_x1) & "," & Math.Round(dxf_map_x2) & "," & Math.Round(dxf_map_y1) & "," & Math.Round(dxf_map_y2))
                          answer_files(d.ofd, wells)
                          click(d.ctxm_msf)
                          rep.Add(lipoo_total & "/" & String.Join(",", nlayers.Take(total_nlayers)) & "/" & Enumerable.Range(0, lipoo_total).Count(Function(k) lipkode(k) = 30 And liplayy(k) = 1))
                      End Sub)
        ' Five entities on one layer, x from 1000 to 1060 and y from -1030 to -1000, since y is
        ' stored negated.
        Assert.Equal("5/1/True/1000,1060,-1030,-1000", rep(0))
        ' The merged file adds two entities on a second layer, named after the file with its space
        ' turned into "_".
        Assert.Equal("7/" & Path.GetFileNameWithoutExtension(plots) & ",Wells_" & Path.GetFileNameWithoutExtension(wells).Substring(6) & "/2", rep(1))
    End Sub

    <Fact>
    Public Sub A_shape_file_over_the_entity_limit_is_thinned_along_the_whole_line()
        ' One polyline of 400,001 segments: one in two is kept.
        Dim p As String = temp_file(".shp")
        ' 400,002 points make one line of 400,001 segments along the x axis.
        Dim n As Integer = 400002
        Dim pts(2 * n - 1) As Double
        For k As Integer = 0 To n - 1
            pts(2 * k) = k
        Next
        write_shp(p, 3, pts)
        ' Sets up the layer arrays and picks layer 0 before the private converter runs, since no
        ' map form load prepares them here.
        chk_array("dxf_layers", 2, -1, True) : current_nlayers = 0
        Assert.Equal(0S, CShort(call_private(New dxf_form(), "convert_shpp", CByte(0), p, CShort(0))))
        ' About half of the segments remain, which shows the thinning runs along the whole line.
        Assert.InRange(lipoo_total, 190000, 210000)
    End Sub
#End Region

End Class
