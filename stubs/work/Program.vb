' Stands in for the helper programs work001.exe (PDF), work002.exe (TIF/TIFF) and work003.exe (ZIP)
' that Form1.multiimage_to_img runs. The same exe is copied under the three names.
' Arguments: ",<input file>,true|false,<work folder>"; "true" hands over only the first page.
' Writes the pages as images into the work folder and lists them, one quoted path per line, in
' <work folder> & "\dest_files.txt", which is where the program reads the list.
Imports System.Diagnostics
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Compression

Module Program

    Function Main(args As String()) As Integer
        ' Mono splits the arguments at spaces and drops the backslashes, so rejoin and split on ",".
        Dim parts() As String = String.Join(" ", args).Split(","c)
        Dim n As Integer = parts.Length
        Dim input As String = FindPath(String.Join(",", parts, 1, n - 3))
        Dim firstOnly As Boolean = (parts(n - 2).Trim().ToLower() = "true")
        Dim folder As String = FindPath(parts(n - 1))

        Dim pages As New List(Of String)
        Select Case Path.GetExtension(input).ToLower()
            Case ".pdf"
                Dim prefix As String = Path.Combine(folder, "page")
                Dim range As String = ""
                If firstOnly Then range = "-f 1 -l 1 "
                Dim p As Process = Process.Start("pdftoppm", "-png -r 150 " & range & Quote(input) & " " & Quote(prefix))
                p.WaitForExit()
                ' pdftoppm pads the page numbers to one width, so name order is page order.
                Dim names() As String = Directory.GetFiles(folder, "page-*.png")
                Array.Sort(names, StringComparer.Ordinal)
                pages.AddRange(names)
            Case ".zip"
                Using z As ZipArchive = ZipFile.OpenRead(input)
                    For Each entry As ZipArchiveEntry In z.Entries
                        Select Case Path.GetExtension(entry.Name).ToLower()
                            Case ".bmp", ".jpg", ".jpeg", ".png", ".gif", ".tif", ".tiff"
                                Dim dest As String = Path.Combine(folder, (pages.Count + 1) & "_" & entry.Name)
                                entry.ExtractToFile(dest, True)
                                pages.Add(dest)
                        End Select
                        If firstOnly And pages.Count = 1 Then Exit For
                    Next
                End Using
            Case Else
                Using img As Image = Image.FromFile(input)
                    Dim count As Integer = img.GetFrameCount(FrameDimension.Page)
                    If firstOnly Then count = 1
                    For i As Integer = 0 To count - 1
                        img.SelectActiveFrame(FrameDimension.Page, i)
                        Dim dest As String = Path.Combine(folder, "page-" & (i + 1) & ".png")
                        img.Save(dest, ImageFormat.Png)
                        pages.Add(dest)
                    Next
                End Using
        End Select

        ' VB's own Write quotes each path, and the program reads it back with VB's Input.
        FileOpen(1, folder & "\dest_files.txt", OpenMode.Output)
        For Each page As String In pages
            WriteLine(1, page)
        Next
        FileClose(1)
        Return 0
    End Function

    ' Returns the path as given when it exists; otherwise the existing path that, with its
    ' backslashes removed, equals the given one (the program's paths are flat names holding "\").
    Function FindPath(given As String) As String
        If File.Exists(given) Or Directory.Exists(given) Then Return given
        Dim current As String = "/"
        For Each part As String In given.Split("/"c)
            If part = "" Then Continue For
            Dim found As String = Path.Combine(current, part)
            For Each entry As String In Directory.GetFileSystemEntries(current)
                If Path.GetFileName(entry).Replace("\", "") = part Then
                    found = entry
                    Exit For
                End If
            Next
            current = found
        Next
        Return current
    End Function

    ' Quotes one argument for Mono's shell-style splitting of ProcessStartInfo.Arguments.
    Function Quote(s As String) As String
        Return """" & s.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

End Module
