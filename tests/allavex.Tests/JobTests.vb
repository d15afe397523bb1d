Imports System.IO
Imports System.Reflection
Imports allavex
Imports Xunit

' The jobs of issue 11 that H8 looked after: the map form, the imports, CAD export, the
' analyzer, the location and settings dialogs and the list's menus, each run through the
' program's own handlers on files made here. Module state is shared, so each test sets what it reads.
Public Class JobTests

    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Private Shared Function call_private(o As Object, name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, Flags).Invoke(o, args)
    End Function

    ' The program's own main window, the default instance its other forms call as Form1.
    Private Shared Function main_form() As Form1
        Dim forms = GetType(Form1).Assembly.GetType("My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Return DirectCast(forms.GetType().GetProperty("Form1", Flags).GetValue(forms), Form1)
    End Function

    Private Shared Function fld(o As Object, name As String) As Object
        Return o.GetType().GetField(name, Flags).GetValue(o)
    End Function

    Private Shared Function temp_file(ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "h8_" & Guid.NewGuid().ToString("N") & ext)
    End Function

    ' The support files shipped next to the program.
    Private Shared Function shipped(folder As String, fnam As String) As String
        Return Path.Combine(Path.GetDirectoryName(GetType(Form1).Assembly.Location), folder, fnam)
    End Function

    ' A work space as the first start leaves it, with the demonstration file loaded in the main window.
    Private Shared Function demo_site() As Form1
        system_work_path = Path.Combine(Path.GetTempPath(), "h8_" & Guid.NewGuid().ToString("N"))
        For Each d In {"Demo_Files", "System", "Active", "CAD_Export"}
            Directory.CreateDirectory(system_work_path & "\" & d)
        Next
        For Each fnam In {"base_dxf.axr", "system_fields.sjt", "help_file.axr"}
            File.Copy(shipped("SYSFILES", fnam), system_work_path & "\System\" & fnam)
        Next
        For Each fnam In {"arbshad_loc_uk.txt", "arbshad_loc_na.txt", "arbshad_loc_eu.txt"}
            File.Copy(shipped("SYSFILES", fnam), system_work_path & "\Active\" & fnam)
        Next
        Dim demf As String = system_work_path & "\Demo_Files\ArbShad_Demo_Database.asd"
        File.Copy(shipped("RSCFILES", "ArbShad_Demo_Database.asd"), demf)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", system_work_path)
        Dim f As Form1 = main_form()
        f.setITup()
        set_layer_name_defaults() : set_layer_col_defaults()
        f.process_io_screen(30)
        Assert.Equal(4, data_count)
        Return f
    End Function

    ' Runs a dialog of the program as its caller opens it, with job on it once it shows.
    Private Shared Function with_dialog(Of T As Form)(make As Func(Of T), job As Action(Of T), Optional answer As DialogResult = DialogResult.Yes) As List(Of String)
        Dim ui As New UiDriver With {.Answer = Function(m) answer}
        ui.OnForm = Function(f)
                        If TypeOf f IsNot T Then Return False
                        job(DirectCast(f, T))
                        f.Close()
                        Return True
                    End Function
        ui.Run(Sub() make().ShowDialog(), 120)
        Return ui.Messages
    End Function

#Region " CAD export "
    <Fact>
    Public Sub Cad_export_builds_the_script_and_a_dxf_that_the_map_form_reads()
        demo_site()
        Dim msgs = with_dialog(Function() New cad_export(),
                               Sub(c)
                                   click(c.Button10) : click(c.bs_but)
                                   click(c.Button2) : click(c.Button11)
                               End Sub)
        File.WriteAllText("/tmp/H8/out.txt", String.Join(nl, msgs))
        Dim scr As String = get_default_autocad_script_path(), dxf As String = get_default_autocad_dxf_path()
        Assert.Equal({"allavex: Build Completed.", "allavex: Build Completed."}, msgs)
        Dim lines = File.ReadAllLines(scr)
        Assert.Equal("model", lines(0))
        Assert.Contains("-layer", lines)
        Dim d As New dxf_form()
        Dim ok = CBool(call_private(d, "load_dxf_filee", dxf))
        File.WriteAllText("/tmp/H8/out.txt", String.Join(nl, msgs) & nl & d.abox_tb.Text)
        Assert.True(ok)
        Assert.True(lipoo_total > 10)
        Assert.Contains(nlayers.Take(total_nlayers), Function(n) n = Clayer_layername(1).ToUpper() & "_A")
        File.WriteAllText("/tmp/H8/out.txt", String.Join(nl, msgs) & nl & d.abox_tb.Text)
    End Sub
#End Region

#Region " imports "
    <Fact>
    Public Sub AxciScape_import_renames_the_chosen_columns_and_sets_the_upper_crown()
        demo_site()
        Dim p As String = temp_file(".axd")
        File.WriteAllLines(p, {"AXdbt_901_01", "res", "res", "",
            "A80", "BTree", "Ctname", "D101", "~",
            "A60", "BHt", "Chgt", "D106", "~",
            "A60", "BNote", "Cnote", "D101", "~",
            "", ":database data", "2-1", "gPlace that stays", "--------------",
            "#SVX#1000x2000y0z~tname#Oak~hgt#12~note#old~",
            "#SVX#3000x2000y0z~tname#Ash~hgt#9~"})
        Dim kept As String = placee
        Dim msgs = with_dialog(Function() New import_axciscape With {.axciscape_filename = p},
                               Sub(ia)
                                   ia.ia_name_cb.Text = "tname"
                                   ia.ia_hgt_cb.Text = "hgt"
                                   click(ia.Button1)
                               End Sub)
        File.WriteAllText("/tmp/H8/out.txt", String.Join(nl, msgs) & nl & data_count & nl & String.Join(nl, data.Take(data_count)))
        Assert.Equal(2, data_count)
        unpack_data_linea(data(0))
        Assert.Equal("Oak", get_raw_name_data("name", False))
        Assert.Equal("12", get_raw_name_data("height", False))
        Assert.Equal("80", get_raw_name_data("uc_percent", False))
        Assert.Equal("", get_raw_name_data("note", False))
        Assert.Equal("1000x2000y0z", unpack_svr_xyz)
        Assert.Equal(kept, placee)
        Assert.Contains("AQ7viAtname,Chgt,", File.ReadAllText(system_work_path & "\System\axci_import_filters.asr"))
    End Sub
    ' The pair of old AllaVexow files shipped with the older program's sources.
    Private Shared Function old_demo(<Runtime.CompilerServices.CallerFilePath> Optional here As String = "") As String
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
        Assert.Equal(0, CInt(f.load_original_allavexow_file(old_demo())))
        File.WriteAllText("/tmp/H8/out.txt", data_count & nl & String.Join(nl, data.Take(data_count)) & nl & areas_countt & "/" & pt_count & "/" & map_bitmap_status)
        Assert.Equal(2, data_count)
        unpack_data_linea(data(0))
        Assert.Equal("19", get_raw_name_data("height", False))
        Assert.Equal("6", get_raw_name_data("north_canopy", False))
        Assert.Equal("0x0y0z", unpack_svr_xyz)
        unpack_data_linea(data(1))
        Assert.Equal("-5000x5000y0z", unpack_svr_xyz)
        Assert.Equal(1, areas_countt)
        Assert.Equal("New Area", areas_namea(0))
        Assert.Equal(1, pt_count)
        Assert.Equal("New Point", pt_namea(0))
        Assert.True(map_bitmap_status)
        Assert.Equal(50.0, map_bitmap_scale_x)
    End Sub

    <Fact>
    Public Sub ArborCAD_import_replaces_the_trees_with_the_survey_at_85_percent_upper_crown()
        Dim f As Form1 = demo_site()
        Dim p As String = temp_file(".axc")
        File.WriteAllLines(p, {"Tag,Name,Height,North_Canopy,X,Y", "7,Beech,15,4,12.5,3", "8,Yew,6,2,20,4"})
        Dim ui As New UiDriver()
        ui.Run(Sub()
                   answer_files(f.ofd, p)
                   call_private(f, "load_arbfilea")
               End Sub)
        Assert.Equal(2, data_count)
        unpack_data_linea(data(1))
        Assert.Equal("Yew", get_raw_name_data(name_name, False))
        Assert.Equal("85", get_raw_name_data(name_ucp, False))
        Assert.Equal("20000x4000y0z", unpack_svr_xyz)
        Assert.Equal(0, areas_countt + pt_count + houses_count)
        Assert.Equal("", database_path)
    End Sub

#End Region

#Region " map form "
    ' One entity: its type and layer, then its subclass markers and code/value pairs.
    Private Shared Function ent(typ As String, lay As String, ParamArray pairs() As String) As String()
        Return {"0", typ, "5", "1F", "100", "AcDbEntity", "8", lay}.Concat(pairs).ToArray()
    End Function

    ' An R2000 drawing as CAD programs write it: HEADER, TABLES (layers), BLOCKS and ENTITIES.
    Friend Shared Sub write_full_dxf(p As String)
        Dim l As New List(Of String) From {"0", "SECTION", "2", "HEADER", "9", "$ACADVER", "1", "AC1015",
            "9", "$INSUNITS", "70", "6", "9", "$EXTMIN", "10", "0", "20", "0", "30", "0", "0", "ENDSEC",
            "0", "SECTION", "2", "TABLES", "0", "TABLE", "2", "LAYER", "70", "3"}
        For Each lay In {"0", "WALLS", "NOTES"}
            l.AddRange({"0", "LAYER", "5", "10", "100", "AcDbSymbolTableRecord", "100", "AcDbLayerTableRecord", "2", lay, "70", "0", "62", "5", "6", "CONTINUOUS"})
        Next
        l.AddRange({"0", "ENDTAB", "0", "ENDSEC", "0", "SECTION", "2", "BLOCKS",
            "0", "BLOCK", "5", "20", "100", "AcDbEntity", "8", "0", "100", "AcDbBlockBegin", "2", "TREESYM", "70", "2", "10", "0", "20", "0", "30", "0", "3", "TREESYM", "1", "",
            "0", "CIRCLE", "5", "21", "100", "AcDbEntity", "8", "0", "100", "AcDbCircle", "10", "0", "20", "0", "30", "0", "40", "1.5",
            "0", "LINE", "5", "22", "100", "AcDbEntity", "8", "0", "100", "AcDbLine", "10", "-1", "20", "0", "30", "0", "11", "1", "21", "0", "31", "0",
            "0", "ATTDEF", "5", "23", "100", "AcDbEntity", "8", "0", "100", "AcDbText", "10", "0", "20", "2", "30", "0", "40", "0.5", "1", "", "100", "AcDbAttributeDefinition", "3", "TAG?", "2", "TAG", "70", "0",
            "0", "ENDBLK", "5", "24", "100", "AcDbEntity", "8", "0", "100", "AcDbBlockEnd",
            "0", "ENDSEC", "0", "SECTION", "2", "ENTITIES"})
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
        l.AddRange({"0", "ENDSEC", "0", "SECTION", "2", "OBJECTS", "0", "DICTIONARY", "5", "C", "0", "ENDSEC", "0", "EOF"})
        File.WriteAllLines(p, l)
    End Sub

    ' Answers the file dialogs as they open, in order, with the file typed in and Open or Save
    ' pressed, as a user would.
    Private Shared Function answer_files(ParamArray steps() As Object) As Timer
        Dim q As New Queue(Of Object)(steps)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               If q.Count = 0 Then t.Stop() : Exit Sub
                               Dim dlg As FileDialog = DirectCast(q.Peek(), FileDialog)
                               Dim f = DirectCast(GetType(FileDialog).GetField("form", Flags).GetValue(dlg), Form)
                               If f Is Nothing OrElse Not f.Visible Then Exit Sub
                               q.Dequeue()
                               Dim fil As String = CStr(q.Dequeue())
                               DirectCast(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(dlg), ComboBox).Text = fil
                               DirectCast(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(dlg), Button).PerformClick()
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Sub click(c As Object)
        c.GetType().GetMethod("OnClick", Flags).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Sub mouse(c As Control, what As String, x As Integer, y As Integer, Optional b As MouseButtons = MouseButtons.Left)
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
        ui.Run(Sub() main_form().open_map_form(), 120)
        Return ui.Messages
    End Function

    <Fact>
    Public Sub Dxf_import_reads_every_entity_kind_and_saves_an_axm_map()
        Dim p As String = temp_file(".dxf")
        write_full_dxf(p)
        Dim f As New dxf_form()
        Assert.True(CBool(call_private(f, "load_dxf_filee", p)))
        Dim kinds = String.Join(",", Enumerable.Range(0, lipoo_total).Select(Function(i) lipkode(i)).OrderBy(Function(k) k))
        Dim texts = String.Join("|", lipod_texti.Take(lipoo_text_total).OrderBy(Function(s) s))
        File.WriteAllText("/tmp/H8/out.txt", kinds & " / " & texts & " / " & String.Join(",", nlayers.Take(total_nlayers)) & " / " & f.abox_tb.Text)
        Assert.True(False)
    End Sub
    <Fact>
    Public Sub Map_form_opens_a_dxf_saves_unloads_and_reopens_the_system_map_and_edits_it()
        Dim p As String = temp_file(".dxf")
        write_full_dxf(p)
        Dim axm As String = temp_file(".axm")
        Dim rep As New List(Of String)
        changez_map = False
        Dim msgs = with_map_form(
            Sub(d)
                answer_files(d.ofd, p, main_form().sfd, axm)
                click(d.Button6)
                rep.Add(lipoo_total & "/" & lipoo_text_total & "/" & File.Exists(axm))
                click(d.Button17)
                rep.Add(d.abox_tb.Text.Contains("Text: 3") & "/" & d.abox_tb.Text.Contains("Layers: 2 (2 visible)"))
                click(d.UnloadMapToolStripMenuItem)
                rep.Add(map_dxf_statas & "/" & lipoo_total)
                answer_files(main_form().ofd, axm)
                click(d.Button5)
                rep.Add(map_dxf_statas & "/" & lipoo_total & "/" & lipoo_text_total & "/" & d.laya_cb.Items.Count)
                ' zoom and pan
                Dim z As Integer = pzoom_ratee
                click(d.Button20)
                rep.Add(CStr(pzoom_ratee < z))
                Dim vx As Double = pview_x
                mouse(d.spb, "Down", 100, 100) : mouse(d.spb, "Move", 150, 100) : mouse(d.spb, "Up", 150, 100)
                rep.Add(CStr(pview_x < vx))
                click(d.Button22)
                ' layers off and on
                click(d.Button14)
                rep.Add(CStr(nlayers_stata.Take(total_nlayers).All(Function(v) Not v)))
                click(d.Button13)
                ' erase text
                click(d.Button10)
                rep.Add(lipoo_text_total & "/" & Enumerable.Range(0, lipoo_total).Count(Function(k) lipkode(k) = 63))
                ' a box round the lower left part, then erase inside it
                click(d.db_but)
                Dim n As Integer = lipoo_total
                Dim x0 As Integer = CInt(screen_width_halff + (-1 - pview_x) / pzoom_ratee), y0 As Integer = CInt(screen_height_halff + (1 - pview_y) / pzoom_ratee)
                Dim x1 As Integer = CInt(screen_width_halff + (22 - pview_x) / pzoom_ratee), y1 As Integer = CInt(screen_height_halff + (-22 - pview_y) / pzoom_ratee)
                mouse(d.spb, "Down", x0, y0) : mouse(d.spb, "Move", x1, y1) : mouse(d.spb, "Up", x1, y1)
                rep.Add(d.erase_is_but.Enabled & "/" & String.Join(",", {"boun_box_x1", "boun_box_y1", "boun_box_x2", "boun_box_y2"}.Select(Function(b) fld(d, b))))
                click(d.erase_is_but)
                rep.Add(CStr(lipoo_total < n))
            End Sub)
        File.WriteAllText("/tmp/H8/out.txt", String.Join(nl, rep) & nl & String.Join(nl, msgs) & nl & changez_map)
        Assert.True(False)
    End Sub
    ' A shape file set (.shp, .shx, .dbf) of the given type: polylines or polygons given as x,y
    ' lists, or points.
    Private Shared Sub write_shp(p As String, typ As Integer, ParamArray shapes()() As Double)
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
        Dim big = Function(v As Integer) BitConverter.GetBytes(Net.IPAddress.HostToNetworkOrder(v))
        For Each ext In {".shp", ".shx"}
            Dim ms As New MemoryStream, w As New BinaryWriter(ms)
            Dim len As Integer = 100 + If(ext = ".shp", recs.Sum(Function(r) r.Length + 8), recs.Count * 8)
            w.Write(big(9994)) : w.Write(New Byte(19) {}) : w.Write(big(len \ 2)) : w.Write(1000) : w.Write(typ)
            Dim all = shapes.SelectMany(Function(x) x).ToArray()
            Dim ax = all.Where(Function(v, k) k Mod 2 = 0), ay = all.Where(Function(v, k) k Mod 2 = 1)
            For Each v In {ax.Min(), ay.Min(), ax.Max(), ay.Max(), 0.0, 0.0, 0.0, 0.0} : w.Write(v) : Next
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
        dbf.AddRange(BitConverter.GetBytes(recs.Count)) : dbf.AddRange(BitConverter.GetBytes(CShort(65))) : dbf.AddRange(BitConverter.GetBytes(CShort(11)))
        dbf.AddRange(New Byte(19) {})
        dbf.AddRange(Text.Encoding.ASCII.GetBytes("ID" & New String(Chr(0), 9) & "N")) : dbf.AddRange(New Byte(3) {}) : dbf.Add(10) : dbf.AddRange(New Byte(14) {})
        dbf.Add(13)
        For r As Integer = 1 To recs.Count
            dbf.AddRange(Text.Encoding.ASCII.GetBytes(" " & r.ToString().PadLeft(10)))
        Next
        dbf.Add(26)
        File.WriteAllBytes(Path.ChangeExtension(p, ".dbf"), dbf.ToArray())
    End Sub

    <Fact>
    Public Sub Shape_files_open_and_merge_into_layers_named_after_them()
        Dim plots As String = temp_file(".shp"), wells As String = Path.Combine(Path.GetTempPath(), "Wells " & Guid.NewGuid().ToString("N").Substring(0, 6) & ".shp")
        write_shp(plots, 5, {1000, 1000, 1040, 1000, 1040, 1030, 1000, 1030, 1000, 1000}, {1050, 1000, 1060, 1010})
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
        File.WriteAllText("/tmp/H8/out.txt", String.Join(nl, rep))
        Assert.True(False)
    End Sub
#End Region

End Class
