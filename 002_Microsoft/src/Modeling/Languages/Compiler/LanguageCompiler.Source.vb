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
        For Each unit As CompilationUnit In _forest.CompUnits
            Dim name As String = Path.GetFileName(unit.FileName.Replace("\"c, Path.DirectorySeparatorChar))
            Using writer As New StreamWriter(Path.Combine(directory, Path.ChangeExtension(name, ".cs")))
                Call New CSharpSourceWriter(writer).WriteCompilationUnit(unit)
            End Using
        Next
    End Sub
End Class

End Namespace
