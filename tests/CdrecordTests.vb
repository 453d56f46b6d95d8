Public Class CdrecordTests

    ''' <summary>A cue sheet of two tracks, 6 and 4 sectors, in one wav file, in a new folder.</summary>
    Private Function CueSheet() As String
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        File.WriteAllBytes(Path.Combine(dir, "disc.wav"), New Byte(44 + 10 * 2352 - 1) {})
        ' Track 2's INDEX 01 at frame 6 ends track 1 after 6 sectors. Track 2, the last, runs to
        ' the end of the file: 10 - 6 = 4 sectors.
        File.WriteAllText(Path.Combine(dir, "disc.cue"), "FILE ""disc.wav"" WAVE" & vbLf & "  TRACK 01 AUDIO" & vbLf & "    INDEX 01 00:00:00" & vbLf & "  TRACK 02 AUDIO" & vbLf & "    INDEX 01 00:00:06" & vbLf)
        Return Path.Combine(dir, "disc.cue")
    End Function

    Private Sub Write(ByVal form As FrmMain, ByVal simulate As Boolean, ByVal graceTime As Integer, Optional ByVal writer As Integer = 0)
        form.ComboBox2.SelectedIndex = writer
        form.chkDummy.Checked = simulate
        form.chkEject.Checked = False
        form.GraceTime.Value = graceTime
        Paths.Enqueue(CueSheet())
        form.btnOpen.PerformClick()
        form.btnBurn.PerformClick()
    End Sub

    <Fact>
    Public Sub WritesTheOpenedCueSheet()
        For Each simulate As Boolean In {True, False}
            Drives("empty")
            Dim form As FrmMain = Start()
            Write(form, simulate, 1)
            WaitFor(Function() form.txtLog.Text.Contains("Fixating time:") AndAlso Process.GetProcessesByName("cdrecord").Length = 0)
            ' With 6 sectors, 6 \ 75 gives 0 seconds and (6 Mod 75) * 100 \ 75 gives 8 hundredths,
            ' so the time is 00:00.08. With 4 sectors the same steps give 400 \ 75 = 5.
            Assert.Contains("Track 01: audio    0 MB (00:00.08) 6 sectors", form.txtLog.Text)
            Assert.Contains("Track 02: audio    0 MB (00:00.05) 4 sectors", form.txtLog.Text)
            Assert.Equal(If(simulate, "empty", "complete"), Disc(0))
            form.Close()
        Next
    End Sub

    <Fact>
    Public Sub WriteNeedsACueSheetAndABlankDiscInTheSelectedWriter()
        Drives("empty")
        Dim form As FrmMain = Start()
        form.btnBurn.PerformClick()
        Assert.Equal({"Please select a cue file first."}, Messages)

        Messages.Clear()
        ' Writer 1 always holds a complete disc in the drives Drives writes, so the burn is
        ' refused.
        Write(form, False, 1, writer:=1)
        Assert.Equal({"Please Insert A Blank Disc."}, Messages)
        WaitFor(Function() Process.GetProcessesByName("cdrecord").Length = 0)
        Assert.Equal({"empty", "none"}, {Disc(0), Disc(1)})
        form.Close()
    End Sub

    <Fact>
    Public Sub ClosingWaitsForTheEndOfTheCountdown()
        Drives("empty")
        Dim form As FrmMain = Start()
        Write(form, False, 2)
        WaitFor(Function() form.txtLog.Text.Contains("1 Seconds"))
        form.Close()
        ' Closing at "1 Seconds" is refused with a message, and the form stays open until the
        ' write is fixated.
        Assert.Equal({"Please wait until CD writing is finished"}, Messages)
        Assert.False(form.IsDisposed)
        WaitFor(Function() form.txtLog.Text.Contains("Fixating time:"))
        form.Close()
        Assert.True(form.IsDisposed)

        ' Closed before the countdown ends, cdrecord is ended and the disc stays blank.
        Drives("empty")
        form = Start()
        Write(form, False, 5)
        WaitFor(Function() form.txtLog.Text.Contains("5 Seconds"))
        form.Close()
        Assert.True(form.IsDisposed)
        ' At "5 Seconds" about five seconds of countdown remain. Exiting within two seconds
        ' therefore shows the process was ended, not finished.
        WaitFor(Function() Process.GetProcessesByName("cdrecord").Length = 0, 2)
        Assert.Equal("empty", Disc(0))
    End Sub

End Class
