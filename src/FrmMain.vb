#Region " Imports "

Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic
Imports System.Diagnostics
Imports System.Runtime.InteropServices

#End Region

''' <summary>
''' Main window. Every action runs a bundled tool from the tools folder under the startup path and
''' streams its output to txtLog.
''' </summary>
Public Class FrmMain


#Region "Shared Variables and Declares"

    ''' <summary>
    ''' Set to 1 once a DDP folder is chosen; BtnOpen then starts in the current directory.
    ''' </summary>
    Private _ddpclicked As Integer
    ''' <summary>
    ''' Last chosen DDP folder; the timer searches it for the .cue name.
    ''' </summary>
    Private _ddpFolder As String
    ''' <summary>
    ''' Base name, without extension, of the last .DAT or .cue found; Nothing when none was found.
    ''' </summary>
    Private _ddpname As String = Nothing
    Private ReadOnly _messageId As Integer

    ''This messageId will be used to capture the Autorun message.
    Declare Auto Function RegisterWindowMessage Lib "User32.Dll" (ByVal lpString As String) As Integer


#End Region

#Region "Forms And Menu Control"


    'UpdateTextBox Delegate.
    Private Delegate Sub UpdateTextBoxDelegate(ByVal [text] As String)

    'Updates the TextBox control
    Private Sub UpdateTextBox(tex As String)
        ' Output events arrive on thread-pool threads, and txtLog may only be touched on the UI
        ' thread, so the call is re-sent through Invoke.
        If Me.InvokeRequired Then
            ' Need to use the Invoke method.                     
            ' Set the parameters of the Update method.
            Dim args As Object() = New Object() {tex}
            ' Execute the method.
            On Error Resume Next
            ' Any error from Invoke, such as the form already being disposed, is ignored and that
            ' line is lost.
            Invoke(New UpdateTextBoxDelegate(AddressOf UpdateTextBox), args)
        Else
            ' The calling thread handles the update.
            txtLog.Text &= tex & Environment.NewLine
        End If
    End Sub

    'Subroutine that makes it possible to use the TextBox.
    Public Sub UpdatedText(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        ' e.Data is Nothing when a stream closes, which appends an empty line.
        UpdateTextBox(e.Data) 'Updates TextBox with textchanged data 
    End Sub


    Public Function ProcessesRunning(ByVal processName As String) As Integer
        Try
            ' GetUpperBound(0) + 1 is the array length, so no match gives -1 + 1 = 0. Any failure
            ' also returns 0.
            ProcessesRunning = Process.GetProcessesByName(processName).GetUpperBound(0) + 1
        Catch
            Return 0
        End Try
        Return ProcessesRunning
    End Function



    'Form Constructor
    Public Sub New()
        'This method is required for Windows Form Design support
        InitializeComponent()

        'Autorun
        Dim message = "QueryCancelAutoPlay"
        ' RegisterWindowMessage returns the same id for the same string in every process, which
        ' lets WndProc recognise the shell's message.
        _messageId = FrmMain.RegisterWindowMessage(message)
    End Sub

    'Disable Autorun
    Protected Overrides Sub WndProc(ByRef msg As System.Windows.Forms.Message)
        ' Answering the registered QueryCancelAutoPlay message with 1 cancels AutoPlay. This is
        ' done only while CheckBox2 is checked; every other message goes to the base handler.
        If msg.Msg = Me._messageId And CheckBox2.Checked Then
            ' Prevent Autorun
            msg.Result = New IntPtr(1)

        Else
            ' Otherwise hand off to the default implementation.
            MyBase.WndProc(msg)
        End If
    End Sub

    'Form load subroutine
    Public Sub FrmMainLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure below, such as a missing cdrecord.exe, shows one message and skips the rest
        ' of the load.
        Try
            'Stop timer
            tmrScanMemory.Stop()

            'Reads Settings When Application Starts.
            chkDummy.CheckState = My.Settings.chkD
            chkEject.CheckState = My.Settings.chkE
            cmbDriveSpeed.Text = My.Settings.wrtSp
            GraceTime.Value = My.Settings.grTm
            CheckBox2.CheckState = My.Settings.autoRun
            OpenInDefaultBrowserToolStripMenuItem.CheckState = My.Settings.openBrowser

            'Create a process to run console applications
            Dim get_CDInfo As Process = New Process()
            Dim dir As String = Application.StartupPath & "\tools\"
            get_CDInfo.StartInfo.FileName = dir & "cdrecord.exe"
            get_CDInfo.StartInfo.UseShellExecute = False
            get_CDInfo.StartInfo.RedirectStandardOutput = True
            get_CDInfo.StartInfo.RedirectStandardError = True
            get_CDInfo.StartInfo.CreateNoWindow = True
            AddHandler get_CDInfo.OutputDataReceived, AddressOf Me.UpdatedText
            AddHandler get_CDInfo.ErrorDataReceived, AddressOf Me.UpdatedText
            get_CDInfo.StartInfo.Arguments = " -scanbus"
            get_CDInfo.Start()
            ' Read synchronously, so the form waits for the bus scan to finish before it appears.
            Dim comboText As String = get_CDInfo.StandardOutput.ReadToEnd()

            'Split string into lines
            ' CChar keeps only the first character of Environment.NewLine, the carriage return.
            ' Each piece after the first therefore still starts with a line feed, which the Trim
            ' below removes.
            Dim arrStringAsList As New List(Of String)(comboText.Split(CChar(Environment.NewLine)))

            'Just for comboText
            Dim foundCdromLines_Dev As New StringBuilder()
            Dim foundCdromLines_Name As New StringBuilder()
            For Each line As String In arrStringAsList
                If line.Contains("CD-ROM") Then
                    foundCdromLines_Dev.AppendLine(line.Trim.Replace(vbTab, ""))
                    ' The same filter feeds both combo boxes in the same order, so index N names
                    ' the same drive in ComboBox1 and ComboBox2. Remove(0, 11) drops the first 11
                    ' characters and throws on a shorter line, which ends the load through the
                    ' Catch.
                    foundCdromLines_Name.AppendLine(line.Trim.Replace(vbTab, "").Remove(0, 11).Replace("   ", " "))
                End If
            Next
            comboText = foundCdromLines_Dev.ToString()
            Dim comboText2 = foundCdromLines_Name.ToString

            ' AppendLine ends every entry with a newline, so this split leaves an empty last item,
            ' which is removed below.
            Dim arrLines As String() = Split(comboText, Environment.NewLine)
            'Adds items in the List to the ComboBox
            For Each myLine As String In arrLines
                ComboBox1.Items.Add(myLine)
            Next

            Dim cd_names2 As String() = Split(comboText2, Environment.NewLine)
            ' Adds items in the List to the ComboBox
            For Each Line As String In cd_names2
                ComboBox2.Items.Add(Line)
            Next
            ' Setting an index raises SelectedIndexChanged, which copies it to ComboBox1, so both
            ' lists must be filled first. A saved cdDev outside the list throws, and the Catch
            ' ends the load before CheckBox1 is restored.
            ComboBox2.SelectedIndex = 0
            ComboBox2.SelectedIndex = My.Settings.cdDev
            'Remove empty items
            ComboBox2.Items.Remove("")
            ComboBox1.Items.Remove("")

            'Reads Settings When Application Starts.
            CheckBox1.CheckState = My.Settings.saveSet
        Catch ex As Exception
            MsgBox("An error occurred, or this application has been removed from it's original directory")
        End Try
    End Sub

    'Form closing subroutine
    Private Sub FrmMainFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing is decided from cdrecord's log text: "Fixating time:" allows it, "1 Seconds"
        ' cancels it.
        If txtLog.Text.Contains("Fixating time:") Then
            e.Cancel = False
        Else
            If txtLog.Text.Contains("1 Seconds") Then 'if "Seconds" is in textbox
                MsgBox("Please wait until CD writing is finished") 'writing is still in progress
                e.Cancel = True 'cancels closing
            ElseIf txtLog.Text.Contains("") Then
                ' The ElseIf test on an empty string is always true. When neither text is in the
                ' log, every cdrecord process is killed before closing.
                Dim myprocesses() As Process = Process.GetProcessesByName("cdrecord")
                For Each myproc As Process In myprocesses
                    myproc.Kill() 'kills the cdrecord process
                Next
            End If
        End If

        'Saves Settings When Checked
        If CheckBox1.Checked = True Then
            ' Settings persist only while CheckBox1 is checked. Otherwise the defaults below are
            ' saved for the next start: simulate and eject on, speed "8", grace 5 seconds, first
            ' drive.
            My.Settings.chkD = chkDummy.CheckState
            My.Settings.chkE = chkEject.CheckState
            My.Settings.autoRun = CheckBox2.CheckState
            My.Settings.wrtSp = cmbDriveSpeed.Text
            My.Settings.grTm = GraceTime.Value
            My.Settings.cdDev = ComboBox2.SelectedIndex
            My.Settings.saveSet = CheckBox1.CheckState
            My.Settings.openBrowser = OpenInDefaultBrowserToolStripMenuItem.CheckState
            My.Settings.Save()
        Else
            CheckBox1.Checked = False
            My.Settings.chkD = CheckState.Checked
            My.Settings.chkE = CheckState.Checked
            My.Settings.saveSet = CheckState.Unchecked
            My.Settings.autoRun = CheckState.Checked
            My.Settings.wrtSp = "8"
            My.Settings.grTm = "5"
            My.Settings.cdDev = "0"
            My.Settings.openBrowser = CheckState.Checked
            My.Settings.Save()

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns True only when cdrecord -media-info reports "empty" and not "incomplete/appendable".
    ''' Any other disc is ejected and False is returned. Blocks the UI thread until the tool's
    ''' output ends.
    ''' </summary>
    Public Function CheckCd() As Boolean
        Dim proc As Process = New Process()
        Dim dev As String = CStr(ComboBox1.SelectedItem)
        Dim dir As String
        Dim stdOut As String

        On Error Resume Next
        ' Each Remove throws when the trimmed, tab-free line is too short, and On Error Resume
        ' Next then keeps dev as it was. Example: a 70-character line becomes "dev=" plus 11
        ' characters (15 in all) here. The next line then fails on that short string, so this
        ' value stands.
        dev = "dev=" & dev.Trim.Replace(vbTab, "").Remove(6, 59) 'Gets dev= of Cd-rom drive
        ' This cut takes effect only on a long enough string. A 63- or 64-character line fails the
        ' line above and is cut here instead. After a successful cut above, it needs at least 118
        ' original characters.
        dev = "dev=" & dev.Trim.Replace(vbTab, "").Remove(5, 58) 'If Using High Sierra Os
        dir = Application.StartupPath & "\tools\"

        proc.StartInfo.FileName = dir & "cdrecord.exe"
        proc.StartInfo.UseShellExecute = False
        proc.StartInfo.RedirectStandardOutput = True
        proc.StartInfo.CreateNoWindow = True
        proc.StartInfo.Arguments = String.Concat(dev, " -media-info")
        proc.Start()
        stdOut = proc.StandardOutput.ReadToEnd()

        ' "incomplete/appendable" is checked after "empty" and overrides the result to False.
        If stdOut.Contains("empty") Then
            CheckCd = True 'good to go
            proc.Close()
            proc.Dispose()
            If stdOut.Contains("incomplete/appendable") Then
                CheckCd = False 'insert blank disc
                proc.Close()
                proc.Dispose()
            End If
        Else
            proc.StartInfo.Arguments = String.Concat(dev, " -eject")
            proc.Start()
            CheckCd = False 'insert blank disc
            proc.Close()
            proc.Dispose()
        End If
    End Function

#Region "Buttons"
    'Convert Button
    Private Sub BtnConvertClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        Try
            txtLog.ResetText()
            Dim procx As Process = New Process()

            'Opens folder browser dialog from which user selects their DDP folder
            FolderBrowserDialog1.SelectedPath = ""
            ' The ShowDialog result is discarded; only SelectedPath is used. On Cancel it stays
            ' "", DirectoryInfo("") throws, and the empty Catch ends the handler silently.
            FolderBrowserDialog1.ShowDialog()
            Dim ddpFolder As String = FolderBrowserDialog1.SelectedPath

            'Resets _ddpname variable early, if it already has a value (i.e. from an earlier open/close)
            'and for when the second+ time the code reaches this ddpinfo.exe process, after the first 
            'btnOpen button click.
            _ddpname = Nothing
            Dim files As New DirectoryInfo(ddpFolder)
            ' With several .DAT files, the last one enumerated supplies the name, without its
            ' extension.
            For Each fi As FileInfo In files.GetFiles("*.DAT")
                _ddpname = Path.GetFileNameWithoutExtension(fi.Name)

            Next

            'If no DDP directory is selected, then shows an error box, "Please Select A Folder Where DDP Files Are Located."
            'and exits the button click event handler.
            If _ddpname = "" Then
                ' Reached when no .DAT file was found, because Nothing compares equal to "" in VB.
                MsgBox("Please Select A Folder Where DDP Files Are Located.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            _ddpclicked = 1
            _ddpFolder = ddpFolder
            procx.StartInfo.FileName = Application.StartupPath & "\tools\ddpinfo.exe"
            procx.StartInfo.UseShellExecute = False
            procx.StartInfo.RedirectStandardOutput = True
            procx.StartInfo.RedirectStandardError = True
            procx.StartInfo.CreateNoWindow = True
            AddHandler procx.OutputDataReceived, AddressOf Me.UpdatedText
            AddHandler procx.ErrorDataReceived, AddressOf Me.UpdatedText
            ' The tool runs with the chosen folder as current directory, so a relative -w name
            ' resolves there. Later relative paths rely on this too: ChDir in ProcessExited, Kill
            ' in the timer, and CurDir in BtnOpen.
            ChDir(ddpFolder)
            ' Example: folder C:\M\Album holding IMAGE.DAT gives "C:\M\Album" --with-header
            ' -w"IMAGE.wav". A drive root such as D:\ has its backslash doubled, so that it does not
            ' escape the closing quote.
            procx.StartInfo.Arguments = """" & ddpFolder & If(ddpFolder.EndsWith("\"), "\", "") & """" & " --with-header -w""" & _ddpname & ".wav"""
            procx.Start()
            ' Asynchronous reading is what makes the handlers above stream output into txtLog.
            procx.BeginOutputReadLine()
            procx.BeginErrorReadLine()
        Catch ex As Exception
        End Try
    End Sub

    'Scroll to end of textbox
    Private Sub TxtLogTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLog.TextChanged
        ' Runs after every appended line; moving the caret and scrolling keeps the newest output
        ' visible. Resetting the text here raises this event again, with a log that no longer
        ' matches.
        txtLog.SelectionStart = txtLog.Text.Length
        If txtLog.Text.Contains("No such file or directory") Then
            txtLog.ResetText()
            MsgBox("Please select a folder where the DDP files are located")
            txtLog.ResetText()
        End If
        txtLog.ScrollToCaret()
    End Sub


    'Select a device Combobox index
    Private Sub ComboBox2SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' ComboBox1 is hidden and holds the full scan lines that dev= is cut from. The selection
        ' is mirrored by index.
        ComboBox1.SelectedIndex = ComboBox2.SelectedIndex
    End Sub

    'Scan memory for  burning process / Timer
    Private Sub TmrScanMemoryTick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrScanMemory.Tick
        ' Exactly one cdrecord process means the burn is still going, so keep waiting. Any other
        ' count, 0 or several, runs the cleanup. This is also the Exited handler of the cdrecord
        ' process, raised on the UI thread through its SynchronizingObject.
        Select Case ProcessesRunning("cdrecord")
            Case 1
                tmrScanMemory.Start()
                Exit Sub
            Case Else
                'started the timer above. When it ticks 
                'it checks if "cdrecord" is running.
                _ddpname = Nothing
                ' Errors below, such as a missing folder or file, are skipped so that each Kill is
                ' still tried.
                On Error Resume Next
                'throws an error if no files in the folder
                Dim files As New DirectoryInfo(_ddpFolder)
                For Each fi As FileInfo In files.GetFiles("*.cue")

                    _ddpname = Path.GetFileNameWithoutExtension(fi.Name)
                Next
                'cdrecord is not running anymore. We can now delete wave/cue files
                Kill(_ddpname & ".wav") 'Deletes WAV file
                Kill(_ddpname & ".cue")
                Kill(_ddpname & ".cdt")
                tmrScanMemory.Stop() 'Stops the timer/no need to further check if cdrecord is running
                MsgBox("Burning Complete")
        End Select
    End Sub

    Private Sub BtnBrnDppClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrnDPP.Click 'Write DDP button
        If CheckCd() = False Then
            MsgBox("Please Insert A Blank Disc") 'CD is not blank
        Else 'With CD being blank and btn clicked after converting content

            Try
                Dim procx As Process = New Process()
                'Opens folder browser dialog from which user selects their DDP folder
                FolderBrowserDialog1.SelectedPath = ""
                FolderBrowserDialog1.ShowDialog()
                Dim ddpFolder As String = FolderBrowserDialog1.SelectedPath


                'Resets _ddpname variable early, if it already has a value (i.e. from an earlier open/close)
                'and for when the second+ time the code reaches this ddpinfo.exe process, after the first 
                'btnOpen button click.
                _ddpname = Nothing
                Dim files As New DirectoryInfo(ddpFolder)
                For Each fi As FileInfo In files.GetFiles("*.DAT")
                    _ddpname = Path.GetFileNameWithoutExtension(fi.Name)

                Next

                'If no DDP directory is selected, then shows an error box, "Please Select A Folder Where DDP Files Are Located."
                'and exits the button click event handler.
                If _ddpname = "" Then
                    MsgBox("Please Select A Folder Where DDP Files Are Located.", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                _ddpclicked = 1
                _ddpFolder = ddpFolder
                ' EnableRaisingEvents must be set for Exited to fire. The burn is started from
                ' ProcessExited once ddpinfo has finished.
                procx.EnableRaisingEvents = True
                procx.StartInfo.FileName = Application.StartupPath & "\tools\ddpinfo.exe"
                procx.StartInfo.UseShellExecute = False
                procx.StartInfo.RedirectStandardOutput = True
                procx.StartInfo.RedirectStandardError = True

                procx.StartInfo.CreateNoWindow = True
                AddHandler procx.OutputDataReceived, AddressOf Me.UpdatedText
                AddHandler procx.ErrorDataReceived, AddressOf Me.UpdatedText
                ChDir(ddpFolder)
                procx.StartInfo.Arguments = """" & ddpFolder & If(ddpFolder.EndsWith("\"), "\", "") & """" & " --with-header -w""" & _ddpname & ".wav"""

                procx.Start()
                procx.BeginOutputReadLine()
                procx.BeginErrorReadLine()
                'Hook up a new handler to the Exited events.
                AddHandler procx.Exited, AddressOf ProcessExited
                If procx.HasExited = True Then
                    procx.Dispose()
                    procx.Close()
                End If


            Catch ex As Exception
            End Try
        End If
    End Sub


    'Gets the write speed text, invoking on the UI thread when needed.
    Private Function GetdrvSpeedText() As String
        ' Needed because ProcessExited calls this off the UI thread.
        If Me.cmbDriveSpeed.InvokeRequired Then
            Dim x As New GetcmbDriveSpeedTextInvoker(AddressOf GetdrvSpeedText)
            Return CStr(Me.cmbDriveSpeed.Invoke(x))
        Else
            Return Me.cmbDriveSpeed.Text
        End If
    End Function

    Private Delegate Function GetcmbDriveSpeedTextInvoker() As String

    'Write DDP On CD
    Private Sub ProcessExited(ByVal sender As Object, ByVal e As EventArgs)
        Dim mydir As String
        Dim delay As String = CStr(GraceTime.Value)
        Dim proc As Process = New Process()
        Dim dev As String = CStr(ComboBox1.SelectedItem)
        On Error Resume Next
        ' Same two-step cut as in CheckCd. A string too short for a Remove keeps the previous dev.
        dev = "dev=" & dev.Trim.Replace(vbTab, "").Remove(6, 59) 'Gets dev= of Cd-rom drive
        dev = "dev=" & dev.Trim.Replace(vbTab, "").Remove(5, 58) 'If Using High Sierra Os
        Dim drvSpeed As String = Me.GetdrvSpeedText()
        ' _ddpname is a bare base name, so this gives "" and the ChDir below fails under On Error
        ' Resume Next. The current directory stays the DDP folder chosen in the click handler.
        mydir = Path.GetDirectoryName(_ddpname)
        ChDir(mydir) 'change directory to where burning files from
        proc.EnableRaisingEvents = True ' Enable the Exited event.
        proc.SynchronizingObject = Me ' Raise Exited on the UI thread: TmrScanMemoryTick shows a message box.
        Dim dir As String = Application.StartupPath & "\tools\"

        proc.StartInfo.FileName = dir & "cdrecord.exe"

        proc.StartInfo.UseShellExecute = False
        proc.StartInfo.RedirectStandardOutput = True
        proc.StartInfo.CreateNoWindow = True
        AddHandler proc.OutputDataReceived, AddressOf Me.UpdatedText
        If chkDummy.Checked = True Then
            If chkEject.Checked = True Then
                ' Example with grace 5 and speed 8: " -v -dummy gracetime=5 dev=... speed=8 -sao
                ' -eject -text cuefile="IMAGE".cue". The four branches differ only by -dummy and
                ' -eject.
                proc.StartInfo.Arguments = String.Concat(" -v -dummy gracetime=", delay, " ", dev, " speed=", drvSpeed, " -sao -eject -text cuefile=""", _ddpname, """.cue")
                proc.Start()
                proc.BeginOutputReadLine()
            Else
                proc.StartInfo.Arguments = String.Concat(" -v -dummy gracetime=", delay, " ", dev, " speed=", drvSpeed, " -sao -text cuefile=""", _ddpname, """.cue")
                proc.Start()
                proc.BeginOutputReadLine()
            End If
        Else
            If chkDummy.Checked = False Then
                If chkEject.Checked = True Then
                    proc.StartInfo.Arguments = String.Concat(" -v gracetime=", delay, " ", dev, " speed=", drvSpeed, " -sao -eject -text cuefile=""", _ddpname, """.cue")
                    proc.Start()
                    proc.BeginOutputReadLine()
                Else
                    proc.StartInfo.Arguments = String.Concat(" -v gracetime=", delay, " ", dev, " speed=", drvSpeed, " -sao -text cuefile=""", _ddpname, """.cue")
                    proc.Start()
                    proc.BeginOutputReadLine()
                End If
            End If
        End If
        ' The timer and the Exited handler below both lead to TmrScanMemoryTick, which deletes the
        ' burn files once cdrecord is gone.
        tmrScanMemory.Start()

        ' Hook up a new handler to the Exited events.
        AddHandler proc.Exited, AddressOf TmrScanMemoryTick
    End Sub

    'Verify Button
    Private Sub BtnVerifyClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        Try

            Dim procx As Process = New Process()

            'Opens folder browser dialog from which user selects their DDP folder
            FolderBrowserDialog1.SelectedPath = ""
            FolderBrowserDialog1.ShowDialog()
            Dim ddpFolder As String = FolderBrowserDialog1.SelectedPath


            'Resets _ddpname variable early, if it already has a value (i.e. from an earlier open/close)
            'and for when the second+ time the code reaches this ddpinfo.exe process, after the first 
            'btnOpen button click.
            _ddpname = Nothing
            Dim files As New DirectoryInfo(ddpFolder)
            For Each fi As FileInfo In files.GetFiles("*.DAT")
                _ddpname = Path.GetFileNameWithoutExtension(fi.Name)
            Next

            'If no DDP directory is selected, then shows an error box, "Please Select A Folder Where DDP Files Are Located."
            'and exits the button click event handler.
            If _ddpname = "" Then
                MsgBox("Please Select A Folder Where DDP Files Are Located.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            _ddpclicked = 1
            _ddpFolder = ddpFolder
            procx.EnableRaisingEvents = True
            procx.StartInfo.FileName = Application.StartupPath & "\tools\ddpinfo.exe"
            procx.StartInfo.UseShellExecute = False
            procx.StartInfo.RedirectStandardOutput = True
            procx.StartInfo.RedirectStandardError = True
            procx.StartInfo.CreateNoWindow = True
            AddHandler procx.OutputDataReceived, AddressOf Me.UpdatedText
            AddHandler procx.ErrorDataReceived, AddressOf Me.UpdatedText
            ChDir(ddpFolder)
            procx.StartInfo.Arguments = """" & ddpFolder & If(ddpFolder.EndsWith("\"), "\", "") & """" & " --with-header -y"
            procx.Start()
            procx.BeginOutputReadLine()
            procx.BeginErrorReadLine()
            ' The message box keeps the UI pumping, so Invoke calls from the output handlers still
            ' reach txtLog while it is open.
            MsgBox("Please wait a few moments while DDP files are being verified")

        Catch ex As Exception
        End Try
    End Sub


    'Open Button
    Private Sub BtnOpenClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        'If DDPClicked = 1, then set the InitialDirectory to the current directory.
        'If the Convert Option has been selected (i.e. done in this instance
        'of the program), then the DDPClicked = 1, otherwise if a cuesheet is 
        'being opened in the Cd-Writer, don't set the initial directory to 
        'what it is.

        'So if DDP was clicked. display the file dialog in the modules folder
        Dim myfile As String
        ' _ddpclicked is 1 once a DDP folder was chosen and made current, so the dialog opens
        ' there.
        If _ddpclicked = 1 Then
            FileFolderDialog.InitialDirectory = CurDir()
            FileFolderDialog.ShowDialog()
            myfile = FileFolderDialog.FileName

        Else
            FileFolderDialog.ShowDialog()
            myfile = FileFolderDialog.FileName
        End If

        lblFile.Text = myfile

    End Sub

    'Burn cuesheet To CD
    Private Sub BtnBurnClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBurn.Click
        Dim mydir As String
        If CheckCd() = False Then
            MsgBox("Please Insert A Blank Disc.") 'CD is not blank
            Exit Sub
        Else 'With CD being blank and btn clicked after converting content
            ' An empty label means no cue file was picked.
            If lblFile.Text = "" Then

                'There is no cuefile
                GoTo cueError
            Else
                Dim delay As String = CStr(GraceTime.Value)
                Dim proc As Process = New Process()
                Dim dev As String = CStr(ComboBox1.SelectedItem)
                On Error Resume Next
                ' Same two-step cut as in CheckCd. A string too short for a Remove keeps the
                ' previous dev.
                dev = "dev=" & dev.Trim.Replace(vbTab, "").Remove(6, 59) 'Gets dev= of Cd-rom drive
                dev = "dev=" & dev.Trim.Replace(vbTab, "").Remove(5, 58) 'If Using High Sierra Os
                Dim drvSpeed As String = Me.cmbDriveSpeed.Text
                Dim fl As String = lblFile.Text
                mydir = Path.GetDirectoryName(fl)
                ' From here on, any error, such as ChDir on a path without a directory, jumps to
                ' cueError.
                On Error GoTo cueError

                ChDir(mydir) 'change directory to where burning files from
                ' Example: C:\CD\disc.cue becomes C:/CD/disc.cue.
                fl = fl.Replace("\", "/") 'replace back slashes to forward slashes
                Dim dir As String = Application.StartupPath & "\tools\"
                proc.StartInfo.FileName = dir & "cdrecord.exe"
                proc.StartInfo.UseShellExecute = False
                proc.StartInfo.RedirectStandardOutput = True
                proc.StartInfo.CreateNoWindow = True
                AddHandler proc.OutputDataReceived, AddressOf Me.UpdatedText
                If chkDummy.Checked = True Then
                    If chkEject.Checked = True Then
                        proc.StartInfo.Arguments = String.Concat(" -v -dummy gracetime=", delay, " ", dev, " speed=", drvSpeed, " -sao -eject -text cuefile=""", fl, """")
                        proc.Start()
                        proc.BeginOutputReadLine()
                    Else
                        proc.StartInfo.Arguments = String.Concat(" -v -dummy gracetime=", delay, " ", dev, " speed=", drvSpeed, " -sao -text cuefile=""", fl, """")
                        proc.Start()
                        proc.BeginOutputReadLine()
                    End If
                Else
                    If chkDummy.Checked = False Then
                        If chkEject.Checked = True Then
                            proc.StartInfo.Arguments = String.Concat(" -v gracetime=", delay, " ", dev, " speed=", drvSpeed, " -sao -eject -text cuefile=""", fl, """")
                            proc.Start()
                            proc.BeginOutputReadLine()
                        Else
                            proc.StartInfo.Arguments = String.Concat(" -v gracetime=", delay, " ", dev, " speed=", drvSpeed, " -sao -text cuefile=""", fl, """")
                            proc.Start()
                            proc.BeginOutputReadLine()
                        End If
                    End If
                End If

                ' Returns so that a successful start does not fall through to cueError.
                Return
            End If
        End If
' Reached by GoTo when no cue file is set, and by On Error GoTo for any error after that point.
cueError:
        MsgBox("Please select a cue file first.") 'chdir failed cuefile not selected

    End Sub

#End Region

#Region "methods"

    Private Sub GeneratePQSheetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneratePQSheetToolStripMenuItem.Click
        Try
            Dim proc As Process = New Process()

            'Opens folder browser dialog from which user selects their DDP folder
            FolderBrowserDialog1.SelectedPath = CStr(_ddpclicked)
            FolderBrowserDialog1.ShowDialog()
            Dim ddpFolder As String = FolderBrowserDialog1.SelectedPath

            'Resets _ddpname variable early, if it already has a value (i.e. from an earlier open/close)
            'and for when the second+ time the code reaches this ddpinfo.exe process, after the first 
            'btnOpen button click.
            _ddpname = Nothing
            Dim files As New DirectoryInfo(ddpFolder)
            For Each fi As FileInfo In files.GetFiles("*.DAT")
                _ddpname = Path.GetFileNameWithoutExtension(fi.Name)
            Next

            'If no DDP directory is selected, then shows an error box, "Please Select A Folder Where DDP Files Are Located."
            'and exits the button click event handler.
            If _ddpname = "" Then
                MsgBox("Please Select A Folder Where DDP Files Are Located.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            proc.StartInfo.FileName = Application.StartupPath & "\tools\ddpinfo.exe"
            proc.StartInfo.UseShellExecute = False
            proc.StartInfo.RedirectStandardOutput = True
            proc.StartInfo.RedirectStandardError = True
            proc.StartInfo.CreateNoWindow = True

            ChDir(ddpFolder)
            proc.StartInfo.Arguments = """" & ddpFolder & If(ddpFolder.EndsWith("\"), "\", "") & """" & " --html"
            proc.Start()
            ' The whole HTML page is read before the save dialog appears, so the UI waits until
            ' ddpinfo closes its output.
            Dim outputValue As String = proc.StandardOutput.ReadToEnd()
            proc.BeginErrorReadLine()

            'MessageBox prompting user to select general location
            'file name
            ' For html createion so user can view pqsheet on web
            Dim saveDialog As New System.Windows.Forms.SaveFileDialog
            With saveDialog
                .DefaultExt = "html"
                .FileName = "PQ Sheet"
                .Filter = "HTML files (*.html)|*.html|All files (*.*)|*.*"
                .FilterIndex = 1
                .OverwritePrompt = True
                .InitialDirectory = FolderBrowserDialog1.SelectedPath
                .Title = "Save PQ Sheet"
            End With

            ' if the DialogResult is correct (OK clicked, no cancel)
            ' then go on
            If saveDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' Get the correct save location to save the log to
                ' FolderBrowserDialogue selectedPath + SaveFileDialogue chosen file name
                Dim chosenPath As String = FolderBrowserDialog1.SelectedPath
                ' SaveFileDialog.FileName is a full path, and Path.Combine returns a rooted second
                ' argument as is. The file therefore goes where the dialog pointed, not
                ' necessarily into the DDP folder.
                Dim myPath As String = IO.Path.Combine(chosenPath, saveDialog.FileName)

                MsgBox("The PQ Sheet was saved if the following directoy:" & vbCrLf & myPath)
                ' False overwrites an existing file.
                My.Computer.FileSystem.WriteAllText(myPath, outputValue, False)
                If OpenInDefaultBrowserToolStripMenuItem.Checked = True Then
                    Process.Start(myPath)
                End If
            End If
            saveDialog.Dispose()
            saveDialog = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        Dim myProcess As Process = New Process()

        Try
            myProcess.StartInfo.FileName = System.Windows.Forms.Application.StartupPath & "\DDP To Cue Writer Read Me.txt"
            Debug.Print(myProcess.StartInfo.FileName)
            myProcess.Start()

        Catch ex As Exception
            MsgBox("An error occurred")
        End Try


    End Sub


#End Region


End Class
