Imports System.IO
Imports allavex
Imports Xunit

' The dialogs are shown modeless and driven through their own buttons, so no modal loop blocks.
Public Class DialogTests

    ' The program's own tree fields: the list checks need category, height and crown height.
    Private Shared Sub tree_fields()
        ' fields_count is reset before ensure_file_mandatory_correctorr runs. The shared field
        ' table is therefore rebuilt from nothing into the program's full set of tree fields,
        ' whatever an earlier test left in it.
        Dim f As New Form1()
        fields_count = 0
        f.ensure_file_mandatory_correctorr()
    End Sub

    ''' <summary>
    ''' Replaces the shared record table with the given lines. chk_array runs before each write so
    ''' that the slot at data_count exists. current_index is then set to the first record, which is
    ''' what the dialogs read as the record being edited.
    ''' </summary>
    Private Shared Sub set_data(ParamArray lines() As String)
        data_count = 0
        For Each l In lines
            chk_array("data", 5, 1, False)
            data(data_count) = l
            data_count += 1
        Next
        current_index = 0
    End Sub

    ' A click on the record panel, as the mouse gives it.
    Private Shared Sub click_epb(et As edittree, r As System.Drawing.Rectangle)
        ' epb_MouseClick is not public, so reflection calls it with a left click. The click point
        ' is one pixel right of and below the rectangle's top-left corner, so it falls inside the
        ' field's button rather than on its edge.
        et.GetType().GetMethod("epb_MouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(et, {et.epb, New MouseEventArgs(MouseButtons.Left, 1, r.X + 1, r.Y + 1, 0)})
    End Sub

    ''' <summary>
    ''' Each call makes a new folder with a unique name under the temp path and sets it as the
    ''' shared system_work_path. Files the dialogs read or write, such as the recent-file log or the
    ''' import filters, then cannot collide with those of another test.
    ''' </summary>
    Private Shared Function new_work_path() As String
        Dim p As String = Path.Combine(Path.GetTempPath(), "h4_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(p)
        system_work_path = p
        Return p
    End Function

    <Fact>
    Public Sub Axiom_ok_returns_the_number_of_a_positive_field()
        tree_fields()
        Dim ax As New axon()
        ' With new_kode 106 and the height field, an accepted value is expected to come back as a
        ' single returned text, exactly as typed, with a status of zero or more.
        ax.new_kode = 106
        ax.idf_index = get_field_index_from_name(name_hgt)
        ax.numbox.Text = "12.5"
        ax.Show()
        ax.okbut.PerformClick()
        Assert.Equal(1, ax.ret_text_count)
        Assert.Equal("12.5", ax.ret_texti(0))
        Assert.True(ax.axiom_return_status >= 0)
    End Sub

    <Fact>
    Public Sub Axiom_refuses_a_negative_for_a_positive_field()
        tree_fields()
        Dim ax As axon = Nothing
        ' Refusing the value shows a message, so the dialog is driven inside UiDriver, which
        ' collects messages instead of blocking. The test expects one message, no returned text
        ' and a negative status.
        Dim ui As New UiDriver()
        ui.Run(Sub()
                   ax = New axon()
                   ax.new_kode = 106
                   ax.idf_index = get_field_index_from_name(name_hgt)
                   ax.numbox.Text = "-3"
                   ax.Show()
                   ax.okbut.PerformClick()
               End Sub, 30)
        Assert.Single(ui.Messages)
        Assert.Equal(0, ax.ret_text_count)
        Assert.True(ax.axiom_return_status < 0)
    End Sub

    <Fact>
    Public Sub Axiom_takes_a_negative_height_and_cancel_returns_nothing()
        Dim ax As New axon()
        ' This dialog gets a negative idf_index and no new_kode. In that case the negative value
        ' typed is expected back unchanged.
        ax.idf_index = -77
        ax.Show()
        ax.numbox.Text = "-4"
        ax.okbut.PerformClick()
        Assert.Equal("-4", ax.ret_texti(0))
        ' Cancel must throw away the typed "7": nothing is returned and the status is negative.
        Dim ax2 As New axon()
        ax2.idf_index = -99
        ax2.Show()
        ax2.numbox.Text = "7"
        ax2.canbut.PerformClick()
        Assert.Equal(0, ax2.ret_text_count)
        Assert.True(ax2.axiom_return_status < 0)
    End Sub

    <Fact>
    Public Sub Io_form_choice_sets_gp_return()
        new_work_path()
        ' gp_return is shared and set to -1 first, so the assertion passes only if the io_30
        ' button writes 30 into it.
        gp_return = -1
        Dim iof As New io_form()
        iof.Show()
        iof.io_30_but.PerformClick()
        Assert.Equal(30S, gp_return)
    End Sub

    <Fact>
    Public Sub Io_form_recent_file_returns_44_with_the_newest_path()
        Dim wp As String = new_work_path()
        Directory.CreateDirectory(wp & "\System")
        ' The log holds "old.asd" then "new.asd". Selecting list row 0 is expected to give
        ' "new.asd", so the recent list shows the last logged file at the top.
        File.WriteAllLines(wp & "\System\file_log.axr", {"old.asd", "new.asd"})
        gp_return = -1
        Dim iof As New io_form()
        iof.Show()
        iof.recent_lb.SelectedIndex = 0
        iof.io_44_but.PerformClick()
        Assert.Equal(44S, gp_return)
        Assert.Equal("new.asd", gp_return_text)
    End Sub

    <Fact>
    Public Sub Import_form_adds_the_lines_of_a_delimited_file_as_records()
        Dim wp As String = new_work_path()
        Directory.CreateDirectory(wp & "\Active")
        tree_fields()
        ' One record exists before the import. So after two rows are imported, data_count becomes
        ' 3 and current_index 1, the first imported record.
        set_data("name#old~")
        Dim csv As String = Path.Combine(wp, "trees.csv")
        ' The heading row names the columns offered in the x and y combo boxes. The two rows after
        ' it become records.
        File.WriteAllLines(csv, {"Name,Height,East,North", "Oak,12,5,7", "Ash,9,1.5,-2"})
        map_units_factor = 1000             ' map units of a new database, 1000 to the metre
        Dim impf As New import_form()
        impf.Show()
        impf.import_path = csv
        impf.read_headings()
        impf.x_cb.Text = "East"
        impf.y_cb.Text = "North"
        impf.Button7.PerformClick()
        Assert.Equal(1S, import_returnn)
        Assert.Equal(3, data_count)
        Assert.Equal(1, current_index)
        ' Record 2 is the "Ash" row. Its East value 1.5 and North value -2 are scaled by
        ' map_units_factor 1000 into "1500x-2000y0z". The test expects the East field itself to
        ' stay empty, because that column is used as the x position.
        update_fields_userdata(2, 0, False)
        Assert.Equal("Ash", fields_userdata(get_field_index_from_name(name_name)))
        Assert.Equal("9", fields_userdata(get_field_index_from_name(name_hgt)))
        Assert.Equal("", fields_userdata(get_field_index_from_name(name_e)))
        Assert.Equal("1500x-2000y0z", fields_svr_xyz)
        Assert.True(File.Exists(wp & "\Active\text_import_filters.axr"))
    End Sub

    <Fact>
    Public Sub Edittree_aux_button_changes_the_record_and_ok_reports_it()
        tree_fields()
        Dim h As Integer = get_field_index_from_name(name_hgt)
        ' The height field gets aux option 1 with data "2". Clicking the field's first button on a
        ' record holding height 3 is expected to store 5, that is 3 plus 2, once ok is pressed.
        fields_aux_option_1(h) = 1
        fields_aux_option_1_data(h) = "2"
        set_data("height#3~")
        Dim et As New edittree()
        et.Show()
        click_epb(et, fields_but_rect1(h))
        et.okbut.PerformClick()
        Assert.Equal(1, et.edittree_return)
        update_fields_userdata(0, 0, False)
        Assert.Equal("5", fields_userdata(h))
    End Sub

    <Fact>
    Public Sub Edittree_cancel_puts_the_record_back_and_asks_for_its_rebuild()
        tree_fields()
        Dim h As Integer = get_field_index_from_name(name_hgt)
        fields_aux_option_1(h) = 1
        fields_aux_option_1_data(h) = "2"
        set_data("height#3~")
        Dim et As New edittree()
        et.Show()
        click_epb(et, fields_but_rect1(h))
        ' After the same click, cancel must restore the record string exactly. edittree_return is
        ' still 1 in this case as well.
        et.canbut.PerformClick()
        Assert.Equal(1, et.edittree_return)
        Assert.Equal("height#3~", data(0))
    End Sub

    <Fact>
    Public Sub Dsp_order_applies_the_list_order_to_the_fields()
        tree_fields()
        Dim dso As New dsp_order()
        dso.Show()
        ' The last list row is selected and Button4 is pressed. After ok, the test expects
        ' name_ucp and name_xyz as the last two fields in that order, so the list order is written
        ' back into the shared field table.
        dso.sdo_lb.SelectedIndex = fields_count - 1
        dso.Button4.PerformClick()
        dso.okbut.PerformClick()
        Assert.Equal({name_ucp, name_xyz}, {fields_name(fields_count - 2), fields_name(fields_count - 1)})
    End Sub

    <Fact>
    Public Sub Findrep_replaces_text_in_the_column()
        tree_fields()
        Dim n As Integer = get_field_index_from_name(name_name)
        set_data("name#Oak tree~", "name#Ash~")
        Dim mcff As New mod_clm_findrep()
        ' The column name is set before Show so the dialog opens on the name column. Only the
        ' matched part of "Oak tree" is replaced, and "Ash" has no match and is left alone.
        mcff.tab_fr_cb_name = "name"
        mcff.Show()
        mcff.find_tb.Text = "Oak"
        mcff.rep_tb.Text = "Elm"
        mcff.Button7.PerformClick()
        update_fields_userdata(0, 0, False)
        Assert.Equal("Elm tree", fields_userdata(n))
        update_fields_userdata(1, 0, False)
        Assert.Equal("Ash", fields_userdata(n))
    End Sub

    <Fact>
    Public Sub Cci_selector_returns_the_index_and_its_cad_colour()
        Dim cc As New cci_selector()
        ' cci_vala set before Show fills the text box. After ok, the value typed in is read back
        ' as the index, and the label's background is expected to be blue for index 5.
        cc.cci_vala = 3
        cc.Show()
        Assert.Equal("3", cc.cci_tb.Text)
        cc.cci_tb.Text = "5"
        cc.okbut.PerformClick()
        Assert.Equal(5, cc.cci_vala)
        Assert.Equal(System.Drawing.Color.Blue.ToArgb(), cc.dsc_lab.BackColor.ToArgb())
    End Sub

    <Fact>
    Public Sub Minutes_that_round_to_sixty_carry_into_the_degrees()
        Dim ll As New set_lat_long()
        ' "51.9999" rounds up to a whole degree, so the seconds boxes must hold 0 rather than a
        ' carried sixty. The longitude is typed negative, yet its degree box is expected to hold
        ' the positive rounded value.
        For Each t In {"51.9999", "52", "62"}
            ll.latdecbox.Text = t
            Assert.Equal(Math.Round(CDec(Val(t))), ll.lat_deg.Value)
            Assert.Equal(0D, ll.lat_sec.Value)
            ll.longdecbox.Text = "-" & t
            Assert.Equal(Math.Round(CDec(Val(t))), ll.long_deg.Value)
            Assert.Equal(0D, ll.long_sec.Value)
        Next
        ' The map title shows the site's latitude in the same way.
        Assert.Equal("52" & Chr(176) & " 00" & Chr(152), get_degrees(CSng(52 * Math.PI / 180)))
    End Sub
End Class
