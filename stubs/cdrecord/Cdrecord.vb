' Stand-in for cdrecord and the CD writers it commands: this machine has no writer. It answers
' only what FrmMain passes: -scanbus, dev=X -media-info, dev=X -eject, and the write
' -v [-dummy] gracetime=N dev=X speed=S -sao [-eject] -text cuefile=FILE.
' The drives and the disc in each live in drives.txt beside it; edit that file to insert a disc.
Module Cdrecord

    Private ReadOnly DrivesFile As String = Path.Combine(Path.GetDirectoryName(Process.GetCurrentProcess().MainModule.FileName), "drives.txt")

    Function Main(ByVal args As String()) As Integer
        Dim lines As String() = File.ReadAllLines(DrivesFile)
        If args.Contains("-scanbus") Then
            For Each line As String In lines.Where(Function(l) Not l.StartsWith("#"))
                Dim d As String() = line.Split(";"c)
                Dim bus As String() = d(0).Split(","c)
                Console.WriteLine(vbTab & d(0) & vbTab & String.Format("{0,3}) '{1}' '{2}' '{3}' Removable CD-ROM",
                    CInt(bus(0)) * 100 + CInt(bus(1)), Fit(d(1), 8), Fit(d(2), 16), Fit(d(3), 4)))
            Next
            Return 0
        End If

        Dim dev As String = OptionValue(args, "dev=")
        Dim index As Integer = Array.FindIndex(lines, Function(l) l.StartsWith(dev & ";"))
        If dev Is Nothing OrElse index < 0 Then
            Console.WriteLine("cdrecord: No such device: dev=" & dev)
            Return 1
        End If
        Dim drive As String() = lines(index).Split(";"c)
        Dim disc As String = drive(4)

        If args.Contains("-media-info") Then
            If disc = "none" Then
                Console.WriteLine("cdrecord: No disk / Wrong disk!")
                Return 1
            End If
            Console.WriteLine("disk status:                 " & disc)
            Return 0
        End If

        Dim cuefile As String = OptionValue(args, "cuefile=")
        If cuefile IsNot Nothing Then
            Dim result As Integer = Write(args, cuefile, drive(1).Trim & " " & drive(2).Trim, disc)
            If result <> 0 Then Return result
            If Not args.Contains("-dummy") Then disc = "complete"
        End If
        If args.Contains("-eject") Then disc = "none"
        drive(4) = disc
        lines(index) = String.Join(";", drive)
        File.WriteAllLines(DrivesFile, lines)
        Return 0
    End Function

    ''' <summary>
    ''' Reads the cue sheet and the files it names, refuses a disc that is not blank, then prints
    ''' the tracks, counts down the grace time and "writes".
    ''' </summary>
    Private Function Write(ByVal args As String(), ByVal cuefile As String, ByVal driveName As String, ByVal disc As String) As Integer
        If Not File.Exists(cuefile) Then
            Console.WriteLine(cuefile & ": No such file or directory")
            Return 1
        End If
        Dim cueDir As String = Path.GetDirectoryName(Path.GetFullPath(cuefile))
        ' Each track: its number, the sectors of its file, and the start of INDEX 01 in that file.
        Dim tracks As New List(Of Integer())
        Dim sectors As Integer, number As Integer
        For Each line As String In File.ReadAllLines(cuefile).Select(Function(l) l.Trim)
            Dim words As String() = line.Split(" "c)
            If words(0) = "FILE" OrElse words(0) = "CDTEXTFILE" Then
                Dim name As String = Path.Combine(cueDir, line.Split(""""c)(1))
                If Not File.Exists(name) Then
                    Console.WriteLine(name & ": No such file or directory")
                    Return 1
                End If
                If words(0) = "FILE" Then
                    Dim length As Long = New FileInfo(name).Length
                    If words.Last = "WAVE" Then length -= 44
                    sectors = CInt(Math.Ceiling(length / 2352))
                End If
            ElseIf words(0) = "TRACK" Then
                number = CInt(words(1))
            ElseIf words(0) = "INDEX" AndAlso words(1) = "01" Then
                Dim t As String() = words(2).Split(":"c)
                tracks.Add({number, sectors, (CInt(t(0)) * 60 + CInt(t(1))) * 75 + CInt(t(2))})
            End If
        Next

        If disc <> "empty" Then
            Console.WriteLine("cdrecord: Cannot write: disk is " & disc & ", not blank.")
            Return 1
        End If
        Dim dummy As Boolean = args.Contains("-dummy")
        Console.WriteLine("Device: '" & driveName & "'")
        Dim total As Integer
        For i As Integer = 0 To tracks.Count - 1
            ' A track ends where the next one in the same file starts, or at the end of its file.
            Dim last As Boolean = i = tracks.Count - 1 OrElse tracks(i + 1)(2) <= tracks(i)(2)
            Dim length As Integer = If(last, tracks(i)(1), tracks(i + 1)(2)) - tracks(i)(2)
            total += length
            Console.WriteLine(String.Format("Track {0:00}: audio {1,4} MB ({2:00}:{3:00}.{4:00}) {5} sectors",
                tracks(i)(0), length * 2352 \ 1048576, length \ 4500, length \ 75 Mod 60, (length Mod 75) * 100 \ 75, length))
        Next
        Console.WriteLine("Total size: " & total * 2352 \ 1048576 & " MB, " & total & " sectors")
        Console.WriteLine("Starting to write CD at speed " & OptionValue(args, "speed=") & " in " & If(dummy, "dummy ", "") & "SAO mode for single session.")
        Dim grace As String = OptionValue(args, "gracetime=")
        Console.WriteLine("Last chance to quit, starting " & If(dummy, "dummy", "real") & " write in " & grace & " seconds.")
        For second As Integer = CInt(grace) To 1 Step -1
            Console.WriteLine("   " & second & " Seconds")
            Threading.Thread.Sleep(1000)
        Next
        For Each track As Integer() In tracks
            Console.WriteLine(String.Format("Track {0:00}: written.", track(0)))
        Next
        Console.WriteLine("Fixating...")
        Console.WriteLine("Fixating time:    1.000s")
        Return 0
    End Function

    Private Function OptionValue(ByVal args As String(), ByVal name As String) As String
        Dim arg As String = args.FirstOrDefault(Function(a) a.StartsWith(name))
        Return If(arg Is Nothing, Nothing, arg.Substring(name.Length))
    End Function

    Private Function Fit(ByVal text As String, ByVal width As Integer) As String
        Return text.PadRight(width).Substring(0, width)
    End Function

End Module
