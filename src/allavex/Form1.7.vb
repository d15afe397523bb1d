' Validates an unlock key and reports the facts it is checked against. deco_rekie takes the stored
' key text, checks its length, passes it through getheksum and decri, and hands the 37-character
' result to unpaka_kodak, which compares it with the machine fingerprint from get_fp and with
' several dates. Those dates use a compact form from kate_to_str/str_to_kate. load_chk_ukf runs
' this chain on the stored key and sets the shared fields kate and kate_unlokk from the temp_kate
' value that deco_rekie leaves behind. getsyst_stat builds a plain-text report of the same inputs.
Namespace allavex
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region "Kodak"
    Private Function getsyst_stat() As String
        Dim result As String = ""
        ' Every date goes through kate_to_str and back to str_to_kate, so it is cut to midnight
        ' and any year before 2014 becomes 2014.
        result &= "NwDt: " & str_to_kate(kate_to_str(Date.Now)) & nl
        Dim last_access As Date = IO.File.GetLastAccessTime(Environment.GetLogicalDrives.First)
        If last_access.Year >= 2014 Then
            result &= "LdLa: " & str_to_kate(kate_to_str(last_access)) & nl
        Else
            result &= "LdLa: <2014" & nl
        End If
        last_access = IO.File.GetLastAccessTime(Application.StartupPath)
        If last_access.Year >= 2014 Then
            result &= "AfLa: " & str_to_kate(kate_to_str(last_access)) & nl
        Else
            result &= "AfLa: <2014" & nl
        End If
        ' Mono leaves SystemDirectory empty, which GetLastAccessTime refuses; with the separator it
        ' is the root folder there and the same folder on Windows.
        last_access = IO.File.GetLastAccessTime(Environment.SystemDirectory & IO.Path.DirectorySeparatorChar)
        If last_access.Year >= 2014 Then
            result &= "SdLa: " & str_to_kate(kate_to_str(last_access)) & nl
        Else
            result &= "SdLa: <2014" & nl
        End If
        result &= "RgHd: " & hu_date.ToString & nl
        result &= "RgTU: " & tm_date.ToString & nl
        result &= "PgId: AS1" & nl
        result &= "SyId: " & get_fp() & nl
        result &= nl
        result &= "SyIk:" & nl
        result &= get_uk_reg() & nl
        result &= nl
        result &= "End" & nl
        Return result
    End Function
    ''' <summary>
    ''' Returns 0 when the key is accepted, or the negative code of the first failed check.
    ''' Positions 1-9 hold the fingerprint, 10-12 a date that must not be before today, and 13-15 a
    ''' start date. Positions 25-27 must be "AS1", and 37 is a flag letter.
    ''' </summary>
    Private Function unpaka_kodak(ByVal julip As String, ByVal do_install As Boolean) As Short
        If Len(julip) <> 37 Then Return -3
        If Not chk_err_date(Mid(julip, 10, 3)) Then Return -4
        If Not chk_err_date(Mid(julip, 13, 3)) Then Return -5
        If Mid(julip, 25, 3) <> "AS1" Then Return -7
        If Mid(julip, 1, 9) <> get_fp() Then Return -9
        Dim pre_date As Date = New Date(2014, 6, 7, 0, 0, 0)
        If pre_date > str_to_kate(kate_to_str(Date.Now)) Then Return -10
        Dim soft_date As Date
        Dim limit_date As Date
        Dim temp_date As Date
        ' Flag B or C skips the checks that reject a last-access time later than today. The drive
        ' and system directory are checked only when their year is at least 2014, but the startup
        ' path must reach 2014 or the key fails with -16.
        If Not (Mid(julip, 37, 1) = "B" Or Mid(julip, 37, 1) = "C") Then
            temp_date = IO.File.GetLastAccessTime(Environment.GetLogicalDrives.First)
            If temp_date.Year >= 2014 Then
                temp_date = str_to_kate(kate_to_str(temp_date))
                If temp_date > str_to_kate(kate_to_str(Date.Now)) Then Return -11
            End If
            temp_date = IO.File.GetLastAccessTime(Application.StartupPath)
            If temp_date.Year < 2014 Then Return -16
            temp_date = str_to_kate(kate_to_str(temp_date))
            If temp_date > str_to_kate(kate_to_str(Date.Now)) Then Return -17
            temp_date = IO.File.GetLastAccessTime(Environment.SystemDirectory)
            If temp_date.Year >= 2014 Then
                temp_date = str_to_kate(kate_to_str(temp_date))
                If temp_date > str_to_kate(kate_to_str(Date.Now)) Then Return -18
            End If
        End If
        ' On install, today must be from the start date to three days after it. With a start of 10
        ' June, 13 June still passes because both sides are at midnight, and 14 June returns -20.
        If do_install Then
            soft_date = str_to_kate(Mid(julip, 13, 3))
            limit_date = str_to_kate(kate_to_str(Date.Now))
            If soft_date > limit_date Then Return -19
            soft_date = soft_date.AddDays(3)
            If limit_date > soft_date Then Return -20
        Else
            soft_date = str_to_kate(Mid(julip, 13, 3))
            limit_date = str_to_kate(kate_to_str(Date.Now))
            If soft_date > limit_date Then Return -12
        End If
        ' Flag A or C on install resets hu_date to now and saves it before the later check reads
        ' it.
        If do_install And (Mid(julip, 37, 1) = "A" Or Mid(julip, 37, 1) = "C") Then
            hu_date = Date.Now
            save_hu_date_reg()
        End If
        soft_date = str_to_kate(kate_to_str(hu_date))
        limit_date = str_to_kate(kate_to_str(Date.Now))
        If soft_date > limit_date Then Return -13
        ' tm_date is compared with the full current time, not the day, so a stored time later
        ' today fails.
        soft_date = tm_date
        limit_date = Date.Now
        If soft_date > limit_date Then Return -14
        soft_date = str_to_kate(Mid(julip, 10, 3))
        limit_date = str_to_kate(kate_to_str(Date.Now))
        ' The expiry date in positions 10-12 stays valid through that whole day.
        If soft_date < limit_date Then Return -14
        Return 0
    End Function
    ''' <summary>
    ''' Reverses kate_hs_to_str: each character code minus 33 gives day, month, years after 2014,
    ''' hour and minute. Codes that give an impossible date make the Date constructor throw.
    ''' </summary>
    Friend Function str_to_kate_hs(ByVal jep As String) As Date
        Dim keki(4) As Integer
        keki(0) = Asc(Mid(jep, 1, 1)) - 33
        keki(1) = Asc(Mid(jep, 2, 1)) - 33
        keki(2) = Asc(Mid(jep, 3, 1)) - 33 + 2014
        keki(3) = Asc(Mid(jep, 4, 1)) - 33
        keki(4) = Asc(Mid(jep, 5, 1)) - 33
        Return New Date(keki(2), keki(1), keki(0), keki(3), keki(4), 0, 0)
    End Function
    Friend Function str_to_kate(ByVal jep As String) As Date
        Dim keki(2) As Integer
        keki(0) = Asc(Mid(jep, 1, 1)) - 33
        keki(1) = Asc(Mid(jep, 2, 1)) - 33
        keki(2) = Asc(Mid(jep, 3, 1)) - 33 + 2014
        Return New Date(keki(2), keki(1), keki(0), 0, 0, 0, 0)
    End Function
    ''' <summary>
    ''' Five characters, each a field plus 33. 5 March 2015 14:30 gives codes 38, 36, 34, 47, 63.
    ''' </summary>
    Friend Function kate_hs_to_str(ByVal jep As Date) As String
        Dim keki(4) As Integer
        keki(0) = jep.Day
        keki(1) = jep.Month
        keki(2) = jep.Year - 2014
        keki(3) = jep.Hour
        keki(4) = jep.Minute
        If keki(2) < 0 Then keki(2) = 0
        Return Chr(keki(0) + 33) & Chr(keki(1) + 33) & Chr(keki(2) + 33) & Chr(keki(3) + 33) & Chr(keki(4) + 33)
    End Function
    ''' <summary>
    ''' Like kate_hs_to_str without the time. Years before 2014 are stored as offset 0.
    ''' </summary>
    Friend Function kate_to_str(ByVal jep As Date) As String
        Dim keki(2) As Integer
        keki(0) = jep.Day
        keki(1) = jep.Month
        keki(2) = jep.Year - 2014
        If keki(2) < 0 Then keki(2) = 0
        Return Chr(keki(0) + 33) & Chr(keki(1) + 33) & Chr(keki(2) + 33)
    End Function
    ''' <summary>
    ''' Keeps an uppercase letter or digit and maps any other first character to "V".
    ''' </summary>
    Private Function szcor(ByVal kz As String) As String
        Dim i As Short = Asc(kz)
        If (i >= Asc("A")) And (i <= Asc("Z")) Then Return Chr(i)
        If (i >= Asc("0")) And (i <= Asc("9")) Then Return Chr(i)
        Return "V"
    End Function
    ''' <summary>
    ''' Any character that is not an uppercase letter counts as "H". A letter at index n from A
    ''' becomes 25-(n+1), with 26 wrapping to 0, so A→Y, H→R, Y→A and Z→Z.
    ''' </summary>
    Private Function zcord(ByVal kz As String) As String
        Dim i As Short = Asc(kz)
        If (i < Asc("A")) Or (i > Asc("Z")) Then
            i = Asc("H")
        End If
        i -= Asc("A")
        i += 1
        If i > 25 Then i = 0
        i = 25 - i
        i += Asc("A")
        Return Chr(i)
    End Function
    ''' <summary>
    ''' Builds nine characters by interleaving three triples: x1 a1 c1 x2 a2 c2 x3 a3 c3. The result
    ''' is also stored in tp.
    ''' </summary>
    Friend Function get_fp() As String
        Dim fpx As String
        Dim fpa As String
        Dim fpb As String
        Dim fpc As String
        Dim fpi5 As Short
        fpx = load_randyy()
        ' When the stored value is not 10 characters long, three digits from 111 to 998 are made
        ' and each is raised by 20. For example, 427 becomes "HFK", and this value is passed to
        ' send_randy. The value is then loaded again and its first three characters are used.
        If Len(fpx) <> 10 Then
            Randomize()
            Dim i As Integer = CInt(Int(888 * Rnd() + 111))
            If i < 111 Then i = 111
            If i > 999 Then i = 999
            fpx = "816" & i.ToString
            fpx = fpx.Substring(Len(fpx) - 3, 3)
            Mid(fpx, 1, 1) = Chr(Asc(Mid(fpx, 1, 1)) + 20)
            Mid(fpx, 2, 1) = Chr(Asc(Mid(fpx, 2, 1)) + 20)
            Mid(fpx, 3, 1) = Chr(Asc(Mid(fpx, 3, 1)) + 20)
            send_randy(fpx)
        End If
        fpx = Mid(load_randyy(), 1, 3)
        ' The prefix fills the value out when the name is shorter than three characters. For
        ' example, "PC" becomes "QPC" and then "IJW".
        fpa = "AHQ" & My.Computer.Name.ToUpper
        fpa = fpa.Substring(Len(fpa) - 3, 3)
        Mid(fpa, 1, 1) = zcord(Mid(fpa, 1, 1))
        Mid(fpa, 2, 1) = zcord(Mid(fpa, 2, 1))
        Mid(fpa, 3, 1) = zcord(Mid(fpa, 3, 1))
        fpb = ""
        fpb = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
        fpc = "BDU" & fpb.ToUpper
        fpc = fpc.Substring(Len(fpc) - 3, 3)
        Mid(fpc, 1, 1) = zcord(Mid(fpc, 1, 1))
        Mid(fpc, 2, 1) = zcord(Mid(fpc, 2, 1))
        Mid(fpc, 3, 1) = zcord(Mid(fpc, 3, 1))
        tp = ""
        For fpi5 = 1 To 3
            tp &= Mid(fpx, fpi5, 1) & Mid(fpa, fpi5, 1) & Mid(fpc, fpi5, 1)
        Next
        Return tp
    End Function
    ''' <summary>
    ''' Returns "" only when the key passes, and only then sets kate_unlokk. Otherwise it returns
    ''' the failure title, with "#" (no key) turned into "". kate is set from temp_kate in both
    ''' cases.
    ''' </summary>
    Friend Function load_chk_ukf(ByVal show_alerts As Boolean) As String
        Dim rin As String
        rin = get_uk_reg()
        kate = ""
        kate_unlokk = False
        rin = deco_rekie(rin, False, show_alerts)
        If rin <> "" Then
            alfi(18, "DK: Fail - " & rin)
            kate = temp_kate
            If rin = "#" Then rin = ""
            dsp_titty(rin)
            Return rin
        End If
        alfi(19, "DK: Ok")
        kate = temp_kate
        kate_unlokk = True
        dsp_titty("")
        Return ""
    End Function
    ''' <summary>
    ''' Returns "" on success, "#" for an empty key, and otherwise a title chosen from the failure
    ''' code.
    ''' </summary>
    Friend Function deco_rekie(ByVal jag As String, ByVal doing_install As Boolean, ByVal alerti As Boolean) As String
        temp_kate = ""
        Dim stopp As Short = 0
        If jag = "" Then
            stopp = -99
        Else
            stopp = -15
            ' Keys whose length is outside 148 to 154 get -15. An empty result from getheksum
            ' gives -1, and from decri gives -2.
            If Len(jag) > 154 Then
                stopp = -15
            ElseIf Len(jag) < 148 Then
                stopp = -15
            Else
                jag = getheksum(jag)
                If jag = "" Then
                    stopp = -1
                Else
                    jag = decri(1, jag)
                    If jag = "" Then
                        stopp = -2
                    Else
                        stopp = unpaka_kodak(jag, doing_install)
                        If stopp < 0 Then
                            alfi(20, "UK/A: Fail - " & stopp)
                        Else
                            alfi(21, "UK/A: Ok")
                        End If
                    End If
                End If
            End If
        End If
        temp_kate = jag
        If stopp < 0 Then
            Dim tit As String = dec_ts("Vxgufukytmx}.Kp~)Ewtq" & ChrW(129))
            Dim msg As String = tit & get_da_help(True, "61")
            ' The titles are tested in order and a later match replaces an earlier one. Codes with
            ' no case of their own, such as -4, -5, -7 and -18, keep the default title with help
            ' code "61". Format failures (-1, -2, -3, -15) also clear temp_kate.
            If stopp = -15 Or stopp >= -3 Then
                tit = dec_ts("Vxgufukytmx}.Kp~)Fu" & ChrW(129) & "onu$Iuxqlhm:")
                msg = tit & get_da_help(True, "51")
                temp_kate = ""
            End If
            If stopp = -19 Or stopp = -20 Then
                tit = dec_ts("Xsz{rn+Kp~)hit#e}xi{gi2")
                msg = tit & get_da_help(True, "11")
            End If
            If stopp = -14 Then
                tit = dec_ts("Vxgufukytmx}.hit#E}xi{gi2")
                msg = tit & get_da_help(True, "21")
            End If
            If stopp = -9 Then
                tit = dec_ts("Np~)iwqr|}aumknq%wp}l(Tesily$S||wir;")
                msg = tit & get_da_help(True, "31")
            End If
            ' And binds before Or here, so the range -13 to -10 is one case and the other codes
            ' are separate cases.
            If stopp >= -13 And stopp <= -10 Or stopp = -16 Or stopp = -17 Or stopp = -21 Then
                tit = dec_ts("V||wir-Deui%Mv|pnugk6")
                msg = tit & get_da_help(True, "41")
            End If
            If stopp = -99 Then
                tit = "#"
                msg = ""
            Else
                ' The caption shows the code as a positive number. No box appears for a missing
                ' key.
                If alerti Then MsgBox(msg, MsgBoxStyle.Critical, dec_ts("Vxgufukytmx}.Kp~)Ewtq" & ChrW(129)) & " (" & stopp * -1 & ")")
            End If
            Return tit
        Else
            Return ""
        End If
    End Function
#End Region

End Class
End Namespace
