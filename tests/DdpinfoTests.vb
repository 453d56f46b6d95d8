Imports System.Text

Public Class DdpinfoTests

    <Fact>
    Public Sub VerifyChecksEveryChecksumFile()
        Dim dir As String = DdpSet()
        Dim form As FrmMain = Start()
        Paths.Enqueue(dir)
        form.btnVerify.PerformClick()
        Dim results As String() = {"IMAGE.md5: IMAGE.DAT: OK", "IMAGE.md5: PQDESCR: OK", "IMAGE.sfv: IMAGE.DAT: OK", "IMAGE.sfv: PQDESCR: OK"}
        WaitFor(Function() results.All(Function(r) form.txtLog.Text.Contains(r)))

        Dim image As String = Path.Combine(dir, "IMAGE.DAT")
        Dim bytes As Byte() = File.ReadAllBytes(image)
        ' Flipping one bit of IMAGE.DAT changes both its MD5 and its CRC32. PQDESCR is untouched,
        ' so only the IMAGE.DAT rows turn FAILED.
        bytes(1000) = CByte(bytes(1000) Xor 1)
        File.WriteAllBytes(image, bytes)
        form.txtLog.ResetText()
        Paths.Enqueue(dir)
        form.btnVerify.PerformClick()
        results = {"IMAGE.md5: IMAGE.DAT: FAILED", "IMAGE.md5: PQDESCR: OK", "IMAGE.sfv: IMAGE.DAT: FAILED", "IMAGE.sfv: PQDESCR: OK"}
        WaitFor(Function() results.All(Function(r) form.txtLog.Text.Contains(r)))

        ' An empty subfolder holds neither DDPID nor DDPMS.
        Paths.Enqueue(Directory.CreateDirectory(Path.Combine(dir, "empty")).FullName)
        form.btnVerify.PerformClick()
        Assert.Equal("Please Select A Folder Where DDP Files Are Located.", Messages.Last)
        form.Close()
    End Sub

    <Fact>
    Public Sub ConvertWritesWavCueAndCdText()
        Dim dir As String = DdpSet()
        Dim form As FrmMain = Start()
        Paths.Enqueue(dir)
        form.btnConvert.PerformClick()
        WaitFor(Function() form.txtLog.Text.Contains("Wrote IMAGE.cdt"))
        Dim wav As Byte() = File.ReadAllBytes(Path.Combine(dir, "IMAGE.wav"))
        ' In the 44-byte RIFF header, "RIFF" sits at offset 0, "WAVEfmt " at 8 and "data" at 36.
        Assert.Equal("RIFF WAVEfmt  data", Encoding.ASCII.GetString(wav, 0, 4) & " " & Encoding.ASCII.GetString(wav, 8, 8) & " " & Encoding.ASCII.GetString(wav, 36, 4))
        ' The sample rate is at offset 24 and the data size at 40. 23520 is the D0 packet's
        ' length, ten 2352-byte sectors.
        Assert.Equal({44100, 23520}, {BitConverter.ToInt32(wav, 24), BitConverter.ToInt32(wav, 40)})
        Assert.Equal(File.ReadAllBytes(Path.Combine(dir, "IMAGE.DAT")), wav.Skip(44))
        ' Cue times are PQ frames minus the image start of 150. Track 1 index 1 at 00000200 is 150
        ' frames, which gives 00:00:00. Track 2 index 0 at 154 gives 4, and index 1 at 156 gives
        ' 6. Track 1 index 0 at frame 0 would be negative, so it has no INDEX line, though its
        ' TRACK line stays.
        Assert.Equal({"CDTEXTFILE ""IMAGE.cdt""", "FILE ""IMAGE.wav"" WAVE", "  TRACK 01 AUDIO", "    INDEX 01 00:00:00",
                      "  TRACK 02 AUDIO", "    INDEX 00 00:00:04", "    INDEX 01 00:00:06"}, File.ReadAllLines(Path.Combine(dir, "IMAGE.cue")))
        Assert.Equal(File.ReadAllBytes(Path.Combine(dir, "CDTEXT.BIN")), File.ReadAllBytes(Path.Combine(dir, "IMAGE.cdt")))

        File.Delete(Path.Combine(dir, "IMAGE.cdt"))
        form.txtLog.ResetText()
        ' The same folder given with a trailing backslash must still yield the cdt file.
        Paths.Enqueue(dir & "\")
        form.btnConvert.PerformClick()
        WaitFor(Function() form.txtLog.Text.Contains("Wrote IMAGE.cdt"))
        Assert.True(File.Exists(Path.Combine(dir, "IMAGE.cdt")))
        form.Close()
    End Sub

    <Fact>
    Public Sub PqSheetIsSavedWhereTheDialogPoints()
        Dim dir As String = DdpSet()
        Dim page As String = Path.Combine(Directory.CreateDirectory(Path.Combine(dir, "sheets")).FullName, "PQ.html")
        Dim form As FrmMain = Start()
        form.OpenInDefaultBrowserToolStripMenuItem.Checked = False
        Paths.Enqueue(dir)
        ' The first queued path answers the folder dialog and the second answers the save dialog.
        Paths.Enqueue(page)
        form.GeneratePQSheetToolStripMenuItem.PerformClick()
        Dim html As String = File.ReadAllText(page)
        Assert.Contains("UPC/EAN: 0123456789012", html)
        ' The PQ sheet shows absolute times: 150 frames print as 00:02:00. The ISRC comes from the
        ' D0 packet, whose track is 01.
        Assert.Contains("<tr><td>01</td><td>01</td><td>00:02:00</td><td>USXYZ2600001</td></tr>", html)
        ' No packet carries an ISRC for track 2, so its cell stays empty.
        Assert.Contains("<tr><td>02</td><td>01</td><td>00:02:06</td><td></td></tr>", html)
        form.Close()
    End Sub

    <Fact>
    Public Sub MissingDdpFileClearsTheLog()
        Dim dir As String = DdpSet()
        ' DDPMS still names PQDESCR, so the conversion stops at the missing file.
        File.Delete(Path.Combine(dir, "PQDESCR"))
        Dim form As FrmMain = Start()
        Paths.Enqueue(dir)
        form.btnConvert.PerformClick()
        WaitFor(Function() Messages.Contains("Please select a folder where the DDP files are located"))
        Assert.Equal("", form.txtLog.Text.Trim())
        Assert.False(File.Exists(Path.Combine(dir, "IMAGE.wav")))
        form.Close()
    End Sub

End Class
