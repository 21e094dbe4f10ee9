Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports WindowsApplication1
Imports Xunit

''' <summary>
''' Drives the program's form under Xvfb, with stubs/ on PATH and LD_LIBRARY_PATH as the README
''' says, and answers its dialogs.
''' </summary>
Public Class EZmkvDTStoAC3Tests
    Implements IDisposable

    ''' <summary>
    ''' The folder named stubs is found by climbing four levels from the test binary's folder, so it
    ''' depends on the build output staying that deep below it.
    ''' </summary>
    Private Shared ReadOnly Stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"))
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own random temporary folder,
    ''' which Dispose deletes.
    ''' </summary>
    Private ReadOnly Work As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    ''' <summary>
    ''' Start sets this, and it stays Nothing in tests that never call Start.
    ''' </summary>
    Private Window As EZmkvDTStoAC3

    ''' <summary>
    ''' Shows the form as the program does, in a folder whose properties.txt holds these lines.
    ''' </summary>
    Private Sub Start(ParamArray lines As String())
        ' properties.txt is written with a relative path, so the working directory is moved to
        ' Work before the write and before the form is built.
        Environment.CurrentDirectory = Work
        ' With no lines, no file is written, and the form starts with no saved settings.
        If lines.Length > 0 Then File.WriteAllLines("properties.txt", lines)
        Window = New EZmkvDTStoAC3()
        Window.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The null check covers tests that never call Start and run the program as its own process
        ' instead.
        Window?.Dispose()
        ' The working directory leaves Work before Work is deleted with everything the test wrote.
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Work, True)
    End Sub

    ''' <summary>
    ''' A new folder under Work holding an empty file of each name.
    ''' </summary>
    Private Function Folder(name As String, ParamArray files As String()) As String
        ' The files stay empty, because the listing tests only look at their names and extensions.
        Dim made = Directory.CreateDirectory(Path.Combine(Work, name)).FullName
        For Each file In files
            IO.File.WriteAllText(Path.Combine(made, file), "")
        Next
        Return made
    End Function

    ''' <summary>
    ''' Writes a one-second film with a video, an audio (DTS or MP2) and a subtitle track.
    ''' </summary>
    Private Sub Mkv(file As String, dts As Boolean)
        Dim subs = Path.Combine(Work, "subs.srt")
        IO.File.WriteAllText(subs, "1" & vbLf & "00:00:00,000 --> 00:00:00,900" & vbLf & "Hello" & vbLf)
        ' The lavfi test pattern (64x48) and a 48 kHz sine each last one second. The three inputs
        ' are mapped in order, so the tracks are video, audio and subtitle. The dca encoder is
        ' experimental, so it needs -strict -2, and here it gets two channels.
        Run("ffmpeg", "-nostdin -loglevel error -y -f lavfi -i testsrc=d=1:s=64x48 -f lavfi -i sine=d=1:r=48000 -i """ & subs &
            """ -map 0 -map 1 -map 2 -c:v mpeg4 -c:s srt " & If(dts, "-c:a dca -strict -2 -ac 2", "-c:a mp2") & " """ & file & """")
    End Sub

    Private Shared Function Run(program As String, arguments As String) As String
        ' Only standard output is redirected. It is read to the end before WaitForExit, so a full
        ' pipe cannot stall the child.
        Using started = Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = started.StandardOutput.ReadToEnd()
            started.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>
    ''' The codec IDs of a film's tracks, in track order.
    ''' </summary>
    Private Shared Function Codecs(file As String) As String
        ' mkvmerge -J prints JSON, and the pattern takes each codec_id value in the order it
        ' appears. For example, a film with MPEG-4 video, DTS and AC3 tracks gives
        ' "V_MPEG4/ISO/ASP A_DTS A_AC3".
        Dim found = Regex.Matches(Run("mkvmerge", "-J """ & file & """"), """codec_id"": ""([^""]+)""")
        Return String.Join(" ", found.Cast(Of Match)().Select(Function(m) m.Groups(1).Value))
    End Function

    Private Function Items() As String()
        Return Window.ListBox1.Items.Cast(Of String)().ToArray()
    End Function

    ''' <summary>
    ''' Clicks the button and answers each dialog that it opens, choosing a folder in a folder
    ''' dialog first when one is given. Returns the dialogs' texts.
    ''' </summary>
    Private Function Click(button As Button, answer As DialogResult, Optional chosen As String = Nothing) As List(Of String)
        ' The texts are collected in the order the dialogs are found, so the tests can compare the
        ' whole sequence.
        Dim texts As New List(Of String)
        ' Mono keeps a folder dialog's form, and its last result, from one showing to the next.
        Dim answered As New List(Of Form)
        ' A Windows Forms timer ticks on the UI thread. It keeps firing while a modal dialog pumps
        ' messages inside PerformClick, so it can answer dialogs that the click opens.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    ' ToList takes a snapshot of OpenForms before the loop closes any of the
                    ' forms.
                    For Each dialog In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal AndAlso Not answered.Contains(f)).ToList()
                        ' Mono's message box keeps its text in this field.
                        Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        ' Without that field, as with a folder dialog, the form's own title is
                        ' recorded.
                        texts.Add(If(message Is Nothing, dialog.Text, CStr(message.GetValue(dialog))))
                        ' The path is set before the dialog closes, so the form can read it on OK.
                        ' The Cancel cases check that the form then ignores it.
                        If chosen IsNot Nothing Then Window.FolderBrowserDialog1.SelectedPath = chosen
                        answered.Add(dialog)
                        ' Setting DialogResult on a modal form closes it, and ShowDialog returns
                        ' that value.
                        dialog.DialogResult = answer
                    Next
                End Sub
            timer.Start()
            ' PerformClick returns only after the handler and all of its dialogs have finished.
            ' Only then is the timer disposed.
            button.PerformClick()
        End Using
        Return texts
    End Function

    <Fact>
    Public Sub ProgramStartsItsFormWhichCleansTheToolFolders()
        Dim tools = Folder("tools", "input.dts", "output.ac3")
        ' All three tool lines name the same folder, which holds two leftover files the program is
        ' expected to remove at startup.
        File.WriteAllLines(Path.Combine(Work, "properties.txt"), {tools, tools, tools, Work, Work})
        Dim program = GetType(EZmkvDTStoAC3).Assembly.Location
        Using started = Process.Start(New ProcessStartInfo("mono", """" & program & """") With {.WorkingDirectory = Work, .UseShellExecute = False})
            Dim deadline = DateTime.Now.AddSeconds(60)
            ' The loop polls until the folder is empty, the program exits, or 60 seconds pass. The
            ' form stays open on success, so it is killed below.
            While Directory.GetFiles(tools).Length > 0 AndAlso Not started.HasExited AndAlso DateTime.Now < deadline
                Threading.Thread.Sleep(100)
            End While
            If Not started.HasExited Then started.Kill()
        End Using
        Assert.Empty(Directory.GetFiles(tools))
    End Sub

    <Fact>
    Public Sub StartRestoresTheSavedSettings()
        Dim source = Folder("films", "a.mkv", "b.mkv", "notes.txt")
        ' The five lines are the mkvtoolnix, eac3to and delaycut folders, the source folder and
        ' the conversion folder, matching the boxes read on the next line.
        Dim saved = {Stubs & "/mkvtoolnix", Stubs & "/eac3to", Stubs & "/delaycut", source, Work & "/out"}
        Start(saved)
        Assert.Equal(saved, {Window.TextBox1.Text, Window.TextBox2.Text, Window.TextBox4.Text, Window.Label1.Text, Window.TextBox3.Text})
        ' Only .mkv files are listed, without their folder. Both sides are sorted because
        ' directory order is not fixed.
        Assert.Equal({"a.mkv", "b.mkv"}, Items().OrderBy(Function(name) name))
        Window.Dispose()

        ' A blank source folder line loads no list.
        Start(saved(0), saved(1), saved(2), "", saved(4))
        Assert.Empty(Items())
        Assert.Equal(saved(4), Window.TextBox3.Text)
        Window.Dispose()

        ' A saved folder that ends in a separator, as a drive root does, lists whole names.
        Start(saved(0), saved(1), saved(2), source & "/", saved(4))
        ' A trailing separator still has to yield bare names, with no leading separator.
        Assert.Equal({"a.mkv", "b.mkv"}, Items().OrderBy(Function(name) name))
    End Sub

    <Fact>
    Public Sub LoadDirListsTheChosenFoldersFilmsAndCancelKeepsTheList()
        ' An existing list is loaded first, so that Cancel can be shown to keep it.
        Start(Work, Work, Work, Folder("old", "old.mkv"), "")
        Dim chosen = Folder("new", "c.mkv", "d.mkv", "e.txt")
        Click(Window.Load, DialogResult.Cancel, chosen)
        Assert.Equal({"old.mkv"}, Items())

        Click(Window.Load, DialogResult.OK, chosen)
        Assert.Equal(chosen, Window.Label1.Text)
        Assert.Equal({"c.mkv", "d.mkv"}, Items().OrderBy(Function(name) name))

        Click(Window.Load, DialogResult.OK, chosen & "/")
        Assert.Equal({"c.mkv", "d.mkv"}, Items().OrderBy(Function(name) name))
    End Sub

    <Fact>
    Public Sub EachProgramLocationBrowseSetsItsBox()
        Start()
        ' Each folder is named after its button, so every box gets a distinct path.
        For Each pair In {(Window.BrowseMKVtool, Window.TextBox1), (Window.Browsedts2ac3, Window.TextBox2), (Window.Button2, Window.TextBox4)}
            Dim chosen = Folder(pair.Item1.Name)
            Click(pair.Item1, DialogResult.OK, chosen)
            Assert.Equal(chosen, pair.Item2.Text)
        Next
    End Sub

    <Fact>
    Public Sub ConversionDirectoryBrowseSetsItOnOkOnly()
        Start()
        Dim chosen = Folder("out")
        Click(Window.Button3, DialogResult.OK, chosen)
        Assert.Equal(chosen, Window.TextBox3.Text)
        ' Cancel leaves the box alone even though the dialog's SelectedPath changed.
        Click(Window.Button3, DialogResult.Cancel, Folder("other"))
        Assert.Equal(chosen, Window.TextBox3.Text)
    End Sub

    <Fact>
    Public Sub RemoveAndMoveChangeTheListWithinItsEnds()
        Start(Work, Work, Work, Folder("films", "a.mkv", "b.mkv", "c.mkv"), "")
        Dim first = Items()
        ' With nothing selected, none of the three buttons changes the list.
        For Each button In {Window.Button4, Window.Button5, Window.Button6}
            button.PerformClick()
        Next
        Assert.Equal(first, Items())

        ' At the top, Button5 does nothing, while Button6 swaps the first two items and the
        ' selection follows to index 1.
        Window.ListBox1.SelectedIndex = 0
        Window.Button5.PerformClick()
        Assert.Equal(first, Items())
        Window.Button6.PerformClick()
        Assert.Equal({first(1), first(0), first(2)}, Items())
        Assert.Equal(1, Window.ListBox1.SelectedIndex)

        ' At the bottom, Button6 does nothing, while Button5 gives [f1, f2, f0] and leaves the
        ' selection at 1.
        Window.ListBox1.SelectedIndex = 2
        Window.Button6.PerformClick()
        Assert.Equal({first(1), first(0), first(2)}, Items())
        Window.Button5.PerformClick()
        Assert.Equal({first(1), first(2), first(0)}, Items())
        Assert.Equal(1, Window.ListBox1.SelectedIndex)

        ' Button4 removes the selected item at index 1, leaving [f1, f0] with no selection.
        Window.Button4.PerformClick()
        Assert.Equal({first(1), first(0)}, Items())
        Assert.Equal(-1, Window.ListBox1.SelectedIndex)
    End Sub

    <Fact>
    Public Sub ConvertToAc3ConvertsEachDtsFilmInListOrder()
        Dim source = Folder("films")
        Mkv(source & "/a.mkv", True)
        Mkv(source & "/b.mkv", True)
        Mkv(source & "/c.mkv", False)
        Dim tools = {Stubs & "/mkvtoolnix", Stubs & "/eac3to", Stubs & "/delaycut", source}
        Start(tools)
        Dim out = Work & "/out"
        Window.TextBox3.Text = out
        ' With these set, the outputs keep the DTS track beside the new AC3 one and carry no
        ' subtitle track, as the codec checks below show.
        Window.CheckBox1.Checked = True
        Window.CheckBox3.Checked = True
        ' The film without DTS goes first, so that its clean-up runs before another film's batch.
        Window.ListBox1.SelectedItem = "c.mkv"
        ' Button5 is clicked until c.mkv reaches index 0.
        While Window.ListBox1.SelectedIndex > 0
            Window.Button5.PerformClick()
        End While

        Assert.Equal({"c.mkv had no DTS tracks"}, Click(Window.Button1, DialogResult.OK))
        Assert.Equal("V_MPEG4/ISO/ASP A_DTS A_AC3", Codecs(out & "/a.ac3.mkv"))
        Assert.Equal("V_MPEG4/ISO/ASP A_DTS A_AC3", Codecs(out & "/b.ac3.mkv"))
        Assert.False(File.Exists(out & "/c.ac3.mkv"))
        ' The write times, taken in list order, must not decrease, which shows the films were done
        ' in list order.
        Dim written = Items().Where(Function(name) name <> "c.mkv").Select(Function(name) File.GetLastWriteTimeUtc(out & "/" & name.Replace(".mkv", ".ac3.mkv"))).ToList()
        ' OrderBy is stable, so equal times still compare equal.
        Assert.Equal(written.OrderBy(Function(time) time), written)
        ' After the run, properties.txt holds the four tool and source lines plus the conversion
        ' folder.
        Assert.Equal(tools.Concat({out}), File.ReadAllLines(Work & "/properties.txt"))
    End Sub

    <Fact>
    Public Sub ConvertToAc3WithOptionsOffDropsSourceAudioAndKeepsSubtitles()
        Dim source = Folder("films")
        ' "dts" in any case becomes "AC3" in the output's name.
        Mkv(source & "/b.dts.mkv", True)
        Dim out = Folder("out")
        ' A track listing that takes longer than five seconds, as on a slow drive.
        Dim slow = Folder("slow")
        ' The copied mkvtoolnix folder gets an mkvmerge.exe script. For an -i call it sleeps six
        ' seconds, then runs the original with all its arguments.
        Run("cp", "-r """ & Stubs & "/mkvtoolnix/."" """ & slow & """")
        File.WriteAllText(slow & "/mkvmerge.exe", "#!/bin/sh" & vbLf & "[ ""$1"" = -i ] && sleep 6" & vbLf & "exec """ & Stubs & "/mkvtoolnix/mkvmerge.exe"" ""$@""" & vbLf)
        ' The delaycut line is blank, and CheckBox3 stays off.
        Start(slow, Stubs & "/eac3to", "", source, out)
        Window.CheckBox2.Checked = True

        Assert.Equal({"Overwrite all files in Conversion Directory?", "Done! I think it worked..."}, Click(Window.Button1, DialogResult.OK))
        ' With CheckBox1 off, the DTS track is dropped. With CheckBox2 on, the subtitles are kept.
        Assert.Equal("V_MPEG4/ISO/ASP S_TEXT/UTF8 A_AC3", Codecs(out & "/b.AC3.mkv"))
    End Sub

    <Fact>
    Public Sub ConvertToAc3StopsOnMissingInputsAndTools()
        Dim source = Folder("films")
        Mkv(source & "/a.mkv", True)
        ' The tool folder is empty and the conversion folder is blank, so the first click stops at
        ' the empty-input check.
        Start(Folder("empty"), Stubs & "/eac3to", "", source, "")
        Assert.Equal({"1 or more inputs are empty"}, Click(Window.Button1, DialogResult.OK))

        Dim out = Work & "/out"
        Window.TextBox3.Text = out
        Window.CheckBox3.Checked = True
        ' With CheckBox3 on, a blank delaycut path stops the run before any programs are checked.
        Assert.Equal({"In order to clean DTS files, you must set a delaycut path location"}, Click(Window.Button1, DialogResult.OK))

        Window.CheckBox3.Checked = False
        ' An empty mkvtoolnix folder raises the missing-programs warning, but the run still ends
        ' with the Done message.
        Assert.Equal({"One or more of the required programs are not in the folders specified", "Done! I think it worked..."}, Click(Window.Button1, DialogResult.OK))

        ' delaycut.exe missing from its folder stops the batch and removes the placeholder output.
        Window.TextBox1.Text = Stubs & "/mkvtoolnix"
        ' The delaycut box is pointed at an empty folder.
        Click(Window.Button2, DialogResult.OK, Folder("nodelaycut"))
        Window.CheckBox3.Checked = True
        Assert.Equal({"Overwrite all files in Conversion Directory?", "delaycut.exe is not present in the specified path"}, Click(Window.Button1, DialogResult.OK))
        Assert.False(File.Exists(out & "/a.ac3.mkv"))
        ' input.dts must not be left behind in the mkvtoolnix folder.
        Assert.False(File.Exists(Stubs & "/mkvtoolnix/input.dts"))
    End Sub
End Class
