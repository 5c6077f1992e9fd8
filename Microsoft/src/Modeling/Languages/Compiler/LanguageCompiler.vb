Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit

Namespace Modeling.Languages

''' <summary>
''' The back end: type checks the parsed forest against the loaded assemblies and generates an
''' assembly, an IL listing or C# source from it.
''' </summary>
Partial Public Class LanguageCompiler
    Private _forest As CompilationForest
    Private _reporter As ErrorReporter
    Private _clrImporter As ClrImporter
    Private _context As CompilerContext
    Private _provider As Microsoft.Modeling.CSharp.CSharpProvider
    Private _threadsPerPass As Integer = 1
    Private _passTimer As Microsoft.Modeling.Timer
    Private _assemblyName As String
    Private _module As ModuleBuilder

    Public Sub New(ByVal forest As CompilationForest, ByVal reporter As ErrorReporter)
        _forest = forest
        _reporter = reporter
        _clrImporter = New ClrImporter()
        _context = New CompilerContext()
    End Sub

    ''' <summary>The C# rules in use.</summary>
    Public ReadOnly Property Provider() As Microsoft.Modeling.CSharp.CSharpProvider
        Get
            Return _provider
        End Get
    End Property

    Public ReadOnly Property ClrImporter() As ClrImporter
        Get
            Return _clrImporter
        End Get
    End Property

    Public ReadOnly Property Context() As CompilerContext
        Get
            Return _context
        End Get
    End Property

    Public Property ThreadsPerPass() As Integer
        Get
            Return _threadsPerPass
        End Get
        Set(ByVal value As Integer)
            _threadsPerPass = value
        End Set
    End Property

    Public Property PassTimer() As Microsoft.Modeling.Timer
        Get
            Return _passTimer
        End Get
        Set(ByVal value As Microsoft.Modeling.Timer)
            _passTimer = value
        End Set
    End Property

    Public Property AssemblyName() As String
        Get
            Return _assemblyName
        End Get
        Set(ByVal value As String)
            _assemblyName = value
        End Set
    End Property

    Public Sub RegisterLanguageProvider(ByVal provider As Microsoft.Modeling.CSharp.CSharpProvider)
        _provider = provider
    End Sub

    ''' <summary>
    ''' Declares the types and members the sources declare, binds every name and checks every
    ''' expression and statement by the C# rules; False when an error was reported.
    ''' </summary>
    Public Function TypeCheck() As Boolean
        If _provider Is Nothing Then _provider = New Microsoft.Modeling.CSharp.CSharpProvider()
        _provider.Compiler = Me
        Dim errorsBefore As Integer = _reporter.ErrorCount
        _context.RunExtensions(_forest)
        Pass("Declare", AddressOf DeclareAll)
        Pass("Type Check", AddressOf CheckAll)
        Return _reporter.ErrorCount = errorsBefore
    End Function

    ''' <summary>Defines every declared type and member in the module and emits the IL of every body.</summary>
    Public Sub GenerateCode(ByVal m As ModuleBuilder)
        _module = m
        Pass("Generate Code", AddressOf EmitAll)
        ResolveOverridesForSave()
    End Sub

    Private Sub Pass(ByVal name As String, ByVal work As Action)
        If _passTimer IsNot Nothing Then _passTimer.Enter(name)
        work()
        If _passTimer IsNot Nothing Then _passTimer.Exit(True)
    End Sub

    ''' <summary>Reports an error at the node's position.</summary>
    Friend Sub ReportError(ByVal node As IAst, ByVal message As String)
        If Suppressed() Then Return
        _reporter.ReportError(node.FileName, node.StartLine, node.StartColumn, message)
    End Sub

    Friend Sub ReportError(ByVal token As ParseTokenReference, ByVal message As String)
        If Suppressed() Then Return
        _reporter.ReportError(token.FileName, token.StartLine, token.StartColumn, message)
    End Sub

    ''' <summary>A construct of a later section of the language: reported, never compiled.</summary>
    Friend Sub NotSupported(ByVal node As IAst, ByVal what As String)
        ReportError(node, what & " are not supported yet")
    End Sub
End Class

''' <summary>
''' Loads the assemblies whose types the program may use: the runtime support (mscorlib, System),
''' the language support (System.Core) and the referenced files.
''' </summary>
Public Class ClrImporter
    Private _reflectionOnlyLoad As Boolean
    Private _assemblies As New List(Of Assembly)

    Public Property ReflectionOnlyLoad() As Boolean
        Get
            Return _reflectionOnlyLoad
        End Get
        Set(ByVal value As Boolean)
            _reflectionOnlyLoad = value
        End Set
    End Property

    ''' <summary>The assemblies loaded, in the order they were loaded.</summary>
    Public ReadOnly Property Assemblies() As List(Of Assembly)
        Get
            Return _assemblies
        End Get
    End Property

    Public Sub LoadRuntimeSupport()
        Load(GetType(Object).Assembly, True)
        Load(GetType(Uri).Assembly, True)
    End Sub

    Public Sub LoadLanguageSupport()
        Load(GetType(System.Linq.Enumerable).Assembly, True)
    End Sub

    ''' <summary>Adds an assembly; system marks one the runtime itself provides.</summary>
    Public Sub Load(ByVal assembly As Assembly, ByVal system As Boolean)
        If Not _assemblies.Contains(assembly) Then _assemblies.Add(assembly)
    End Sub

    Public Sub Load(ByVal fileName As String, ByVal system As Boolean)
        Dim path As String = IO.Path.GetFullPath(fileName)
        If _reflectionOnlyLoad Then
            Load(Assembly.ReflectionOnlyLoadFrom(path), system)
        Else
            Load(Assembly.LoadFrom(path), system)
        End If
    End Sub
End Class

''' <summary>What the passes share: the compiler extensions and the types the sources declare.</summary>
Public Class CompilerContext
    Private _extensions As New List(Of Tools.QueryRewrite.QueryTranslator)
    Private _types As New List(Of SourceType)

    Public Sub RegisterCompilerExtension(ByVal extension As Tools.QueryRewrite.QueryTranslator)
        _extensions.Add(extension)
    End Sub

    ''' <summary>Lets each extension rewrite the forest before names are bound.</summary>
    Friend Sub RunExtensions(ByVal forest As CompilationForest)
        For Each extension As Tools.QueryRewrite.QueryTranslator In _extensions
            extension.Translate(forest)
        Next
    End Sub

    ''' <summary>The declared types, enclosing types before their nested ones, in source order.</summary>
    Public ReadOnly Property Types() As List(Of SourceType)
        Get
            Return _types
        End Get
    End Property

    ''' <summary>Lists each declared type (kind, name, base types) and under it each member with its signature.</summary>
    Public Sub PrintSymbols(ByVal writer As TextWriter)
        For Each t As SourceType In _types
            Dim bases As New List(Of String)
            If t.Kind = TypeKind.Enum Then
                bases.Add(MemberSymbol.TypeName(t.EnumUnderlyingType))
            ElseIf t.Kind = TypeKind.Class AndAlso t.BaseType IsNot GetType(Object) Then
                bases.Add(MemberSymbol.TypeName(t.BaseType))
            End If
            For Each i As Type In t.Interfaces
                bases.Add(MemberSymbol.TypeName(i))
            Next
            writer.WriteLine(t.Kind.ToString().ToLowerInvariant() & " " & MemberSymbol.TypeName(t) & If(bases.Count > 0, " : " & String.Join(", ", bases.ToArray()), ""))
            For Each m As MemberSymbol In t.Members
                Dim f As FieldSymbol = TryCast(m, FieldSymbol)
                Dim value As String = ""
                If f IsNot Nothing AndAlso f.IsConstant AndAlso f.State = 2 Then value = " = " & Convert.ToString(f.ConstantValue, Globalization.CultureInfo.InvariantCulture)
                writer.WriteLine("    " & m.ToString() & value)
            Next
        Next
    End Sub
End Class

End Namespace
