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

    Public Sub New(ByVal forest As CompilationForest, ByVal reporter As ErrorReporter)
        _forest = forest
        _reporter = reporter
        _clrImporter = New ClrImporter()
        _context = New CompilerContext()
    End Sub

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

    ''' <summary>Type checks every compilation unit; False when an error was reported.</summary>
    Public Function TypeCheck() As Boolean
        Dim fileName As String = If(_forest.CompUnits.Count > 0, _forest.CompUnits(0).FileName, "")
        _reporter.ReportError(fileName, 1, 1, "type checking is not implemented yet")
        Return False
    End Function

    Public Sub GenerateCode(ByVal m As ModuleBuilder)
        Throw New NotImplementedException("code generation is not implemented yet")
    End Sub

    Public Sub GenerateAsm(ByVal asmFile As String, ByVal assemblyName As String, ByVal moduleName As String)
        Throw New NotImplementedException("the IL listing is not implemented yet")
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

''' <summary>What the passes share: the compiler extensions and the symbols declared.</summary>
Public Class CompilerContext
    Private _extensions As New List(Of Tools.QueryRewrite.QueryTranslator)

    Public Sub RegisterCompilerExtension(ByVal extension As Tools.QueryRewrite.QueryTranslator)
        _extensions.Add(extension)
    End Sub

    Public Sub PrintSymbols(ByVal writer As TextWriter)
        Throw New NotImplementedException("the symbol listing is not implemented yet")
    End Sub
End Class

End Namespace
