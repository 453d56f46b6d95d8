Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts FrmMain as the program does, pumps its messages and answers its dialogs: each message
''' box is recorded and closed, each file or folder dialog gets the next queued path.
''' </summary>
Module Ui

    Public ReadOnly Tools As String = Path.Combine(Application.StartupPath, "tools")
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Paths As New Queue(Of String)
    Private WithEvents Answerer As New System.Windows.Forms.Timer With {.Interval = 50}
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Shows a new window, its settings read from where the last one saved them.</summary>
    Public Function Start() As FrmMain
        WindowsApplication1.My.MySettings.Default.Reload()
        Messages.Clear()
        Paths.Clear()
        Answerer.Stop()
        Answerer.Start()
        Dim form As New FrmMain()
        form.Show()
        Return form
    End Function

    ''' <summary>The stand-in's drives: writer 0,0,0 holding the given disc, 1,0,0 a complete one.</summary>
    Public Sub Drives(ByVal disc As String)
        File.WriteAllText(Path.Combine(Tools, "drives.txt"), "0,0,0;STANDIN;CD Writer One;1.00;" & disc & vbLf & "1,0,0;STANDIN;CD Writer Two;1.00;complete" & vbLf)
    End Sub

    Public Function Disc(ByVal drive As Integer) As String
        Return File.ReadAllLines(Path.Combine(Tools, "drives.txt"))(drive).Split(";"c)(4)
    End Function

    Public Sub WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until done()
            Assert.True(Now < limit, "Timed out")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim kind As Type = dialog.GetType()
            If kind.Name = "MessageBoxForm" Then
                Messages.Add(CStr(kind.GetField("msgbox_text", Hidden).GetValue(dialog)))
                dialog.DialogResult = DialogResult.OK
            ElseIf kind.Name = "DialogForm" AndAlso Paths.Count > 0 Then
                Dim owner As Object = kind.GetField("owner", Hidden).GetValue(dialog)
                If TypeOf owner Is FolderBrowserDialog Then
                    CType(owner, FolderBrowserDialog).SelectedPath = Paths.Dequeue()
                    dialog.DialogResult = DialogResult.OK
                Else
                    CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(owner), ComboBox).Text = Paths.Dequeue()
                    CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(owner), Button).PerformClick()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' A DDP 2.00 set in a new folder: two tracks of 6 and 4 sectors starting at sector 150, ISRC
    ''' on track 1, CD-Text, and md5 and sfv files over the image and the PQ descriptor.
    ''' </summary>
    Public Function DdpSet() As String
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        File.WriteAllBytes(Path.Combine(dir, "IMAGE.DAT"), Enumerable.Range(0, 23520).Select(Function(i) CByte(i Mod 251)).ToArray())
        File.WriteAllText(Path.Combine(dir, "DDPID"), "DDP 2.00" & "0123456789012".PadRight(120))
        File.WriteAllText(Path.Combine(dir, "PQDESCR"), String.Concat({"000000000000", "010000000000", "010100000200", "020000000204", "020100000206", "AA0100000210"}.Select(Function(p) ("VVVS" & p).PadRight(64))))
        File.WriteAllText(Path.Combine(dir, "CDTEXT.BIN"), New String("T"c, 72))
        File.WriteAllText(Path.Combine(dir, "DDPMS"), MapPacket("D0", 23520, 150, "", "01", "USXYZ2600001", "IMAGE.DAT") &
            MapPacket("S0", 384, 0, "PQ DESCR", "", "", "PQDESCR") & MapPacket("S0", 72, 0, "CDTEXT", "", "", "CDTEXT.BIN"))
        File.WriteAllText(Path.Combine(dir, "IMAGE.md5"), "f067bd31565ab2597b5d7d6b48141814  IMAGE.DAT" & vbLf & "afbcdd6f85861f3bd57195ea309ec0e1  PQDESCR" & vbLf)
        File.WriteAllText(Path.Combine(dir, "IMAGE.sfv"), "; CRC32" & vbLf & "IMAGE.DAT A18BE3EE" & vbLf & "PQDESCR 150ADDFB" & vbLf)
        Return dir
    End Function

    Private Function MapPacket(ByVal type As String, ByVal length As Integer, ByVal start As Integer, ByVal subCode As String, ByVal track As String, ByVal isrc As String, ByVal name As String) As String
        Return ("VVVM" & type & Space(8) & length.ToString("D8") & start.ToString("D8") & subCode.PadRight(25) & track.PadRight(4) & isrc.PadRight(12) & name.Length.ToString("D3") & name).PadRight(128)
    End Function

End Module
