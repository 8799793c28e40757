' Resizes JPEG photos dropped onto the form and writes each smaller copy into a resized.dir folder
' beside the original. A drop on the form's thread stores the dropped paths and signals a
' long-lived worker thread. The worker captures the chosen target, walks each dropped folder
' recursively and resizes every matching file through ImageUtil. It reports back only through
' BeginInvoke, and drops stay disabled until it turns them back on at the end of a batch. The
' chosen language and target are kept under a per-user registry key, read at load and rewritten
' whenever either combo box changes.
Option Strict On
Option Explicit On 
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.ComponentModel
Imports System.Threading
Imports Microsoft.Win32


Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Starts with the directory separator because it is appended directly to a folder path that
    ''' has no trailing separator.
    ''' </summary>
    Public Shared ReadOnly ResizedFolderName As String = IO.Path.DirectorySeparatorChar & "resized.dir" ' folder relative to the Path to save all resized files
    ''' <summary>
    ''' The suffix goes before the extension, not at the end, and the worker skips names ending in
    ''' .RESIZED.JPG so its own output is never fed back in.
    ''' </summary>
    Public Const ResizedPictureSuffix As String = ".resized" ' appended to the resized files.

    ''' <summary>
    ''' Reset to zero at the start of each batch; it counts every JPG the worker tries, including
    ''' ones whose resize fails.
    ''' </summary>
    Private countProcessedFiles As Integer
    ''' <summary>
    ''' Captured once per batch so every file of one drop uses the same target even if the combo box
    ''' changes mid-batch.
    ''' </summary>
    Private currentTarget As Target
    Private currentResizedPictureSuffix As String
    Private threadWorker As Thread

    ''' <summary>
    ''' Starts unset; each drop sets it once and WaitOne resets it automatically, so each Set
    ''' releases the worker for one batch.
    ''' </summary>
    Private sync As New AutoResetEvent(False)

    ''' <summary>
    ''' Builds the output path from the folder and the file name with its extension split off.
    ''' Example: dir C:\pics and beach.jpg give C:\pics\resized.dir\beach.resized.jpg, since
    ''' ResizedFolderName already begins with a separator.
    ''' </summary>
    Private Function getSavePathname(ByVal dir As String, ByVal path As FileSystemInfo) As String
        Return dir & ResizedFolderName & IO.Path.DirectorySeparatorChar & _
            path.Name.Substring(0, path.Name.Length - path.Extension.Length) & _
            currentResizedPictureSuffix & _
            path.Extension()
    End Function

    ''' <summary>
    ''' Runs on the worker at the start of each batch, before any file is touched.
    ''' </summary>
    Private Sub prepareNames()
        countProcessedFiles = 0
        currentTarget = CType(targetComboBox.SelectedItem, Target)
        currentResizedPictureSuffix = ResizedPictureSuffix
    End Sub


    ' Entry point
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

#Region "Form1 and controls"
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' testing structured exception
        Try
            Convert.ToDouble("")
        Catch
        End Try

        ' start worker
        threadWorker = New Thread(AddressOf ThreadProc)
        ' Started before the combo boxes are filled; it only blocks on the event until a drop
        ' arrives.
        threadWorker.Start()

        With targetComboBox.Items
            .Add(New Target("ShutterFly.com", 594, 476, 85, "http://www.shutterfly.com"))
            .Add(New Target("ShutterFly.com 150%", 891, 714, 70, "http://www.shutterfly.com"))
            .Add(New Target("Photo.Yahoo.com", 480, 410, 85, "http://photo.yahoo.com"))
            .Add(New Target("VGA", 640, 480, 70, Nothing))
            .Add(New Target("SVGA", 800, 600, 70, Nothing))
            .Add(New Target("XGA", 1024, 768, 70, Nothing))
            .Add(New Target("QVGA", 1280, 960, 70, Nothing))
            .Add(New Target("SXGA", 1400, 1050, 70, Nothing))
            .Add(New Target("UXGA", 1600, 1200, 70, Nothing))
        End With

        Dim i As Integer

        'Fill language selector
        For i = 0 To StringTable.Languages.Length - 1
            ' Each Languages entry is an array of texts indexed by StringIDs, and its ID_Language
            ' text is the name shown here and matched later by the language handler.
            languageComboBox.Items.Add(StringTable.Languages(i)(StringTable.StringIDs.ID_Language))
        Next

        ' read settings from Registry
        Try
            ' CreateSubKey opens the key or creates it if absent, so a first run finds no values
            ' and the empty defaults apply.
            Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Renterio\PhotoShareResizer")
            If regKey IsNot Nothing Then
                ' Read first: selecting the language saves it through another handle of this key,
                ' and under Mono closing that handle closes this one too.
                Dim savedTarget As String = regKey.GetValue("Target", "").ToString
                ' Setting the selection raises the language handler, which applies the texts and
                ' writes the value straight back.
                languageComboBox.SelectedItem = regKey.GetValue("Language", "")

                ' The target is matched by its display text, the same string the target handler
                ' saves.
                For i = 0 To targetComboBox.Items.Count - 1
                    If targetComboBox.Items(i).ToString = savedTarget Then
                        targetComboBox.SelectedIndex = i
                        Exit For
                    End If
                Next

                regKey.Close()
            End If
        Catch ex As Exception
        End Try

        ' Fallback when nothing was stored or the stored text matches no item; choosing index 0
        ' also raises the handler, which saves that choice.
        If targetComboBox.Text = "" Then targetComboBox.SelectedIndex = 0
        If languageComboBox.Text = "" Then languageComboBox.SelectedIndex = 0
    End Sub

    Private Sub Form1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Disabled before signalling so no second drop can replace dropped_files while the
            ' worker reads it; start_process turns it back on.
            Me.AllowDrop = False
            dropped_files = CType(e.Data.GetData(DataFormats.FileDrop), String())
            txtLog.Clear()
            sync.Set()
        End If
    End Sub

    ''' <summary>
    ''' Offers Move when the source allows it and Link otherwise, for file drops only; anything else
    ''' shows the no-drop cursor.
    ''' </summary>
    Private Sub Form1_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            If (e.AllowedEffect And DragDropEffects.Move) = DragDropEffects.Move Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.Link
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

#End Region

#Region "Doing all stuff"

    ' GUI stuff
    Public Sub addMsg(ByVal s As String)
        ' The worker calls this, and the log box is changed on the form's thread alone.
        BeginInvoke(New Action(Of String)(AddressOf txtLog.AppendText), s & ControlChars.CrLf)
        Application.DoEvents()
    End Sub

    ' worker stuff

    Private dropped_files As String()

    ''' <summary>
    ''' Loops for the thread's whole life: each signalled drop runs one batch, then the loop waits
    ''' again. Only the Abort in Form1_Closing ends it.
    ''' </summary>
    Public Sub ThreadProc()
        While True
            ' wait a signal
            sync.WaitOne()
            ' start process
            start_process()
        End While
    End Sub

    Public Sub start_process()
        Try
            prepareNames()
            processAll(dropped_files, True)
        Catch ex As Exception
            ' The two known messages are only logged; any other failure shows a message box,
            ' except the abort raised when the form closes.
            Select Case ex.Message
                Case "ABORT"
                    addMsg(ex.Message)
                Case "INVALID FORMAT"
                    addMsg(ex.Message)
                Case Else
                    If Not TypeOf ex Is ThreadAbortException Then
                        MessageBox.Show(ex.ToString, "ERROR during Drag & Drop")
                    End If
            End Select
        Finally
            ' The Finally runs on success and failure alike, so the status is cleared and the
            ' count is logged for every batch.
            BeginInvoke(New MethodInvoker(Sub() StatusBarPanel1.Text = ""))
            addMsg("DONE! Total files processed: " & countProcessedFiles)
        End Try

        ' Drag-drop is registered on the form's thread, which is an STA thread.
        BeginInvoke(New MethodInvoker(Sub() Me.AllowDrop = True))
    End Sub


    ' iterative on all files

    Public Sub processAll(ByVal files As String(), ByVal forced As Boolean)
        Dim i As Integer

        ' Each dropped path is wrapped as a DirectoryInfo even when it names a file; process tells
        ' the two apart by the Directory attribute read from disk, not by the wrapper type.
        For i = 0 To files.Length - 1
            Dim this_file As FileSystemInfo
            this_file = New DirectoryInfo(files(i))
            process(this_file, 0)
        Next

    End Sub


    Public Sub process(ByVal path As FileSystemInfo, Optional ByVal level As Integer = 0)
        If (path.Attributes And FileAttributes.Directory) <> 0 Then
            ' if directory, then recursion
            For Each subpath As FileSystemInfo In CType(path, DirectoryInfo).GetFileSystemInfos
                process(subpath, 0)
            Next
        Else
            Dim name As String = path.Name.ToUpper
            ' Comparing upper-cased names makes the match case-insensitive: beach.JPG qualifies,
            ' while beach.resized.jpg and photo.jpeg do not.
            If name.EndsWith(".JPG") AndAlso Not name.EndsWith(".RESIZED.JPG") Then

                countProcessedFiles += 1
                ' Cuts the name off at the last separator. Example: C:\pics\beach.jpg gives
                ' C:\pics.
                Dim onlyDir As String = path.FullName.Substring(0, path.FullName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                BeginInvoke(New Action(Of String)(Sub(text) StatusBarPanel1.Text = text), "File#" & countProcessedFiles & _
                                       " " & path.Name & _
                                       " in " & onlyDir)

                Dim img As Image
                Try
                    ' A failure while loading, resizing or saving one file is logged, and the walk
                    ' moves on to the next file.
                    img = ImageUtil.resizeFit(Image.FromFile(path.FullName), currentTarget.Width, currentTarget.Height)
                    If Not Directory.Exists(onlyDir & ResizedFolderName) Then
                        Directory.CreateDirectory(onlyDir & ResizedFolderName)
                    End If
                    ' The folder just created and the save path both start with onlyDir and
                    ' ResizedFolderName, so the file lands in that folder.
                    ImageUtil.SaveJPGWithCompressionSetting(img, getSavePathname(onlyDir, path), currentTarget.SavedQuality)

                    img.Dispose()
                    img = Nothing
                Catch ex As Exception
                    addMsg("ERROR processing " & path.FullName & ": " & ex.ToString)
                End Try
            End If
        End If

    End Sub

#End Region


    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing


        ' The worker exists once the form has loaded.
        If Not threadWorker Is Nothing Then
            '... Still processing
            ' Drops stay off while a batch runs.
            If Not Me.AllowDrop AndAlso _
               MessageBox.Show("Still process. Exit?", "Exit?", MessageBoxButtons.YesNo) <> DialogResult.Yes Then
                e.Cancel = True
                Return
            End If
            ' The worker is a foreground thread that never exits by itself, so without this abort
            ' the process would stay alive after the form closes. The join waits for an aborted
            ' batch to end while the form still has the window that its last messages go to.
            threadWorker.Abort()
            threadWorker.Join()
        End If

    End Sub

    Private Sub languageComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles languageComboBox.SelectedIndexChanged
        Dim i As Integer
        For i = 0 To StringTable.Languages.Length - 1
            ' Finds the entry whose language name equals the chosen text and fills the labels from
            ' that entry.
            If StringTable.Languages(i)(StringTable.StringIDs.ID_Language) = languageComboBox.Text Then

                Dim texts As String() = StringTable.Languages(i)

                summaryLabel.Text = texts(StringTable.StringIDs.ID_Summary)
                step1Label.Text = texts(StringTable.StringIDs.ID_Step1)
                step2Label.Text = texts(StringTable.StringIDs.ID_Step2)
                step3Label.Text = texts(StringTable.StringIDs.ID_Step3)
                donateLinkLabel.Text = texts(StringTable.StringIDs.ID_Donate)
                ' Only the ID_DonateWord part of the ID_Donate text is clickable. Example: "donate"
                ' inside "Please donate to support Renterio." gives LinkArea(7, 6).
                donateLinkLabel.LinkArea = New LinkArea(texts(StringTable.StringIDs.ID_Donate).IndexOf(texts(StringTable.StringIDs.ID_DonateWord)), _
                                                        texts(StringTable.StringIDs.ID_DonateWord).Length)
            End If
        Next

        ' save settings to Registry
        Try
            ' Opens a fresh handle for each write and closes it right away; registry failures are
            ' swallowed, so the form keeps working without saved settings.
            Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Renterio\PhotoShareResizer")
            If regKey IsNot Nothing Then
                regKey.SetValue("Language", languageComboBox.Text)
                regKey.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub targetComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles targetComboBox.SelectedIndexChanged
        ' save settings to Registry
        Try
            Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Renterio\PhotoShareResizer")
            If regKey IsNot Nothing Then
                ' Saves the display text, which Form1_Load compares with each item's ToString.
                regKey.SetValue("Target", targetComboBox.Text)
                regKey.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub donateLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles donateLinkLabel.LinkClicked
        System.Diagnostics.Process.Start("http://vendor.example/PhotoShareResizer/#donate")
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        System.Diagnostics.Process.Start("http://vendor.example")
    End Sub

    'Webpage picture click
    Private Sub webPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles webPictureBox.Click, PictureBox1.Click
        Dim url As String
        ' Targets without a site hold Nothing as their URL, so a click on them does nothing.
        url = CType(targetComboBox.SelectedItem, Target).URL
        If Not url Is Nothing Then
            System.Diagnostics.Process.Start(url)
        End If
    End Sub

    Private Sub helpPictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles helpPictureBox.Click
        System.Diagnostics.Process.Start("http://vendor.example/PhotoShareResizer/#help")
    End Sub
End Class
