' Fills the captions of a six-group TreeView (tree, shadow, sun, place, reference objects, time)
' from form-level state, and opens the tree editor dialog before redrawing. dsp_data walks each
' group with a Byte cursor v that restarts at zero per group and overwrites existing child nodes
' in a fixed order, so every root must already hold enough children. Stored lengths are divided by
' 1000 and labelled in metres, and radian angles are shown through get_degrees plus a bracketed
' decimal-degree value. edit_the_tree shows the editor modally, then calls clear_ali and dsp_scrn
' in that order.
Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites every data row in place rather than adding nodes, so each branch writes the same
    ''' number of rows and stale text from an earlier state never remains.
    ''' </summary>
    Private Sub dsp_data()
        Dim v As Byte = 0

        If data_win = False Then Exit Sub 'exits the sub if data win not open



        'tree
        tv.Nodes(0).Nodes(v).Text = "Name:  " & trees_name(current_tree)
        v += 1

        ' If both the metre and percentage modifiers are nonzero, both write the same row before v
        ' advances, so the percentage text is the one shown.
        If (tree_hgt_m <> 0 Or tree_hgt_p <> 0) Then 'if height has been modified

            tv.Nodes(0).Nodes(v).Text = "Height Mod:  ON"
            v += 1
            If tree_hgt_m <> 0 Then tv.Nodes(0).Nodes(v).Text = "Mod Value:  " & tree_hgt_m & "m"
            If tree_hgt_p <> 0 Then tv.Nodes(0).Nodes(v).Text = "Mod Value:  " & tree_hgt_p & "%"
            v += 1
            ' The modified height is rounded to two decimals, e.g. a t_hgt_dim of 8761 shows as
            ' 8.76m, while the unmodified height below is shown unrounded.
            tv.Nodes(0).Nodes(v).Text = "Mod Height:  " & Math.Round(t_hgt_dim / 1000, 2) & "m"
            v += 1

        Else

            tv.Nodes(0).Nodes(v).Text = "Height Mod:  OFF"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "Mod Value:  -"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "Height:  " & (aythh(current_tree) / 1000) & "m"
            v += 1

        End If

        tv.Nodes(0).Nodes(v).Text = "Stem:  " & (ayshh(current_tree) / 1000) & "m"
        v += 1

        ' Each group ends with a ">" row after its data rows.
        tv.Nodes(0).Nodes(v).Text = ">"
        v += 1


        ' sprd_dim's first index picks the lower (0) or upper (1) crown, and its second index runs
        ' north, south, east, west (0 to 3); the same overwrite rule as height applies when both
        ' modifiers are set.
        If (tree_sprd_m <> 0 Or tree_sprd_p <> 0) Then 'if spread has been modified

            tv.Nodes(0).Nodes(v).Text = "Spread Mod:  ON"
            v += 1
            If tree_sprd_m <> 0 Then tv.Nodes(0).Nodes(v).Text = "Mod Value:  " & tree_sprd_m & "m"
            If tree_sprd_p <> 0 Then tv.Nodes(0).Nodes(v).Text = "Mod Value:  " & tree_sprd_p & "%"
            v += 1

            tv.Nodes(0).Nodes(v).Text = "MLCS North:  " & Math.Round((sprd_dim(0, 0) / 1000), 2) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "MLCS South:  " & Math.Round((sprd_dim(0, 1) / 1000), 2) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "MLCS East:  " & Math.Round((sprd_dim(0, 2) / 1000), 2) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "MLCS West:  " & Math.Round((sprd_dim(0, 3) / 1000), 2) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "MUCS North:  " & Math.Round((sprd_dim(1, 0) / 1000), 2) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "MUCS South:  " & Math.Round((sprd_dim(1, 1) / 1000), 2) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "MUCS East:  " & Math.Round((sprd_dim(1, 2) / 1000), 2) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "MUCS West:  " & Math.Round((sprd_dim(1, 3) / 1000), 2) & "m"
            v += 1

        Else

            tv.Nodes(0).Nodes(v).Text = "Spread Mod:  OFF"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "Mod Value:  n/a"
            v += 1
            ' aycs uses the same layout as sprd_dim, with the current tree as its first index.
            tv.Nodes(0).Nodes(v).Text = "LCS North:  " & (aycs(current_tree, 0, 0) / 1000) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "LCS South:  " & (aycs(current_tree, 0, 1) / 1000) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "LCS East:  " & (aycs(current_tree, 0, 2) / 1000) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "LCS West:  " & (aycs(current_tree, 0, 3) / 1000) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "UCS North:  " & (aycs(current_tree, 1, 0) / 1000) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "UCS South:  " & (aycs(current_tree, 1, 1) / 1000) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "UCS East:  " & (aycs(current_tree, 1, 2) / 1000) & "m"
            v += 1
            tv.Nodes(0).Nodes(v).Text = "UCS West:  " & (aycs(current_tree, 1, 3) / 1000) & "m"
            v += 1

        End If

        tv.Nodes(0).Nodes(v).Text = ">"
        v += 1

        'shadow
        v = 0

        ' Shadow figures appear only when shadow is on and target_hght_stat is nonzero; otherwise
        ' dashes fill the same four rows. Max width is sun_left plus sun_right, and tree_area is
        ' shown without the 1000 divisor, with Chr(178) as the squared sign.
        If shadow = True And target_hght_stat <> 0 Then
            tv.Nodes(1).Nodes(v).Text = "Max Length:  " & Math.Round((shadow_max_length / 1000), 2) & "m"
            v += 1
            tv.Nodes(1).Nodes(v).Text = "Max Width:  " & Math.Round(((sun_left + sun_right) / 1000), 2) & "m"
            v += 1
            tv.Nodes(1).Nodes(v).Text = "ST Length:  " & Math.Round((shadow_st_length / 1000), 2) & "m"
            v += 1
            tv.Nodes(1).Nodes(v).Text = "Tot Area:  " & Math.Round(tree_area, 2) & "m " & Chr(178)
            v += 1
        Else
            tv.Nodes(1).Nodes(v).Text = "Max Length:  -"
            v += 1
            tv.Nodes(1).Nodes(v).Text = "Max Width:  -"
            v += 1
            tv.Nodes(1).Nodes(v).Text = "ST Length:  -"
            v += 1
            tv.Nodes(1).Nodes(v).Text = "Tot Area:  -"
            v += 1
        End If

        tv.Nodes(1).Nodes(v).Text = ">"
        v += 1

        'sun
        v = 0
        ' 0.017453292 is radians per degree, so dividing gives decimal degrees, e.g. 0.5236 rad
        ' shows as 30.
        tv.Nodes(2).Nodes(v).Text = "Altitude:  " & get_degrees(alt_in_rad) & "   (" & (Math.Round(alt_in_rad / 0.017453292F, 1)) & ")"
        v += 1
        tv.Nodes(2).Nodes(v).Text = "Declination:  " & get_degrees(dec_in_rad) & "   (" & (Math.Round(dec_in_rad / 0.017453292F, 1)) & ")"
        v += 1
        tv.Nodes(2).Nodes(v).Text = "Azimuth:  " & get_degrees(azi_in_rad) & "   (" & (Math.Round(azi_in_rad / 0.017453292F, 1)) & ")"
        v += 1
        tv.Nodes(2).Nodes(v).Text = ">"
        v += 1

        'place
        v = 0
        tv.Nodes(3).Nodes(v).Text = "Place:  " & place
        v += 1
        tv.Nodes(3).Nodes(v).Text = "Latitude:  " & get_degrees(lat_in_rad) & "   (" & Math.Round(lat_in_rad / 0.017453292F, 2) & ")"
        v += 1
        ' get_degrees gets the absolute longitude and get_longitude_term supplies the side term,
        ' while the bracketed value keeps the sign.
        tv.Nodes(3).Nodes(v).Text = "Longitude:  " & get_degrees(Math.Abs(long_in_rad)) & get_longitude_term() & "   (" & Math.Round(long_in_rad / 0.017453292F, 2) & ")"
        v += 1
        tv.Nodes(3).Nodes(v).Text = ">"
        v += 1

        'areas
        v = 0
        tv.Nodes(4).Nodes(v).Text = "Total Objects:  " & tot_areas
        v += 1
        ' With no objects, eleven blank rows follow the message, so the ">" lands at child 13, the
        ' same index every branch below reaches.
        If tot_areas = 0 Then
            tv.Nodes(4).Nodes(v).Text = "No reference objects defined"
            v += 1
            tv.Nodes(4).Nodes(v).Text = ""
            v += 1
            tv.Nodes(4).Nodes(v).Text = ""
            v += 1
            tv.Nodes(4).Nodes(v).Text = ""
            v += 1
            tv.Nodes(4).Nodes(v).Text = ""
            v += 1
            tv.Nodes(4).Nodes(v).Text = ""
            v += 1
            tv.Nodes(4).Nodes(v).Text = ""
            v += 1
            tv.Nodes(4).Nodes(v).Text = ""
            v += 1
            tv.Nodes(4).Nodes(v).Text = ""
            v += 1
            tv.Nodes(4).Nodes(v).Text = ""
            v += 1
            tv.Nodes(4).Nodes(v).Text = ""
            v += 1
            tv.Nodes(4).Nodes(v).Text = ""
            v += 1

        Else
            ' current_area counts from 1 while the area arrays count from 0, hence the - 1 on each
            ' lookup.
            tv.Nodes(4).Nodes(v).Text = "Current:  " & areas_name(current_area - 1)

            v += 1

            ' Only objects whose areas_stat is 1 get area, overlap and five distances; others show
            ' height and a single distance.
            If areas_stat(current_area - 1) = 1 Then

                ' When areas_legal is false, the row reads "Illegal Shape" in place of the area.
                If areas_legal(current_area - 1) = True Then tv.Nodes(4).Nodes(v).Text = "Area:  " & Math.Round(area_area, 2) & "m " & Chr(178) Else tv.Nodes(4).Nodes(v).Text = "Illegal Shape"
                v += 1
                tv.Nodes(4).Nodes(v).Text = "Height:  " & Math.Round(areas_height(current_area - 1) / 1000, 2) & "m"
                v += 1

                ' Each overlap takes two rows: square metres, then that overlap as a share of the
                ' object's area.
                If curr_overlap_area = 0 Then

                    tv.Nodes(4).Nodes(v).Text = "CTree Overlap:  -"
                    v += 1
                    ' This branch leaves v unchanged after its second row; the shared v += 1 after
                    ' End If advances past it, so both branches use two rows.
                    tv.Nodes(4).Nodes(v).Text = "CTree Overlap:  -"

                Else

                    tv.Nodes(4).Nodes(v).Text = "CTree Overlap:  " & Math.Round(curr_overlap_area, 2) & "m " & Chr(178) & "  (+/-5%)"
                    v += 1

                    ' area_area / overlap, then 100 divided by that, equals 100 * overlap /
                    ' area_area, e.g. area 20 and overlap 5 give 4, then 25%.
                    cas1_single = area_area / curr_overlap_area

                    cas1_single = 100 / cas1_single

                    ' Small nonzero overlaps are raised to 1 so they never show as 0%.
                    If cas1_single < 1 Then cas1_single = 1

                    tv.Nodes(4).Nodes(v).Text = "CTree Overlap:  " & Math.Round(cas1_single) & "%" & "  (+/-5%)"

                End If

                v += 1

                If overlap_area = 0 Then

                    tv.Nodes(4).Nodes(v).Text = "TTree Overlap:  -"
                    v += 1
                    tv.Nodes(4).Nodes(v).Text = "TTree Overlap:  -"

                Else

                    tv.Nodes(4).Nodes(v).Text = "TTree Overlap:  " & Math.Round(overlap_area, 2) & "m " & Chr(178) & "  (+/-5%)"
                    v += 1

                    ' Same percentage arithmetic and floor of 1 as the current-tree overlap above.
                    cas1_single = area_area / overlap_area

                    cas1_single = 100 / cas1_single

                    If cas1_single < 1 Then cas1_single = 1

                    tv.Nodes(4).Nodes(v).Text = "TTree Overlap:  " & Math.Round(cas1_single) & "%" & "  (+/-5%)"

                End If


                v += 1

                ' calc_area_distance's second argument 0 to 4 supplies the rows labelled A to E,
                ' each converted to metres and rounded to two decimals.
                tv.Nodes(4).Nodes(v).Text = "A:  " & Math.Round(((calc_area_distance(current_area - 1, 0)) / 1000), 2) & "m"
                v += 1
                tv.Nodes(4).Nodes(v).Text = "B:  " & Math.Round(((calc_area_distance(current_area - 1, 1)) / 1000), 2) & "m"
                v += 1
                tv.Nodes(4).Nodes(v).Text = "C:  " & Math.Round(((calc_area_distance(current_area - 1, 2)) / 1000), 2) & "m"
                v += 1
                tv.Nodes(4).Nodes(v).Text = "D:  " & Math.Round(((calc_area_distance(current_area - 1, 3)) / 1000), 2) & "m"
                v += 1
                tv.Nodes(4).Nodes(v).Text = "E:  " & Math.Round(((calc_area_distance(current_area - 1, 4)) / 1000), 2) & "m"
                v += 1

            Else

                tv.Nodes(4).Nodes(v).Text = "Height:  " & Math.Round(areas_height(current_area - 1) / 1000, 2) & "m"
                v += 1
                ' Nine blank rows follow the single distance so this branch also ends with ">" at
                ' child 13.
                tv.Nodes(4).Nodes(v).Text = "Dist:  " & Math.Round(((calc_area_distance(current_area - 1, 0)) / 1000), 2) & "m"
                v += 1
                tv.Nodes(4).Nodes(v).Text = ""
                v += 1
                tv.Nodes(4).Nodes(v).Text = ""
                v += 1
                tv.Nodes(4).Nodes(v).Text = ""
                v += 1
                tv.Nodes(4).Nodes(v).Text = ""
                v += 1
                tv.Nodes(4).Nodes(v).Text = ""
                v += 1
                tv.Nodes(4).Nodes(v).Text = ""
                v += 1
                tv.Nodes(4).Nodes(v).Text = ""
                v += 1
                tv.Nodes(4).Nodes(v).Text = ""
                v += 1
                tv.Nodes(4).Nodes(v).Text = ""
                v += 1

            End If
        End If

        tv.Nodes(4).Nodes(v).Text = ">"
        v += 1

        'time
        v = 0

        ' day_term is read at cday + 1, while months is read at cmonth directly.
        tv.Nodes(5).Nodes(v).Text = "Day:  " & day_term(cday + 1)
        v += 1
        tv.Nodes(5).Nodes(v).Text = "Month:  " & months(cmonth)
        v += 1
        tv.Nodes(5).Nodes(v).Text = "Year:  " & cyeara
        v += 1

        ' time_type True shows LOCAL, False shows SOLAR.
        If time_type = True Then
            tv.Nodes(5).Nodes(v).Text = "Active Time:  LOCAL"
            v += 1
        Else
            tv.Nodes(5).Nodes(v).Text = "Active Time:  SOLAR"
            v += 1
        End If

        ' sort_time turns cmin into the displayed time text.
        tv.Nodes(5).Nodes(v).Text = "Time:  " & sort_time(cmin)
        v += 1
        tv.Nodes(5).Nodes(v).Text = ">"
        v += 1

    End Sub


    ''' <summary>
    ''' Opens the tree editor modally, then clears state and redraws the screen once the dialog has
    ''' closed.
    ''' </summary>
    Private Sub edit_the_tree()

        Dim tree_editor As New edit_tree
        tree_editor.ShowDialog()

        ' When nemoo is set, the warning comes only after the dialog closes and states that the
        ' dimensions reset to default values.
        If nemoo = True Then MsgBox("This Demonstration version restricts any changes to the tree dimensions. Resetting to Default values.", vbExclamation, "Warning")

        ' clear_ali runs before dsp_scrn, so the redraw follows whatever clear_ali resets.
        clear_ali()

        dsp_scrn()

    End Sub
End Class
End Namespace
