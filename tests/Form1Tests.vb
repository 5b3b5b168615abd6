''' <summary>
''' Drives Form1 through its menus against a small map file built in code, checking the tag list it
''' fills, the Locate search and the bytes Save writes. WriteMap lays a header, a tag index and a
''' name table over seeded random bytes and saves them to a temp file. OpenMap points the form's
''' open dialog at that file and clicks Open. Click answers the dialogs a menu item raises and
''' collects their text for the assertions. The Save tests build the expected file themselves by
''' patching the chosen meta and recomputing the XOR signature.
''' </summary>
Public Class Form1Tests
    ' The map that each test writes: five tags, three of them hlmt, named in entry order.
    Private Shared ReadOnly Classes() As String = {"bipd", "hlmt", "weap", "hlmt", "hlmt"}
    Private Shared ReadOnly Names() As String = {"objects\characters\elite\elite", "objects\characters\elite\elite", "objects\weapons\rifle\rifle", "objects\vehicles\ghost\ghost", "objects\characters\marine\marine"}
    Private Const Magic As Integer = &H10000

    Private Shared Function WriteMap() As String
        ' Index at 0x800 (size 0x200), so the metas start at 0xA00, 0x100 apart; names at 0xF00.
        ' The last two bytes are not a whole word.
        Dim map(&H1001) As Byte
        ' Seed 7 gives the same filler bytes on every run, so any byte the form changes outside
        ' the patched spots breaks the equality in the Save tests.
        Call New Random(7).NextBytes(map)
        Dim w As New BinaryWriter(New MemoryStream(map))
        w.Seek(16, SeekOrigin.Begin) : w.Write(&H800) : w.Write(&H200)
        w.Seek(708, SeekOrigin.Begin) : w.Write(&HF00)
        ' The third word points, with Magic added, at 0x838, where the tag entries below begin.
        w.Seek(&H800, SeekOrigin.Begin) : w.Write(Magic + &H820) : w.Write(2) : w.Write(Magic + &H838)
        w.Seek(&H818, SeekOrigin.Begin) : w.Write(Names.Length)
        For i As Integer = 0 To Names.Length - 1
            w.Seek(&H838 + 16 * i, SeekOrigin.Begin)
            ' Each 16-byte entry holds the class reversed as four one-byte chars, then the id,
            ' then a meta address, then the size. For ghost, i = 3 gives 0x20300.
            w.Write(StrReverse(Classes(i)).ToCharArray()) : w.Write(i) : w.Write(&H20000 + &H100 * i) : w.Write(&H100)
        Next
        w.Seek(&HF00, SeekOrigin.Begin)
        For Each n As String In Names
            ' Names are null-terminated and written back to back in entry order.
            w.Write((n & vbNullChar).ToCharArray())
        Next
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".map")
        File.WriteAllBytes(path, map)
        Return path
    End Function

    ' Clicks a menu item and answers each dialog it opens, typing into it where typed is given.
    ' Returns each dialog's title and message.
    Private Shared Function Click(form As Form, item As ToolStripMenuItem, Optional typed As String = Nothing) As List(Of String)
        Dim said As New List(Of String)
        ' The timer ticks while the menu handler's modal dialog runs its own message loop, so the
        ' dialog can be answered before PerformClick returns.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' Open forms are copied to an array first because clicking OK closes the dialog
                ' and changes the collection during the loop.
                For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If dialog Is form Then Continue For
                    ' A dialog without a private msgbox_text field is recorded by its title alone.
                    Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    said.Add(dialog.Text & If(message Is Nothing, "", ": " & message.GetValue(dialog)))
                    If typed IsNot Nothing Then AllControls(dialog).OfType(Of TextBox).First().Text = typed
                    AllControls(dialog).OfType(Of Button).First(Function(b) b.Text = "OK" OrElse b.Text = "Open").PerformClick()
                Next
            End Sub
        timer.Start()
        item.PerformClick()
        timer.Stop()
        Return said
    End Function

    Private Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        ' Walks the control tree depth first, so First finds the topmost TextBox or button in
        ' nesting order.
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Shared Function OpenMap(form As Form1) As String
        form.Show()
        form.Ofd1.FileName = WriteMap()
        ' Last is used because the open dialog itself is answered first and logged before the
        ' confirmation.
        Assert.Equal("Opened :): Map opened :)", Click(form, form.OpenToolStripMenuItem).Last())
        Return form.Ofd1.FileName
    End Function

    <Fact>
    Public Sub Start_ShowsMenuTagListChoicesAndFileBox()
        Using form As New Form1
            form.Show()
            Assert.Same(form.MenuStrip1, form.MainMenuStrip)
            Assert.Equal({"File", "Locate"}, {form.FileToolStripMenuItem.Text, form.LocateToolStripMenuItem1.Text})
            Assert.Equal({"Open", "Save"}, form.FileToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            Assert.Equal("Invulnerable", form.GroupBox1.Text)
            Assert.Equal({"Unit has no health", "No", "Yes"}, {form.RadioButton1.Text, form.RadioButton2.Text, form.RadioButton3.Text})
            Assert.True(form.ComboBox1.Visible AndAlso form.TextBox1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Open_ListsHlmtTagsByShortNameInFileOrder()
        Using form As New Form1
            OpenMap(form)
            ' Trailing null chars are trimmed before comparing the names. Only the three hlmt tags
            ' appear, and the bipd and weap entries are skipped.
            Assert.Equal({"elite", "ghost", "marine"}, form.ComboBox1.Items.Cast(Of String).Select(Function(n) n.TrimEnd(ChrW(0))))
        End Using
    End Sub

    <Fact>
    Public Sub Locate_SelectsLastListedTagContainingText()
        Using form As New Form1
            OpenMap(form)
            ' Both "elite" and "ghost" contain "t" and "marine" does not, so index 1 shows that
            ' the later match wins.
            Click(form, form.LocateToolStripMenuItem1, "t")
            Assert.Equal(1, form.ComboBox1.SelectedIndex)
        End Using
    End Sub

    <Theory>
    <InlineData(1, New Byte() {0, 0, 0, 0})>
    <InlineData(2, New Byte() {1, 0, 0, 0})>
    <InlineData(3, New Byte() {1, 0, &HFF, &HFF})>
    Public Sub Save_WritesChoiceAtMetaPlus96AndResigns(choice As Integer, value As Byte())
        Using form As New Form1
            Dim path As String = OpenMap(form)
            Dim expected As Byte() = File.ReadAllBytes(path)
            form.ComboBox1.SelectedIndex = 1
            ' RadioButton1, 2 and 3 map to the four bytes 00 00 00 00, 01 00 00 00 and 01 00 FF FF
            ' in the InlineData rows.
            CType(form.GroupBox1.Controls("RadioButton" & choice), RadioButton).Checked = True
            Dim said As List(Of String) = Click(form, form.SaveToolStripMenuItem)

            ' ghost is the fourth tag, so its meta is at 0xA00 + 3 * 0x100.
            value.CopyTo(expected, &HD00 + 96)
            Dim crc As Integer = 0
            ' The XOR runs over each whole 32-bit word from 0x800. The last start is 0xFFC, so
            ' bytes 0x1000 and 0x1001 never count.
            For i As Integer = &H800 To expected.Length - 4 Step 4
                crc = crc Xor BitConverter.ToInt32(expected, i)
            Next
            BitConverter.GetBytes(crc).CopyTo(expected, &H2D0)
            Assert.Equal(expected, File.ReadAllBytes(path))
            ' The dialog title is empty, so only the message follows the ": ". Hex gives uppercase
            ' digits without leading zeros.
            Assert.Equal({": Done. New signature is " & Hex(crc)}, said)
        End Using
    End Sub

    <Fact>
    Public Sub Save_WithNoTagChosen_LeavesMapUnchanged()
        Using form As New Form1
            Dim path As String = OpenMap(form)
            Dim before As Byte() = File.ReadAllBytes(path)
            form.RadioButton3.Checked = True
            ' With no tag selected, Save raises no dialog at all and writes nothing.
            Assert.Empty(Click(form, form.SaveToolStripMenuItem))
            Assert.Equal(before, File.ReadAllBytes(path))
        End Using
    End Sub
End Class
