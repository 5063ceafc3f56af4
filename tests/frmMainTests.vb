Imports System.Drawing.Imaging
Imports System.IO
Imports Xunit
Imports ProgramSettings = OpenSourceImageConverter.My.MySettings

''' <summary>
''' The jobs of the main window, each through frmMain as the program opens it, on a folder of images
''' and a text file.
''' </summary>
Public Class frmMainTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder under the temp path, named by a new GUID, so no two
    ''' tests share input or output files; Dispose removes the whole tree.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private ReadOnly inputFolder As String = Path.Combine(root, "in")
    Private ReadOnly outputFolder As String = Path.Combine(root, "out")

    Public Sub New()
        ' Creating "in/sub" also creates "in" itself, so one call makes both input folders.
        Directory.CreateDirectory(Path.Combine(inputFolder, "sub"))
        Directory.CreateDirectory(outputFolder)
        ' Three images lie at the top of the input folder and one in "sub"; the 64 by 48 size of
        ' a.png is what the preview and convert tests check against.
        SaveImage("a.png", 64, 48, ImageFormat.Png)
        SaveImage("b.jpg", 32, 32, ImageFormat.Jpeg)
        SaveImage("c.gif", 16, 16, ImageFormat.Gif)
        SaveImage(Path.Combine("sub", "d.png"), 8, 8, ImageFormat.Png)
        ' A file that is not an image, so every listing test can show that only images are listed.
        File.WriteAllText(Path.Combine(inputFolder, "notes.txt"), "not an image")
        ' Settings are set on the shared UI thread, where the program's settings live, so each
        ' window opened later starts from these values; the three flags start off and tests turn
        ' them on as needed.
        UiThread.Run(Sub()
                         ProgramSettings.Default.InputDirectory = inputFolder
                         ProgramSettings.Default.OutputDirectory = outputFolder
                         ProgramSettings.Default.GenerateGUIDs = False
                         ProgramSettings.Default.OverwriteFiles = False
                         ProgramSettings.Default.RecursiveDirectories = False
                     End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(root, True)
    End Sub

    ''' <summary>
    ''' The name may carry a subfolder, relative to the input folder; the bitmaps are blank, since
    ''' only format and size are checked.
    ''' </summary>
    Private Sub SaveImage(name As String, width As Integer, height As Integer, format As ImageFormat)
        Using image As New Bitmap(width, height)
            image.Save(Path.Combine(inputFolder, name), format)
        End Using
    End Sub

    ''' <summary>Opens the main window on the saved settings, as the program does, and runs a test in it.</summary>
    Private Shared Sub InWindow(test As Action(Of frmMain))
        ' The window is built, shown and disposed on the UI thread, and any failure of the test is
        ' thrown again on the caller's thread by Run.
        UiThread.Run(Sub()
                         Using window As New frmMain()
                             window.Show()
                             test(window)
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' The list holds full paths, so they are reduced to file names and sorted, making the check
    ''' independent of listing order.
    ''' </summary>
    Private Shared Function Listed(window As frmMain) As String()
        Return window.lbImages.Items.Cast(Of String)().Select(AddressOf Path.GetFileName).OrderBy(Function(name) name).ToArray()
    End Function

    ''' <summary>
    ''' Only files directly in the output folder are read, sorted by name.
    ''' </summary>
    Private Function OutputNames() As String()
        Return Directory.GetFiles(outputFolder).Select(AddressOf Path.GetFileName).OrderBy(Function(name) name).ToArray()
    End Function

    <Fact>
    Public Sub Start_ShowsSavedSettingsFormatListAndImages()
        ' Set before the window opens, so the checkbox must come from the saved setting.
        UiThread.Run(Sub() ProgramSettings.Default.GenerateGUIDs = True)
        InWindow(Sub(window)
                     Assert.Equal(inputFolder, window.txtInputDirectory.Text)
                     Assert.Equal(outputFolder, window.txtOutputDirectory.Text)
                     Assert.True(window.chkGenerateGUID.Checked)
                     Assert.Equal(5, window.cmbOutputType.Items.Count)
                     Assert.Equal("jpg", window.cmbOutputType.Text)
                     Assert.StartsWith("JPEG", window.lblFormatDescription.Text)
                     ' With subfolders off, sub/d.png is absent, and notes.txt is never listed.
                     Assert.Equal({"a.png", "b.jpg", "c.gif"}, Listed(window))
                 End Sub)
    End Sub

    <Fact>
    Public Sub InputFolder_ListsImagesOnlyAndIsSaved_MissingFolderRefused()
        ' The empty output folder is the starting input, so the window opens with nothing listed.
        UiThread.Run(Sub() ProgramSettings.Default.InputDirectory = outputFolder)
        InWindow(Sub(window)
                     Assert.Empty(window.lbImages.Items)

                     window.txtInputDirectory.Text = inputFolder
                     Assert.Equal({"a.png", "b.jpg", "c.gif"}, Listed(window))
                     Assert.Equal(inputFolder, ProgramSettings.Default.InputDirectory)

                     ' A missing folder brings one message box; the saved setting and the three
                     ' listed images stay as they were.
                     Dim captions As List(Of String) = UiThread.Answering(Sub() window.txtInputDirectory.Text = Path.Combine(root, "missing"))
                     Assert.Equal({"Directory Does Not Exist!"}, captions)
                     Assert.Equal(inputFolder, ProgramSettings.Default.InputDirectory)
                     Assert.Equal(3, window.lbImages.Items.Count)
                 End Sub)
    End Sub

    <Fact>
    Public Sub IncludeSubDirectories_ListsSubfolderImagesAndIsSaved()
        InWindow(Sub(window)
                     ' Each change of the checkbox relists at once and saves the setting.
                     window.chkRecursiveDirectories.Checked = True
                     Assert.Equal({"a.png", "b.jpg", "c.gif", "d.png"}, Listed(window))
                     Assert.True(ProgramSettings.Default.RecursiveDirectories)

                     window.chkRecursiveDirectories.Checked = False
                     Assert.Equal({"a.png", "b.jpg", "c.gif"}, Listed(window))
                     Assert.False(ProgramSettings.Default.RecursiveDirectories)
                 End Sub)
    End Sub

    <Fact>
    Public Sub OutputFolder_ChoiceIsSaved()
        ' Starting from the input folder makes the later assignment a real change.
        UiThread.Run(Sub() ProgramSettings.Default.OutputDirectory = inputFolder)
        InWindow(Sub(window)
                     window.txtOutputDirectory.Text = outputFolder
                     Assert.Equal(outputFolder, ProgramSettings.Default.OutputDirectory)
                 End Sub)
    End Sub

    <Fact>
    Public Sub OutputFormat_ChoiceShowsItsDescription()
        InWindow(Sub(window)
                     ' FindStringExact gives the index of the "png" entry, which selects that
                     ' format.
                     window.cmbOutputType.SelectedIndex = window.cmbOutputType.FindStringExact("png")
                     Assert.Equal("png", window.cmbOutputType.Text)
                     Assert.StartsWith("PNG", window.lblFormatDescription.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Preview_ShowsTheSelectedImageStretched()
        InWindow(Sub(window)
                     ' Items are full paths, so the selection must be one; the preview keeps the
                     ' image's own 64 by 48 size and only stretches it on screen.
                     window.lbImages.SelectedItem = Path.Combine(inputFolder, "a.png")
                     Assert.Equal(New Size(64, 48), window.pbPreview.Image.Size)
                     Assert.Equal(PictureBoxSizeMode.StretchImage, window.pbPreview.SizeMode)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SettingsKept_SavedWhenTheWindowClosesAndLoadedAtTheNextStart()
        ' The constructor's settings are saved first, then the program starts as it does for real;
        ' each 100 ms tick inside its message loop checks the overwrite box and closes the main
        ' window, which ends Run and saves the settings on shutdown.
        UiThread.Run(Sub()
                         ProgramSettings.Default.Save()
                         Using closer As New Timer() With {.Interval = 100}
                             AddHandler closer.Tick, Sub()
                                                         For Each window As frmMain In Application.OpenForms.OfType(Of frmMain)().ToList()
                                                             window.chkOverwriteFiles.Checked = True
                                                             window.Close()
                                                         Next
                                                     End Sub
                             closer.Start()
                             OpenSourceImageConverter.My.MyProject.Application.Run(New String() {})
                         End Using
                         ' Reload reads back what was saved, so the next window shows the box
                         ' checked only if shutdown saved it.
                         ProgramSettings.Default.Reload()
                     End Sub)
        InWindow(Sub(window) Assert.True(window.chkOverwriteFiles.Checked))
    End Sub

    <Fact>
    Public Sub Convert_WritesEachListedImageInTheChosenFormat_ReportsAFailedFileAndGoesOn_RefusesAnEmptyOutputFolder()
        InWindow(Sub(window)
                     window.cmbOutputType.SelectedIndex = window.cmbOutputType.FindStringExact("bmp")
                     ' b.jpg is deleted after the window has listed it, so its conversion fails
                     ' while a.png and c.gif still convert.
                     File.Delete(Path.Combine(inputFolder, "b.jpg"))

                     ' Answering closes the error box that would otherwise block the click.
                     Dim captions As List(Of String) = UiThread.Answering(AddressOf window.btnConvert.PerformClick)
                     Assert.Equal({"Error Converting Image"}, captions)
                     ' The failed file leaves no output, and the others are still written.
                     Assert.Equal({"a.bmp", "c.bmp"}, OutputNames())
                     ' The written file must be a real BMP with the source's size, not just a
                     ' renamed file.
                     Using written As Image = Image.FromFile(Path.Combine(outputFolder, "a.bmp"))
                         Assert.Equal(ImageFormat.Bmp, written.RawFormat)
                         Assert.Equal(New Size(64, 48), written.Size)
                     End Using

                     ' Mono's folder dialog answers OK with an empty path when nothing is chosen.
                     window.txtOutputDirectory.Text = ""
                     ' An empty output path is refused with the same message as a missing folder.
                     Assert.Equal({"Directory Does Not Exist!"}, UiThread.Answering(AddressOf window.btnConvert.PerformClick))
                 End Sub)
    End Sub

    <Fact>
    Public Sub CreateGUIDs_NamesEachOutputByANewGuid()
        UiThread.Run(Sub() ProgramSettings.Default.GenerateGUIDs = True)
        InWindow(Sub(window)
                     ' The default format is jpg, so all three top-level images come out as .jpg
                     ' files.
                     UiThread.Answering(AddressOf window.btnConvert.PerformClick)
                     Dim names As String() = OutputNames()
                     Assert.Equal(3, names.Length)
                     ' Each name's stem must parse as a GUID.
                     Assert.All(names, Sub(name) Assert.True(Guid.TryParse(Path.GetFileNameWithoutExtension(name), Nothing) AndAlso name.EndsWith(".jpg")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub OverwriteFiles_DeletesTheEarlierOutputOfTheSameNameOnlyWhenChecked()
        ' A write replaces an existing file anyway; the delete shows where the new output takes a GUID name.
        Dim earlier As String = Path.Combine(outputFolder, "a.jpg")
        ' A file named as a.png's output would be, placed before converting.
        File.WriteAllText(earlier, "earlier output")
        UiThread.Run(Sub() ProgramSettings.Default.GenerateGUIDs = True)
        InWindow(Sub(window)
                     ' Without overwrite the earlier file survives the run.
                     UiThread.Answering(AddressOf window.btnConvert.PerformClick)
                     Assert.True(File.Exists(earlier))

                     window.chkOverwriteFiles.Checked = True
                     UiThread.Answering(AddressOf window.btnConvert.PerformClick)
                     ' With overwrite checked the earlier file is gone, though the new output took
                     ' a GUID name, so it was deleted rather than written over.
                     Assert.False(File.Exists(earlier))
                     ' Checking the box also saved the setting.
                     Assert.True(ProgramSettings.Default.OverwriteFiles)
                 End Sub)
    End Sub

End Class
