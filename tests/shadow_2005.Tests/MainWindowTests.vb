Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports shadow_2005

''' <summary>
''' The program, started once by its own entry point for the main-window tests and left running;
''' each test runs its job on the program's own thread, as a menu would, and Dialog deals with
''' the windows the job opens. Message boxes are answered Yes unless a test says otherwise.
''' </summary>
Public Class MainWindow
    Implements IDisposable
    ''' <summary>
    ''' Shared by the fixture and every test. Run clears its Messages before each job, so messages
    ''' read after Run come only from that job. Answer is read with each message box's text, and
    ''' OnForm is given each form the program shows.
    ''' </summary>
    Public ReadOnly Ui As New UiDriver()
    ''' <summary>
    ''' Set by the OnForm callback when the Form1 window appears. Every member below reads it, so
    ''' nothing here works until the constructor's wait has returned.
    ''' </summary>
    Friend Main As Form1
    ''' <summary>
    ''' Hook that tests replace to work a dialog. Whatever it returns is what OnForm returns for any
    ''' form other than Form1. The default declines every form. Each test's constructor resets it,
    ''' because one fixture serves all the tests.
    ''' </summary>
    Public Dialog As Func(Of Form, Boolean) = Function(f) False
    ''' <summary>
    ''' Background thread that runs the program's entry point, so the program's message loop lives
    ''' there. All window work must reach it through Main.BeginInvoke.
    ''' </summary>
    Private ReadOnly runner As Thread
    ''' <summary>
    ''' Set once the Form1 window has been captured; the constructor blocks on it.
    ''' </summary>
    Private ReadOnly ready As New ManualResetEventSlim()

    ''' <summary>
    ''' A program that ran before in this process disposed these when its window closed
    ''' (Form1_Closed); a fresh process has them as main_code makes them.
    ''' </summary>
    Private Shared Sub Renew()
        ' Windows are replaced only once disposed, so a live window keeps its state. The five pens
        ' below are rebuilt on every call, with the same colours and widths each time.
        If notes_win.IsDisposed Then notes_win = New notes
        If analyse_win.IsDisposed Then analyse_win = New analyse
        blue_bold = New Pen(Color.Blue, 3) : bold_red = New Pen(Color.Red, 2) : bold_green = New Pen(Color.Green, 2)
        bold_brown = New Pen(Color.Brown, 2) : bold_orange = New Pen(Color.Orange, 2)
    End Sub

    Public Sub New()
        ' Renew runs before the entry point starts, so the program opens with usable shared
        ' windows and pens.
        Renew()
        ' Answer and OnForm are set before the thread starts, so the first message box or form the
        ' program raises is already handled.
        Ui.Answer = Function(t) DialogResult.Yes
        ' Dialog is read when each form appears, not when this lambda is made, so a test's later
        ' replacement takes effect.
        Ui.OnForm = Function(f)
                        If TypeOf f Is Form1 Then
                            Main = CType(f, Form1)
                            ' Main is assigned before ready is signalled, so the waiting
                            ' constructor never sees it unset.
                            ready.Set()
                            Return True
                        End If
                        Return Dialog(f)
                    End Function
        ' Exceptions from the entry point are swallowed so the thread ends quietly. A start that
        ' fails instead shows up as the 60-second timeout below, with the messages gathered so far
        ' joined by " | ".
        runner = New Thread(Sub()
                                Try
                                    Ui.RunEntryPoint(GetType(Form1).Assembly, 3600)
                                Catch
                                End Try
                            End Sub)
        ' A background thread cannot keep the test process alive, even if Dispose's 30-second Join
        ' gives up.
        runner.IsBackground = True
        runner.Start()
        If Not ready.Wait(60000) Then Throw New TimeoutException("the main window did not open: " & String.Join(" | ", Ui.Messages))
    End Sub

    ''' <summary>Runs job on the program's thread; a failure in a dialog fails it too.</summary>
    Public Sub Run(job As Action)
        ' Clearing first makes assertions on Messages see only what this job produced.
        Ui.Messages.Clear()
        ' BeginInvoke posts the job to the program's thread, as a menu click would run there.
        ' EndInvoke then rethrows any exception the job raised, including a failed Assert inside
        ' the job.
        Dim r = Main.BeginInvoke(job)
        If Not r.AsyncWaitHandle.WaitOne(60000) Then Throw New TimeoutException("the job did not end: " & String.Join(" | ", Ui.Messages))
        Main.EndInvoke(r)
        ' Failure is taken and cleared before throwing, so a dialog failure fails only the current
        ' test, not the next one sharing the fixture. It travels as the inner exception.
        If Ui.Failure IsNot Nothing Then Dim f = Ui.Failure : Ui.Failure = Nothing : Throw New Exception("a dialog failed", f)
    End Sub

    ''' <summary>A Private routine of the window, called as its menu handler calls it.</summary>
    Public Function Call_(name As String, ParamArray args As Object()) As Object
        ' Looks the routine up by name alone among non-public instance methods and invokes it on
        ' Main. It must be called inside Run, and arguments go through unchanged, which is why
        ' callers cast them (CByte, CSng).
        Return GetType(Form1).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, args)
    End Function

    ''' <summary>
    ''' Calls the protected Control method named "On" &amp; kind, for example "MouseDown" becomes
    ''' OnMouseDown, on the picture box. This raises the event to the form's handlers as real input
    ''' would, with one click and zero wheel delta, and without moving the cursor.
    ''' </summary>
    Public Sub Mouse(kind As String, x As Integer, y As Integer, Optional button As MouseButtons = MouseButtons.Left)
        GetType(Control).GetMethod("On" & kind, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.pb_main, {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    ''' <summary>Screen position of a plan position, as the window draws it.</summary>
    Public Function Pix(x As Integer, y As Integer) As Point
        ' conv_to_pix leaves its result in the shared pixel_x and pixel_y rather than returning
        ' it. They are read straight after, on the program's thread, and CInt rounds them to whole
        ' pixels.
        Call_("conv_to_pix", CSng(x), CSng(y))
        Return New Point(CInt(pixel_x), CInt(pixel_y))
    End Function

    Public Shared Sub Click(c As Control)
        ' Raises Click through the protected OnClick, so any control can be clicked from a Dialog
        ' hook, including control types that have no PerformClick.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A test may have left Answer replying No, which could keep the window from closing. Close
        ' is posted to the program's thread because Dispose runs on the test thread. Renew
        ' afterwards replaces what closing disposed, so a later program in this process starts
        ' with usable windows and pens.
        Ui.Answer = Function(t) DialogResult.Yes
        Main.BeginInvoke(New Action(Sub() Main.Close()))
        runner.Join(30000)
        Renew()
    End Sub
End Class

''' <summary>
''' xUnit builds one MainWindow for the whole class and runs this constructor before each test.
''' Tests change the program's shared module variables directly inside Run and read them after Run
''' returns.
''' </summary>
Public Class MainWindowTests
    Implements IClassFixture(Of MainWindow)
    Private ReadOnly w As MainWindow
    ''' <summary>
    ''' Shared temporary folder. Each test writes its own file names, which are overwritten on the
    ''' next run rather than deleted.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "shadow_2005_tests")

    Public Sub New(fixture As MainWindow)
        w = fixture
        ' Undo any Dialog hook or No answer a previous test left on the shared fixture.
        w.Dialog = Function(f) False
        w.Ui.Answer = Function(t) DialogResult.Yes
        Directory.CreateDirectory(dir)
        ' File > New Project; a project opened by an earlier test leaves its notes window open,
        ' which would keep the dialogs from being answered
        w.Run(Sub()
                  w.Main.MenuItem29.PerformClick()
                  notes_win.Hide()
              End Sub)
    End Sub

    ''' <summary>Two trees, an area and a point, the second tree moved off the first.</summary>
    Private Sub MakeProject()
        ' A new project already holds one tree at index 1, so this click adds tree 2, which is
        ' then moved to x 300 and named. aeb then apb add objects 0 and 1, since trees count from
        ' 1 and objects from 0. The round-trip test's expected prefix shows those objects with
        ' stat 1 and stat 0, and the point keeps its default name New Point.
        w.Main.atree_m.PerformClick()
        trees_xpos(2) = 300
        trees_name(2) = "Oak"
        w.Main.aeb.PerformClick()
        w.Main.apb.PerformClick()
        areas_name(0) = "Shed"
        areas_height(1) = 2500
    End Sub

    Private Function PlanFile() As String
        ' A blank 320 x 240 bitmap; its width comes back as plan_w after a reload.
        Dim bmp = Path.Combine(dir, "plan.bmp")
        Using b As New Bitmap(320, 240, Imaging.PixelFormat.Format24bppRgb)
            b.Save(bmp, Imaging.ImageFormat.Bmp)
        End Using
        Return bmp
    End Function

    <Fact>
    Public Sub Save_then_Open_gives_back_the_same_trees_objects_settings_and_notes()
        Dim file = Path.Combine(dir, "round.atf")
        Dim before As String = Nothing, after As String = Nothing
        ' Snapshot of shared state joined with ";". The notes text is included with its nl line
        ' breaks, so a lost blank line changes the string.
        Dim state = Function() String.Join(";", total_trees, trees_name(1), trees_name(2), trees_xpos(1), trees_xpos(2),
                                          tot_areas, areas_name(0), areas_name(1), areas_stat(0), areas_stat(1), areas_poz(0, 2, 0), areas_height(1),
                                          grid_size, place, notes_win.note_tb.Text)
        ' Order matters: build, snapshot, save, start a new project that clears everything, load,
        ' snapshot again.
        w.Run(Sub()
                  MakeProject()
                  grid_size = 2000
                  place = "Leeds"
                  notes_win.note_tb.Text = "first note" & nl & nl & "third line"
                  before = state()
                  w.Call_("save_file", file, CByte(0))
                  w.Main.MenuItem29.PerformClick()
                  w.Call_("loada", file)
                  after = state()
              End Sub)
        Assert.Equal(before, after)
        ' Guards against both snapshots being equally wrong. "2;New Tree;Oak;0;300;2;Shed;New
        ' Point;1;0;" is total_trees 2, the two tree names, x 0 and 300, tot_areas 2, the two
        ' object names, and stats 1 and 0.
        Assert.StartsWith("2;New Tree;Oak;0;300;2;Shed;New Point;1;0;", after)
    End Sub

    <Fact>
    Public Sub A_recent_file_slot_reopens_its_project()
        Dim file = Path.Combine(dir, "recent.atf")
        w.Run(Sub()
                  MakeProject()
                  w.Call_("save_file", file, CByte(0))
                  w.Main.MenuItem29.PerformClick()
                  ' Asserts inside Run fail through EndInvoke. After File > New Project the first
                  ' recent slot is shown and its text is the saved path.
                  Assert.True(w.Main.sl1.Visible)
                  Assert.Equal(file, w.Main.sl1.Text)
                  w.Main.sl1.PerformClick()
              End Sub)
        ' Read after Run, once the slot's reopen has finished on the program's thread.
        Assert.Equal(2, CInt(total_trees))
        Assert.Equal("New Tree", trees_name(1))
        Assert.Equal("Oak", trees_name(2))
    End Sub

    <Fact>
    Public Sub Opening_a_missing_file_says_so_and_keeps_the_project()
        Dim result As Byte
        w.Run(Sub()
                  MakeProject()
                  ' A missing path returns 3 and shows a message containing "could not be found".
                  ' total_trees stays at MakeProject's 2, so the open project is untouched.
                  result = w.Main.load_file(Path.Combine(dir, "none.atf"), False, 0, True)
              End Sub)
        Assert.Equal(3, CInt(result))
        Assert.Contains(w.Ui.Messages, Function(m) m.Contains("could not be found"))
        Assert.Equal(2, CInt(total_trees))
    End Sub

    <Fact>
    Public Sub A_file_that_is_no_project_is_refused()
        Dim file = Path.Combine(dir, "other.atf")
        ' A file whose first line is not the project header. It returns 2, and total_trees stays
        ' at the fresh project's 1, so its "5" is never read.
        IO.File.WriteAllText(file, "some other file" & vbCrLf & "total_trees" & vbCrLf & "5" & vbCrLf)
        Dim result As Byte
        w.Run(Sub() result = w.Main.load_file(file, False, 0, True))
        Assert.Equal(2, CInt(result))
        Assert.Equal(1, CInt(total_trees))
    End Sub

    <Fact>
    Public Sub A_project_whose_view_lies_outside_the_bars_opens_at_their_end()
        Dim file = Path.Combine(dir, "farview.atf")
        ' The header, then name/value line pairs. view_x 20000 and view_y -20000 open at bar
        ' values 10000 and -10000, the values the asserts check.
        IO.File.WriteAllLines(file, {"Arbor-Shadow Project_file: atq5545", "x", "view_x", "20000", "view_y", "-20000"})
        ' Starts at 9 so a load_file that never ran could not pass the check for 0.
        Dim result As Byte = 9
        w.Run(Sub() result = w.Main.load_file(file, True, 0, False))
        Assert.Equal(0, CInt(result))
        Assert.Equal(10000, w.Main.vb_hsb.Value)
        Assert.Equal(-10000, w.Main.vb_vsb.Value)
    End Sub

    <Fact>
    Public Sub A_project_with_a_plan_reopens_with_the_plan_from_its_asr_file()
        Dim file = Path.Combine(dir, "plan.atf")
        w.Run(Sub()
                  ' set_source loads the bitmap as the plan. Saving then writes a companion file
                  ' with the .asr extension beside the .atf.
                  w.Main.set_source(PlanFile(), True)
                  w.Call_("save_file", file, CByte(0))
                  w.Main.MenuItem29.PerformClick()
                  ' File > New Project must have cleared the plan, so the later true plan_stat can
                  ' only come from loading.
                  Assert.False(plan_stat)
                  w.Call_("loada", file)
              End Sub)
        Assert.True(IO.File.Exists(Path.ChangeExtension(file, "asr")))
        Assert.True(plan_stat)
        Assert.Equal(320, plan_w)
    End Sub

    <Fact>
    Public Sub The_location_dialog_opens_on_the_current_year_and_sets_the_chosen_place()
        Dim year As Decimal
        ' TryCast lets the hook ignore every form except the location dialog. Edinburgh is
        ' selected by its list text, and Button1 applies it, as the place and latitude checks
        ' show.
        w.Dialog = Function(f)
                       Dim d = TryCast(f, latlong)
                       If d Is Nothing Then Return False
                       year = d.year_sel.Value
                       d.loc_lb.SelectedIndex = d.loc_lb.Items.IndexOf("Edinburgh")
                       MainWindow.Click(d.Button1)
                       Return True
                   End Function
        w.Run(Sub() w.Main.MenuItem46.PerformClick())
        Assert.Equal(Now.Year, CInt(year))
        Assert.Equal("Edinburgh", place)
        ' Latitude is held in radians; dividing by one_degree gives degrees, compared to 2 decimal
        ' places.
        Assert.Equal(55.95, lat_in_rad / one_degree, 2)
    End Sub

    <Fact>
    Public Sub The_location_dialog_marks_an_empty_or_zero_latitude_and_carries_minutes_of_60()
        Dim colours As New List(Of Color)
        Dim shown As String = Nothing
        w.Dialog = Function(f)
                       Dim d = TryCast(f, latlong)
                       If d Is Nothing Then Return False
                       ' Each BackColor is read right after its text changes. Empty or "0"
                       ' latitude turns Orange, while "0" longitude stays White.
                       d.latdecbox.Text = "" : colours.Add(d.latdecbox.BackColor)
                       d.latdecbox.Text = "0" : colours.Add(d.latdecbox.BackColor)
                       d.longdecbox.Text = "0" : colours.Add(d.longdecbox.BackColor)
                       ' 0.9999 of a degree is 59.994 minutes, which rounds to 60. The dialog
                       ' carries that into the degree, showing 52 and 0 rather than 51 and 60.
                       d.latdecbox.Text = "51.9999"
                       shown = d.lat_deg.Value & ";" & d.lat_sec.Value
                       MainWindow.Click(d.Button2)
                       Return True
                   End Function
        w.Run(Sub() w.Main.MenuItem46.PerformClick())
        Assert.Equal({Color.Orange, Color.Orange, Color.White}, colours)
        Assert.Equal("52;0", shown)
    End Sub

    <Fact>
    Public Sub The_tree_editor_Reset_brings_back_the_trees_values_and_OK_takes_none_while_an_input_is_refused()
        Dim shown As String = Nothing
        ' Crown value of tree 1, read before the editor opens, to show that OK with a refused
        ' input and then Cancel wrote nothing.
        Dim crown As Integer = aycs(1, 0, 0)
        Dim open As Boolean
        w.Dialog = Function(f)
                       Dim d = TryCast(f, edit_tree)
                       If d Is Nothing Then Return False
                       d.td_n.Text = "Ash"
                       d.td_h.Text = "20"
                       ' Reset puts back the tree's stored name and height, undoing "Ash" and
                       ' "20". The height shows as aythh(1) / 1000, so a stored 5000 would show as
                       ' 5.
                       MainWindow.Click(d.eb_rs_but)
                       shown = d.td_n.Text & ";" & d.td_h.Text
                       d.lc_n.Text = "7.3"
                       d.td_h.Text = "60"
                       MainWindow.Click(d.eb_ok_but)
                       ' With these inputs OK leaves the editor visible; Cancel then closes it.
                       open = d.Visible
                       MainWindow.Click(d.eb_ca_but)
                       Return True
                   End Function
        w.Run(Sub() w.Main.me_ect.PerformClick())
        Assert.Equal("New Tree;" & aythh(1) / 1000, shown)
        Assert.True(open)
        Assert.Equal(crown, aycs(1, 0, 0))
    End Sub

    <Fact>
    Public Sub Check_for_Updates_reports_a_newer_version_and_the_news()
        ' an update server on this machine, reached through a proxy setting; the program's URL stays
        Dim server As New Net.HttpListener()
        ' Listens on port 8646 for any host, and BeginGetContext answers just one request. The
        ' program's request reaches it through the default proxy, whatever URL the program uses.
        server.Prefixes.Add("http://*:8646/")
        server.Start()
        server.BeginGetContext(Sub(r)
                                   Dim c = server.EndGetContext(r)
                                   ' Reply body of name and value lines joined by CRLF. The
                                   ' asserts show the value after ac_vn in the message, the text
                                   ' after ac_px as the news, and the value after ac_if ending up
                                   ' in update_stat.
                                   Dim body = Text.Encoding.ASCII.GetBytes(String.Join(vbCrLf, "cs_as_uf_39972", "ac_if", "n7", "ac_vn", "3.1", "ac_px", "New crown shapes.", ""))
                                   c.Response.OutputStream.Write(body, 0, body.Length)
                                   c.Response.Close()
                               End Sub, Nothing)
        Dim before = Net.WebRequest.DefaultWebProxy
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:8646")
        Try
            w.Run(Sub() w.Main.MenuItem55.PerformClick())
        Finally
            ' Proxy and listener are restored in Finally, so a failing run leaves later tests and
            ' requests unaffected.
            Net.WebRequest.DefaultWebProxy = before
            server.Close()
        End Try
        Dim m = Assert.Single(w.Ui.Messages)
        Assert.Contains("A newer version (version: 3.1)", m)
        Assert.Contains("New crown shapes.", m)
        Assert.Equal("n7", update_stat)
    End Sub

    <Fact>
    Public Sub Printing_puts_the_display_on_the_page()
        Dim page As Bitmap = Nothing
        w.Run(Sub()
                  ' The preview controller renders pages to images instead of a printer; the first
                  ' page's image is kept.
                  Dim preview As New PreviewPrintController()
                  w.Main.pdoc.PrintController = preview
                  w.Main.pdoc.Print()
                  page = CType(preview.GetPreviewPageInfo()(0).Image, Bitmap)
              End Sub)
        Dim inked = 0
        ' Samples every 8th pixel each way, one in 64. A pixel counts as ink if it is neither
        ' white nor fully transparent, and more than 50 such samples count as a printed page.
        For x = 0 To page.Width - 1 Step 8
            For y = 0 To page.Height - 1 Step 8
                If page.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() AndAlso page.GetPixel(x, y).A <> 0 Then inked += 1
            Next
        Next
        Assert.True(inked > 50, "the printed page is blank")
    End Sub

    <Fact>
    Public Sub The_report_names_local_time_when_local_time_is_used()
        Dim text As String = Nothing
        w.Run(Sub()
                  w.Main.ult.PerformClick()
                  text = CStr(w.Call_("compile_text"))
              End Sub)
        Assert.Contains("Calculated for Local Time", text)
    End Sub

    <Fact>
    Public Sub Quit_with_unsaved_changes_asks_and_No_keeps_the_window_open()
        Dim open As Boolean
        ' Any message whose text contains "changes" gets No and every other gets Yes. Dispose and
        ' the next test's constructor put Yes back.
        w.Ui.Answer = Function(t) If(t.Contains("changes"), DialogResult.No, DialogResult.Yes)
        w.Run(Sub()
                  ' Adding a tree makes an unsaved change, so Quit asks first; the No answer keeps
                  ' the window.
                  w.Main.atree_m.PerformClick()
                  w.Main.fm_quit.PerformClick()
                  open = Not w.Main.IsDisposed AndAlso w.Main.Visible
              End Sub)
        Assert.True(open)
        Assert.Contains(w.Ui.Messages, Function(m) m.Contains("You have made changes"))
    End Sub

    <Fact>
    Public Sub Height_and_spread_modifiers_stay_withheld_in_demonstration_mode()
        w.Run(Sub()
                  ' In demonstration mode (nemoo true) both modifier clicks leave tree_hgt_p and
                  ' tree_sprd_m at 0 and put the warning text on warn_lab.
                  w.Main.ith_50p.PerformClick()
                  w.Main.ics_2m.PerformClick()
              End Sub)
        Assert.True(nemoo)
        Assert.Equal(0, CInt(tree_hgt_p))
        Assert.Equal(0, CInt(tree_sprd_m))
        Assert.Equal("Height/Spread Modification NOT Available in Demo Mode.", w.Main.warn_lab.Text)
    End Sub

    <Fact>
    Public Sub Dragging_the_active_tree_moves_it()
        Dim was As Point, now As Point
        w.Run(Sub()
                  ' Screen position of tree 1. MouseDown there picks it up, and the move and
                  ' release by +60, +30 drag it. The asserts allow 1 pixel either way for Pix's
                  ' rounding.
                  was = w.Pix(trees_xpos(1), trees_ypos(1))
                  w.Mouse("MouseDown", was.X, was.Y)
                  w.Mouse("MouseMove", was.X + 60, was.Y + 30)
                  w.Mouse("MouseUp", was.X + 60, was.Y + 30)
                  now = w.Pix(trees_xpos(1), trees_ypos(1))
              End Sub)
        Assert.InRange(now.X, was.X + 59, was.X + 61)
        Assert.InRange(now.Y, was.Y + 29, was.Y + 31)
        Assert.True(changes)
    End Sub

    <Fact>
    Public Sub Dragging_an_empty_spot_pans_by_the_drag()
        Dim moved As Integer
        w.Run(Sub()
                  ' A drag from (20,20) to (120,20), 100 screen pixels to the right, moves the
                  ' horizontal bar from 0 to -100.
                  w.Main.vb_hsb.Value = 0
                  w.Mouse("MouseDown", 20, 20)
                  w.Mouse("MouseMove", 120, 20)
                  w.Mouse("MouseUp", 120, 20)
                  moved = w.Main.vb_hsb.Value
              End Sub)
        Assert.Equal(-100, moved)
    End Sub

    <Fact>
    Public Sub Panning_past_the_end_of_the_bar_stops_there()
        Dim v As Integer
        w.Run(Sub()
                  ' From the bar's Maximum, a leftward drag of 100 pixels would push the value
                  ' past the end, so it stays at Maximum.
                  w.Main.vb_hsb.Value = w.Main.vb_hsb.Maximum
                  w.Mouse("MouseDown", 120, 20)
                  w.Mouse("MouseMove", 20, 20)
                  w.Mouse("MouseUp", 20, 20)
                  v = w.Main.vb_hsb.Value
              End Sub)
        Assert.Equal(w.Main.vb_hsb.Maximum, v)
    End Sub

    <Fact>
    Public Sub Deleting_a_tree_moves_the_later_trees_down()
        w.Run(Sub()
                  MakeProject()
                  ' MakeProject leaves trees 1 and 2. This adds tree 3, named Elm. Deleting tree 2
                  ' moves Elm down to index 2, and current_tree stays 2, now Elm.
                  w.Main.atree_m.PerformClick()
                  trees_name(3) = "Elm"
                  current_tree = 2
                  w.Main.del_mt.PerformClick()
              End Sub)
        Assert.Equal(2, CInt(total_trees))
        Assert.Equal("Elm", trees_name(2))
        Assert.Equal(2, CInt(current_tree))
    End Sub

    <Fact>
    Public Sub Measuring_between_two_points_gives_metres_at_the_plan_scale()
        Dim text As String = Nothing
        w.Run(Sub()
                  w.Main.mt_mdtp.PerformClick()
                  ' The first MouseDown sets the start point. user_text is read after the move,
                  ' while the measurement still shows.
                  w.Mouse("MouseDown", 150, 300)
                  w.Mouse("MouseMove", 450, 300)
                  text = user_text
                  w.Mouse("MouseDown", 450, 300)
              End Sub)
        ' 300 screen pixels at zoom 0.75 are 400 plan pixels; a new project has 5000 mm per 100 pixels
        Assert.Equal("20 meters", text)
        ' The second MouseDown ends the measuring operation, returning soperation to 0.
        Assert.Equal(0, CInt(soperation))
    End Sub

    <Fact>
    Public Sub Synchronize_Graphics_sets_the_scale_from_two_picked_points()
        w.Dialog = Function(f)
                       Dim d = TryCast(f, gfx_scale)
                       If d Is Nothing Then Return False
                       ' The hook is called more than once. While synch is 0 it clicks pick_but
                       ' and returns; in the single-line If, Click and Return True both belong to
                       ' the If. Once the points are picked, it enters 40 and clicks OK.
                       If synch = 0 Then MainWindow.Click(d.pick_but) : Return True
                       d.mm_com.Text = "40"
                       MainWindow.Click(d.ok_but)
                       Return True
                   End Function
        w.Run(Sub()
                  w.Main.set_source(PlanFile(), True)
                  w.Main.fp_sg.PerformClick()
                  ' 150 screen pixels at zoom 0.75 are 200 plan pixels, giving prog_pixel 200, and
                  ' the 40 entered gives prog_meter 40000.
                  w.Mouse("MouseDown", 100, 100)
                  w.Mouse("MouseMove", 250, 100)
                  w.Mouse("MouseDown", 250, 100)
              End Sub)
        Assert.Equal(200, prog_pixel)
        Assert.Equal(40000, prog_meter)
        Assert.True(scaled)
        Assert.Equal(0, CInt(synch))
    End Sub

    <Fact>
    Public Sub Preferences_are_kept_in_the_preference_file()
        w.Dialog = Function(f)
                       Dim d = TryCast(f, prefs)
                       If d Is Nothing Then Return False
                       d.head_txt.Text = "Site Survey"
                       MainWindow.Click(d.Button1)
                       Return True
                   End Function
        Dim result As Byte
        w.Run(Sub()
                  w.Main.MenuItem57.PerformClick()
                  ' The heading is cleared in memory, so its return after load_file proves it was
                  ' written to and read from the preference file. The path is napp_path and
                  ' pref_name joined directly.
                  tblock_head = ""
                  result = w.Main.load_file(napp_path & pref_name, False, 1, False)
              End Sub)
        Assert.Equal(0, CInt(result))
        Assert.Equal("Site Survey", tblock_head)
    End Sub

    <Fact>
    Public Sub Closing_the_notes_window_hides_it_and_marks_changed_text()
        w.Run(Sub()
                  ' The menu item shows the notes window. Close hides it, keeping the window
                  ' undisposed and its text, and marks the change.
                  w.Main.MenuItem38.PerformClick()
                  notes_win.note_tb.Text = "dig here"
                  notes_win.Close()
              End Sub)
        Assert.False(notes_win.Visible)
        Assert.False(notes_win.IsDisposed)
        Assert.Equal("dig here", notes_win.note_tb.Text)
        Assert.True(changes)
    End Sub

    <Fact>
    Public Sub A_same_length_edit_of_the_notes_marks_a_change()
        Dim file = Path.Combine(dir, "notes.atf")
        w.Run(Sub()
                  w.Main.MenuItem38.PerformClick()
                  notes_win.note_tb.Text = "dig here"
                  w.Call_("save_file", file, CByte(0))
                  ' "dog here" has the same 8 characters as the saved "dig here", so changes being
                  ' set shows the edit is not judged by length alone.
                  notes_win.note_tb.Text = "dog here" : notes_win.note_tb.Modified = True   ' as typing leaves it
                  notes_win.Close()
              End Sub)
        Assert.True(changes)
    End Sub

    <Fact>
    Public Sub Notes_typed_then_saved_then_closed_mark_no_change()
        Dim file = Path.Combine(dir, "notes2.atf")
        w.Run(Sub()
                  w.Main.MenuItem38.PerformClick()
                  notes_win.note_tb.Text = "dig here" : notes_win.note_tb.Modified = True
                  ' Saving after typing takes the typed text as saved, so closing afterwards
                  ' leaves changes False.
                  w.Call_("save_file", file, CByte(0))
                  notes_win.Close()
              End Sub)
        Assert.False(changes)
    End Sub

    <Fact>
    Public Sub The_time_panel_steps_the_time_and_keeps_the_day_in_its_month()
        w.Run(Sub()
                  ' After these clicks cmin is 781, which is 13 × 60 + 1, shown as "13.01". cday
                  ' 29 shows as "30th", so days count from 0.
                  w.Main.hr_but.PerformClick()
                  w.Main.mr2_but.PerformClick()
                  For i = 1 To 12
                      w.Main.Button1.PerformClick()
                  Next
              End Sub)
        Assert.Equal(781, CInt(cmin))
        Assert.Equal(29, CInt(cday))
        Assert.Equal("13.01  :  30th  :  Jun", w.Main.tdate_lab.Text)
    End Sub

    <Fact>
    Public Sub Right_clicking_a_tree_selects_it_for_the_tree_menu()
        w.Run(Sub()
                  MakeProject()
                  ' A right-button MouseDown on tree 2's screen position makes it current and
                  ' enables rc_et.
                  current_tree = 1
                  Dim p = w.Pix(trees_xpos(2), trees_ypos(2))
                  w.Mouse("MouseDown", p.X, p.Y, MouseButtons.Right)
              End Sub)
        Assert.Equal(2, CInt(current_tree))
        Assert.True(w.Main.rc_et.Enabled)
    End Sub
    <Fact>
    Public Sub Zoom_Window_fits_the_picked_rectangle_and_centres_on_it()
        Dim zoom As Single, centre As Point
        w.Run(Sub()
                  w.Main.pzm.PerformClick()
                  ' The first MouseDown and the second, after a move, are the rectangle's corners.
                  w.Mouse("MouseDown", 150, 150)
                  w.Mouse("MouseMove", 450, 300)
                  w.Mouse("MouseDown", 450, 300)
                  zoom = bit_zoom
                  centre = New Point(w.Main.vb_hsb.Value, w.Main.vb_vsb.Value)
              End Sub)
        ' at zoom 0.75 the 300 x 150 pixel rectangle is 400 x 200 plan pixels, 200 and 100 from the first corner
        Assert.Equal(w.Main.pb_main.Width / 400.0F, zoom, 3)
        ' Plan x of the first corner, (150 − Width / 2) / 0.75, with the bar taken as 0. The
        ' centre lands 200 plan pixels, half the 400-wide rectangle, further on, within 1 for
        ' rounding.
        Dim first = CInt(-w.Main.pb_main.Width / 2 / 0.75 + 150 / 0.75)
        Assert.InRange(centre.X, first + 199, first + 201)
    End Sub

    <Fact>
    Public Sub Zoom_Window_with_no_width_keeps_the_zoom()
        Dim zoom As Single
        w.Run(Sub()
                  w.Main.pzm.PerformClick()
                  ' Both corners share x 150, so the rectangle has no width and the zoom stays at
                  ' 0.75.
                  w.Mouse("MouseDown", 150, 150)
                  w.Mouse("MouseMove", 150, 300)
                  w.Mouse("MouseDown", 150, 300)
                  zoom = bit_zoom
              End Sub)
        Assert.Equal(0.75F, zoom)
    End Sub

    <Fact>
    Public Sub Restore_View_goes_back_to_the_stored_zoom_and_position()
        Dim stored As String = Nothing, restored As String = Nothing
        w.Run(Sub()
                  ' MenuItem24 stores the current zoom and bar position. Zooming in and moving the
                  ' bar to -400 change both, and sdv brings back the stored pair.
                  w.Main.vb_hsb.Value = 250
                  w.Main.MenuItem24.PerformClick()
                  stored = bit_zoom & ";" & w.Main.vb_hsb.Value
                  w.Main.zoomin_but.PerformClick()
                  w.Main.vb_hsb.Value = -400
                  w.Main.sdv.PerformClick()
                  restored = bit_zoom & ";" & w.Main.vb_hsb.Value
              End Sub)
        Assert.Equal("0.75;250", stored)
        Assert.Equal(stored, restored)
    End Sub

    <Fact>
    Public Sub The_data_window_with_no_objects_closes_the_object_rows()
        Dim first As String = Nothing, last As String = Nothing
        w.Run(Sub()
                  Try
                      ' Shows the data tree. With no objects, node 4's child 1 reads "No reference
                      ' objects defined" and child 13 is ">".
                      w.Main.sdw.PerformClick()
                      first = w.Main.tv.Nodes(4).Nodes(1).Text
                      last = w.Main.tv.Nodes(4).Nodes(13).Text
                  Finally
                      ' data_win is turned off even on failure, so later tests are not left with
                      ' the data window flag on.
                      data_win = False
                  End Try
              End Sub)
        Assert.Equal("No reference objects defined", first)
        Assert.Equal(">", last)
    End Sub

    <Fact>
    Public Sub An_unlocked_compass_without_its_picture_still_draws()
        Dim was = nsew_image
        Try
            w.Run(Sub()
                      ' Passes if the click raises nothing inside Run. Finally restores the image
                      ' and sets compass_lock, so other tests see the usual compass state.
                      nsew_image = Nothing    ' as an unreadable or oversized nsew.gif leaves it
                      compass = True
                      w.Main.lctt.PerformClick()
                  End Sub)
        Finally
            nsew_image = was
            compass_lock = True
        End Try
    End Sub

    <Fact>
    Public Sub Greyscale_turns_the_plan_to_the_mean_of_its_colours()
        Dim bmp = Path.Combine(dir, "colour.bmp")
        Using b As New Bitmap(200, 150, Imaging.PixelFormat.Format24bppRgb)
            Using g = Graphics.FromImage(b)
                ' Every pixel is (200, 100, 30), whose mean is (200 + 100 + 30) / 3 = 110. After
                ' greyscale, the pixel read from s_bit is (110, 110, 110).
                g.Clear(Color.FromArgb(200, 100, 30))
            End Using
            b.Save(bmp, Imaging.ImageFormat.Bmp)
        End Using
        Dim px As Color
        w.Run(Sub()
                  w.Main.set_source(bmp, True)
                  w.Main.spg.PerformClick()
                  px = s_bit.GetPixel(20, 20)
              End Sub)
        Assert.Equal(Color.FromArgb(110, 110, 110).ToArgb(), px.ToArgb())
    End Sub

    <Fact>
    Public Sub The_canopy_script_draws_a_closed_outline_round_the_tree()
        Dim file = Path.Combine(dir, "canopy.scr")
        ' Writes a script for the current tree. The first four lines are fixed.
        w.Run(Sub() w.Call_("acad_cspread", file, CByte(0), current_tree))
        Dim lines = IO.File.ReadAllLines(file)
        Assert.Equal({"circle", "@0,0", "0.5", "line"}, lines.Take(4).ToArray())
        Dim sx = 0.0, sy = 0.0
        ' From the sixth line on, lines starting with "@" are relative steps. Substring(1) drops
        ' the "@" before x, and InvariantCulture makes "." the decimal point whatever the
        ' machine's culture.
        For Each l In lines.Skip(5).Where(Function(t) t.StartsWith("@"))
            sx += Double.Parse(l.Substring(1).Split(","c)(0), Globalization.CultureInfo.InvariantCulture)
            sy += Double.Parse(l.Split(","c)(1), Globalization.CultureInfo.InvariantCulture)
        Next
        Assert.True(lines.Length > 300)
        ' The x and y steps sum to 0 to 2 places, so the outline ends where it began.
        Assert.Equal(0, sx, 2)
        Assert.Equal(0, sy, 2)
    End Sub

    <Fact>
    Public Sub Deleting_an_object_moves_the_later_objects_down()
        w.Run(Sub()
                  MakeProject()
                  ' MakeProject leaves Shed at index 0 and the point at 1; this adds Pond at 2.
                  ' With current_area 2, the point at array index 1 is removed. Pond, with its
                  ' stat 1, moves down to index 1, and current_area stays 2.
                  w.Main.aeb.PerformClick()
                  areas_name(2) = "Pond"
                  current_area = 2
                  w.Main.darea.PerformClick()
              End Sub)
        Assert.Equal(2, CInt(tot_areas))
        Assert.Equal("Pond", areas_name(1))
        Assert.Equal(1, CInt(areas_stat(1)))
        Assert.Equal(2, CInt(current_area))
    End Sub
End Class
