''' <summary>
''' A word-lookup form over several text data files. Typing in the combo box refills the list box
''' from the first line of mbrwlist.msd that contains the typed text after two spaces. Choosing a
''' list item, or pressing Enter on text that exactly matches a list entry, runs ShowEntry.
''' ShowEntry walks rootwords.msd and mobythe2.msd in step to find the word's block, keeps only the
''' block's words that are also lines of mobybuddy.msd, and writes them comma-joined into the rich
''' text box. Other handlers switch to, or start, a window titled for Mobysaurus when a button, F11
''' or a double-click on a word is used.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Reopened from the start for every candidate word in ShowEntry, so each membership test scans
    ''' mobybuddy.msd from its first line.
    ''' </summary>
    Public mobybuddy As System.IO.StreamReader

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Focus()
    End Sub
    Private Sub ListBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedValueChanged
        Dim selectedword As String

        selectedword = Trim(ListBox1.GetItemText(ListBox1.SelectedItem))
        If selectedword <> "" Then
            ' Setting the text raises TextChanged, which refills the list box from mbrwlist.msd
            ' before ShowEntry runs. The word is added to the combo history on every selection,
            ' repeats included.
            ComboBox1.Text = selectedword
            ComboBox1.Items.Add(selectedword)
            ShowEntry(ListBox1, e)
        End If
    End Sub
    Private Sub ShowEntry(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim newline As String
        Dim linecount, rwords As Integer
        Dim rootword, rootwordstr, addword As String
        Dim rwlookup As String
        Dim mobythe2, rw As System.IO.StreamReader
        Try
            ' Padding matches the layout of rootwords.msd lines, so "cackle" is looked up as "
            ' cackle ". A blank entry gives just two spaces and is rejected by the next check.
            rwlookup = Space(1) & Trim(ComboBox1.Text) & Space(1)

            If rwlookup = Space(2) Then
                Beep()
                Exit Sub
            End If

            mobythe2 = System.IO.File.OpenText("mobythe2.msd")  'open the mobythe2 file
            rw = System.IO.File.OpenText("rootwords.msd")

            RichTextBox1.Clear()

            newline = mobythe2.ReadLine 'read in the 1st line of text
            ' The first line must be this exact header. Otherwise the form closes, and Finally
            ' still closes both readers.
            If newline <> ">>><<<BEGINNING of Mobysaurus>>><<<" Then
                MsgBox("The dictionary file of Moby Thesaurus II could not be recognized!", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Error")
                MsgBox("Mobysaurus has experienced a critical error! Please reinstall the program.", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "Critical error")

                Me.Close()
                Exit Sub
            End If

            'load selected word and it's rootword(s)
            For rwords = 1 To 31304
                ' rootwords.msd and mobythe2.msd advance in step: each rw line pairs with one
                ' block in mobythe2, ended by a line starting with "<" (skipped below). At most
                ' 31304 root words are searched, fewer when rootwords.msd ends first.
                rootword = rw.ReadLine()
                If rootword Is Nothing Then Exit For
                If rootword = rwlookup Then
                    ' The line after the matching block start is skipped, and the line after that
                    ' becomes the start of the output line that words are appended to.
                    mobythe2.ReadLine()
                    rootwordstr = RTrim(mobythe2.ReadLine())
                    ' For these words the alternate sequence prints the block and then a second
                    ' block further on, whose heading line equals the padded lookup.
                    If rwlookup = " aboveboard " Or _
                    rwlookup = " cackle " Or _
                    rwlookup = " cold-blooded " Or _
                    rwlookup = " evil-minded " Or _
                    rwlookup = " first-rate " Or _
                    rwlookup = " heavy-handed " Or _
                    rwlookup = " hocus-pocus " Or _
                    rwlookup = " narrow-minded " Or _
                    rwlookup = " pell-mell " Or _
                    rwlookup = " point-blank " Or _
                    rwlookup = " ready-made " Or _
                    rwlookup = " thick-skinned " Or _
                    rwlookup = " topsy-turvy " Or _
                    rwlookup = " unheard-of " Or _
                    rwlookup = " coldhearted " Then GoTo altseq1 Else GoTo mainseq1
mainseq1:            'mainline sequence
                    ' Peek looks at the first character of the next line, so the block ends at a
                    ' line beginning with "<".
                    While mobythe2.Peek <> Asc("<")
                        addword = mobythe2.ReadLine
                        mobybuddy = System.IO.File.OpenText("mobybuddy.msd")
                        ' Each candidate is compared with up to 31304 lines of mobybuddy.msd. It
                        ' is appended once per equal line, so a heading "X" with candidates "a"
                        ' and "b", where only "b" is listed, gives "X,b".
                        For linecount = 1 To 31304
                            If addword = mobybuddy.ReadLine Then
                                rootwordstr = rootwordstr & "," & RTrim(addword)
                            End If
                        Next linecount
                        mobybuddy.Close()
                    End While
                    RichTextBox1.AppendText(rootwordstr & vbCrLf & vbCrLf)
                    ' Putting the caret near the start and scrolling to it shows the top of the
                    ' output.
                    RichTextBox1.Select(1, 0)
                    RichTextBox1.ScrollToCaret()
                    Exit Sub
altseq1:             'alternate sequence
                    While mobythe2.Peek() <> Asc("<")
                        addword = mobythe2.ReadLine
                        mobybuddy = System.IO.File.OpenText("mobybuddy.msd")
                        For linecount = 1 To 31304
                            If addword = mobybuddy.ReadLine Then
                                rootwordstr = rootwordstr & "," & RTrim(addword)
                            End If
                        Next linecount
                        mobybuddy.Close()
                    End While
                    RichTextBox1.AppendText(rootwordstr & vbCrLf & vbCrLf)
                    ' Lines are read in pairs: one is compared and the next is discarded, until a
                    ' compared line equals the padded lookup. The block after that line is the
                    ' second one shown.
                    While mobythe2.ReadLine() <> rwlookup
                        mobythe2.ReadLine()
                    End While
                    ' Cleared so that the second block builds from nothing. Nothing & ",x" gives
                    ' ",x", and the prefix in the final append turns it into " cackle,x" (only
                    ' trailing spaces are trimmed).
                    rootwordstr = Nothing
                    While mobythe2.Peek <> Asc("<")
                        addword = mobythe2.ReadLine
                        mobybuddy = System.IO.File.OpenText("mobybuddy.msd")
                        For linecount = 1 To 31304
                            If addword = mobybuddy.ReadLine Then
                                rootwordstr = rootwordstr & "," & RTrim(addword)
                            End If
                        Next linecount
                        mobybuddy.Close()
                    End While
                    RichTextBox1.AppendText(RTrim(rwlookup) & rootwordstr & vbCrLf & vbCrLf)
                    RichTextBox1.Select(1, 0)
                    RichTextBox1.ScrollToCaret()
                    Exit Sub
                End If

                'position
                While mobythe2.Peek <> Asc("<")
                    mobythe2.ReadLine()
                End While

                mobythe2.ReadLine()
                rootwordstr = Nothing
                'repeat loop ignoring page marker <<<<<<<...
            Next rwords

        Catch
            ' Any read or file-open failure silently ends the lookup with whatever has already
            ' been shown.
            Exit Sub
        Finally
            ' Closes the two files on every way out, the early exits and failures included.
            If Not rw Is Nothing Then rw.Close()
            If Not mobythe2 Is Nothing Then mobythe2.Close()
        End Try

    End Sub
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        Try
            Dim tword As String
            Dim token As String
            Dim synword As String
            Dim lines As Integer
            Dim synlinecount As Integer
            'First remove all contents from listbox
            ListBox1.Items.Clear()
            Dim mbrwlist As System.IO.StreamReader
            mbrwlist = System.IO.File.OpenText("mbrwlist.msd")       'open the mbrwlist file
            'extract the token word
            token = Space(2) & Trim(LCase(ComboBox1.Text))   'Make match case-insensitive
            For lines = 1 To 31304
                tword = mbrwlist.ReadLine()
                ' Only the first matching line within the first 31304 lines is used.
                If InStr(LCase(tword), token) > 0 Then   'if the token is present in the line
                    'then...populate listbox
                    'input the root word to begin with
                    ListBox1.Items.Add(Trim(tword))
                    ' The next 99 lines are taken whether or not they belong to this entry.
                    ' Comparing with Nothing treats it as an empty string, so blank lines are
                    ' skipped.
                    For synlinecount = 1 To 99  'populate listbox with up to maximum of 99 synonyms
                        synword = Trim(mbrwlist.ReadLine())
                        If synword <> Nothing Then
                            ListBox1.Items.Add(synword)
                        End If
                    Next
                    mbrwlist.Close()
                    Exit Sub
                End If
            Next lines
            mbrwlist.Close()
        Catch
            Exit Sub
        End Try
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            ' If <ENTER> key is pressed:
            If ListBox1.FindStringExact(Trim(ComboBox1.Text)) >= 0 Then
                e.Handled = True
                ComboBox1.Items.Add(Trim(ComboBox1.Text))
                ShowEntry(ComboBox1, e)
            Else : Beep() : e.Handled = True : Exit Sub
            End If
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            ' Clearing the text raises TextChanged, which empties and refills the list box.
            ComboBox1.Text = ""
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim errmess As Exception
        Try
            ' The form is minimized, then an existing window with this title is brought forward.
            ' If none is found, the exception falls through to starting the program.
            Me.WindowState = FormWindowState.Minimized
            AppActivate("Mobysaurus V2.1 - Moby Thesaurus II & Roget's Thesaurus")
            Exit Sub
        Catch errmess
        End Try
        Try
            ' Shell fails when the executable is not found in the current directory or on the
            ' search path, which shows the message.
            Shell("mobysaurus.exe", AppWinStyle.NormalFocus)
        Catch errmess
            MsgBox("Mobysaurus not found  ", MsgBoxStyle.Information, "Component missing")
            Exit Sub
        End Try
    End Sub


    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim errmess As Exception
        Try
            ' When this form closes, the window with this title is brought forward if it exists.
            ' If not, the failure is ignored.
            AppActivate("Mobysaurus V2.1 - Moby Thesaurus II & Roget's Thesaurus")
        Catch errmess
            Exit Sub
        End Try
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F11 Then
            ' The same F11 shortcut is wired to the form, the combo box and the rich text box so
            ' that it reaches Button2_Click from each of them.
            Call Button2_Click(RichTextBox1, e)
        End If
    End Sub

    Private Sub ComboBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        If e.KeyCode = Keys.F11 Then
            Call Button2_Click(RichTextBox1, e)
        End If
    End Sub

    Private Sub RichTextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox1.KeyDown
        If e.KeyCode = Keys.F11 Then
            Call Button2_Click(RichTextBox1, e)
        End If
    End Sub

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Undoes the minimizing done by Button2_Click whenever the form is activated again.
        Me.WindowState = FormWindowState.Normal
        ComboBox1.Focus()
    End Sub
    Private Sub RichTextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseDown
        Dim errmess As Exception
        Dim processid As Integer
        ' Only a left double-click on a non-blank selection with no comma, period or semicolon
        ' counts as a single word. The trimmed word is copied to the clipboard, and True keeps it
        ' there after this program exits.
        If e.Button = MouseButtons.Left And e.Clicks = 2 And Trim(RichTextBox1.SelectedText) <> "" And InStr(RichTextBox1.SelectedText, ",") <= 0 And InStr(RichTextBox1.SelectedText, ".") <= 0 And InStr(RichTextBox1.SelectedText, ";") <= 0 Then
            Clipboard.SetDataObject(Trim(RichTextBox1.SelectedText), True)
            Try
                AppActivate("Mobysaurus V2.1 - Moby Thesaurus II & Roget's Thesaurus")
                Exit Sub
            Catch errmess
            End Try
            Try
                ' Shell returns the new process id, which is then used to activate that process's
                ' window.
                processid = Shell("mobysaurus.exe", AppWinStyle.NormalFocus)
                AppActivate(processid)
            Catch errmess
                MsgBox("Mobysaurus not found  ", MsgBoxStyle.Information, "Component missing")
                Exit Sub
            End Try
        End If
    End Sub

End Class
