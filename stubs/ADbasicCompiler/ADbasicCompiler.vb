''' <summary>
''' Stand-in for the ADbasic compiler of the device maker (ADbasicCompiler.exe, and ADbasic_C.exe
''' for T12), which cannot be had here. It compiles nothing: it checks the source file and writes
''' the compiled-process file as ADCANdb's bus monitor starts it,
''' <c>/M /LG /P&lt;n&gt; /S&lt;system&gt; "&lt;source&gt;" /ET /O1 /PN1 /PH /PD3000 /V1</c>:
''' <c>&lt;source without extension&gt;.T&lt;processor&gt;&lt;process number&gt;</c> beside the source
''' (/P9 gives T9, /P10 TA, /P11 TB, /P12 TC; the process number is the source header's
''' Process_Number, else 1). The file holds a line with processor, system and process number, then
''' the source. A missing or empty source, or an unknown /P, gives &lt;source&gt;.ERR instead.
''' Other options are accepted and ignored. File names are found as on Windows: backslashes,
''' any case.
''' </summary>
Module ADbasicCompiler

    Function Main(ByVal args() As String) As Integer
        Dim strProzessor As String = "", strSystem As String = "", strQuelle As String = ""
        For Each strArg As String In args
            If strArg.StartsWith("/") AndAlso strArg.IndexOfAny({"."c, "/"c, "\"c}, 1) < 0 Then
                If strArg.ToUpper Like "/P#*" Then strProzessor = strArg.Substring(2)
                If strArg.ToUpper Like "/S*" Then strSystem = strArg.Substring(2)
            Else
                strQuelle = strArg.Replace("\"c, IO.Path.DirectorySeparatorChar)
            End If
        Next
        If strQuelle = "" Then
            Console.Error.WriteLine("usage: ADbasicCompiler /P<processor> /S<system> <source file> [options]")
            Return 2
        End If

        Dim strOrdner As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(strQuelle))
        Dim strBasis As String = IO.Path.Combine(strOrdner, IO.Path.GetFileNameWithoutExtension(strQuelle))
        Dim strDatei As String = Nothing
        If IO.Directory.Exists(strOrdner) Then
            strDatei = Array.Find(IO.Directory.GetFiles(strOrdner), Function(f) String.Equals(IO.Path.GetFileName(f), IO.Path.GetFileName(strQuelle), StringComparison.OrdinalIgnoreCase))
        End If
        Dim strKennung As String = ""
        Select Case strProzessor
            Case "9" : strKennung = "9"
            Case "10" : strKennung = "A"
            Case "11" : strKennung = "B"
            Case "12" : strKennung = "C"
        End Select

        Dim strFehler As String = ""
        If strDatei Is Nothing Then
            strFehler = "The source file " & strQuelle & " was not found."
        ElseIf New IO.FileInfo(strDatei).Length = 0 Then
            strFehler = "The source file " & strQuelle & " is empty."
        ElseIf strKennung = "" Then
            strFehler = "Unknown processor /P" & strProzessor & "."
        End If
        If strFehler <> "" Then
            IO.File.WriteAllText(strBasis & ".ERR", strFehler & Environment.NewLine)
            Console.Error.WriteLine(strFehler)
            Return 1
        End If

        Dim strText As String = IO.File.ReadAllText(strDatei)
        Dim mProzess As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(strText, "^'\s*Process_Number\s*=\s*(\d+)", Text.RegularExpressions.RegexOptions.Multiline)
        Dim strProzessnummer As String = If(mProzess.Success, mProzess.Groups(1).Value, "1")
        ' Written under another name first: ADCANdb loads the file as soon as it exists.
        Dim strZiel As String = strBasis & ".T" & strKennung & strProzessnummer
        IO.File.WriteAllText(strZiel & ".tmp", "ADbasic process T" & strProzessor & " /S" & strSystem & " process " & strProzessnummer & Environment.NewLine & strText)
        If IO.File.Exists(strZiel) Then IO.File.Delete(strZiel)
        IO.File.Move(strZiel & ".tmp", strZiel)
        Return 0
    End Function

End Module
