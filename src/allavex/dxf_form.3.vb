' Helpers for a DXF drawing form: offering to switch off layers whose names suggest sheet
' furniture, converting longitude/latitude to a rounded transverse Mercator easting/northing,
' rotating a point, refreshing bitmap buffers, turning a bulge-defined segment into a stored arc
' record, stripping MTEXT formatting and classifying an extrusion direction. Most of these methods
' pass results through form-level fields rather than return values. LLtoNE writes easting and
' northing. get_rotak and addanarc read pixel_x and pixel_y after calling get_xy_dub.
' ana_layers_for_optimize works through tp and nlayers_stata.
Namespace allavex
Partial Public Class dxf_form
    Inherits Form





    ''' <summary>
    ''' Flags every layer whose upper-cased name contains one of the listed words, shows the flagged
    ''' names and, only on Yes, sets their nlayers_stata entries to False; it never switches a layer
    ''' on, and with no flagged layers no dialog appears.
    ''' </summary>
    Private Sub ana_layers_for_optimize()
        tp = ""
        If total_nlayers = 0 Then Exit Sub
        ' VB sizes the array with upper bound total_nlayers, one slot more than the loop uses;
        ' True means keep the layer and False means offer to switch it off.
        Dim exc_array(total_nlayers) As Boolean
        Dim qq As Boolean
        Dim z2 As Integer
        For z2 = 0 To total_nlayers - 1
            qq = False
            exc_array(z2) = True
            If is_string_inside_string(nlayers(z2), "GRID") = True Then qq = True
            If is_string_inside_string(nlayers(z2), "LEVELS") = True Then qq = True
            If is_string_inside_string(nlayers(z2), "FRAME") = True Then qq = True
            If is_string_inside_string(nlayers(z2), "CONTOUR") = True Then qq = True
            If is_string_inside_string(nlayers(z2), "SHEET") = True Then qq = True
            If is_string_inside_string(nlayers(z2), "TITLE") = True Then qq = True
            If is_string_inside_string(nlayers(z2), "SCHEDULE") = True Then qq = True


            ' Catches names such as "CONT_MAJOR" or "CONT-MINOR"; a name like "CONTROL" contains
            ' neither MINOR nor MAJOR and stays kept.
            If is_string_inside_string(nlayers(z2), "CONT") = True AndAlso (is_string_inside_string(nlayers(z2), "MINOR") = True Or is_string_inside_string(nlayers(z2), "MAJOR") = True) Then qq = True
            If qq = True Then exc_array(z2) = False


        Next z2
        tp = ""
        For z2 = 0 To total_nlayers - 1
            If exc_array(z2) = False Then
                If tp <> "" Then tp = tp & ", "
                tp = tp & "'" & nlayers(z2) & "'"

            End If
            ' The length check runs after a name is appended, so the list can pass 500 characters
            ' by one name before "...etc." ends it; the switch-off loop below still covers flagged
            ' layers that were cut from the message.
            If Len(tp) > 500 Then
                tp = tp & "...etc."
                Exit For
            End If
        Next z2
        If tp <> "" Then
            tp = "The following Layers are likely to be unimportant for site object plotting." & nl & nl & tp & nl & nl
            tp = tp & "Select YES to switch these layers off (they can be turned back on at any time)."
            Dim v As Integer = MsgBox(tp, vbYesNo, "Optimize Map Display")

            If v = vbYes Then
                For z2 = 0 To total_nlayers - 1
                    If exc_array(z2) = False Then
                        nlayers_stata(z2) = exc_array(z2)

                    End If
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Meridional arc from phi0 to phi as a series in n up to n cubed, scaled by bf0; every term
    ''' vanishes when phi equals phi0, so the result is then 0.
    ''' </summary>
    Private Function Marc(bf0 As Double, n As Double, phi0 As Double, phi As Double) As Double
        Marc = bf0 * (((1.0# + n + (1.25 * n * n) + (1.25 * n * n * n)) * (phi - phi0)) - ((3 * n) + (3 * n * n) + (2.625 * n * n * n)) * System.Math.Sin(phi - phi0) * System.Math.Cos(phi + phi0) + (((1.875 * n * n) + (1.875 * n * n * n)) * System.Math.Sin(2 * (phi - phi0)) * System.Math.Cos(2 * (phi + phi0))) - (((35 / 24) * n * n * n) * System.Math.Sin(3 * (phi - phi0)) * System.Math.Cos(3 * (phi + phi0))))
    End Function
    ''' <summary>
    ''' Angles arrive in degrees; any fmt other than 1 keeps the first constant set, while fmt 1
    ''' swaps only the ellipsoid axes and e2 and keeps the same true origin (2°W, 49°N), false
    ''' origin and scale factor.
    ''' </summary>
    Private Sub LLtoNE(fmt As Short, lon As Double, lat As Double)
        'OSGB: 1.believe in focf.pdf
        'OSGB"  2. http://www.mapref.org/CoordinatesFrameset.html#

        Dim degtorad As Double = Math.PI / 180
        Dim Lat1 As Double = lat * degtorad
        Dim Lon1 As Double = lon * degtorad
        Dim aa As Double = 6377563.396
        Dim bb As Double = 6356256.91
        Dim FalseE As Double = 400000
        Dim FalseNN As Double = -100000
        Dim ScaleFactorF0 As Double = 0.9996012717
        Dim e2 As Double = 0.0066705397616
        Dim Lon0 As Double = -0.034906585039886591
        Dim Lat0 As Double = 0.85521133347722145

        If fmt = 1 Then
            'wgs84
            aa = 6378137
            bb = 6356752.3142
            FalseE = 400000
            FalseNN = -100000
            ScaleFactorF0 = 0.9996012717
            ' For the default set e2 is a literal, here it is derived from the two axes as
            ' (a²−b²)/a².
            e2 = (aa * aa - bb * bb) / (aa * aa)
            Lon0 = -0.034906585039886591
            Lat0 = 0.85521133347722145
        End If

        Dim A0 As Double = aa * ScaleFactorF0
        Dim B0 As Double = bb * ScaleFactorF0
        Dim eSquared As Double = e2
        Dim SinSquaredB = System.Math.Sin(Lat1) * System.Math.Sin(Lat1)
        ' v and rho are the prime-vertical and meridian radii of curvature, already scaled by F0
        ' through A0, and etasq = v/rho − 1 feeds the higher-order terms.
        Dim v As Double = A0 / System.Math.Sqrt(1 - eSquared * SinSquaredB)
        Dim rho As Double = (v * (1.0# - eSquared)) / (1.0# - (eSquared * SinSquaredB))
        Dim etasq As Double = (v / rho) - 1.0#
        ' Easting and northing are series in powers of DeltaLon in radians; on the central
        ' meridian (lon = −2) DeltaLon is 0, so easting is exactly FalseE, 400000.
        Dim DeltaLon As Double = Lon1 - Lon0

        Dim n1 As Double = v * (System.Math.Cos(Lat1))
        Dim n2 As Double = (v / 6.0#) * System.Math.Pow(System.Math.Cos(Lat1), 3) * (v / rho - System.Math.Tan(Lat1) * System.Math.Tan(Lat1))
        Dim n3 As Double = (v / 120.0#) * System.Math.Pow(System.Math.Cos(Lat1), 5) * (5.0# - (18.0# * (System.Math.Tan(Lat1) * System.Math.Tan(Lat1))) + (System.Math.Pow(System.Math.Tan(Lat1), 4)) + 14 * etasq - 58 * (System.Math.Tan(Lat1) * System.Math.Tan(Lat1)) * etasq)

        easting = FalseE + DeltaLon * n1 + (System.Math.Pow(DeltaLon, 3) * n2) + (System.Math.Pow(DeltaLon, 5) * n3)


        'Calculate the Northing
        Dim n As Double = (A0 - B0) / (A0 + B0)
        ' B0 is passed already scaled by F0; at lat 49, lon −2 the arc is 0, so northing is
        ' FalseNN, −100000.
        Dim m As Double = Marc(B0, n, Lat0, Lat1) + FalseNN
        Dim n4 As Double = (v / 2.0) * System.Math.Sin(Lat1) * System.Math.Cos(Lat1)
        Dim n5 As Double = ((v / 24.0#) * System.Math.Sin(Lat1) * System.Math.Pow(System.Math.Cos(Lat1), 3)) * (5.0# - (System.Math.Pow(System.Math.Tan(Lat1), 2)) + 9 * etasq)
        Dim n6 As Double = ((v / 720.0#) * System.Math.Sin(Lat1) * System.Math.Pow(System.Math.Cos(Lat1), 5)) * (61.0# - (58 * (System.Math.Tan(Lat1) * System.Math.Tan(Lat1))) + (System.Math.Pow(System.Math.Tan(Lat1), 4)))

        northing = m + (DeltaLon * DeltaLon * n4) + (System.Math.Pow(DeltaLon, 4) * n5) + (System.Math.Pow(DeltaLon, 6) * n6)
        ' Results are rounded to whole units of the axis lengths, metres here.
        easting = Math.Round(easting)
        northing = Math.Round(northing)
    End Sub
    ''' <summary>
    ''' Only target_string is upper-cased, so search_string must already be upper-case to match; an
    ''' empty search_string gives IndexOf 0 and so True.
    ''' </summary>
    Friend Function is_string_inside_string(target_string As String, search_string As String) As Boolean
        'check if a smaller string is inside a larger string.

        If target_string.ToUpper.IndexOf(search_string) < 0 Then
            is_string_inside_string = False
        Else
            is_string_inside_string = True
        End If

    End Function
    ''' <summary>
    ''' Rotates the point in px1,py1 about the origin by roti degrees: it converts to distance and
    ''' bearing with y negated, adds the angle, converts back through get_xy_dub and writes the
    ''' result into px1,py1, overwriting x1 and y1 on the way.
    ''' </summary>
    Private Sub get_rotak(ByVal xic As Double, ByVal yic As Double, ByVal roti As Double)
        Dim bd, os As Double
        bd = roti
        x1 = get_distance_double(0, 0, px1, py1)
        If Double.IsNaN(x1) = True Then x1 = 0
        y1 = get_bearingd(0, 0, px1, py1 * -1)
        If Double.IsNaN(y1) = True Then y1 = 0
        y1 = y1 + bd
        ' A single wrap keeps the bearing in 0..360 only while roti lies within ±360.
        If y1 >= 360 Then y1 = y1 - 360
        If y1 < 0 Then y1 = y1 + 360
        get_xy_dub(y1, x1, x1, x1, x1)
        If Double.IsNaN(pixel_x) = True Then pixel_x = 0
        If Double.IsNaN(pixel_y) = True Then pixel_y = 0
        os = pixel_x
        px1 = os
        os = pixel_y * -1
        py1 = os
    End Sub

    ''' <summary>
    ''' The old Graphics on c_bit is disposed before a new one is made, then c_bit is painted onto
    ''' q_gra at the origin.
    ''' </summary>
    Private Sub copy_to_mbit()

        If c_gra IsNot Nothing Then
            c_gra.Dispose()
        End If
        c_gra = Graphics.FromImage(c_bit)
        q_gra.DrawImage(c_bit, 0, 0)

    End Sub
    ''' <summary>
    ''' Rebuilds c_bit at the m_bit size from main_mod and copies q_bit into it, disposing the old
    ''' bitmap and its Graphics first.
    ''' </summary>
    Private Sub copy_to_cbitt()

        If c_bit IsNot Nothing Then
            c_bit.Dispose()
        End If
        If c_gra IsNot Nothing Then
            c_gra.Dispose()
        End If


        c_bit = New Bitmap(main_mod.m_bit_width, main_mod.m_bit_height)

        c_gra = Graphics.FromImage(c_bit)
        c_gra.DrawImage(q_bit, 0, 0)

    End Sub
    ''' <summary>
    ''' From bulge b, the included angle is 4·atan(b), so b = 1 on a chord of 10 gives π, radius
    ''' 5/sin(π/2) = 5, height 5 and yy2 = 0. yy2 (radius minus height) is the distance from the
    ''' chord midpoint to the circle centre. Offsetting the midpoint by it puts px1,py1 on that
    ''' centre, from which the start and end bearings are taken.
    ''' </summary>
    Private Sub addanarc(sx As Double, sy As Double, tx As Double, ty As Double, bulgus As Double)
        xx1 = get_distance_double(sx, sy, tx, ty)
        yy1 = Math.Atan(bulgus) * 4   'OK : contained angle of arc=4 * Arctan of bulge shape
        zz1 = xx1 / 2 / Math.Sin(yy1 / 2) 'OK : radius of arc (Lien distance/2/Sine(contained angle/2))
        zz2 = xx1 / 2 * bulgus 'OK : height of arc (Lien distance /2*bulge shape)
        yy2 = zz1 - zz2 'OK : chord between circle/arc centre and arc midpoint. (radius of circle - height of arc)

        px1 = get_bearingd(tx, ty * -1, sx, sy * -1)
        px1 = px1 - 90 'back bearing from arc end
        get_xy_dub(px1, yy2, yy2, yy2, yy2)

        If Double.IsNaN(pixel_x) = True Then pixel_x = 0
        If Double.IsNaN(pixel_y) = True Then pixel_y = 0

        px1 = sx + ((tx - sx) / 2)
        py1 = sy + ((ty - sy) / 2)

        px1 = px1 + pixel_x 'mid arc point x coord
        py1 = py1 + (pixel_y * -1) 'mid arc point y coord

        px2 = get_bearingd(px1, py1 * -1, sx, sy * -1)
        px2 = px2 - 90 'start bearing

        py2 = get_bearingd(px1, py1 * -1, tx, ty * -1)
        py2 = py2 - 90   'end bearing


        ' A negative bulge swaps the start and end bearings so that the stored arc keeps one
        ' winding direction.
        If bulgus < 0 Then
            pz1 = px2
            px2 = py2
            py2 = pz1
        End If
        If px2 < 0 Then px2 = px2 + 360
        If py2 < 0 Then py2 = py2 + 360

        ' Record type 77 at index lipoo_total, with the absolute radius, because a negative bulge
        ' yields a negative sine and so a negative zz1, then the bearings, then the centre with y
        ' negated.
        chk_dxf_array("lip", 1000, 1, False)
        lipoka(0, lipoo_total) = 77
        lipoka(1, lipoo_total) = cur_layerr
        lipoka(2, lipoo_total) = block_idd
        lipodixx(lipoo_total) = send_xyz_ix(Math.Abs(zz1), 0)
        send_xyz_ix(px2, py2)
        send_xyz_ix(px1, py1 * -1)

        lipodizz(lipoo_total) = -1

        ' Snapshot of the resource stack size: if send_rsc_izz adds to it, the record points at
        ' the new entry, otherwise lipodizz stays −1.
        resource_index = main_mod.lipod_rz_stak_total


        If cur_colour >= 0 Then
            send_rsc_izz(5, cur_colour)
        End If
        If resource_index <> main_mod.lipod_rz_stak_total Then
            lipodizz(lipoo_total) = resource_index
            send_rsc_izz(-1, 0)
        End If

        ' The count advances only after every part of the record has been written.
        lipoo_total = lipoo_total + 1
    End Sub
    ''' <summary>
    ''' Walks the string one character at a time as a small state machine. "%%c", "%%d" and "%%p"
    ''' become symbol characters and "%%%" becomes "%". A lone "%" is dropped, and braces are
    ''' removed. Backslash codes are handled: \P gives a newline, \~ a space, \L and \O are dropped,
    ''' and \F, \Q, \H, \W, \A and \C skip up to their ";". Example: "{\fArial|b0;Hi\Pthere}" gives
    ''' "Hi", a newline, then "there".
    ''' </summary>
    Private Function strip_mtext(ByVal muj As String) As String

        If muj = "" Then strip_mtext = "" : Exit Function

        Dim qq As String
        Dim z2 As Integer

        Dim skipnext, s2a, s2f1, s2f2 As Boolean
        skipnext = False
        s2a = False
        s2f1 = False
        s2f2 = False
        Dim outstring As String = ""

        For z2 = 1 To Len(muj)
            qq = Mid(muj, z2, 1)

            ' This is the third character of a "%%" sequence; one not listed is dropped.
            If s2f1 And s2f2 Then
                If qq = "c" Then outstring = outstring & Chr(216)
                If qq = "d" Then outstring = outstring & Chr(186)
                If qq = "p" Then outstring = outstring & Chr(177)
                If qq = "%" Then outstring = outstring & "%"


                s2f1 = False : s2f2 = False


            ElseIf s2a Then
                If qq = ";" Then 'got the end
                    skipnext = False : s2a = False : s2f1 = False : s2f2 = False
                End If
            ElseIf skipnext Then  'skip this character
                If qq = "L" Or qq = "l" Then skipnext = False
                If qq = "O" Or qq = "o" Then skipnext = False


                If qq = "P" Then outstring = outstring & nl : skipnext = False
                If qq = "F" Or qq = "f" Then s2a = True : skipnext = False
                If qq = "~" Then outstring = outstring & " " : skipnext = False
                If qq = "Q" Then skipnext = False : s2a = True
                'paragraph properties
                If qq = "H" Then skipnext = False : s2a = True 'text size
                If qq = "W" Then skipnext = False : s2a = True 'text width
                If qq = "A" Then skipnext = False : s2a = True 'text alignment
                If qq = "C" Then skipnext = False : s2a = True 'text colour


            Else

                If qq = "%" Then
                    If s2f1 = True Then s2f2 = True Else s2f1 = True
                ElseIf qq = "}" Then
                    s2f1 = False : s2f2 = False
                ElseIf qq = "{" Then
                    s2f1 = False : s2f2 = False
                ElseIf qq = "\" Then
                    skipnext = True : s2f1 = False : s2f2 = False
                Else
                    outstring = outstring & qq : s2f1 = False
                End If

            End If
        Next z2


        strip_mtext = outstring

    End Function

    ''' <summary>
    ''' Returns 0 when no 210/220/230 codes are pending or they give (0,0,1), 1 for exactly
    ''' (0,0,−1), and −1 otherwise, including when only some of the three are present. The Single
    ''' comparison is exact.
    ''' </summary>
    Private Function chk_210_220_230_codes() As Short 'check 3D vector
        'is this vector 0,0,1 or 0,0,-1 ..we need these.
        'all other normals are unsupported

        Dim x, y, z As Single
        x = 0 : y = 0 : z = 0
        Dim d1, d2, d3 As Boolean
        d1 = False : d2 = False : d3 = False
        ' The guard tests doing_count, and the loop then reuses that field as its counter, leaving
        ' it equal to doing_codes_count afterwards.
        If doing_count = 0 Then GoTo skip999
        For doing_count = 0 To doing_codes_count - 1
            If doing_codes(0, doing_count) = 210 Then
                x = Val(doing_codes(1, doing_count))
                d1 = True
            End If
            If doing_codes(0, doing_count) = 220 Then
                y = Val(doing_codes(1, doing_count))
                d2 = True
            End If
            If doing_codes(0, doing_count) = 230 Then
                z = Val(doing_codes(1, doing_count))
                d3 = True
            End If
        Next doing_count
skip999:
        If d1 = False And d2 = False And d3 = False Then chk_210_220_230_codes = 0 : Exit Function
        If d1 = True And d2 = True And d3 = True Then
            If x = 0 And y = 0 And z = 1 Then
                chk_210_220_230_codes = 0 : Exit Function
            ElseIf x = 0 And y = 0 And z = -1 Then
                chk_210_220_230_codes = 1 : Exit Function
            End If
        End If
        chk_210_220_230_codes = -1


    End Function

End Class
End Namespace
