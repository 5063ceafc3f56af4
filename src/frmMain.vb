' Lists the image files found in a chosen input directory and converts them with ImageMagick into
' the format picked in the combobox, writing the results into an output directory. On load the
' controls are filled from My.Settings, and each control's change handler writes its value back,
' unless formLoading is set. LoadValidFiles rebuilds the listbox whenever the input directory or
' the recursion option changes. btnConvert_Click then converts every file currently in that list.
Imports ImageMagick
Imports System.ComponentModel
Imports System.IO
Public Class frmMain

    Dim inputDirectory As String
    Dim outputDirectory As String
    Dim generateGUIDs As Boolean
    Dim overwriteFiles As Boolean
    ''' <summary>
    ''' True only while loadSettings fills the controls, so the change handlers it triggers neither
    ''' save the values back nor show the invalid-directory message.
    ''' </summary>
    Dim formLoading As Boolean

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        formLoading = True

        loadSettings()

        formLoading = False

        Dim supportedFormatXMLData As DataSet = New DataSet()
        ' The relative path resolves against the working directory, and the first table must have
        ' ImageType and ImageDescription columns. The label is bound to the same table as the
        ' combobox, so it follows the selected row and shows that format's description.
        supportedFormatXMLData.ReadXml("ImageTypes.xml")

        'load supported formats to combobox

        cmbOutputType.DataSource = supportedFormatXMLData.Tables(0)
        cmbOutputType.DisplayMember = "ImageType"

        'load formats description
        lblFormatDescription.DataBindings.Add(New Binding("text", supportedFormatXMLData.Tables(0), "ImageDescription"))

        'load all valid images from specified directory if any

        LoadValidFiles()

    End Sub

    Private Sub loadSettings()

        txtInputDirectory.Text = My.Settings.InputDirectory
        txtOutputDirectory.Text = My.Settings.OutputDirectory
        chkGenerateGUID.Checked = My.Settings.GenerateGUIDs
        chkOverwriteFiles.Checked = My.Settings.OverwriteFiles
        chkRecursiveDirectories.Checked = My.Settings.RecursiveDirectories

    End Sub

    ''' <summary>
    ''' While formLoading is set, the directory check is skipped but the list still loads.
    ''' Afterwards, each edit that leaves the text naming a missing directory shows the message and
    ''' returns before reloading, so the list keeps its old contents.
    ''' </summary>
    Private Sub txtInputDirectory_TextChanged(sender As Object, e As EventArgs) Handles txtInputDirectory.TextChanged

        If Not formLoading Then

            If Not System.IO.Directory.Exists(txtInputDirectory.Text) Then

                MessageBox.Show("Please re-enter a valid directory file.", "Directory Does Not Exist!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Return
            Else
                My.Settings.InputDirectory = txtInputDirectory.Text
            End If

        End If

        LoadValidFiles()

    End Sub

    Private Sub txtOutputDirectory_TextChanged(sender As Object, e As EventArgs) Handles txtOutputDirectory.TextChanged
        If Not formLoading Then

            My.Settings.OutputDirectory = txtOutputDirectory.Text

        End If
    End Sub

    Private Sub chkOverwriteFiles_CheckedChanged(sender As Object, e As EventArgs) Handles chkOverwriteFiles.CheckedChanged
        If Not formLoading Then

            My.Settings.OverwriteFiles = chkOverwriteFiles.Checked

        End If
    End Sub

    Private Sub chkGenerateGUID_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenerateGUID.CheckedChanged

        If Not formLoading Then

            My.Settings.GenerateGUIDs = chkGenerateGUID.Checked

        End If

     End Sub

    ''' <summary>
    ''' The list reloads even during form load, because the reload sits outside the formLoading
    ''' check.
    ''' </summary>
    Private Sub chkRecursiveDirectories_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecursiveDirectories.CheckedChanged
        If Not formLoading Then

            My.Settings.RecursiveDirectories = chkRecursiveDirectories.Checked

        End If

        LoadValidFiles()

    End Sub

    Private Sub btnInputDirectory_Click(sender As Object, e As EventArgs) Handles btnInputDirectory.Click

        Dim fd As FolderBrowserDialog = New FolderBrowserDialog()

        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then

            txtInputDirectory.Text = fd.SelectedPath

        End If

    End Sub

    Private Sub btnOutputDirectory_Click(sender As Object, e As EventArgs) Handles btnOutputDirectory.Click

        Dim fd As FolderBrowserDialog = New FolderBrowserDialog()

        fd.ShowNewFolderButton = True

        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtOutputDirectory.Text = fd.SelectedPath
        End If

    End Sub

    ''' <summary>
    ''' A file counts as valid only if ImageMagick can fully open it, so the whole file is decoded
    ''' just to test it. Any exception yields False.
    ''' </summary>
    Public Function IsValidImage(filename As String) As Boolean

        Try

            Dim imageCheck As MagickImage = New MagickImage(filename)
            imageCheck.Dispose()

        Catch e As Exception

            Return False

        End Try

        Return True

    End Function

    Private Sub LoadValidFiles()

        lbImages.Items.Clear()
        Try
            ' IIf returns an Object that is converted back to SearchOption. An empty or missing
            ' directory makes GetFiles throw, which the general handler catches. An exception
            ' partway through keeps the files already added.
            Dim files() As String = Directory.GetFiles(txtInputDirectory.Text, "*", IIf(chkRecursiveDirectories.Checked, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))

            For Each filename As String In files

                'Add only valid image files

                If IsValidImage(filename) Then

                    lbImages.Items.Add(filename)

                End If

            Next
        Catch ue As UnauthorizedAccessException
            MessageBox.Show("Unauthorized access to file excpetion caught. " & ue.Message)
        Catch ex As Exception
            'Simply do not add files to listbox
            MessageBox.Show("Exception handled while validating image files.")

        End Try

       
    End Sub

    Private Sub lbImages_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbImages.SelectedIndexChanged

        ' File.Exists returns False when nothing is selected. Image.FromFile keeps the file locked
        ' until the image is disposed. The old image is disposed only after the new one is
        ' assigned, so the PictureBox never holds a disposed image.
        If System.IO.File.Exists(lbImages.SelectedItem) Then

            Dim previousImage As Image = pbPreview.Image
            pbPreview.Image = Image.FromFile(lbImages.SelectedItem)
            If previousImage IsNot Nothing Then previousImage.Dispose()
            pbPreview.SizeMode = PictureBoxSizeMode.StretchImage

        End If

    End Sub

    Private Sub btnConvert_Click(sender As Object, e As EventArgs) Handles btnConvert.Click

        Dim di As DirectoryInfo
        Dim conversionFailed As Boolean

        Try
            ' The DirectoryInfo constructor does not check that the directory exists. It only
            ' rejects malformed paths, such as empty text.
            di = New DirectoryInfo(txtOutputDirectory.Text)
        Catch ex As Exception
            MessageBox.Show("Please re-enter a valid directory file.", "Directory Does Not Exist!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        For Each imageSrc As String In lbImages.Items

            Dim img As Bitmap

            Try
                ' The file must also load through GDI+. A file that only ImageMagick can read is
                ' reported as a conversion failure.
                img = Bitmap.FromFile(imageSrc)
                img.Dispose()

                If chkOverwriteFiles.Checked Then

                    ' The target name is the source name plus the combobox text. For example,
                    ' C:\in\cat.png with "jpg" becomes <output>\cat.jpg.
                    If System.IO.File.Exists(Path.Combine(di.FullName, Path.GetFileNameWithoutExtension(imageSrc) & "." & cmbOutputType.Text)) Then
                        System.IO.File.Delete(Path.Combine(di.FullName, Path.GetFileNameWithoutExtension(imageSrc) & "." & cmbOutputType.Text))
                    End If
                End If

                Using mImage As MagickImage = New MagickImage(imageSrc)

                    If chkGenerateGUID.Checked Then

                        ' A fresh GUID per image keeps names unique. Without it, recursive sources
                        ' a\x.png and b\x.png both map to x.<type>.
                        mImage.Write(Path.Combine(di.FullName, Guid.NewGuid().ToString & "." & cmbOutputType.Text))
                    Else
                        mImage.Write(Path.Combine(di.FullName, Path.GetFileNameWithoutExtension(imageSrc) & "." & cmbOutputType.Text))
                    End If


                End Using
            Catch ex As Exception
                conversionFailed = True
                MessageBox.Show("Exception occured converting " & imageSrc & ".", "Error Converting Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Next
        ' conversionFailed starts False, so an empty list still reports success. A single failure
        ' suppresses this message.
        If Not conversionFailed Then
            MessageBox.Show("Image conversion successful!", "Conversion success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
