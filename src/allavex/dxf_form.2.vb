' Imports a DXF drawing into this form's shared entity arrays and reports progress in a text box.
' The loader calls convert_dxf and turns its negative return codes into abort messages. On success
' it runs pre-conversion range checks and cleanup, packs entity codes and layers into byte arrays,
' then cleans, counts, sorts and measures the result before computing map units. Every failure
' path calls reset_arrizz, which shrinks the arrays back to minimal size. The anak_ functions scan
' the loaded entities by code (20, 63, 10) and return True when a count or share passes a fixed
' threshold, overwriting the shared xx1 and sx1 fields as they go.
Imports System.IO

Namespace allavex
Partial Public Class dxf_form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one line to the message box. It calls Refresh so the text repaints at once, since
    ''' the conversion runs on the UI thread and would otherwise show nothing until it finished.
    ''' </summary>
    Private Sub do_message(ByVal ay As String)

        abox_tb.Text = abox_tb.Text + ay + nl
        abox_tb.Refresh()
    End Sub
    ''' <summary>
    ''' Shrinks every entity, stack and layer array to its smallest size and zeroes the layer count,
    ''' so a failed import leaves no partial data behind.
    ''' </summary>
    Private Sub reset_arrizz()
        ' lipoka keeps its three rows (indexes 0 to 2) but only one column, matching the shape it
        ' is given again after packing in the loader.
        ReDim lipoka(2, 0)
        ReDim liplayy(0), lipkode(0), lipstat(0)
        ReDim lipodixx(0), lipodizz(0), lipod_texti(0)
        ReDim lipod_xy_stak(1, 0), lipod_rz_stak_data(0), lipod_rz_stak_idd(0)
        reset_dxf_countz()

        total_nlayers = 0 : ReDim nlayers(0), nlayers_cadcol(0), nlayers_prgcol(0), nlayers_stata(0)
    End Sub
    ''' <summary>
    ''' Returns True only when conversion succeeds and at least one entity survives cleanup.
    ''' map_dxf_statas is cleared first and set again only near the end, so it is False on every
    ''' False return.
    ''' </summary>
    Private Function load_dxf_filee(ByVal cux As String) As Boolean
        Dim rr1 As Integer
        Dim rr2 As Short
        Dim rrvar As Short
        Dim pper As Integer


        do_message("Converting DxF File ...")
        do_message("(Press ESC to abort.)" + nl)
        map_dxf_statas = False
        rr2 = convert_dxf(cux)
        ' Codes -15, -1, -10, -11 and -13 get specific messages. Any other negative code falls
        ' through to the reset with no message.
        If rr2 < 0 Then
            If rr2 = -15 Then do_message(nl + "Aborted - ESC Pressed.")
            If rr2 = -1 Then do_message(nl + "Aborted - File Error (not found or in use.")
            If rr2 = -10 Or rr2 = -11 Or rr2 = -13 Then
                do_message(nl + "Aborted - DXF File Format incompatible or corrupted.")
                tp = "DXF File"
                ' For -11 the text reads "DXF File is corrupted or its format ...". For -13 the
                ' wording points to the Ascii format instead of the release year.
                If rr2 = -11 Then tp = tp + " is corrupted or its"
                If rr2 = -13 Then
                    tp = tp + " format may be corrupted or have an incompatible Asc2 format." + nl
                Else
                    tp = tp + " format is pre release 2000 and is incompatible." + nl
                End If
                tp = tp + "To remedy this, first load the DWG file into AutoCAD and resave as a new DXF (2004-2007 for best results)."

                MsgBox(tp, MsgBoxStyle.Critical, "ERROR - Aborted: " & rr2)
            End If
            reset_arrizz()
            Return False
        Else

            ' Trims the text array to lipoo_text_total plus one slot while keeping the entries
            ' already filled.
            ReDim Preserve lipod_texti(lipoo_text_total)
            set_dxf_limits_pre_conversion()
            ' Out-of-range block inserts are removed only when there is at least one entity to
            ' check.
            If lipoo_total > 0 Then
                rr1 = remove_oor_blok_inserts_pre_conversion()
                If rr1 <> 0 Then do_message("Removing " & rr1 & " out of range Block Inserts")
            End If
            sx1 = chk_value_range_pre_conversion(True)
            do_message("Cleaning up ...")
            remove_small_size_stuff_pre_conversion()
            If removed_small_length_psegs <> 0 Then do_message("Removed " & removed_small_length_psegs & " poly segments less than 0.01 length")
            If removed_small_length_plines <> 0 Then do_message("Removed " & removed_small_length_plines & " Polylines less than 0.01 length")
            If removed_zero_length_lines <> 0 Then do_message("Removed " & removed_zero_length_lines & " zero length lines.")
            If removed_small_length_lines <> 0 Then do_message("Removed " & removed_small_length_lines & " lines less than 0.01 length")
            If removed_small_arcs <> 0 Then do_message("Removed " & removed_small_arcs & " arcs less than 0.001 radius")
            If removed_small_circles <> 0 Then do_message("Removed " & removed_small_circles & " circles less than 0.001 radius")

            ' Cleanup may leave no entities at all, so the count is checked again after empty
            ' entries are removed.
            remove_empty_pre_conversionn()
            If lipoo_total = 0 Then
                do_message(nl + "Aborting - No valid entities found." + nl + "DXF may be pre-2000 version or corrupted")
                reset_arrizz()
                Return False
            End If
            ' The layer count is capped at 255 so every layer index fits in the Byte array filled
            ' below.
            If total_nlayers > 255 Then
                total_nlayers = 255 : chk_array("dxf_layers", 255, -1, True)
            End If
            ' Both arrays get lipoo_total plus one slots, one per entity, indexed in the same
            ' order as lipoka's columns.
            ReDim liplayy(lipoo_total), lipkode(lipoo_total)
            For rr1 = 0 To lipoo_total - 1
                ' CByte raises an OverflowException for values outside 0 to 255, so every entity
                ' code must already lie in that range.
                lipkode(rr1) = CByte(lipoka(0, rr1))
                ' A layer index above 255 would overflow the Byte, so it falls back to layer 0.
                rrvar = lipoka(1, rr1) : If rrvar > 255 Then rrvar = 0
                liplayy(rr1) = CByte(rrvar)
                ' For code 5 entities, the point stored two slots past the entity's start is
                ' copied into its first slot.
                If lipkode(rr1) = 5 Then
                    pper = lipodixx(rr1)
                    lipod_xy_stak(0, pper) = lipod_xy_stak(0, pper + 2)
                    lipod_xy_stak(1, pper) = lipod_xy_stak(1, pper + 2)
                End If
            Next
            ' Row 0 and row 1 of lipoka now live in lipkode and liplayy, so the wide working table
            ' is replaced by a 3 by 1 array.
            lipoka = New Short(2, 0) {}

            cleanup_xyr_stak_post_conversionn()

            do_message("Counting entities...")
            do_message(countup_ents_post_conversion())
            do_message("Optimising Entities...")


            ' Limits are measured again after sorting, so the width and height reported below come
            ' from the cleaned entity set.
            sort_post_conversion()
            set_dxf_limits_post_conversion()

            map_dxf_statas = True
            tp = nl
            ' Width is rounded to one decimal. For example, x1 = 0 and x2 = 1234.56 gives "Map
            ' Width: 1234.6".
            tp = tp + "Map Width: " & Math.Round(dxf_map_x2 - dxf_map_x1, 1) & nl
            tp = tp + "Map Height: " & Math.Round(dxf_map_y2 - dxf_map_y1, 1)
            do_message(tp)
            update_text_stack()
            do_message("")

            do_message("Calculating Units ...")
            set_map_unitz(False)
            do_message(nl + "DXF Import Complete.")
        End If
        Return True
    End Function
    ''' <summary>
    ''' Counts code 20 entities whose two points, at lipodixx(i) and lipodixx(i)+1, lie more than
    ''' 1000 apart. It returns True only when more than 50 such entities exist.
    ''' </summary>
    Private Function anak_lines_percy_more_than_1000() As Boolean
        Dim i As Integer, co As Integer
        co = 0
        For i = 0 To lipoo_total - 1
            If lipkode(i) = 20 Then
                xx1 = get_distance_double(lipod_xy_stak(0, lipodixx(i)), lipod_xy_stak(1, lipodixx(i)), lipod_xy_stak(0, lipodixx(i) + 1), lipod_xy_stak(1, lipodixx(i) + 1))
                If xx1 > 1000 Then co += 1
            End If
        Next
        If co > 50 Then
            do_message("Line Scan2 Total: " & co)
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' Returns True when more than 70 percent of code 20 entities are shorter than 75. With 80
    ''' lines, 60 of them short, sx1 = 1.25 * 60 = 75, which passes.
    ''' </summary>
    Private Function anak_lines_percy_less_than_75() As Boolean
        Dim i As Integer, co As Integer, csmall As Integer
        co = 0 : csmall = 0
        For i = 0 To lipoo_total - 1
            If lipkode(i) = 20 Then
                xx1 = get_distance_double(lipod_xy_stak(0, lipodixx(i)), lipod_xy_stak(1, lipodixx(i)), lipod_xy_stak(0, lipodixx(i) + 1), lipod_xy_stak(1, lipodixx(i) + 1))
                If xx1 < 75 Then csmall += 1
                co += 1
            End If
        Next
        ' With no short lines the function returns early. Because csmall can only grow when co
        ' also grows, co is never zero at the division below.
        If csmall = 0 Then Return False
        sx1 = CSng(100 / co) : sx1 *= csmall
        If sx1 > 70 Then
            do_message("Line Scan Total: " & csmall)
            do_message("Line Scan: " & Math.Round(sx1, 1) & "%")
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Needs at least five code 63 entities. It returns True when more than 75 percent have a first
    ''' stack value of 60 or more. For example, 7 of 8 gives 12.5 * 7 = 87.5.
    ''' </summary>
    Private Function anak_text_MOREpercy() As Boolean
        Dim i As Integer, co As Integer, celow As Integer
        co = 0 : celow = 0
        For i = 0 To lipoo_total - 1
            If lipkode(i) = 63 Then
                If lipod_xy_stak(0, lipodixx(i)) >= 60.0 Then celow += 1
                co += 1
            End If
        Next
        If co < 5 Then Return False
        If co = 0 Then Return False
        sx1 = CSng(100 / co) : sx1 *= celow
        If sx1 > 75 Then
            do_message("Txt ScanM: " & celow & "/" & Math.Round(sx1, 1) & "%")
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Same test as anak_text_MOREpercy, but it counts first stack values below 50. Values from 50
    ''' up to but not including 60 count toward neither function.
    ''' </summary>
    Private Function anak_text_LESSpercy() As Boolean
        Dim i As Integer, co As Integer, celow As Integer
        co = 0 : celow = 0
        For i = 0 To lipoo_total - 1
            If lipkode(i) = 63 Then
                If lipod_xy_stak(0, lipodixx(i)) < 50.0 Then celow += 1
                co += 1
            End If
        Next
        If co < 5 Then Return False
        If co = 0 Then Return False
        sx1 = CSng(100 / co) : sx1 *= celow
        If sx1 > 75 Then
            do_message("Txt ScanL: " & celow & "/" & Math.Round(sx1, 1) & "%")
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Needs at least 50 code 10 entities. For example, 80 of 100 with a first stack value of at
    ''' least 50 gives 80 percent, which is over 75, so it returns True.
    ''' </summary>
    Private Function anak_circles_percyy() As Boolean
        Dim i As Integer, co As Integer, celow As Integer
        co = 0 : celow = 0
        For i = 0 To lipoo_total - 1
            If lipkode(i) = 10 Then
                If lipod_xy_stak(0, lipodixx(i)) >= 50 Then celow += 1
                co += 1
            End If
        Next
        If co < 50 Then Return False
        sx1 = CSng(100 / co) : sx1 *= celow
        If sx1 > 75 Then
            do_message("Circle Scan Total: " & co)
            do_message("Circle Scan: " & Math.Round(sx1, 1) & "%")
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Runs the same sequence as load_dxf_filee, with some differences. Only codes -10 and -11 open
    ''' the format message box, and its title omits the code. The step after update_text_stack goes
    ''' straight to set_map_unitz without the "Calculating Units" message.
    ''' </summary>
    Private Function load_dxf_fileexxxxxxxxxxxxxxxxxxxxxxxxxxxxx(ByVal cux As String) As Boolean
        Dim rr1 As Integer
        Dim rr2 As Short
        Dim rrvar As Short
        Dim pper As Integer


        do_message("Converting DxF File ...")
        do_message("(Press ESC to abort.)" + nl)
        map_dxf_statas = False
        rr2 = convert_dxf(cux)

        If rr2 < 0 Then
            If rr2 = -15 Then do_message(nl + "Aborted - ESC Pressed.")
            If rr2 = -1 Then do_message(nl + "Aborted - File Error (not found or in use.")
            If rr2 = -10 Or rr2 = -11 Then
                do_message(nl + "Aborted - DXF File Format incompatible.")
                tp = "DXF File"
                If rr2 = -11 Then tp = tp + " is corrupted or its"
                ' Both -10 and -11 end with the pre-2000 explanation. For -11 it is preceded by
                ' "is corrupted or its".
                tp = tp + " format is pre release 2000 and is incompatible." + nl + "To remedy this, first load the file into AutoCAD and save as a later DXF (2004 for best results)."
                MsgBox(tp, MsgBoxStyle.Critical, "ERROR - Aborted")
            End If
            reset_arrizz()
            Return False
        Else
            ReDim Preserve lipod_texti(lipoo_text_total)
            set_dxf_limits_pre_conversion()
            If lipoo_total > 0 Then
                rr1 = remove_oor_blok_inserts_pre_conversion()
                If rr1 <> 0 Then do_message("Removing " & rr1 & " out of range Block Inserts")
            End If
            sx1 = chk_value_range_pre_conversion(True)
            do_message("Cleaning up ...")
            remove_small_size_stuff_pre_conversion()
            If removed_small_length_psegs <> 0 Then do_message("Removed " & removed_small_length_psegs & " poly segments less than 0.01 length")
            If removed_small_length_plines <> 0 Then do_message("Removed " & removed_small_length_plines & " Polylines less than 0.01 length")
            If removed_zero_length_lines <> 0 Then do_message("Removed " & removed_zero_length_lines & " zero length lines.")
            If removed_small_length_lines <> 0 Then do_message("Removed " & removed_small_length_lines & " lines less than 0.01 length")
            If removed_small_arcs <> 0 Then do_message("Removed " & removed_small_arcs & " arcs less than 0.001 radius")
            If removed_small_circles <> 0 Then do_message("Removed " & removed_small_circles & " circles less than 0.001 radius")


            remove_empty_pre_conversionn()
            If lipoo_total = 0 Then
                do_message(nl + "Aborting - No valid entities found." + nl + "DXF may be pre-2000 version or corrupted")
                reset_arrizz()
                Return False
            End If
            If total_nlayers > 255 Then
                total_nlayers = 255 : chk_array("dxf_layers", 255, -1, True)
            End If
            ReDim liplayy(lipoo_total), lipkode(lipoo_total)
            For rr1 = 0 To lipoo_total - 1
                lipkode(rr1) = CByte(lipoka(0, rr1))
                rrvar = lipoka(1, rr1) : If rrvar > 255 Then rrvar = 0
                liplayy(rr1) = CByte(rrvar)
                If lipkode(rr1) = 5 Then
                    pper = lipodixx(rr1)
                    lipod_xy_stak(0, pper) = lipod_xy_stak(0, pper + 2)
                    lipod_xy_stak(1, pper) = lipod_xy_stak(1, pper + 2)
                End If
            Next
            lipoka = New Short(2, 0) {}

            cleanup_xyr_stak_post_conversionn()

            do_message("Counting entities...")
            do_message(countup_ents_post_conversion())
            do_message("Optimising Entities...")

            sort_post_conversion()
            set_dxf_limits_post_conversion()

            map_dxf_statas = True
            tp = nl
            tp = tp + "Map Width: " & Math.Round(dxf_map_x2 - dxf_map_x1, 1) & nl
            tp = tp + "Map Height: " & Math.Round(dxf_map_y2 - dxf_map_y1, 1)
            do_message(tp)
            update_text_stack()

            set_map_unitz(False)
            do_message(nl + "DXF Import Complete.")
        End If
        Return True
    End Function

End Class
End Namespace
