Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit

Namespace Modeling.Languages

' The IL listing (-asm): the emission of GenerateCode, run with the ILWriter's text output on.
Partial Public Class LanguageCompiler
    ''' <summary>Where the listing goes while GenerateAsm runs; Nothing otherwise.</summary>
    Private _asm As TextWriter

    ''' <summary>
    ''' Writes <paramref name="asmFile"/>: each type with its kind, name, base type, fields and
    ''' methods, and each body as the instructions GenerateCode emits for it, in the order emitted,
    ''' with labels for branch targets and the try/catch/finally regions. The code is generated into
    ''' a transient in-memory assembly (never saved) through the same calls as a compilation.
    ''' </summary>
    Public Sub GenerateAsm(ByVal asmFile As String, ByVal assemblyName As String, ByVal moduleName As String)
        Dim ab As AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName(assemblyName), AssemblyBuilderAccess.Run)
        Using writer As New StreamWriter(asmFile)
            writer.WriteLine(".assembly " & assemblyName)
            writer.WriteLine(".module " & moduleName)
            _asm = writer
            Try
                GenerateCode(ab.DefineDynamicModule(moduleName))
            Finally
                _asm = Nothing
            End Try
        End Using
    End Sub

    ''' <summary>Opens a type in the listing: its header, its fields and the methods without a body.</summary>
    Private Sub ListType(ByVal t As SourceType)
        If _asm Is Nothing Then Return
        Dim header As String = "." & t.Kind.ToString().ToLowerInvariant() & " " & MemberSymbol.TypeName(t)
        If t.Kind = TypeKind.Enum Then
            header &= " : " & MemberSymbol.TypeName(t.EnumUnderlyingType)
        ElseIf t.BaseType IsNot Nothing Then
            header &= " extends " & MemberSymbol.TypeName(t.BaseType)
        End If
        _asm.WriteLine()
        _asm.WriteLine(header)
        _asm.WriteLine("{")
        Dim bodies As Boolean = Not (t.Kind = TypeKind.Delegate OrElse t.Kind = TypeKind.Interface OrElse t.Kind = TypeKind.Enum)
        For Each m As MemberSymbol In t.Members
            Dim f As FieldSymbol = If(TypeOf m Is EventSymbol, DirectCast(m, EventSymbol).Field, TryCast(m, FieldSymbol))
            If f IsNot Nothing Then _asm.WriteLine("  .field " & f.ToString())
        Next
        For Each m As MethodSymbol In AllMethods(t)
            If Not bodies OrElse m.IsAbstract Then _asm.WriteLine("  .method " & m.ToString() & If(m.IsAbstract, " abstract", ""))
        Next
    End Sub

    Private Sub ListTypeEnd()
        If _asm IsNot Nothing Then _asm.WriteLine("}")
    End Sub

    ''' <summary>Opens a method body in the listing; its instructions follow as the ILWriter emits them.</summary>
    Private Sub ListMethod(ByVal m As MethodSymbol)
        If _asm Is Nothing Then Return
        _asm.WriteLine("  .method " & m.ToString())
        _asm.WriteLine("  {")
    End Sub

    Private Sub ListMethodEnd()
        If _asm IsNot Nothing Then _asm.WriteLine("  }")
    End Sub
End Class

End Namespace
