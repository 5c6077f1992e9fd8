Imports System.IO
Imports Microsoft.Modeling.CSharp
Imports Microsoft.Modeling.Languages.Namespaces

Namespace Modeling.Languages

Partial Public Class LanguageCompiler

    ''' <summary>
    ''' Writes each compilation unit as C# source into <paramref name="dir"/>, one file named after
    ''' its source file with the extension ".cs". The driver appends a backslash, the Windows
    ''' separator: backslashes are read as the separator of the platform, and a directory of ""
    ''' (just that backslash) is the current one. The directory is created when missing.
    ''' </summary>
    Public Sub GenerateSource(ByVal dir As String)
        Dim directory As String = If(dir = "\", ".", dir.Replace("\"c, Path.DirectorySeparatorChar))
        IO.Directory.CreateDirectory(directory)
        ' The units are written independently of each other, ThreadsPerPass at a time.
        Pass("Generate Source", Sub() Threading.Tasks.Parallel.ForEach(_forest.CompUnits, New Threading.Tasks.ParallelOptions With {.MaxDegreeOfParallelism = Math.Max(1, _threadsPerPass)},
            Sub(unit As CompilationUnit)
                Dim name As String = Path.GetFileName(unit.FileName.Replace("\"c, Path.DirectorySeparatorChar))
                Using writer As New StreamWriter(Path.Combine(directory, Path.ChangeExtension(name, ".cs")))
                    Call New CSharpSourceWriter(writer).WriteCompilationUnit(unit)
                End Using
            End Sub))
    End Sub
End Class

End Namespace
