' Stand-in for the Source SDK's texture compiler vtex.exe, which can't be had here; a compiler is
' not rebuilt. Given options (such as -quiet), -game and the mod folder, and a .tga path, as Make
' materials passes them, it refuses when the mod folder holds no gameinfo.txt, else writes
' <name>.vtf into the matching folder under "materials" (the .tga's folder with "materialsrc"
' replaced by "materials"): a VTF header (signature, version 7.2, the width and height
' from the .tga header) followed by the .tga's image bytes as they are, not converted.
Module Program

    Function Main(ByVal args() As String) As Integer
        Dim sTga As String = args.LastOrDefault(Function(a) Not a.StartsWith("-"))
        If sTga Is Nothing Then
            Console.Error.WriteLine("vtex: no .tga file given")
            Return 1
        End If
        Dim iGame As Integer = Array.IndexOf(args, "-game")
        If iGame < 0 OrElse iGame + 1 >= args.Length OrElse Not IO.File.Exists(IO.Path.Combine(args(iGame + 1), "gameinfo.txt")) Then
            Console.Error.WriteLine("vtex: no -game folder holding gameinfo.txt given")
            Return 1
        End If
        Dim data() As Byte
        Try
            data = IO.File.ReadAllBytes(sTga)
        Catch ex As Exception
            Console.Error.WriteLine("vtex: cannot read " & sTga & ": " & ex.Message)
            Return 1
        End Try
        ' TGA header: id length (0), colour map type (1), image type (2), colour map length (5)
        ' and entry size in bits (7), width (12) and height (14).
        Dim iWidth, iHeight, iImageStart As Integer
        If data.Length >= 18 Then
            iWidth = BitConverter.ToUInt16(data, 12)
            iHeight = BitConverter.ToUInt16(data, 14)
            iImageStart = 18 + data(0) + If(data(1) = 1, BitConverter.ToUInt16(data, 5) * ((data(7) + 7) \ 8), 0)
        End If
        If data.Length < 18 OrElse data(1) > 1 OrElse Not {1, 2, 3, 9, 10, 11}.Contains(data(2)) OrElse iWidth = 0 OrElse iHeight = 0 OrElse iImageStart > data.Length Then
            Console.Error.WriteLine("vtex: " & sTga & " is not a readable .tga file")
            Return 1
        End If

        Dim iCut As Integer = sTga.LastIndexOfAny({"\"c, "/"c})
        Dim sFolder As String = If(iCut < 0, ".", sTga.Substring(0, iCut)).Replace("materialsrc", "materials")
        Dim sName As String = sTga.Substring(iCut + 1)
        If sName.Contains(".") Then sName = sName.Substring(0, sName.LastIndexOf("."))
        Dim sVtf As String = sFolder & If(iCut < 0, "/", sTga.Chars(iCut)) & sName & ".vtf"

        Dim header(79) As Byte
        System.Text.Encoding.ASCII.GetBytes("VTF").CopyTo(header, 0)
        BitConverter.GetBytes(7).CopyTo(header, 4)
        BitConverter.GetBytes(2).CopyTo(header, 8)
        BitConverter.GetBytes(80).CopyTo(header, 12)
        BitConverter.GetBytes(CUShort(iWidth)).CopyTo(header, 16)
        BitConverter.GetBytes(CUShort(iHeight)).CopyTo(header, 18)
        BitConverter.GetBytes(CUShort(1)).CopyTo(header, 24)
        Try
            IO.Directory.CreateDirectory(sFolder)
            Using output As New IO.FileStream(sVtf, IO.FileMode.Create)
                output.Write(header, 0, header.Length)
                output.Write(data, iImageStart, data.Length - iImageStart)
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("vtex: cannot write " & sVtf & ": " & ex.Message)
            Return 1
        End Try
        If Not args.Contains("-quiet") Then Console.WriteLine("vtex: wrote " & sVtf)
        Return 0
    End Function

End Module
