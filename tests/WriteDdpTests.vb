''' <summary>
''' Runs the DDP burn button end to end: a dummy write onto an empty drive must log its progress,
''' leave image and checksum files, and keep the disc empty; a click with a complete disc must only
''' ask for a blank disc.
''' </summary>
Public Class WriteDdpTests

    <Fact>
    Public Sub WriteDdpConvertsWritesAndCleansUp()
        Drives("empty")
        Dim dir As String = DdpSet()
        Dim form As FrmMain = Start()
        form.ComboBox2.SelectedIndex = 0
        form.chkDummy.Checked = True
        form.chkEject.Checked = False
        form.cmbDriveSpeed.Text = "16"
        form.GraceTime.Value = 1
        ' The directory is queued before the click, so it is already waiting in Paths when the
        ' burn starts.
        Paths.Enqueue(dir)
        form.btnBrnDPP.PerformClick()
        ' Waits for both the completion message and the fixating line, so the log checks below see
        ' the whole run.
        WaitFor(Function() Messages.Contains("Burning Complete") AndAlso form.txtLog.Text.Contains("Fixating time:"))
        Assert.Contains("Starting to write CD at speed 16 in dummy SAO mode", form.txtLog.Text)
        Assert.Contains("starting dummy write in 1 seconds.", form.txtLog.Text)
        Assert.Contains("Track 02: audio    0 MB (00:00.05) 4 sectors", form.txtLog.Text)
        Assert.Equal({"IMAGE.DAT", "IMAGE.md5", "IMAGE.sfv"}, Directory.GetFiles(dir, "IMAGE.*").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        ' A dummy write leaves the disc empty.
        Assert.Equal("empty", Disc(0))

        Drives("complete")
        Messages.Clear()
        form.btnBrnDPP.PerformClick()
        Assert.Equal({"Please Insert A Blank Disc"}, Messages)
        Assert.False(File.Exists(Path.Combine(dir, "IMAGE.wav")))
        form.Close()
    End Sub

End Class
