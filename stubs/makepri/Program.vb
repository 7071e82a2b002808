' Stands in for makepri.exe (the Windows SDK resource tool), only for the command InitSettings runs:
'   makepri.exe dump /if <file.pri> /of <file.xml> /dt detailed [/o]
' It writes a detailed dump (PriInfo > ResourceMap > ResourceMapSubtree... > NamedResource >
' Candidate > Value) of a .pri stand-in, which is plain UTF-8 text:
'   - one resource a line: <subtree>/<subtree>/.../<name><TAB><value>
'     (each "/"-separated segment before the name is a nested ResourceMapSubtree)
'   - "@map<TAB><name>" names the ResourceMap (default: the input file name without ".pri")
'   - "@lang<TAB><tag>" sets the candidates' language (default en-US)
'   - blank lines and lines starting with "#" are ignored
' Exit code 0 on success; 1 with a message for a missing input, an existing output without /o,
' a malformed line or bad arguments.
Module Program

    Private Class Subtree
        Public Name As String
        Public Children As New List(Of Subtree)
        Public Resources As New List(Of String())

        Public Function Child(childName As String) As Subtree
            For Each s As Subtree In Children
                If s.Name = childName Then Return s
            Next
            Dim n As New Subtree With {.Name = childName}
            Children.Add(n)
            Return n
        End Function
    End Class

    Function Main(args As String()) As Integer
        Dim inFile As String = "", outFile As String = "", dumpType As String = "basic", overwrite As Boolean = False
        If args.Length = 0 OrElse args(0).ToLower <> "dump" Then Return Fail("Usage: makepri dump /if <input.pri> /of <output.xml> /dt detailed [/o]")
        Dim i As Integer = 1
        While i < args.Length
            Dim sw As String = args(i).ToLower
            If sw = "/o" Then
                overwrite = True
            ElseIf (sw = "/if" OrElse sw = "/of" OrElse sw = "/dt") AndAlso i + 1 < args.Length Then
                i += 1
                If sw = "/if" Then inFile = args(i) Else If sw = "/of" Then outFile = args(i) Else dumpType = args(i).ToLower
            Else
                Return Fail("Invalid argument: " + args(i) + vbCrLf + "Usage: makepri dump /if <input.pri> /of <output.xml> /dt detailed [/o]")
            End If
            i += 1
        End While
        If inFile = "" OrElse outFile = "" Then Return Fail("The dump command needs /if and /of.")
        If dumpType <> "detailed" Then Return Fail("Unsupported dump type: " + dumpType + " (only detailed is available).")
        If Not IO.File.Exists(inFile) Then Return Fail("Input file not found: " + inFile)
        If IO.File.Exists(outFile) AndAlso Not overwrite Then Return Fail("Output file already exists: " + outFile + " (use /o to overwrite).")

        Dim mapName As String = IO.Path.GetFileNameWithoutExtension(inFile), lang As String = "en-US"
        Dim root As New Subtree
        Dim lineNo As Integer = 0
        For Each line As String In IO.File.ReadAllLines(inFile, Text.Encoding.UTF8)
            lineNo += 1
            If line.Trim = "" OrElse line.StartsWith("#") Then Continue For
            Dim parts As String() = line.Split(ControlChars.Tab)
            If parts.Length <> 2 OrElse parts(0).Trim = "" Then Return Fail(inFile + "(" + lineNo.ToString + "): expected <path>/<name><TAB><value>.")
            If parts(0) = "@map" Then
                mapName = parts(1)
            ElseIf parts(0) = "@lang" Then
                lang = parts(1)
            Else
                Dim segments As String() = parts(0).Trim("/"c).Split("/"c)
                Dim node As Subtree = root
                For s As Integer = 0 To segments.Length - 2
                    node = node.Child(segments(s))
                Next
                node.Resources.Add({segments(segments.Length - 1), parts(1), parts(0).Trim("/"c)})
            End If
        Next

        Try
            Dim settings As New Xml.XmlWriterSettings With {.Indent = True, .Encoding = New Text.UTF8Encoding(False)}
            Using w As Xml.XmlWriter = Xml.XmlWriter.Create(outFile, settings)
                w.WriteStartDocument()
                w.WriteStartElement("PriInfo")
                w.WriteStartElement("ResourceMap")
                w.WriteAttributeString("name", mapName)
                WriteSubtree(w, root, mapName, "Language-" + lang.ToUpper)
                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndDocument()
            End Using
        Catch ex As Exception
            Return Fail("Cannot write " + outFile + ": " + ex.Message)
        End Try
        Console.WriteLine("Successfully dumped " + inFile + " to " + outFile)
        Return 0
    End Function

    Private Sub WriteSubtree(w As Xml.XmlWriter, node As Subtree, mapName As String, qualifiers As String)
        For Each r As String() In node.Resources
            w.WriteStartElement("NamedResource")
            w.WriteAttributeString("name", r(0))
            w.WriteAttributeString("uri", "ms-resource://" + mapName + "/" + r(2))
            w.WriteStartElement("Candidate")
            w.WriteAttributeString("qualifiers", qualifiers)
            w.WriteAttributeString("type", "String")
            w.WriteElementString("Value", r(1))
            w.WriteEndElement()
            w.WriteEndElement()
        Next
        For Each c As Subtree In node.Children
            w.WriteStartElement("ResourceMapSubtree")
            w.WriteAttributeString("name", c.Name)
            WriteSubtree(w, c, mapName, qualifiers)
            w.WriteEndElement()
        Next
    End Sub

    Private Function Fail(message As String) As Integer
        Console.Error.WriteLine("makepri: " + message)
        Return 1
    End Function

End Module
