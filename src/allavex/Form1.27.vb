Imports System.IO

Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Preferences"

    Private Const prefz_header As String = "ARBSprf_301_01"
    Dim prefz_tab As New Dictionary(Of String, String)
    Dim prefz_loading As Boolean = False

    ''' <summary>
    ''' The preferences live with the user's settings, outside the workspace, because the workspace
    ''' path is one of them.
    ''' </summary>
    Friend Function get_prefz_path() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "AllaVexow", "allavexow_prefs.axr")
    End Function

    ''' <summary>
    ''' Reads the file written by save_prefz. A missing file, or one with another first line, leaves
    ''' every value as it is; a name that is not in the file keeps its value too.
    ''' </summary>
    Friend Sub load_prefz()
        Dim fnam As String = get_prefz_path()
        If Not File.Exists(fnam) Then Exit Sub
        If open_sr(fnam, "Preferences File") = False Then Exit Sub
        prefz_tab.Clear()
        If sr.ReadLine() = prefz_header Then
            Dim k As Integer
            While sr.Peek >= 0
                tp = sr.ReadLine()
                k = tp.IndexOf("#"c)
                If k > 0 Then prefz_tab(tp.Substring(0, k)) = tp.Substring(k + 1)
            End While
        End If
        sr.Close()
        prefz_loading = True
        Try
            prefz_pass()
        Finally
            prefz_loading = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes one "name#value" line per preference after the header and the two "res" lines, the
    ''' layout of the program's other files.
    ''' </summary>
    Friend Sub save_prefz()
        Dim fnam As String = get_prefz_path()
        Directory.CreateDirectory(Path.GetDirectoryName(fnam))
        If create_sw(fnam) = False Then Exit Sub
        sw.WriteLine(prefz_header)
        sw.WriteLine("res")
        sw.WriteLine("res")
        prefz_pass()
        sw.Close()
    End Sub

    ''' <summary>
    ''' The one list of preferences, used both ways: save_prefz writes each value and load_prefz
    ''' reads it back into the same variable.
    ''' </summary>
    Private Sub prefz_pass()
        pz("install_date", install_date)
        pz("system_work_path", system_work_path)
        pz("current_dump_folder_path", current_dump_folder_pathh)
        pz("export_arborcad_script_path", export_arborcad_script_patha)
        pz("export_arborcad_dxf_path", export_arborcad_dxf_patha)
        pz("grid_font_size_large", grid_font_size_large)
        pz("edit_field_size", edit_field_size)
        pz("screen_2_mode_window1_width", screen_2_mode_window1_width)
        pz("snap_mode_user_pref", snap_mode_user_preff)
        pz("time_is_local", time_is_local)
        pz("loc_area", loc_area)
        pz("anim_autoFNm", anim_autoFNm)
        pz("anim_useMPL", anim_useMPL)
        pz("lay_sing_text", lay_sing_text)
        pz("lay_app_text", lay_app_text)
        pz("use_single_datetime", use_single_datetimea)
        pz("use_append_datetime", use_append_datetime)
        pz("CAD_install_layerz", CAD_install_layerz)
        pz("CAD_use_mtext", CAD_use_mtext)
        pz("CAD_use_mcat", CAD_use_mcat)
        ' Map settings (user_mapsett).
        pz("map_colour", map_colourr)
        pz("ignore_dxf_text", ignore_dxf_textt)
        pz("use_map_colour", use_map_colour)
        pz("show_zoom_window", show_zoom_window)
        pz("show_sun_symbol", show_sun_symbol)
        pz("show_title", show_title)
        pz("show_scalebar", show_scalebar)
        pz("show_SUNtitle", show_SUNtitle)
        pz("hide_image", hide_image)
        pz("trace_start_hour", trace_start_hourr)
        pz("trace_end_hour", trace_end_hour)
        pz("true_bold_line", true_bold_linea)
        pz("trace_bold_line", trace_bold_line)
        pz("canopy_bold_line", canopy_bold_line)
        pz("target_bold_line", target_bold_line)
        pz("use_cat_sym_ring_cols", use_cat_sym_ring_cols)
        pz("use_cat_sym_fill_colors", use_cat_sym_fill_colors)
        pz("use_cat_trueLine_cols", use_cat_trueLine_cols)
        pz("use_cat_truefill_cols", use_cat_truefill_cols)
        pz("use_cat_canopy_line_cols", use_cat_canopy_line_cols)
        pz("use_cat_canopy_fill_cols", use_cat_canopy_fill_cols)
        pz("show_target_hatch", show_target_hatchh)
        pz("show_target_text", show_target_text)
        pz("show_structure_text", show_structure_text)
        pz("show_structure_hatch", show_structure_hatchh)
        pz("show_structure_shadow_hatch", show_structure_shadow_hatch)
        pz("show_structure_line", show_structure_line)
        pz("show_structure_shadow_line", show_structure_shadow_line)
        pz("show_trace_shad_hatch", show_trace_shadd_hatch)
        pz("show_true_shad_hatch", show_true_shadd_hatch)
        pz("show_canopy_hatch", show_canopy_hatch)
        pz("show_area_shad_overlap", show_area_shad_overlap)
        pz("show_area_text_bg", show_area_text_bgg)
        pz("show_tree_text_bg", show_tree_text_bggg)
        pz("show_tree_text", show_tree_text)
        pz("show_tree_sym_fill", show_tree_sym_fill)
        pz("show_trace_shad", show_trace_shadd)
        pz("show_true_shad", show_true_shad)
        pz("show_canopy", show_canopy)
        pz("show_tree_text_type", show_tree_text_type)
        pz("show_tree_text_cat", show_tree_text_cat)
        pz("size_tree_symb", size_tree_symb)
        pz("size_tree_text", size_tree_textt)
        pz("ofs_tree_text", ofs_tree_text)
        Dim k As Integer
        For k = 0 To clayer_countt - 1
            pz("Clayer_opa_" & k, Clayer_opa(k))
            pz("Clayer_cci_" & k, Clayer_cciii(k))
            pz("Clayer_name_" & k, Clayer_layername(k))
            pz("Clayer_systcol_" & k, Clayer_systcoll(k))
        Next
        ' Analyser settings (scan_setts).
        pz("ana_grid_text_colour", ana_grid_text_colour)
        pz("ana_key_text_colour", ana_key_text_colour)
        pz("ana_grid_lines_colour", ana_grid_lines_colour)
        pz("ana_key_lines_colour", ana_key_lines_colour)
        pz("ana_area0_colour", ana_area0_colour)
        pz("ana_area1_colour", ana_area1_colour)
        pz("ana_area2_colour", ana_area2_colour)
        pz("ana_area3_colour", ana_area3_colourr)
        pz("ana_percy0_colour", ana_percy0_colour)
        pz("ana_percy25_colour", ana_percy25_colour)
        pz("ana_percy50_colour", ana_percy50_colour)
        pz("ana_percy75_colour", ana_percy75_colour)
        pz("ana_percy100_colour", ana_percy100_colour)
        pz("ana_range_1", ana_range_11)
        pz("ana_range_2", ana_range_2)
        pz("ana_range_3", ana_range_3)
        pz("ana_grid_title1", ana_grid_title1)
        pz("ana_grid_title2", ana_grid_title2)
    End Sub

    Private Sub pz(ByVal namea As String, ByRef vala As String)
        If Not prefz_loading Then
            sw.WriteLine(namea & "#" & vala)
        ElseIf prefz_tab.ContainsKey(namea) Then
            vala = prefz_tab(namea)
        End If
    End Sub

    Private Sub pz(ByVal namea As String, ByRef vala As Boolean)
        Dim t As String = vala.ToString
        pz(namea, t)
        vala = CBool(t)
    End Sub

    Private Sub pz(ByVal namea As String, ByRef vala As Byte)
        Dim t As String = vala.ToString
        pz(namea, t)
        vala = CByte(t)
    End Sub

    Private Sub pz(ByVal namea As String, ByRef vala As Short)
        Dim t As String = vala.ToString
        pz(namea, t)
        vala = CShort(t)
    End Sub

    Private Sub pz(ByVal namea As String, ByRef vala As Integer)
        Dim t As String = vala.ToString
        pz(namea, t)
        vala = CInt(t)
    End Sub

    Private Sub pz(ByVal namea As String, ByRef vala As Single)
        Dim t As String = CStr(vala)
        pz(namea, t)
        vala = CSng(t)
    End Sub

#End Region

#Region "Initial field template"

    ''' <summary>
    ''' The original field template: the name_field_count tree fields with their standard types,
    ''' the BS5837 type (T tree, G group, H hedge, W woodland) and category (A, B, C, U) lists with
    ''' their colours and CAD colour indexes, and a starting name list. Records are left as they
    ''' are; SYSFILES\system_fields.sjt holds the same template.
    ''' </summary>
    Friend Sub setITup()
        fields_count = 0
        ensure_file_mandatory_correctorr()
        fields_controldata1(get_field_index_from_name(name_type)) = "T~G~H~W~"
        fields_controldata1(get_field_index_from_name(name_name)) = "Ash~Beech~Birch~Cherry~Hawthorn~Holly~Lime~Oak~Sycamore~Willow~"
        Dim k As Integer = get_field_index_from_name(name_cat)
        fields_controldata1(k) = "A~B~C~U~"
        fields_controldata22(k) = Color.Green.ToArgb & "~" & Color.Blue.ToArgb & "~" & Color.Gray.ToArgb & "~" & Color.Red.ToArgb & "~"
        fields_controldata33(k) = "3~5~8~1~"
        fields_controldata4(k) = "0~0~0~0~"
        ' The lowest limits that Field Settings accepts for the heights.
        fields_min_limitt(get_field_index_from_name(name_hgt)) = 1
        fields_min_limitt(get_field_index_from_name(name_uhgt)) = 4
    End Sub

#End Region

#Region "Licence"

    ''' <summary>
    ''' Saving and opening databases need a licensed copy (kate_unlokk, set only by a key that
    ''' validates in load_chk_ukf).
    ''' </summary>
    Friend Function chk_unloked() As Boolean
        If kate_unlokk Then Return True
        MsgBox("No valid unlock key found." & nl & nl & "This function is disabled in demonstration mode.", MsgBoxStyle.Information, "DEMONSTRATION MODE")
        Return False
    End Function

    ''' <summary>
    ''' Imports and exports stay available to an unlicensed copy only while kate_unlokk_p2 holds,
    ''' which Form1_Load clears once more than 10 days have passed since installation.
    ''' </summary>
    Friend Function chk_unloked_phase2() As Boolean
        If kate_unlokk Or kate_unlokk_p2 Then Return True
        MsgBox(dem_mess2, MsgBoxStyle.Information, "DEMONSTRATION MODE")
        Return False
    End Function

    ''' <summary>
    ''' Compares the records now held, written as save_dbase_raww writes them after its
    ''' "--------------" line, with that part of the demonstration file shipped beside the
    ''' program, not the work folder's copy, which the user can overwrite; blank lines are ignored.
    ''' </summary>
    Friend Function demo_file_is_loaded() As Boolean
        Dim demf As String = Application.StartupPath & "\RSCFILES\ArbShad_Demo_Database.asd"
        If Not File.Exists(demf) Then Return False
        Dim hold_sw As StreamWriter = sw
        Dim ms As New MemoryStream
        sw = New StreamWriter(ms)
        save_dbase_raww()
        sw.Flush()
        sw = hold_sw
        Return get_record_lines(System.Text.Encoding.UTF8.GetString(ms.ToArray)) = get_record_lines(File.ReadAllText(demf))
    End Function

    Private Function get_record_lines(ByVal txt As String) As String
        Dim k As Integer = txt.IndexOf("--------------")
        If k < 0 Then Return ""
        Return String.Join(nl, txt.Substring(k).Split(New String() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    ''' <summary>
    ''' The unlock key as send_uk_reg stored it, "" when there is none.
    ''' </summary>
    Friend Function get_uk_reg() As String
        Dim res = My.Computer.Registry.GetValue(dec_ts(rg_path), dec_ts(rgan_path), Nothing)
        If res Is Nothing Then Return ""
        Return CStr(res)
    End Function

    ''' <summary>
    ''' Mode 0 encodes a registry record: each character is shifted on by a key that changes with
    ''' its position, wrapping inside the printable range 32 to 126.
    ''' </summary>
    Friend Function encrii(ByVal mode As Integer, ByVal txt As String) As String
        Dim i As Integer
        Dim c As Integer
        Dim rett As String = ""
        For i = 1 To Len(txt)
            c = AscW(Mid(txt, i, 1)) - 32 + encrii_key(i)
            rett &= ChrW(32 + (c Mod 95))
        Next
        Return rett
    End Function

    ''' <summary>
    ''' Mode 0 reverses encrii, "" for a character outside the printable range. Mode 1 is the
    ''' unlock key, which no routine here can decode, so it always gives "" and a key never
    ''' validates.
    ''' </summary>
    Friend Function decri(ByVal mode As Integer, ByVal txt As String) As String
        If mode <> 0 Then Return ""
        Dim i As Integer
        Dim c As Integer
        Dim rett As String = ""
        For i = 1 To Len(txt)
            c = AscW(Mid(txt, i, 1)) - 32
            If c < 0 Or c > 94 Then Return ""
            rett &= ChrW(32 + ((c - encrii_key(i) + 95 * 2) Mod 95))
        Next
        Return rett
    End Function

    Private Function encrii_key(ByVal i As Integer) As Integer
        Return (i * 7 + 3) Mod 23
    End Function

    ''' <summary>
    ''' Appends four hex digits of a position-weighted sum of the character codes.
    ''' </summary>
    Friend Function heksum(ByVal txt As String) As String
        Return txt & get_heksum_digits(txt)
    End Function

    ''' <summary>
    ''' Strips and checks the four digits heksum added; "" when they do not match.
    ''' </summary>
    Friend Function getheksum(ByVal txt As String) As String
        If Len(txt) < 5 Then Return ""
        Dim body As String = Mid(txt, 1, Len(txt) - 4)
        If get_heksum_digits(body) <> Mid(txt, Len(txt) - 3) Then Return ""
        Return body
    End Function

    Private Function get_heksum_digits(ByVal txt As String) As String
        Dim i As Integer
        Dim sum As Integer = 0
        For i = 1 To Len(txt)
            sum = (sum + i * AscW(Mid(txt, i, 1))) Mod 65536
        Next
        Return sum.ToString("X4")
    End Function

    ''' <summary>
    ''' True for three characters that str_to_kate turns into a real date (day, month, years since
    ''' 2014, each offset by 33).
    ''' </summary>
    Friend Function chk_err_date(ByVal jep As String) As Boolean
        If Len(jep) <> 3 Then Return False
        Dim d As Integer = AscW(Mid(jep, 1, 1)) - 33
        Dim m As Integer = AscW(Mid(jep, 2, 1)) - 33
        Dim y As Integer = AscW(Mid(jep, 3, 1)) - 33 + 2014
        If m < 1 Or m > 12 Or y < 2014 Or y > 9999 Then Return False
        If d < 1 Or d > DateTime.DaysInMonth(y, m) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' The five-character form read by str_to_kate_hs: a date as chk_err_date, then hour and
    ''' minute.
    ''' </summary>
    Friend Function chk_err_date_hs(ByVal jep As String) As Boolean
        If Len(jep) <> 5 Then Return False
        If Not chk_err_date(Mid(jep, 1, 3)) Then Return False
        Dim h As Integer = AscW(Mid(jep, 4, 1)) - 33
        Dim n As Integer = AscW(Mid(jep, 5, 1)) - 33
        Return h >= 0 And h <= 23 And n >= 0 And n <= 59
    End Function

#End Region

End Class

Partial Module main_mod

    ''' <summary>
    ''' An unlicensed copy runs the Analyser, CAD and text export and animation only on the
    ''' demonstration file as it was loaded: no changes since the load, and the same trees, areas,
    ''' points and structures as the file in Demo_Files.
    ''' </summary>
    Friend Function check_demo_constraints() As Boolean
        If kate_unlokk Then Return True
        If Not changez_database AndAlso Form1.demo_file_is_loaded() Then Return True
        MsgBox(dem_mess, MsgBoxStyle.Information, "DEMONSTRATION MODE")
        Return False
    End Function

End Module
End Namespace
