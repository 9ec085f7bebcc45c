' Loads a multi-part parameter file, shows one named entry per group of six subfiles, and lets the
' user view and change a 16-bit color stored at offset 44 of any subfile. Tools.splitmultizlibfile
' turns the opened file into in-memory streams held in subfiles. The list box selects a group and
' the combo box selects one of its six members. Every read, apply and save works on that shared
' array, so a file must be opened before the other actions do anything useful. Entry names come
' either from an executable the user picks, read at fixed offsets, or from a built-in table when
' that dialog is cancelled.
Imports System.IO
Imports PESTool
Public Class Form1
    Dim tools As New Tools
    Dim specialstream As FileStream
    Dim specialreader As BinaryReader
    Dim specialwriter As BinaryWriter
    Dim unzlib As Object
    Public colorg As UInt32
    Public colorr As UInt32
    Public colorb As UInt32
    Public fullcolor As UInt32
    Public color16 As UInt16
    ''' <summary>
    ''' Holds one MemoryStream per subfile, addressed as list index * 6 + combo index; the loading
    ''' loops read subfiles 0, 6, … 312 (53 entries), so at least 313 subfiles are expected.
    ''' </summary>
    Public subfiles() As MemoryStream
    Dim colorget As UInt16
    Dim wesysstream As FileStream
    Dim wesyswriter As BinaryWriter
    Dim pes2013stream As FileStream
    Dim pes2013reader As BinaryReader
    Dim findstadium As Boolean
    Dim j As Integer
    Dim tempstream As FileStream
    Dim tempsubfiles() As MemoryStream

    Private Sub OpenSpecialParamToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenSpecialParamToolStripMenuItem.Click
        If specialparamopen.ShowDialog = DialogResult.OK Then
            ' The list is only non-empty after an earlier load, so this guards the first open,
            ' when specialstream has never been assigned.
            If ListBox1.Items.Count <> 0 Then
                specialstream.Dispose()
            End If
            specialstream = New FileStream(specialparamopen.FileName, FileMode.Open, FileAccess.Read)
            ComboBox1.SelectedIndex = 0
            ComboBox1.Enabled = True
            applyspecial.Enabled = True
            SaveChangesToolStripMenuItem.Enabled = True
            ListBox1.Items.Clear()
            subfiles = tools.splitmultizlibfile(specialstream)
            specialstream.Dispose()
            If pes2013exeopen.ShowDialog = DialogResult.OK Then
                pes2013stream = New FileStream(pes2013exeopen.FileName, FileMode.Open, FileAccess.Read)
                pes2013reader = New BinaryReader(pes2013stream)
                Try
                    Dim i As Integer = 0
                    Do
                        ' A fresh reader on a MemoryStream reads from that stream's current
                        ' position; the first byte of each group's first subfile is taken as the
                        ' stadium index.
                        specialreader = New BinaryReader(subfiles(i))
                        Dim stadiumindex As Integer = specialreader.ReadByte
                        findstadium = False
                        j = 1
                        Do
                            ' The executable is scanned as up to 52 records of 240 bytes starting
                            ' at 17774552; for example j = 3 seeks to 17774552 + 480 = 17775032
                            ' and compares that record's first byte.
                            pes2013reader.BaseStream.Seek(17774552 + (j - 1) * 240, SeekOrigin.Begin)
                            If pes2013reader.ReadByte = stadiumindex Then
                                ' After the one-byte read, skipping 116 lands 117 bytes into the
                                ' record, where a 52-byte UTF-8 name is taken as the list label.
                                pes2013reader.BaseStream.Seek(116, SeekOrigin.Current)
                                ListBox1.Items.Add(System.Text.Encoding.UTF8.GetString(pes2013reader.ReadBytes(52)))
                                findstadium = True
                            Else
                                j = j + 1
                            End If
                        Loop Until findstadium = True Or j > 52
                        If findstadium = False Then
                            ListBox1.Items.Add("Unknown stadium")
                        End If
                        i = i + 6
                    Loop Until i >= 312 + 6
                Finally
                    pes2013stream.Dispose()
                End Try
            Else
                ' Used when the executable dialog is cancelled: the same index byte is mapped
                ' through a fixed name table instead.
                Dim i As Integer = 0
                Do
                    specialreader = New BinaryReader(subfiles(i))
                    Dim stadiumindex As Integer = specialreader.ReadByte
                    If stadiumindex = 0 Then
                        ListBox1.Items.Add("CLUB HOUSE")
                    ElseIf stadiumindex = 1 Then
                        ListBox1.Items.Add("SAN SIRO")
                    ElseIf stadiumindex = 2 Then
                        ListBox1.Items.Add("CAMP NOU")
                    ElseIf stadiumindex = 3 Then
                        ListBox1.Items.Add("ESTADIO DEL NUEVO TRIUNFO")
                    ElseIf stadiumindex = 4 Then
                        ListBox1.Items.Add("*Empty Slot*")
                    ElseIf stadiumindex = 5 Then
                        ListBox1.Items.Add("STADE DE SAGITTAIRE")
                    ElseIf stadiumindex = 6 Then
                        ListBox1.Items.Add("STADE LOUIS II")
                    ElseIf stadiumindex = 7 Then
                        ListBox1.Items.Add("OLD TRAFFORD")
                    ElseIf stadiumindex = 8 Then
                        ListBox1.Items.Add("VILLE MARIE STADIUM")
                    ElseIf stadiumindex = 9 Then
                        ListBox1.Items.Add("BRISTOL MARY STADIUM")
                    ElseIf stadiumindex = 10 Then
                        ListBox1.Items.Add("MOHAMED LEWIS STADIUM")
                    ElseIf stadiumindex = 11 Then
                        ListBox1.Items.Add("KONAMI STADIUM")
                    ElseIf stadiumindex = 12 Then
                        ListBox1.Items.Add("NUOVO STADIUM DELLA JUVENTUS")
                    ElseIf stadiumindex = 13 Then
                        ListBox1.Items.Add("!!Not Used by game")
                    ElseIf stadiumindex = 14 Then
                        ListBox1.Items.Add("STADIO OLYMPICO")
                    Else
                        ListBox1.Items.Add("Unknown Stadium")
                    End If
                    i = i + 6
                Loop Until i >= 312 + 6
            End If
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' Example: list entry 2 with combo entry 3 reads subfile 2 * 6 + 3 = 15.
        specialreader = New BinaryReader(subfiles((ListBox1.SelectedIndex * 6) + ComboBox1.SelectedIndex))
        specialreader.BaseStream.Seek(44, SeekOrigin.Begin)
        colorget = specialreader.ReadUInt16
        ' Decodes 5-6-5 bits: red is the top 5 bits, green the middle 6 and blue the low 5, each
        ' scaled up to 0–255; 0xF800 (63488) gives 63488 \ 2048 = 31, so red 248 with green and
        ' blue 0.
        colorr = (colorget \ 32 \ 64) * 8
        colorg = ((colorget \ 32) Mod 64) * 4
        colorb = (colorget Mod 32) * 8
        ' Packs blue, green and red as 0x00BBGGRR, the layout ColorTranslator.FromWin32 expects.
        fullcolor = colorb * 65536 + colorg * 256 + colorr
        TextBox1.BackColor = ColorTranslator.FromWin32(CInt(fullcolor))
    End Sub

    ''' <summary>
    ''' Only changes the box's color; nothing reaches the subfile until applyspecial is clicked.
    ''' </summary>
    Private Sub TextBox1_ClickInDaBox(sender As Object, e As EventArgs) Handles TextBox1.Click
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            TextBox1.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub applyspecial_Click(sender As Object, e As EventArgs) Handles applyspecial.Click
        If ListBox1.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' Re-encodes the box color to 5-6-5, dropping the low bits: R 200, G 100, B 50 become 25,
        ' 25 and 6.
        colorr = TextBox1.BackColor.R \ 8
        If colorr = 32 Then
            colorr = colorr - 1
        End If
        colorg = TextBox1.BackColor.G \ 4
        If colorg = 64 Then
            colorg = colorg - 1
        End If
        colorb = TextBox1.BackColor.B \ 8
        If colorb = 32 Then
            colorb = colorb - 1
        End If
        ' Continuing the example, 25 * 2048 + 25 * 32 + 6 = 52006; the largest result, 31/63/31,
        ' is 65535, which fits the UInt16.
        color16 = colorr * 2048 + colorg * 32 + colorb
        ' Writes into the same in-memory subfile the selection handlers read, so the change
        ' persists only when Save Changes is used.
        specialwriter = New BinaryWriter(subfiles((ListBox1.SelectedIndex * 6) + ComboBox1.SelectedIndex))
        specialwriter.Seek(44, SeekOrigin.Begin)
        specialwriter.Write(color16)
    End Sub

    Private Sub SaveChangesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveChangesToolStripMenuItem.Click
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            ' Creating and closing the file first empties any existing file of that name before
            ' savemultiWESYS writes to it.
            wesysstream = New FileStream(SaveFileDialog1.FileName, FileMode.Create)
            wesysstream.Close()

            tools.savemultiWESYS(subfiles, SaveFileDialog1.FileName)
            ' Reopening with FileMode.Open keeps the saved data, and the 16 fixed bytes that
            ' follow replace whatever savemultiWESYS put at the start of the file, so this step
            ' must come after the save.
            wesysstream = New FileStream(SaveFileDialog1.FileName, FileMode.Open)
            wesyswriter = New BinaryWriter(wesysstream)
            wesyswriter.BaseStream.WriteByte(&H0)
            wesyswriter.BaseStream.WriteByte(&H1)
            wesyswriter.BaseStream.WriteByte(&H0)
            wesyswriter.BaseStream.WriteByte(&H57)
            wesyswriter.BaseStream.WriteByte(&H45)
            wesyswriter.BaseStream.WriteByte(&H53)
            wesyswriter.BaseStream.WriteByte(&H59)
            wesyswriter.BaseStream.WriteByte(&H53)
            wesyswriter.BaseStream.WriteByte(&H80)
            wesyswriter.BaseStream.WriteByte(&H74)
            wesyswriter.BaseStream.WriteByte(&H0)
            wesyswriter.BaseStream.WriteByte(&H0)
            wesyswriter.BaseStream.WriteByte(&H0)
            wesyswriter.BaseStream.WriteByte(&H0)
            wesyswriter.BaseStream.WriteByte(&H0)
            wesyswriter.BaseStream.WriteByte(&H0)
            wesysstream.Dispose()
            wesysstream.Close()
        End If
    End Sub

    Private Sub CloseProgramToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseProgramToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checking Enabled stops a read before any file has been loaded; otherwise this decodes the
    ''' same offset-44 color as the list handler, for the newly chosen member of the group.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Enabled = True And ListBox1.SelectedIndex >= 0 Then
            specialreader = New BinaryReader(subfiles((ListBox1.SelectedIndex * 6) + ComboBox1.SelectedIndex))
            specialreader.BaseStream.Seek(44, SeekOrigin.Begin)
            colorget = specialreader.ReadUInt16
            colorr = (colorget \ 32 \ 64) * 8
            colorg = ((colorget \ 32) Mod 64) * 4
            colorb = (colorget Mod 32) * 8
            fullcolor = colorb * 65536 + colorg * 256 + colorr
            TextBox1.BackColor = ColorTranslator.FromWin32(CInt(fullcolor))
        End If
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        My.Forms.AboutBox1.ShowDialog()
    End Sub
End Class
