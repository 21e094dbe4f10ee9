' Converts the DTS audio in each .mkv file of a chosen folder to AC3 and writes a remuxed .mkv to
' an output folder, using command-line tools from three folders the user picks. Button1_Click
' handles one file per pass. It lists the tracks with mkvmerge.exe, extracts the DTS track with
' mkvextract.exe, can run it through delaycut.exe, converts it with eac3to.exe and merges the
' result back in. The intermediate files have fixed names and move between the tool folders. The
' current directory is switched to each folder, so the generated batch files can use bare names.
Imports System.IO
Imports System.Text


Public Class EZmkvDTStoAC3
    ''' <summary>
    ''' Source folder. The file names in ListBox1 are relative to it, and the full source path is
    ''' rebuilt by joining the two.
    ''' </summary>
    Private FolderName As String
    ''' <summary>
    ''' Output folder taken from TextBox3. It is created if missing, and each converted file is
    ''' written into it.
    ''' </summary>
    Private NewFolderName As String
    ''' <summary>
    ''' Count of entries in ListBox1, kept by hand: it is reset when the list is refilled,
    ''' incremented per file found and decremented by Button4. It bounds the loop in Button1_Click.
    ''' </summary>
    Private ListSize As Integer
    ''' <summary>
    ''' During a run, FileName starts as the list entry and becomes the full source path. NFileName
    ''' holds the full output path.
    ''' </summary>
    Private FileName As String
    Private NFileName As String
    ''' <summary>
    ''' Folders holding mkvmerge.exe and mkvextract.exe, eac3to.exe, and delaycut.exe, in that
    ''' order. They are saved as the first three lines of properties.txt.
    ''' </summary>
    Private mkvMergeLoc As String
    Private dts2ac3Loc As String
    Private delayloc As String
    Private DTSLoc As Integer
    ''' <summary>
    ''' Absolute path of properties.txt, fixed at load time. Button1_Click later changes the current
    ''' directory, so a relative name would then point into a tool folder.
    ''' </summary>
    Private Properties As String
    Private createdNew As Boolean
    Private dir As String
    ''' <summary>
    ''' Buffer size in characters for the short-path call.
    ''' </summary>
    Const MAX_PATH As Integer = 260


    ''' <summary>
    ''' Blocks the calling thread, which here is the UI thread, for the given number of
    ''' milliseconds.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

 ''' <summary>
 ''' Auto lets the runtime pick the ANSI or Unicode entry point and marshal the StringBuilder to
 ''' match.
 ''' </summary>
 Private Declare Auto Function GetShortPathName Lib "kernel32" _
        (ByVal lpszLongPath As String, ByVal _
        lpszShortPath As StringBuilder, ByVal cchBuffer As Integer) _
        As Integer

 ''' <summary>
 ''' Returns the short (8.3) form of a path, which is embedded in the generated batch commands. The
 ''' return value of GetShortPathName is not checked, and On Error Resume Next hides any exception.
 ''' The result is whatever the buffer holds after the call, which stays empty if nothing was
 ''' written.
 ''' </summary>
 Function GetShortFileName(ByVal LongPath As String) As String
        On Error Resume Next
        Dim ShortPath As StringBuilder
        Dim lReturn As Integer
        ShortPath = New StringBuilder(MAX_PATH)
        lReturn = GetShortPathName(LongPath, _
           ShortPath, ShortPath.Capacity)
        GetShortFileName = ShortPath.ToString()
    End Function

    ''' <summary>
    ''' Deletes every fixed-name intermediate file (input.dts, output.ac3, input_fixed.dts) from the
    ''' three tool folders. It is called at load and when a file is skipped. FileInfo.Delete does
    ''' nothing when the file does not exist, so each step can run whether or not an earlier
    ''' conversion left that file behind.
    ''' </summary>
    Public Sub CleanUp()

        Dim myDir As String = mkvMergeLoc + "\input.dts"

        Dim fi As System.IO.FileInfo
        Dim d2a3 As System.IO.FileInfo
        Dim fa3 As System.IO.FileInfo
        Dim mma3 As System.IO.FileInfo
        Dim fdcut As System.IO.FileInfo
        Dim fdcut2 As System.IO.FileInfo


        fi = New FileInfo(myDir)
        fi.Delete()

        Dim d2a3loc As String = dts2ac3Loc + "\input.dts"
        d2a3 = New FileInfo(d2a3loc)
        d2a3.Delete()

        Dim fa3loc As String = dts2ac3Loc + "\output.ac3"
        fa3 = New FileInfo(fa3loc)
        fa3.Delete()

        Dim mmfa3loc As String = mkvMergeLoc + "\output.ac3"
        mma3 = New FileInfo(mmfa3loc)
        mma3.Delete()

        Dim delayInputLoc As String = delayloc + "\input.dts"
        fdcut = New FileInfo(delayInputLoc)
        fdcut.Delete()

        Dim delayInputFixed As String = delayloc + "\input_fixed.dts"
        fdcut2 = New FileInfo(delayInputFixed)
        fdcut2.Delete()

    End Sub

    ''' <summary>
    ''' Runs a command line through "cmd /c" and blocks until it exits. This gives each batch step
    ''' time to finish before the next file move. If the process cannot be started, a message box is
    ''' shown and execution continues. A failing command inside the batch raises nothing here.
    ''' </summary>
    Public Sub ShellandWait(ByVal ProcessPath As String)
        Try
            'run the ProcessPath using the Shell Command
            With New Process
                .StartInfo.FileName = "cmd"
                .StartInfo.Arguments = "/c " + ProcessPath
                .StartInfo.WindowStyle = ProcessWindowStyle.Normal
                .Start()
                'wait until the process is finished before continuing
                .WaitForExit()
                'close the process
                .Close()
            End With
        Catch
            'report any errors
            MessageBox.Show("Could not start process " & ProcessPath, "Error")
        End Try
    End Sub

    Private Sub Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Load.Click
        Dim Len1 As Integer
        Dim Len2 As Integer
        Dim FullName As String

        ' Opens the folder dialog at the previously shown source folder, but only if that folder
        ' still exists.
        If Label1.Text <> Nothing Then
            If System.IO.Directory.Exists(Label1.Text) Then
                FolderBrowserDialog1.SelectedPath = Label1.Text
            End If
        End If


        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            FolderName = FolderBrowserDialog1.SelectedPath
            Label1.Text = FolderName
            NewFolderName = TextBox3.Text
            ' Replaces the whole list rather than adding to it, so ListSize restarts at zero to
            ' stay in step with ListBox1.
            ListBox1.Items.Clear()
            ListSize = 0


            Dim FileNames As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(FolderName, FileIO.SearchOption.SearchTopLevelOnly, "*.mkv")

            For Each FullName In FileNames
                Len1 = Len(FullName)
                ' Length of the name after the folder and one separator. For "C:\Movies\a.mkv" (15
                ' characters) in "C:\Movies" (9): 15 - 9 - 1 = 5, so Right gives "a.mkv". TrimEnd
                ' keeps a root such as "C:\" from counting its separator twice.
                Len2 = Len1 - Len(FolderName.TrimEnd(Path.DirectorySeparatorChar)) - 1
                ListBox1.Items.Add(Strings.Right(FullName, Len2))
                ListSize = ListSize + 1

            Next FullName

        End If
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

    End Sub


    Private Sub EZmkvDTStoAC3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim line As String
        Dim Len1 As Integer
        Dim Len2 As Integer
        Dim FullName As String

        ' Properties starts as an absolute path here, while the Exists and StreamReader calls
        ' below use the relative name. These match only because nothing has changed the current
        ' directory yet.
        Properties = Environment.CurrentDirectory + "\properties.txt"
        ListSize = 0

        ' properties.txt holds five lines, in the order Button1_Click writes them: mkvmerge
        ' folder, eac3to folder, delaycut folder, source folder, output folder. A missing later
        ' line reads as Nothing and is skipped.
        If System.IO.File.Exists("properties.txt") = True Then
            Using sr As New StreamReader("properties.txt")
                line = sr.ReadLine()
                mkvMergeLoc = line
                line = sr.ReadLine()
                dts2ac3Loc = line
                line = sr.ReadLine()
                delayloc = line
                line = sr.ReadLine()
                If line <> Nothing Then
                    If System.IO.Directory.Exists(line) Then
                        Label1.Text = line

                        ' Refills the list from the saved source folder, the same way as
                        ' Load_Click. FolderName is set only inside the loop, so it stays unset
                        ' when the folder has no .mkv files.
                        Dim FileNames As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(line, FileIO.SearchOption.SearchTopLevelOnly, "*.mkv")

                        For Each FullName In FileNames
                            Len1 = Len(FullName)
                            Len2 = Len1 - Len(line.TrimEnd(Path.DirectorySeparatorChar)) - 1
                            ListBox1.Items.Add(Strings.Right(FullName, Len2))
                            ListSize = ListSize + 1
                            FolderName = line
                        Next FullName
                    End If

                End If
                line = sr.ReadLine()


                If line <> Nothing Then
                    TextBox3.Text = line
                    NewFolderName = TextBox3.Text

                End If

                sr.Close()
            End Using
            TextBox1.Text = mkvMergeLoc
            TextBox2.Text = dts2ac3Loc
            TextBox4.Text = delayloc

            ' Runs only when the settings file existed, because the tool folder fields are still
            ' Nothing otherwise.
            CleanUp()

        End If
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub BrowseMKVtool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseMKVtool.Click

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK And FolderBrowserDialog1.SelectedPath <> Nothing Then
            mkvMergeLoc = FolderBrowserDialog1.SelectedPath
            TextBox1.Text = mkvMergeLoc

        End If

    End Sub

    Private Sub Browsedts2ac3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Browsedts2ac3.Click

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK And FolderBrowserDialog1.SelectedPath <> Nothing Then
            dts2ac3Loc = FolderBrowserDialog1.SelectedPath
            TextBox2.Text = dts2ac3Loc


        End If

    End Sub

    ''' <summary>
    ''' Processes every entry in ListBox1 in order, using i as the index. The Do...Loop runs at
    ''' least once, and the input check at the top exits when the list is empty. On a dependency
    ''' problem the loop ends early with Exit Sub. When a file has no DTS track it is added to
    ''' skipped, and the summary at the end lists it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim i As Integer

        Dim skipped As String

        i = 0

        Do

            If Label1.Text <> Nothing And _
                TextBox1.Text <> Nothing And _
                TextBox2.Text <> Nothing And _
                TextBox3.Text <> Nothing And _
                ListSize <> 0 Then

                ' cleanDTS is True only when Clean DTS is checked and a delaycut path is set.
                Dim cleanDTS As Boolean
                If CheckBox3.Checked Then
                    If TextBox4.Text = Nothing Then
                        MsgBox("In order to clean DTS files, you must set a delaycut path location")
                        Exit Sub
                    Else
                        cleanDTS = True
                    End If
                End If

                'Save properties
                Using sw As New StreamWriter(Properties)
                    sw.WriteLine(TextBox1.Text)
                    sw.WriteLine(TextBox2.Text)
                    sw.WriteLine(TextBox4.Text)
                    sw.WriteLine(Label1.Text)
                    sw.WriteLine(TextBox3.Text)

                    sw.Close()
                End Using

                NewFolderName = TextBox3.Text

                'Check or Create Directory

                If Not System.IO.Directory.Exists(NewFolderName) Then
                    System.IO.Directory.CreateDirectory(NewFolderName)
                ElseIf System.IO.Directory.Exists(NewFolderName) _
                And i = 0 Then
                    Dim Msg As MsgBoxResult
                    Msg = MsgBox("Overwrite all files in Conversion Directory?", _
                    MsgBoxStyle.OkCancel)
                    If Msg = MsgBoxResult.Cancel Then Exit Sub
                End If

                ' Selecting the current entry shows the user which file is being processed.
                ListBox1.SelectedIndex = i

                'Set variables
                mkvMergeLoc = TextBox1.Text
                dts2ac3Loc = TextBox2.Text


                'String manip for file names
                FileName = ListBox1.Items(i).ToString()

                ' The test and Replace both ignore case. The Else branch
                ' drops the trailing "mkv" and appends "ac3.mkv", so "film.mkv" becomes
                ' "film.ac3.mkv".
                If UCase(FileName) Like "*DTS*" Then
                    NFileName = NewFolderName + "\" + Replace(FileName, "DTS", "AC3", Compare:=CompareMethod.Text)
                Else
                    NFileName = NewFolderName + "\" + Strings.Left(FileName, Len(FileName) - 3) + "ac3.mkv"
                End If
                FileName = FolderName + "\" + FileName

                ' Writes a placeholder at the output path. GetShortPathName needs an existing file
                ' to produce the short name used in the final mkvmerge command. The placeholder
                ' text "dummy" also tells the delaycut error path whether the file is still only a
                ' placeholder.
                Using sw2 As New StreamWriter(NFileName)
                    sw2.WriteLine("dummy")
                    sw2.Close()
                End Using

                'Set Pathing and do precheck
                Dim mm As String
                Dim mme As String
                Dim d2a3 As String
                Dim delaycut As String
                mm = mkvMergeLoc + "\mkvmerge.exe"
                mme = mkvMergeLoc + "\mkvextract.exe"
                d2a3 = dts2ac3Loc + "\eac3to.exe"
                If cleanDTS Then
                    delaycut = delayloc + "\delaycut.exe"
                End If


                If FileName <> Nothing Then

                    ' Only the three core executables are checked here. delaycut.exe is checked
                    ' later, and only when cleaning is on.
                    If System.IO.File.Exists(mm) And _
                        System.IO.File.Exists(mme) And _
                        System.IO.File.Exists(d2a3) Then
                        'do the work

                        Dim mytext As String
                        Dim Track1 As Boolean
                        Dim StrLine As String
                        Dim SubLine As String
                        Dim DTSTrackID As Integer
                        Dim DTS As Boolean
                        DTSTrackID = 0

                        Dim convertpath As String
                        Dim iter As Integer
                        Dim Track1Line As Integer
                        iter = 1
                        'do the track id check
                        Environment.CurrentDirectory = mkvMergeLoc
                        StrLine = "mkvmerge -i """ + GetShortFileName(FileName) + """"

                        Using sw As New StreamWriter("convert.bat")
                            sw.WriteLine(StrLine)
                            sw.Close()
                        End Using

                        convertpath = "cmd /c convert.bat > temp.txt"
                        ' Shell waits for the batch to finish, so temp.txt is whole before it is read.
                        Shell(convertpath, AppWinStyle.Hide, True)
                        ' Adds a fixed five-second pause after the batch has already finished.
                        Sleep(5000)

                        'Now parse the temp.txt
                        Dim btmp As String
                        btmp = Environment.CurrentDirectory + "\temp.txt"
                        ' File number 1 is used for this read and is closed before the next file
                        ' is processed.
                        FileOpen(1, btmp, OpenMode.Input)
                        While Not EOF(1)
                            SubLine = LineInput(1)
                            ' Records the output line that lists track 1, so later line positions
                            ' can be turned into track IDs.
                            Track1 = SubLine Like "Track ID 1:*"
                            If Track1 Then
                                Track1Line = iter
                            End If
                            ' A line that starts with "T" and ends with "(A_DTS)". If several
                            ' lines match, the last one wins.
                            DTS = SubLine Like "T*(A_DTS)"
                            If DTS Then
                                DTSTrackID = iter

                                DTSTrackID = DTSTrackID - Track1Line + 1

                            End If
                            iter = iter + 1
                        End While
                        FileClose(1)
                        'now who are you going to call if Zero track count?????
                        If DTSTrackID = 0 Then
                            If skipped = Nothing Then
                                skipped = ListBox1.Items(i).ToString()
                            ElseIf skipped <> Nothing Then
                                skipped = skipped + ", " + ListBox1.Items(i).ToString()
                            End If
                            Using sw As New StreamWriter("convert.bat")
                                sw.WriteLine("del temp.txt")
                                sw.WriteLine("del convert.bat")

                                sw.Close()
                            End Using
                            Shell("cmd /c convert.bat", AppWinStyle.Hide, True)
                            'Kill us off and remove junk 
                            CleanUp()
                            Dim FileEx As System.IO.FileInfo
                            FileEx = New FileInfo(NFileName)
                            FileEx.Delete()
                        Else
                            ' Extracts the found track to input.dts in the mkvmerge folder, which
                            ' is the current directory.
                            StrLine = "mkvextract tracks """ + GetShortFileName(FileName) + """ " + DTSTrackID.ToString + ":input.dts"
                            'The original mkvmerge from the tracks should have worked, but Assassin's Creed
                            'decided to not task it.  Not sure why mkvmerge gives the tracks and what format the 
                            'DTS tracks are , but mkvextract works.
                            Using sw As New StreamWriter("convert.bat")
                                sw.WriteLine(StrLine)
                                sw.Close()
                            End Using
                            mytext = "convert.bat"
                            ShellandWait(mytext)
                            If cleanDTS Then
                                If System.IO.File.Exists(delaycut) Then
                                    'This should be renamed to fixed dts and moved back to base directory so that it can be 
                                    'converted via the base below.
                                    Dim inputdts As String
                                    Dim fdts As System.IO.FileInfo
                                    Dim mmdepath As String

                                    ' fdts moves input.dts into the delaycut folder.
                                    ' FileInfo.MoveTo also updates fdts to the new location, so
                                    ' the second MoveTo below picks up the file from there.
                                    inputdts = Environment.CurrentDirectory + "\input.dts"
                                    fdts = New FileInfo(inputdts)
                                    fdts.MoveTo(delayloc + "\input.dts")
                                    Environment.CurrentDirectory = delayloc
                                    StrLine = "delaycut.exe -out input_fixed.dts input.dts"
                                    'Folling must be done in convert.bat form because there is a focus issue
                                    Using sw As New StreamWriter("convert.bat")
                                        sw.WriteLine(StrLine)
                                        sw.WriteLine("del input.dts")
                                        ' delaycut writes input_fixed.dts, and the batch then
                                        ' gives it the name input.dts. This way the later steps
                                        ' handle cleaned and uncleaned audio under one name.
                                        sw.WriteLine("rename input_fixed.dts input.dts")
                                        sw.WriteLine("del convert.bat")
                                        sw.Close()
                                    End Using
                                    ShellandWait(mytext)

                                    'This should be moved into mkvmerge directory

                                    mmdepath = GetShortFileName(mkvMergeLoc) + "\input.dts"
                                    ' Moves the cleaned input.dts back to the mkvmerge folder, so
                                    ' the code below handles both cases the same way.
                                    fdts.MoveTo(mmdepath)
                                    Environment.CurrentDirectory = mkvMergeLoc



                                Else
                                    MsgBox("delaycut.exe is not present in the specified path")

                                    Dim inputdts As String
                                    Dim fdts As System.IO.FileInfo

                                    inputdts = Environment.CurrentDirectory + "\input.dts"
                                    fdts = New FileInfo(inputdts)
                                    ' Removes the extracted track, and removes the output file
                                    ' only if it still holds the placeholder line. Exit Sub then
                                    ' ends the whole run, so the remaining list entries and the
                                    ' final summary are not reached.
                                    fdts.Delete()
                                    Using sr As New StreamReader(NFileName)
                                        SubLine = sr.ReadLine()
                                        sr.Close()
                                    End Using
                                    If SubLine = "dummy" Then
                                        Dim FileEx3 As System.IO.FileInfo
                                        FileEx3 = New FileInfo(NFileName)
                                        FileEx3.Delete()
                                    End If
                                    Exit Sub
                                End If
                            End If

                            Dim mminputpath As String
                            Dim mmfdts As System.IO.FileInfo

                            mminputpath = Environment.CurrentDirectory + "\input.dts"
                            mmfdts = New FileInfo(mminputpath)
                            Dim d2a3path As String
                            d2a3path = GetShortFileName(dts2ac3Loc) + "\input.dts"
                            ' Moves input.dts from the current folder, the mkvmerge folder, into
                            ' the eac3to folder for conversion.
                            mmfdts.MoveTo(d2a3path)

                            'convert using dts2ac3
                            Environment.CurrentDirectory = dts2ac3Loc

                            'Folling must be done in convert.bat form because there is a focus issue

                            Using sw As New StreamWriter("eac3to.bat")
                                ' The "-448" option is passed to eac3to.exe exactly as written.
                                sw.WriteLine("eac3to.exe input.dts output.ac3 -448")
                            End Using
                            ShellandWait("eac3to.bat")

                            'move the ac3 to mkvtoolnix
                            Dim fa3 As System.IO.FileInfo
                            Dim fa3path As String
                            Dim mmfa3path As String
                            fa3path = Environment.CurrentDirectory + "\output.ac3"

                            fa3 = New FileInfo(fa3path)
                            mmfa3path = GetShortFileName(mkvMergeLoc) + "\output.ac3"
                            ' Moves output.ac3 into the mkvmerge folder, so the merge command can
                            ' name it without a path.
                            fa3.MoveTo(mmfa3path)

                            'delete dts file 
                            Dim dtsFile As System.IO.FileInfo
                            Dim dtspath As String
                            dtspath = Environment.CurrentDirectory + "\input.dts"
                            dtsFile = New FileInfo(dtspath)
                            ' Deletes the DTS copy that is left in the eac3to folder after
                            ' conversion.
                            dtsFile.Delete()


                            'delete convert bat
                            Dim bp As System.IO.FileInfo
                            Dim bpath As String
                            bpath = Environment.CurrentDirectory + "\convert.bat"
                            bp = New FileInfo(bpath)
                            bp.Delete()


                            'convert using mkvtoolnix
                            Environment.CurrentDirectory = mkvMergeLoc

                            Dim keepDTS As Boolean
                            Dim audio As String

                            If CheckBox1.CheckState = Windows.Forms.CheckState.Unchecked Then
                                keepDTS = False
                            Else
                                keepDTS = True
                            End If

                            If keepDTS = True Then
                                ' A blank option keeps the source's original audio tracks beside
                                ' the new AC3 track. " -A " tells mkvmerge to leave out the audio
                                ' tracks of the source file that follows it.
                                audio = " "
                            Else
                                audio = " -A "
                            End If


                            Dim subtitles As Boolean
                            Dim subtitle As String

                            If CheckBox2.CheckState = Windows.Forms.CheckState.Unchecked Then
                                subtitles = False
                            Else
                                subtitles = True
                            End If

                            If subtitles = True Then
                                subtitle = " "
                            Else
                                ' " -S " leaves out the source's subtitle tracks. A blank option
                                ' keeps them.
                                subtitle = " -S "
                            End If

                            Dim nfnamepath As String
                            Dim lfnamepath As String
                            ' Both files exist at this point: the placeholder and the source. So
                            ' their short names can be resolved.
                            nfnamepath = GetShortFileName(NFileName)
                            lfnamepath = GetShortFileName(FileName)
                            Using sw As New StreamWriter("convert.bat")
                                ' The command comes out as mkvmerge -o "OUT" [-A] [-S] "SRC"
                                ' output.ac3. The options apply only to SRC, so the new AC3 track
                                ' is always added. The following lines remove the intermediates
                                ' and the batch file itself.
                                sw.WriteLine("mkvmerge -o """ + nfnamepath + """" + audio + subtitle + """" + lfnamepath + """ output.ac3")
                                sw.WriteLine("del output.ac3")
                                sw.WriteLine("del temp.txt")
                                sw.WriteLine("del convert.bat")
                                sw.Close()
                            End Using

                            ShellandWait(mytext)

                        End If
                    Else
                        MsgBox("One or more of the required programs are not in the folders specified")

                    End If

                Else
                    MsgBox("Select a File to convert")
                End If
            Else
                MsgBox("1 or more inputs are empty")
                Exit Sub
            End If
            i = i + 1
        Loop While i < ListSize
        If skipped <> Nothing Then
            ' Reports the files that had no matching DTS track, as a comma-separated list. The
            ' success message is shown only when no file was skipped.
            MsgBox(skipped + " had no DTS tracks")
        Else
            MsgBox("Done! I think it worked...")
        End If
    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NFileName = TextBox3.Text
        MsgBox(GetShortFileName(NFileName))

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK And FolderBrowserDialog1.SelectedPath <> Nothing Then
            delayloc = FolderBrowserDialog1.SelectedPath
            TextBox4.Text = delayloc
        End If
     
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            NewFolderName = FolderBrowserDialog1.SelectedPath
            TextBox3.Text = NewFolderName

        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        If ListBox1.SelectedIndex <> -1 Then
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
            ' Keeps ListSize equal to the item count, because the conversion loop stops on
            ' ListSize rather than on the list itself.
            ListSize = ListSize - 1
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim obj As Object = ListBox1.SelectedItem
        If obj IsNot Nothing Then
            Dim i As Integer = ListBox1.Items.IndexOf(obj)
            ' Swaps the selected entry with the one above it by removing it and inserting it one
            ' place higher. The top entry stays where it is, and the selection follows the moved
            ' item.
            If i <> 0 Then
                ListBox1.Items.RemoveAt(i)
                i = i - 1
                ListBox1.Items.Insert(i, obj)
                ListBox1.SelectedIndex = i
            End If
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim obj As Object = ListBox1.SelectedItem
        If obj IsNot Nothing Then
            Dim i As Integer = ListBox1.Items.IndexOf(obj)
            ' The same move downward. It is skipped for the last entry, so the insert index never
            ' goes past the end of the list.
            If i < ListBox1.Items.Count - 1 Then
                ListBox1.Items.RemoveAt(i)
                i = i + 1
                ListBox1.Items.Insert(i, obj)
                ListBox1.SelectedIndex = i
            End If
        End If
    End Sub


    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub
End Class
