' A small working replacement for ddpinfo, the DDP file-set reader FrmMain runs: no package serves
' one. It reads a DDP 2.00 set (DDPID, DDPMS, the PQ descriptor, the audio image and any CD-Text
' stream) and takes only the options FrmMain passes:
'   ddpinfo "<dir>" [--with-header] [-w<NAME.wav>] [-y] [--html]
Module Ddpinfo

    Private ReadOnly Ascii As Encoding = Encoding.ASCII

    ''' <summary>A DDPMS packet: one data stream of the set.</summary>
    Private Class Stream
        Public Type, SubCode, Name, Isrc As String
        Public Length, Start As Long
        Public Track As Integer
    End Class

    Function Main(ByVal args As String()) As Integer
        Dim dir As String = args(0)
        For Each name As String In {"DDPID", "DDPMS"}
            If Not File.Exists(Path.Combine(dir, name)) Then Return Missing(name)
        Next
        Dim id As Byte() = File.ReadAllBytes(Path.Combine(dir, "DDPID"))
        Dim upc As String = Field(id, 8, 13)
        Dim map As Byte() = File.ReadAllBytes(Path.Combine(dir, "DDPMS"))
        Dim streams As New List(Of Stream)
        For p As Integer = 0 To map.Length - 128 Step 128
            If Field(map, p, 4) <> "VVVM" Then Continue For
            streams.Add(New Stream With {.Type = Field(map, p + 4, 2), .Length = Number(Field(map, p + 14, 8)),
                .Start = Number(Field(map, p + 22, 8)), .SubCode = Field(map, p + 30, 8), .Track = CInt(Number(Field(map, p + 55, 2))),
                .Isrc = Field(map, p + 59, 12), .Name = Field(map, p + 74, CInt(Number(Field(map, p + 71, 3))))})
        Next
        ' A stream without a length in the map is its whole file.
        For Each s As Stream In streams
            If Not File.Exists(Path.Combine(dir, s.Name)) Then Return Missing(s.Name)
            If s.Length = 0 Then s.Length = New FileInfo(Path.Combine(dir, s.Name)).Length
        Next
        Dim images As List(Of Stream) = streams.Where(Function(s) s.Type = "D0").ToList()
        Dim pq As Stream = streams.FirstOrDefault(Function(s) s.SubCode = "PQ DESCR")
        Dim cdText As Stream = streams.FirstOrDefault(Function(s) s.SubCode = "CDTEXT" OrElse s.Name = "CDTEXT.BIN")
        If images.Count = 0 OrElse pq Is Nothing Then
            Console.Error.WriteLine("No audio image or PQ descriptor in the map.")
            Return 1
        End If

        ' PQ descriptor: track, index and absolute time in frames, lead-in and lead-out left out.
        Dim entries As New List(Of String())
        Dim descriptor As Byte() = File.ReadAllBytes(Path.Combine(dir, pq.Name))
        For p As Integer = 0 To descriptor.Length - 64 Step 64
            Dim track As String = Field(descriptor, p + 4, 2)
            If Field(descriptor, p, 4) = "VVVS" AndAlso track <> "00" AndAlso track <> "AA" Then
                entries.Add({track, Field(descriptor, p + 6, 2), Field(descriptor, p + 8, 8)})
            End If
        Next

        If args.Contains("--html") Then
            Console.Write(PqSheet(upc, entries, streams))
            Return 0
        End If
        Console.WriteLine(Field(id, 0, 8) & "  UPC/EAN: " & upc)
        For Each s As Stream In streams
            Console.WriteLine(String.Format("{0,-17} {1,-2} {2,-8} start {3}, {4} bytes", s.Name, s.Type, s.SubCode, s.Start, s.Length))
        Next
        For Each e As String() In entries
            Console.WriteLine("Track " & e(0) & " index " & e(1) & "  " & CueTime(Frames(e(2))))
        Next

        Dim wav As String = args.Where(Function(a) a.StartsWith("-w")).Select(Function(a) a.Substring(2)).FirstOrDefault()
        If wav IsNot Nothing Then
            Dim withHeader As Boolean = args.Contains("--with-header")
            WriteWav(dir, wav, images, withHeader)
            WriteCue(wav, entries, images(0).Start, withHeader, cdText IsNot Nothing)
            If cdText IsNot Nothing Then
                File.Copy(Path.Combine(dir, cdText.Name), Path.ChangeExtension(wav, "cdt"), True)
                Console.WriteLine("Wrote " & Path.ChangeExtension(wav, "cdt"))
            End If
        End If
        If args.Contains("-y") Then Return Verify(dir)
        Return 0
    End Function

    Private Function Missing(ByVal name As String) As Integer
        Console.Error.WriteLine(name & ": No such file or directory")
        Return 1
    End Function

    Private Function Field(ByVal data As Byte(), ByVal offset As Integer, ByVal length As Integer) As String
        Return Ascii.GetString(data, offset, Math.Max(0, Math.Min(length, data.Length - offset))).Trim()
    End Function

    Private Function Number(ByVal text As String) As Long
        Return If(text = "", 0, CLng(text))
    End Function

    ''' <summary>hhmmssff to frames, 75 a second.</summary>
    Private Function Frames(ByVal time As String) As Long
        Return ((CLng(time.Substring(0, 2)) * 60 + CLng(time.Substring(2, 2))) * 60 + CLng(time.Substring(4, 2))) * 75 + CLng(time.Substring(6, 2))
    End Function

    Private Function CueTime(ByVal frames As Long) As String
        Return String.Format("{0:00}:{1:00}:{2:00}", frames \ 4500, frames \ 75 Mod 60, frames Mod 75)
    End Function

    ''' <summary>The audio image, after a RIFF/WAVE header (44.1 kHz, 16 bit, stereo) when asked.</summary>
    Private Sub WriteWav(ByVal dir As String, ByVal wav As String, ByVal images As List(Of Stream), ByVal withHeader As Boolean)
        Using output As New FileStream(wav, FileMode.Create), writer As New BinaryWriter(output)
            Dim size As Long = images.Sum(Function(s) s.Length)
            If withHeader Then
                writer.Write(Ascii.GetBytes("RIFF")) : writer.Write(CInt(size + 36)) : writer.Write(Ascii.GetBytes("WAVEfmt "))
                writer.Write(16) : writer.Write(CShort(1)) : writer.Write(CShort(2)) : writer.Write(44100) : writer.Write(176400)
                writer.Write(CShort(4)) : writer.Write(CShort(16)) : writer.Write(Ascii.GetBytes("data")) : writer.Write(CInt(size))
            End If
            For Each s As Stream In images
                Using input As FileStream = File.OpenRead(Path.Combine(dir, s.Name))
                    Dim left As Long = s.Length
                    Dim buffer(65535) As Byte
                    Do While left > 0
                        Dim read As Integer = input.Read(buffer, 0, CInt(Math.Min(buffer.Length, left)))
                        If read = 0 Then Exit Do
                        writer.Write(buffer, 0, read)
                        left -= read
                    Loop
                End Using
            Next
        End Using
        Console.WriteLine("Wrote " & wav)
    End Sub

    ''' <summary>A cue sheet: a TRACK per track and an INDEX per PQ entry, timed from the image's start.</summary>
    Private Sub WriteCue(ByVal wav As String, ByVal entries As List(Of String()), ByVal start As Long, ByVal withHeader As Boolean, ByVal hasCdText As Boolean)
        Dim cue As New StringBuilder()
        If hasCdText Then cue.AppendLine("CDTEXTFILE """ & Path.GetFileName(Path.ChangeExtension(wav, "cdt")) & """")
        cue.AppendLine("FILE """ & Path.GetFileName(wav) & """ " & If(withHeader, "WAVE", "BINARY"))
        Dim track As String = Nothing
        For Each e As String() In entries
            If e(0) <> track Then
                track = e(0)
                cue.AppendLine("  TRACK " & track & " AUDIO")
            End If
            Dim time As Long = Frames(e(2)) - start
            If time >= 0 Then cue.AppendLine("    INDEX " & e(1) & " " & CueTime(time))
        Next
        File.WriteAllText(Path.ChangeExtension(wav, "cue"), cue.ToString())
        Console.WriteLine("Wrote " & Path.ChangeExtension(wav, "cue"))
    End Sub

    ''' <summary>Checks every *.md5 (md5sum format) and *.sfv (CRC32) file in the folder.</summary>
    Private Function Verify(ByVal dir As String) As Integer
        Dim failed As Integer, found As Boolean
        For Each list As String In Directory.GetFiles(dir)
            Dim kind As String = Path.GetExtension(list).ToLowerInvariant()
            If kind <> ".md5" AndAlso kind <> ".sfv" Then Continue For
            found = True
            For Each line As String In File.ReadAllLines(list)
                If line.Trim() = "" OrElse line.StartsWith(";") Then Continue For
                Dim name, expected As String
                If kind = ".md5" Then
                    expected = line.Substring(0, 32)
                    name = line.Substring(34)
                Else
                    expected = line.Substring(line.LastIndexOf(" "c) + 1)
                    name = line.Substring(0, line.LastIndexOf(" "c)).Trim()
                End If
                Dim file As String = Path.Combine(dir, name)
                If Not IO.File.Exists(file) Then
                    Console.WriteLine(name & ": No such file or directory")
                    failed += 1
                    Continue For
                End If
                Dim actual As String = If(kind = ".md5", Md5(file), Crc32(file))
                Dim ok As Boolean = String.Equals(actual, expected, StringComparison.OrdinalIgnoreCase)
                If Not ok Then failed += 1
                Console.WriteLine(Path.GetFileName(list) & ": " & name & ": " & If(ok, "OK", "FAILED"))
            Next
        Next
        If Not found Then Console.WriteLine("No MD5 or CRC32 checksum files found.")
        Return If(failed = 0, 0, 1)
    End Function

    Private Function Md5(ByVal file As String) As String
        Using hash As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create(), input As FileStream = IO.File.OpenRead(file)
            Return BitConverter.ToString(hash.ComputeHash(input)).Replace("-", "")
        End Using
    End Function

    Private Function Crc32(ByVal file As String) As String
        Dim crc As UInteger = &HFFFFFFFFUI
        For Each b As Byte In IO.File.ReadAllBytes(file)
            crc = crc Xor b
            For bit As Integer = 0 To 7
                crc = If((crc And 1UI) = 1UI, (crc >> 1) Xor &HEDB88320UI, crc >> 1)
            Next
        Next
        Return (Not crc).ToString("X8")
    End Function

    ''' <summary>The PQ sheet page: UPC/EAN, then a row per track and index with its time and ISRC.</summary>
    Private Function PqSheet(ByVal upc As String, ByVal entries As List(Of String()), ByVal streams As List(Of Stream)) As String
        Dim page As New StringBuilder()
        page.AppendLine("<html><head><title>PQ Sheet</title></head><body>")
        page.AppendLine("<h1>PQ Sheet</h1><p>UPC/EAN: " & upc & "</p>")
        page.AppendLine("<table border=""1""><tr><th>Track</th><th>Index</th><th>Time</th><th>ISRC</th></tr>")
        For Each e As String() In entries
            Dim isrc As Stream = streams.FirstOrDefault(Function(s) s.Track = CInt(e(0)) AndAlso s.Isrc <> "")
            page.AppendLine("<tr><td>" & e(0) & "</td><td>" & e(1) & "</td><td>" & CueTime(Frames(e(2))) & "</td><td>" & If(isrc Is Nothing, "", isrc.Isrc) & "</td></tr>")
        Next
        page.AppendLine("</table></body></html>")
        Return page.ToString()
    End Function

End Module
