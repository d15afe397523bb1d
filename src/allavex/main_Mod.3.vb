' Measures how much of a map area is covered by house shadows, using an off-screen bitmap, and
' also checks a data record's field values and reads help text. setup_an_P_area sizes P_bit to an
' area's polygon, clears it black and clips P_gra to that polygon. The draw_an_P_house routines
' then fill shadow polygons white, and countup_Pixy counts the painted pixels. Calls must run in
' that order, and LOCKBIT_make_lookup_table must run before any count. Several routines return
' results through module-level variables, such as the get_true_or_field_value_return_* set,
' unload_ptt/unload_mtt and fields_svr_*, rather than through return values.
Option Strict Off
Option Explicit On

Imports allavex.shadow
Imports System.Drawing.Imaging
Imports System.IO

Namespace allavex
Partial Module main_mod

    ''' <summary>
    ''' Scratch state for countup_Pixy, kept at module level and overwritten on every call.
    ''' </summary>
    Private Dim LOCKBIT_rect As Rectangle
    Private Dim LOCKBIT_bmpData As BitmapData
    Private Dim LOCKBIT_ptr As IntPtr
    Private Dim LOCKBIT_bytes As Integer
    Private Dim LOCKBIT_yloop As Integer

    Private Dim LOCKBIT_kount As Integer

    ''' <summary>
    ''' Drawing surface over P_bit. setup_an_P_area disposes and recreates it, so a reference to it
    ''' goes stale after each setup call.
    ''' </summary>
    Friend Dim P_gra          As Graphics
    Friend Dim sr As StreamReader
    Friend Dim sw As StreamWriter
    ''' <summary>
    ''' Result type of get_true_or_field_value: -4 blank input, 0 literal number, 1 field value
    ''' found, -1 unknown field name, -2 empty field, -3 not numeric.
    ''' </summary>
    Friend Dim get_true_or_field_value_return_type As Short
    Friend Dim get_true_or_field_value_return_index As Integer
    Friend Dim get_true_or_field_value_return_double As Double
    Friend Dim get_true_or_field_value_return_string As String
    ''' <summary>
    ''' Set by update_fields_userdata: unload_ptt is the type field joined to the tag field, and
    ''' unload_mtt is the name field.
    ''' </summary>
    Friend Dim unload_ptt As String
    Friend Dim unload_mtt As String
    ''' <summary>
    ''' Flags and xyz string from the last unpack_data_linea call. update_fields_userdata copies
    ''' them into the fields_svr_* set.
    ''' </summary>
    Friend Dim unpack_svr_marked As Boolean
    Friend Dim unpack_svr_disabledd As Boolean
    Friend Dim unpack_svr_mtypa As Short
    Friend Dim unpack_svr_xyz As String
    Friend Dim fields_svr_marked As Boolean
    Friend Dim fields_svr_disabledd As Boolean
    Friend Dim fields_svr_mtypa As Short
    Friend Dim fields_svr_xyz As String
    ''' <summary>
    ''' Fills LOCKBIT_looky so that each entry 0 to 255 holds the number of 1 bits in that byte
    ''' value. For example, 200 (binary 11001000) gives 3.
    ''' </summary>
    Friend Sub LOCKBIT_make_lookup_table()

        For bloopy As Integer = 0 To 255 Step 1

            Dim bitcount As Byte = 0

            Dim bb As Byte = CByte(bloopy)

            If (bb And 1) = 1 Then bitcount += 1
            If (bb And 2) = 2 Then bitcount += 1
            If (bb And 4) = 4 Then bitcount += 1
            If (bb And 8) = 8 Then bitcount += 1
            If (bb And 16) = 16 Then bitcount += 1
            If (bb And 32) = 32 Then bitcount += 1
            If (bb And 64) = 64 Then bitcount += 1
            If (bb And 128) = 128 Then bitcount += 1

            LOCKBIT_looky(bloopy) = bitcount

        Next bloopy

    End Sub
    ''' <summary>
    ''' Counts the set pixels in P_bit read as 24bpp, using LOCKBIT_looky: a white pixel holds 24 set
    ''' bits. Areas are cleared black and shapes filled white, so the result is the painted pixel
    ''' count. LOCKBIT_make_lookup_table must have run first.
    ''' </summary>
    Friend Function countup_Pixy() As Integer

        'Step 1: Lock the bitmap in system memory
        LOCKBIT_kount = 0
        LOCKBIT_rect = New Rectangle(0, 0, P_bit.Width, P_bit.Height)

        LOCKBIT_bmpData = P_bit.LockBits(LOCKBIT_rect, ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)

        'Step 2: Get the pointer to the FIRST scan line of data
        LOCKBIT_ptr = LOCKBIT_bmpData.Scan0

        'Step 3: Declare an array to hold the bytes of the bitmap.
        'THIS USES THE FORMAT BELOW...NOT THE ACTUAL FORMAT OF THE IMAGE
        LOCKBIT_bytes = Math.Abs(LOCKBIT_bmpData.Stride) * P_bit.Height
        ReDim LOCKBIT_rgbValues(LOCKBIT_bytes - 1)

        'Step 4: Copy the RGB values into the array
        System.Runtime.InteropServices.Marshal.Copy(LOCKBIT_ptr, LOCKBIT_rgbValues, 0, LOCKBIT_bytes)

        ' Every byte is counted, stride padding included, so padding must be zero or absent for
        ' the count to be exact.
        For LOCKBIT_yloop = 0 To LOCKBIT_bytes - 1

            LOCKBIT_kount += LOCKBIT_looky(LOCKBIT_rgbValues(LOCKBIT_yloop))

        Next LOCKBIT_yloop

        'Step 5:  Put the bitmap back to original state
        P_bit.UnlockBits(LOCKBIT_bmpData)

        ' A fully white 24bpp pixel adds 8 bits for each of its 3 bytes, so the total is divided
        ' by 24. Integer division drops the bits from partly painted edge pixels that don't add up
        ' to a whole pixel.
        Return LOCKBIT_kount \ 24

    End Function

    ''' <summary>
    ''' Fills the shadow polygon already held in xya_plot_array, relative to area areal's centre. It
    ''' expects the same bitmap setup that setup_an_P_area did for that area.
    ''' </summary>
    Friend Sub draw_an_P_house_for_ANAr(ByVal jeka As Integer, ByVal areal As Integer)

        If xya_plot_array_count < 2 Then Return

        ReDim gp_com(xya_plot_array_count - 1)

        Dim xp As Double, yp As Double

        For loop1_short = 0 To xya_plot_array_count - 1 Step 1

            'get the shadow point
            xp = xya_plot_array(1, loop1_short)
            ' The third row holds y already negated by the load loop, so this flip restores the
            ' original sign.
            yp = xya_plot_array(2, loop1_short) * -1


            'translate the shadow point
            xp -= areas_centar(0, areal)
            yp -= areas_centar(1, areal)


            ' Map units are converted to bitmap pixels by scaling with map_units_factor_inverse
            ' and then dividing by 100. For example, with a factor of 1, a point 500 units right
            ' of the centre lands 5 pixels right of the bitmap middle.
            xp *= map_units_factor_inverse
            yp *= map_units_factor_inverse

            xp /= 100
            yp /= 100

            ' Adding half the bitmap size puts the area centre at the bitmap middle, matching the
            ' offset used in setup_an_P_area.
            gp_com(loop1_short).x = CSng(xp + (P_bit.Width / 2))
            gp_com(loop1_short).y = CSng(yp + (P_bit.Height / 2))

        Next loop1_short

        ' The fill is white so that countup_Pixy sees 24 set bits per pixel. The clip set by
        ' setup_an_P_area limits it to the area polygon.
        P_gra.FillPolygon(Brushes.White, gp_com)


    End Sub

    ''' <summary>
    ''' Loads house jeka's shadow outline into xya_plot_array and fills it white, relative to the
    ''' centre of the area in areas_current.
    ''' </summary>
    Friend Sub draw_an_P_house_AREA(ByVal jeka As Integer)

        'if no area then get out of here

        If areas_current < 0 Then Return

        'draw the house without window edges

        chk_array("xya_redim", house_rebuild_count(jeka), -1, True)

        ' Each house's shadow vertices sit in house_shad_xy_drawstakk as a slice starting at
        ' house_rebuild_index(jeka), house_rebuild_count(jeka) long. Each vertex is stored
        ' relative to the house centre, so the centre is added back here.
        xya_plot_array_count = 0

        For loop1_int = house_rebuild_index(jeka) To house_rebuild_index(jeka) + house_rebuild_count(jeka) - 1 Step 1

            xya_plot_array(0, xya_plot_array_count) = 0 'z value
            xya_plot_array(1, xya_plot_array_count) = house_shad_xy_drawstakk(0, loop1_int) + houses_rebuild_centar(0, jeka)
            xya_plot_array(2, xya_plot_array_count) = (house_shad_xy_drawstakk(1, loop1_int) + houses_rebuild_centar(1, jeka)) * -1

            xya_plot_array_count += 1


        Next loop1_int

        'translate to clipping region
        Dim x As Double, y As Double
        '*******now check for legality
        'now transpose onto the clipping region
        If xya_plot_array_count < 3 Then Return

        ' Unlike the ANAr variant, this loop uses the third row as stored, keeping the sign flip
        ' from the load loop.
        ReDim gp_com(xya_plot_array_count - 1)
        For loop1_short = 0 To xya_plot_array_count - 1 Step 1

            x = xya_plot_array(1, loop1_short)
            y = xya_plot_array(2, loop1_short)

            'translate the shadow point
            x -= areas_centar(0, areas_current)
            y -= areas_centar(1, areas_current)

            x *= map_units_factor_inverse
            y *= map_units_factor_inverse
            x /= 100
            y /= 100

            gp_com(loop1_short).X = CSng(x + P_bit.Width / 2)
            gp_com(loop1_short).Y = CSng(y + P_bit.Height / 2)

        Next loop1_short

        P_gra.FillPolygon(Brushes.White, gp_com)

    End Sub
    ''' <summary>
    ''' Fills xya_plot_array with house jeka's shadow outline in map coordinates, with the z row set
    ''' to 0 and y stored negated. It returns True only when at least three vertices exist, enough
    ''' for a polygon.
    ''' </summary>
    Friend Function load_house_shad_xya(ByVal jeka As Integer) As Boolean
        chk_array("xya_redim", house_rebuild_count(jeka), -1, True)

        xya_plot_array_count = 0


        For loop1_int = house_rebuild_index(jeka) To house_rebuild_index(jeka) + house_rebuild_count(jeka) - 1 Step 1
            xya_plot_array(0, xya_plot_array_count) = 0 'z value for ANA-r
            xya_plot_array(1, xya_plot_array_count) = house_shad_xy_drawstakk(0, loop1_int) + houses_rebuild_centar(0, jeka)
            xya_plot_array(2, xya_plot_array_count) = (house_shad_xy_drawstakk(1, loop1_int) + houses_rebuild_centar(1, jeka)) * -1
            xya_plot_array_count += 1
        Next loop1_int

        If xya_plot_array_count < 3 Then Return False Else Return True

    End Function
    ''' <summary>
    ''' Black clears every byte to zero, so unpainted pixels add nothing to countup_Pixy.
    ''' </summary>
    Friend Sub clear_an_P_area()

        P_gra.Clear(Color.Black)
    End Sub
    ''' <summary>
    ''' Builds a fresh P_bit and P_gra for area jeka. The bitmap is sized to the area's pixel
    ''' bounding box and clipped to the area polygon, so later white fills only count where they
    ''' overlap the area.
    ''' </summary>
    Friend Sub setup_an_P_area(ByVal jeka As Integer)
        'first find out just how large this sucker is

        ReDim gp_com(areas_pozz_count(jeka) - 1)
        Dim xp As Double, yp As Double

        Dim xmin As Integer, ymin As Integer, xmax As Integer, ymax As Integer
        For loop1_short = 0 To areas_pozz_count(jeka) - 1 Step 1

            'get the shadow point
            xp = areas_pozz(loop1_short, 0, jeka)
            yp = areas_pozz(loop1_short, 1, jeka)


            'translate the shadow point
            xp -= areas_centar(0, jeka)
            yp -= areas_centar(1, jeka)


            xp *= map_units_factor_inverse
            yp *= map_units_factor_inverse

            xp /= 100
            yp /= 100

            ' The first vertex seeds the bounding box, and later vertices only widen it.
            If loop1_short = 0 Then
                xmin = CInt(xp)
                ymin = CInt(yp)
                xmax = CInt(xp)
                ymax = CInt(yp)
            Else
                If xp < xmin Then xmin = CInt(xp)
                If yp < ymin Then ymin = CInt(yp)

                If xp > xmax Then xmax = CInt(xp)
                If yp > ymax Then ymax = CInt(yp)

            End If


            ' The points are kept relative to the area centre for now, and they are shifted to
            ' bitmap coordinates once the bitmap size is known.
            gp_com(loop1_short).x = CSng(xp)
            gp_com(loop1_short).y = CSng(yp)

        Next loop1_short

        'now have a mincd point maxcd point
        xmin = xmax - xmin
        ' xmin and ymin are reused here to hold the box width and height.
        ymin = ymax - ymin

        ' sx1 holds how many whole 32-pixel blocks fit in the width. The check below uses it to
        ' detect a remainder.
        sx1 = CSng(Int(xmin / 32))
        ' Rounding the width up to a multiple of 32 makes each 24bpp row exactly fill its 4-byte
        ' stride, so countup_Pixy counts no padding bytes. For example, a 70-pixel extent becomes
        ' 96 and 64 stays 64. Height is not rounded.
        If sx1 * 32 <> xmin Then xmin = CInt((sx1 + 1) * 32)

        ' The old bitmap and graphics are disposed before being replaced, so that each area gets
        ' its own correctly sized surface.
        If P_bit IsNot Nothing Then P_bit.Dispose()
        If P_gra IsNot Nothing Then P_gra.Dispose()
        P_bit = New Bitmap(xmin, ymin)
        P_gra = Graphics.FromImage(P_bit)

        clear_an_P_area()

        'translate the values
        For loop1_short = 0 To areas_pozz_count(jeka) - 1 Step 1

            'translate
            gp_com(loop1_short).x += CSng(P_bit.Width / 2)
            gp_com(loop1_short).y += CSng(P_bit.Height / 2)
            'exchange for center of pointd should be zero,zerod
        Next loop1_short


        Dim gp As New Drawing2D.GraphicsPath
        Dim gx As Region


        gp.AddPolygon(gp_com)

        gx = New Region(gp)
        ' Replace discards any earlier clip. From here on, every fill on P_gra is limited to the
        ' area polygon.
        P_gra.SetClip(gx, System.Drawing.Drawing2D.CombineMode.Replace)
        gx.Dispose()
        gp.Dispose()

    End Sub
    ''' <summary>
    ''' Even-odd ray test on the slice of xya_plot_array starting at bindex, using row 1 as x and
    ''' row 2 as y. It toggles once for each edge that crosses the horizontal line through (xt, yt)
    ''' to the right of xt.
    ''' </summary>
    Friend Function is_point_inside_xya_indexed_polygonn(ByVal bindex As Integer, ByVal bcount As Integer, ByVal xt As Double, ByVal yt As Double) As Boolean
        'check if the point needs to be on the clipped shadow

        If bcount < 2 Then Return False


        Dim j As Integer
        Dim toggle As Integer
        Dim i As Integer
        toggle = 0
        j = 0
        i = bcount - 1
        Do While j < bcount

            ' The half-open comparison (<= on one end, < on the other) counts a vertex shared by
            ' two edges only once. It also skips horizontal edges, so the division below never
            ' divides by zero.
            If (xya_plot_array(2, j + bindex) <= yt And yt < xya_plot_array(2, i + bindex)) Or (xya_plot_array(2, i + bindex) <= yt And yt < xya_plot_array(2, j + bindex)) Then
                'point is on an edge
                If xt - xya_plot_array(1, j + bindex) < (xya_plot_array(1, i + bindex) - xya_plot_array(1, j + bindex)) * (yt - xya_plot_array(2, j + bindex)) / (xya_plot_array(2, i + bindex) - xya_plot_array(2, j + bindex)) Then
                    toggle = toggle Xor 1
                    'point is on same side of center as edge counted
                End If

            End If
            i = j
            j += 1
        Loop

        If toggle = 1 Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Copies the two-row sxya points into xya_plot_array. Row 0 receives the point's index, not a
    ''' z value.
    ''' </summary>
    Friend Sub copy_sxya_to_xya()
        xya_plot_array_count = 0

        If sxya_plot_array_count = 0 Then Exit Sub

        chk_array("xya_redim", sxya_plot_array_count, -1, True)

        Dim loop1_int As Integer
        For loop1_int = 0 To sxya_plot_array_count - 1
            xya_plot_array(0, loop1_int) = loop1_int
            xya_plot_array(1, loop1_int) = sxya_plot_array(0, loop1_int)
            xya_plot_array(2, loop1_int) = sxya_plot_array(1, loop1_int)
        Next loop1_int
        xya_plot_array_count = sxya_plot_array_count

    End Sub
    ''' <summary>
    ''' Copies rows 1 and 2 of xya_plot_array back into sxya_plot_array and drops row 0.
    ''' </summary>
    Friend Sub copy_xya_to_sxya()
        sxya_plot_array_count = 0
        If xya_plot_array_count = 0 Then Exit Sub

        'redim sxya_plot_array according to xya count
        chk_array("sxya_redim", xya_plot_array_count, -1, True)

        Dim loop1_int As Integer
        For loop1_int = 0 To xya_plot_array_count - 1
            sxya_plot_array(0, loop1_int) = xya_plot_array(1, loop1_int)
            sxya_plot_array(1, loop1_int) = xya_plot_array(2, loop1_int)
        Next loop1_int
        sxya_plot_array_count = xya_plot_array_count

    End Sub
    ''' <summary>
    ''' Returns the first field of type 100, the type add_an_xyz_field gives the map XYZ field, or
    ''' -1 if there is none.
    ''' </summary>
    Friend Function get_xyz_field_index() As Integer
        Dim loop1_int As Integer
        For loop1_int = 0 To fields_count - 1
            If fields_typea(loop1_int) = 100 Then Return loop1_int
        Next loop1_int
        Return -1
    End Function
#Region " check data "
    ''' <summary>
    ''' Loads record data(data_index) into fields_userdata and, unless new_mode is 0, validates it.
    ''' Each problem sets fields_data_error for the field and reports a code through
    ''' make_field_error or make_draw_error. The return value tells whether any type-100 field
    ''' exists.
    ''' </summary>
    Friend Function update_fields_userdata(ByVal data_index As Integer, ByVal new_mode As Short, ByVal make_error_dump As Boolean) As Boolean
        'returns true if there exists a map field

        the_text_dump = ""

        If fields_count = 0 Then Return False

        Dim dmf As Boolean = False
        Dim valid_list_item As Boolean = False
        Dim field_index As Integer = 0
        Dim loop1_int As Integer
        Dim loopy_int As Integer
        'dump the dataa to fields with utmost prejudice
        For loop1_int = 0 To fields_count - 1
            If fields_typea(loop1_int) = 100 Then dmf = True
            fields_userdata(loop1_int) = ""
        Next loop1_int

        ' Splits the record into name/value pairs in unpack_data_name/unpack_data_data and sets
        ' the unpack_svr_* values copied just below.
        unpack_data_linea(data(data_index))

        fields_svr_marked = unpack_svr_marked
        fields_svr_disabledd = unpack_svr_disabledd
        fields_svr_mtypa = unpack_svr_mtypa
        fields_svr_xyz = unpack_svr_xyz
        decode_xyz_field_stringy(fields_svr_xyz)

        If unpack_data_count <> 0 Then

            For loop1_int = 0 To unpack_data_count - 1 Step 1


                ' Names that match no field are ignored.
                field_index = get_field_index_from_name(unpack_data_name(loop1_int))

                If field_index >= 0 Then
                    'store the data in the field

                    'note when adding a field set the userdata of that field to empty string before field processing

                    If fields_typea(field_index) = 101 Then fields_userdata(field_index) = unpack_data_data(loop1_int)
                    ' For these types a repeated name overwrites, so the last value wins. Types
                    ' not listed, such as 100, get no user data from the record.
                    If fields_typea(field_index) = 102 Then fields_userdata(field_index) = unpack_data_data(loop1_int)
                    If fields_typea(field_index) = 103 Then fields_userdata(field_index) = unpack_data_data(loop1_int)

                    If fields_typea(field_index) = 105 Then fields_userdata(field_index) = unpack_data_data(loop1_int)
                    If fields_typea(field_index) = 106 Then fields_userdata(field_index) = unpack_data_data(loop1_int)
                    If fields_typea(field_index) = 107 Then fields_userdata(field_index) = unpack_data_data(loop1_int)
                    If fields_typea(field_index) = 108 Then fields_userdata(field_index) = unpack_data_data(loop1_int)

                    ' Type 120 gathers every occurrence, each ending in "~". For example, the
                    ' values a and b give "a~b~".
                    If fields_typea(field_index) = 120 Then fields_userdata(field_index) = fields_userdata(field_index) & unpack_data_data(loop1_int) & "~"
                    If fields_typea(field_index) = 130 Then fields_userdata(field_index) = unpack_data_data(loop1_int)

                End If

            Next loop1_int

        End If

        fields_draw_errors_countt = 0
        fields_data_errors_countt = 0
        For loop1_int = 0 To fields_count - 1
            ' -1 means no error. Later checks only run while this is still negative, so the first
            ' error found for a field is kept.
            fields_data_error(loop1_int) = -1
        Next loop1_int
        ' Mode 0 only loads the data. The error state has already been reset above, so callers see
        ' no errors.
        If new_mode = 0 Then Return dmf


        'check fields for errors
        For loop1_int = 0 To fields_count - 1 Step 1

            ' Runs before the empty-value skip, so the xyz field is flagged even when it has no
            ' user data.
            If fields_typea(loop1_int) = 100 Then
                If xyz_count > 1 Then
                    If fields_svr_mtypa > 1 Then
                        fields_data_error(loop1_int) = 9
                        make_field_error(make_error_dump, 9, loop1_int, -1)
                    End If
                End If
            End If

            'no check for mandatory unless 0

            If fields_userdata(loop1_int) = "" Then GoTo skipper

            'check for the tag field this is your compulsory order for now
            If fields_name(loop1_int) = name_tag Then GoTo skipper

            ' A combo field's value must exactly match one of the entries unpacked from
            ' fields_controldata1.
            If fields_typea(loop1_int) = 130 Then
                'check for legal combo data entry
                valid_list_item = False
                unpack_combo_line(fields_controldata1(loop1_int))
                If unpack_combo_count <> 0 Then
                    For loopy_int = 0 To unpack_combo_count - 1 Step 1
                        If fields_userdata(loop1_int) = unpack_combo_data(loopy_int) Then
                            valid_list_item = True
                            Exit For
                        End If
                    Next loopy_int
                End If
                If valid_list_item = False Then
                    fields_data_error(loop1_int) = 6
                    make_field_error(make_error_dump, 6, loop1_int, -1)
                End If
            End If

            ' The stored error value and the message code passed to make_field_error are separate
            ' numbering schemes. For example, type 105 stores 3 but reports message 2.
            If fields_typea(loop1_int) = 105 Then
                If fields_data_error(loop1_int) < 0 Then
                    If chk_negnumber_string_is_legal(fields_userdata(loop1_int)) = False Then
                        fields_data_error(loop1_int) = 3
                        make_field_error(make_error_dump, 2, loop1_int, -1)
                    End If
                End If
            End If
            If fields_typea(loop1_int) = 107 Then
                If fields_data_error(loop1_int) < 0 Then
                    If chk_mult_negnumber_string_is_lega(fields_userdata(loop1_int), True) < 0 Then
                        fields_data_error(loop1_int) = 4
                        make_field_error(make_error_dump, 2, loop1_int, -1)
                    End If
                End If
            End If
            If fields_typea(loop1_int) = 106 Then
                If fields_data_error(loop1_int) < 0 Then
                    If chk_positive_number_string_is_legal(fields_userdata(loop1_int), True) = False Then
                        fields_data_error(loop1_int) = 5
                        make_field_error(make_error_dump, 7, loop1_int, -1)
                    End If
                End If
            End If
            If fields_typea(loop1_int) = 108 Then
                If fields_data_error(loop1_int) < 0 Then
                    If chk_mult_negnumber_string_is_lega(fields_userdata(loop1_int), False) < 0 Then
                        fields_data_error(loop1_int) = 6
                        make_field_error(make_error_dump, 7, loop1_int, -1)
                    End If
                End If
            End If
            'now lower data limits

            If fields_data_error(loop1_int) < 0 Then
                If fields_limit(loop1_int) = True Then
                    'now check the data against
                    unpack_list_strings(fields_userdata(loop1_int))
                    ' Each list item is checked with Val, so only its leading numeric part
                    ' matters. The first value out of range stops the scan.
                    If unpack_listval_count <> 0 Then
                        'there is some data so
                        For loopy_int = 0 To unpack_listval_count - 1 Step 1
                            'now check the data against the limits
                            If Val(unpack_listval(loopy_int)) < fields_min_limitt(loop1_int) Then
                                fields_data_error(loop1_int) = 7
                                make_field_error(make_error_dump, 3, loop1_int, -1)
                                Exit For
                            End If
                            If Val(unpack_listval(loopy_int)) > fields_max_limit(loop1_int) Then
                                fields_data_error(loop1_int) = 8
                                make_field_error(make_error_dump, 4, loop1_int, -1)
                                Exit For
                            End If
                        Next loopy_int

                    End If
                End If
            End If

skipper:

        Next loop1_int

        'check for empty and mandatory after error check

        For loop1_int = 0 To fields_count - 1 Step 1

            ' Mandatory checks run after the value checks, and only for empty fields that have no
            ' error yet, using the second row of fields_mandatory. Type-100 fields are never
            ' flagged here.
            If fields_userdata(loop1_int) = "" Then
                If fields_data_error(loop1_int) < 0 Then
                    If fields_mandatory(1, loop1_int) = True Then
                        If fields_typea(loop1_int) = 100 Then
                            If xyz_count = 0 Then
                            End If
                        Else
                            fields_data_error(loop1_int) = 1
                            make_field_error(make_error_dump, 1, loop1_int, -1)
                        End If
                    End If
                End If
            End If
        Next loop1_int
        ' An empty category field is reported once for each category-based colour option that is
        ' switched on.
        loop1_int = get_field_index_from_name(name_cat)
        If fields_userdata(loop1_int) = "" Then
            If use_cat_sym_fill_colors = True Then make_draw_error(make_error_dump, 1)
            If use_cat_sym_ring_cols = True Then make_draw_error(make_error_dump, 2)
            If use_cat_trueLine_cols = True Then make_draw_error(make_error_dump, 3)
            If use_cat_truefill_cols = True Then make_draw_error(make_error_dump, 4)
            If use_cat_canopy_line_cols = True Then make_draw_error(make_error_dump, 5)
            If use_cat_canopy_fill_cols = True Then make_draw_error(make_error_dump, 6)
        End If


        'now more error checks
        loop1_int = get_field_index_from_name(name_hgt)
        ' The height value must be strictly greater than the chgt value, and otherwise chgt is
        ' flagged. When USE_height_ULT is set, a non-empty uhgt must not be below the height.
        If fields_data_error(loop1_int) < 0 Then

            Dim lv_int As Integer = get_field_index_from_name(name_chgt)
            If fields_data_error(lv_int) < 0 Then

                If Val(fields_userdata(loop1_int)) <= Val(fields_userdata(lv_int)) Then
                    fields_data_error(lv_int) = 1
                    make_field_error(make_error_dump, 10, lv_int, -1)
                End If
            End If
            If USE_height_ULT Then
                lv_int = get_field_index_from_name(name_uhgt)
                If fields_data_error(lv_int) < 0 Then
                    If fields_userdata(lv_int) <> "" Then
                        If Val(fields_userdata(lv_int)) < Val(fields_userdata(loop1_int)) Then
                            fields_data_error(lv_int) = 1
                            make_field_error(make_error_dump, 11, lv_int, -1)
                        End If
                    End If
                End If
            End If


        End If

        unload_ptt = ""
        unload_mtt = ""

        loop1_int = get_field_index_from_name(name_type)
        If loop1_int >= 0 Then unload_ptt = fields_userdata(loop1_int)
        loop1_int = get_field_index_from_name(name_tag)
        If loop1_int >= 0 Then unload_ptt = unload_ptt & fields_userdata(loop1_int)

        loop1_int = get_field_index_from_name(name_name)
        If loop1_int >= 0 Then unload_mtt = fields_userdata(loop1_int)

        Return dmf
    End Function
    Friend Function is_point_inside_polyy(ByVal n As Integer, ByVal x() As Double, ByVal y() As Double, ByVal xt As Double, ByVal yt As Double) As Short

        Dim j As Integer
        Dim toggle As Integer
        Dim i As Integer
        toggle = 0
        j = 0
        i = n - 1
        Do While j < n

            If (y(j) <= yt And yt < y(i)) Or (y(i) <= yt And yt < y(j)) Then
                'point is on an edge
                If xt - x(j) < (x(i) - x(j)) * (yt - y(j)) / (y(i) - y(j)) Then
                    toggle = toggle Xor 1
                    'point is on same side of center as edge counted
                End If

            End If
            i = j
            j += 1
        Loop

        Return CShort(toggle)
    End Function
    ''' <summary>
    ''' Decodes asava character by character with a rolling key that starts at 3. Each output
    ''' character is the input code minus the key, and the next key is the low 4 bits of that output
    ''' code. For example, input code 72 gives 69, and the next key is 69 And 15 = 5.
    ''' </summary>
    Friend Function dec_ts(ByVal asava As String) As String
        If asava = "" Then Return ""
        Dim loopy As Integer = 0, thing As Short = 3
        Dim zet As Integer = 0
        Dim prc As String = ""
        For loopy = 1 To Len(asava)
            zet = Asc(Mid(asava, loopy, 1))


            prc = prc & Chr(zet - thing)


            thing = CShort((zet - thing) And 15)
        Next
        Return prc
    End Function
    ''' <summary>
    ''' Resolves datt either as a literal number or as the name of a field whose value is then read.
    ''' The results come back through the get_true_or_field_value_return_* variables. The code only
    ''' tests akshon for zero versus non-zero.
    ''' </summary>
    Friend Sub get_true_or_field_value(ByVal datt As String, ByVal akshon As Short)


        '0 = both fld & val: 1 = field only : 0 = value only

        get_true_or_field_value_return_index = -1
        get_true_or_field_value_return_string = ""
        get_true_or_field_value_return_type = -4

        If Trim(datt) = "" Then Exit Sub

        'now first check if the desired is a value or a field name so that
        'I can check for marks
        'value no need to check for marks

        If chk_negnumber_string_is_legal(datt) Then
            ' A literal number returns at once, with no field lookup and no unit factor applied.
            get_true_or_field_value_return_type = 0
            get_true_or_field_value_return_double = Val(datt)
            Exit Sub
        End If

        'get the data

        'check for marks
        get_true_or_field_value_return_index = get_field_index_from_name(datt)

        If get_true_or_field_value_return_index < 0 Then

            get_true_or_field_value_return_type = -1
            'error -1
            Exit Sub
        End If
        get_true_or_field_value_return_type = 1

        'too bad if the field is empty
        'now get the value
        get_true_or_field_value_return_string = fields_userdata(get_true_or_field_value_return_index)

        If get_true_or_field_value_return_string = "" Then
            get_true_or_field_value_return_type = -2
            'error -2
            Exit Sub
        End If

        ' Field values are scaled by the field's fields_unitz factor. For example, the value 2.5
        ' with a factor of 10 gives 25.
        get_true_or_field_value_return_double = Val(get_true_or_field_value_return_string) * fields_unitz(get_true_or_field_value_return_index)

        If akshon = 0 Then
            'error if not numerical
            If chk_negnumber_string_is_legal(get_true_or_field_value_return_string) = False Then
                get_true_or_field_value_return_type = -3
                Exit Sub
            End If
        Else
            If chk_negnumber_string_is_legal(get_true_or_field_value_return_string) = False Then
                ' With a non-zero akshon, compass letters are read as bearings in degrees. The
                ' type stays 1 and no unit factor is applied. For example, "SE" gives 135.
                If get_true_or_field_value_return_string.ToLower = "n" Then get_true_or_field_value_return_double = 0 : Exit Sub
                If get_true_or_field_value_return_string.ToLower = "s" Then get_true_or_field_value_return_double = 180 : Exit Sub
                If get_true_or_field_value_return_string.ToLower = "e" Then get_true_or_field_value_return_double = 90 : Exit Sub
                If get_true_or_field_value_return_string.ToLower = "w" Then get_true_or_field_value_return_double = 270 : Exit Sub
                If get_true_or_field_value_return_string.ToLower = "ne" Then get_true_or_field_value_return_double = 45 : Exit Sub
                If get_true_or_field_value_return_string.ToLower = "se" Then get_true_or_field_value_return_double = 135 : Exit Sub
                If get_true_or_field_value_return_string.ToLower = "nw" Then get_true_or_field_value_return_double = 315 : Exit Sub
                If get_true_or_field_value_return_string.ToLower = "sw" Then get_true_or_field_value_return_double = 225 : Exit Sub
                get_true_or_field_value_return_type = -3
                Exit Sub
            End If
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Shows the help section named withwhat in a message box, or a not-found notice.
    ''' </summary>
    Friend Sub helpme(ByVal withwhat As String)

        MsgBox(get_help_text(withwhat), MsgBoxStyle.Information, "Help")

    End Sub
    Friend Function get_help_text(ByVal withwot As String) As String

        get_help_text = get_da_help(False, withwot)
        If get_help_text = "" Then get_help_text = "Help file not found!"
    End Function
#Region " read helps "
    ''' <summary>
    ''' Scans help_file.axr for a header line "#" followed by withwhat and collects the trimmed
    ''' lines after it until the next "#" line. It returns "" when the file or section is missing.
    ''' pak puts two newlines in front of non-empty text.
    ''' </summary>
    Friend Function get_da_help(ByVal pak As Boolean, ByVal withwhat As String) As String


        get_da_help = ""
        Dim foundem As Boolean = False

        Dim helpy As String = system_work_path & "\System\help_file.axr"

        If My.Computer.FileSystem.FileExists(helpy) = False Then Exit Function
        'check if a help file exists here
        If open_sr(helpy, "Help File") = False Then Exit Function

        'here open the help file
        While sr.Peek >= 0
            ' tp is shared module state and is overwritten on every line.
            tp = Trim(sr.ReadLine)
            ' A blank line inside the section adds a newline, and the next text line adds another.
            ' So "a", a blank line, then "b" gives a, an empty line, then b.
            If tp = "" Then
                If foundem = True Then
                    If get_da_help <> "" Then
                        get_da_help = get_da_help & nl
                    End If
                End If
                GoTo skippery
            End If

            If Mid(tp, 1, 1) = "#" Then
                If foundem = True Then Exit While
                ' A header can only match if it is longer than withwhat, because of the leading
                ' "#". Shorter or equal headers are skipped without comparing.
                If Len(tp) <= Len(withwhat) Then GoTo skippery
                'this for a readline that is exactly the size limited
                'in length of the string

                If Mid(tp, 2) = withwhat Then foundem = True

                GoTo skippery
            End If
            If foundem = True Then
                If get_da_help <> "" Then
                    get_da_help = get_da_help & nl
                End If
                get_da_help = get_da_help & tp


            End If
skippery:

        End While

        'close the help file ofcourse let us do it outside the while loop
        'no need to kill the sr here otherwise even the while loop may fall over
        sr.Close()
        ' The same reader sr is closed whether or not the section was found.
        If get_da_help <> "" And pak = True Then get_da_help = nl & nl & get_da_help
    End Function
    ''' <summary>
    ''' Appends a map XYZ field of type 100 unless a field named name_xyz already exists. It returns
    ''' False in that case and True when a field was added.
    ''' </summary>
    Friend Function add_an_xyz_field() As Boolean
        If get_field_index_from_name(name_xyz) >= 0 Then Return False

        ' Grows the field arrays so that index fields_count is valid before it is written.
        chk_field_array(5, False, fields_count)

        preset_blank_fields(fields_count)

        fields_grid_width(fields_count) = 67
        fields_gridtitle(fields_count) = "Map XYZ"
        fields_edittitle(fields_count) = "XYZ"
        fields_name(fields_count) = name_xyz
        fields_typea(fields_count) = 100
        ' The count is raised last, so the new field only becomes visible once all its entries are
        ' set.
        fields_count += 1

        Return True
    End Function

    ''' <summary>
    ''' Written by setup_an_P_area while rounding the bitmap width.
    ''' </summary>
    Friend Dim sx1 As Single
    ''' <summary>
    ''' Shows current_dump_folder_pathh in label mij. A path longer than vala keeps its last vala +
    ''' 1 characters behind "....". For example, a 50-character path with vala 20 keeps characters
    ''' 30 to 50.
    ''' </summary>
    Friend Sub update_dump_labb(ByVal mij As Label, ByVal vala As Short)
        tp = current_dump_folder_pathh
        If Len(tp) > vala Then
            tp = Mid(current_dump_folder_pathh, Len(tp) - vala)
            tp = "...." & tp
        End If
        mij.Text = tp
    End Sub
#End Region
End Module
End Namespace
