Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>-asm: the IL listing qc writes for a program.</summary>
Public Class AsmTests

    <Fact>
    Public Sub ListsInstructionsLabelsAndRegions()
        Dim file As String = Source(
            "class P { static int Sum(int n) { int s = 0; for (int i = 0; i < n; i++) { try { s += i; } finally { System.Console.Write(s); } } return s; }" & vbLf &
            "  static void Main() { System.Console.WriteLine(""hello""); Sum(3); } }")
        Dim r = Run("-asm", file)
        Assert.True(r.Item1 = 0, r.Item3)
        Dim asm As String = IO.File.ReadAllText(Path.ChangeExtension(file, ".asm")).Replace(vbCr, "")
        Assert.Contains(".class P extends object", asm)
        Dim main As String = asm.Substring(asm.IndexOf(".method static void P.Main()"))
        Assert.Matches("^[^}]*ldstr ""hello""\n\s*call System\.Console::Void WriteLine\(System\.String\)", main)
        Dim sum As String = asm.Substring(asm.IndexOf(".method static int P.Sum(int)"))
        sum = sum.Substring(0, sum.IndexOf(vbLf & "  }"))
        ' The loop jumps back to a label marked before it; the try ends with a leave to the end of the block.
        Dim back As Match = Regex.Match(sum, "brtrue (L\d+)")
        Assert.True(back.Success AndAlso sum.IndexOf(back.Groups(1).Value & ":") < back.Index, sum)
        Assert.Matches("\.try \{\n(\s+\S.*\n)*\s+leave (L\d+)\n\s+\} finally \{\n(\s+\S.*\n)*\s+endfinally\n\s+\}\n\s+\2:", sum)
    End Sub
End Class
