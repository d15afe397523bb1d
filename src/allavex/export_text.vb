' Edits a list of text export filters and uses the selected one to write every record as separated
' text, either to the clipboard or to a file. Each filter is kept packed as one string in
' export_data, which is read from and saved back to text_export_filters.axr as one line per
' filter. Selecting a filter unpacks it into feal_line (one entry per output column) and the
' separator box. Selecting a column then unpacks that column's options into the parallel spec
' arrays. Each edit packs the working arrays back with unload_sp_array and repack_fexport, so
' export_data keeps the current text. ig_expo is raised while controls are refilled, so their
' change handlers do not repack half-loaded state.
Namespace allavex
Public Class export_text
Dim ig_ef As Boolean = False
''' <summary>
''' While True, the selection handlers for the filter, column and separator boxes return early, and
''' dsp_feld stops after setting the column label.
''' </summary>
Dim ig_expo As Boolean = False
''' <summary>
''' Name of the filter most recently passed to unpack_fexport; repack_fexport writes it back as the
''' "@" token.
''' </summary>
Dim unpacked_name As String = ""
''' <summary>
''' One packed column per entry, such as "1Make~xYear~zc~Q~". Only the first feal_line_count entries
''' are live, and the array grows in steps of five.
''' </summary>
Dim feal_line() As String = New String(0) {}
Dim feal_line_count As Integer = 0
''' <summary>
''' The three spec arrays run in parallel, one slot per option of the selected column. Slot
''' spec_count is kept blank by load_sp_array.
''' </summary>
Dim spec_text() As String = New String(0) {}
Dim spec_kode() As String = New String(0) {}
Dim spec_field() As String = New String(0) {}
Dim spec_count As Integer = 0
''' <summary>
''' Index of the option that the open editor panel will overwrite when Button13 commits it.
''' </summary>
Dim sp_edit As Integer = -1
''' <summary>
''' Set by every edit; FormClosing asks whether to save only when it is True.
''' </summary>
Dim export_changes As Boolean = False

''' <summary>
''' Maps the separator box to a character code: Tab gives 9, Space gives 32, any other text gives
''' the code of its first character, and an empty box gives 0, which makes makeit refuse to export.
''' </summary>
Private Function get_seppak() As Short
Dim q As Short = 0
tp = sep_cb.Text
If tp <> "" Then
If tp = "Tab" Then
Return 9
End If
If tp = "Space" Then
Return 32
End If
If q = 0 Then
Return Asc(tp)
End If
End If
Return 0
End Function
Private Function repack_fexport() As String
Dim retty As String = ""
Dim zx As Integer
retty = retty & "@" & unpacked_name & "~"
retty = retty & "#" & CStr(get_seppak()) & "~"

If feal_line_count = 0 Then
Return retty
End If
For zx = 0 To feal_line_count - 1
retty = retty & feal_line(zx)
Next
Return retty
End Function
Private Sub unpack_fexport(ByVal expo As String)
feal_line_count = 0
Dim tempy As String = ""
Dim bobby As String = ""
unpacked_name = ""
Dim counter As Integer
Dim index_start As Integer = -1
Dim ig_was As Boolean = ig_expo
' Setting sep_cb.Text below would otherwise reach sep_cb_SelectedIndexChanged and repack this
' filter before it is fully read.
ig_expo = True
sep_cb.Text = ""
For counter = 1 To Len(expo)
bobby = Mid(expo, counter, 1)
If bobby = "~" Then
If tempy <> "" Then
If Mid(tempy, 1, 1) = "@" Then
unpacked_name = Mid(tempy, 2)
index_start = counter + 1
End If
If Mid(tempy, 1, 1) = "#" Then
' index_start briefly holds the separator code here and is reset to the next column start straight
' after.
index_start = CInt(Val(Mid(tempy, 2)))
If index_start = &H9 Then
sep_cb.Text = "Tab"
ElseIf index_start = &H20 Then
sep_cb.Text = "Space"
ElseIf index_start <> 0 Then
sep_cb.Text = Chr(index_start)
End If
index_start = counter + 1
End If
If Mid(tempy, 1, 1) = "Q" Then
' Growing while the upper bound is at most the count keeps index feal_line_count in range after
' the increment.
If feal_line.GetUpperBound(0) <= feal_line_count Then ReDim Preserve feal_line(feal_line_count + 5)
feal_line(feal_line_count) = Mid(expo, index_start, counter - index_start) & "~"
feal_line_count += 1
index_start = counter + 1
End If
End If
tempy = ""
Else
tempy = tempy & bobby
End If
Next counter
ig_expo = ig_was
End Sub

''' <summary>
''' Rebuilds one packed column from the spec arrays. Option tokens come in order field "x", text
''' "y", then code "z", and empty field or text tokens are left out. An empty column name returns ""
''' so that nothing is stored.
''' </summary>
Private Function unload_sp_array(ByVal felly As String) As String
Dim retty As String = ""
Dim k As Integer
If felly = "" Then
Return ""
End If
If spec_count <> 0 Then
For k = 0 To spec_count - 1
If spec_field(k) <> "" Then
retty = retty & "x" & spec_field(k) & "~"
End If
If spec_text(k) <> "" Then
retty = retty & "y" & spec_text(k) & "~"
End If
retty = retty & "z" & spec_kode(k) & "~"
Next k
End If
Return "1" & felly & "~" & retty & "Q~"
End Function
''' <summary>
''' The "z" token closes an option, so any "x" and "y" tokens read before it fill the slot at
''' spec_count. The "1" and "Q" tokens are ignored.
''' </summary>
Private Sub load_sp_array(ByVal expo As String)
Dim tempy As String = ""
Dim bobby As String = ""
spec_count = 0
' Blanks slot 0 so that leftovers from a previously loaded column do not leak into its first
' option.
spec_kode(spec_count) = ""
spec_field(spec_count) = ""
spec_text(spec_count) = ""
Dim counter As Integer
For counter = 1 To Len(expo)
bobby = Mid(expo, counter, 1)
If bobby = "~" Then
If tempy <> "" Then
If Mid(tempy, 1, 1) = "x" Then
spec_field(spec_count) = Mid(tempy, 2)
End If
If Mid(tempy, 1, 1) = "y" Then
spec_text(spec_count) = Mid(tempy, 2)
End If
If Mid(tempy, 1, 1) = "z" Then
If spec_kode.GetUpperBound(0) <= spec_count Then
ReDim Preserve spec_kode(spec_count + 5)
ReDim Preserve spec_field(spec_count + 5)
ReDim Preserve spec_text(spec_count + 5)
End If
spec_kode(spec_count) = Mid(tempy, 2)
spec_count += 1
' Clears the next slot so that the next option's field and text start empty.
spec_kode(spec_count) = ""
spec_field(spec_count) = ""
spec_text(spec_count) = ""
End If
End If
tempy = ""
Else
tempy = tempy & bobby
End If
Next counter
End Sub

''' <summary>
''' Returns the text of the first token that starts with "1", which is the column's field name, or
''' "" when there is none.
''' </summary>
Private Function get_primary_field(ByVal kaba As String) As String
Dim retty As String = ""
Dim tempy As String = ""
Dim bobby As String = ""
If kaba = "" Then
Return ""
End If
Dim counter As Integer
For counter = 1 To Len(kaba)
bobby = Mid(kaba, counter, 1)
If bobby = "~" Then
If tempy <> "" AndAlso Mid(tempy, 1, 1) = "1" Then
retty = Mid(tempy, 2)
Exit For
Else
tempy = ""
End If
Else
tempy = tempy & bobby
End If
Next counter
Return retty
End Function
''' <summary>
''' Refills the column list with one entry per column. A column with no primary name is left out of
''' the list, so list positions then differ from feal_line positions.
''' </summary>
Private Sub dsp_ttlist()
ttb.Items.Clear()

If feal_line_count = 0 Then
Exit Sub
End If
Dim counter As Integer
For counter = 0 To feal_line_count - 1
tp = get_primary_field(feal_line(counter))
If tp <> "" Then
ttb.Items.Add(tp)
End If
Next counter
End Sub
''' <summary>
''' Shows one readable line per option, keyed on its code letter. An unknown code is shown as
''' "error".
''' </summary>
Private Sub dsp_splist()
esp_pana.Enabled = False
spec_lb.Items.Clear()

If spec_count = 0 Then
Exit Sub
End If
Dim counter As Integer
For counter = 0 To spec_count - 1
tp = "error"
If spec_kode(counter) = "b" Then
tp = "Add field { " & spec_field(counter) & " }"
End If
If spec_kode(counter) = "c" Then
tp = "Add field { " & spec_field(counter) & " }  within ( )"
End If
If spec_kode(counter) = "d" Then
tp = "Add field { " & spec_field(counter) & " }  within [ ]"
End If
If spec_kode(counter) = "e" Then
tp = "Add Text { " & spec_text(counter) & " }"
End If
If spec_kode(counter) = "f" Then
tp = "Add field { " & spec_field(counter) & " } with text { " & spec_text(counter) & " } at start"
End If
If spec_kode(counter) = "g" Then
tp = "Add field { " & spec_field(counter) & " } with text { " & spec_text(counter) & " } at end"
End If
If spec_kode(counter) = "h" Then
tp = "Add Text { " & spec_text(counter) & " } to Start of Primary Field"
End If
If spec_kode(counter) = "i" Then
tp = "Add Text { " & spec_text(counter) & " } to End of Primary Field"
End If
If spec_kode(counter) = "j" Then
tp = "Only use text within Primary field found inside ( )"
End If
If spec_kode(counter) = "k" Then
tp = "Ignore all Options and return no text if no primary data is present"
End If
spec_lb.Items.Add(tp)
Next counter
End Sub
''' <summary>
''' Closing is refused while the option editor panel is open. With unsaved changes, Yes rewrites the
''' filter file from export_data, No discards the changes, and Cancel keeps the form open.
''' </summary>
Private Sub export_text_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
If esp_pana.Enabled = True Then
e.Cancel = True
Exit Sub
End If
If export_changes = True Then
tp = "You have made changes to the Filter file." & nl & nl & _
"Select YES to Quit and update the file so these changes are usable again." & nl & nl & _
"Select NO to Quit and ignore the changes."
Dim ans As MsgBoxResult
ans = MsgBox(tp, MsgBoxStyle.YesNoCancel, "Export Filter Changes Found")
If ans = MsgBoxResult.Cancel Then
e.Cancel = True
Exit Sub
End If
If ans = MsgBoxResult.Yes Then
' The old file is deleted first, so if no filters are left the file simply stays gone.
If System.IO.File.Exists(system_work_path & "\Active\text_export_filters.axr") Then
System.IO.File.Delete(system_work_path & "\Active\text_export_filters.axr")
End If
If export_count <> 0 Then
tp = system_work_path & "\Active\text_export_filters.axr"
If create_sw(tp) = True Then
Dim naklee As Integer
For naklee = 0 To export_count - 1
sw.Write(export_data(naklee) & nl)
Next naklee
sw.Close()
End If
End If
End If
End If
End Sub

''' <summary>
''' Fills the separator choices, the field lists and the option kinds, then loads the filter file
''' line by line into export_data.
''' </summary>
Private Sub export_text_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
ig_expo = True
ig_ef = True
mp_pana.Enabled = False
opt_pana.Enabled = False

sep_cb.Items.Add("")
sep_cb.Items.Add("Tab")
sep_cb.Items.Add("Space")
sep_cb.Items.Add(",")
sep_cb.Items.Add("#")
sep_cb.Items.Add("*")
sep_cb.Items.Add("/")
sep_cb.Items.Add("_")
sep_cb.Items.Add("-")
sep_cb.Items.Add(".")
sep_cb.Items.Add("\")
sep_cb.Items.Add("|")
sep_cb.Text = ""

ttb.Items.Clear()
stb.Items.Clear()
edit_spec_field_cb.Items.Clear()
edit_spec_field_cb.Items.Add("")
Dim k As Integer
Dim good As Integer

For k = 0 To fields_count - 1
stb.Items.Add(fields_name(k))
edit_spec_field_cb.Items.Add(fields_name(k))
Next k
edit_dpec_cb.Items.Clear()

' Positions 0 to 9 of this list match the codes "b" to "k" used by get_komm_koda, dsp_feld and
' Button13.
For k = 0 To 9
edit_dpec_cb.Items.Add(export_command_list(k))
Next k

Dim lool As String = ""
Dim filter_path As String
export_count = 0
ReDim export_data(0)
filter_path = system_work_path & "\Active\text_export_filters.axr"
If My.Computer.FileSystem.FileExists(filter_path) Then
If open_sr(filter_path, "Export Filter File") Then
lool = sr.ReadToEnd
sr.Close()
Dim jo As Integer = count_cr(lool)
If jo > 0 Then
ReDim export_data(jo)
' Blank lines are skipped, so export_count can end up below jo.
For good = 0 To jo - 1
tp = get_a_line(lool, good)
If tp <> "" Then
export_data(export_count) = tp
export_count += 1
End If
Next good
End If
End If
End If
ig_expo = False
ig_ef = False
' Selecting index 0 afterwards runs expo_cb_SelectedIndexChanged, which loads the first filter
' into the working arrays.
load_mscb()
If expo_cb.Items.Count <> 0 Then
expo_cb.SelectedIndex = 0
End If

End Sub
''' <summary>
''' Refills the filter box with every filter's name. Unpacking each filter leaves feal_line and
''' sep_cb holding the last filter in the list, so callers must reselect a filter to load the one
''' they want.
''' </summary>
Private Sub load_mscb()
ig_expo = True
ig_ef = True

expo_cb.Items.Clear()
If export_count = 0 Then
ig_expo = False
ig_ef = False
Exit Sub
End If
Dim k As Integer
For k = 0 To export_count - 1
unpack_fexport(export_data(k))
expo_cb.Items.Add(unpacked_name)
Next k
ig_expo = False
ig_ef = False
End Sub
''' <summary>
''' Appends the field chosen in stb as a new column with no options, stores the repacked filter, and
''' selects the new column, which loads its empty option list.
''' </summary>
Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
If stb.SelectedIndex < 0 Then
Exit Sub
End If
If feal_line.GetUpperBound(0) <= feal_line_count Then ReDim Preserve feal_line(feal_line_count + 5)
feal_line(feal_line_count) = "1" & stb.Items(stb.SelectedIndex) & "~Q~"
feal_line_count += 1
export_data(expo_cb.SelectedIndex) = repack_fexport()
dsp_ttlist()
ttb.SelectedIndex = feal_line_count - 1
export_changes = True
End Sub

''' <summary>
''' Removes the selected column and asks for confirmation first when that column has options.
''' </summary>
Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
spec_lb.Items.Clear()
clr_edit_feld()
opt_pana.Enabled = False
spec_lb.Items.Clear()
If ttb.SelectedIndex < 0 Then
Exit Sub
End If
export_changes = True
If spec_count <> 0 Then
If do_yesno_box("delete_one", "") = False Then
Exit Sub
End If
End If
' Deleting the only column, or the last one, just shortens the count; the old text beyond the
' count is never read.
If feal_line_count = 1 Then
feal_line_count = 0
export_data(expo_cb.SelectedIndex) = repack_fexport()
dsp_ttlist()
Exit Sub
End If
If ttb.SelectedIndex >= feal_line_count - 1 Then
feal_line_count -= 1
export_data(expo_cb.SelectedIndex) = repack_fexport()
dsp_ttlist()
Exit Sub
End If
' Every live column ends in "Q~" and so is never empty. Blanking the chosen entry marks it, and
' the loop below compacts the rest in order.
feal_line(ttb.SelectedIndex) = ""
Dim k As Integer
Dim koko As Integer = 0
For k = 0 To feal_line_count - 1
If feal_line(k) <> "" Then
feal_line(koko) = feal_line(k)
koko += 1
End If
Next k
feal_line_count = koko
export_data(expo_cb.SelectedIndex) = repack_fexport()
dsp_ttlist()
End Sub

''' <summary>
''' Exports to the clipboard; an empty result from makeit covers every case it refuses.
''' </summary>
Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
If check_demo_constraints() = False Then
Exit Sub
End If
Dim temp As String = makeit()
If temp = "" Then
MsgBox("Export Error")
Exit Sub
End If
set_clipboard_text(temp, True)
End Sub

Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
Me.Close()
End Sub
''' <summary>
''' Returns "" when there is no separator, no records or no columns. Otherwise it returns an
''' optional header row, then one line per record, with each line ended by nl.
''' </summary>
Private Function makeit() As String
If get_seppak() = 0 Then
Return ""
End If
Dim seppak As String = CStr(Chr(get_seppak()))
If data_count = 0 Then
Return ""
End If
If feal_line_count = 0 Then
Return ""
End If
Dim retty As String = ""
Dim krama As Integer = 0
Dim krama2 As Integer = 0
Dim wo As String = ""
Dim temp2 As String = ""
Dim temp As String = ""
Dim jk As String = ""
Dim jk2 As String = ""
Dim trap As Boolean
Dim tisk As Boolean = False
Dim fc As Integer
Dim bc As Integer
Dim ws As Integer
' Each title is followed by the separator, the last one included, and titles of unknown fields are
' left out.
If inc_hl.Checked Then
For fc = 0 To feal_line_count - 1
jk = get_primary_field(feal_line(fc))
krama = get_field_index_from_name(jk)
If krama >= 0 Then
temp = temp & fields_gridtitle(krama) & seppak
End If
Next fc
temp = temp & nl
End If
For bc = 0 To data_count - 1
tisk = False
' Loads record bc into fields_userdata, which the lookups below read by field index.
update_fields_userdata(bc, 1, False)
wo = ""
For fc = 0 To feal_line_count - 1
trap = False
load_sp_array(feal_line(fc))
jk = get_primary_field(feal_line(fc))
krama = get_field_index_from_name(jk)
' A column whose field name no longer matches a field adds nothing for this record, not even a
' separator.
If krama < 0 Then
GoTo forget_it
End If
jk = fields_userdata(krama)
' With no options, the column is just the field value, with the separator placed before every
' column after the first.
If spec_count = 0 Then
If fc <> 0 Then
wo = wo & seppak
End If
wo = wo & jk
GoTo forget_it
End If
' Field-based options (b to g) build temp2, which always goes after the primary value whatever the
' option order. Options h, i and j change the primary value itself, in list order. For example,
' "Smith (John)" with h "Mr " then j becomes "Mr Smith (John)" and then "John".
temp2 = ""
For ws = 0 To spec_count - 1
jk2 = ""
krama2 = get_field_index_from_name(spec_field(ws))
If krama2 >= 0 Then
jk2 = fields_userdata(krama2)
End If
If spec_kode(ws) = "b" Then
temp2 = temp2 & jk2
End If
If spec_kode(ws) = "c" Then
If jk2 <> "" Then
temp2 = temp2 & "(" & jk2 & ")"
End If
End If
If spec_kode(ws) = "d" Then
If jk2 <> "" Then
temp2 = temp2 & "[" & jk2 & "]"
End If
End If
If spec_kode(ws) = "e" Then
temp2 = temp2 & spec_text(ws)
End If
If spec_kode(ws) = "f" Then
If jk2 <> "" Then
temp2 = temp2 & spec_text(ws) & jk2
End If
End If
If spec_kode(ws) = "g" Then
If jk2 <> "" Then
temp2 = temp2 & jk2 & spec_text(ws)
End If
End If
If spec_kode(ws) = "h" Then
jk = spec_text(ws) & jk
End If
If spec_kode(ws) = "i" Then
jk = jk & spec_text(ws)
End If
If spec_kode(ws) = "j" Then
jk = extract_text_inside_brackets(jk)
End If
If spec_kode(ws) = "k" Then
trap = True
End If
Next ws
' With option k, a column whose value and added text are both empty drops the whole record line.
If trap = True Then
If jk & temp2 = "" Then
tisk = True
Exit For
End If
End If
If fc <> 0 Then
wo = wo & seppak
End If
wo = wo & jk & temp2
forget_it:

Next fc
If tisk = False Then
temp = temp & wo & nl
End If
Next bc
' Restore the options of the selected column so the shown list matches the spec arrays again.
If ttb.SelectedIndex >= 0 Then
load_sp_array(feal_line(ttb.SelectedIndex))
End If
Return temp
End Function


''' <summary>
''' Deletes the selected filter after confirmation, using the same shorten-or-compact pattern as
''' column deletion, and then selects the first filter.
''' </summary>
Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
If export_count <= 0 Then
Exit Sub
End If
If expo_cb.SelectedIndex < 0 Then
Exit Sub
End If
If do_yesno_box("delete_one", "") = False Then
Exit Sub
End If
mp_pana.Enabled = False
opt_pana.Enabled = False
export_changes = True
If export_count = 1 Then
export_count = 0
expo_cb.Items.Clear()
spec_lb.Items.Clear()
ttb.Items.Clear()
Exit Sub
End If
If expo_cb.SelectedIndex = export_count - 1 Then
export_count -= 1
expo_cb.Items.RemoveAt(expo_cb.SelectedIndex)
expo_cb.SelectedIndex = 0
Exit Sub
End If
export_data(expo_cb.SelectedIndex) = ""
Dim k As Integer
Dim koko As Integer = 0
For k = 0 To export_count - 1
If export_data(k) <> "" Then
export_data(koko) = export_data(k)
koko += 1
End If
Next k
export_count = koko
expo_cb.Items.RemoveAt(expo_cb.SelectedIndex)
expo_cb.SelectedIndex = 0
End Sub

''' <summary>
''' Resets the option editor and loads the chosen filter's columns and separator. During a refill
''' (ig_expo) it only clears.
''' </summary>
Private Sub expo_cb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles expo_cb.SelectedIndexChanged
mp_pana.Enabled = False
opt_pana.Enabled = False
clr_edit_feld()
spec_lb.Items.Clear()
If ig_expo = True Then
Exit Sub
End If
If expo_cb.SelectedIndex < 0 Then
Exit Sub
End If
esp_pana.Enabled = False
ig_ef = True
spec_lb.Items.Clear()
ig_ef = False
mp_pana.Enabled = True
opt_pana.Enabled = True
unpack_fexport(export_data(expo_cb.SelectedIndex))
dsp_ttlist()
End Sub
''' <summary>
''' Loads the selected column's options into the spec arrays, which the option list, the editor and
''' the add, edit and delete buttons all work on.
''' </summary>
Private Sub ttb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ttb.SelectedIndexChanged
If ig_expo = True Then
Exit Sub
End If
ig_ef = True
clr_edit_feld()
spec_lb.Items.Clear()
opt_pana.Enabled = False
If ttb.SelectedIndex >= 0 Then
opt_pana.Enabled = True
for_laba.Text = get_primary_field(feal_line(ttb.SelectedIndex))
load_sp_array(feal_line(ttb.SelectedIndex))
dsp_splist()
ig_ef = False
End If
End Sub
''' <summary>
''' Setting SelectedIndex to -1 also hides the input boxes through
''' edit_dpec_cb_SelectedIndexChanged.
''' </summary>
Private Sub clr_edit_feld()
for_laba.Text = ""
edit_dpec_cb.Text = ""
edit_spec_field_cb.Text = ""
edit_spec_text_tb.Text = ""
edit_dpec_cb.SelectedIndex = -1
End Sub

Private Sub spec_lb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spec_lb.SelectedIndexChanged
ig_ef = True
dsp_feld()
ig_ef = False
End Sub
''' <summary>
''' Shows the selected option in the editor. Its code maps back to the kind index (b=0 to k=9), and
''' setting that index also shows the matching input boxes.
''' </summary>
Private Sub dsp_feld()
clr_edit_feld()
If ttb.SelectedIndex < 0 Then
Exit Sub
End If
for_laba.Text = get_primary_field(feal_line(ttb.SelectedIndex))
If ig_expo = True Then
Exit Sub
End If
If spec_lb.SelectedIndex < 0 Then
Exit Sub
End If
edit_dpec_cb.Text = ""
If spec_kode(spec_lb.SelectedIndex) = "b" Then
edit_dpec_cb.SelectedIndex = 0
End If
If spec_kode(spec_lb.SelectedIndex) = "c" Then
edit_dpec_cb.SelectedIndex = 1
End If
If spec_kode(spec_lb.SelectedIndex) = "d" Then
edit_dpec_cb.SelectedIndex = 2
End If
If spec_kode(spec_lb.SelectedIndex) = "e" Then
edit_dpec_cb.SelectedIndex = 3
End If
If spec_kode(spec_lb.SelectedIndex) = "f" Then
edit_dpec_cb.SelectedIndex = 4
End If
If spec_kode(spec_lb.SelectedIndex) = "g" Then
edit_dpec_cb.SelectedIndex = 5
End If
If spec_kode(spec_lb.SelectedIndex) = "h" Then
edit_dpec_cb.SelectedIndex = 6
End If
If spec_kode(spec_lb.SelectedIndex) = "i" Then
edit_dpec_cb.SelectedIndex = 7
End If
If spec_kode(spec_lb.SelectedIndex) = "j" Then
edit_dpec_cb.SelectedIndex = 8
End If
If spec_kode(spec_lb.SelectedIndex) = "k" Then
edit_dpec_cb.SelectedIndex = 9
End If
edit_spec_field_cb.Text = spec_field(spec_lb.SelectedIndex)
edit_spec_text_tb.Text = spec_text(spec_lb.SelectedIndex)
End Sub
''' <summary>
''' Kinds 0 to 2 take a field, 3, 6 and 7 take text, 4 and 5 take both, and 8 and 9 take neither.
''' </summary>
Private Sub edit_dpec_cb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edit_dpec_cb.SelectedIndexChanged
edit_spec_field_cb.Visible = False
edit_spec_text_tb.Visible = False
edit_spec_txt_tit.Visible = False
edit_spec_cb_tit.Visible = False
If edit_dpec_cb.SelectedIndex = 0 Then
edit_spec_field_cb.Visible = True
edit_spec_cb_tit.Visible = True
End If
If edit_dpec_cb.SelectedIndex = 1 Then
edit_spec_field_cb.Visible = True
edit_spec_cb_tit.Visible = True
End If
If edit_dpec_cb.SelectedIndex = 2 Then
edit_spec_field_cb.Visible = True
edit_spec_cb_tit.Visible = True
End If
If edit_dpec_cb.SelectedIndex = 3 Then
edit_spec_text_tb.Visible = True
edit_spec_txt_tit.Visible = True
End If
If edit_dpec_cb.SelectedIndex = 4 Then
edit_spec_field_cb.Visible = True
edit_spec_cb_tit.Visible = True
edit_spec_text_tb.Visible = True
edit_spec_txt_tit.Visible = True
End If
If edit_dpec_cb.SelectedIndex = 5 Then
edit_spec_field_cb.Visible = True
edit_spec_cb_tit.Visible = True
edit_spec_text_tb.Visible = True
edit_spec_txt_tit.Visible = True
End If
If edit_dpec_cb.SelectedIndex = 6 Then
edit_spec_text_tb.Visible = True
edit_spec_txt_tit.Visible = True
End If
If edit_dpec_cb.SelectedIndex = 7 Then
edit_spec_text_tb.Visible = True
edit_spec_txt_tit.Visible = True
End If
End Sub

''' <summary>
''' Swaps the selected column with the one above it, repacks, and keeps the moved column selected.
''' </summary>
Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
If ttb.SelectedIndex < 0 Then
Exit Sub
End If
If ttb.SelectedIndex = 0 Then
Exit Sub
End If
Dim oldi As Integer = ttb.SelectedIndex
Dim temp As String = feal_line(ttb.SelectedIndex - 1)
feal_line(ttb.SelectedIndex - 1) = feal_line(ttb.SelectedIndex)
feal_line(ttb.SelectedIndex) = temp
export_data(expo_cb.SelectedIndex) = repack_fexport()
dsp_ttlist()
export_changes = True
ttb.SelectedIndex = oldi - 1
End Sub

''' <summary>
''' Swaps the selected column with the one below it, repacks, and keeps the moved column selected.
''' </summary>
Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
If ttb.SelectedIndex < 0 Then
Exit Sub
End If
If ttb.SelectedIndex >= ttb.Items.Count - 1 Then
Exit Sub
End If
Dim oldi As Integer = ttb.SelectedIndex
Dim temp As String = feal_line(ttb.SelectedIndex + 1)
feal_line(ttb.SelectedIndex + 1) = feal_line(ttb.SelectedIndex)
feal_line(ttb.SelectedIndex) = temp
export_data(expo_cb.SelectedIndex) = repack_fexport()
dsp_ttlist()
ttb.SelectedIndex = oldi + 1
export_changes = True
End Sub

''' <summary>
''' Commits the editor into option sp_edit. doke marks kinds that need an existing field, and koko
''' marks kinds that need text; on a failed check the message is shown and the panel stays open for
''' correction.
''' </summary>
Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
Dim koko As Boolean = False
Dim doke As Boolean = False
If edit_dpec_cb.SelectedIndex = 0 Then
spec_kode(sp_edit) = "b"
doke = True
End If
If edit_dpec_cb.SelectedIndex = 1 Then
spec_kode(sp_edit) = "c"
doke = True
End If
If edit_dpec_cb.SelectedIndex = 2 Then
spec_kode(sp_edit) = "d"
doke = True
End If
If edit_dpec_cb.SelectedIndex = 3 Then
spec_kode(sp_edit) = "e"
koko = True
End If
If edit_dpec_cb.SelectedIndex = 4 Then
spec_kode(sp_edit) = "f"
doke = True
koko = True
End If
If edit_dpec_cb.SelectedIndex = 5 Then
spec_kode(sp_edit) = "g"
doke = True
koko = True
End If
If edit_dpec_cb.SelectedIndex = 6 Then
spec_kode(sp_edit) = "h"
koko = True
End If
If edit_dpec_cb.SelectedIndex = 7 Then
spec_kode(sp_edit) = "i"
koko = True
End If
If edit_dpec_cb.SelectedIndex = 8 Then
spec_kode(sp_edit) = "j"
End If
If edit_dpec_cb.SelectedIndex = 9 Then
spec_kode(sp_edit) = "k"
End If
' Inputs that the chosen kind does not use are cleared, so no stale field or text is packed.
If doke = True Then
If edit_spec_field_cb.Text = "" Then
do_a_message(3, 0, "", True)
Exit Sub
End If
If get_field_index_from_name(edit_spec_field_cb.Text) < 0 Then
do_a_message(2, 0, edit_spec_field_cb.Text, True)
Exit Sub
End If
Else
edit_spec_field_cb.Text = ""
End If
If koko = True Then
If edit_spec_text_tb.Text = "" Then
do_a_message(1, 0, "", True)
Exit Sub
End If
Else
edit_spec_text_tb.Text = ""
End If
spec_field(sp_edit) = edit_spec_field_cb.Text
spec_text(sp_edit) = edit_spec_text_tb.Text
' ttb.Text is the selected column's field name, which becomes the "1" token of the rebuilt column.
feal_line(ttb.SelectedIndex) = unload_sp_array(ttb.Text)
export_data(expo_cb.SelectedIndex) = repack_fexport()
dsp_splist()
spec_lb.SelectedIndex = sp_edit
ig_ef = True
dsp_feld()
ig_ef = False
' Re-enables the controls that start_editt locked.
mp_pana.Enabled = True
esp_pana.Enabled = False
spec_lb.Enabled = True
top_pana.Enabled = True
bot_pana.Enabled = True
add_but.Enabled = True
del_but.Enabled = True
edit_but.Enabled = True
End Sub

Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edit_but.Click
start_editt()
export_changes = True
End Sub
''' <summary>
''' Opens the editor for the selected option and locks the other panels. FormClosing refuses to
''' close until Button13 unlocks them again.
''' </summary>
Private Sub start_editt()
If spec_lb.SelectedIndex < 0 Then
Exit Sub
End If
mp_pana.Enabled = False
esp_pana.Enabled = True
spec_lb.Enabled = False
top_pana.Enabled = False
bot_pana.Enabled = False
add_but.Enabled = False
del_but.Enabled = False
edit_but.Enabled = False
sp_edit = spec_lb.SelectedIndex
End Sub
''' <summary>
''' Appends a new option to the selected column and selects it. Kinds 8 and 9 carry no field or
''' text, so they are saved at once; every other kind opens the editor.
''' </summary>
Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles add_but.Click
If ttb.SelectedIndex < 0 Then
Exit Sub
End If
gp_return_text = ""
' The kind is the one shown in the option editor, "Add Field" when none is shown. The editor
' then opens on the new option.
gp_return = Math.Max(edit_dpec_cb.SelectedIndex, 0)
If gp_return < 0 Then
Exit Sub
End If
export_changes = True
If spec_kode.GetUpperBound(0) <= spec_count Then
ReDim Preserve spec_kode(spec_count + 5)
ReDim Preserve spec_field(spec_count + 5)
ReDim Preserve spec_text(spec_count + 5)
End If
sp_edit = spec_count
spec_field(sp_edit) = ""
spec_text(sp_edit) = ""
' For example, kind 3 gives code "e", a plain text option.
spec_kode(sp_edit) = get_komm_koda(gp_return)
spec_count += 1
dsp_splist()
spec_lb.SelectedIndex = sp_edit
If edit_dpec_cb.SelectedIndex = 8 Or edit_dpec_cb.SelectedIndex = 9 Then
' These need no editing, so the option is kept with the filter here.
feal_line(ttb.SelectedIndex) = unload_sp_array(ttb.Text)
export_data(expo_cb.SelectedIndex) = repack_fexport()
Exit Sub
End If
start_editt()
End Sub
''' <summary>
''' Inverse of the mapping in dsp_feld: indexes 0 to 9 give "b" to "k", and any other value gives
''' "".
''' </summary>
Private Function get_komm_koda(ByVal sx As Short) As String
If sx = 0 Then
Return "b"
End If
If sx = 1 Then
Return "c"
End If
If sx = 2 Then
Return "d"
End If
If sx = 3 Then
Return "e"
End If
If sx = 4 Then
Return "f"
End If
If sx = 5 Then
Return "g"
End If
If sx = 6 Then
Return "h"
End If
If sx = 7 Then
Return "i"
End If
If sx = 8 Then
Return "j"
End If
If sx = 9 Then
Return "k"
End If
Return ""
End Function
''' <summary>
''' Deletes the selected option. Blanking its code marks it for the compaction loop, and each path
''' rebuilds the column and repacks the filter.
''' </summary>
Private Sub Button8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles del_but.Click
If spec_lb.SelectedIndex < 0 Then
Exit Sub
End If
export_changes = True

If spec_count = 1 Then
spec_count = 0
feal_line(ttb.SelectedIndex) = unload_sp_array(ttb.Text)
export_data(expo_cb.SelectedIndex) = repack_fexport()
dsp_splist()
clr_edit_feld()
Exit Sub
End If
If spec_lb.SelectedIndex >= spec_count - 1 Then
spec_count -= 1
feal_line(ttb.SelectedIndex) = unload_sp_array(ttb.Text)
export_data(expo_cb.SelectedIndex) = repack_fexport()
dsp_splist()
clr_edit_feld()
Exit Sub
End If
spec_kode(spec_lb.SelectedIndex) = ""
Dim k As Integer
Dim koko As Integer = 0
For k = 0 To spec_count - 1
If spec_kode(k) <> "" Then
spec_text(koko) = spec_text(k)
spec_field(koko) = spec_field(k)
spec_kode(koko) = spec_kode(k)
koko += 1
End If
Next k
spec_count = koko
feal_line(ttb.SelectedIndex) = unload_sp_array(ttb.Text)
export_data(expo_cb.SelectedIndex) = repack_fexport()
dsp_splist()
clr_edit_feld()
End Sub

''' <summary>
''' Asks for a target file first and then builds the export; a cancelled dialog exports nothing.
''' </summary>
Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
If check_demo_constraints() = False Then
Exit Sub
End If
asfd.Title = "Save Export File"
asfd.FileName = ""
asfd.InitialDirectory = ""
asfd.Filter = "Text files (*.txt)|*.txt"
If asfd.ShowDialog = Windows.Forms.DialogResult.Cancel Then
Exit Sub
End If
Dim temp As String = makeit()
If temp = "" Then
MsgBox("Export Error")
Exit Sub
End If
If create_sw(asfd.FileName) = False Then
Exit Sub
End If
sw.Write(temp)
sw.Close()
End Sub

''' <summary>
''' Adds a filter named new_export_filter with a Tab separator (code 9) and no columns, then selects
''' it.
''' </summary>
Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
' Sizing to export_count + 1 makes index export_count valid for the new entry.
ReDim Preserve export_data(export_count + 1)
Dim temp As String = ""
temp = temp & "@new_export_filter~"
temp = temp & "#9~"
export_data(export_count) = temp
unpack_fexport(export_data(export_count))
export_count += 1
expo_cb.Items.Add(unpacked_name)
expo_cb.SelectedIndex = export_count - 1
export_changes = True

End Sub
''' <summary>
''' Renames the current filter. An empty answer leaves the name as it was.
''' </summary>
Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
Dim hu As String
If expo_cb.SelectedIndex < 0 Then
Exit Sub
End If
hu = do_edit_string(unpacked_name, "Enter Column Text", 1)
If hu = "" Then
Exit Sub
End If
unpacked_name = hu
Dim przed As Integer = expo_cb.SelectedIndex
export_data(expo_cb.SelectedIndex) = repack_fexport()
' load_mscb leaves the arrays holding the last filter in the list, so reselecting przed makes the
' selection handler unpack this filter again.
load_mscb()
expo_cb.SelectedIndex = przed
export_changes = True
End Sub

''' <summary>
''' Stores a newly chosen separator in the current filter. Changes made while a filter is being
''' unpacked are skipped.
''' </summary>
Private Sub sep_cb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sep_cb.SelectedIndexChanged
If ig_expo = True Or expo_cb.SelectedIndex < 0 Then
Exit Sub
End If
export_data(expo_cb.SelectedIndex) = repack_fexport()
export_changes = True
End Sub

''' <summary>
''' Appends a copy of the selected filter under the same name and selects the copy.
''' </summary>
Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
Dim temp As String
If export_count <= 0 Then
Exit Sub
End If
If expo_cb.SelectedIndex < 0 Then
Exit Sub
End If
export_changes = True
ReDim Preserve export_data(export_count + 1)
temp = export_data(expo_cb.SelectedIndex)
export_data(export_count) = temp
unpack_fexport(export_data(export_count))
export_count += 1
expo_cb.Items.Add(unpacked_name)
expo_cb.SelectedIndex = export_count - 1
End Sub

''' <summary>
''' After confirmation, removes every column from the current filter.
''' </summary>
Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
If do_yesno_box("delete_all", "") = False Then
Exit Sub
End If
opt_pana.Enabled = False
feal_line_count = 0
export_data(expo_cb.SelectedIndex) = repack_fexport()
dsp_ttlist()
clr_edit_feld()
spec_lb.Items.Clear()
export_changes = True
End Sub

Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click
helpme("exp_columns")
End Sub

Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click
helpme("exp_sep")
End Sub

Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
helpme("exp_hdr")
End Sub

Private Sub Label51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label51.Click
helpme("exp_opt")
End Sub
''' <summary>
''' Splits on line feeds and drops carriage returns, so both CRLF and LF line ends work. A line
''' counts only once its line feed is read, so text after the final line feed, or a missing line,
''' gives the marker string instead.
''' </summary>
Private Function get_a_line(ByVal rot As String, ByVal rok As Integer) As String
'returns line rok from string rot
Dim retty As String = ""
Dim counter As Integer
Dim charas As Integer = 0
If rot = "" Then
Return ""
End If
For counter = 1 To Len(rot)
If Asc(Mid(rot, counter, 1)) <> &HD Then
If Asc(Mid(rot, counter, 1)) = &HA Then
If rok = charas Then
Return retty
Else
retty = ""
charas += 1
End If
Else
retty = retty & Mid(rot, counter, 1)
End If
End If
Next counter
Return "<#~NOT FOUND~#>"
End Function
''' <summary>
''' Joins the text found inside each pair of round brackets with ", ". For example, "Ford (blue) van
''' (2)" gives "blue, 2", and a string with no "(" gives "".
''' </summary>
Private Function extract_text_inside_brackets(ByVal fg As String) As String
Dim retty As String = ""
Dim counter As Int16
Dim piggy As Boolean = False
For counter = 1 To Len(fg)
If Mid(fg, counter, 1) = "(" Then
piggy = True
If retty <> "" Then
retty = retty & ", "
End If
ElseIf Mid(fg, counter, 1) = ")" Then
piggy = False
ElseIf piggy = True Then
retty = retty & Mid(fg, counter, 1)
End If
Next counter
Return retty
End Function
End Class
End Namespace
