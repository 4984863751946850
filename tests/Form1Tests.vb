' One test a job of the form, on the word lists that ship in src/, raising the form's handlers
' through the controls' own On... methods, as the program's events do.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' The folder holding the test assembly. The constructor and Dispose both make it the current
    ''' folder, so the relative names "rootwords.msd" and "mobythe2.msd" in AssertWordListsClosed
    ''' resolve there.
    ''' </summary>
    Private ReadOnly home As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly form As Form1

    Public Sub New()
        ' This is set before the form is built, because the current folder is shared by the whole
        ' process and an earlier test may have left it pointing at a temporary folder.
        Directory.SetCurrentDirectory(home)
        form = New Form1()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' EmptyFolder and MainProgramFolder leave the current folder in a temporary folder.
        ' Without this reset, the next test would not find the word lists.
        Directory.SetCurrentDirectory(home)
    End Sub

    Private Shared Sub Raise(target As Control, method As String, args As EventArgs)
        ' NonPublic Or Instance reaches the protected On... methods. Invoke passes args as their
        ' only parameter, and any exception from a handler arrives wrapped in a
        ' TargetInvocationException.
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {args})
    End Sub

    Private Sub PressEnter()
        ' ChrW(Keys.Return) is character 13, the carriage return that a KeyPress reports for the
        ' Enter key.
        Raise(form.ComboBox1, "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Return)))
    End Sub

    Private Sub Look(word As String)
        form.ComboBox1.Text = word
        PressEnter()
    End Sub

    ' A new empty folder, made the current one.
    Private Shared Function EmptyFolder() As String
        ' GetRandomFileName gives a fresh name, so each call yields a new empty folder. The
        ' folders are never deleted.
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Directory.SetCurrentDirectory(folder)
        Return folder
    End Function

    ' A current folder holding a "mobysaurus.exe" that writes its process id to "started" and
    ' waits, in place of the main program.
    Private Shared Function MainProgramFolder() As String
        Dim folder As String = EmptyFolder()
        ' The id goes to started.tmp and is then renamed, so "started" appears only once it is
        ' complete. Because exec keeps the shell's process id, the id that was written belongs to
        ' the sleep that must be killed.
        File.WriteAllText(Path.Combine(folder, "mobysaurus.exe"), "#!/bin/sh" & vbLf & "echo $$ > started.tmp && mv started.tmp started" & vbLf & "exec sleep 30" & vbLf)
        ' WaitForExit makes sure the file is executable before any test starts it.
        Process.Start("chmod", "+x " & Path.Combine(folder, "mobysaurus.exe")).WaitForExit()
        Return folder
    End Function

    ' Waits for the main program's stand-in to start, ends it and says whether it started.
    Private Shared Function MainProgramStarted(folder As String) As Boolean
        Dim started As String = Path.Combine(folder, "started")
        ' 50 tries of 100 ms each wait about 5 seconds.
        For tries As Integer = 1 To 50
            If File.Exists(started) Then
                ' Killing the process keeps the 30-second sleep from outliving the test.
                Process.GetProcessById(CInt(File.ReadAllText(started))).Kill()
                Return True
            End If
            Thread.Sleep(100)
        Next
        Return False
    End Function

    ' A word list still open for reading can't be opened unshared.
    Private Shared Sub AssertWordListsClosed()
        For Each list As String In {"rootwords.msd", "mobythe2.msd"}
            ' An open with FileShare.None throws an IOException while any handle to the file is
            ' still open.
            File.Open(list, FileMode.Open, FileAccess.Read, FileShare.None).Close()
        Next
    End Sub

    <Fact>
    Public Sub StartPutsTheCursorInTheWordBox()
        form.Show()
        Assert.Same(form.ComboBox1, form.ActiveControl)
    End Sub

    <Fact>
    Public Sub TypingListsFromTheFirstMatchingRootWordAndEscEmptiesTheBox()
        form.ComboBox1.Text = "CH"
        ' Setting Text alone, with no Enter, fills the list: "CH" gives 19 words, from "chatter"
        ' at index 0 to "whoop" at 18.
        Assert.Equal(19, form.ListBox1.Items.Count)
        Assert.Equal("chatter", form.ListBox1.Items(0))
        Assert.Equal("whoop", form.ListBox1.Items(18))
        Raise(form.ComboBox1, "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Escape)))
        Assert.Equal("", form.ComboBox1.Text)
    End Sub

    <Fact>
    Public Sub EnterShowsTheRootWordSynonymsOfAListedWordOnly()
        Look("chuckle")
        Assert.Equal("chuckle,chortle,giggle,laugh,snicker", form.RichTextBox1.Lines(0))
        Assert.Contains("chuckle", form.ComboBox1.Items.Cast(Of String)())
        AssertWordListsClosed()
        ' "chuck" is not a listed word, so Enter leaves both the shown entry and the single
        ' remembered word as they were.
        Look("chuck")
        Assert.Equal("chuckle,chortle,giggle,laugh,snicker", form.RichTextBox1.Lines(0))
        Assert.Equal(1, form.ComboBox1.Items.Count)
    End Sub

    <Fact>
    Public Sub ClickingAListedWordLooksItUp()
        form.ComboBox1.Text = "g"
        ' Selecting index 1 of the "g" list puts "glad" in the box, and the list is rebuilt with
        ' "glad" first.
        form.ListBox1.SelectedIndex = 1
        Assert.Equal("glad", form.ComboBox1.Text)
        Assert.Equal("glad", form.ListBox1.Items(0))
        Assert.Equal("glad,cheerful,happy", form.RichTextBox1.Lines(0))
    End Sub

    <Fact>
    Public Sub AWordWithTwoEntriesShowsBoth()
        Look("cackle")
        ' Two entries are separated by a blank line, and the second one starts with a space.
        Assert.Equal({"cackle,chortle,chuckle,giggle,laugh,titter", "", " cackle,chatter", "", ""}, form.RichTextBox1.Lines)
        AssertWordListsClosed()
    End Sub

    <Fact>
    Public Sub AMissingWordListEndsTheLookupWithNoMessage()
        form.ComboBox1.Text = "joy"
        form.RichTextBox1.Text = "before"
        ' The text is set while the lists are still found. Only the Enter press runs in the folder
        ' without them.
        EmptyFolder()
        PressEnter()
        Assert.Equal("before", form.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub AWordInOtherCapitalsFindsNoEntryAndTheLookupEnds()
        form.ComboBox1.Text = "LAUGH"
        form.RichTextBox1.Text = "before"
        ' The press runs on a background thread with a timed Join, so a lookup that never ends
        ' fails the test instead of hanging it.
        Dim lookup As New Thread(AddressOf PressEnter)
        lookup.IsBackground = True
        lookup.Start()
        Assert.True(lookup.Join(5000), "the lookup did not end")
        Assert.Equal("", form.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub TheButtonAndF11MinimizeAndStartTheMainProgram()
        Dim folder As String = MainProgramFolder()
        Raise(form.Button2, "OnClick", EventArgs.Empty)
        Assert.Equal(FormWindowState.Minimized, form.WindowState)
        Assert.True(MainProgramStarted(folder))
        ' Deleting the marker makes the second wait look for a new start, not the first one.
        File.Delete(Path.Combine(folder, "started"))
        ' Restoring the window here means the second Minimized check really tests F11.
        form.WindowState = FormWindowState.Normal
        Raise(form.RichTextBox1, "OnKeyDown", New KeyEventArgs(Keys.F11))
        Assert.Equal(FormWindowState.Minimized, form.WindowState)
        Assert.True(MainProgramStarted(folder))
    End Sub

    <Fact>
    Public Sub DoubleClickingAWordCopiesItAndStartsTheMainProgram()
        form.Show()
        Look("hoot")
        Dim folder As String = MainProgramFolder()
        ' A left button with a click count of 2 makes this mouse-down a double click.
        Raise(form.RichTextBox1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Assert.True(MainProgramStarted(folder))
        ' Mono's double-click selection takes the line's carriage return along with the word.
        Assert.StartsWith("hoot", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub ActivatingRestoresTheWindowAndClosingEndsIt()
        form.WindowState = FormWindowState.Minimized
        Raise(form, "OnActivated", EventArgs.Empty)
        Assert.Equal(FormWindowState.Normal, form.WindowState)
        form.Show()
        form.Close()
        ' Closing a form that has been shown disposes it.
        Assert.True(form.IsDisposed)
    End Sub
End Class
