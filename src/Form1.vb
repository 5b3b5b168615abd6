Imports System.IO

Public Class Form1
    Dim TagID() As Double
    Dim TagOffset() As Double
    Dim TagMetaSize() As Double
    Dim TagTag() As String

    Dim RealTagOff As Long
    Dim endtagoFf As Long
    Dim tagcount As Long
    Dim realtagcount As Long

    Dim mac As String
    Dim macmp As String
    Dim elite As String
    Dim elitemp As String
    Dim xtemp As String
    Dim ttext As String
    Dim tempstring As String
    Dim tagname As String
    Dim bob As String
    Dim find As Long
    Dim temp1 As String
    Dim stringsta As String
    Dim temp2 As String
    Dim namefound As String
    Dim k As Long
    Dim temp As Long
    Dim shortname As String

    Private Function HexToDec(ByVal HexStr As String) As Double
        HexToDec = Val("&H" & HexStr)
        'This function just converts a hex value in a string to Decimal
    End Function

    Private Function Endian(ByVal hexttext As String) As String
        ' The value is padded to eight hex digits and its byte order is swapped. For example,
        ' "1A2B" becomes "2B1A0000".
        xtemp = Microsoft.VisualBasic.Right("0000000" & hexttext, 8)
        ttext = ""
        For pos As Long = 1 To 4
            ttext = ttext & StrReverse(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(xtemp, pos * 2), 2))
        Next
        Endian = StrReverse(ttext)
    End Function

    Private Function sHexEncode(ByRef sData As String) As String
        ' =============================================
        ' NAME:		sHexEncode
        ' AIM:		hexencodes a string
        ' PARAMETERS:	string sData - the string to encode
        ' RETURNS:	success: string hexstring, failure: empty string
        ' =============================================
        Dim i As Short, s, ss As String
        For i = 1 To Len(sData)
            ' Each character becomes two hex digits, so "A" becomes "41".
            s = Hex(Asc(Mid(sData, i, 1)))
            If Len(s) = 1 Then
                s = "0" & s
            End If
            ss = ss & s
        Next i
        sHexEncode = ss
    End Function

    Private Function sHexDecode(ByRef sData As String) As String
        ' =============================================
        ' NAME:			sHexDecode
        ' AIM:			hexdecodes a string
        ' PARAMETERS:	string sData - the string
        '	to decode
        ' RETURNS:		success: string chars ,
        '	failure: empty string
        ' =============================================
        Dim i As Short, ss, s As String
        For i = 1 To Len(sData) Step 2
            ' Each pair of hex digits becomes one character, so "4142" becomes "AB".
            s = Chr(CInt("&H" & Mid(sData, i, 2)))
            ss = ss & s
        Next i
        sHexDecode = ss
    End Function

    Private Sub resignmap(ByVal path As String)
        Dim inputfile As BinaryReader
        ' Both streams use FileShare.ReadWrite so the reader and the writer can hold the same file
        ' open at once.
        inputfile = New BinaryReader(New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))

        Dim outputfile As BinaryWriter
        outputfile = New BinaryWriter(New FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite))

        Dim crc As Integer = 0

        ' The signature is the XOR of every little-endian 32-bit word from 0x800 to the end.
        ' Trailing bytes past the last whole word are left out. For example, words 1, 2 and 3 XOR
        ' to 0.
        inputfile.BaseStream.Seek(&H800, SeekOrigin.Begin) ' Start of Data that need to be signed
        For i As Integer = &H800 To inputfile.BaseStream.Length - 4 Step 4
            crc = crc Xor inputfile.ReadInt32
        Next

        ' The result is written only after the whole body has been read, so the signature field is
        ' never part of its own input.
        outputfile.BaseStream.Seek(&H2D0, SeekOrigin.Begin)
        outputfile.Write(crc)

        ' // CLOSING
        inputfile.BaseStream.Close()
        outputfile.BaseStream.Close()
        inputfile.Close()
        outputfile.Close()
        MessageBox.Show("Done. New signature is " & Hex(crc))
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim t As Long = 0
        Dim metalocs As Double
        Ofd1.Filter = "Map files (*.map)|*.map"
        Ofd1.FilterIndex = 1
        If Ofd1.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            List1.Items.Clear()
            List2.Items.Clear()
            ComboBox1.Items.Clear()

            TextBox1.Text = Microsoft.VisualBasic.Right(Ofd1.FileName, Microsoft.VisualBasic.Len(Ofd1.FileName) - Microsoft.VisualBasic.InStrRev(Ofd1.FileName, "\"))

            Dim inputfile As BinaryReader
            inputfile = New BinaryReader(New FileStream(Ofd1.FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))

            ' // 4 reading :D
            inputfile.BaseStream.Seek(708, SeekOrigin.Begin)
            Dim headerl As Object = inputfile.ReadInt32 ' End of header / Start of Raw Data
            inputfile.BaseStream.Seek(16, SeekOrigin.Begin)
            Dim ttagloffstart As Object = inputfile.ReadInt32 ' start of tag locations tagls in the header
            inputfile.BaseStream.Seek(16, SeekOrigin.Begin)
            Dim ttagloffend As Object = inputfile.ReadInt32 + 32 '+32 is the tag count

            inputfile.BaseStream.Seek(ttagloffstart, SeekOrigin.Begin)
            Dim tag1off As Object = inputfile.ReadInt32 - ttagloffend ' Tag Off 1

            inputfile.BaseStream.Seek(20, SeekOrigin.Begin)
            Dim rawdatal As Object = inputfile.ReadInt32 + ttagloffstart ' Start of rawdata

            inputfile.BaseStream.Seek(ttagloffstart + 8, SeekOrigin.Begin)
            Dim tag2off As Object = inputfile.ReadInt32 - tag1off ' Tag Off 2
            inputfile.BaseStream.Seek(tag2off + 8, SeekOrigin.Begin)
            Dim sizeofheader As Object = inputfile.ReadInt32 - rawdatal ' Size of tag header

            inputfile.BaseStream.Seek(ttagloffstart + 4, SeekOrigin.Begin)
            tagcount = inputfile.ReadInt32 ' Tag count
            RealTagOff = ttagloffstart + 32 + (tagcount * 12) ' start of locs of tags
            inputfile.BaseStream.Seek(ttagloffstart + 24, SeekOrigin.Begin)
            realtagcount = inputfile.ReadInt32 ' count of tag names
            endtagoFf = RealTagOff + (realtagcount * 16) ' end of tag offsets
            ReDim TagTag(realtagcount + 1)
            ReDim TagID(realtagcount + 1)
            ReDim TagOffset(realtagcount + 1)
            ReDim TagMetaSize(realtagcount + 1)

            tempstring = ""
            metalocs = 0
            stringsta = sHexDecode("00") '<--- for the 00 's for getting the next string in the tag names
            Dim i As Long
            i = 0
            k = 0
            ' Each entry is 16 bytes. For example, with the table at 0x100 and tagcount 2,
            ' RealTagOff is 0x100 + 32 + 24 = 0x138.
            For t = RealTagOff To endtagoFf - 1 Step 16
                tempstring = ""
                temp1 = "this is so it doesnt skip the do until"
                inputfile.BaseStream.Seek(t + 0, SeekOrigin.Begin)
                Dim c As Object = inputfile.ReadInt32
                ' ReadInt32 is little-endian and Hex prints the high byte first, so the four
                ' characters come out in the reverse of their order in the file.
                c = Hex(c)
                c = sHexDecode(c)
                Select Case c
                    Case "hlmt" 'hlmt - health and shield
                        inputfile.BaseStream.Seek(t + 8, SeekOrigin.Begin)
                        Dim metaoffset
                        metaoffset = inputfile.ReadInt32 - sizeofheader
                        inputfile.BaseStream.Seek(t + 12, SeekOrigin.Begin)
                        Dim metasize As Object
                        metasize = inputfile.ReadInt32
                        ' metalocs and k are never reset between entries. The names table is
                        ' walked once, and the k-th nul-terminated name is kept only for the i-th
                        ' entry (when k = i).
                        Do Until namefound = "yes"
                            inputfile.BaseStream.Seek(headerl + metalocs, SeekOrigin.Begin)
                            temp1 = inputfile.ReadChar ' read of string til the name ends ;)

                            temp2 = temp2 & temp1
                            If temp1 = stringsta Then 'if the temp1 is the string which = 00 then
                                If i = k Then
                                    List1.Items.Add(temp2) 'add the found tagname to list1 box along with the tag id
                                    List2.Items.Add(metaoffset)
                                    namefound = "yes"
                                End If
                                temp2 = ""
                                k = k + 1
                            End If
                            metalocs = metalocs + 1
                        Loop
                End Select

                i = i + 1
                ' This resets the flag so the next hlmt entry runs the Do loop again. At the first
                ' entry namefound is still Nothing, which also enters the loop.
                namefound = "no"
            Next

            inputfile.BaseStream.Close()
            inputfile.Close()
            For m As Int64 = 0 To List1.Items.Count - 1
                ' Only the text after the last backslash is shown. The order must stay the same as
                ' List1 so the indexes line up.
                shortname = Microsoft.VisualBasic.Right(List1.Items(m), Microsoft.VisualBasic.Len(List1.Items(m)) - Microsoft.VisualBasic.InStrRev(List1.Items(m), "\"))
                ComboBox1.Items.Add(shortname)
            Next
            MsgBox("Map opened :)", MsgBoxStyle.OkOnly, "Opened :)")
        End If
    End Sub

    Private Sub LocateToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocateToolStripMenuItem1.Click
        Dim searchtext As String = InputBox("Wat are we looking for???", "Find")
        Dim i As Long
        ' The loop does not stop at a match, so the last item containing searchtext is selected.
        ' InStr compares case-sensitively, and an empty searchtext matches every non-empty item.
        For i = 0 To Me.ComboBox1.Items.Count - 1
            If InStr(Me.ComboBox1.Items.Item(i), searchtext) Then
                ComboBox1.SelectedItem = ComboBox1.Items.Item(i)
            End If
        Next

    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        If ComboBox1.Text = "" Then Exit Sub

        Dim find As Long
        Dim i As Long
        For i = 0 To Me.ComboBox1.Items.Count() - 1 Step 1
            ' ComboBox1 is filled in the same order as List1 and List2, so index i in the combo
            ' box points to the same entry in List2. If nothing matches, find stays 0.
            If Me.ComboBox1.Items(i) = Me.ComboBox1.SelectedItem Then
                find = List2.Items(i)
                Exit For
            End If
        Next

        Dim outputfile As BinaryWriter
        outputfile = New BinaryWriter(New FileStream(Ofd1.FileName, FileMode.Open, FileAccess.Write, FileShare.ReadWrite))

        Dim invulnerable As Integer = 0
        outputfile.BaseStream.Seek(find + 96, SeekOrigin.Begin)
        If RadioButton1.Checked = True Then invulnerable = 0
        If RadioButton2.Checked = True Then invulnerable = 1
        ' As an Integer, this literal is -65535, which is written as the bytes 01 00 FF FF.
        If RadioButton3.Checked = True Then invulnerable = &HFFFF0001
        outputfile.Write(invulnerable)
        ' The writer must be closed first so the new value is flushed to disk before resignmap
        ' reads the file and computes the signature.
        outputfile.BaseStream.Close()
        outputfile.Close()
        resignmap(Ofd1.FileName)

    End Sub
End Class
