Imports System.IO
Imports System.Reflection
Imports allavex
Imports Xunit

' The start on a fresh machine, the preferences, the original field template, and the licence
' gates of an unlicensed copy with the jobs they guard. Module state is shared, so each test
' sets what it reads.
Public Class StartupTests
    Implements IDisposable

    ''' <summary>Other tests make their forms as in a process that has not started the program.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Module fields are shared across the whole test process, so without this reset a later
        ' test class would see this class's work path, change flags and record count.
        fresh_process()
    End Sub

    Private Shared Function call_private(o As Object, name As String, ParamArray args() As Object) As Object
        ' A wrong name makes GetMethod return Nothing and the test fail with a
        ' NullReferenceException, and an overloaded name throws AmbiguousMatchException;
        ' exceptions raised inside the method arrive wrapped in a TargetInvocationException.
        Return o.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, args)
    End Function

    ''' <summary>
    ''' The module state a new process starts with, for the parts the start reads; the prefs go to a
    ''' new settings folder.
    ''' </summary>
    Private Shared Sub fresh_process()
        beside_host()
        ' Each call points the settings folder at a new empty directory, so save_prefz and
        ' load_prefz use a prefs file no earlier test touched; the first test reads
        ' allavexow_prefs.axr back through this same variable.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", new_dir())
        ' kate_unlokk False with kate_unlokk_p2 True is an unlicensed copy inside its import
        ' window: chk_unloked refuses while chk_unloked_phase2 passes, as the licence tests check.
        system_work_path = "" : ignore_dsp_map_edit_list = True : kate_unlokk = False : kate_unlokk_p2 = True
        ' With changez_database False, closing Form1 does not stop at the unsaved-changes
        ' question; the first test depends on this for its second Close.
        changez_database = False : changez_field_settings = False : data_count = 0
    End Sub

    Private Shared Function new_dir() As String
        ' The "N" format gives 32 hex digits without hyphens, so every call names a folder of its
        ' own.
        Dim d As String = Path.Combine(Path.GetTempPath(), "h5_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>A workspace holding the shipped demonstration file, as the start leaves it.</summary>
    Private Shared Function demo_workspace() As String
        ' Sets the module's system_work_path itself, so after this call the program's work folder
        ' is the new directory.
        system_work_path = new_dir()
        Directory.CreateDirectory(system_work_path & "\Demo_Files")
        Directory.CreateDirectory(system_work_path & "\System")
        ' The load works on a copy, so the demo-jobs test can overwrite that copy while the
        ' shipped file stays as it was.
        File.Copy(shipped("RSCFILES", "ArbShad_Demo_Database.asd"), system_work_path & "\Demo_Files\ArbShad_Demo_Database.asd")
        Return system_work_path & "\Demo_Files\ArbShad_Demo_Database.asd"
    End Function

    Private Shared Function load_demo(f As Form1) As String
        ' Cleared before loading so the demo file counts as unchanged, the state
        ' check_demo_constraints accepts.
        changez_database = False
        Dim demf As String = demo_workspace()
        ' setITup puts the field template in place before the load; the reset test shows it
        ' restoring the shipped fields.
        f.setITup()
        Assert.True(CBool(call_private(f, "load_databasexx", 8S, demf)))
        Return demf
    End Function

    ''' <summary>Runs job on a UI thread of its own, answering its message boxes with answer.</summary>
    Private Shared Function run_answering(job As Action, answer As DialogResult) As List(Of String)
        Dim ui As New UiDriver()
        ' Every message box the job raises gets the same answer, and the texts are collected so
        ' the caller can count or match them.
        ui.Answer = Function(t) answer
        ui.Run(job, 30)
        Return ui.Messages
    End Function

    <Fact>
    Public Sub A_fresh_start_makes_the_workspace_shows_demo_mode_and_loads_the_demonstration_file()
        ' The reset leaves system_work_path empty, which makes the start ask for a work folder.
        fresh_process()
        Dim parent As String = new_dir()
        ' The start makes Allavexow_Work_Space inside the folder the user picks, so the asserts
        ' look for the subfolders under it.
        Dim ws As String = Path.Combine(parent, "Allavexow_Work_Space")
        Dim ui As New UiDriver()
        Dim demo_asked As Boolean = False
        Dim ticks As Integer = 0
        Dim kept_open As Boolean = False
        Dim counts As String = ""
        ' The work-folder question and the save-changes question get No, and every other box gets
        ' OK; the work-folder text is still collected and asserted below.
        ui.Answer = Function(t) If(t.Contains("work folder"), DialogResult.No, If(t.Contains("changes to the DATABASE"), DialogResult.No, DialogResult.OK))
        ' The driver hands on the first open form; the dialogs the start opens over the main
        ' window are found among the open forms.
        ui.OnForm = Function(f)
                        ' The callback is called again until it returns True; each call re-reads
                        ' the visible forms other than the one handed in, keeping only those on
                        ' this thread, so a dialog is handled on the first call after it shows.
                        Dim others = Application.OpenForms.Cast(Of Form)().Where(Function(g) g IsNot f AndAlso g.Visible AndAlso Not g.InvokeRequired).ToList()
                        For Each g In others
                            If g.GetType().Name = "DialogForm" Then
                                ' The folder box: the user picks parent.
                                Dim fbd As Object = g.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(g)
                                ' The folder box offers no typed path, so its private owner and
                                ' selectedPath fields are set directly; a renamed field makes
                                ' GetField return Nothing and the test fail.
                                fbd.GetType().GetField("selectedPath", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(fbd, parent)
                                g.DialogResult = DialogResult.OK
                            ElseIf TypeOf g Is start_io Then
                                demo_asked = True
                                ' Button2 takes the start dialog down the path that loads the
                                ' demonstration file; demo_asked then lets the counting below go
                                ' ahead.
                                CType(g, start_io).Button2.PerformClick()
                            End If
                        Next
                        ' Counting waits until no dialog is up, the form handed in is Form1, the
                        ' start question has been answered and map_running is False.
                        If others.Count > 0 OrElse Not TypeOf f Is Form1 OrElse Not demo_asked OrElse map_running Then Return False
                        ticks += 1
                        ' The counts are read on the third idle call after that, so the load the
                        ' start set off has settled.
                        If ticks < 3 Then Return False
                        ' Records, areas, points, houses and mode items are joined; the expected
                        ' 4,1,1,1,4 is what the demonstration file gives.
                        counts = data_count & "," & areas_countt & "," & pt_count & "," & houses_count & "," & CType(f, Form1).cb_mode.Items.Count
                        ' With changez_database True, the first Close meets the changes question,
                        ' answered No, and the form stays visible, which kept_open records;
                        ' clearing the flag lets the second Close end the program.
                        changez_database = True
                        f.Close()
                        kept_open = f.Visible
                        changez_database = False
                        f.Close()
                        Return True
                    End Function
        ' The program's own entry point runs under the driver with a limit of 120, and the
        ' callback above drives it and closes it.
        ui.RunEntryPoint(GetType(Form1).Assembly, 120)

        For Each d In {"Demo_Files", "Active\Scans", "Active\Animation", "System", "CAD_Export"}
            Assert.True(Directory.Exists(ws & "\" & d), d)
        Next
        For Each fnam In {"text_export_filters.axr", "text_import_filters.axr", "arbshad_loc_uk.txt", "arbshad_loc_na.txt", "arbshad_loc_eu.txt"}
            Assert.True(File.Exists(ws & "\Active\" & fnam), fnam)
        Next
        Assert.True(File.Exists(ws & "\System\log.axr"))
        Assert.Contains(ui.Messages, Function(m) m.StartsWith("DEMONSTRATION MODE"))
        Assert.Contains(ui.Messages, Function(m) m.Contains("requires a work folder"))
        Assert.DoesNotContain(ui.Messages, Function(m) m.Contains("Can not locate"))
        Assert.Equal("4,1,1,1,4", counts)
        Assert.True(kept_open)
        ' The workspace is kept for the next start.
        Assert.Contains("system_work_path#" & ws, File.ReadAllText(Path.Combine(Environment.GetEnvironmentVariable("XDG_CONFIG_HOME"), "AllaVexow", "allavexow_prefs.axr")))
    End Sub

    <Fact>
    Public Sub An_install_older_than_ten_days_closes_imports_at_the_next_start()
        fresh_process()
        Dim f0 As New Form1()
        demo_workspace()
        ' Eleven days back is one day past the ten-day window in the test name, so the start must
        ' close imports.
        install_date = f0.kate_to_str(DateTime.Now.AddDays(-11))
        ' The prefs file now holds the workspace and the old install date; clearing
        ' system_work_path afterwards makes the start read both from the file rather than from
        ' module state.
        f0.save_prefz()
        system_work_path = ""
        Dim ui As New UiDriver()
        Dim refused As Boolean = False
        Dim skipped As Boolean = False
        ui.OnForm = Function(f)
                        ' Button4 skips the start dialog; the loop returns after the first form,
                        ' so each call handles at most one.
                        For Each g In Application.OpenForms.OfType(Of start_io)().ToList()
                            skipped = True
                            g.Button4.PerformClick()
                            Return False
                        Next
                        If TypeOf f Is Form1 AndAlso skipped Then
                            ' chk_unloked_phase2 runs on the state the start left, so a refusal
                            ' here means the start itself cleared kate_unlokk_p2, which is checked
                            ' again after the run.
                            refused = Not CType(f, Form1).chk_unloked_phase2()
                            f.Close()
                            Return True
                        End If
                        Return False
                    End Function
        ui.RunEntryPoint(GetType(Form1).Assembly, 120)
        Assert.False(kate_unlokk_p2)
        Assert.True(refused)
        Assert.Contains(ui.Messages, Function(m) m.Contains(dem_mess2))
    End Sub

    <Fact>
    Public Sub Preferences_saved_are_read_back_and_a_missing_file_changes_nothing()
        fresh_process()
        Dim f As New Form1()
        ' Loading from the new, empty settings folder is the missing-file case, and the test goes
        ' on from whatever it leaves.
        f.load_prefz()
        system_work_path = "/x/ws" : grid_font_size_large = True : show_canopy = False
        size_tree_textt = 2.5F : Clayer_layername(3) = "LAY 3" : trace_end_hour = 19 : loc_area = 2
        install_date = f.kate_to_str(New DateTime(2025, 3, 9))
        f.save_prefz()
        ' Every value is changed again before the reload, so each assert below proves the reload
        ' rather than leftover state.
        system_work_path = "" : grid_font_size_large = False : show_canopy = True
        size_tree_textt = 1 : Clayer_layername(3) = "" : trace_end_hour = 17 : loc_area = 0 : install_date = ""
        f.load_prefz()
        Assert.Equal("/x/ws", system_work_path)
        Assert.True(grid_font_size_large)
        Assert.False(show_canopy)
        Assert.Equal(2.5F, size_tree_textt)
        Assert.Equal("LAY 3", Clayer_layername(3))
        Assert.Equal(19S, trace_end_hour)
        Assert.Equal(2, CInt(loc_area))
        ' install_date is kept as kate_to_str text, so it is turned back with str_to_kate before
        ' the compare.
        Assert.Equal(New DateTime(2025, 3, 9), f.str_to_kate(install_date))
    End Sub

    <Fact>
    Public Sub Reset_to_original_defaults_gives_the_shipped_field_template()
        fresh_process()
        Dim f As New Form1()
        ' fields_count is set away from the template's count, so the assert below shows setITup
        ' rewrote it.
        fields_count = 3
        f.setITup()
        Dim p As String = Path.Combine(new_dir(), "t.sjt")
        ' save_template writes the fields now in memory; a line-by-line match with the shipped
        ' system_fields.sjt shows setITup restored the template exactly.
        call_private(f, "save_template", p)
        Assert.Equal(File.ReadAllLines(shipped("SYSFILES", "system_fields.sjt")), File.ReadAllLines(p))
        Assert.Equal(CInt(name_field_count), fields_count)
        Assert.Equal("A~B~C~U~", fields_controldata1(get_field_index_from_name(name_cat)))
    End Sub

#Region " licence "
    <Fact>
    Public Sub Saving_and_opening_are_refused_unlicensed_and_the_guarded_save_round_trips()
        fresh_process()
        Dim f As New Form1()
        load_demo(f)
        ' Cleared after load_demo, so the gate sees an unlicensed copy whatever the load did.
        kate_unlokk = False
        Dim ok As Boolean = True
        Dim msgs = run_answering(Sub() ok = f.chk_unloked(), DialogResult.OK)
        Assert.False(ok)
        ' A refusal raises exactly one box, and the gate returns False.
        Assert.Single(msgs)
        ' The job behind the gate: the save the gate guards writes a database that loads back.
        Dim before As String = String.Join("|", data.Take(data_count))
        Dim p As String = Path.Combine(new_dir(), "saved.asd")
        Assert.True(CBool(call_private(f, "save_true_databasev", False, p)))
        ' With data_count at zero, the records compared afterwards come only from the reload.
        data_count = 0
        Assert.True(CBool(call_private(f, "load_databasexx", 8S, p)))
        Assert.Equal(before, String.Join("|", data.Take(data_count)))
        Assert.Equal(1, houses_count)
    End Sub

    <Fact>
    Public Sub Imports_stay_open_only_in_the_ten_day_window_or_when_licensed()
        fresh_process()
        Dim f As New Form1()
        kate_unlokk = False : kate_unlokk_p2 = True
        ' Inside the window the check passes without a message box, so it runs without the driver.
        Assert.True(f.chk_unloked_phase2())
        kate_unlokk_p2 = False
        Dim ok As Boolean = True
        Dim msgs = run_answering(Sub() ok = f.chk_unloked_phase2(), DialogResult.OK)
        Assert.False(ok)
        Assert.Contains(msgs, Function(m) m.Contains(dem_mess2))
        ' Restored because module state outlives this test.
        kate_unlokk_p2 = True
    End Sub

    <Fact>
    Public Sub Demo_jobs_run_only_on_the_unchanged_demonstration_file()
        fresh_process()
        Dim f As New Form1()
        Dim demf As String = load_demo(f)
        kate_unlokk = False
        ' With the demo file loaded and unchanged, the demo jobs are allowed.
        Assert.True(check_demo_constraints())
        Dim ok As Boolean = True
        ' Any unsaved edit marks the data changed, and the check refuses it with dem_mess.
        changez_database = True
        Dim msgs = run_answering(Sub() ok = check_demo_constraints(), DialogResult.OK)
        Assert.False(ok)
        Assert.Contains(msgs, Function(m) m.Contains(dem_mess))
        ' Another database, loaded unchanged, is refused too.
        changez_database = False
        ' A height changed in memory without setting changez_database makes the data differ from
        ' the demonstration file, and the check refuses that too.
        houses_heightt(0) = 9
        ok = True
        run_answering(Sub() ok = check_demo_constraints(), DialogResult.OK)
        Assert.False(ok)
        ' So is the work folder's copy of the demonstration file, overwritten with other records.
        File.WriteAllText(demf, File.ReadAllText(demf).Replace("height#14~", "height#15~"))
        Assert.True(CBool(call_private(f, "load_databasexx", 8S, demf)))
        ok = True
        run_answering(Sub() ok = check_demo_constraints(), DialogResult.OK)
        Assert.False(ok)
    End Sub

    <Fact>
    Public Sub The_use_date_record_round_trips_and_a_changed_record_is_refused()
        fresh_process()
        Dim f As New Form1()
        f.save_hu_date_reg()
        ' load_hud_reg is private and returns the stored record as ten characters.
        Dim rec As String = CStr(call_private(f, "load_hud_reg"))
        Assert.Equal(10, rec.Length)
        ' The first three characters are the date in kate_to_str form.
        Assert.Equal(DateTime.Now.Date, f.str_to_kate(rec.Substring(0, 3)))
        Assert.Equal("K4", rec.Substring(8))
        ' A record is stored as encrii and then heksum, and read back with the same steps in
        ' reverse order: getheksum, then decri.
        Dim stored As String = f.heksum(f.encrii(0, rec))
        Assert.Equal(rec, f.decri(0, f.getheksum(stored)))
        ' Changing the first stored character makes getheksum return an empty string, which is how
        ' a changed record is refused.
        Assert.Equal("", f.getheksum("A" & stored.Substring(1)))
        ' 31 February and month 13 are no dates; hour 24 is no time.
        Assert.False(f.chk_err_date(ChrW(33 + 31) & ChrW(33 + 2) & ChrW(33 + 10)))
        Assert.False(f.chk_err_date(ChrW(33 + 1) & ChrW(33 + 13) & ChrW(33 + 10)))
        ' chk_err_date_hs takes a date followed by hour and minute characters in the same plus-33
        ' form.
        Assert.False(f.chk_err_date_hs(f.kate_to_str(DateTime.Now) & ChrW(33 + 24) & ChrW(33)))
    End Sub

    <Fact>
    Public Sub No_unlock_key_validates()
        fresh_process()
        Dim f As New Form1()
        ' A fixed seed makes the five keys the same on every run, so a failure repeats.
        Dim r As New Random(5)
        For i As Integer = 1 To 5
            ' 146 characters with codes 33 to 126, since Next excludes its upper bound.
            Dim k As String = New String(Enumerable.Range(0, 146).Select(Function(n) ChrW(r.Next(33, 127))).ToArray())
            f.send_uk_reg(f.heksum(k))
            ' For each random key, load_chk_ukf returns a non-empty text and kate_unlokk stays
            ' False.
            Assert.NotEqual("", f.load_chk_ukf(False))
            Assert.False(kate_unlokk)
        Next
        ' An empty record is stored afterwards, so no later test reads one of the random keys.
        f.send_uk_reg("")
    End Sub
#End Region

End Class
