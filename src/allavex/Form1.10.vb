' Draws a scrollable data grid into an off-screen bitmap shown in the lpb picture box, and holds
' helpers for the map view and for sizing per-record arrays. setup_list_screen rebuilds the
' n_bit/n_gra surface before each paint; dsp_list_screen then paints a header row, a 70-pixel
' sidebar of status letters and the visible cells, starting at row_line_master and
' clm_field_master. setup_sbarz maps those same start positions and counts onto the scroll bars,
' using the row height that dsp_list_screen sets. lock_it and unlock_it bracket long jobs by
' showing accumulated text and disabling the panels. The map helpers read a resource stack, draw
' entities with message pumping and rotate points.
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the scroll bar ranges from data_count and fields_count while avoid_scroll_bar_change is
    ''' raised; it is lowered again only inside the nonzero data_count branch, so with no data it
    ''' stays True after this call.
    ''' </summary>
    Private Sub setup_sbarz()

        Dim qq As Single

        avoid_scroll_bar_change = True

        vsb.Minimum = 0
        ' Maximum runs five past the record count; with WinForms bars the highest reachable Value
        ' is Maximum - LargeChange + 1, so 100 records with a page of 18 can scroll to 88.
        vsb.Maximum = data_count + 5

        If data_count <> 0 Then
            ' Rows that fit, less 2, give a page step. Example: height 500 and row height 24 gives
            ' Int(20.8) - 2 = 18. list_scrn_row_hgt starts at 24 and dsp_list_screen sets it for the
            ' font in use.
            qq = Int(lpb.Height / list_scrn_row_hgt) - 2
            ' Clamp so a very short picture box still gives a page step of one row.
            If qq < 1 Then qq = 1
            vsb.LargeChange = qq
            ' Assigning Value outside Minimum..Maximum throws, so row_line_master must already lie
            ' within 0..data_count+5.
            vsb.Value = row_line_master
            vsb.SmallChange = 1

            hsb.Minimum = 0
            hsb.Maximum = fields_count + 1               'please dont forget userdata(0) is the line text field
            hsb.LargeChange = 3
            hsb.SmallChange = 1
            ' clm_field_master must lie within 0..fields_count+1 for the same reason.
            hsb.Value = clm_field_master

            avoid_scroll_bar_change = False
        End If

    End Sub

    ''' <summary>
    ''' Returns False without touching the surface when painting is suppressed, the window is
    ''' minimized or lpb is 30 pixels or less either way; otherwise replaces the bitmap and its
    ''' Graphics with new ones matching lpb's current size, so callers draw only after a True
    ''' result.
    ''' </summary>
    Friend Function setup_list_screen() As Boolean

        If ignore_dsp_list_screen = True Then
            setup_list_screen = False
            Exit Function
        End If

        If Me.WindowState = FormWindowState.Minimized Then
            setup_list_screen = False
            Exit Function
        End If

        If lpb.Width <= 30 Then
            setup_list_screen = False
            Exit Function
        End If

        If lpb.Height <= 30 Then
            setup_list_screen = False
            Exit Function
        End If

        ' The previous bitmap and Graphics are disposed before replacement, since a new pair is
        ' made on every repaint.
        If n_bit IsNot Nothing Then
            n_bit.Dispose()
        End If

        If n_gra IsNot Nothing Then
            n_gra.Dispose()
        End If

        n_bit = New Bitmap(lpb.Width, lpb.Height)
        n_gra = Graphics.FromImage(n_bit)
        ' Showing this bitmap as the image means a later lpb.Refresh displays whatever was drawn
        ' through n_gra.
        lpb.Image = n_bit

        setup_list_screen = True

    End Function

    ''' <summary>
    ''' An empty fb starts a new message with a header and blank line; a nonempty fb appends one
    ''' line, so text accumulates over calls until unlock_it clears it. The text is drawn on the
    ''' list screen unless just_map is True, and on the map screen when set_clear_scrnm returns
    ''' True, then both panels are disabled.
    ''' </summary>
    Friend Sub lock_it(ByVal fb As String, ByVal just_map As Boolean)

'--- called from main sub to put lock text on screen until finished

        If fb = "" Then
            lock_text = "Processing please wait..." + nl + nl
        Else
            lock_text = lock_text + fb + nl
        End If

        gp_brush.Color = Color.Blue
        ' The shared font is replaced on each call, disposing the previous one first.
        If pb_txta IsNot Nothing Then pb_txta.Dispose()
        pb_txta = New System.Drawing.Font("Microsoft Sans Serif", 18, GraphicsUnit.Pixel)

        If just_map = False Then
            If setup_list_screen() = True Then
                n_gra.Clear(Color.WhiteSmoke)
                n_gra.DrawString(lock_text, pb_txta, gp_brush, 0, 0)
                lpb.Refresh()
            End If
        End If

        If set_clear_scrnm() = True Then
            m_gra.DrawString(lock_text, pb_txta, gp_brush, 0, 0)
            mpb.Refresh()
        End If

        ' Input on both panels stays blocked until unlock_it runs.
        header_pana.Enabled = False
        main_pana.Enabled = False

    End Sub

    ''' <summary>
    ''' After this, a lock_it call with a nonempty fb starts from empty text, so the message shows
    ''' just that line with no header.
    ''' </summary>
    Friend Sub unlock_it()

        lock_text = ""
        header_pana.Enabled = True
        main_pana.Enabled = True

    End Sub

    ''' <summary>
    ''' Paints the whole grid from scratch: a measuring pass finds how many columns fit, then
    ''' background bands, grid lines, and finally one pass per screen row where row 0 is the header
    ''' and later rows are records starting at row_line_master.
    ''' </summary>
    Friend Sub dsp_list_screen()

        '--- display list of data

        Dim qq0 As Integer
        Dim qq2 As Integer
        Dim qq3 As Integer
        Dim qq4 As Integer


        ' The surface is rebuilt here, so each call starts on a bitmap the size of lpb.
        If setup_list_screen() = False Then Exit Sub
        n_gra.Clear(Color.WhiteSmoke)
        ' A negative current_index means no record is chosen, so cell and field selection are
        ' cleared to -1.
        If current_index < 0 Then
            cell_select_stat = -1
            current_field = -1
        End If

        ' This row height is what setup_sbarz later divides into to get its page step.
        list_scrn_row_hgt = 24
        If grid_font_size_large = True Then list_scrn_row_hgt = 30   'better when large twips etc

        '--- setup screen size rows/cols etc

        list_scrn_clm_tot = fields_count
        ' Counts the header row too. Example: height 500 / 24 = 20.83, so 20 rows.
        list_scrn_row_tot = Int(lpb.Height / list_scrn_row_hgt)


        '--- draw bounding column lines etc

        gp_brush.Color = Color.Black
        gp_pen.Width = 1

        ' qq0 becomes the pixel height of lines and fills: records left from row_line_master,
        ' capped at the rows that fit, plus one header row. Example: 30 records, start 25, 20 rows
        ' fit gives 5, then 5 * 24 + 24 = 144.
        qq0 = data_count - row_line_master
        If qq0 >= list_scrn_row_tot Then qq0 = list_scrn_row_tot
        qq0 = qq0 * list_scrn_row_hgt               'fixed damn size some problem
        qq0 = qq0 + list_scrn_row_hgt

        '--- now line by line data etc

        row_line = row_line_master

        If list_scrn_row_tot <> 0 Then               'at least one line

            ' Both stay -1 unless a column is measured; qq3 is set only when the selected column
            ' is visible.
            qq2 = -1                                     'primary bg start x
            qq3 = -1                                     'sec bg start x
            If list_scrn_clm_tot <> 0 Then               'at least one column

                clm_tally_x = 70
                clm_field = clm_field_master                  'start at top l col
                ' Measuring pass only: adds widths from clm_field_master until the right edge is
                ' passed or fields run out. The edge test comes before the add, so the last column
                ' may extend past lpb; width 400 with 100-pixel columns counts columns at 70, 170,
                ' 270 and 370, ending at 470.
                For afrog = 0 To list_scrn_clm_tot - 1        'column paint loop
                    If clm_tally_x >= lpb.Width Then Exit For
                    If clm_field >= list_scrn_clm_tot Then Exit For

                    If selected_grid_column = clm_field Then
                        qq3 = clm_tally_x
                        qq4 = fields_grid_width(clm_field)
                    End If

                    clm_tally_x = clm_tally_x + fields_grid_width(clm_field)
                    clm_field = clm_field + 1                    'next field0

                Next

                ' qq2 is the right edge of the last visible column and can exceed lpb.Width.
                qq2 = clm_tally_x                              'contains total width of all columns plus a bit
                drawRect.X = 0                                 'bg area selected header/sidebar
                drawRect.Y = 0
                drawRect.Width = qq2
                drawRect.Height = list_scrn_row_hgt
                cell_bg_col.Color = hdr_cell_bg_col
                n_gra.FillRectangle(cell_bg_col, drawRect)

                drawRect.X = 0                                 'bg area selected header/sidebar
                drawRect.Y = 0
                drawRect.Width = 70
                drawRect.Height = qq0
                n_gra.FillRectangle(cell_bg_col, drawRect)

                ' Visible columns start at x 70, so any recorded selected column has qq3 of at
                ' least 70.
                If qq3 > 0 Then

                    cell_bg_col.Color = Color.LemonChiffon         'selected col
                    drawRect.X = qq3
                    drawRect.Y = 0
                    drawRect.Width = qq4
                    drawRect.Height = qq0
                    n_gra.FillRectangle(cell_bg_col, drawRect)

                End If

                '---- draw column lines widths

                clm_tally_x = 70                               'all lines after sidebar always
                clm_field = clm_field_master
                gp_pen.Color = Color.Gray

                n_gra.DrawLine(gp_pen, clm_tally_x, 0, clm_tally_x, qq0)         'start line
                For afrog = 0 To list_scrn_clm_tot - 1
                    If clm_tally_x >= lpb.Width Then Exit For
                    If clm_field >= list_scrn_clm_tot Then Exit For
                    n_gra.DrawLine(gp_pen, clm_tally_x + fields_grid_width(clm_field), 0, clm_tally_x + fields_grid_width(clm_field), qq0)
                    clm_tally_x = clm_tally_x + fields_grid_width(clm_field)                        'now properly left spaced right
                    clm_field = clm_field + 1
                Next

                '--- draw row lines

                row_tally_y = 0
                ' Loops up to list_scrn_row_tot + 1 times but stops once the next line would fall
                ' below qq0.
                For frog = 0 To list_scrn_row_tot
                    row_tally_y = row_tally_y + list_scrn_row_hgt
                    If row_tally_y > qq0 Then Exit For
                    n_gra.DrawLine(gp_pen, 0, row_tally_y, qq2, row_tally_y)        'draw row over entire screen
                Next

            End If

            row_tally_y = 0
            ' Main paint loop; row_tally_y moves down one row height per pass whether or not
            ' anything is drawn.
            For frog = 0 To list_scrn_row_tot

                ' The header row is always drawn; data rows only while records remain, and nothing
                ' at all when there are no fields.
                If (frog = 0 Or row_line < data_count) AndAlso list_scrn_clm_tot <> 0 Then

                    clm_tally_x = 0
                    clm_field = clm_field_master
                    cell_bdr_col.Color = Color.Gray
                    cell_txt_col.Color = hdr_cell_txt_col
                    cell_bg_col.Color = lhdr_cell_bg_col
                    clm_cell_width = 70
                    atext = ""

                    If frog <> 0 Then
                        If current_index = row_line Then              'hightlight if so and ok
                            cell_bg_col.Color = fld_cell_bg_indx_col
                            cell_bdr_col.Color = Color.Black
                            cell_txt_col.Color = Color.Black
                        End If

                        ' The disabled, marked, error and userdata values tested below are read
                        ' right after this call for the current row_line.
                        update_fields_userdata(row_line, 2, True)
                        ' Letters and colours are applied in order, so later ones win. Example:
                        ' disabled, marked and with data errors gives pink, then green, red
                        ' skipped because disabled, text "DME" on green.
                        If fields_svr_disabledd = True Then
                            atext = atext + "D"
                            cell_bg_col.Color = Color.LightPink
                        End If
                        If fields_svr_marked = True Then
                            cell_bg_col.Color = Color.LightGreen
                            atext = atext + "M"
                        End If
                        If fields_data_errors_countt <> 0 Then
                            If fields_svr_disabledd = False Then cell_bg_col.Color = Color.Red
                            atext = atext + "E"
                        Else
                            If fields_draw_errors_countt <> 0 Then
                                cell_bg_col.Color = Color.Orange
                                atext = atext + "W"
                            End If
                        End If
                        ' Gray is used for the V case only when no other letter was set.
                        If xyz_count = 0 Then
                            If atext = "" Then cell_bg_col.Color = Color.Gray
                            atext = atext + "V"
                        End If
                        drawRect.X = clm_tally_x
                        drawRect.Y = row_tally_y
                        drawRect.Width = clm_cell_width
                        drawRect.Height = list_scrn_row_hgt
                        ' The selected record gets the whole 70-pixel sidebar cell filled in the
                        ' index colour and outlined.
                        If current_index = row_line Then
                            gp_brush.Color = fld_cell_bg_indx_col
                            n_gra.FillRectangle(gp_brush, drawRect)                  'bg fill
                            gp_pen.Width = 1
                            gp_pen.Color = cell_bdr_col.Color                          'get ready for border draw after inside event count
                            n_gra.DrawRectangle(gp_pen, drawRect)
                        End If

                        ' With letters present the sidebar splits: letters right-aligned in the
                        ' right half, and drawRect narrowed so the row text at the left fits the
                        ' left half. Example: 70 gives two 35-pixel halves.
                        If atext <> "" Then                      'col1 svr now mapped seperately
                            drawRect.Width = clm_cell_width / 2
                            drawRect2.X = clm_tally_x + (clm_cell_width / 2)              'in centre
                            drawRect2.Y = row_tally_y
                            drawRect2.Width = clm_cell_width / 2
                            drawRect2.Height = list_scrn_row_hgt
                            n_gra.FillRectangle(cell_bg_col, drawRect2)                  'bg fill
                            gp_pen.Width = 1
                            gp_pen.Color = cell_bdr_col.Color                          'get ready for border draw after inside event count
                            n_gra.DrawRectangle(gp_pen, drawRect2)                  'border
                            gp_brush.Color = Color.Black
                            If pb_txta IsNot Nothing Then pb_txta.Dispose()
                            ' Font height is the row height less 12 pixels: 12 for 24-pixel rows,
                            ' 18 for 30-pixel rows.
                            pb_txta = New System.Drawing.Font("Microsoft Sans Serif", CSng(list_scrn_row_hgt - 12), GraphicsUnit.Pixel)
                            n_gra.DrawString(atext, pb_txta, gp_brush, drawRect2, format_right)
                        End If

                        atext = fields_userdata(0)                 'col0
                        If fields_count > 1 Then
                            ' Field 1's text is appended to field 0's unless field 1's type is 100
                            ' or 108.
                            If fields_typea(1) <> 100 And fields_typea(1) <> 108 Then   'not svr zz1 zz2
                                atext = atext + fields_userdata(1)                     'col1
                            End If
                        End If

                        If pb_txta IsNot Nothing Then pb_txta.Dispose()
                        pb_txta = New System.Drawing.Font("Microsoft Sans Serif", CSng(list_scrn_row_hgt - 12), GraphicsUnit.Pixel)
                        n_gra.DrawString(atext, pb_txta, cell_txt_col, drawRect, format_left)

                    End If

                    '--- now do usual stuff for all col/rows

                    clm_tally_x = clm_tally_x + clm_cell_width          'sow col1 starts after sidebar
                    For afrog = 0 To list_scrn_clm_tot - 1
                        If clm_tally_x >= lpb.Width Then Exit For
                        If clm_field >= list_scrn_clm_tot Then Exit For

                        clm_cell_width = fields_grid_width(clm_field)
                        drawRect.X = clm_tally_x
                        drawRect.Y = row_tally_y
                        drawRect.Width = clm_cell_width
                        drawRect.Height = list_scrn_row_hgt
                        ' Data cell background priority, last wins: default, sky blue inside the
                        ' selection range, red on a field data error, then on the current record
                        ' the index colour, red again on error, and the selected-cell colour last,
                        ' which also covers an error.
                        cell_bg_col.Color = fld_cell_bg_col
                        cell_txt_col.Color = fld_cell_txt_col
                        If frog = 0 Then                              'title
                            cell_txt_col.Color = hdr_cell_txt_col
                            If selected_grid_column = clm_field Then cell_txt_col.Color = Color.Black
                        Else
                            If list_select_stat = True Then
                                If row_line >= list_select_start Then
                                    If row_line <= list_select_end Then
                                        cell_bg_col.Color = Color.SkyBlue
                                    End If
                                End If
                            End If
                            ' A value of zero or more marks an error for that field; negative
                            ' means none.
                            If fields_data_error(clm_field) >= 0 Then cell_bg_col.Color = Color.Red 'data error glitch
                            If current_index = row_line Then
                                cell_bg_col.Color = fld_cell_bg_indx_col
                                If fields_data_error(clm_field) >= 0 Then cell_bg_col.Color = Color.Red
                                If cell_select_stat >= 0 Then
                                    If current_field = clm_field Then
                                        cell_bg_col.Color = fld_scell_bg_col
                                    End If
                                End If
                            End If
                        End If

                        atext = get_list_edit_screen_usertext(clm_field, False)
                        If frog = 0 Then                              'title
                            atext = fields_gridtitle(clm_field)           'but names are already mult riggered to fit first in 1st parse of each row blocks event name size as 1 only each col change after that though
                        End If

                        ' Cells of 5 pixels or less are skipped. A fill is drawn only for a
                        ' non-default colour and inset by one pixel so the grid lines stay
                        ' visible; a border is added only when cell_bdr_col is not gray, which in
                        ' this method happens on the current record's row.
                        If drawRect.Width > 5 Then
                            If cell_bg_col.Color <> fld_cell_bg_col Then
                                If cell_bdr_col.Color <> Color.Gray Then
                                    gp_pen.Color = cell_bdr_col.Color       'our set above
                                    n_gra.DrawRectangle(gp_pen, drawRect)
                                End If
                                drawRect2.X = drawRect.X + 1
                                drawRect2.Y = drawRect.Y + 1
                                drawRect2.Width = drawRect.Width - 1
                                drawRect2.Height = drawRect.Height - 1
                                n_gra.FillRectangle(cell_bg_col, drawRect2)         'bg fill but only inside mostly white surrounds
                            End If

                            ' Text needs more than 10 pixels of width; header text is one pixel
                            ' smaller than cell text, 11 against 14 for 24-pixel rows.
                            If drawRect.Width > 10 Then
                                If frog = 0 Then
                                    Using cell_font As New System.Drawing.Font("Microsoft Sans Serif", CSng(list_scrn_row_hgt - 13), GraphicsUnit.Pixel) 'set font size based on current zoom to screen
                                        n_gra.DrawString(atext, cell_font, cell_txt_col, drawRect, format_centre)
                                    End Using
                                Else
                                    Using cell_font As New System.Drawing.Font("Microsoft Sans Serif", CSng(list_scrn_row_hgt - 10), GraphicsUnit.Pixel) 'set font size based on current zoom to screen
                                        n_gra.DrawString(atext, cell_font, cell_txt_col, drawRect, format_centre)
                                    End Using
                                End If
                            End If
                        End If

                        clm_tally_x = clm_tally_x + clm_cell_width
                        clm_field = clm_field + 1                    'next field0

                    Next

                    qq2 = clm_tally_x
                End If

                ' The header pass does not use up a record, so the first data row shows
                ' row_line_master.
                If frog <> 0 Then row_line = row_line + 1
                row_tally_y = row_tally_y + list_scrn_row_hgt                   'next row pos
            Next

        End If

        ' The finished bitmap is shown before the status bar is updated.
        lpb.Refresh()
        do_status_barr()

    End Sub

    ''' <summary>
    ''' Draws trimmed text centred horizontally with ellipsis trimming in the given box on n_gra;
    ''' sizes under 5 pixels or blank text draw nothing. gp_brush is left set to black.
    ''' </summary>
    Friend Sub draw_field_text(ByVal naz As String, ByVal xx1 As Integer, ByVal yy1 As Integer, ByVal ww1 As Integer, ByVal hh1 As Integer, ByVal tsize As Single)

        If tsize < 5 Then Exit Sub

        Using field_font As New System.Drawing.Font("Microsoft Sans Serif", tsize, GraphicsUnit.Pixel)
            Using sf_base As New StringFormat
                sf_base.Trimming = StringTrimming.EllipsisCharacter
                sf_base.Alignment = StringAlignment.Center
                Dim rectBase1 As New RectangleF(xx1, yy1, ww1, hh1)
                gp_brush.Color = Color.Black
                naz = Trim(naz)
                If naz <> "" Then
                    n_gra.DrawString(naz, field_font, gp_brush, rectBase1, sf_base)
                End If
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Reads typed entries from position gpim in the paired id and data arrays until the first
    ''' negative id: id 5 sets the colour, 1 sets zz2 and 0 sets zz1, each stat flag first reset so
    ''' missing kinds read False. Example: ids 5, 1, -1 at 10 with just_getset_color True returns
    ''' after the colour with resource_index 11 and zz2 unread.
    ''' </summary>
    Friend Sub unpackar_resource(ByVal just_getset_color As Boolean, ByVal gpim As Integer)

        '--- unpack bisto out into resource_, zz1, zz2 colour etc (actually stack but only one colour allowed)

        resource_index = gpim
        resource_zz1_stat = False
        resource_zz2_stat = False
        resource_colour_stat = False
        Do While True
            If lipod_rz_stak_idd(resource_index) < 0 Then Exit Do       'no more
            If lipod_rz_stak_idd(resource_index) = 5 Then               'colour
                resource_colour_stat = True
                resource_color = lipod_rz_stak_data(resource_index)                   'different format to zz2
                ' The pen colour is set here as well, so later drawing with dspar_pen uses this
                ' entry's colour.
                dspar_pen.Color = Color.FromArgb(get_col_from_cad(lipod_rz_stak_data(resource_index)))
                resource_index = resource_index + 1
                If just_getset_color = True Then
                    Exit Sub
                End If
            ElseIf lipod_rz_stak_idd(resource_index) = 1 Then
                resource_zz2_stat = True
                resource_zz2 = lipod_rz_stak_data(resource_index)
                resource_index = resource_index + 1
            ElseIf lipod_rz_stak_idd(resource_index) = 0 Then
                resource_zz1_stat = True
                resource_zz1 = lipod_rz_stak_data(resource_index)
                resource_index = resource_index + 1
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Draws entities 0 to lipoo_total - 1 through do_entity, pumping messages after each so
    ''' stop_ffs or run_statar can change mid-loop. A stop_ffs exit returns before the final count
    ''' is added to tot_ents_drawn_count; a run_statar exit still adds it.
    ''' </summary>
    Private Sub display_dxf_map()

        Dim dxf_frog As Integer

        tot_ents_drawn_count = 0
        ents_drawn_counta = 0
        If map_dxf_statas = False Then Exit Sub
        If lipoo_total = 0 Then Exit Sub
        For dxf_frog = 0 To lipoo_total - 1
            do_entity(dxf_frog)
            Application.DoEvents()
            If stop_ffs = True Then Exit Sub
            If run_statar <> 0 Then Exit For   'from form2 svr go job
            ' The running count is folded into the total every 500, and the remainder after the
            ' loop.
            If ents_drawn_counta >= 500 Then
                tot_ents_drawn_count = tot_ents_drawn_count + ents_drawn_counta
                ents_drawn_counta = 0
            End If
        Next
        tot_ents_drawn_count = tot_ents_drawn_count + ents_drawn_counta

    End Sub

    ''' <summary>
    ''' Rotates the target point about the base by roti degrees and leaves the result in xx1 and
    ''' yy1. Y is negated before the bearing and distance are taken and negated back after the
    ''' offset, flipping the y axis for the angle work.
    ''' </summary>
    Private Sub mod_rot_xy(ByVal roti As Single, ByVal base_x As Double, ByVal base_y As Double, ByVal targ_x As Double, ByVal targ_y As Double)

        '--- gets xy about base xy using offset angle given

        Dim beary As Single
        Dim disty As Double
        Dim qx As Double
        Dim qy As Double

        beary = get_bearing(base_x, base_y * -1, targ_x, targ_y * -1)
        disty = get_distance_double(base_x, base_y * -1, targ_x, targ_y * -1)

        beary = beary + roti
        ' A single wrap keeps the bearing in range for rotations within one turn. Example: 350 +
        ' 20 = 370 becomes 10.
        If beary > 360 Then beary = beary - 360
        If beary < 0 Then beary = beary + 360

        qx = get_ofst_x_dub(beary, disty)
        qy = get_ofst_y_dub(beary, disty) * -1

        xx1 = base_x + qx
        yy1 = base_y + qy

    End Sub

    ''' <summary>
    ''' Resizes every per-record tree, canopy, true and trace array to data_count entries; ReDim
    ''' without Preserve resets them to defaults, and a count of zero gives empty arrays. Each draw
    ''' stack is reset to a count of zero with a two by one array, then the house arrays are sized.
    ''' </summary>
    Private Sub setup_true_trace_canopy_arrayz()

        '--- now done in mains init for dyna run anyway

        Dim dim1 As Integer


        ReDim tree_data_loadedd(data_count - 1)
        ReDim tree_centre_on_screen(data_count - 1)
        ReDim tree_data_north_lower(data_count - 1)
        ReDim tree_data_south_lower(data_count - 1)
        ReDim tree_data_east_lower(data_count - 1)
        ReDim tree_data_west_lower(data_count - 1)
        ReDim tree_data_north_upperr(data_count - 1)
        ReDim tree_data_south_upper(data_count - 1)
        ReDim tree_data_east_upper(data_count - 1)
        ReDim tree_data_west_upper(data_count - 1)
        ReDim tree_limitar_left(data_count - 1)
        ReDim tree_limita_right(data_count - 1)
        ReDim tree_limita_top(data_count - 1)
        ReDim tree_limita_bott(data_count - 1)
        ReDim tree_data_hgt(data_count - 1)
        ReDim tree_data_lhgtt(data_count - 1)
        ReDim tree_data_tagg(data_count - 1)
        ReDim tree_data_typa(data_count - 1)
        ReDim tree_data_catt(data_count - 1)
        ReDim tree_data_catt_col(data_count - 1)
        ReDim tree_data_catt_ccii(data_count - 1)
        ReDim tree_data_catt_nsgggg(data_count - 1)

        If data_count <> 0 Then
            For dim1 = 0 To data_count - 1
                tree_data_loadedd(dim1) = False
                tree_centre_on_screen(dim1) = False
            Next
        End If

        ReDim canopy_rebuild_area(data_count - 1)
        ReDim canopy_rebuild_count(data_count - 1)
        ReDim canopy_rebuild_indexx(data_count - 1)
        ReDim canopy_rebuildd(data_count - 1)
        canopy_shad_xy_drawstak_count = 0
        ReDim canopy_shad_xy_drawstakk(1, 0)

        ReDim true_rebuild_count(data_count - 1)
        ReDim true_rebuild_indexx(data_count - 1)
        ReDim true_rebuild_area(data_count - 1)
        ReDim true_rebuildd(data_count - 1)
        true_shad_xy_drawstak_count = 0
        ReDim true_shad_xy_drawstakk(1, 0)

        ReDim trace_rebuild_count(data_count - 1)
        ReDim trace_rebuild_index(data_count - 1)
        ReDim trace_rebuild(data_count - 1)
        trace_shad_xy_drawstak_count = 0
        ReDim trace_shad_xy_drawstakk(1, 0)

        If data_count <> 0 Then            'none (only at initial anyway)

            For dim1 = 0 To data_count - 1
                ' Every canopy starts marked for rebuild while true and trace rebuilds start off;
                ' -1 indexes mean nothing is on a draw stack yet for that record.
                canopy_rebuildd(dim1) = True         'set all to on oot initially
                canopy_rebuild_indexx(dim1) = -1     'no xy in drawstak at start for this element
                canopy_rebuild_area(dim1) = -1
                true_rebuildd(dim1) = False
                true_rebuild_indexx(dim1) = -1
                trace_rebuild(dim1) = False
                trace_rebuild_index(dim1) = -1
            Next

        End If

        setup_house_arrays()

    End Sub

    ''' <summary>
    ''' Sizes the house rebuild arrays to houses_count and empties the house draw stack; the centre
    ''' array holds two values per house. With no houses it returns after sizing, leaving nothing to
    ''' initialise.
    ''' </summary>
    Private Sub setup_house_arrays()

        Dim flip1 As Integer

        ReDim house_rebuild_count(houses_count - 1)
        ReDim house_rebuild_index(houses_count - 1)
        ReDim house_rebuildd(houses_count - 1)
        ReDim houses_rebuild_lowest_x(houses_count - 1)
        ReDim houses_rebuild_highest_x(houses_count - 1)
        ReDim houses_rebuild_lowest_y(houses_count - 1)
        ReDim houses_rebuild_highest_y(houses_count - 1)
        ReDim houses_rebuild_centar(1, houses_count - 1)
        ReDim houses_rebuild_widdy(houses_count - 1)
        ReDim houses_rebuild_hgtyy(houses_count - 1)
        ReDim houses_rebuild_perim(houses_count - 1)
        ReDim houses_rebuild_area(houses_count - 1)
        house_shad_xy_drawstak_count = 0
        ReDim house_shad_xy_drawstakk(1, 0)
        If houses_count = 0 Then Return
        For flip1 = 0 To houses_count - 1
            ' Each house starts not marked for rebuild, with -1 for no stack position and for area
            ' and perimeter not yet worked out.
            house_rebuildd(flip1) = False
            house_rebuild_index(flip1) = -1
            houses_rebuild_area(flip1) = -1
            houses_rebuild_perim(flip1) = -1
        Next

    End Sub

End Class

End Namespace
