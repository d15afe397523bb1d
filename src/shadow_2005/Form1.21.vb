' Menu and mouse handlers on the main form toggle display and edit flags, change the zoom, and
' load history slots or the demo file. Each handler works only through form-level state, and
' nearly every one finishes with dsp_scrn so the view is redrawn from the updated flags. The
' opacity adjustment modes exclude one another: switching base opacity on clears the other adj_*
' flags before the adjust box opens. Zoom and demo loading do nothing while anaz is True.
Option Strict Off
Option Explicit On
Namespace shadow_2005
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
    Private Sub baxo_menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles baxo_menu.Click
        If adj_bshad_opacity = True Then
            adj_bshad_opacity = False
        Else
            adj_bshad_opacity = True
        End If


        ' Only the switch-on path clears the five other adjustment flags and opens the adjust box
        ' with range 0 to 250, seeded from bshad_opacity; switching off just redraws.
        If adj_bshad_opacity = True Then
            adj_grid_opacity = False
            adj_plan_opacity = False
            adj_area_opacity = False
            adj_tshad_opacity = False
            adj_xshad_opacity = False
            set_adj_box(0, 250, bshad_opacity, "Adj Base Opacity", "(0-250)")
        End If
        dsp_scrn()
    End Sub
	Private Sub boxo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxo.Click
		If bhatch = True Then
			bhatch = False
		Else
			bhatch = True
		End If
		dsp_scrn()
	End Sub
	
    ''' <summary>
    ''' Each sl button passes its zero-based slot to load_history, so sl1 gives 0 and sl5 gives 4.
    ''' </summary>
    Private Sub sl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sl1.Click
        load_history(0)
    End Sub

    Private Sub sl2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sl2.Click
        load_history(1)
    End Sub

    Private Sub sl3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sl3.Click
        load_history(2)
    End Sub

    Private Sub sl4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sl4.Click
        load_history(3)
    End Sub

    Private Sub sl5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sl5.Click
        load_history(4)
    End Sub


	Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
	End Sub
	
	Private Sub rtc_lao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtc_lao.Click
		If locked = True Then
			locked = False
		Else
			locked = True
		End If
		dsp_scrn()
	End Sub
	
	Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
	End Sub
	
    Private Sub zoomin()
        If anaz = True Then Exit Sub
        ' Each step multiplies by 1.4 and rounds to two decimals, e.g. 1.0 gives 1.4, then 1.96.
        bit_zoom = Math.Round(bit_zoom * 1.4!, 2)
        dsp_scrn()

    End Sub

    Private Sub zoomout()
        If anaz = True Then Exit Sub
        bit_zoom = Math.Round(bit_zoom / 1.4!, 2)
        ' Keeps zoom at 0.02 or more; 0.02 / 1.4 rounds to 0.01, and at 0.01 zoomin would give
        ' 0.014, which rounds back to 0.01, so zoom could never grow.
        If bit_zoom < 0.02 Then bit_zoom = 0.02
        dsp_scrn()

    End Sub

    Private Sub pb_main_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pb_main.MouseWheel
        ' Only the sign of Delta matters: one zoom step per event, and a zero delta does nothing.
        If e.Delta > 0 Then zoomin() Else If e.Delta < 0 Then zoomout()
    End Sub

    Private Sub pb_main_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pb_main.MouseEnter

    End Sub

    Private Sub MenuItem62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem62.Click
        If anaz = True Then Exit Sub
        If chk_changes() = False Then Exit Sub 'user decided to cancel operation
        ' dsp_flag stays False across reset and loading and is set back just before the single
        ' final redraw.
        dsp_flag = False
        reset()
        ' Dir returns an empty string when demo.atf is absent, so the form is then left in its
        ' reset state.
        If Dir(napp_path & "demo.atf") <> "" Then
            load_file(napp_path & "demo.atf", True, 0, False)
        End If
        dsp_flag = True
        dsp_scrn()
    End Sub
End Class
End Namespace
