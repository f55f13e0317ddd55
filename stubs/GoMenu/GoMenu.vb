' Stand-in, written for this project, for the cloud menu uploader C:\GoBK\GoMenu.exe that AP103
' starts in HQM mode; the cloud platform it talks to cannot be had here, so this program keeps the
' list of items stopped for sale on this machine:
'   GoMenu stop NAME     adds NAME to the list
'   GoMenu unstop NAME   removes NAME from the list
'   GoMenu stopitem      writes the list, comma-separated on one line (UTF-8), to C:\GoBK\Out.txt
' Out.txt is named by the same path string AP103 reads. On Windows that is the folder C:\GoBK; on
' Linux a backslash is an ordinary file-name character, so it is the file literally named
' "C:\GoBK\Out.txt" in the working folder, which AP103 passes on to the programs it starts. The list
' (GoMenuStop.txt, one name a line) is kept in the folder of Out.txt, so every copy of this program
' started from that working folder shares it.
Module GoMenu

    Private Const OutFile As String = "C:\GoBK\Out.txt"

    Function Main(ByVal args() As String) As Integer
        Dim listFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(IO.Path.GetFullPath(OutFile)), "GoMenuStop.txt")
        Dim utf8 As New Text.UTF8Encoding(False)
        Dim names As New List(Of String)
        If IO.File.Exists(listFile) Then names.AddRange(IO.File.ReadAllLines(listFile, utf8).Where(Function(s) s <> ""))
        Dim cmd As String = If(args.Length > 0, args(0).ToLower(), "")
        Dim name As String = If(args.Length > 1, args(1), "")
        Select Case cmd
            Case "stop"
                If Not names.Contains(name) Then names.Add(name)
            Case "unstop"
                names.Remove(name)
            Case "stopitem"
                IO.File.WriteAllText(OutFile, String.Join(",", names) & vbCrLf, utf8)
                Return 0
            Case Else
                Console.Error.WriteLine("usage: GoMenu stop NAME | unstop NAME | stopitem")
                Return 1
        End Select
        IO.File.WriteAllLines(listFile, names, utf8)
        Return 0
    End Function

End Module
