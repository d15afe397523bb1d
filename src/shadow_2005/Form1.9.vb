Imports System.Drawing.Bitmap
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.IO
Imports System.Type
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Graphics
Imports System.Drawing.Color
Imports System.Runtime.InteropServices
Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 4 × 10 values.
    ''' </summary>
    Private cont_array(3, 9) As Single
    Private rate_x As Integer = 2
    Private fok As String = "Welcome to ALLAVEXOW" & nl & nl & "The program is unregistered and working in demonstration mode."

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub startup()

        ' Setup various items and attempt to load default action file

        kill_files()

        set_def_cols()

        ' the flag variable for the updating tool used to build the distributable application
        update_tog = False

        ' clear the undo buffer
        clr_history()

        ' clear the analemma buffer
        clear_ali()

        ' state of analemma views
        anaz = False

        ' set display mode to client area
        dsp_flag = False

        ' analemma display flag
        anaz_view = 0

        ' set analemma view zone
        ana_ctree = True

        ' set the treeview and dialog sizes
        aso_pan.Visible = False

        '-----------------------------------------------------------------------
        ' Load and check the title block settings to determine if the banner 
        ' graphic is to be loaded. If it is then setup the default titleblock
        ' values in all cases
        '-----------------------------------------------------------------------

        ' Ascribe default titleblock values
        def_tblock()

        ' Create the treeview icons
        make_tv()

        ' Setup the default location window values
        hoverlap = True

        '--------------------------------------------------------------
        ' Get the path to the install folder to which the            
        ' application has been saved. The application folder will be
        ' the same as the folder which is then accessible with      
        ' Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ' & "\AllaVexow\"  The folder that holds the documents files
        '--------------------------------------------------------------

        On Error Resume Next

        ' get the complete path of the .exe file
        oapp_path = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' remove_filename strips the .exe name from the path. Later paths add their own leading
        ' backslash to oapp_path.
        oapp_path = remove_filename(oapp_path)

        ' set change flag truth state

        changes = False

        ' Check if the Settings folder is present if not then create it
        napp_path = get_napp_path(0, "\AllaVexow")
        ' The mode 1 attempt is made only when the mode 0 attempt returns an empty path. An empty
        ' result from both leads to the message and closing the form.
        If napp_path = "" Then
            napp_path = get_napp_path(1, "\AllaVexow")
            If napp_path = "" Then
                ' didn't work either
                MsgBox("Can not create Settings Folder", MsgBoxStyle.Critical)
                Me.Close()
                Exit Sub
            End If
        End If

        ' set the user other path
        user_other_path = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        ' The trailing backslash lets a bare file name be appended directly.
        load_save_filenama = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\"

        ' copy the demo files from the demo to the 
        ' Settings folder if they are present
        If Dir(oapp_path & "\demo\demo.asr") <> "" Then
            ' Files are joined straight onto napp_path with no separator, so it is used as a
            ' folder path ending in one. FileCopy overwrites an existing target, so these copies
            ' replace the settings folder copies on every startup.
            FileCopy(oapp_path & "\demo\demo.asr", napp_path & "demo.asr")
        Else
            MsgBox("The demonstration map file was not found in the demo folder!", MsgBoxStyle.Critical, "Error in Load File")
        End If
        If Dir(oapp_path & "\demo\demo.atf") <> "" Then
            FileCopy(oapp_path & "\demo\demo.atf", napp_path & "demo.atf")
        Else
            MsgBox("The demonstration source file was not found in the demo folder!", MsgBoxStyle.Critical, "Error in Load File")
        End If

        ' Copy the location files from the program_support folder
        ' to the Settings folder
        If Dir(oapp_path & "\program_support\arbshad_loc_uk.txt") <> "" Then
            FileCopy(oapp_path & "\program_support\arbshad_loc_uk.txt", napp_path & "arbshad_loc_uk.txt")
        Else
            MsgBox("The UK locations file was not found in the program_support folder!", MsgBoxStyle.Critical, "Error in Load File")
        End If
        If Dir(oapp_path & "\program_support\arbshad_loc_na.txt") <> "" Then
            FileCopy(oapp_path & "\program_support\arbshad_loc_na.txt", napp_path & "arbshad_loc_na.txt")
        Else
            MsgBox("The USA locations file was not found in the program_support folder!", MsgBoxStyle.Critical, "Error in Load File")
        End If
        If Dir(oapp_path & "\program_support\arbshad_loc_eu.txt") <> "" Then
            FileCopy(oapp_path & "\program_support\arbshad_loc_eu.txt", napp_path & "arbshad_loc_eu.txt")
        Else
            MsgBox("The EU locations file was not found in the program_support folder!", MsgBoxStyle.Critical, "Error in Load File")
        End If

        '---------------------------------------------------------------------------
        'Flag the menu item for the Show Titleblock to the same state
        '---------------------------------------------------------------------------
        dtb.Checked = show_btitle

        '-----------------------------------------------------------------------
        ' Create the objects which will be used to display the sun and its 
        ' background
        '-----------------------------------------------------------------------
        show_sun = False
        ' The image starts as Nothing and show_sun as False. Only a found, small enough bitmap
        ' turns the sun on, so every failure path leaves it off.
        ss_image = Nothing

        If Dir(oapp_path & "\program_support\sun_small.gif") <> "" Then
            ss_image = Bitmap.FromFile((oapp_path & "\program_support\sun_small.gif").Replace("\", IO.Path.DirectorySeparatorChar))
            sun_w = 5
            sun_h = 5
            ' Width and height must both be under 41, so the limit is 40 x 40 pixels. A rejected
            ' image leaves the placeholder size of 5 x 5.
            If ss_image IsNot Nothing AndAlso ss_image.Width < 41 AndAlso ss_image.Height < 41 Then
                sun_w = ss_image.Width
                sun_h = ss_image.Height
                show_sun = True
            ElseIf ss_image IsNot Nothing Then
                ss_image.Dispose()
                ss_image = Nothing
                MsgBox("The SUN graphic is larger than the maximum size of 40 x 40 pixels.", MsgBoxStyle.Critical, "Error in Load Bitmap")
            End If
        Else
            MsgBox("The SUN graphic file (sun_small.gif) was not found in the program_support folder!", MsgBoxStyle.Critical, "Error in Load Bitmap")
        End If

        ' -------------------------------------------------------------------
        ' the analemma colours  
        ' -------------------------------------------------------------------
        ana_col_100 = Color.Red
        ana_col_75 = Color.Blue
        ana_col_50 = Color.Green
        ana_col_25 = Color.Yellow

        '-----------------------------------------------------------------------
        ' START of the NSEW graphic setups
        '-----------------------------------------------------------------------
        nsew_image = Nothing

        If Dir(oapp_path & "\program_support\nsew.gif") <> "" Then
            nsew_image = Bitmap.FromFile((oapp_path & "\program_support\nsew.gif").Replace("\", IO.Path.DirectorySeparatorChar))
            compass_x = 100
            compass_y = 30
            compass_w = 50
            compass_h = 50
            ' The compass stays off unless the image passes the size check below.
            compass = False
            compass_lock = True
            ' The limit is 60 pixels wide by 80 high. Otherwise the 50 x 50 placeholder size
            ' remains.
            If nsew_image IsNot Nothing AndAlso nsew_image.Width < 61 AndAlso nsew_image.Height < 81 Then
                compass = True
                compass_w = nsew_image.Width
                compass_h = nsew_image.Height
            ElseIf nsew_image IsNot Nothing Then
                nsew_image.Dispose()
                nsew_image = Nothing
                MsgBox("The NSEW graphic is larger than the maximum size of 60 x 80 pixels.", MsgBoxStyle.Critical, "Error in Load Bitmap")
            End If
        Else
            MsgBox("The NSEW graphic file (nsew.gif) was not found in the program_support folder!", MsgBoxStyle.Critical, "Error in Load Bitmap")
        End If


        mpan_switch = True

        '-----------------------------------------------------------------------
        ' Setup the initial composition of the titleblock
        ' !!! Some of this is overridden by the preferences file
        '-----------------------------------------------------------------------
        show_btitle = True

        ' ------------------------------------------------------------------------
        ' Apply setup for the kalender textboxes.
        ' Modify the style to suit their appearance better
        ' ------------------------------------------------------------------------

        jan_k.BorderStyle = BorderStyle.None
        feb_k.BorderStyle = BorderStyle.None
        mar_k.BorderStyle = BorderStyle.None
        apr_k.BorderStyle = BorderStyle.None
        may_k.BorderStyle = BorderStyle.None
        jun_k.BorderStyle = BorderStyle.None
        jul_k.BorderStyle = BorderStyle.None
        aug_k.BorderStyle = BorderStyle.None
        sep_k.BorderStyle = BorderStyle.None
        oct_k.BorderStyle = BorderStyle.None
        nov_k.BorderStyle = BorderStyle.None
        dec_k.BorderStyle = BorderStyle.None

        ' -----------------------------------------------------------------------------
        ' set the display option for the ACTIVITY clock to off
        ' -----------------------------------------------------------------------------

        ' the default clock display setting
        show_clock = False

        scan_ac = 60 ' the interval at which the activity clock ticks

        data_win = False ' the default state of the data window
        title_win = False ' the default state of the location window

        ' default location of the window
        title_x = 400
        title_y = 5

        ' Set up the default settings for the admin interface
        show_egrid = True       ' the existence grid
        show_tag = True         ' the tag numbers 
        axis_lines = True       ' flag of what is affected
        time_type = True        ' time of day as main clock time
        def_zone = 1            ' single time zone
        def_hour = 0            ' the DST hour offset

        ' ---------------------------------------------------
        ' Setup the initial state for the administration
        ' panel
        ' ----------------------------------------------------
        acad_frequency = 2      ' selected frequency of operation
        acad_mts = True
        acad_unit = True        ' automation period
        scan_rsc_rnge_vs = 2    ' the vertical start
        scan_rsc_rnge_ve = 9    ' the vertical end
        scan_rsc_rnge_hs = 8    ' the horizontal start
        scan_rsc_rnge_he = 20   ' the horizontal end
        scan_start_v = 2        ' the vertical start
        scan_end_v = 9          ' the vertical end
        scan_start_h = 8        ' the horizontal start
        scan_end_h = 20         ' the horizontal end

        canopy = True           ' the flag to cope fordimensions
        dimensions = False      ' the flag to display dimensions
        synch = 0               ' cycle times are synch

        bold_canopy = True      ' default the canopy to bold when displayed

        ' Set the design opacity for the design
        plan_opacity = 0

        ' -------------------------------------------------------------------
        ' Setup the default user defined location
        ' these are the default values used to setup the system
        ' as there is no location file
        ' -------------------------------------------------------------------
        months(0) = "January" : months_dc(0) = 31
        months(1) = "February" : months_dc(1) = 28
        months(2) = "March" : months_dc(2) = 31
        months(3) = "April" : months_dc(3) = 30
        months(4) = "May" : months_dc(4) = 31
        months(5) = "June" : months_dc(5) = 30
        months(6) = "July" : months_dc(6) = 31
        months(7) = "August" : months_dc(7) = 31
        months(8) = "September" : months_dc(8) = 30
        months(9) = "October" : months_dc(9) = 31
        months(10) = "November" : months_dc(10) = 30
        months(11) = "December" : months_dc(11) = 31

        loc_area = 0
        ' 0.89884454 rad × 180/π ≈ 51.50° north. The longitude of -0.0014544411 rad is about
        ' 0.083° west.
        lat_in_rad = 0.89884454F
        long_in_rad = -0.0014544411F
        place = "London"

        ' -------------------------------------------------------------------
        ' Setup the default appearance for the various elements
        ' these are the default values used to setup the system
        ' as there is no location file
        ' -------------------------------------------------------------------
        area_opacity = 100
        xshad_opacity = 100     ' set opacity of day shadows
        bshad_opacity = 30      ' set opacity of work houe shadows
        tshad_opacity = 100     ' set opacity of time shadows

        grid_opacity = 200      ' set opacity of grid
        grid = True             ' set the display of the grid
        grid_size = 5000

        bold_shad = False

        ' ------------------------------------------------------------------
        ' set the program preferences to reasonable values
        ' so that load_file can be done . They will be overwritten if the
        ' program preferences file exists and has a valid format
        ' Date 17/08/04
        ' ------------------------------------------------------------------
        reset()

        ' reset and the defaults above must come before this call so that a missing or invalid
        ' preferences file still leaves usable values. A valid file overwrites them.
        load_file(napp_path & "allavexow_prefs.txt", False, 1, False)

        save_file("", 1)


        ' improvement suggested by Alpha testers
        ' this triggers a full screen draw via event management in the MAIN form

        dsp_flag = True
        ' dsp_dd must come after napp_path is set, since it tests for the key file and demo.atf
        ' there.
        dsp_dd(0)


        ' From here on, any run-time error, including a missing command line argument, skips to
        ' the next statement instead of stopping startup.
        On Error Resume Next
        ' Load the object file if it is appended to the 
        ' invocation of the program
        Dim params As String()
        params = System.Environment.GetCommandLineArgs()

        ' GetCommandLineArgs puts the executable path at index 0, so index 1 is the first argument
        ' given when the program is launched, such as a file opened from Explorer.
        If params(1) <> "" Then
            load_file(params(1), False, 0, True) ' update the tree with running objects (3rd param)
        End If

        chk_slidzz()

        If update_tog = True Then
            chk_web_update(0)
        End If

    End Sub

    Private Sub dsp_dd(ByVal lt As Byte)

        ' Get the number of days to countdown until unlock and change to key
        'Added a fix for version 1.0.2.9 for the shortened load period
        ' Get the number of days to countdown until unlock and change to key
        cas1_short = load_key(lt)

        ' set up the base title for the program
        tp = "  AllaVexow  V" & CStr(3.05F) & "        "
        'set the demonstration mode flag to true to begin with
        nemoo = True

        ' Zero from load_key is the only registered case. Any other value keeps demonstration
        ' mode, and 9 also calls redud first.
        If cas1_short <> 0 Then
            ' the commmercial version for anything other than 0
            ' once you have registered the program you do not 
            ' recheck just keep the code. Now it is unlimited until the 
            ' shortening criteria is met.
            If cas1_short = 9 Then
                redud()
            End If        ' set up redundancy messages
            Me.Text = tp & "Unregistered Version - Demonstration Mode Only"
            ' created 1.0.2.9 to remove the unnecessary fild defect
            If Dir(napp_path & "allavexow_key.txt") <> "" Then Kill(napp_path & "allavexow_key.txt")
        Else
            ' assume the code is a woking one so display the registration
            ' Change the text of the splash screen name as readus
            nemoo = False
            Me.Text = tp & "Registered to:  " & Trim(neen) & " of " & Trim(aeen)
        End If


        arrester()

        ' Open a document to display the demo map
        ' Display the opening box if the code is that of a demonstration
        ' When the system calls the subroutine to update the screen
        If nemoo = True Then
            If Dir(napp_path & "demo.atf") <> "" Then
                ' Only lt = 0 loads the demo map and shows the welcome box. startup passes 0, and
                ' other values just redraw the screen.
                If lt = 0 Then
                    load_file(napp_path & "demo.atf", True, 0, False)
                    MsgBox(fok, MsgBoxStyle.Information, "AllaVexow")
                Else
                    dsp_scrn()
                End If
            End If
        Else
            dsp_scrn()
        End If


    End Sub
    Private Sub make_copy()

        ' Draws an image in another image to create a copy of
        'the image to work from and optimise the per file
        ' access operations. This needs to be done because its faster
        ' and more resource effective than reading the original bitmas
        ' all the time hence the creation of the copy bitmap in the
        ' nice safe zone of the memory

        c_bit = New Bitmap(pb_main.Width, pb_main.Height)
        ' The copy is sized to the picture box, and m_bit is scaled to that size when drawn into
        ' it.
        c_gra = Graphics.FromImage(c_bit)

        ' set the values for the location and side of the bitmap in

        actual_x = 0
        actual_y = 0
        actual_w = pb_main.Width
        actual_h = pb_main.Height

        ' copy from the main bitmap to the child bitmap . Take all the pixels 
        ' from the source and convert them to fit the new bitmap

        c_gra.DrawImage(m_bit, actual_x, actual_y, actual_w, actual_h)

        ' make the copy state of the shadow drawing true 
        ' so that you remember to dispose of the copy when
        ' you no longer require it as CVC memory is always an issue
        ' to juggle unless you want piss poor management of objects
        use_copy = True

    End Sub

    ''' <summary>
    ''' True restores the context menu and enables the menus and panels. False removes the context
    ''' menu and disables them while a dialog is active.
    ''' </summary>
    Private Sub disable_gaff(ByVal dg As Boolean)

        ' disable the right click menu
        If dg = True Then
            pb_main.ContextMenu = rc_menu
        Else
            pb_main.ContextMenu = Nothing

        End If

        ' disable all the main non dialog associated 
        ' menus when dialogs are active to protect the Window layer.
        fm.Enabled = dg
        vm.Enabled = dg
        fp.Enabled = dg
        tm.Enabled = dg
        sm.Enabled = dg
        ms.Enabled = dg
        om.Enabled = dg
        mt.Enabled = dg
        hm.Enabled = dg
        mpan.Enabled = dg
        mpan2.Enabled = dg
        Splitter1.Enabled = dg


    End Sub
    Private Sub dsp_plan()
        '-----------------------------------------------------------------------------------------------
        ' This routine draws the design in the new layer of universal reference system
        '-----------------------------------------------------------------------------------------------

        '---------------------------------
        '   Display the design 
        '----------------------------------


        If plan_stat = False Then
            ' clear the design area if the design layer is turned off

            m_gra.Clear(White)

        Else


            ' the opacity of the design and translations to add to them depending
            ' on the operation selected.
            '-----------------------------------------------------------------------------------------
            'DESIGN translations to add whatever the operation we include it with the  translation
            '-----------------------------------------------------------------------------------------

            ' this is all about displaying the design layer

            actual_x = ((plan_x - window_x) * bit_zoom)
            actual_y = ((plan_y - window_y) * bit_zoom)
            actual_w = (plan_w * bit_zoom)
            actual_h = (plan_h * bit_zoom)

            ' The background is cleared only when the scaled plan leaves part of the picture box
            ' uncovered. When the plan covers every pixel, the DrawImage below overwrites them all
            ' anyway.
            If actual_x > 0 Or actual_y > 0 Or actual_x + actual_w < pb_main.Width Or actual_y + actual_h < pb_main.Height Then
                m_gra.Clear(White)
            End If

            ' copy from the main bitmap to the child bitmap . 
            ' Take all the pixels from the source and convert them to fit the new bitmap.
            ' set the values for the location and side of the bitmap in
            m_gra.DrawImage(s_bit, actual_x, actual_y, actual_w, actual_h)

            ' Zero skips the wash. Higher values lay translucent white over the design, up to 255
            ' for fully white. Color.FromArgb throws for values outside 0 to 255.
            If plan_opacity <> 0 Then
                gp_colour = Color.FromArgb(plan_opacity, 255, 255, 255)
                gp_brush.Color = gp_colour  ' the drawing nib is created in the gfx command
                m_gra.FillRectangle(gp_brush, 0, 0, pb_main.Width, pb_main.Height)
            End If

            'faint black outline to show the limits of the bitmap in the window
            'rendered in black always so that its easy to tell
            m_gra.DrawRectangle(Pens.Black, actual_x, actual_y, actual_w, actual_h)

        End If


        ' The grid is drawn after the plan and wash, so plan_opacity never fades it. Only
        ' grid_opacity controls its alpha.
        If grid = True Then
            ' the layers of the grid is determined
            rr = colour_grid.R
            gg = colour_grid.G
            bb = colour_grid.B

            gp_colour = Color.FromArgb(grid_opacity, rr, gg, bb)
            gp_pen.Color = gp_colour

            'in the position controlled by the position of the window offsets
            ' to the correct position for the grid in relation to the bitmap
            ' Otherwise grid will slide about when bitmap moves about its world space

            If grid_size / gfx_zoom > 3 Then ' avoids rendering if too small


                actual_x = ((grid_x - window_x) * bit_zoom)
                actual_y = ((grid_y - window_y) * bit_zoom)

                ' lines done from 0,0 outwards to take care of the seam involved
                ' var member actual x and actual y are the translations of the grid

                y1 = actual_y        ' grid_x - window_x
                ' Lines are stepped outward from the grid origin in both directions rather than
                ' from the picture box edge. This keeps them fixed to grid_x/grid_y as the window
                ' pans, instead of sliding with the screen.
                Do While y1 >= 0

                    ' draw the lines of the grid to cope with dynamic zoom which
                    ' does not chenge the world space just the window onto the world
                    ' space. This is because the bitmap resizing makes the grid
                    ' disappear until the next refresh tick if the grid was done in
                    ' pixel precision
                    ' this slides the bitmap beneath the far grid limits with limited
                    ' exposure

                    m_gra.DrawLine(gp_pen, 0, y1, pb_main.Width, y1)
                    y1 = y1 - (grid_size / gfx_zoom)

                Loop

                ' The downward pass starts one spacing past the origin because the upward loop has
                ' already drawn the line at actual_y.
                y1 = actual_y + (grid_size / gfx_zoom)
                ' lines into the bitmap from the origin
                Do While y1 <= pb_main.Height
                    m_gra.DrawLine(gp_pen, 0, y1, pb_main.Width, y1)
                    y1 = y1 + (grid_size / gfx_zoom)
                Loop

                x1 = actual_x

                Do While x1 >= 0
                    m_gra.DrawLine(gp_pen, x1, 0, x1, pb_main.Height)
                    x1 = x1 - (grid_size / gfx_zoom)
                Loop

                '-----------------------------------------------------------------------------
                ' Draw the grid at x, y translation 
                ' from the origin and indefinitely to the limit of the display area.
                '-----------------------------------------------------------------------------
                x1 = actual_x + (grid_size / gfx_zoom)

                Do While x1 <= pb_main.Width
                    m_gra.DrawLine(gp_pen, x1, 0, x1, pb_main.Height)
                    x1 = x1 + (grid_size / gfx_zoom)
                Loop

            End If
        End If

    End Sub
    Private Sub do_axis()

        ' The world origin maps to -window * bit_zoom. When the origin is off screen, the axis
        ' line falls outside the picture box and is clipped.
        actual_x = (0 - window_x) * bit_zoom
        actual_y = (0 - window_y) * bit_zoom
        actual_w = pb_main.Width
        actual_h = pb_main.Height

        actual_h = pb_main.Height
        m_gra.DrawLine(Pens.Green, actual_x, 0, actual_x, actual_h)

        actual_w = pb_main.Width
        m_gra.DrawLine(Pens.Green, 0, actual_y, actual_w, actual_y)

        ' The red 8 px circle marks the centre of the picture box, not a world position.
        actual_x = pb_main.Width / 2
        actual_y = pb_main.Height / 2
        m_gra.DrawEllipse(Pens.Red, actual_x - 4, actual_y - 4, 8, 8)

    End Sub


End Class
End Namespace
