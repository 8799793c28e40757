Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

' Each test shows its own Form1, and WinForms wants one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test builds a real Form1 on the test thread and checks its controls, the per-user registry
''' key it writes, or the files a drop produces.
''' </summary>
Public Class Form1Tests
    ''' <summary>
    ''' Saved reads this per-user key and ClearSettings removes it, so a test that clears it first
    ''' sees the form's defaults.
    ''' </summary>
    Private Const KeyName As String = "SOFTWARE\Renterio\PhotoShareResizer"
    ''' <summary>
    ''' Every expected size below follows from this photo's 40x20 size and its 2:1 ratio.
    ''' </summary>
    Private Shared ReadOnly Photo As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "photo.jpg") ' 40x20 at 72 dpi

    ''' <summary>
    ''' Shows a Form1 as Main does and runs the test on it. Then ends its worker, which never ends
    ''' by itself, and closes the form, which asks no exit question once it holds no worker.
    ''' </summary>
    Private Shared Sub WithForm(ByVal test As Action(Of Form1))
        Dim form As New Form1()
        form.Show()
        Try
            test(form)
        Finally
            ' The worker lives in a private field, so it is reached by reflection. The name must
            ' match exactly or GetField returns Nothing.
            Dim field As FieldInfo = GetType(Form1).GetField("threadWorker", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim worker As Thread = CType(field.GetValue(form), Thread)
            ' Abort works only on .NET Framework. Join then waits until the thread has really
            ' stopped, so no worker outlives its form into the next test.
            worker.Abort()
            worker.Join()
            field.SetValue(form, Nothing)
            form.Close()
        End Try
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal form As Form1, ByVal name As String) As T
        ' The string indexer searches only the form's direct children by Name and yields Nothing
        ' on no match, so a misspelt name surfaces as a NullReferenceException.
        Return CType(form.Controls(name), T)
    End Function

    Private Shared Sub ClearSettings()
        ' Passing False makes a missing key a no-op, so this works on a fresh profile.
        Registry.CurrentUser.DeleteSubKeyTree(KeyName, False)
    End Sub

    Private Shared Function Saved(ByVal name As String) As Object
        ' OpenSubKey returns Nothing when the form wrote no key, and this call then throws rather
        ' than returning a default.
        Return Registry.CurrentUser.OpenSubKey(KeyName).GetValue(name)
    End Function

    <Fact>
    Public Sub Start_ShowsTheWindowWithItsListsAndSelectsTheFirstEntriesWhenNothingIsSaved()
        ClearSettings()
        WithForm(Sub(form)
                     Assert.Equal("Renterio Photo Share Resizer 1.00.00", form.Text)
                     Assert.NotNull(form.Icon)
                     Assert.NotNull(Find(Of PictureBox)(form, "webPictureBox").Image)
                     Assert.NotNull(Find(Of PictureBox)(form, "helpPictureBox").Image)
                     Dim targets As ComboBox = Find(Of ComboBox)(form, "targetComboBox")
                     Assert.Equal(9, targets.Items.Count)
                     Assert.Equal("ShutterFly.com (594x476)", targets.Text)
                     Assert.Equal("UXGA (1600x1200)", targets.Items(8).ToString())
                     Dim languages As ComboBox = Find(Of ComboBox)(form, "languageComboBox")
                     Assert.Equal(New Object() {"English", "中文(简)", "中文(繁)"}, languages.Items.Cast(Of Object)().ToArray())
                     Assert.Equal("English", languages.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Target_IsSavedAsItsDisplayTextAndSelectedAgainAtTheNextStart()
        ClearSettings()
        ' The registry is read only after the form has closed. The second form must then restore
        ' the value by its text.
        WithForm(Sub(form) Find(Of ComboBox)(form, "targetComboBox").SelectedIndex = 5)
        Assert.Equal("XGA (1024x768)", Saved("Target"))
        WithForm(Sub(form) Assert.Equal("XGA (1024x768)", Find(Of ComboBox)(form, "targetComboBox").Text))
    End Sub

    <Fact>
    Public Sub Language_ChangesTheTextsAndDonateLinkAndIsSelectedAgainAtTheNextStart()
        ClearSettings()
        WithForm(Sub(form)
                     Find(Of ComboBox)(form, "languageComboBox").SelectedIndex = 2
                     Assert.Equal("第一步. 選擇目標:", Find(Of Label)(form, "step1Label").Text)
                     Dim donate As LinkLabel = Find(Of LinkLabel)(form, "donateLinkLabel")
                     Assert.Equal("請樂捐支持Renterio.", donate.Text)
                     ' LinkArea(1, 2) makes only the two characters starting at index 1 clickable,
                     ' so the link area changes with the language.
                     Assert.Equal(New LinkArea(1, 2), donate.LinkArea)
                 End Sub)
        Assert.Equal("中文(繁)", Saved("Language"))
        WithForm(Sub(form)
                     Assert.Equal("中文(繁)", Find(Of ComboBox)(form, "languageComboBox").Text)
                     Assert.Equal("此軟片縮小相片以加快共享相片上傳速度.", Find(Of Label)(form, "summaryLabel").Text)
                 End Sub)
    End Sub

    ''' <summary>
    ''' Drops the folder on the form as a drop does (DragOver, then DragDrop), runs the form's
    ''' messages until the worker has ended the batch and drops are allowed again, and returns the
    ''' log. A control touched from the worker's thread throws, as drag-drop registration does on
    ''' Windows.
    ''' </summary>
    Private Shared Function DropFolder(ByVal form As Form1, ByVal folder As String) As String
        ' The drop carries one path in FileDrop format with effect None, so the Move check below
        ' shows the form set it.
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {folder}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        ' With this on, any control access from the worker thread throws InvalidOperationException
        ' even without a debugger.
        Control.CheckForIllegalCrossThreadCalls = True
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' OnDragOver and OnDragDrop are protected, hence reflection. Invoke dispatches virtually,
        ' so Form1's overrides run.
        GetType(Form).GetMethod("OnDragOver", flags).Invoke(form, New Object() {e})
        Assert.Equal(DragDropEffects.Move, e.Effect)
        GetType(Form).GetMethod("OnDragDrop", flags).Invoke(form, New Object() {e})
        Dim deadline As Date = Date.Now.AddSeconds(30)
        ' DoEvents runs work queued for the UI thread. After 30 seconds the loop gives up and
        ' returns the log as it stands, so a stuck batch fails the assertions instead of hanging.
        While Not form.AllowDrop AndAlso Date.Now < deadline
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return Find(Of TextBox)(form, "txtLog").Text
    End Function

    Private Shared Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    Private Shared Function SizeOf(ByVal file As String) As Size
        ' Disposing releases the file lock FromFile holds, which the later Directory.Delete needs.
        Using img As Image = Image.FromFile(file)
            Return img.Size
        End Using
    End Function

    <Fact>
    Public Sub Drop_ResizesThePhotosOfAFolderAndItsSubFoldersToTheSelectedTarget()
        Dim folder As String = NewFolder()
        File.Copy(Photo, Path.Combine(folder, "a.jpg"))
        ' The upper-case extension inside a subfolder checks that recursion reaches it and that
        ' extension matching ignores case.
        File.Copy(Photo, Path.Combine(Directory.CreateDirectory(Path.Combine(folder, "sub")).FullName, "b.JPG"))
        WithForm(Sub(form)
                     Find(Of ComboBox)(form, "targetComboBox").SelectedIndex = 3 ' VGA (640x480)
                     Assert.EndsWith("DONE! Total files processed: 2" & ControlChars.CrLf, DropFolder(form, folder))
                 End Sub)
        ' Fitting 40x20 into 640x480 takes min(640/40=16, 480/20=24)=16, giving 640x320. Output
        ' goes to a resized.dir beside each source and keeps the original extension.
        Assert.Equal(New Size(640, 320), SizeOf(Path.Combine(folder, "resized.dir", "a.resized.jpg")))
        Assert.Equal(New Size(640, 320), SizeOf(Path.Combine(folder, "sub", "resized.dir", "b.resized.JPG")))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub Drop_PassesOverResizedAndOtherFilesAndLogsABrokenPhotoAndGoesOn()
        Dim folder As String = NewFolder()
        File.Copy(Photo, Path.Combine(folder, "a.resized.jpg"))
        File.WriteAllText(Path.Combine(folder, "notes.txt"), "no photo")
        File.WriteAllText(Path.Combine(folder, "broken.jpg"), "no photo")
        File.Copy(Photo, Path.Combine(folder, "z.jpg"))
        Dim log As String = Nothing
        WithForm(Sub(form)
                     ' The first drop leaves z.resized.jpg in resized.dir. The second drop must
                     ' pass over it, so the folder still holds that one file.
                     DropFolder(form, folder)
                     log = DropFolder(form, folder) ' again, once the first batch is done
                 End Sub)
        Assert.Contains("ERROR processing " & Path.Combine(folder, "broken.jpg") & ": ", log)
        Assert.EndsWith("DONE! Total files processed: 2" & ControlChars.CrLf, log)
        Assert.Equal(New String() {"z.resized.jpg"}, Directory.GetFiles(Path.Combine(folder, "resized.dir")).Select(AddressOf Path.GetFileName).ToArray())
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub ResizeFit_FitsTheBoxKeepingProportionsAndEnlargesSmallerPhotos()
        Using img As Image = Image.FromFile(Photo)
            ' The scale is min(10/40=0.25, 10/20=0.5)=0.25, so 40x20 becomes 10x5.
            Assert.Equal(New Size(10, 5), ImageUtil.resizeFit(img, 10, 10).Size) ' wider than the box
            ' The scale is min(30/40=0.75, 5/20=0.25)=0.25, again 10x5, so here the height limit
            ' wins.
            Assert.Equal(New Size(10, 5), ImageUtil.resizeFit(img, 30, 5).Size) ' taller than the box
            ' The scale is min(594/40=14.85, 476/20=23.8)=14.85, giving 594x297, so a scale above
            ' 1 enlarges the photo.
            Assert.Equal(New Size(594, 297), ImageUtil.resizeFit(img, 594, 476).Size) ' smaller: enlarged
        End Using
    End Sub
End Class
