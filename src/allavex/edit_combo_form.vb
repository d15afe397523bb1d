' Lets the user build, edit and reorder a list of text entries in ec_lb, either one at a time or
' by pasting many lines at once. Every entry passes text_chk before it joins the list, and pasted
' lines are also cut to 40 characters. The caller sets doing_simple before showing the form and
' reads edit_control_return once it closes. OK sets that flag to True only if its check passes, so
' any other way of closing leaves it False. In simple mode, OK will not close the form while the
' list holds more than 25 entries.
Namespace allavex
Public Class edit_combo_form
    ''' <summary>
    ''' Set by the caller; when True, OK enforces the 25-entry limit.
    ''' </summary>
    Friend doing_simple As Boolean = False
    Friend edit_control_return As Boolean

    Private Sub edit_combo_form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset on every load, so closing by Cancel or the window box reports False.
        edit_control_return = False
    End Sub

    Private Sub okbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okbut.Click
        ' With 26 entries in simple mode the error shows and the form stays open; with 25 it
        ' closes.
        If doing_simple AndAlso ec_lb.Items.Count > 25 Then
            MsgBox("You have exceeded maximum 25 entries for Single Select Drop Down Mode.", vbCritical)
        Else
            edit_control_return = True

            Me.Close()
        End If


    End Sub

    Private Sub canbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles canbut.Click
        Me.Close()

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Blank or whitespace-only clipboard text does nothing.
        Dim paste1 As String = Trim(get_a_paste())
        If paste1 = "" Then Exit Sub
        ' The dsp_order list box only stages the parsed lines, so ec_lb receives nothing until the
        ' whole paste has been parsed.
        Dim ndo As New dsp_order
        ndo.sdo_lb.Items.Clear()


        Dim se_string As String
        Dim i As Integer
        Dim errfl As Boolean = False
        se_string = ""
        ' Scans character by character: CR is dropped, LF ends a line and tab becomes a space, so
        ' "a<tab>b CR LF c" yields "a b" and "c".
        For i = 1 To Len(paste1)

            If Asc(Mid(paste1, i, 1)) = 13 Then GoTo jskip
            If Asc(Mid(paste1, i, 1)) = 10 Then
                tp = Trim(clean_text(se_string))
                If tp <> "" Then
                    If Len(tp) > 40 Then tp = Mid(tp, 1, 40)
                    ' A line that fails the check is skipped and flagged, but later lines are
                    ' still parsed.
                    If text_chk(3, tp, "", True, False) = False Then
                        errfl = True
                        GoTo jskipzz
                    End If
                    ndo.sdo_lb.Items.Add(tp)
                End If
jskipzz:
                ' Clearing the buffer here starts the next line whether the previous one was kept,
                ' rejected or empty.
                se_string = ""
                GoTo jskip
            End If

            If Asc(Mid(paste1, i, 1)) = 9 Then
                se_string = se_string & " "
            Else
                se_string = se_string & Mid(paste1, i, 1)
            End If
jskip:
        Next i

        ' Handles the last line when the paste does not end with LF.
        tp = Trim(clean_text(se_string))
        If tp <> "" Then
            If Len(tp) > 40 Then tp = Mid(tp, 1, 40)
            If text_chk(3, tp, "", True, False) = False Then
                errfl = True
                GoTo jskipzz2
            End If

            ndo.sdo_lb.Items.Add(tp)
        End If
jskipzz2:

        If errfl = True Then MsgBox("Illegal characters detected - some text lines have been ignored.", vbInformation, "AllaVexow R4")

        ' If no line passed, ec_lb is left unchanged.
        If ndo.sdo_lb.Items.Count = 0 Then
            MsgBox("No Legal Lines found for transfer.", vbInformation, "AllaVexow R4")
            Exit Sub
        End If

        For i = 0 To ndo.sdo_lb.Items.Count - 1
            ec_lb.Items.Add(ndo.sdo_lb.Items(i))
        Next i
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' Clears the whole list only after the user confirms.
        If do_yesno_box("delete_all", "") Then ec_lb.Items.Clear()
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim se_string As String
        se_string = do_edit_string("", "Enter Text", 3)
        se_string = Trim(se_string)
        If se_string = "" Then Exit Sub
        ' Invalid text is not added, and the new entry becomes the selection.
        If text_chk(3, se_string, "Define Text", False, False) = False Then Exit Sub

        ec_lb.Items.Add(Trim(se_string))
        ec_lb.SelectedIndex = ec_lb.Items.Count - 1
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If ec_lb.SelectedIndex < 0 Then Exit Sub
        ec_lb.Items.RemoveAt(ec_lb.SelectedIndex)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ec_lb.SelectedIndex < 0 Then Exit Sub
        Dim se_string As String
        ' Opens the selected entry for editing; clearing it to blank cancels rather than deletes.
        se_string = do_edit_string(ec_lb.Items(ec_lb.SelectedIndex), "Enter Text", 3)
        se_string = Trim(se_string)
        If se_string = "" Then Exit Sub
        If text_chk(3, se_string, "Define Text", False, False) = False Then Exit Sub
        ec_lb.Items(ec_lb.SelectedIndex) = Trim(se_string)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click


        If ec_lb.SelectedIndex < 0 Then Exit Sub
        ' The top entry cannot move up.
        If ec_lb.SelectedIndex = 0 Then Exit Sub
        ' Swaps the entry with the one above it, then moves the selection so the same text stays
        ' selected.
        tp = ec_lb.Items(Trim(ec_lb.SelectedIndex))
        ec_lb.Items(Trim(ec_lb.SelectedIndex)) = ec_lb.Items(Trim(ec_lb.SelectedIndex - 1))
        ec_lb.Items(Trim(ec_lb.SelectedIndex - 1)) = tp
        ec_lb.SelectedIndex = ec_lb.SelectedIndex - 1
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Puts a single blank entry at the top; if the first entry is already blank, nothing is
        ' added.
        If ec_lb.Items.Count = 0 Then
            ec_lb.Items.Add("")
            Exit Sub
        End If
        If ec_lb.Items(0) = "" Then Exit Sub
        ec_lb.Items.Insert(0, "")
    End Sub

    Private Sub ec_lb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ec_lb.SelectedIndexChanged

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If ec_lb.SelectedIndex < 0 Then Exit Sub
        ' The last entry cannot move down.
        If ec_lb.SelectedIndex = ec_lb.Items.Count - 1 Then Exit Sub
        tp = ec_lb.Items(Trim(ec_lb.SelectedIndex))
        ec_lb.Items(Trim(ec_lb.SelectedIndex)) = ec_lb.Items(Trim(ec_lb.SelectedIndex + 1))
        ec_lb.Items(Trim(ec_lb.SelectedIndex + 1)) = tp
        ec_lb.SelectedIndex = ec_lb.SelectedIndex + 1

    End Sub

    ''' <summary>
    ''' Each label handler passes a help topic key to helpme.
    ''' </summary>
    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        helpme("modform_addl")
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        helpme("modform_ampl")
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        helpme("mandatory")
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        helpme("clr_copy")

    End Sub
End Class
End Namespace
