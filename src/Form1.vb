' Loads a possibly multi-frame image, shows it in a stretched picture box with zoom controls, and
' cuts it into a grid of square tiles that are written to an output folder. Opening an image saves
' each frame as a numbered TIFF in the output directory, and closing deletes those copies.
' Choosing a texture size sets the slice size at 15/16 of it, and updateOutputWindow turns that
' into the grid counts the slicing loop walks. Each slice is centred on a texture-sized canvas
' whose margins are filled by wrapping the opposite edges, then saved in the selected format,
' optionally as raw pixel bytes plus an RGB palette. Settings are read from an .ini file on load
' and written back on closing.
Imports System.Math
Imports System.IO
Imports System.IO.File
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Drawing
Imports System.Drawing.Imaging

Public Class Form1
    ''' <summary>
    ''' Index of the frame shown; loadImage also uses it as the running number in the frame-copy
    ''' names, and saveImage reads the copy with this index.
    ''' </summary>
    Dim curF As Integer
    Dim finishX As Integer
    Dim finishY As Integer
    Dim startX As Integer
    Dim startY As Integer
    ''' <summary>
    ''' Last mouse-down and mouse-up positions in the picture box, set by mDown and mUp.
    ''' </summary>
    Dim up As Point
    Dim down As Point
    ''' <summary>
    ''' Path of the open source image. An empty string means no image is open; checkPath tests it
    ''' and closeFile clears it.
    ''' </summary>
    Dim strFilePath As String
    ''' <summary>
    ''' Output directory from outPathBox, always ending in a backslash, used as the prefix for frame
    ''' copies and slice files.
    ''' </summary>
    Dim strPath As String
    ' The output dir at the last load, which holds that image's frame copies.
    Dim strFramePath As String
    Dim strFileName As String
    Dim g As Graphics
    ''' <summary>
    ''' Number of frames in the loaded image. It is 0 after a confirmed close, and
    ''' updateOutputWindow picks its branch on it.
    ''' </summary>
    Dim totFrame As Integer
    ''' <summary>
    ''' Declared as a string, yet holds loop bounds; the number is converted implicitly when it is
    ''' used in a For statement.
    ''' </summary>
    Dim frameCount As String
    Dim pageNo As Integer
    Dim objImage As Image
    ''' <summary>
    ''' Set once saveImage finishes, so that closeFile skips its confirmation prompt.
    ''' </summary>
    Dim ifSaved As Boolean = False
    ''' <summary>
    ''' Chooses the file DisplayFrame opens first: the source path when True, or the frame copy for
    ''' curF when False.
    ''' </summary>
    Dim isDelete As Boolean = True
    Dim isEdit As Boolean = False
    Dim OpenFileType As Integer

    Dim OpenFilePath As String
    Dim SliceTextureSize As Integer
    Dim SliceFileType As Integer
    Dim SliceColorDepth As Integer
    Dim SliceFilePrefix As String
    Dim SliceStartCount As Integer
    Dim SliceOutputDirectory As String

    ''' <summary>
    ''' Label texts for the output panel. SliceSize briefly holds the combo index as text until
    ''' updateOutputWindow overwrites it.
    ''' </summary>
    Dim TexSize As String
    Dim SliceSize As String

    ''' <summary>
    ''' Texture and slice sizes in pixels. The slice is always 15/16 of the texture, leaving an even
    ''' margin around it.
    ''' </summary>
    Dim TexSizeX As Integer
    Dim TexSizeY As Integer
    Dim SliceSizeX As Integer
    Dim SliceSizeY As Integer

    ''' <summary>
    ''' strOutFilePath is the output directory plus prefix plus a three-digit number, with no
    ''' extension; CropImage and readBitmap2 append their own extensions to it.
    ''' </summary>
    Dim strOutFilePrefix As String
    Dim strOutFilePath As String
    Dim strOutFile As String
    Dim strOutPath As String

    <STAThread()> _
    Public Shared Sub Main()
        ' Runs the form through its Visual Basic default instance.
        Application.Run(Form1)

    End Sub

    Public Sub New()
        InitializeComponent()
        ' The handlers are attached after InitializeComponent, because picImage exists only once
        ' that has run.
        AddHandler picImage.MouseUp, AddressOf mUp
        AddHandler picImage.MouseDown, AddressOf mDown
    End Sub

    Private Sub mDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        down = e.Location
    End Sub

    Private Sub mUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        up = e.Location
    End Sub

    ''' <summary>
    ''' Resets the box to 256 by 256, opens the file into objImage, and writes every frame as
    ''' outputDir &amp; index &amp; ".tif", for example C:\temp\0.tif. It then shows frame 0.
    ''' objImage stays open for display and sizing until closeFile disposes it.
    ''' </summary>
    Private Sub loadImage(ByVal strFilePath As String)
        picBoxSize()
        ifSaved = False
        Cursor = Cursors.WaitCursor
        objImage = Image.FromFile(strFilePath)
        ' The first frame dimension is the one frames are counted and selected by; a single-frame
        ' file gives a count of 1.
        Dim objDimension As New System.Drawing.Imaging.FrameDimension(objImage.FrameDimensionsList(0))
        totFrame = objImage.GetFrameCount(objDimension)
        Dim i As Integer = 0
        curF = 0
        strFramePath = strPath
        For i = 0 To (totFrame - 1)
            ' Save writes whichever frame is active, so each frame has to be selected before it is
            ' saved.
            objImage.SelectActiveFrame(objDimension, curF)
            objImage.Save(strFramePath & curF & ".tif", ImageFormat.Tiff)
            curF = curF + 1
        Next
        ' Back to 0, so DisplayFrame shows the first frame and not one past the last.
        curF = 0
        DisplayFrame()
        Cursor = Cursors.Default
    End Sub

 
    ''' <summary>
    ''' Text for the total-slices label, built by updateOutputWindow.
    ''' </summary>
    Private strTotalSlice As String

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ToolTip.SetToolTip(Me.btnOpen, "Open Image")
        ToolTip.SetToolTip(Me.btnSave, "Copy to")
        ToolTip.SetToolTip(Me.btnUnZoom, "UnZoom by 1.25%")
        ToolTip.SetToolTip(Me.btnZoom, "Zoom by 1.25%")
        ToolTip.SetToolTip(Me.Button1, "Start slicing the open file")
        ToolTip.SetToolTip(Me.ConvertButton, "Convert open file to selected format")
        curF = 0
        ' Each SelectedIndex assignment runs its change handler. Index 4 gives a 256 texture and a
        ' 240 slice, and FileTypeCombo index 0 sets and enables the colour depth. OpenConfig runs
        ' last, so saved settings override these defaults.
        TexSizeCombo.SelectedIndex = 4
        FileTypeCombo.SelectedIndex = 0
        ColorDepthCombo.SelectedIndex = 0
        ' Setting the text runs outPathBox_TextChanged, which makes strPath "C:\temp\".
        outPathBox.Text = "C:\temp"
        debugStatusLabel.Text = "Open a file to proceed."
        ConvertButton.Enabled = False
        SourceFileSizeOutput.Text = "No file loaded"
        TexSizeOutput.Visible = False
        SliceSizeOutput.Visible = False
        SliceTotalOutput.Visible = False
        TexSizeCombo.Enabled = False
        OpenConfig()

    End Sub

    ''' <summary>
    ''' Each branch opens a file and disposes it at once, so the only effect is that a missing or
    ''' unreadable file raises an exception before the display changes. It then selects curF in
    ''' objImage and shows it.
    ''' </summary>
    Private Sub DisplayFrame()
        If isDelete = False Then
            Dim tmpBmp As Image
            tmpBmp = Image.FromFile(strFramePath & curF & ".tif")
            tmpBmp.Dispose()
        End If
        If isDelete = True Then
            Dim tmpBmp As Image
            tmpBmp = Image.FromFile(strFilePath)
            tmpBmp.Dispose()
        End If
        Dim objDimension As New System.Drawing.Imaging.FrameDimension(objImage.FrameDimensionsList(0))
        objImage.SelectActiveFrame(objDimension, curF)
        picImage.Image = objImage
        ' With StretchImage the zoom depends only on the box size, which the zoom buttons and
        ' picBoxSize change.
        picImage.SizeMode = PictureBoxSizeMode.StretchImage
    End Sub

    Private Sub btnZoom_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoom.Click
        Dim valCheckPath As Boolean = checkPath()

        If valCheckPath = True Then
            ' Double results are rounded back to Integer. 256 becomes 320, then 400.
            picImage.Width = (picImage.Width * 1.25)
            picImage.Height = (picImage.Height * 1.25)
        End If
    End Sub

    Private Sub btnUnZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnZoom.Click
        Dim valCheckPath As Boolean = checkPath()

        If valCheckPath = True Then
            ' Dividing also rounds. 256 / 1.25 = 204.8 gives 205, and zooming back gives 205 *
            ' 1.25 = 256.25, which is 256.
            picImage.Width = (picImage.Width / 1.25)
            picImage.Height = (picImage.Height / 1.25)
        End If
    End Sub

    ''' <summary>
    ''' Sizes the box to the image's pixel size, so the stretched display is one to one.
    ''' </summary>
    Private Sub actualSize()
        picImage.Width = (objImage.Width)
        picImage.Height = (objImage.Height)
    End Sub

    Private Sub picBoxSize()
        picImage.Width = 256
        picImage.Height = 256
    End Sub

    ''' <summary>
    ''' Sets edit mode. isDelete False makes DisplayFrame check the frame copy, and the box is sized
    ''' to the image before the frame is redrawn.
    ''' </summary>
    Private Sub btnErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim valCheckPath As Boolean = checkPath()

        If valCheckPath = True Then
            MsgBox("Screen will change to Edit Mode", MsgBoxStyle.Critical)
            Cursor = Cursors.Cross
            isEdit = True
            isDelete = False
            actualSize()
            DisplayFrame()
        End If
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' openImage runs first so that objImage and totFrame are set before updateOutputWindow
        ' computes the grid.
        openImage()
        updateOutputWindow()
        TexSizeOutput.Visible = True
        SliceSizeOutput.Visible = True
        SliceTotalOutput.Visible = True
        TexSizeCombo.Enabled = True

    End Sub

    ''' <summary>
    ''' closeFile runs first. If the user declines to close, strFilePath stays set and the current
    ''' frame is only redisplayed. An empty dialog result shows the dialog once more, and a second
    ''' empty result leaves nothing loaded.
    ''' </summary>
    Private Sub openImage()
        closeFile()
        If strFilePath = "" Then
            OpenFileDialog1.Filter = "TIFF file (*.tif)|*.tif|PNG file (*.png)|*.png|BMP File (*.bmp)|*.bmp|GIF File (*.gif)|*.gif|JPEG File (*.jpg)|*.jpg|All files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.Title = "Select terrain image file"
            OpenFileDialog1.ShowDialog()
            strFilePath = OpenFileDialog1.FileName
            If strFilePath = "" Then
                OpenFileDialog1.ShowDialog()
                strFilePath = OpenFileDialog1.FileName
                If strFilePath <> "" Then loadImage(strFilePath)
            Else
                loadImage(strFilePath)
            End If
        Else
            DisplayFrame()
        End If
        debugStatusLabel.Text = "Ready."

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        If strFilePath = "" Then
            End
        Else
            ' The frame copies are deleted even when the user answers No to the close prompt, just
            ' before the process ends.
            closeFile()
            disposeFrame()
            End
        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        saveImage()
    End Sub

    ''' <summary>
    ''' Writes the current frame's copy as a TIFF under the chosen name with ".tif" appended. It
    ''' then offers to close, or reloads the saved file as the new source.
    ''' </summary>
    Private Sub saveImage()
        Dim valCheckPath As Boolean = checkPath()
        If valCheckPath = True Then
            Dim i As Integer
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.ShowDialog()
            strFileName = SaveFileDialog1.FileName
            strFileName = strFileName & ".tif"
            Cursor = Cursors.WaitCursor
            ' Reads the frame copy that loadImage wrote, so the output is the frame at curF.
            Dim tmpBMP As New System.Drawing.Bitmap(strFramePath & curF & ".tif")
            Dim myImageCodecInfo As ImageCodecInfo = GetEncoderInfo("image/tiff")
            Dim myEncoder1 As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.SaveFlag
            Dim myEncoderParameters As New System.Drawing.Imaging.EncoderParameters(1)
            ' The MultiFrame save flag opens the TIFF encoder in multi-page mode for this file.
            Dim myEncoderParameter1 As New System.Drawing.Imaging.EncoderParameter(myEncoder1, System.Drawing.Imaging.EncoderValue.MultiFrame)
            myEncoderParameters.Param(0) = myEncoderParameter1
            tmpBMP.Save(strFileName, myImageCodecInfo, myEncoderParameters)
            tmpBMP.Dispose()
            frameCount = 1
            Dim i2 As System.Drawing.Bitmap
            Try
                For i = 0 To frameCount
                    If System.IO.File.Exists(strFramePath & pageNo & ".tif") Then
                        i2 = New Drawing.Bitmap(strFramePath & pageNo & ".tif")
                        myEncoderParameter1 = New EncoderParameter(myEncoder1, EncoderValue.FrameDimensionPage)
                        myEncoderParameters.Param(0) = myEncoderParameter1
                        i2.Dispose()
                    End If
                Next i

            Catch ex As Exception

            End Try
            Cursor = Cursors.Default
            MsgBox("File saved as" & strFileName, MsgBoxStyle.OkOnly)
            ' Marks the image as saved, so the closeFile call below closes without asking.
            ifSaved = True

            Dim writeMsgBox As Integer
            writeMsgBox = MsgBox("Do you want to close this image?", MsgBoxStyle.YesNo)
            If writeMsgBox = MsgBoxResult.Yes Then
                closeFile()
            Else
                ' The saved file becomes the source. isDelete True makes DisplayFrame check that
                ' path, and loadImage writes fresh frame copies from it.
                strFilePath = strFileName
                isDelete = True
                loadImage(strFileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes 0.tif up to (totFrame-1).tif under strFramePath, skipping any that are missing. With
    ''' totFrame 0 the bound is -1 and nothing runs. Any exception ends the loop silently.
    ''' </summary>
    Private Sub disposeFrame()
        Dim i As Integer
        Try
            frameCount = totFrame - 1
            For i = 0 To frameCount
                pageNo = i
                If File.Exists(strFramePath & pageNo & ".tif") Then
                    File.Delete(strFramePath & pageNo & ".tif")
                End If
            Next i
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Searches the installed encoders for the given MIME type and returns the first match. With no
    ''' match it returns myEncoder1, which is never assigned and so is Nothing.
    ''' </summary>
    Private Shared Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        Dim myEncoder1 As ImageCodecInfo
        Dim myEncoderArray() As ImageCodecInfo = ImageCodecInfo.GetImageEncoders()
        For i = 0 To myEncoderArray.Length - 1
            If myEncoderArray(i).MimeType = mimeType Then
                Return (myEncoderArray(i))
            End If
        Next i
        Return (myEncoder1)
    End Function

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        closeFile()
    End Sub

    ''' <summary>
    ''' Does nothing when no file is open. A saved image is closed without a prompt. Otherwise the
    ''' user is asked, and answering No leaves all state unchanged.
    ''' </summary>
    Private Sub closeFile()
        Dim valCheckPath As Boolean = checkPath()
        If valCheckPath = True Then
            If ifSaved = True Then
                picImage.Image = Nothing
                isDelete = True
                strFilePath = ""
                disposeFrame()
            Else
                Dim writeMsgBox As Integer
                writeMsgBox = MsgBox("Do you want to close the image without saving?", MsgBoxStyle.YesNo)
                If writeMsgBox = MsgBoxResult.Yes Then
                    picImage.Image = Nothing
                    ' The image from Image.FromFile holds its file open until it is disposed.
                    objImage.Dispose()
                    isDelete = True
                    strFilePath = ""
                    disposeFrame()
                    ' Reset only after disposeFrame, which uses totFrame as the number of copies
                    ' to delete.
                    totFrame = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' In Visual Basic a Nothing string equals "", so the unset path at startup also counts as no
    ''' file.
    ''' </summary>
    Private Function checkPath() As Boolean
        If strFilePath = "" Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The labels are reset before closeFile runs, so they show the empty state even if the
        ' prompt is answered No.
        debugStatusLabel.Text = "Open a file to proceed."
        ConvertButton.Enabled = False
        SourceFileSizeOutput.Text = "No file loaded"
        TexSizeOutput.Visible = False
        SliceSizeOutput.Visible = False
        SliceTotalOutput.Visible = False
        TexSizeCombo.Enabled = False
        closeFile()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        btnOpen_Click(sender, e)
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        saveImage()
    End Sub

    ''' <summary>
    ''' Creates two late-bound COM objects by their ProgIDs, opens the source path in the document
    ''' object and shows the application.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim valCheckPath As Boolean = checkPath()
        If valCheckPath = True Then
            Dim gAcroApp As Object
            Dim gAcroAVDoc As Object
            gAcroApp = CreateObject("AcroExch.App")
            gAcroAVDoc = CreateObject("AcroExch.AVDoc")
            gAcroAVDoc.Open(strFilePath, "")
            gAcroApp.show()
        End If
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        ' Hides and shows the zoom buttons as a set.
        btnZoom.Hide()
        btnUnZoom.Hide()
        btnNormal.Hide()
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        btnZoom.Show()
        btnUnZoom.Show()
        btnNormal.Show()
    End Sub

    Private Sub btnNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNormal.Click
        Dim valCheckPath As Boolean = checkPath()
        If valCheckPath = True Then
            Cursor = Cursors.Default
            ' Returns the box to its 256 by 256 default.
            picBoxSize()
        End If
    End Sub

    Private Sub btnActual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim valCheckPath As Boolean = checkPath()
        If valCheckPath = True Then
            actualSize()
        End If
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        ' Each click opens a new, modeless Form2.
        Dim frmForm2 As New Form2
        frmForm2.Show()

    End Sub

    ''' <summary>
    ''' Index n gives a texture of 16 * 2^n pixels and a slice of 15/16 of that. Index 0 gives 16
    ''' and 15; index 4 gives 256 and 240. Every product is a whole number. Both slice sides come
    ''' from TexSizeX.
    ''' </summary>
    Private Sub TexSizeCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TexSizeCombo.SelectedIndexChanged
        SliceSize = TexSizeCombo.SelectedIndex
        Select Case (TexSizeCombo.SelectedIndex)
            Case 0
                TexSize = "Texture Size: 16 x 16"
                TexSizeX = 16
                TexSizeY = 16
                SliceSizeX = CInt(TexSizeX * 0.9375)
                SliceSizeY = CInt(TexSizeX * 0.9375)
            Case 1
                TexSize = "Texture Size: 32 x 32"
                TexSizeX = 32
                TexSizeY = 32
                SliceSizeX = CInt(TexSizeX * 0.9375)
                SliceSizeY = CInt(TexSizeX * 0.9375)
            Case 2
                TexSize = "Texture Size: 64 x 64"
                TexSizeX = 64
                TexSizeY = 64
                SliceSizeX = CInt(TexSizeX * 0.9375)
                SliceSizeY = CInt(TexSizeX * 0.9375)
            Case 3
                TexSize = "Texture Size: 128 x 128"
                TexSizeX = 128
                TexSizeY = 128
                SliceSizeX = CInt(TexSizeX * 0.9375)
                SliceSizeY = CInt(TexSizeX * 0.9375)
            Case 4
                TexSize = "Texture Size: 256 x 256"
                TexSizeX = 256
                TexSizeY = 256
                SliceSizeX = CInt(TexSizeX * 0.9375)
                SliceSizeY = CInt(TexSizeX * 0.9375)
            Case 5
                TexSize = "Texture Size: 512 x 512"
                TexSizeX = 512
                TexSizeY = 512
                SliceSizeX = CInt(TexSizeX * 0.9375)
                SliceSizeY = CInt(TexSizeX * 0.9375)
            Case 6
                TexSize = "Texture Size: 1024 x 1024"
                TexSizeX = 1024
                TexSizeY = 1024
                SliceSizeX = CInt(TexSizeX * 0.9375)
                SliceSizeY = CInt(TexSizeX * 0.9375)
        End Select

        updateOutputWindow()

    End Sub

    Dim totalSlice As Integer
    Dim totalSliceX As Integer
    Dim totalSliceY As Integer

    ''' <summary>
    ''' With an image loaded, each grid count is CInt of the image side divided by the slice size,
    ''' which rounds to nearest. With a 240 slice, 1000 px gives 4.17, so 4, and 1100 px gives 4.58,
    ''' so 5. Button1_Click loops over these counts, so they must be recomputed after an open or a
    ''' size change.
    ''' </summary>
    Private Sub updateOutputWindow()
        Dim SourceSize As String = ""

        If totFrame >= 1 Then
            totalSliceX = CInt(objImage.Width / SliceSizeX)
            totalSliceY = CInt(objImage.Height / SliceSizeY)
            totalSlice = totalSliceX * totalSliceY

            SourceSize = "Source Size: " & objImage.Width & "x" & objImage.Height
            ' The texture and slice labels repeat the X value, since both sizes are square.
            TexSize = "Texture Size: " & TexSizeX & " x " & TexSizeX
            SliceSize = "Slice Size: " & SliceSizeX & " x " & SliceSizeX

            strTotalSlice = "Total Slices: " & totalSlice
        ElseIf totFrame = 0 Then
            totalSlice = 0
            SourceSize = "No file loaded."
            TexSize = ""
            SliceSize = ""
            strTotalSlice = ""
        End If

        SourceFileSizeOutput.Text = SourceSize
        TexSizeOutput.Text = TexSize
        SliceSizeOutput.Text = SliceSize
        SliceTotalOutput.Text = strTotalSlice

    End Sub


    ''' <summary>
    ''' Slices row by row. Each cell gets a three-digit name from the start count and is passed to
    ''' CropImage. The progress bar moves 100/totalSlice per slice; with 20 slices that is 5 each,
    ''' ending at 100.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim IterX As Integer
        Dim IterY As Integer
        Dim iterSlice As Integer
        Dim iterSliceReal As Integer
        Dim posX As Integer = 0
        Dim posY As Integer = 0
        If checkPath() = False Then Exit Sub
        iterSlice = 0
        iterSliceReal = 0
        Dim outExt As String = "NULL"

        Dim iterSlicePercent As Double
        ' If totalSlice is 0, one of the counts is 0 and the loops below never run.
        iterSlicePercent = 100 / totalSlice

        debugStatusLabel.Text = "Processing..."

        For IterY = 1 To totalSliceY  ' Y
            For IterX = 1 To totalSliceX  ' X

                iterSlice = iterSlice + 1
                ToolStripProgressBar.Value = CInt(iterSlice * iterSlicePercent)

                ' The number in the name counts from the start count, so the first slice takes
                ' the start count itself. Int raises an error if the box text is not numeric.
                iterSliceReal = iterSlice - 1 + Int(StartCountBox.Text)

                ' Numbers are zero-padded to three digits: 7 gives "007" and 42 gives "042". A
                ' value below 1 matches no branch, so outExt keeps its earlier value, "NULL" on
                ' the first slice.
                If iterSliceReal >= 1000 Then
                    MsgBox("Slice counts over 999 are not accepted by 4x4Revo, and not supported here. This can be changed if needed in the future upon request." & vbCrLf & "Safety not gauranteed. Slicing aborted. :(")


                    Exit Sub
                ElseIf iterSliceReal >= 100 And iterSliceReal <= 999 Then
                    outExt = CStr(iterSliceReal)
                ElseIf iterSliceReal >= 10 And iterSliceReal <= 99 Then
                    outExt = "0" & iterSliceReal
                ElseIf iterSliceReal >= 1 And iterSliceReal <= 9 Then
                    outExt = "00" & iterSliceReal
                End If

                ' With strPath "C:\temp\", prefix "tile" and number 7, this gives C:\temp\tile007.
                strOutFilePath = strPath & PrefixTextBox.Text & outExt

                ' Negative offsets shift the source so that this cell lands at the slice's origin.
                ' For IterX 3 and a 240 slice, -720 + 240 = -480, so source columns 480 to 719 are
                ' drawn.
                posX = (SliceSizeX * -IterX) + SliceSizeX
                posY = (SliceSizeY * -IterY) + SliceSizeY
                CropImage(posX, posY)

            Next
        Next

        MsgBox("Success slicing complete!")
        ToolStripProgressBar.Value = 0
        debugStatusLabel.Text = "Ready."

    End Sub

    ''' <summary>
    ''' Works in three stages through files on disk. It crops one slice to .TM1, centres it on a
    ''' texture-sized .TM2 canvas, then fills the margins by wrapping the opposite edges. Finally it
    ''' writes the selected format and deletes the temporary files.
    ''' </summary>
    Private Sub CropImage(ByVal PosX As Integer, ByVal PosY As Integer)
        Dim iIterX As Integer
        Dim iIterY As Integer

        Dim iColorTemp As Color
        Dim iTL As Integer
        Dim iTR As Integer
        Dim iBL As Integer
        Dim iBR As Integer
        Dim outFile As String
        Dim outFileTemp As String

        Using bmpSource = Image.FromFile(strFilePath)
            Using slice As Bitmap = New Bitmap(SliceSizeX, SliceSizeY)
                Using g As Graphics = Graphics.FromImage(slice)
                    outFile = strOutFilePath & ".TM1"
                    ' The whole source is drawn at its own size and offset, and the slice bitmap
                    ' clips it to one cell.
                    g.DrawImage(bmpSource, PosX, PosY, objImage.Width, objImage.Height)
                    slice.Save(outFile, System.Drawing.Imaging.ImageFormat.Tiff)
                End Using
            End Using
        End Using

        Using bmpSource = Image.FromFile(outFile)
            Using slice As Bitmap = New Bitmap(TexSizeX, TexSizeY)
                Using g As Graphics = Graphics.FromImage(slice)
                    outFileTemp = strOutFilePath & ".TM2"
                    ' Margin = (texture - slice) / 2 rounded. For 256 and 240 that is 8. For 16
                    ' and 15, 0.5 rounds to even, giving 0, so the margin loops below have empty
                    ' ranges.
                    PosX = (TexSizeX - SliceSizeX) / 2
                    PosY = (TexSizeX - SliceSizeX) / 2
                    g.DrawImage(bmpSource, PosX, PosY, bmpSource.Width, bmpSource.Height)
                    slice.Save(outFileTemp, System.Drawing.Imaging.ImageFormat.Tiff)
                End Using
            End Using
        End Using

        ' The cropped .TM1 is no longer needed once its pixels are in .TM2.
        My.Computer.FileSystem.DeleteFile(outFile)

        ' A Bitmap built from a file keeps that file open, so slice2 is disposed before .TM2 is
        ' deleted in each branch below.
        Dim slice2 As New Bitmap(outFileTemp)
        ' iTL and iBR are the first and last slice columns, and iTR and iBL the first and last
        ' slice rows. For 256 and 240, all four are 8 or 247.
        iTL = (TexSizeX - SliceSizeX) / 2
        iBR = ((TexSizeX - SliceSizeX) / 2) + SliceSizeX - 1
        iTR = ((TexSizeY - SliceSizeY) / 2)
        iBL = ((TexSizeY - SliceSizeY) / 2) + SliceSizeY - 1

        ' The last left-margin column and the first right-margin column, then the same for rows.
        ' For 256 and 240 these are 7, 248, 7 and 248.
        Dim iColorTLX As Integer = ((TexSizeX - SliceSizeX) / 2) - 1
        Dim iColorBRX As Integer = ((TexSizeX - SliceSizeX) / 2) + SliceSizeX
        Dim iColorTRY As Integer = ((TexSizeY - SliceSizeY) / 2) - 1
        Dim iColorBLY As Integer = ((TexSizeY - SliceSizeY) / 2) + SliceSizeY

        ' top left
        iColorTemp = slice2.GetPixel(iBR, iBL)
        ' The top-left margin takes the slice's bottom-right pixel, the diagonally opposite
        ' corner, consistent with the wrapped edges filled below.
        For iIterY = 0 To iColorTRY
            For iIterX = 0 To iColorTLX
                slice2.SetPixel(iIterX, iIterY, iColorTemp)
            Next
        Next

        ' top right
        iColorTemp = slice2.GetPixel(iTL, iBL)
        ' Each corner uses the opposite slice corner: top right takes bottom-left, bottom left
        ' takes top-right, and bottom right takes top-left.
        For iIterY = 0 To iColorTRY
            For iIterX = iColorBRX To (TexSizeX - 1)
                slice2.SetPixel(iIterX, iIterY, iColorTemp)
            Next
        Next

        ' bottom left
        iColorTemp = slice2.GetPixel(iBR, iTR)
        For iIterY = iColorBLY To (TexSizeY - 1)
            For iIterX = 0 To iColorTLX
                slice2.SetPixel(iIterX, iIterY, iColorTemp)
            Next
        Next

        ' bottom right
        iColorTemp = slice2.GetPixel(iTL, iTR)
        For iIterY = iColorBLY To (TexSizeY - 1)
            For iIterX = iColorBRX To (TexSizeX - 1)
                slice2.SetPixel(iIterX, iIterY, iColorTemp)
            Next
        Next

        ' top border from the bottom rows
        For iIterX = iTL To iBR
            For iIterY = 0 To iColorTRY
                ' Top margin row iIterY copies slice row (iBL - iColorTRY) + iIterY. For 256 and
                ' 240, margin rows 0 to 7 take rows 240 to 247.
                iColorTemp = slice2.GetPixel(iIterX, (iBL - iColorTRY) + iIterY)
                slice2.SetPixel(iIterX, iIterY, iColorTemp)
            Next
        Next

        ' bottom border from the top rows
        For iIterX = iTL To iBR
            For iIterY = iColorBLY To (TexSizeY - 1)
                ' Bottom margin rows 248 to 255 take slice rows 8 to 15.
                iColorTemp = slice2.GetPixel(iIterX, iTR + (iIterY - iColorBLY))
                slice2.SetPixel(iIterX, iIterY, iColorTemp)
            Next
        Next

        ' left border from the right columns
        For iIterY = iTR To iBL
            For iIterX = 0 To iColorTLX
                ' Left margin columns 0 to 7 take slice columns 240 to 247.
                iColorTemp = slice2.GetPixel((iBR - iColorTLX) + iIterX, iIterY)
                slice2.SetPixel(iIterX, iIterY, iColorTemp)
            Next
        Next

        ' right border from the left columns
        For iIterY = iTR To iBL
            For iIterX = iColorBRX To (TexSizeX - 1)
                ' Right margin columns 248 to 255 take slice columns 8 to 15.
                iColorTemp = slice2.GetPixel(iTL + (iIterX - iColorBRX), iIterY)
                slice2.SetPixel(iIterX, iIterY, iColorTemp)
            Next
        Next

        ' Type 0 with depth 1 saves a BMP directly. With depth 0 it goes through a GIF first,
        ' which limits it to a 256-colour palette, and is then rewritten as BMP. Types 1 to 3 save
        ' directly. Type 4 does the GIF round trip, flips the image and hands it to readBitmap2.
        Select Case FileTypeCombo.SelectedIndex
            Case 0
                If ColorDepthCombo.SelectedIndex = 1 Then
                    outFile = strOutFilePath & ".BMP"
                    slice2.Save(outFile, System.Drawing.Imaging.ImageFormat.Bmp)
                    slice2.Dispose()
                    My.Computer.FileSystem.DeleteFile(outFileTemp)
                End If

                If ColorDepthCombo.SelectedIndex = 0 Then
                    outFile = strOutFilePath & ".TM3"
                    slice2.Save(outFile, System.Drawing.Imaging.ImageFormat.Gif)
                    slice2.Dispose()
                    My.Computer.FileSystem.DeleteFile(outFileTemp)
                    outFileTemp = strOutFilePath & ".BMP"
                    Dim bmpGIF = New Bitmap(outFile)
                    bmpGIF.Save(outFileTemp, System.Drawing.Imaging.ImageFormat.Bmp)
                    bmpGIF.Dispose()
                    My.Computer.FileSystem.DeleteFile(outFile)
                End If

            Case 1
                outFile = strOutFilePath & ".GIF"
                slice2.Save(outFile, System.Drawing.Imaging.ImageFormat.Gif)
                slice2.Dispose()
                My.Computer.FileSystem.DeleteFile(outFileTemp)

            Case 2
                outFile = strOutFilePath & ".JPG"
                slice2.Save(outFile, System.Drawing.Imaging.ImageFormat.Jpeg)
                slice2.Dispose()
                My.Computer.FileSystem.DeleteFile(outFileTemp)

            Case 3
                outFile = strOutFilePath & ".TIF"
                slice2.Save(outFile, System.Drawing.Imaging.ImageFormat.Tiff)
                slice2.Dispose()
                My.Computer.FileSystem.DeleteFile(outFileTemp)

            Case 4
                If ColorDepthCombo.SelectedIndex = 1 Then
                    outFile = strOutFilePath & ".BMP"
                    slice2.Save(outFile, System.Drawing.Imaging.ImageFormat.Bmp)
                    slice2.Dispose()
                    My.Computer.FileSystem.DeleteFile(outFileTemp)
                End If

                If ColorDepthCombo.SelectedIndex = 0 Then
                    outFile = strOutFilePath & ".TM3"
                    slice2.Save(outFile, System.Drawing.Imaging.ImageFormat.Gif)
                    slice2.Dispose()
                    My.Computer.FileSystem.DeleteFile(outFileTemp)

                    outFileTemp = strOutFilePath & ".TM4"
                    Dim bmpGIF = New Bitmap(outFile)
                    ' A BMP stores rows bottom-up, so flipping first leaves the pixel bytes in
                    ' top-down order when readBitmap2 copies them.
                    bmpGIF.RotateFlip(RotateFlipType.RotateNoneFlipY)
                    bmpGIF.Save(outFileTemp, System.Drawing.Imaging.ImageFormat.Bmp)
                    bmpGIF.Dispose()

                    My.Computer.FileSystem.DeleteFile(outFile)
                    readBitmap2()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Ties the colour depth to the file type: type 0 lets the user choose, types 1 to 3 force
    ''' index 1, and type 4 forces index 0, the only depth whose branch in CropImage produces the
    ''' .TM4 file.
    ''' </summary>
    Private Sub FileTypeCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileTypeCombo.SelectedIndexChanged
        Select Case FileTypeCombo.SelectedIndex
            Case 0
                ColorDepthCombo.SelectedIndex = 0
                ColorDepthCombo.Enabled = True

            Case 1
                ColorDepthCombo.SelectedIndex = 1
                ColorDepthCombo.Enabled = False

            Case 2
                ColorDepthCombo.SelectedIndex = 1
                ColorDepthCombo.Enabled = False

            Case 3
                ColorDepthCombo.SelectedIndex = 1
                ColorDepthCombo.Enabled = False

            Case 4
                ColorDepthCombo.SelectedIndex = 0
                ColorDepthCombo.Enabled = False

        End Select
    End Sub

    ''' <summary>
    ''' Keeps strPath ending in a backslash: "C:\temp" becomes "C:\temp\". An empty box gives "\".
    ''' </summary>
    Private Sub outPathBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outPathBox.TextChanged
        Dim lastChar As String
        strPath = outPathBox.Text()
        lastChar = Strings.Right(strPath, 1)
        If lastChar <> "\" Then
            strPath = strPath & "\"
        End If

    End Sub

    ''' <summary>
    ''' Reads the .TM4 BMP at strOutFilePath, so it depends on the last slice processed. Using the
    ''' BMP header fields, it writes the pixel bytes to .RAW and the palette as RGB triples to .ACT,
    ''' then deletes the .TM4 file.
    ''' </summary>
    Private Sub readBitmap2()
        Dim fNames As String = strOutFilePath & ".TM4"
        Dim fBytes = My.Computer.FileSystem.ReadAllBytes(fNames)
        ' BMP header fields: file size at byte 2, pixel-data offset at 10, width at 18, height at
        ' 22, bits per pixel at 28, and colours used at 46.
        Dim fSize As Integer = BitConverter.ToInt32(fBytes, 2)
        Dim dataos As Integer = BitConverter.ToInt32(fBytes, 10)
        Dim wid = BitConverter.ToInt32(fBytes, 18)
        Dim hei = BitConverter.ToInt32(fBytes, 22)
        Dim bitdepth = BitConverter.ToInt16(fBytes, 28)
        Dim colpalap As Integer = BitConverter.ToInt32(fBytes, 46)
        ' A zero colours-used field falls back to the room between the headers and the pixel data:
        ' (1078 - 54) / 4 = 256 entries.
        If colpalap = 0 Then colpalap = (dataos - 54) / 4
        ' The array takes fSize + 1 bytes, since a Visual Basic array bound is the last index.
        Dim data(fSize) As Byte

        ' read data to byte array
        Dim str As FileStream
        str = New FileStream(fNames, FileMode.Open)
        Try
            Dim x As Integer
            ' Reads as many bytes as the header's size field gives, one at a time.
            For x = 0 To (fSize - 1)
                data(x) = str.ReadByte
            Next x
        Finally
            str.Close()
        End Try

        ' writing of data
        Dim reserved As Byte
        Dim blue As Byte
        Dim green As Byte
        Dim red As Byte
        Dim outFile2 As String = strOutFilePath & ".RAW"
        Dim outFile As String = strOutFilePath & ".ACT"

        ' FileMode.Create replaces any existing .RAW or .ACT with the same name.
        Dim outStream2 As New FileStream(outFile2, FileMode.Create)
        Dim outStream As New FileStream(outFile, FileMode.Create)

        Try
            Dim x As Integer
            Dim y As Integer
            ' Copies everything after the pixel-data offset. A 256 by 256, 8-bit image gives 65536
            ' bytes, since 256-byte rows need no padding.
            For x = 0 To (fSize - dataos - 1)
                outStream2.WriteByte(data((x + dataos)))
            Next x
            ' Palette entries start at byte 54, after the 14-byte file header and the 40-byte info
            ' header. Each is stored as blue, green, red, reserved and is written as a red, green,
            ' blue triple. If the colours-used field is 0, every entry between byte 54 and the pixel
            ' data is written.
            For y = 0 To (colpalap - 1)
                blue = data(y * 4 + 54)
                green = data(y * 4 + 55)
                red = data(y * 4 + 56)
                reserved = data(y * 4 + 57)
                outStream.WriteByte(red)
                outStream.WriteByte(green)
                outStream.WriteByte(blue)
            Next y
        Finally
            outStream2.Close()
            outStream.Close()
            ' Inside Finally, so the .TM4 file is deleted even if writing fails.
            My.Computer.FileSystem.DeleteFile(fNames)
        End Try

    End Sub

    Private Sub ConvertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConvertButton.Click
        readBitmap2()
    End Sub

    Private Sub Form1_Closeing(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.FormClosing
        ' saves configuration file
        SaveConfig()
    End Sub

    ''' <summary>
    ''' Reads fixed line positions in the layout SaveConfig writes. Each Mid start is one past its
    ''' label: "Texture Size=" has 13 characters, so the value starts at 14. Any change to
    ''' SaveConfig's lines or labels must be matched here.
    ''' </summary>
    Private Sub OpenConfig()
        Dim tempVersion As String
        Dim tempString As String
        Dim tempStringSub As String
        Dim strFileName As String = ".\NiceSlice.ini"
        Dim myStreamReader As System.IO.StreamReader

        ' checks for configuration file
        If FileIO.FileSystem.FileExists(strFileName) Then
        Else
            Exit Sub
        End If

        ' opens file in reader mode

        myStreamReader = FileIO.FileSystem.OpenTextFileReader(strFileName)
        Try

            tempString = myStreamReader.ReadLine
            tempString = myStreamReader.ReadLine
            tempString = myStreamReader.ReadLine
            tempString = myStreamReader.ReadLine
            tempString = myStreamReader.ReadLine
            tempString = myStreamReader.ReadLine
            tempString = Mid(tempString, 16)
            tempString = myStreamReader.ReadLine
            tempString = Mid(tempString, 15)
            tempString = myStreamReader.ReadLine
            tempString = myStreamReader.ReadLine
            tempString = myStreamReader.ReadLine
            tempString = Mid(tempString, 14)
            ' A non-numeric or out-of-range value raises an exception, which shows the error
            ' message and stops reading.
            TexSizeCombo.SelectedIndex = Int(tempString)
            tempString = myStreamReader.ReadLine
            tempString = Mid(tempString, 17)
            ' The file type must be restored before the colour depth, because its change handler
            ' overwrites ColorDepthCombo.
            FileTypeCombo.SelectedIndex = Int(tempString)
            tempString = myStreamReader.ReadLine
            tempString = Mid(tempString, 19)
            ColorDepthCombo.SelectedIndex = Int(tempString)
            tempString = myStreamReader.ReadLine
            tempString = Mid(tempString, 19)
            PrefixTextBox.Text = tempString
            tempString = myStreamReader.ReadLine
            tempString = Mid(tempString, 19)
            StartCountBox.Text = tempString
            tempString = myStreamReader.ReadLine
            tempString = Mid(tempString, 24)
            outPathBox.Text = tempString

        Catch ex As Exception
            MsgBox("FAIL! There was an error reading NiceSlice.ini, report this and send a copy of your NiceSlice.ini!" & vbCrLf & vbCrLf & "In the future this will automatically reset defaults, but this shouldn't occur under normal use.")
            myStreamReader.Close()
            myStreamReader.Dispose()
        Finally
            myStreamReader.Close()
            myStreamReader.Dispose()
        End Try
    End Sub

    Private Sub SaveConfig()
        Dim myWriter As System.IO.StreamWriter
        Dim strSave As String

        Try
            ' delete the file if it exists
            If FileIO.FileSystem.FileExists(".\NiceSlice.ini") Then
                FileIO.FileSystem.DeleteFile(".\NiceSlice.ini")
            End If
            'open stream and write to ini
            myWriter = FileIO.FileSystem.OpenTextFileWriter(".\NiceSlice.ini", True)
            ' The header ends in vbCrLf and WriteLine adds another, which leaves the blank fourth
            ' line OpenConfig skips.
            strSave = "========================================" & vbCrLf & "Nice Slice Configuration File v0.5" & vbCrLf & "========================================" & vbCrLf
            myWriter.WriteLine(strSave)
            strSave = "===== Application Preferences ====="
            myWriter.WriteLine(strSave)
            strSave = "Open File Type=1 (Not Implemented)"
            myWriter.WriteLine(strSave)
            strSave = "Open File Dir=" & strPath & "(Not Implemented)" & vbCrLf
            myWriter.WriteLine(strSave)
            strSave = "===== Slice Preferences ====="
            myWriter.WriteLine(strSave)
            strSave = "Texture Size=" & TexSizeCombo.SelectedIndex
            myWriter.WriteLine(strSave)
            strSave = "Slice File Type=" & FileTypeCombo.SelectedIndex
            myWriter.WriteLine(strSave)
            strSave = "Slice Color Depth=" & ColorDepthCombo.SelectedIndex
            myWriter.WriteLine(strSave)
            strSave = "Slice File Prefix=" & PrefixTextBox.Text
            myWriter.WriteLine(strSave)
            strSave = "Slice Start Count=" & StartCountBox.Text
            myWriter.WriteLine(strSave)
            strSave = "Slice Output Directory=" & outPathBox.Text
            myWriter.WriteLine(strSave)
            ' finish up
        Catch ex As Exception
            MsgBox("Error: Could not write NiceSlice.ini.")
            If myWriter IsNot Nothing Then myWriter.Close()
            Exit Sub
        Finally
            If myWriter IsNot Nothing Then myWriter.Close()
        End Try
    End Sub

End Class
