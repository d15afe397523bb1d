Namespace allavex
Partial Public Class dxf_form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entity count of the converted map by kind (lipkode), one line each, kinds with none left
    ''' out. Example: "Entities: 3", "Lines: 2", "Circles: 1".
    ''' </summary>
    Friend Function countup_ents_post_conversion() As String
        Dim kount(255) As Integer
        Dim i As Integer
        For i = 0 To lipoo_total - 1
            kount(lipkode(i)) += 1
        Next
        Dim rett As String = "Entities: " & lipoo_total
        Dim kodes() As Integer = {29, 44, 20, 33, 5, 30, 77, 15, 10, 63}
        Dim names() As String = {"Polylines", "Splines", "Lines", "3D Faces", "Blocks", "Points", "Arcs", "Donuts", "Circles", "Text"}
        For i = 0 To kodes.Length - 1
            If kount(kodes(i)) <> 0 Then rett = rett & nl & names(i) & ": " & kount(kodes(i))
        Next
        Return rett
    End Function

    ''' <summary>
    ''' The Stats text: the map file, its entities by kind, layers (visible of total), vertices,
    ''' text strings and the map size.
    ''' </summary>
    Friend Function get_map_stats() As String
        If Not map_dxf_statas Or lipoo_total = 0 Then Return "No Map Loaded."
        Dim rett As String = ""
        If dxf_map_pathh <> "" Then rett = "Map: " & dxf_map_pathh & nl
        rett = rett & countup_ents_post_conversion() & nl
        Dim visi As Integer = 0
        For i As Integer = 0 To total_nlayers - 1
            If nlayers_stata(i) Then visi += 1
        Next
        rett = rett & "Layers: " & total_nlayers & " (" & visi & " visible)" & nl
        rett = rett & "Vertices: " & lipod_xy_stak_totall & nl
        rett = rett & "Text Strings: " & lipoo_text_total & nl
        rett = rett & "Map Width: " & Math.Round(dxf_map_x2 - dxf_map_x1, 1) & nl
        rett = rett & "Map Height: " & Math.Round(dxf_map_y2 - dxf_map_y1, 1)
        Return rett
    End Function

    ''' <summary>
    ''' The work area on this form is the loaded map's extents; with no map work_map_status stays
    ''' as the caller set it.
    ''' </summary>
    Friend Sub dokwork()
        If Not map_dxf_statas Or lipoo_total = 0 Then Exit Sub
        work_map_x1 = dxf_map_x1
        work_map_x2 = dxf_map_x2
        work_map_y1 = dxf_map_y1
        work_map_y2 = dxf_map_y2
        work_map_status = True
    End Sub

    ''' <summary>
    ''' A layer name may hold only A-Z, a-z, 0-9 and _ (as laynam_lab_Click checks), so every
    ''' other character becomes _ and outer underscores go. "" when no letter or digit is left.
    ''' Example: "Road Edge-2012.v3" gives "Road_Edge_2012_v3".
    ''' </summary>
    Friend Function force_to_layer_spec(ByVal fnam As String) As String
        Dim rett As String = ""
        For Each ch As Char In fnam
            If (ch >= "A"c And ch <= "Z"c) Or (ch >= "a"c And ch <= "z"c) Or (ch >= "0"c And ch <= "9"c) Then
                rett = rett & ch
            Else
                rett = rett & "_"
            End If
        Next
        Return rett.Trim("_"c)
    End Function

End Class
End Namespace
