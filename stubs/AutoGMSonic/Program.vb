' A plain stand-in for the game engine that the editor's Test button starts; the real engine is a
' host program that can't be had here. It reads the level that the editor wrote beside it,
' tempdata.dat, prints what it parsed from it, and exits.
Module Program
    Sub Main()
        ' Under Mono the path that the editor started it by can keep its Windows separators.
        Dim folder As String = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar))
        Dim lines As String() = File.ReadAllLines(Path.Combine(folder, "tempdata.dat"))
        Console.WriteLine("Level: " & lines(0))
        Console.WriteLine("Start: " & lines(1) & ", " & lines(2))
        Console.WriteLine("Room: " & lines(3) & " x " & lines(4))
        For Each m As Match In Regex.Matches(String.Join(" ", lines.Skip(5)), "instance_create\((-?\d+),(-?\d+),(\w+)\)")
            Console.WriteLine(m.Groups(3).Value & " at " & m.Groups(1).Value & ", " & m.Groups(2).Value)
        Next
    End Sub
End Module
