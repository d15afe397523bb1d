' Builds the program's yes/no prompts and message boxes from short command keys or numeric codes,
' and collects field and drawing validation errors into the shared text the_text_dump. The prompt
' and message routines put the text in the module-level strings tp and tp2, then pass them to
' MsgBox. The two error routines work in two modes. With make_dump False they only add to their
' counter. With True they append one coded line to the dump, and they add a section heading only
' when their counter is still zero at that call.
Namespace allavex
Module main_mod


    ''' <summary>
    ''' Holds the message body and is overwritten by every call to do_yesno_box and do_a_message, so
    ''' it keeps only the most recent text.
    ''' </summary>
    Friend tp As String
    ''' <summary>
    ''' Holds the window title that do_a_message chose.
    ''' </summary>
    Friend tp2 As String


    ''' <summary>
    ''' Turns the key com into a question, asks it with Yes and No buttons, and returns whether the
    ''' user agreed. Only the add_name and delete_mtrees keys use dat. The title stays "Alert"
    ''' except for the save_ima, repoz_all and repoz_map keys.
    ''' </summary>
    Friend Function do_yesno_box(ByVal com As String, ByVal dat As String) As Boolean


        Dim ti As String = "Alert"
        ' Cleared first so the check after the key tests can tell whether any key matched.
        tp = ""
        If com = "layer_ne" Then tp = "The defined Function layer name does not exist in the layer stack." & nl _
               & "Do you wish to add it to the stack?"
        If com = "layer_rne" Then tp = "The defined Rule layer name does not exist in the layer stack." & nl _
                   & "Do you wish to add it to the stack?"
        If com = "layer_hne" Then tp = "The defined Hatch layer name does not exist in the layer stack." & nl _
                   & "Do you wish to add it to the stack?"
        ' For this key and a few others the text comes from get_help_text, looked up with the same
        ' command string.
        If com = "save_ima" Then
            tp = get_help_text(com)
            ti = "Save Image?"
        End If
        If com = "repoz_all" Then
            tp = get_help_text(com)
            ti = "Relocate Objects?"
        End If
        If com = "repoz_map" Then
            tp = get_help_text(com)
            ti = "Relocate Map?"
        End If
        If com = "xyz_make" Then

            tp = "Can not plot as no XYZ Field exists! " & nl & nl
            tp = tp & "Do you wish to create one?"
        End If
        If com = "del_map" Then tp = "Do you wish to remove the DXF Plan from the Database?"
        If com = "mve_map" Then tp = "The DXF map has been relocated, do you wish to save these changes for future use?"

        If com = "sel_mult" Then
            tp = "Do you wish to use the Multiple Picked locations?" & nl & nl
            tp = tp & "Select Yes to Accept."
        End If
        If com = "sel_cent" Then
            tp = "Do you wish to use the Centred location?" & nl & nl
            tp = tp & "Select Yes to Accept."
        End If
        If com = "imp_ima" Then

            tp = "Do you wish to load the image. Any existing image will be removed?"
        End If
        If com = "sel_free" Then
            tp = "Do you wish to use the Freehand Picked location?" & nl & nl
            tp = tp & "Select Yes to Accept."
        End If
        If com = "add_name" Then
            ' Puts dat inside square brackets, so dat "Oak" reads "add the [Oak] name".
            tp = "Do you wish to add the [" & dat & "] name to the library?" & nl & nl
            tp = tp & "Select Yes to Accept."
        End If
        If com = "paste_raw" Then
            tp = "Do you wish to set these pasted fields as the only Mandatory Data fields?" & nl & nl
            tp = tp & "Select Yes to Accept."
        End If
        If com = "abort" Then
            tp = "Do you wish to Abort the operation. All changes made will be cancelled." & nl & nl
            tp = tp & "Select Yes to continue with Abort."
        End If
        If com = "operation" Then
            tp = "Do you wish to proceed with the operation?" & nl & nl & "Changes can not be undone!"
        End If
        If com = "delete_all_f" Then
            tp = "Do you wish to continue and DELETE ALL Filters?" & nl & nl & "Deleted items can not be recovered!"
        End If
        If com = "delete_all" Then
            tp = "Do you wish to continue and DELETE ALL entries?" & nl & nl & "Deleted items can not be recovered!"
        End If
        If com = "delete_chk" Then
            tp = "Do you wish to continue and DELETE ALL checked entries?" & nl & nl & "Deleted items can not be recovered!"
        End If
        If com = "overwrite" Then tp = "Do you wish to continue and Overwite the existing data?"
        If com = "delete_one" Then
            tp = "Do you wish to delete the selected entry?" & nl & nl & "Deleted items can not be recovered!"
        End If
        If com = "rst2_one" Then
            tp = "Do you wish to Overwrite the list with the default settings?" & nl & nl & "Warning: The current list entries will be lost."
        End If
        If com = "delete_mtrees" Then
            ' Puts dat where the row count goes, so dat "3" reads "The 3 Selected Rows will be
            ' Deleted."
            tp = "The " & dat & " Selected Rows will be Deleted." & nl
            tp = tp & "Select Yes to continue with the Delete."
        End If
        If com = "delete_mtree" Then
            tp = "All Marked Rows will be Deleted." & nl
            tp = tp & "Select Yes to continue with the Delete."
        End If
        If com = "delete_ltree" Then
            tp = "All Rows with XYZ Lines will be Deleted." & nl
            tp = tp & "Select Yes to continue with the Delete."
        End If
        If com = "delete_etree" Then
            tp = "All Rows with errors will be Deleted." & nl
            tp = tp & "Select Yes to continue with the Delete."
        End If
        If com = "delete_tree" Then
            tp = "The Cursor Row will be Deleted." & nl
            tp = tp & "Select Yes to continue with the Delete."
        End If
        If com = "changes_scan" Then
            tp = "Your scan results will be lost!" & nl
            tp = tp & "Do you wish to Save your Scan Results?"
        End If
        If com = "changes_smp" Then
            tp = "You have made changes to the System Map which have not been saved to file and which will be lost during the next database load." & nl
            tp = tp & "Select Yes to continue and lose your changes."
        End If
        If com = "changes_db" Then
            tp = "You have made changes to the DATABASE which will be lost." & nl
            tp = tp & "Select Yes to continue and lose your changes."
        End If
        If com = "changes_dbtp" Then
            ' If get_help_text returns an empty string, the check below shows the key itself
            ' instead.
            tp = get_help_text(com)
        End If
        If com = "changes_tp" Then
            tp = "You have made changes to the Field Settings which will be lost." & nl & nl
            tp = tp & "Select Yes to continue and lose your changes."
        End If
        If com = "changes" Then
            tp = "You have made changes which will be lost." & nl
            tp = tp & "Select Yes to continue and lose your changes."
        End If
        ' For an unknown key, com itself becomes the text. A caller can therefore pass any
        ' sentence, such as "Really quit?", and have it shown unchanged.
        If tp = "" Then tp = com
        ' Only No returns False. With the YesNo style the other possible result is Yes, which
        ' returns True.
        If MsgBox(tp, MsgBoxStyle.YesNo, ti) = MsgBoxResult.No Then
            do_yesno_box = False
        Else
            do_yesno_box = True
        End If

    End Function

    ''' <summary>
    ''' Shows a one-button message. typ chooses the body (1 to 8) and ttyp chooses the title (0 to
    ''' 3). Only typ 2 uses dat. do_crit chooses between the critical icon and the information icon.
    ''' </summary>
    Friend Sub do_a_message(ByVal typ As Short, ByVal ttyp As Short, ByVal dat As String, ByVal do_crit As Boolean)
        ' A typ outside 1 to 8 matches no line below, so the body stays empty.
        tp = ""
        If typ = 1 Then tp = "No text defined."
        If typ = 2 Then tp = "Field name [" & dat & "] doesnt exist."
        If typ = 3 Then tp = "No Field name text defined."
        If typ = 4 Then tp = "The clipboard is either empty or contains incompatible data (such as graphics)"
        If typ = 5 Then tp = "Folder not found!"
        If typ = 6 Then tp = "Not a valid Database File"
        If typ = 7 Then tp = "File not found! The selected file may be deleted or its name/path changed."
        If typ = 8 Then tp = "No Filter Links exist"
        ' Reset on its own, so a ttyp outside 0 to 3 gives an empty title whatever the body is.
        tp2 = ""
        If ttyp = 0 Then tp2 = "Error"
        If ttyp = 1 Then tp2 = "Error on Load From clipboard"
        If ttyp = 2 Then tp2 = "Load File"
        If ttyp = 3 Then tp2 = "Error Found: Can not convert"


        If do_crit Then
            MsgBox(tp, MsgBoxStyle.Critical, tp2)
        Else
            MsgBox(tp, MsgBoxStyle.Information, tp2)
        End If
    End Sub


    ''' <summary>
    ''' The first pass, with make_dump False, only counts field errors. The second pass builds one
    ''' line of text and counts again. kode 1 to 4, 6 and 7 add the grid title of field_index. kode
    ''' 9 to 11 do not use field_index. kode 5 adds a detail chosen by formula_err. Example: with
    ''' the counter at 0, kode 2 for a field titled "Height" adds "FIELD ERRORS." with two line
    ''' breaks before it, then "Requires a valid number (Height)."; a later call adds no heading.
    ''' </summary>
    Friend Sub make_field_error(ByVal make_dump As Boolean, ByVal kode As Short, ByVal field_index As Integer, ByVal formula_err As Integer)

        ' In counting mode no text is built and the dump stays untouched.
        If make_dump = False Then
            fields_data_errors_countt = fields_data_errors_countt + 1
            Exit Sub
        End If

        Dim tnam As String = ""
        ' The heading is added only while fields_data_errors_countt is zero at this call.
        If fields_data_errors_countt = 0 Then tnam = tnam & "FIELD ERRORS." & nl & nl

        If kode = 1 Then tnam = tnam & "Mandatory Field has no data (" & fields_gridtitle(field_index) & ")."
        If kode = 2 Then tnam = tnam & "Requires a valid number (" & fields_gridtitle(field_index) & ")."
        If kode = 3 Then tnam = tnam & "Value less than lower limit (" & fields_gridtitle(field_index) & ")."
        If kode = 4 Then tnam = tnam & "Value higher than upper limit (" & fields_gridtitle(field_index) & ")."
        If kode = 9 Then tnam = tnam & "Multiple XY vertices are designated as a Line."
        If kode = 10 Then tnam = tnam & "Crown height can not be higher or equal to the tree height."
        If kode = 11 Then tnam = tnam & "Tree height can not be higher than the Ultimate tree height."


        ' A formula_err outside -1 to -10 leaves only "Formula (title) - " with no detail after
        ' it.
        If kode = 5 Then
            tnam = tnam & "Formula (" & fields_gridtitle(field_index) & ") - "
            If formula_err = -1 Then tnam = tnam & "No data found in valid field."
            If formula_err = -2 Then tnam = tnam & "Expecting 1 value (too many present)."
            If formula_err = -3 Then tnam = tnam & "Value illegal."
            If formula_err = -4 Then tnam = tnam & "Field name not found."
            If formula_err = -5 Then tnam = tnam & "Can not use value from failed formula."
            If formula_err = -6 Then tnam = tnam & "Can not Squareroot a negative number."
            If formula_err = -7 Then tnam = tnam & "Formula contains no instructions."
            If formula_err = -8 Then tnam = tnam & "Formula caught in a loop."
            If formula_err = -9 Then tnam = tnam & "IF FIELD TEXT= (field name not found)."
            If formula_err = -10 Then tnam = tnam & " = FIELD TEXT (field name not found)."

        End If
        If kode = 6 Then tnam = tnam & "Not Found on List (" & fields_gridtitle(field_index) & ")."
        If kode = 7 Then tnam = tnam & "Requires a valid positive number (" & fields_gridtitle(field_index) & ")."



        ' The counter rises in both modes. After the first dumped line the counter is above zero,
        ' so later lines get no heading. An unknown kode still counts and still appends a line
        ' break.
        fields_data_errors_countt = fields_data_errors_countt + 1
        the_text_dump = the_text_dump & tnam & nl
    End Sub

    ''' <summary>
    ''' Works like make_field_error for drawing colour settings. It keeps its own counter,
    ''' fields_draw_errors_countt, uses kode 1 to 6, and never adds a field title.
    ''' </summary>
    Friend Sub make_draw_error(ByVal make_dump As Boolean, ByVal kode As Short)

        If make_dump = False Then
            fields_draw_errors_countt = fields_draw_errors_countt + 1
            Exit Sub
        End If

        Dim tnam As String = ""
        ' This counter is separate from the field one, so one dump can hold both the "FIELD
        ' ERRORS." heading and the "DRAW ERRORS." heading.
        If fields_draw_errors_countt = 0 Then tnam = tnam & "DRAW ERRORS." & nl & nl


        If kode = 1 Then tnam = tnam & "Symbol Fill colour setting requires a valid CATEGORY."
        If kode = 2 Then tnam = tnam & "Symbol Line colour setting requires a valid CATEGORY."
        If kode = 3 Then tnam = tnam & "Shadow Line colour setting requires a valid CATEGORY."
        If kode = 4 Then tnam = tnam & "Shadow Fill colour setting requires a valid CATEGORY."
        If kode = 5 Then tnam = tnam & "Canopy Line colour setting requires a valid CATEGORY."
        If kode = 6 Then tnam = tnam & "Canopy Fill colour setting requires a valid CATEGORY."

        ' Counted after the text is built, so the heading test above sees the count as it was
        ' before this error.
        fields_draw_errors_countt = fields_draw_errors_countt + 1
        the_text_dump = the_text_dump & tnam & nl

    End Sub


End Module
End Namespace
