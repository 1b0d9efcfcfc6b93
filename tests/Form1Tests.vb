<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the real Form1 as a user would, in a folder emptied for each test: the program's relative
''' paths (NiceSlice.ini, C:\temp\...) land there. The folder itself stays, since Mono's file dialog
''' hangs when the last folder it was used in is gone.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' All tests share this fixed folder name, and the constructor wipes it first. Anything a test
    ''' leaves behind is gone before the next test starts.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "FaxView.Tests")
    Private ReadOnly form As Form1

    Public Sub New()
        ' The recursive delete removes every file from the previous test, including NiceSlice.ini.
        ' The folder is recreated on the next line, so it exists again before any file dialog
        ' opens.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        ' Relative paths resolve against the current directory. Tiles expects names beginning with
        ' "C:\temp\" as plain file names in this folder, so the program's output lands here.
        Environment.CurrentDirectory = folder
        ' Form1 is built after the directory switch so that Show, which raises Load, reads
        ' NiceSlice.ini from this folder.
        form = New Form1()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the form is what writes the settings that
        ' SettingsSavedOnClosingComeBackAtTheNextStart reads back.
        form.Close()
    End Sub

    ''' <summary>A width x height PNG whose pixel (x, y) is pixel(x, y).</summary>
    Private Function MakeImage(ByVal width As Integer, ByVal height As Integer, ByVal pixel As Func(Of Integer, Integer, Color)) As String
        ' Every call writes the same file name, so a later call overwrites the earlier image.
        Dim file As String = Path.Combine(folder, "terrain.png")
        Using bmp As New Bitmap(width, height)
            For x = 0 To width - 1
                For y = 0 To height - 1
                    bmp.SetPixel(x, y, pixel(x, y))
                Next
            Next
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    Private Shared Function Source(ByVal x As Integer, ByVal y As Integer) As Color
        ' Red and green carry x and y modulo 256, and blue packs x \ 256, y \ 256 and (x + y) Mod
        ' 16. Any pixel below 1024 x 1024 therefore gets its own colour, so a tile's pixel reveals
        ' its exact source position. For example, Source(300, 5) = (44, 5, 64 + 0 + 1).
        Return Color.FromArgb(x Mod 256, y Mod 256, (x \ 256) * 64 + (y \ 256) * 16 + (x + y) Mod 16)
    End Function

    ''' <summary>
    ''' Four flat colours in 7-pixel squares. Their channels have the low three bits clear, which
    ''' Mono's GIF encoder, and with it the 8-bit path, keeps exactly.
    ''' </summary>
    Private Shared Function Flat(ByVal x As Integer, ByVal y As Integer) As Color
        ' The index steps every 7 pixels along both axes. Flat(60, 0) gives 60 \ 7 = 8, and 8 Mod
        ' 4 = 0, which is black. Flat(7, 0) gives red 248.
        Return {Color.Black, Color.FromArgb(248, 0, 0), Color.FromArgb(0, 248, 0), Color.FromArgb(0, 0, 248)}((x \ 7 + y \ 7) Mod 4)
    End Function

    Private Sub OpenImage(ByVal width As Integer, ByVal height As Integer, Optional ByVal pixel As Func(Of Integer, Integer, Color) = Nothing)
        ' The Dialogs timer keeps ticking while PerformClick blocks in the modal file dialog. It
        ' types the path and clicks Open, and the Using stops the timer once the click returns.
        Using New Dialogs("Open|" & MakeImage(width, height, If(pixel, AddressOf Source)))
            form.btnOpen.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub StartShowsTheDefaults()
        ' These are the values with no NiceSlice.ini, because the constructor emptied the folder.
        Assert.Equal("256 (Max)", form.TexSizeCombo.Text)
        Assert.Equal("BMP", form.FileTypeCombo.Text)
        Assert.Equal("Indexed (8-bit)", form.ColorDepthCombo.Text)
        Assert.Equal("DEF", form.PrefixTextBox.Text)
        Assert.Equal("001", form.StartCountBox.Text)
        Assert.Equal("C:\temp", form.outPathBox.Text)
        Assert.Equal("No file loaded", form.SourceFileSizeOutput.Text)
        Assert.False(form.TexSizeCombo.Enabled)
    End Sub

    <Fact>
    Public Sub OpenShowsTheImageAndItsFigures_AndTextureSizeChangesThem()
        ' Texture 256 gives a 240 slice, which is 16 less. Slices are counted with whole
        ' divisions: 500 \ 240 = 2 and 260 \ 240 = 1, so 2 in total.
        OpenImage(500, 260)
        Assert.NotNull(form.picImage.Image)
        ' The picture box keeps 256 x 256 whatever the source size.
        Assert.Equal(New Size(256, 256), form.picImage.Size)
        Assert.True(form.TexSizeCombo.Enabled)
        Assert.Equal("Source Size: 500x260", form.SourceFileSizeOutput.Text)
        Assert.Equal("Texture Size: 256 x 256", form.TexSizeOutput.Text)
        Assert.Equal("Slice Size: 240 x 240", form.SliceSizeOutput.Text)
        Assert.Equal("Total Slices: 2", form.SliceTotalOutput.Text)

        ' Index 2 is "64 (Default)". The slice becomes 60, and 500 \ 60 = 8 times 260 \ 60 = 4
        ' gives 32.
        form.TexSizeCombo.SelectedIndex = 2
        Assert.Equal("Texture Size: 64 x 64", form.TexSizeOutput.Text)
        Assert.Equal("Slice Size: 60 x 60", form.SliceSizeOutput.Text)
        Assert.Equal("Total Slices: 32", form.SliceTotalOutput.Text)

        ' This menu item first asks a question, answered Yes, and only then shows the file dialog.
        ' The 64 texture size stays selected, so 130 \ 60 = 2 times 70 \ 60 = 1 gives 2 slices.
        Using New Dialogs("Yes", "Open|" & MakeImage(130, 70, AddressOf Source))
            form.MenuItem2.PerformClick()
        End Using
        Assert.Equal("Source Size: 130x70", form.SourceFileSizeOutput.Text)
        Assert.Equal("Total Slices: 2", form.SliceTotalOutput.Text)
    End Sub

    <Fact>
    Public Sub SettingsSavedOnClosingComeBackAtTheNextStart()
        form.TexSizeCombo.SelectedIndex = 2
        form.FileTypeCombo.SelectedIndex = 1
        form.PrefixTextBox.Text = "TER"
        form.StartCountBox.Text = "010"
        form.outPathBox.Text = "out"
        ' Closing saves the settings. A second Form1 built in the same folder must then load them.
        form.Close()
        Using again As New Form1()
            again.Show()
            Assert.Equal("64 (Default)", again.TexSizeCombo.Text)
            Assert.Equal("GIF", again.FileTypeCombo.Text)
            Assert.Equal("RGB (24-bit)", again.ColorDepthCombo.Text)
            Assert.Equal("TER", again.PrefixTextBox.Text)
            Assert.Equal("010", again.StartCountBox.Text)
            Assert.Equal("out", again.outPathBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DamagedSettingsBringOpenConfigsMessage_AndTheWindowStillOpens()
        ' The tenth line holds a Texture Size that is not a number, so reading the settings fails
        ' on load.
        File.WriteAllLines(".\NiceSlice.ini", {"", "", "", "", "", "", "", "", "", "Texture Size=big"})
        ' The Dialogs object is created before the form so its timer is already running when Show
        ' raises the error box. That box is answered OK.
        Using answers As New Dialogs("OK"), damaged As New Form1()
            damaged.Show()
            Assert.StartsWith("FAIL! There was an error reading NiceSlice.ini", answers.Messages.Single())
            Assert.True(damaged.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub FileTypeSetsAndLocksColorDepth()
        ' Index 2 (JPG) forces 24-bit and index 4 (RAW) forces 8-bit, and both disable the choice.
        ' Index 0 (BMP) enables it again.
        form.FileTypeCombo.SelectedIndex = 2
        Assert.Equal("RGB (24-bit)", form.ColorDepthCombo.Text)
        Assert.False(form.ColorDepthCombo.Enabled)
        form.FileTypeCombo.SelectedIndex = 4
        Assert.Equal("Indexed (8-bit)", form.ColorDepthCombo.Text)
        Assert.False(form.ColorDepthCombo.Enabled)
        form.FileTypeCombo.SelectedIndex = 0
        Assert.True(form.ColorDepthCombo.Enabled)
    End Sub

    <Fact>
    Public Sub ZoomUnZoomAndNormal_OnlyWithAnImageOpen()
        ' With no image loaded, zooming must leave the box at 256.
        form.btnZoom.PerformClick()
        Assert.Equal(New Size(256, 256), form.picImage.Size)
        OpenImage(300, 300)
        form.btnZoom.PerformClick()
        ' One zoom step takes 256 to 320. UnZoom steps back, and Normal returns to 256 even after
        ' two zooms.
        Assert.Equal(New Size(320, 320), form.picImage.Size)
        form.btnUnZoom.PerformClick()
        Assert.Equal(New Size(256, 256), form.picImage.Size)
        form.btnZoom.PerformClick()
        form.btnZoom.PerformClick()
        form.btnNormal.PerformClick()
        Assert.Equal(New Size(256, 256), form.picImage.Size)
    End Sub

    <Fact>
    Public Sub ToolbarHideAndShow()
        ' MenuItem8 hides the three zoom buttons and MenuItem9 shows them again.
        form.MenuItem8.PerformClick()
        Assert.False(form.btnZoom.Visible Or form.btnUnZoom.Visible Or form.btnNormal.Visible)
        form.MenuItem9.PerformClick()
        Assert.True(form.btnZoom.Visible And form.btnUnZoom.Visible And form.btnNormal.Visible)
    End Sub

    <Fact>
    Public Sub CloseAsksBeforeClosingAnUnsavedImage()
        OpenImage(300, 300)
        ' Written after the open: Mono's first file dialog can hang on a backslash in a file name.
        File.WriteAllText("C:\temp\1.tif", "the user's own file")
        ' Opening an image writes a working copy named 0.tif. The check further down shows that
        ' closing removes only that file, not 1.tif.
        Assert.True(File.Exists("C:\temp\0.tif"))
        Using answers As New Dialogs("No")
            form.btnClose.PerformClick()
            Assert.Equal("Do you want to close the image without saving?", answers.Messages.Single())
        End Using
        Assert.NotNull(form.picImage.Image)
        Assert.Equal("No file loaded", form.SourceFileSizeOutput.Text)
        Using New Dialogs("Yes")
            form.MenuItem4.PerformClick()
        End Using
        Assert.Null(form.picImage.Image)
        Assert.False(File.Exists("C:\temp\0.tif"))
        Assert.True(File.Exists("C:\temp\1.tif"))

        ' With the image gone, Texture Size and Slice! have nothing to read.
        Using answers As New Dialogs()
            ' A Dialogs with no answers closes any dialog and records "unanswered". An empty
            ' Messages therefore proves that neither action opened a dialog at all.
            form.TexSizeCombo.SelectedIndex = 2
            form.Button1.PerformClick()
            Assert.Empty(answers.Messages)
        End Using
        Assert.Equal("No file loaded.", form.SourceFileSizeOutput.Text)
    End Sub

    <Fact>
    Public Sub CopyAndCutKeysInATextBoxLeaveCloseAndExitAlone()
        OpenImage(300, 300)
        ' ProcessCmdKey is protected, so it is reached through reflection to feed Ctrl+C and
        ' Ctrl+X straight to the text box.
        Dim processCmdKey As Reflection.MethodInfo = form.PrefixTextBox.GetType().GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Using answers As New Dialogs()
            For Each key In {Keys.C, Keys.X}
                ' &H100 is WM_KEYDOWN, and keyData combines Control with the letter. The checks
                ' that follow require that no close prompt appears and that the image stays
                ' loaded.
                processCmdKey.Invoke(form.PrefixTextBox, {Message.Create(form.PrefixTextBox.Handle, &H100, New IntPtr(key), IntPtr.Zero), Keys.Control Or key})
                Assert.Empty(answers.Messages)
            Next
        End Using
        Assert.NotNull(form.picImage.Image)
    End Sub

    <Fact>
    Public Sub SaveWritesATiffCopy_AndNoOpensIt()
        OpenImage(300, 200)
        form.outPathBox.Text = "out"
        Dim shown As Image = form.picImage.Image
        Dim copy As String = Path.Combine(folder, "copy")
        ' The answers are used in order: type the path into the save dialog, OK the "File saved
        ' as" box, then decline closing the image.
        Using answers As New Dialogs("Save|" & copy, "OK", "No")
            form.btnSave.PerformClick()
            ' The saved message joins its text and the path without a space, and ".tif" is
            ' appended to the typed name.
            Assert.Equal({"File saved as" & copy & ".tif", "Do you want to close this image?"}, answers.Messages)
        End Using
        Using bmp As New Bitmap(copy & ".tif")
            Assert.Equal(New Size(300, 200), bmp.Size)
            For x = 0 To 299
                For y = 0 To 199
                    ' Every pixel must match Source exactly, so the saved TIFF copy is expected to
                    ' be lossless.
                    Assert.Equal(Source(x, y).ToArgb(), bmp.GetPixel(x, y).ToArgb())
                Next
            Next
        End Using
        ' After the No answer, the picture box shows a different Image object from the one opened.
        Assert.NotSame(shown, form.picImage.Image)
    End Sub

    <Fact>
    Public Sub AboutOpensForm2WithTheTitle()
        form.MenuItem12.PerformClick()
        Dim about As Form2 = Application.OpenForms.OfType(Of Form2)().Single()
        Assert.Equal(form.Text, about.Label1.Text)
        about.btnOK.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of Form2)())
    End Sub

    ''' <summary>Presses Slice! and returns the message it ends with.</summary>
    Private Function Slice() As String
        Using answers As New Dialogs("OK")
            form.Button1.PerformClick()
            ' Single throws unless the slicing ended with exactly one dialog.
            Return answers.Messages.Single()
        End Using
    End Function

    ''' <summary>The names of the tiles written with the prefix, in order.</summary>
    Private Function Tiles(ByVal prefix As String) As String()
        ' Filtering on the literal "C:\temp\" prefix selects the output tiles. Zero-padded numbers
        ' make the text order match numeric order.
        Return Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).Where(Function(f) f.StartsWith("C:\temp\" & prefix)).OrderBy(Function(f) f).ToArray()
    End Function

    Private Shared Function Numbered(ByVal prefix As String, ByVal first As Integer, ByVal last As Integer) As String()
        ' Numbered("S", 5, 36) yields 32 names, from "C:\temp\S005.BMP" to "C:\temp\S036.BMP".
        Return Enumerable.Range(first, last - first + 1).Select(Function(n) "C:\temp\" & prefix & n.ToString("000") & ".BMP").ToArray()
    End Function

    <Fact>
    Public Sub SliceNumbersTilesFromStartCount_AndAbortsPast999()
        OpenImage(500, 260)
        form.TexSizeCombo.SelectedIndex = 2
        Assert.Equal("Success slicing complete!", Slice())
        Assert.Equal(Numbered("DEF", 1, 32), Tiles("DEF"))

        form.PrefixTextBox.Text = "S"
        form.StartCountBox.Text = "5"
        Slice()
        Assert.Equal(Numbered("S", 5, 36), Tiles("S"))

        form.PrefixTextBox.Text = "A"
        form.StartCountBox.Text = "995"
        ' Starting at 995 with 32 tiles would pass 999. Only 995 to 999, five tiles, are written
        ' before the abort message.
        Assert.StartsWith("Slice counts over 999 are not accepted", Slice())
        Assert.Equal(Numbered("A", 995, 999), Tiles("A"))
    End Sub

    <Fact>
    Public Sub SliceToGifJpegAndTiffLeavesOnlyTheTiles()
        OpenImage(500, 260)
        form.TexSizeCombo.SelectedIndex = 2
        For Each fileType In {1, 2, 3}
            form.FileTypeCombo.SelectedIndex = fileType
            Slice()
        Next
        Dim written As String() = Tiles("DEF")
        ' Three file types times 32 tiles gives 96 files, and every one carries one of the three
        ' extensions.
        Assert.Equal(96, written.Length)
        Assert.Equal({".GIF", ".JPG", ".TIF"}, written.Select(Function(f) Path.GetExtension(f)).Distinct().OrderBy(Function(f) f))
    End Sub

    <Fact>
    Public Sub SliceToRawWritesIndicesAndTheirPalette()
        OpenImage(500, 260, AddressOf Flat)
        form.TexSizeCombo.SelectedIndex = 2
        form.FileTypeCombo.SelectedIndex = 4
        Slice()
        Dim raw As Byte() = File.ReadAllBytes("C:\temp\DEF002.RAW")
        Dim act As Byte() = File.ReadAllBytes("C:\temp\DEF002.ACT")
        ' RAW holds one palette index byte per pixel, row by row. ACT holds RGB triples, so index
        ' i starts at byte i * 3.
        Assert.Equal(64 * 64, raw.Length)
        Assert.NotEmpty(act)
        For x = 2 To 61
            For y = 2 To 61
                Dim i As Integer = raw(y * 64 + x) * 3
                ' DEF002 covers source columns 60 to 119. Interior pixel (2, 2) maps to Flat(60,
                ' 0), which is black.
                Assert.Equal(Flat(60 + x - 2, y - 2).ToArgb(), Color.FromArgb(act(i), act(i + 1), act(i + 2)).ToArgb())
            Next
        Next
    End Sub

    <Fact>
    Public Sub SliceTo24BitBmpWritesWrappedTiles()
        OpenImage(500, 260)
        form.TexSizeCombo.SelectedIndex = 2
        ' Index 1 is "RGB (24-bit)".
        form.ColorDepthCombo.SelectedIndex = 1
        Assert.Equal("Success slicing complete!", Slice())
        ' Texture 64, slice 60: tile pixel (x, y) outside the corner blocks is the cell's pixel
        ' (x - 2, y - 2), wrapped into 0..59.
        For Each tile In {New With {.Name = "DEF001", .Left = 0}, New With {.Name = "DEF002", .Left = 60}}
            Using bmp As New Bitmap("C:\temp\" & tile.Name & ".BMP")
                Assert.Equal(New Size(64, 64), bmp.Size)
                For x = 0 To 63
                    For y = 0 To 63
                        ' Only the 2 x 2 corner blocks are skipped, where both coordinates fall in
                        ' the border.
                        If (x < 2 Or x > 61) And (y < 2 Or y > 61) Then Continue For
                        ' (x + 58) Mod 60 equals x - 2 wrapped into 0..59. Tile x 0 reads cell
                        ' column 58, x 1 reads 59, x 62 reads 0 and x 63 reads 1.
                        Assert.Equal(Source(tile.Left + (x + 58) Mod 60, (y + 58) Mod 60).ToArgb(), bmp.GetPixel(x, y).ToArgb())
                    Next
                Next
                ' The corner pixel takes the cell's opposite corner, (59, 59), not the wrapped
                ' (58, 58) that the edge rule would give.
                Assert.Equal(Source(tile.Left + 59, 59).ToArgb(), bmp.GetPixel(0, 0).ToArgb())
            End Using
        Next
    End Sub
End Class
