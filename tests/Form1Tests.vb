Imports System.Reflection
Imports PES_Stadiums_Modifier

''' <summary>
''' Drives Form1 the way a user does: menus and buttons are clicked, and each modal dialog is
''' answered from a timer while it is open.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own fresh folder in the temp path, so generated files never
    ''' collide; Dispose deletes it with everything inside.
    ''' </summary>
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ' Clicks, then answers each dialog that opens, in turn; a dialog left open is cancelled.
    Private Sub Answer(click As Action, ParamArray answers As Action(Of Form)())
        ' Answers are used in the order dialogs appear; any still queued when the click returns
        ' fails the assertion at the end.
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim answered As New List(Of Form)
        Dim ticks As Integer = 0
        ' A modal dialog's message loop keeps delivering this timer's ticks, so dialogs are
        ' handled while the click call is still blocked.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ticks += 1
                ' The open forms are copied to an array because setting DialogResult can close a
                ' form mid-loop; the main window, hidden forms and forms already handled are
                ' skipped.
                For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToArray
                    If TypeOf dialog Is Form1 Or Not dialog.Visible Or answered.Contains(dialog) Then Continue For
                    answered.Add(dialog)
                    ' Once answers run out, or after 100 ticks (about ten seconds), the dialog is
                    ' cancelled so a stuck test cannot hang; one dialog is handled per tick.
                    If pending.Count > 0 And ticks < 100 Then pending.Dequeue()(dialog) Else dialog.DialogResult = DialogResult.Cancel
                    Exit For
                Next
            End Sub
        timer.Start()
        click()
        timer.Dispose()
        Assert.Empty(pending)
    End Sub

    ''' <summary>
    ''' Depth-first search through nested controls, returning the first match in Controls order, or
    ''' Nothing when none matches.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(parent As Control, match As Func(Of T, Boolean)) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is T AndAlso match(CType(child, T)) Then Return CType(child, T)
            Dim found As T = Find(child, match)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Function PickFile(fileName As String) As Action(Of Form)
        Return Sub(dialog)
                   ' The file dialog's editable combo box takes the path as typed text, and its
                   ' Open or Save button confirms it.
                   Find(Of ComboBox)(dialog, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                   Find(Of Button)(dialog, Function(b) b.Text = "Open" Or b.Text = "Save").PerformClick()
               End Sub
    End Function

    Private Shared ReadOnly CancelDialog As Action(Of Form) = Sub(dialog) dialog.DialogResult = DialogResult.Cancel

    ' Types each value into the colour dialog's Red, Green and Blue boxes, then clicks OK.
    Private Shared Function PickColour(red As Integer, green As Integer, blue As Integer) As Action(Of Form)
        Return Sub(dialog)
                   ' The boxes are picked by position among the dialog's direct children, at
                   ' indexes 3, 4 and 5.
                   Dim boxes As TextBox() = dialog.Controls.OfType(Of TextBox).ToArray
                   For Each pair In {Tuple.Create(boxes(3), red), Tuple.Create(boxes(4), green), Tuple.Create(boxes(5), blue)}
                       Raise(pair.Item1, "OnKeyPress", New KeyPressEventArgs("0"c))
                       pair.Item1.Text = pair.Item2.ToString
                   Next
                   Find(Of Button)(dialog, Function(b) b.Text = "OK").PerformClick()
               End Sub
    End Function

    Private Shared Sub Raise(target As Control, handler As String, e As EventArgs)
        ' Calls the protected On... method by reflection so handlers run as for real input; a
        ' wrong name makes GetMethod return Nothing and the Invoke call throw.
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ' A special param file of 53 stadiums with index n for the n-th; stadium 1 has red seats on
    ' DAY FINE and green ones on NIGHT FINE, all others 0.
    Private Function MakeSpecial() As String
        ' There are 318 subfiles, six per stadium: byte 0 holds k \ 6, so k = 6 and k = 10 are
        ' stadium 1's first and fifth conditions.
        Dim subfiles(317) As MemoryStream
        For k As Integer = 0 To 317
            Dim data(63) As Byte
            data(0) = CByte(k \ 6)
            ' The seat colour is a UInt16 at offset 44; the tests expect &HF800 to show as (248,
            ' 0, 0) and &H7E0 as (0, 252, 0).
            BitConverter.GetBytes(If(k = 6, &HF800US, If(k = 10, &H7E0US, 0US))).CopyTo(data, 44)
            subfiles(k) = New MemoryStream(data)
        Next
        Dim fileName As String = Path.Combine(dir, "test_3342.bin")
        ' The empty file must exist first because savemultiWESYS opens it with FileMode.Open.
        File.Create(fileName).Dispose()
        Call New PESTool.Tools().savemultiWESYS(subfiles, fileName)
        Return fileName
    End Function

    ' Records for index 0 (first) and 1 (52nd, the last searched); index 3 stands in the 53rd.
    Private Function MakeExe() As String
        Dim fileName As String = Path.Combine(dir, "pes2013.exe")
        Using exe As New FileStream(fileName, FileMode.Create)
            ' The file holds 52 records of 240 bytes from the first offset; record 53 starts
            ' exactly at the end, so writing it grows the file.
            exe.SetLength(17774552 + 52 * 240)
            For Each record In {Tuple.Create(1, 0, "ALPHA ARENA"), Tuple.Create(52, 1, "OMEGA PARK"), Tuple.Create(53, 3, "TOO FAR")}
                exe.Seek(17774552 + (record.Item1 - 1) * 240, SeekOrigin.Begin)
                ' Each record starts with its index byte, and the name sits 117 bytes in (1 +
                ' 116).
                exe.WriteByte(CByte(record.Item2))
                exe.Seek(116, SeekOrigin.Current)
                Dim name As Byte() = Text.Encoding.UTF8.GetBytes(record.Item3)
                exe.Write(name, 0, name.Length)
            Next
        End Using
        Return fileName
    End Function

    Private Function Opened(special As String, exe As String) As Form1
        Dim f As New Form1
        f.Show()
        ' The first file dialog gets the special file; the second gets the exe path, or is
        ' cancelled to test opening without the exe.
        Answer(AddressOf f.OpenSpecialParamToolStripMenuItem.PerformClick, PickFile(special), If(exe Is Nothing, CancelDialog, PickFile(exe)))
        Return f
    End Function

    Private Shared Function Shown(f As Form1) As Integer()
        Return {f.TextBox1.BackColor.R, f.TextBox1.BackColor.G, f.TextBox1.BackColor.B}
    End Function

    <Fact>
    Public Sub StartShowsTheMenus()
        Using f As New Form1
            f.Show()
            Assert.Equal({"File", "About"}, f.MenuStrip1.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            Assert.Equal({"Open Special Param", "Save Changes", "Close Program"}, f.FileToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            Assert.False(f.SaveChangesToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub OpenWithTheExeNamesStadiumsFromItsRecords()
        ' Both files are held open for reading only, as a write-protected install folder or the
        ' running game leaves them (root ignores a read-only mode), so Open may only read them.
        Dim special As String = MakeSpecial(), exe As String = MakeExe()
        Using specialLock As New FileStream(special, FileMode.Open, FileAccess.Read, FileShare.Read),
              exeLock As New FileStream(exe, FileMode.Open, FileAccess.Read, FileShare.Read),
              f As Form1 = Opened(special, exe)
            ' The 318 subfiles give 53 entries, named only for indexes found in the searched
            ' records and padded with nulls to 52 characters; index 3 sits in record 53, so it
            ' stays unknown.
            Assert.Equal(53, f.ListBox1.Items.Count)
            Assert.Equal("ALPHA ARENA".PadRight(52, ChrW(0)), f.ListBox1.Items(0))
            Assert.Equal("OMEGA PARK".PadRight(52, ChrW(0)), f.ListBox1.Items(1))
            Assert.Equal("Unknown stadium", f.ListBox1.Items(2))
            Assert.Equal("Unknown stadium", f.ListBox1.Items(3))
            Assert.True(f.ComboBox1.Enabled And f.applyspecial.Enabled And f.SaveChangesToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub OpenWithoutTheExeNamesStadiumsFromTheTable()
        Using f As Form1 = Opened(MakeSpecial(), Nothing)
            Assert.Equal(53, f.ListBox1.Items.Count)
            ' Without the exe, names come from the form's built-in list, which gives index 15 no
            ' name; note that this fallback text differs in case from the exe path's.
            Assert.Equal("CAMP NOU", f.ListBox1.Items(2))
            Assert.Equal("STADIO OLYMPICO", f.ListBox1.Items(14))
            Assert.Equal("Unknown Stadium", f.ListBox1.Items(15))
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAStadiumOrConditionShowsItsSeatColour()
        Using f As Form1 = Opened(MakeSpecial(), Nothing)
            ' Stadium 1 with the first condition maps to subfile 6, and condition 4 to subfile 10,
            ' matching MakeSpecial.
            f.ListBox1.SelectedIndex = 1
            Assert.Equal({248, 0, 0}, Shown(f))
            f.ComboBox1.SelectedIndex = 4
            Assert.Equal({0, 252, 0}, Shown(f))
        End Using
    End Sub

    <Fact>
    Public Sub ApplyPacksThePickedColourIntoTheSelectedSubfileOnly()
        Using f As Form1 = Opened(MakeSpecial(), Nothing)
            ' A snapshot of every subfile, compared after Apply both before and after a colour is
            ' picked.
            Dim before As Byte()() = f.subfiles.Select(Function(s) s.ToArray).ToArray
            f.applyspecial.PerformClick()
            Assert.Equal(before, f.subfiles.Select(Function(s) s.ToArray))
            f.ListBox1.SelectedIndex = 3
            Answer(Sub() Raise(f.TextBox1, "OnClick", EventArgs.Empty), PickColour(255, 128, 0))
            Assert.Equal({255, 128, 0}, Shown(f))
            f.applyspecial.PerformClick()
            ' Only subfile 18 (stadium 3 × 6 + condition 0) changes, since (255, 128, 0) is packed
            ' as 64512.
            BitConverter.GetBytes(64512US).CopyTo(before(18), 44)
            Assert.Equal(before, f.subfiles.Select(Function(s) s.ToArray))
            ' Selecting away and back rereads the packed value, so red returns as 248: the low
            ' bits of 255 are not kept.
            f.ListBox1.SelectedIndex = 0
            f.ListBox1.SelectedIndex = 3
            Assert.Equal({248, 128, 0}, Shown(f))
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesAllSubfilesAndTheHeader()
        Dim target As String = Path.Combine(dir, "saved_3342.bin")
        Using f As Form1 = Opened(MakeSpecial(), Nothing)
            ' Stadium 2 with condition 5 is subfile 17.
            f.ListBox1.SelectedIndex = 2
            f.ComboBox1.SelectedIndex = 5
            Answer(Sub() Raise(f.TextBox1, "OnClick", EventArgs.Empty), PickColour(0, 0, 255))
            f.applyspecial.PerformClick()
            Answer(AddressOf f.SaveChangesToolStripMenuItem.PerformClick, PickFile(target))
        End Using
        ' Only the 16-byte file header is compared; savemultiWESYS skips those bytes, so they come
        ' from the form's own write.
        Assert.Equal(New Byte() {0, 1, 0, &H57, &H45, &H53, &H59, &H53, &H80, &H74, 0, 0, 0, 0, 0, 0}, File.ReadAllBytes(target).Take(16))
        ' Reopening the saved file shows the packed subfiles round-trip, with pure blue 255 read
        ' back as 248.
        Using f As Form1 = Opened(target, Nothing)
            Assert.Equal(53, f.ListBox1.Items.Count)
            f.ListBox1.SelectedIndex = 2
            f.ComboBox1.SelectedIndex = 5
            Assert.Equal({0, 0, 248}, Shown(f))
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTitleAndVersionAndOkClosesIt()
        Dim texts As String() = Nothing
        Dim about As Form = Nothing
        Using f As New Form1
            f.Show()
            Answer(AddressOf f.AboutToolStripMenuItem.PerformClick,
                   Sub(dialog)
                       about = dialog
                       texts = dialog.Controls.Cast(Of Control).Select(Function(c) c.Text).ToArray
                       Find(Of Button)(dialog, Function(b) b.Text = "OK").PerformClick()
                   End Sub)
            Assert.Contains("PES Stadium Modifier", texts)
            Assert.Contains("Version 1.0.0.0", texts)
            ' OK must close only the about box and leave the main window open.
            Assert.False(about.Visible)
            Assert.True(f.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub CloseProgramClosesTheWindow()
        ' There is no Using block because closing a shown modeless form disposes it, which is what
        ' the test checks.
        Dim f As New Form1
        f.Show()
        f.CloseProgramToolStripMenuItem.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub
End Class
