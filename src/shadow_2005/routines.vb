' Shared helpers for a Windows Forms program: reading and writing one registry string, finding or
' creating a folder under a shell special folder, splitting file paths and three-letter
' extensions, checking whether text holds numbers, and compass-style geometry. The geometry
' measures angles in degrees clockwise from the +y axis, with sine giving x and cosine giving y,
' so get_ofst_x/get_ofst_y, get_xy and get_bearing agree with one another. get_xy and get_xy_dub
' return nothing and write the module fields pixel_x and pixel_y instead, so callers must read
' those before the next call overwrites them. get_napp_path likewise leaves its folder path in tp.
' Brushes, pens, fonts and the shared StreamReader are created once when the module loads and are
' reused.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Namespace shadow_2005
Module routines

    ''' <summary>
    ''' Shell call declared under its ANSI name; get_napp_path passes a preallocated String for it
    ''' to fill and treats a zero return as success.
    ''' </summary>
    Friend Declare Function SHGetFolderPath Lib "shfolder" Alias "SHGetFolderPathA" (ByVal hwndOwner As Integer, ByVal nFolder As Integer, ByVal hToken As Integer, ByVal dwFlags As Integer, ByVal pszPath As String) As Integer
    ''' <summary>
    ''' Carriage return plus line feed, used to break lines inside message boxes.
    ''' </summary>
    Friend nl As String = Chr(13) + Chr(10)
    Friend gp_brush As New SolidBrush(Color.Green)
    Friend gp_pen As New Pen(Color.Green)

    Friend user_load_path As String
    Friend user_save_path As String

    ''' <summary>
    ''' Shared reader reused by chk_openable, so each check replaces whatever sr held before.
    ''' </summary>
    Friend sr As StreamReader
    Friend sw As StreamWriter
    Friend pb_txt8_bold As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
    Friend pb_txt8 As New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
    Friend pb_txt10 As New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
    Friend pb_txt10_bold As New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
    Friend pb_txt_n8 As New Font("arial narrow", 8, FontStyle.Regular)
    Friend Const pi_2 As Single = 6.2831855
    ''' <summary>
    ''' A twenty-fourth of a full turn in radians, which is 15 degrees.
    ''' </summary>
    Friend Const pi12 As Single = pi_2 / 24
    Friend changes As Boolean
    Friend tp As String
    Friend tp2 As String
    ''' <summary>
    ''' Radians per degree: degrees are multiplied by it before Math.Sin/Math.Cos, and get_bearing
    ''' divides radians by it to get degrees back.
    ''' </summary>
    Friend Const one_degree As Single = pi_2 / 360
    ''' <summary>
    ''' Outputs of get_xy and get_xy_dub, held here because those Subs return nothing.
    ''' </summary>
    Friend pixel_x As Double
    Friend pixel_y As Double

    Friend oapp_path As String
    Friend napp_path As String


    Friend Function set_regk(ByVal skey As String, ByVal rkey As String, ByVal edc As String) As Boolean
        Try
            ' CreateSubKey opens the subkey under HKEY_CURRENT_USER, or creates it if absent; any
            ' exception while creating or writing makes the function return False.
            Dim bkey As RegistryKey = Registry.CurrentUser.CreateSubKey("ACSSmkp")
            bkey.SetValue("Avina", edc)
            bkey.Close()
        Catch
            Return (False)
        End Try
        Return (True)
    End Function

    Friend Function get_regk(ByVal skey As String, ByVal rkey As String) As String
        Dim fk As String = ""
        Try
            ' Creating rather than opening means even a first read leaves the subkey in place; an
            ' exception returns "" instead of propagating.
            Dim bkey As RegistryKey = Registry.CurrentUser.CreateSubKey("ACSSmkp")
            fk = CStr(bkey.GetValue("Avina"))
            bkey.Close()
        Catch
            Return ("")
        End Try
        Return (fk)
    End Function
    Friend Function get_napp_path(ByVal uk As Byte, ByVal ifp As String) As String

        Dim xfp As String = ""
        Dim stx As Short = 0
        ' Builds a buffer of 500 NUL characters (stx runs 0 to 499) for the API to write its path
        ' into.
        Do
            xfp = xfp & Chr(0)
            stx = stx + 1
        Loop Until stx > 499

        Dim rcr As Long = SHGetFolderPath(0, 28, 0, 0, xfp)
        If rcr = 0 Then
            tp = ""
            ' The API writes a NUL-terminated path, so characters are copied only up to the first
            ' NUL, which drops the unused padding.
            For stx = 1 To 500
                If Mid$(xfp, stx, 1) = Chr(0) Then
                    Exit For
                End If
                tp = tp & Mid$(xfp, stx, 1)
            Next stx
            ' ifp is appended as given, so it must supply its own leading backslash; the result
            ' has no trailing backslash until one of the Returns adds it.
            tp = tp & ifp
            ' uk = 0 only looks: the path comes back with a trailing "\" if the directory already
            ' exists, else "". Any other uk creates the directory, with missing parents, and
            ' always returns the path.
            If uk = 0 Then
                If Dir(tp, FileAttribute.Directory) <> "" Then
                    Return (tp & "\")
                Else
                    Return ("")
                End If
            Else
                My.Computer.FileSystem.CreateDirectory(tp)
                Return (tp & "\")
            End If
        Else
            ' Only return codes 1 and the invalid-argument code produce a message; any other
            ' failure returns "" silently.
            If rcr = 1 Then
                MsgBox("The folder does not exist")
                Return ("")
            Else
                If rcr = -2147024809 Then
                    MsgBox("An invalid folder ID was specified")
                    Return ("")
                Else
                    Return ("")
                End If
            End If
        End If
    End Function

    Friend Function get_term(ByVal fname As String) As String
        ' Only three-letter extensions are recognised: "map.txt" has "." at position 7-3 = 4, so
        ' Mid from 5 for 3 gives "txt"; "map.jpeg" or ".txt" give "".
        If Len(fname) > 4 Then
            If Mid$(fname, Len(fname) - 3, 1) <> "." Then
                Return ("")
            Else
                Return (Mid$(fname, Len(fname) - 2, 3))
            End If
        Else
            Return ("")
        End If

    End Function

    Friend Function add_remove_term(ByVal term As String, ByVal fname As String) As String
        ' Drops the last three characters and appends term, so it assumes a three-letter
        ' extension: ("dat", "map.txt") gives "map.dat".
        Return (Mid$(fname, 1, Len(fname) - 3) & term)

    End Function

    ''' <summary>
    ''' Counts only closing "]" characters; "[" is not examined.
    ''' </summary>
    Friend Function cnt_brackets(ByVal fg As String) As Short
        Dim tg As Short = 0

        For x As Short = 1 To Len(fg)
            If Mid$(fg, x, 1) = "]" Then
                tg = tg + 1
            End If
        Next
        Return (tg)

    End Function
    Friend Function copy_file(ByVal sor As String, ByVal des As String) As Boolean
        On Error GoTo errok
        ' The True argument overwrites an existing destination; any error jumps to errok, which
        ' reports both paths and returns False.
        My.Computer.FileSystem.CopyFile(sor, des, True)
        Return (True)
errok:
        MsgBox("File Copy Error. " & nl & "Files...." & sor & "  -   " & des, MsgBoxStyle.Critical, "Error")
        Return (False)
    End Function

    Friend Function get_dist(ByVal distx As Double, ByVal disty As Double) As Double
        distx = Math.Abs(distx)
        disty = Math.Abs(disty)


        ' Euclidean length of the offset, e.g. (3, -4) gives 5.
        Return ((distx ^ 2 + disty ^ 2) ^ 0.5)

    End Function

    Friend Function get_distance_double(ByVal sourcex As Double, ByVal sourcey As Double, ByVal targx As Double, ByVal targy As Double) As Double
        targx = Math.Abs(targx - sourcex)
        targy = Math.Abs(targy - sourcey)

        ' Distance between two points in Double; get_distance below is the same in Single.
        Return ((targx ^ 2 + targy ^ 2) ^ 0.5)

    End Function

    Friend Function get_distance(ByVal sourcex As Single, ByVal sourcey As Single, ByVal targx As Single, ByVal targy As Single) As Single
        targx = Math.Abs(targx - sourcex)
        targy = Math.Abs(targy - sourcey)

        Return ((targx ^ 2 + targy ^ 2) ^ 0.5)

    End Function

    Friend Function chk_numerals_only(ByVal cnum As String) As Boolean
        cnum = Trim$(cnum)
        If cnum = "" Then
            Return (False)
        Else
            For x As Short = 1 To Len(cnum)
                ' Only ASCII 48 to 57 ("0" to "9") pass, so signs, decimal points and inner spaces
                ' all fail; surrounding spaces were trimmed off first.
                If Asc(Mid$(cnum, x, 1)) < 48 Then
                    Return (False)
                End If
                If Asc(Mid$(cnum, x, 1)) > 57 Then
                    Return (False)
                End If
            Next
            Return (True)
        End If

    End Function

    Friend Function chk_openable(ByVal nam As String) As Boolean
        Try
            ' Opening the file proves that it exists and can be read at that moment; it is closed
            ' straight away, and any failure shows the system message and returns False.
            sr = New StreamReader(nam)
            sr.Close()
            Return (True)

        Catch ex As Exception
            MsgBox("A File Error has occurred. Windows has returned the following message:" & nl & nl & ex.Message, MsgBoxStyle.Critical, "File Error")
            Return (False)

        End Try

    End Function

    Friend Function remove_last_dir(ByVal aq As String) As String
        Dim aql As String = ""
        Dim aqlf As String = ""

        For x As Short = 1 To Len(aq)
            ' aqlf keeps the text before the latest backslash, so "C:\a\b" gives "C:\a" with no
            ' trailing "\"; if no backslash is found, or only one at position 1, the whole input
            ' comes back.
            If Mid$(aq, x, 1) = "\" Then
                aqlf = aql
            End If
            aql = aql & Mid$(aq, x, 1)
        Next

        If aqlf = "" Then aqlf = aql
        Return (aqlf)

    End Function

    Friend Function remove_tag(ByVal aq As String) As String
        Dim fg As String = ""

        For x As Short = 1 To Len(aq)
            ' Cuts at the first ".", not the last, so "a.b.txt" gives "a".
            If Mid$(aq, x, 1) = "." Then
                Exit For
            End If
            fg = fg & Mid$(aq, x, 1)
        Next

        Return (fg)

    End Function

    ''' <summary>
    ''' Keeps everything up to and including the last "\" or machine separator. Text with neither gives "".
    ''' </summary>
    Friend Function remove_filename(ByVal aq As String) As String


        Dim q As Short = -1

        For x As Short = 1 To Len(aq)
            If Mid$(aq, x, 1) = "\" Or Mid$(aq, x, 1) = IO.Path.DirectorySeparatorChar Then
                q = x
            End If
        Next
        If q = -1 Then
            Return ("")
        Else
            ' Keeps the separator: "C:\a\b.txt" gives "C:\a\".
            Return (Microsoft.VisualBasic.Left(aq, q))
        End If
    End Function

    Friend Function get_a_value(ByVal rot As String) As String
        If rot = "" Then Return ("")
        On Error GoTo errok

        Dim x As Short
        Dim rw As Boolean = False

        ' Skips leading characters until the first digit or "." and leaves x on it; Val then reads
        ' from there and stops at the first character it cannot use, e.g. "ab12.5x" becomes
        ' "12.5x" and then "12.5".
        For x = 1 To Len(rot)
            If Asc(Mid$(rot, x, 1)) > 47 And Asc(Mid$(rot, x, 1)) < 58 Then
                rw = True
                Exit For
            Else
                If Mid$(rot, x, 1) = "." Then
                    rw = True
                    Exit For
                End If
            End If
        Next
        If rw = True Then
            If x > 1 Then
                rot = Microsoft.VisualBasic.Right(rot, Len(rot) - (x - 1))
            End If
            Return (CStr(Val(rot)))
        Else
            Return ("")
        End If
        Exit Function
errok:
        MsgBox("Error Occurred in function get_a_value. Setting to zero:  " & rot)
        ' Under Option Strict Off the 0 converts to the string "0".
        Return (0)

    End Function

    Friend Function get_ofst_x(ByVal sank As Single, ByVal dist As Single) As Double
        ' Compass convention: 0 degrees points along +y and 90 along +x, so sank = 90 and dist =
        ' 10 give x = 10.
        Return (Math.Sin(sank * one_degree) * dist)

    End Function

    Friend Function get_ofst_y(ByVal sank As Single, ByVal dist As Single) As Double
        Return (Math.Cos(sank * one_degree) * dist)

    End Function

    Friend Sub get_xy(ByVal sank As Single, ByVal nt As Double, ByVal st As Double, ByVal et As Double, ByVal wt As Double, ByVal roun As Byte)
        ' Picks one scale per axis by quadrant: et scales x from 0 to 180 and wt beyond that,
        ' while nt scales y below 91 and from 271 up, st in between. E.g. sank = 120, et = 10, st
        ' = 5 gives x = 8.66 and y = -2.5 before rounding to roun decimals.
        If sank < 91 Then
            pixel_x = Math.Round(Math.Sin(sank * one_degree) * et, roun)
            pixel_y = Math.Round(Math.Cos(sank * one_degree) * nt, roun)
        Else
            If sank < 181 Then
                pixel_x = Math.Round(Math.Sin(sank * one_degree) * et, roun)
                pixel_y = Math.Round(Math.Cos(sank * one_degree) * st, roun)
            Else
                If sank < 271 Then
                    pixel_x = Math.Round(Math.Sin(sank * one_degree) * wt, roun)
                    pixel_y = Math.Round(Math.Cos(sank * one_degree) * st, roun)
                Else
                    pixel_x = Math.Round(Math.Sin(sank * one_degree) * wt, roun)
                    pixel_y = Math.Round(Math.Cos(sank * one_degree) * nt, roun)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same quadrant choice of scales as get_xy, but unrounded.
    ''' </summary>
    Friend Sub get_xy_dub(ByVal sank As Single, ByVal nt As Double, ByVal st As Double, ByVal et As Double, ByVal wt As Double)
        If sank < 91 Then
            pixel_x = Math.Sin(sank * one_degree) * et
            pixel_y = Math.Cos(sank * one_degree) * nt
        Else
            If sank < 181 Then
                pixel_x = Math.Sin(sank * one_degree) * et
                pixel_y = Math.Cos(sank * one_degree) * st
            Else
                If sank < 271 Then
                    pixel_x = Math.Sin(sank * one_degree) * wt
                    pixel_y = Math.Cos(sank * one_degree) * st
                Else
                    pixel_x = Math.Sin(sank * one_degree) * wt
                    pixel_y = Math.Cos(sank * one_degree) * nt
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Text with no "\" or machine separator gives "", even a bare file name.
    ''' </summary>
    Friend Function get_filename(ByVal aq As String) As String

        Dim q As Short = -1

        For x As Short = 1 To Len(aq)
            If Mid$(aq, x, 1) = "\" Or Mid$(aq, x, 1) = IO.Path.DirectorySeparatorChar Then
                q = x
            End If
        Next
        If q = -1 Then
            Return ("")
        Else
            ' Everything after the last separator: "C:\a\b.txt" has q = 5 and length 10, so Right
            ' gives the last 5 characters, "b.txt"; a trailing "\" gives "".
            Return (Microsoft.VisualBasic.Right(aq, Len(aq) - q))
        End If
    End Function

    Friend Function get_bearing(ByVal sourcex As Double, ByVal sourcey As Double, ByVal targx As Double, ByVal targy As Double) As Double
        'returns true bearing in degrees from two coordinate points

        sourcex = targx - sourcex
        ' Atan of |dx|/|dy| gives the angle from the y axis, 0 to 90, and the quadrant tests below
        ' map it onto 0 to 360. From (0,0) to (1,-1): 45 becomes 180 - 45 = 135; to (-1,1): 360 -
        ' 45 = 315. With dy = 0 the ratio is infinite, giving 90 for dx > 0 and 270 for dx < 0;
        ' identical points give NaN.
        sourcey = targy - sourcey
        'converts to sunant
        targx = (Math.Atan((Math.Abs(sourcex) / Math.Abs(sourcey))) / one_degree)

        'in quadrant II
        If sourcex > 0 And sourcey < 0 Then targx = 180 - targx 'conversion to SUNCENTR 
        'IN quadRANT iii
        If sourcex <= 0 And sourcey <= 0 Then targx = 180 + targx 'conversion to SUNCENTR 
        'in quadrant IV
        If sourcex < 0 And sourcey > 0 Then targx = 360 - targx

        Return (targx)
    End Function

    Friend Function get_bearingz(ByVal sourcex As Double, ByVal sourcey As Double, ByVal targx As Double, ByVal targy As Double) As Double
        'returns sun bearing in degrees from two coordinate points

        sourcex = targx - sourcex
        ' Same arithmetic and quadrant handling as get_bearing, so both return the same angle for
        ' the same inputs.
        sourcey = targy - sourcey
        'converts to sunant
        targx = (Math.Atan((Math.Abs(sourcex) / Math.Abs(sourcey))) / one_degree)

        'in quadrant II
        If sourcex > 0 And sourcey < 0 Then targx = 180 - targx 'conversion to SUNCENTR 
        'IN quadRANT iii
        If sourcex <= 0 And sourcey <= 0 Then targx = 180 + targx 'conversion to SUNCENTR 
        'in quadrant IV
        If sourcex < 0 And sourcey > 0 Then targx = 360 - targx

        Return (targx)
    End Function

    Friend Function chk_num_text(ByVal cnum As String) As Boolean
        Dim Deci As Byte = 0
        cnum = Trim$(cnum)
        If cnum = "" Then
            Return (False)
        Else
            ' One leading "-" (45) or "+" (43) is removed before the digit scan, but the sign
            ' alone fails; after that only digits and at most one "." (46) are accepted.
            If Asc(Mid$(cnum, 1, 1)) = 45 Or Asc(Mid$(cnum, 1, 1)) = 43 Then
                If Len(cnum) < 2 Then
                    Return (False)
                Else
                    cnum = Microsoft.VisualBasic.Right(cnum, Len(cnum) - 1)
                End If
            End If
            For x As Short = 1 To Len(cnum)
                If Asc(Mid$(cnum, x, 1)) = 46 Then
                    Deci = Deci + 1
                Else
                    If Asc(Mid$(cnum, x, 1)) < 48 Then
                        Return (False)
                    End If
                    If Asc(Mid$(cnum, x, 1)) > 57 Then
                        Return (False)
                    End If
                End If
            Next
            If Deci > 1 Then
                Return (False)
            Else
                Return (True)
            End If
        End If
    End Function


    Friend Function chk_mult_negnumber_string_is_lega(ByVal rot As String) As Short
        ' Returns the number of comma-separated fields when all are legal, otherwise 0 for empty
        ' text, -1 for a second "." within one field, -2 if the text ends with ",", or -3 for any
        ' other character. E.g. "1.5,-2" gives 2 and "1,2," gives -2.
        Dim t_r As Short = 1
        Dim decp As Boolean = False
        Dim comm As Boolean = False
        Dim dep As Boolean
        If rot = "" Then
            Return (0)

        Else
            For x As Short = 1 To Len(rot)
                Dim tna As Boolean = False
                dep = False
                If Not comm Then
                    If Mid$(rot, x, 1) = "-" Then tna = True
                    If Mid$(rot, x, 1) = " " Then tna = True
                End If
                ' comm turns True after every character and is cleared only by a comma, so "-" or
                ' " " are accepted only as the first character of a field.
                comm = True
                If Mid$(rot, x, 1) = "," Then
                    dep = True
                    tna = True
                    comm = False
                    ' Each field may carry its own decimal point, so the flag resets at every
                    ' comma.
                    decp = False
                    t_r = t_r + 1
                Else
                    If Asc(Mid$(rot, x, 1)) <= 57 And Asc(Mid$(rot, x, 1)) >= 48 Then tna = True
                    If Mid$(rot, x, 1) = "." Then
                        If decp Then Return (-1)
                        tna = True
                        decp = True
                    End If
                End If

                If Not tna Then Return (-3)
            Next

            If dep Then
                Return (-2)
            Else
                Return (t_r)
            End If
        End If
    End Function


    Friend Function chk_number_string_is_legal(ByVal rot As String, ByVal tstr As Byte) As Boolean
        If rot = "" Then
            Return (False)
        End If
        For x As Short = 1 To Len(rot)
            ' Characters above "9" always fail; below "0", tstr = 0 allows only ".", while any
            ' other tstr lets every such character through, such as "-", " " or "/".
            If Asc(Mid$(rot, x, 1)) > 57 Then
                Return (False)
            End If
            If Asc(Mid$(rot, x, 1)) < 48 Then
                If tstr = 0 And Mid$(rot, x, 1) <> "." Then Return (False)
            End If
        Next
        Return (True)
    End Function

    Friend Function chk_negnumber_string_is_legal(ByVal rot As String) As Boolean
        Dim suk As Boolean
        If rot = "" Then
            Return (False)
        End If
        For x As Short = 1 To Len(rot)
            suk = False
            If x = 1 Then
                ' "-" is accepted only at position 1; digits and "." may appear anywhere.
                If Mid$(rot, x, 1) = "-" Then suk = True
            End If
            If Asc(Mid$(rot, x, 1)) <= 57 And Asc(Mid$(rot, x, 1)) >= 48 Then suk = True
            If Mid$(rot, x, 1) = "." Then suk = True
            If Not suk Then Return (False)
        Next
        Return (True)
    End Function


End Module
End Namespace
