Imports System.Globalization

Namespace allavex
Partial Public Class dxf_form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the loaded map as an R2000 DXF file in the form convert_dxf reads back: the version
    ''' header, the layer table and one entity per record, with the subclass markers that switch
    ''' collection on. Y is stored negated, so it is negated again here. Insert points (5) are
    ''' written as points and triangles (33) as three-cornered solids.
    ''' </summary>
    Private Function save_map_dxf(ByVal fname As String) As Boolean
        Dim a, b, ix As Integer
        If create_sw(fname) = False Then Return False
        dxf_pair(0, "SECTION") : dxf_pair(2, "HEADER") : dxf_pair(9, "$ACADVER") : dxf_pair(1, "AC1015") : dxf_pair(0, "ENDSEC")
        dxf_pair(0, "SECTION") : dxf_pair(2, "TABLES") : dxf_pair(0, "TABLE") : dxf_pair(2, "LAYER")
        For a = 0 To total_nlayers - 1
            ' A layer colour of 0 or less would keep the layer out on loading.
            b = nlayers_cadcol(a) : If b <= 0 Then b = 7
            dxf_pair(0, "LAYER") : dxf_pair(100, "AcDbSymbolTableRecord") : dxf_pair(100, "AcDbLayerTableRecord")
            dxf_pair(2, nlayers(a)) : dxf_pair(70, "0") : dxf_pair(62, CStr(b))
        Next
        dxf_pair(0, "ENDTAB") : dxf_pair(0, "ENDSEC")
        dxf_pair(0, "SECTION") : dxf_pair(2, "ENTITIES")
        For a = 0 To lipoo_total - 1
            ix = lipodixx(a)
            Select Case lipkode(a)
                Case 20
                    dxf_head("LINE", a, "AcDbLine")
                    dxf_xy(10, ix) : dxf_pair(30, "0") : dxf_xy(11, ix + 1) : dxf_pair(31, "0")
                Case 10
                    dxf_head("CIRCLE", a, "AcDbCircle")
                    dxf_xy(10, ix + 1) : dxf_pair(30, "0") : dxf_num(40, lipod_xy_stak(0, ix))
                Case 77
                    dxf_head("ARC", a, "AcDbCircle")
                    dxf_xy(10, ix + 2) : dxf_pair(30, "0") : dxf_num(40, lipod_xy_stak(0, ix))
                    dxf_pair(100, "AcDbArc") : dxf_num(50, lipod_xy_stak(0, ix + 1)) : dxf_num(51, lipod_xy_stak(1, ix + 1))
                Case 63
                    dxf_head("TEXT", a, "AcDbText")
                    dxf_xy(10, ix + 2) : dxf_pair(30, "0") : dxf_num(40, lipod_xy_stak(0, ix))
                    dxf_pair(1, lipod_texti(CInt(lipod_xy_stak(0, ix + 1)))) : dxf_num(50, lipod_xy_stak(1, ix))
                Case 29
                    dxf_head("LWPOLYLINE", a, "AcDbPolyline")
                    dxf_pair(90, CStr(CInt(lipod_xy_stak(0, ix)))) : dxf_pair(70, CStr(CInt(lipod_xy_stak(1, ix)) And 1))
                    For b = 1 To CInt(lipod_xy_stak(0, ix))
                        dxf_xy(10, ix + b)
                    Next
                Case 44
                    dxf_head("SPLINE", a, "AcDbSpline")
                    dxf_pair(70, CStr(CInt(lipod_xy_stak(1, ix)) And 1)) : dxf_pair(71, "3") : dxf_pair(74, CStr(CInt(lipod_xy_stak(0, ix))))
                    For b = 1 To CInt(lipod_xy_stak(0, ix))
                        dxf_xy(11, ix + b) : dxf_pair(31, "0")
                    Next
                Case 15
                    ' A donut is a closed two-vertex polyline of half-circle bulges; the width
                    ' and the vertex spacing come from its outer and inner radius.
                    dxf_head("LWPOLYLINE", a, "AcDbPolyline")
                    dxf_pair(90, "2") : dxf_pair(70, "1") : dxf_num(43, lipod_xy_stak(0, ix) - lipod_xy_stak(1, ix))
                    For b = -1 To 1 Step 2
                        dxf_num(10, lipod_xy_stak(0, ix + 1) + b * (lipod_xy_stak(0, ix) + lipod_xy_stak(1, ix)) / 2)
                        dxf_num(20, -lipod_xy_stak(1, ix + 1)) : dxf_pair(42, "1")
                    Next
                Case 33
                    dxf_head("SOLID", a, "AcDbTrace")
                    dxf_xy(10, ix) : dxf_xy(11, ix + 1) : dxf_xy(12, ix + 2) : dxf_xy(13, ix + 2)
                Case 30, 5
                    dxf_head("POINT", a, "AcDbPoint")
                    dxf_xy(10, ix) : dxf_pair(30, "0")
            End Select
        Next
        dxf_pair(0, "ENDSEC") : dxf_pair(0, "EOF")
        sw.Close()
        Return True
    End Function

    Private Sub dxf_head(ByVal ent As String, ByVal a As Integer, ByVal subclass As String)
        dxf_pair(0, ent) : dxf_pair(100, "AcDbEntity") : dxf_pair(8, nlayers(liplayy(a))) : dxf_pair(100, subclass)
    End Sub

    ''' <summary>
    ''' Writes stack point ix as codes kx and kx + 10, y negated back.
    ''' </summary>
    Private Sub dxf_xy(ByVal kx As Integer, ByVal ix As Integer)
        dxf_num(kx, lipod_xy_stak(0, ix)) : dxf_num(kx + 10, -lipod_xy_stak(1, ix))
    End Sub

    Private Sub dxf_num(ByVal kode As Integer, ByVal v As Double)
        dxf_pair(kode, v.ToString("R", CultureInfo.InvariantCulture))
    End Sub

    Private Sub dxf_pair(ByVal kode As Integer, ByVal v As String)
        sw.WriteLine(CStr(kode))
        sw.WriteLine(v)
    End Sub

End Class
End Namespace
