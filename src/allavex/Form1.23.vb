' Event handlers and small helpers for the main form's map tools, snap and sidebar toggles,
' field-settings templates and map-image export. Most handlers flip a form-wide flag or set a mode
' number, set reload flags, and then call disp_screens to redraw. Field-settings templates go
' through the shared sw and sr streams opened by create_sw and open_sr. save_template writes three
' header lines, which load_template skips before it parses each remaining line. The map image held
' in mpb can be copied to the clipboard or saved as BMP, JPEG or PNG.
Imports System.Math
Imports System.IO
Imports System.text.regularexpressions


Namespace allavex
Partial Public Class Form1

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the two ULT flags as button colours: yellow when a flag is True, white when it is
    ''' False.
    ''' </summary>
    Private Sub update_uc_uh_butz()
        If USE_canopy_ULTt = False Then uC_but.BackColor = Color.White Else uC_but.BackColor = Color.Yellow
        If USE_height_ULT = False Then uH_but.BackColor = Color.White Else uH_but.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' The flag is toggled first and set_ultimate_mandatory runs next. The buttons are recoloured
    ''' after that call, so they show whatever flag state it leaves. The recalc flag and reload
    ''' flags are set before disp_screens redraws.
    ''' </summary>
    Private Sub Button48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uC_but.Click
        USE_canopy_ULTt = Not USE_canopy_ULTt
        set_ultimate_mandatory()
        update_uc_uh_butz()
        recalc_canopy_shadow_and_reload_tree_datar = True
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(True, True)
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the field_options dialog closes. The reload and redraw then run
    ''' whatever result the dialog returned.
    ''' </summary>
    Private Sub ModifyTemplateFieldsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyTemplateFieldsToolStripMenuItem.Click
        Dim fop As New field_options
        fop.ShowDialog()
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(True, True)
    End Sub

    Private Sub ToolStripMenuItem15_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        edit_da_tree()
    End Sub

    Private Sub ToolStripMenuItem17_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem17.Click
        zoom_object()
    End Sub

    Private Sub DeleteTreeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteTreeToolStripMenuItem.Click
        del_map_tree()
    End Sub

    Private Sub DeleteAreaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAreaToolStripMenuItem.Click
        delete_area()
    End Sub

    ''' <summary>
    ''' menu_yappi chooses which map menu update_map_menus builds: open_area_menu sets 1 and
    ''' open_pt_menu sets 5. Only the second screen is redrawn.
    ''' </summary>
    Private Sub open_area_menu()
        menu_yappi = 1
        update_map_menus()
        disp_screens(False, True)
    End Sub

    Private Sub open_pt_menu()
        menu_yappi = 5
        update_map_menus()
        disp_screens(False, True)
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        open_area_menu()
    End Sub

    ''' <summary>
    ''' Does nothing when there is no current area (areas_current below zero). Otherwise it enters
    ''' map mode 14000 and resets xyz_pick_count to zero, so picking starts with no points. Snap is
    ''' switched on before the redraw.
    ''' </summary>
    Private Sub RePlotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RePlotToolStripMenuItem.Click
        If areas_current < 0 Then Exit Sub
        map_mode = 14000
        xyz_pick_count = 0
        inc_modar = False
        set_snap_on()
        disp_screens(False, True)
    End Sub

    Private Sub menu_pana_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles menu_pana.Paint

    End Sub


    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub cms_poly_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cms_poly.Opening

    End Sub

    Private Sub mbar_tima_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles mbar_tima.Paint

    End Sub



    ''' <summary>
    ''' close_shape is reached from three controls: this menu item, map_ml_fin_but and
    ''' ToolStripMenuItem20. canc_map_but is likewise shared by items 19 and 21.
    ''' </summary>
    Private Sub ToolStripMenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem18.Click, map_ml_fin_but.Click
        close_shape()
    End Sub

    Private Sub ToolStripMenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem19.Click
        canc_map_but()
    End Sub

    Private Sub ToolStripMenuItem21_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click
        canc_map_but()
    End Sub

    Private Sub ToolStripMenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem20.Click
        close_shape()
    End Sub

    ''' <summary>
    ''' Only the user preference and the label change on every click. Snap is switched on and the
    ''' map redrawn only while snap_mode_available is True.
    ''' </summary>
    Private Sub changes_lab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles snapmode_lab.Click
        snap_mode_user_preff = Not snap_mode_user_preff
        set_snap_mode_button()
        If snap_mode_available = True Then
            set_snap_on()
            disp_screens(False, True)
        End If

    End Sub

    ''' <summary>
    ''' Label text and colour follow snap_mode_user_preff only, not whether snap is actually
    ''' available.
    ''' </summary>
    Private Sub set_snap_mode_button()
        If snap_mode_user_preff = True Then
            snapmode_lab.BackColor = Color.Orange
            snapmode_lab.Text = "Snap ON"
        Else
            snapmode_lab.Text = "Snap Off"
            snapmode_lab.BackColor = Color.GhostWhite
        End If

    End Sub

    ''' <summary>
    ''' Label18 hides the sidebar status and sb_lab shows it again; both rebuild the map menus
    ''' before redrawing.
    ''' </summary>
    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.Click
        show_sidebar_status_flag = False
        update_map_menus()
        disp_screens(False, True)
    End Sub

    Private Sub Label19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sb_lab.Click
        show_sidebar_status_flag = True
        update_map_menus()
        disp_screens(False, True)
    End Sub

    Private Sub ToolStripMenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem38.Click
        do_delete_all_with_errors()
    End Sub

    Private Sub DeleteAllRowsUsingXYLinesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAllRowsUsingXYLinesToolStripMenuItem.Click
        do_delete_all_with_lines()
    End Sub

    Private Sub Label19_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label19.Click
        ' Opens the list context menu 20 pixels left of and 5 pixels above the cursor, so the menu
        ' appears under the pointer.
        cms_list_func.Show(Cursor.Position.X - 20, Cursor.Position.Y - 5)
    End Sub

    Private Sub DisableEnableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisableEnableToolStripMenuItem.Click
        togg_disable()
    End Sub

    Private Sub MultiplyAllXYZValuesBy1000ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiplyAllXYZValuesBy1000ToolStripMenuItem.Click
        ' Returns without changing anything if the user declines the confirmation.
        If do_yesno_box("operation", "") = False Then Exit Sub
        ' xx1, yy1 and zz1 are set before modify_data_file is called with operation 31. X and Y
        ' get 1000 while Z gets 1. After that, the database is marked changed and the map limits
        ' are recomputed before the reload and redraw.
        xx1 = 1000
        yy1 = 1000
        zz1 = 1
        modify_data_file(31, 0, "", "", "", False)
        changez_database = True
        set_data_map_limitz()
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(True, True)
    End Sub

    Private Sub DivideAllXYZValuesBy1000ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DivideAllXYZValuesBy1000ToolStripMenuItem.Click
        If do_yesno_box("operation", "") = False Then Exit Sub
        ' Same sequence as the multiply handler, but with 0.001 for X and Y and 1 for Z.
        xx1 = 0.001
        yy1 = 0.001
        zz1 = 1
        modify_data_file(31, 0, "", "", "", False)
        changez_database = True
        set_data_map_limitz()
        set_to_reload_canopy_and_tree_data()
        set_to_reload_drawstak_display(True, True, True)
        disp_screens(True, True)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        reset_user_circles()
        disp_screens(True, True)
    End Sub


    Private Sub SaveFieldSettingsToFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFieldSettingsToFileToolStripMenuItem.Click
        sfd.FileName = ""
        sfd.Title = "Save AllaVexow Field Settings File"
        sfd.Filter = "Field Settings Files (*.afs)|*.afs"
        ' Cancelling the dialog exits before any file is created.
        If sfd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        save_template(sfd.FileName)
    End Sub

    ''' <summary>
    ''' The default template lives at system_work_path\System\system_fields.sjt. It is loaded with
    ''' hide_error set to True.
    ''' </summary>
    Private Sub save_system_templata()
        save_template(system_work_path & "\System\system_fields.sjt")

    End Sub
    Private Sub load_system_templata()
        load_template(system_work_path & "\System\system_fields.sjt", True)

    End Sub
    ''' <summary>
    ''' Writes nothing if create_sw fails. The header line and the two "res" lines make exactly the
    ''' three lines that load_template skips, so both methods must change together.
    ''' save_raw_template writes the body to the same sw, which is closed afterwards.
    ''' </summary>
    Private Sub save_template(ByVal jn As String)
        If create_sw(jn) = False Then Exit Sub
        sw.WriteLine("ARBStmt_401_01") ' sjt file header
        sw.WriteLine("res")
        sw.WriteLine("res")
        save_raw_template()
        sw.Close()

    End Sub

    Private Sub LoadFieldSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadFieldSettingsToolStripMenuItem.Click
        ' A negative result from check_field_changes aborts and leaves the current fields as they
        ' are.
        If check_field_changes() < 0 Then Exit Sub
        ofd.InitialDirectory = ""
        ofd.FileName = ""
        ofd.Title = "Load AllaVexow Field Settings File"
        ofd.Filter = "Field Settings Files (*.afs)|*.afs"
        If ofd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        load_template(ofd.FileName, False)
        ' The changed flag is cleared once load_template returns, even when that call returned
        ' early.
        changez_field_settings = False
    End Sub

    ''' <summary>
    ''' Returns silently if the file is missing or open_sr fails. The temporary field list is reset
    ''' to zero entries, and blank fields are preset starting at index 0 before parsing.
    ''' </summary>
    Private Sub load_template(ByVal bv As String, ByVal hide_error As Boolean)
        If My.Computer.FileSystem.FileExists(bv) = False Then Exit Sub
        If open_sr(bv, "Field Settings File") = False Then Exit Sub
        temp_fields_base = 0
        temp_fields_count = 0
        preset_blank_fields(temp_fields_base + temp_fields_count)
        sr.ReadLine()
        sr.ReadLine()
        sr.ReadLine()
        ' Reads until Peek returns -1 at end of stream. Each line is trimmed and then passed to
        ' scan_for_template_entree.
        While sr.Peek >= 0
            scan_for_template_entree(Trim(sr.ReadLine), True)
        End While
        sr.Close()
        ' fields_count takes the parsed count only after the whole file has been read.
        ' ensure_file_mandatory_correctorr then runs on the result.
        fields_count = temp_fields_count
        ensure_file_mandatory_correctorr()
    End Sub


    Private Sub ImportFieldSettingsFromDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFieldSettingsFromDatabaseToolStripMenuItem.Click
        If check_field_changes() < 0 Then Exit Sub
        ' The import and reset handlers differ only in the code passed to process_io_screen: 39
        ' for import, 96 for reset.
        process_io_screen(39)
        changez_field_settings = False
    End Sub

    Private Sub ResetFieldsToDefaultSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetFieldsToDefaultSettingsToolStripMenuItem.Click
        If check_field_changes() < 0 Then Exit Sub
        process_io_screen(96)
        changez_field_settings = False
    End Sub

    Private Sub SaveFieldSettingsAsDefaultSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFieldSettingsAsDefaultSettingsToolStripMenuItem.Click
        save_system_templata()
        changez_field_settings = False
    End Sub

    Private Sub ReloadDefaultFieldSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReloadDefaultFieldSettingsToolStripMenuItem.Click
        load_system_templata()
        changez_field_settings = False
    End Sub

    Private Sub FieldSettingsHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FieldSettingsHelpToolStripMenuItem.Click
        helpme("fs_help")
    End Sub

    Private Sub CopyMapScreenToClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMapScreenToClipboardToolStripMenuItem.Click
        ' Any failure, such as mpb.Image being Nothing, jumps to the message. Passing True asks
        ' the clipboard to keep the image after the application exits.
        On Error GoTo erro_rep
        Clipboard.SetDataObject(mpb.Image, True)
        Exit Sub
erro_rep:
        MsgBox("An error occurred trying to save Image to clipboard")
    End Sub

    Private Sub CopyMapScreenToFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMapScreenToFileToolStripMenuItem.Click
        On Error GoTo erro_rep
        sfd.FileName = ""
        sfd.Filter = "*.BMP|*.BMP|*.JPG|*.JPG|*.PNG|*.PNG"
        sfd.Title = "Save Bitmap File"
        ' Any result other than OK exits without saving.
        If sfd.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' FilterIndex is 1-based and follows the filter order: 1 BMP, 2 JPEG, 3 PNG. The format
        ' comes from the chosen filter, not from the extension the user typed.
        If sfd.FilterIndex = 1 Then mpb.Image.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
        If sfd.FilterIndex = 2 Then mpb.Image.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
        If sfd.FilterIndex = 3 Then mpb.Image.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Png)
        Exit Sub
erro_rep:
        MsgBox("An error occurred trying to save Image to file")
    End Sub
End Class
End Namespace
