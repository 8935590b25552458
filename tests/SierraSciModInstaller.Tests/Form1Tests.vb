''' <summary>
''' Drives the installer form through its real controls, one fresh test instance per fact, each with
''' a visible form and a random folder under the home folder that holds a "game" source folder.
''' Dispose closes the form and deletes that folder. Tests set the text boxes and press buttons
''' through Press, which clicks a button while a timer hands each dialog that opens to the next
''' step, Answer or ChooseParent, and gathers the message-box texts. The extract facts first write
''' the "data" zip beside the executable with WriteData, then call StartExtract to place
''' resource.map and fill both paths.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New SierraSciModInstaller.Form1()
    ' Under the home folder: Mono's folder browser opens only at folders beneath it.
    Private ReadOnly temp As String = Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), Path.GetRandomFileName())).FullName
    Private ReadOnly source As String = Directory.CreateDirectory(Path.Combine(temp, "game")).FullName
    ''' <summary>
    ''' Never created here, so each test decides whether the install folder already exists.
    ''' </summary>
    Private ReadOnly destination As String = Path.Combine(temp, "QFG1Deluxe")
    ''' <summary>
    ''' Exact text of the confirmation box shown when the destination exists, compared against what
    ''' Press returns.
    ''' </summary>
    Private Const Overwrite As String = "Directory already exist. Do you want to continue?"

    Public Sub New()
        ' Showing the form makes its controls visible, which Focus needs before it can move focus
        ' and raise focus events.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' Recursive delete removes source and destination together; the "data" archive beside the
        ' executable lies outside this folder and is left in place.
        Directory.Delete(temp, True)
    End Sub

    <Fact>
    Public Sub NewFormShowsDefaultDestinationAndDisclaimer()
        Assert.Equal(Path.Combine("C:\Games", "QFG1Deluxe"), form.txtDestinationFolder.Text)
        Assert.False(form.btnExtract.Enabled)
        Assert.Contains("resource.map", form.txtDisclaimer.Text)
    End Sub

    <Fact>
    Public Sub SourceFolderEnablesExtract()
        form.txtSourceFolder.Text = temp
        Assert.True(form.btnExtract.Enabled)
        ' Clearing the path must disable the button again, not just leave it as it was.
        form.txtSourceFolder.Text = ""
        Assert.False(form.btnExtract.Enabled)
    End Sub

    <Fact>
    Public Sub BrowseSourceOpensAtTypedFolder()
        form.txtSourceFolder.Text = source
        ' The browser opens at temp\game, so moving up one node yields temp, which proves it
        ' opened at the typed folder.
        Press(form.btnBrowseSource, ChooseParent)
        Assert.Equal(temp, form.txtSourceFolder.Text)
    End Sub

    <Fact>
    Public Sub BrowseDestinationOpensAtParentAndAppendsInstallFolder()
        Dim root = Directory.CreateDirectory(Path.Combine(temp, "games")).FullName
        form.txtDestinationFolder.Text = Path.Combine(root, "QFG1Deluxe")
        ' The browser opens at root, the typed path's parent; choosing its parent selects temp,
        ' and the form then appends the install folder name.
        Press(form.btnBrowseDestination, ChooseParent)
        Assert.Equal(Path.Combine(temp, "QFG1Deluxe"), form.txtDestinationFolder.Text)
    End Sub

    <Fact>
    Public Sub TypedDestinationGetsInstallFolderOnLostFocus()
        form.txtDestinationFolder.Focus()
        form.txtDestinationFolder.Text = temp
        form.txtSourceFolder.Focus()
        Assert.Equal(Path.Combine(temp, "QFG1Deluxe"), form.txtDestinationFolder.Text)
        form.txtDestinationFolder.Focus()
        ' A lowercase name still counts as already ending in the install folder, so no second
        ' folder is appended.
        form.txtDestinationFolder.Text = Path.Combine(temp, "qfg1deluxe")
        form.txtSourceFolder.Focus()
        Assert.Equal(Path.Combine(temp, "qfg1deluxe"), form.txtDestinationFolder.Text)
        form.txtDestinationFolder.Focus()
        form.txtDestinationFolder.Text = ""
        form.txtSourceFolder.Focus()
        ' An empty path becomes the bare install folder name.
        Assert.Equal("QFG1Deluxe", form.txtDestinationFolder.Text)
    End Sub

    <Fact>
    Public Sub ExtractNeedsResourceMap()
        form.txtSourceFolder.Text = source
        form.txtDestinationFolder.Text = destination
        ' The source folder holds no resource.map, so the check fails before anything is written.
        Assert.Equal({"Resource.map not found in folder, or the md5 hash does not match known values."}, Press(form.btnExtract, Answer("OK")))
        Assert.False(Directory.Exists(destination))
    End Sub

    <Fact>
    Public Sub ExtractWritesEveryEntryIntoNewFolder()
        ' Name and text pairs give three entries: one nested under "sub" and one with no bytes.
        WriteData("readme.txt", "mod", "sub/patch.000", "patch", "empty.dat", "")
        StartExtract()
        Assert.Equal({"Game extracted successfully."}, Press(form.btnExtract, Answer("OK")))
        Assert.Equal("mod", File.ReadAllText(Path.Combine(destination, "readme.txt")))
        Assert.Equal("patch", File.ReadAllText(Path.Combine(destination, "sub", "patch.000")))
        Assert.Equal(0, New FileInfo(Path.Combine(destination, "empty.dat")).Length)
    End Sub

    <Fact>
    Public Sub ExtractAsksBeforeWritingIntoExistingFolder()
        WriteData("readme.txt", "mod")
        StartExtract()
        Directory.CreateDirectory(destination)
        File.WriteAllText(Path.Combine(destination, "readme.txt"), "old")
        File.WriteAllText(Path.Combine(destination, "save.dat"), "save")
        ' "No" ends the run after one box and leaves the existing file untouched.
        Assert.Equal({Overwrite}, Press(form.btnExtract, Answer("No")))
        Assert.Equal("old", File.ReadAllText(Path.Combine(destination, "readme.txt")))
        Assert.Equal({Overwrite, "Game extracted successfully."}, Press(form.btnExtract, Answer("Yes"), Answer("OK")))
        Assert.Equal("mod", File.ReadAllText(Path.Combine(destination, "readme.txt")))
        ' A file absent from the archive survives, so extraction adds and replaces files but does
        ' not clear the folder.
        Assert.Equal("save", File.ReadAllText(Path.Combine(destination, "save.dat")))
    End Sub

    <Fact>
    Public Sub ExtractSkipsEntryThatCannotBeWritten()
        WriteData("blocked.txt", "blocked", "readme.txt", "mod")
        StartExtract()
        ' A folder in the entry's place makes writing it fail, yet the next entry is still
        ' written.
        Directory.CreateDirectory(Path.Combine(destination, "blocked.txt"))
        Assert.Equal({Overwrite, "There were errors extracting the game."}, Press(form.btnExtract, Answer("Yes"), Answer("OK")))
        Assert.Equal("mod", File.ReadAllText(Path.Combine(destination, "readme.txt")))
        ' With the archive gone, extraction still asks first and then reports the error box.
        File.Delete(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "data"))
        Assert.Equal({Overwrite, "There were errors extracting the game."}, Press(form.btnExtract, Answer("Yes"), Answer("OK")))
    End Sub

    Private Sub StartExtract()
        File.WriteAllText(Path.Combine(source, "resource.map"), "map")
        form.txtSourceFolder.Text = source
        form.txtDestinationFolder.Text = destination
    End Sub

    ''' <summary>
    ''' Writes the "data" archive beside the executable, from pairs of entry name and text.
    ''' </summary>
    Private Shared Sub WriteData(ParamArray entries() As String)
        Using zip As New ZipOutputStream(File.Create(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "data")))
            ' Steps by two over name and text pairs; an odd count makes entries(i + 1) go out of
            ' range.
            For i = 0 To entries.Length - 1 Step 2
                Dim bytes = Text.Encoding.ASCII.GetBytes(entries(i + 1))
                zip.PutNextEntry(New ZipEntry(entries(i)))
                zip.Write(bytes, 0, bytes.Length)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Presses the button while a timer hands each dialog that it opens to the next of the steps.
    ''' Returns the texts of the message boxes shown.
    ''' </summary>
    Private Function Press(button As Button, ParamArray steps() As Action(Of Form)) As List(Of String)
        Dim shown As New List(Of Form)
        Dim texts As New List(Of String)
        ' Its ticks run on the UI thread while the modal dialog's message loop runs, so they can
        ' reach dialogs that block the click.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog In Application.OpenForms.Cast(Of Form).ToList()
                        ' Skips the main form, hidden forms and dialogs already handled, so
                        ' repeated ticks give each dialog exactly one step.
                        If dialog IsNot form AndAlso dialog.Visible AndAlso Not shown.Contains(dialog) Then
                            shown.Add(dialog)
                            ' Mono's message box keeps its text in a private field.
                            Dim text = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                            ' The folder browser has no such field, so only message boxes add
                            ' text.
                            If text IsNot Nothing Then texts.Add(CStr(text.GetValue(dialog)))
                            ' The step is chosen by dialog count, so a dialog beyond the given
                            ' steps throws out of range.
                            steps(shown.Count - 1)(dialog)
                        End If
                    Next
                End Sub
            timer.Start()
            ' Returns only once the click handler ends, after the steps have closed every modal
            ' dialog.
            button.PerformClick()
        End Using
        ' Fails when fewer dialogs opened than steps were given.
        Assert.Equal(steps.Length, shown.Count)
        Return texts
    End Function

    Private Shared Function Answer(text As String) As Action(Of Form)
        ' Removes "&" mnemonic markers before matching; Single throws when no button, or more than
        ' one, has that text.
        Return Sub(dialog) dialog.Controls.OfType(Of Button).Single(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Function

    Private Shared ReadOnly ChooseParent As Action(Of Form) =
        Sub(dialog)
            Dim tree = dialog.Controls.OfType(Of TreeView).Single()
            ' Moves the selection from the node the browser opened at up to its parent.
            tree.SelectedNode = tree.SelectedNode.Parent
            Answer("OK")(dialog)
        End Sub
End Class
