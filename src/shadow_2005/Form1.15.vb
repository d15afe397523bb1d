' Validates a key taken either from a key file beside the application or from the clipboard, and
' keeps it in the shared field tp. Each source must hold 578 characters, and every other one is
' kept, giving 289. decode is then run on tp, and the shared ceen decides whether the key is
' accepted. A clipboard key that passes is written over the key file so later runs can read it
' from disk. zuhdo_tree reads the same tp, and clear_note empties the notes window.
Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    Private Function load_key(ByVal wher As Byte) As Byte   'Returns 0:Success   1: File Size Error  2: No Key File - or key detection error
        Dim i As Long, a As Byte, debugg As Boolean
        Dim ch As String
        Dim vid As Boolean
        Dim Code As System.IO.BinaryReader
        Dim abc As System.IO.StreamWriter

        debugg = False
        vid = False

        Dim objData As IDataObject
        objData = Clipboard.GetDataObject()

        ' Any runtime error jumps to bugger, which returns 2. The variable a only marks the last
        ' step reached for the debug message, which is shown only when debugg is True.
        On Error GoTo bugger

        If wher = 0 Then
            If debugg Then MsgBox("Searching for Key File.....")
            a = 9
            tp = Dir(napp_path + "allavexow_key.txt", FileAttribute.ReadOnly)
            a = 13
            If tp = "" Then
                a = 10
                If debugg Then MsgBox("Key File NOT Found")
                Return 2
            End If
            a = 11
            i = FileLen(napp_path + "allavexow_key.txt")
            a = 12
            If i <> 578 Then
                If debugg Then MsgBox("Key File Found - Error on Filesize")
                Return 1
            End If
            a = 1
            Code = New System.IO.BinaryReader(System.IO.File.OpenRead(napp_path + "allavexow_key.txt"))
            a = 2
            tp = ""
            ' Reads 289 pairs, 578 characters in all to match the size check, keeping the first
            ' character of each pair and discarding the second into ch.
            For i = 0 To 288
                tp = tp & Code.ReadChar
                a = 3
                ch = Code.ReadChar
                a = 4
            Next
            a = 5
            Code.Close()
            a = 6
        End If
        If wher = 1 Then
            a = 23
            If objData.GetDataPresent(DataFormats.Text) Then
                ch = objData.GetData(DataFormats.Text)
            Else
                MsgBox("Clipboard is empty or its data is not of a correct format", MsgBoxStyle.Critical, "Error")
                Return 6
            End If
            a = 24
            If Len(ch) <> 578 Then
                If debugg Then MsgBox("Clipboard Key File Found - Error on Filesize")
                Return 7
            End If
            a = 25
            tp = ""
            ' Picks positions 1, 3, ..., 577; for example, i = 289 gives 289*2-1 = 577.
            For i = 1 To 289
                tp = tp + Mid(ch, (i * 2 - 1), 1)
            Next
            a = 26
        End If

        ' For wher other than 0 or 1, neither branch runs, so tp keeps whatever it held before
        ' this call.
        If decode(tp) < 5 Then
            If debugg Then MsgBox("Key File Found - Error on Decode TP5")
            Return 3
        End If

        a = 7

        ' ShadA is accepted with code 9 before the FBCvx check, so that case skips the clipboard
        ' write below.
        If ceen = "ShadA" Then    '2 Codes work for entry now
            Return 9
        End If
        If ceen <> "FBCvx" Then
            If debugg Then MsgBox("Key File Found - Error on SHAD A")
            Return 5
        End If
        If debugg Then MsgBox("Key File Found and Accepted.")

        If wher = 1 Then
            'Writes the clipboard data to file: allavexow_key.txt
            a = 29
            ' FileMode.Create replaces any existing key file, and the full 578-character clipboard
            ' text is written, not the 289 kept characters.
            abc = New System.IO.StreamWriter(System.IO.File.Open((napp_path + "allavexow_key.txt"), IO.FileMode.Create))
            a = 30
            abc.Write(CStr(objData.GetData(DataFormats.Text)))
            a = 31
            abc.Close()
            a = 32
        End If

        vid = True
        Return 0


bugger:
        If debugg Then
            MsgBox("Error on Decode.............Error No: " & a & "  " & i)
        End If
        Return 2
    End Function


    Private Function zuhdo_tree(ByVal pext As String) As Byte   'Mainly used for events and such.  ie: the start benches
        ' Gives 0 unless tp is exactly one character longer than pext and begins with it.
        If Len(tp) = Len(pext) + 1 Then
            If Mid(tp, 1, Len(pext)) = pext Then
                ' For example, pext "x" and tp "xc" give 3; save_file writes the first slot as "a",
                ' which gives 1.
                Return Asc(Mid(tp, Len(pext) + 1, 1)) - 96
            End If
        End If
        Return 0
    End Function

    Private Sub clear_note()
        notes_win.note_tb.Text = ""
        ' Setting Modified to False keeps the emptied box from counting as an edit.
        history_count = 0 : notes_win.note_tb.Modified = False
    End Sub

End Class
End Namespace
