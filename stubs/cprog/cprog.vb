' Stand-in for cprog.exe, the phone's dialer: "cprog -url tel:NUMBER" prints the number it was asked
' to dial, and adds the same line to dialed.log beside itself.
Module cprog
    Sub Main(ByVal args As String())
        Dim line As String = "Dialing " & String.Join(" ", args).Replace("-url tel:", "")
        Console.WriteLine(line)
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dialed.log"), line & Environment.NewLine)
    End Sub
End Module
