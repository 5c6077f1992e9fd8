' Drives a command-line compile from start to finish. Load turns the argument list into option
' flags and file names, expanding option files in later rounds. ParseFiles runs each file through
' the preprocessor and parser, either one after another or through ConcurrentParserDriver. Compile
' then type checks the resulting forest and produces a single output chosen by the flags. The
' option fields are shared state: ProcessOption or the public properties write them, and
' ParseFiles and Compile only read them, except that Compile and SetPathName rewrite the output
' and name fields just before emitting.
Imports System.IO
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Tools.QueryRewrite
Imports Microsoft.Modeling.Languages.Namespaces
Imports Microsoft.Modeling.Preprocessor
Imports System.Reflection.Emit
Imports Microsoft.Modeling.CSharp

Namespace Languages.CSharp

  ''' <summary>
  ''' Holds every compile setting as a field, filled either from command-line options or through the
  ''' public properties. Execute is the entry point that runs parsing and compiling with those
  ''' settings.
  ''' </summary>
  Public Class CCSharpCompiler
    ''' <summary>
    ''' The default thread count comes from the NUMBER_OF_PROCESSORS environment variable. The
    ''' reference list starts empty so that each -reference option can append to it.
    ''' </summary>
    Public Sub New()
      timer = New Microsoft.Modeling.Timer
      _references = New List(Of String)
      _threadsPerPass = Int32.Parse(System.Environment.GetEnvironmentVariable("NUMBER_OF_PROCESSORS"))
    End Sub

    ''' <summary>
    ''' Exe and Dll share one emit path, and the module file name from SetPathName decides the
    ''' extension. Asm writes a text file and Source writes generated source. None matches no branch
    ''' in Compile, so Compile returns False.
    ''' </summary>
    Public Enum TargetType
      Asm
      Dll
      Exe
      None
      Source
    End Enum

    ''' <summary>
    ''' Returns 0 on success and -1 when the arguments are empty or unusable or the single combined
    ''' compile fails. In individual mode each file is parsed and compiled alone; failures are only
    ''' printed, and the method still returns 0.
    ''' </summary>
    Public Overloads Function Execute(ByVal argv() As String, ByVal errorReporter As ErrorReporter) As Integer
      Me._fileNames = Me.Load(argv, errorReporter)
      If Me._fileNames Is Nothing Then
        CCSharpCompiler.Usage()
        Return -1
      End If
      If Me._individualFiles Then
        For Each fileName As String In Me._fileNames
          Dim fs As List(Of String) = New List(Of String)
          fs.Add(fileName)
          ' Clears the shared reporter's count so that errors from an earlier file do not make
          ' Compile reject this one.
          errorReporter.ErrorCount = 0
          Dim forest As CompilationForest = ParseFiles(fs, errorReporter)
          If forest Is Nothing Then
            Console.WriteLine("got null forest for {0}", fileName)
          Else
            Dim success As Boolean = Me.Compile(forest, errorReporter, fs)
            If Not success Then
              Console.WriteLine("got compiler error for {0}", fileName)
            End If
          End If
        Next
      Else
        Dim forest As CompilationForest = ParseFiles(Me._fileNames, errorReporter)

        ' In lex-only mode ParseFiles has already printed the tokens and returned Nothing, so this
        ' return has to come before the null check, which would otherwise print usage.
        If Me._lexOnly Then
          Return 0
        End If

        If forest Is Nothing Then
          CCSharpCompiler.Usage()
          Return -1
        End If

        Dim forestToCompile As CompilationForest
        ' With -cloneast the passes run on the copy returned by CloneAst rather than on the forest
        ' the parser produced.
        If (Me._cloneAst) Then
          forestToCompile = forest.CloneAst(Of CompilationForest)()
        Else
          forestToCompile = forest
        End If
        Dim success As Boolean = Me.Compile(forestToCompile, errorReporter, Me._fileNames)
        If Not success Then
          Return -1
        End If
      End If
      Return 0
    End Function

    ''' <summary>
    ''' Gates run in a fixed order: key file, version file, tree dump, syntax errors, parse-only,
    ''' output naming, imports, type check. After a successful type check exactly one output is
    ''' produced, in this priority: print, symbols, Exe/Dll, Source, Asm. Returns False on any
    ''' failure.
    ''' </summary>
    Private Function Compile(ByVal forest As CompilationForest, ByVal reporter As ErrorReporter, ByVal files As IList(Of String)) As Boolean
      Dim keyPair As System.Reflection.StrongNameKeyPair = Nothing
      If Me._keyfile IsNot Nothing Then
        If Not File.Exists(Me._keyfile) Then
          Console.WriteLine("No such key file: {0}", Me._keyfile)
          Return False
        End If
        Using fileStream As FileStream = File.OpenRead(Me._keyfile)
          keyPair = New System.Reflection.StrongNameKeyPair(fileStream)
        End Using
      End If

      Dim assemblyVersion As Version = Nothing
      If Me._versionFile IsNot Nothing Then
        Dim fullversion As System.Version = New System.Version(File.ReadAllText(Me._versionFile).Trim())
        assemblyVersion = New Version(fullversion.Major, fullversion.Minor, 0, 0)
      End If

      If Me._seeTree Then
        Me.Print(forest)
        Return True
      End If

      ' With -ig, errors recorded during parsing are discarded so type checking still runs.
      If Me._tolerateSyntaxErrors Then
        reporter.ErrorCount = 0
      Else
        If reporter.ErrorCount <> 0 And Not Me._parseOnly Then
          Return False
        End If
      End If

      ' Parse-only runs succeed here even when syntax errors were reported, because the earlier
      ' error check is skipped for them.
      If Me._parseOnly Then
        Return True
      End If

      If reporter.ErrorCount > 0 Then
        Return False
      End If

      ' For one source file without -out, the output is named after the source. For example,
      ' "src/foo.cs" loses its extension to become "src/foo", and then "src\foo". Files with other
      ' extensions keep the current _outfile, which defaults to "a".
      If forest.CompUnits.Count() = 1 AndAlso Not Me.explicitOutfile Then
        Dim unit As CompilationUnit = forest.CompUnits(0)
        If (unit.FileName.EndsWith(".q") OrElse unit.FileName.EndsWith(".qc") OrElse unit.FileName.EndsWith(".cs")) Then
          Me._outfile = unit.FileName.Substring(0, unit.FileName.LastIndexOf("."c))
          Me._outfile = Me._outfile.Replace("/"c, "\"c)
        End If
      End If

      ' Must run before emission, because moduleName, assemblyName and assemblyPath are read
      ' below.
      SetPathName(Me._outfile)

      ' All imports and the language provider are registered on this compiler before TypeCheck,
      ' which is the first pass that uses them.
      Dim comp As LanguageCompiler = New LanguageCompiler(forest, reporter)
      comp.ClrImporter.ReflectionOnlyLoad = Me._reflectionOnly
      If Me._showTimes Then
        Me.timer.Enter("Load Imports")
      End If
      If Me._importRuntime Then
        comp.ClrImporter.LoadRuntimeSupport()
      End If
      If Me._importLanguageSupport Then
        comp.ClrImporter.LoadLanguageSupport()
      End If
      If Me._importVb Then
        ' Loads the assembly that holds the Visual Basic runtime operators, and only when -vb was
        ' given.
        comp.ClrImporter.Load(GetType(Microsoft.VisualBasic.CompilerServices.Operators).Assembly, True)
      End If

      ' register actual behavior, not test mock
      comp.RegisterLanguageProvider(New Microsoft.Modeling.CSharp.CSharpProvider())

      Dim item As String
      ' Each reference path has its surrounding quotes stripped before loading, in the order the
      ' options appeared.
      For Each item In _references
        comp.ClrImporter.Load(item.Trim(New Char() {""""c}), False)
      Next

      If Me._showTimes Then
        Me.timer.Exit(True)
      End If
      Dim passes As QueryTranslator
      ' The query translator is registered as a compiler extension only in 3.0 mode; otherwise
      ' passes stays Nothing.
      If Me._useCSharp30 Then
        passes = New QueryTranslator()
        comp.Context.RegisterCompilerExtension(passes)
      End If
      comp.ThreadsPerPass = Me._threadsPerPass
      If Me._showTimes Then
        ' The pass timer is attached only with -timer, so per-pass timing is collected just in
        ' that mode.
        comp.PassTimer = Me.timer
      End If
      comp.AssemblyName = Me.assemblyName
      ' A failed type check returns before any printing or output.
      If Not comp.TypeCheck() Then
        Return False
      ElseIf Me._printAfterTypeCheck Then
        If Me._printSymbols Then
          comp.Context.PrintSymbols(Console.Out)
        End If
        Me.Print(forest)
        Return True
      ElseIf Me._printSymbols Then
        comp.Context.PrintSymbols(Console.Out)
        Return True
      ElseIf (Me._target = TargetType.Exe) Or (Me._target = TargetType.Dll) Then
        Dim assemblyName As New System.Reflection.AssemblyName()
        assemblyName.Name = Me.assemblyName
        If keyPair IsNot Nothing Then
          assemblyName.KeyPair = keyPair
        End If

        If assemblyVersion IsNot Nothing Then
          assemblyName.Version = assemblyVersion
        End If
        ' Save access allows the assembly to be written to disk. ReflectionOnly is added to match
        ' the importer setting made earlier from the same flag.
        Dim access As AssemblyBuilderAccess = AssemblyBuilderAccess.Save
        If Me._reflectionOnly Then
          access = access Or AssemblyBuilderAccess.ReflectionOnly
        End If
        ' When SetPathName found no folder in the output path, the empty directory is passed as
        ' Nothing rather than as an empty string.
        Dim assembly As System.Reflection.Emit.AssemblyBuilder = _
            System.AppDomain.CurrentDomain.DefineDynamicAssembly(assemblyName, _
                                                                 access, _
                                                                  If(Me.assemblyPath = "", Nothing, Me.assemblyPath))

        If Me._showTimes Then
          Me.timer.Enter("Emit Code")
        End If

        ' find System.Runtime.CompilerServices.CompilationRelaxationsAttribute
        Dim relaxesType As System.Type
        relaxesType = System.Type.GetType("System.Runtime.CompilerServices.CompilationRelaxationsAttribute")
        Dim relaxesConstructor As System.Reflection.ConstructorInfo = relaxesType.GetConstructor(New System.Type() {GetType(Int32)})
        Debug.Assert(relaxesType IsNot Nothing)
        ' Set the constant to be CompilationRelaxations.NoStringInterning without a
        ' reference to the target type.
        Dim relaxesAttributeBuilder As New System.Reflection.Emit.CustomAttributeBuilder(relaxesConstructor, New Object() {CInt(8)})
        assembly.SetCustomAttribute(relaxesAttributeBuilder)

        Dim debuggableType As System.Type = GetType(System.Diagnostics.DebuggableAttribute)
        Dim debuggableConstructor As System.Reflection.ConstructorInfo = debuggableType.GetConstructor(New System.Type() {GetType(System.Diagnostics.DebuggableAttribute.DebuggingModes)})
        ' Marks the emitted assembly as built for debugging, with JIT optimizations disabled.
        Dim debuggableAttibuteBuilder As New System.Reflection.Emit.CustomAttributeBuilder(debuggableConstructor, New Object() {System.Diagnostics.DebuggableAttribute.DebuggingModes.DisableOptimizations Or System.Diagnostics.DebuggableAttribute.DebuggingModes.Default})
        assembly.SetCustomAttribute(debuggableAttibuteBuilder)

        ' moduleName serves as both the module name and the file name, with symbol information
        ' turned on. Saving under the same name makes this module the file written to disk.
        Dim m As ModuleBuilder = assembly.DefineDynamicModule(Me.moduleName, moduleName, True)
        comp.GenerateCode(m)
        assembly.Save(Me.moduleName)
        If Me._showTimes Then
          Me.timer.Exit(True)
        End If
        Return True
      ElseIf Me._target = TargetType.Source Then
        ' A backslash is appended to the directory, which defaults to "output" unless
        ' -generatesource gave one.
        comp.GenerateSource(Me._generatedSourceDir + "\")
        Return True
      ElseIf Me._target = TargetType.Asm Then
        ' The text file takes the assembly name, so an output of "bin\foo.exe" produces "foo.asm".
        Dim asmFileName As String = Me.assemblyName + ".asm"
        If Me._showTimes Then
          Me.timer.Enter("Generate Asm")
        End If
        comp.GenerateAsm(asmFileName, Me.assemblyName, Me.moduleName)
        If Me._showTimes Then
          Me.timer.Exit(True)
        End If
        Return True
      Else
        Return False
      End If
    End Function

    ''' <summary>
    ''' Returns Nothing when argv is empty or when any option is unknown; Execute turns either case
    ''' into the usage message. Otherwise it returns the file names with quotes stripped. Options
    ''' are handled in rounds: tokens read from an option file go into [next] and are processed in
    ''' the following round, so option files can nest. For example, "a.cs -opt:x.txt", where x.txt
    ''' holds "-timer b.cs", yields the files a.cs then b.cs, with the timer enabled.
    ''' </summary>
    Private Function Load(ByVal argv() As String, ByVal reporter As ErrorReporter) As List(Of String)
      If argv.Length = 0 Then
        Return Nothing
      End If
      Dim it As List(Of String) = New List(Of String)(argv)
      Dim files As List(Of String) = New List(Of String)
      While it.Count > 0
        Dim [next] As List(Of String) = New List(Of String)
        Dim sawUnknownOption As Boolean = False

        For Each item As String In it
          ' Empty arguments are skipped; anything that does not start with "-" or "/" is treated
          ' as a file name.
          If item.Length > 0 Then
            If (item(0) = "-"c OrElse item(0) = "/"c) Then
              sawUnknownOption = Me.ProcessOption(item, [next])
            Else
              files.Add(item.Trim(New Char() {""""c}))
            End If
          End If
          ' Unknown options stop processing at once, without looking at the remaining arguments.
          If sawUnknownOption Then
            Return Nothing
          End If
        Next


        it = [next]
      End While
      Return (files)
    End Function

    ''' <summary>
    ''' Returns the parsed forest, or Nothing in lex-only mode or when a file fails to parse. The
    ''' concurrent path is taken only when more than one thread is configured, there is more than
    ''' one file, no -parsedef was given, and verbose parsing is off. Every other case parses
    ''' sequentially.
    ''' </summary>
    Private Function ParseFiles(ByVal files As IList(Of String), ByVal reporter As ErrorReporter) As CompilationForest
      If Me._lexOnly Then
        Dim parser As CCSharp20Parser = New CCSharp20Parser
        Dim tokenLexer As Lexer = DirectCast(parser.Lexer, Lexer)
        For Each item As String In files
          TokenReader.PrintTokens(Console.Out, tokenLexer, item.Trim(New Char() {""""c}), reporter, False)
        Next
        Return Nothing
      End If
      Dim timerName As String = "Parse"
      If Me._showTimes Then
        Me.timer.[Enter](timerName)
      End If
      Dim units As List(Of CompilationUnit) = New List(Of CompilationUnit)
      If (Me._threadsPerPass > 1) AndAlso (files.Count > 1) AndAlso (Me._parseDef Is Nothing) AndAlso (Not Me._parseVerbose) Then
        ' parse the files concurrently
        If _useCSharp30 Then
          Dim driver = New ConcurrentParserDriver(Of CCSharp30Parser)(Me._threadsPerPass, reporter)
          units = driver.Parse(files)
        Else
          Dim driver = New ConcurrentParserDriver(Of CCSharp20Parser)(Me._threadsPerPass, reporter)
          units = driver.Parse(files)
        End If
        ' The driver returns Nothing if any file failed. The timer is closed before returning so
        ' that its Enter and Exit calls stay paired.
        If units Is Nothing Then
          If Me._showTimes Then
            Me.timer.[Exit](True)
          End If
          Return Nothing
        End If
      Else
        ' parse the files sequentially
        Dim parser As LexerParser = Nothing
        If _useCSharp30 Then
          parser = New CCSharp30Parser
        Else
          parser = New CCSharp20Parser
        End If
        If Me._parseDef Is Nothing Then
          units = New List(Of CompilationUnit)
          If Me._parseVerbose Then
            ' Verbose parsing sends debug trace output to the console instead of the default
            ' listener.
            parser.Parser.Verbose = True
            Debug.Listeners.Remove("Default")
            Debug.Listeners.Add(New System.Diagnostics.ConsoleTraceListener())
          End If
          For Each item As String In files
            ' Each file gets its own preprocessor parser. The parser reads the preprocessed text
            ' through the Preprocessor reader, not the raw stream.
            Dim preprocessorParser As CSharpPreprocessorParser = New CSharpPreprocessorParser
            Dim bufferReader As System.IO.TextReader = _
              New Preprocessor(item, preprocessorParser, New StreamReader(item), Nothing, reporter)
            Dim unit As CompilationUnit = parser.Parse(Of CompilationUnit)(item, bufferReader, reporter)
            ' Outside parse-only mode the first failed file aborts the whole parse. In parse-only
            ' mode failed files are skipped and the rest are still parsed.
            If (Not Me._parseOnly) AndAlso unit Is Nothing Then
              If Me._showTimes Then
                Me.timer.[Exit](True)
              End If
              Return Nothing
            End If
            If Not unit Is Nothing Then
              unit.FileName = item
              units.Add(unit)
            End If
          Next
        Else
          ' Parses each file as the named definition and prints the result if it is an Ast. units
          ' stays empty, so an empty forest is returned; setting this through -parsedef also
          ' forces parse-only mode.
          For Each item As String In files
            Dim s As StreamReader = New StreamReader(item)
            Dim res As Object = parser.ParseDefinition(item, s, reporter, Me._parseDef, True)
            s.Close()
            If Not (res Is Nothing) Then

              Dim a As Ast = TryCast(res, Ast)
              If (Not a Is Nothing) Then
                a.Print(Console.Out, 0)
              End If
            End If
          Next
        End If
      End If
      ' The -checked setting is applied to every unit after parsing, on both the concurrent and
      ' the sequential path.
      If Me._checkOverflow Then
        For Each unit As CompilationUnit In units
          unit.CheckIntegerOverflow = True
        Next
      End If
      Dim forest As CompilationForest = New CompilationForest(units)
      If Me._showTimes Then
        Me.timer.[Exit](True)
      End If
      Return (forest)
    End Function

    ''' <summary>
    ''' Exceptions raised while printing are caught and reported as one message, so a dump failure
    ''' does not stop the run and the timer still exits.
    ''' </summary>
    Public Sub Print(ByVal forest As CompilationForest)
      If Me._showTimes Then
        Me.timer.Enter("Print")
      End If
      Try
        forest.Print(Console.Out, 0)
      Catch
        Console.WriteLine("Exception raised during AST print.")
      End Try
      If Me._showTimes Then
        Me.timer.Exit(True)
      End If
    End Sub

    ''' <summary>
    ''' Returns True only for an option too short or unrecognized; Load then aborts. The leading "-"
    ''' or "/" is dropped and the tag is lowercased, but the argument after the first colon keeps
    ''' its case. For example, "/Out:Bin\Foo.exe" gives tag "out" and argument "Bin\Foo.exe".
    ''' </summary>
    Private Function ProcessOption(ByVal [option] As String, ByVal pendingOptions As List(Of String)) As Boolean
      ' A bare "-" or "/" has no tag and counts as unknown.
      If [option].Length < 2 Then
        Return True
      End If
      Dim tag As String = [option].ToLower.Substring(1)
      Dim arg As String = Nothing
      Dim index As Integer = tag.IndexOf(":")
      If (index >= 0) Then
        arg = [option].Substring([option].IndexOf(":") + 1)
        tag = tag.Substring(0, index)
      End If

      If arg Is Nothing Then
        Select Case tag
          Case "lexonly"
            ' Lex-only also sets parse-only, so any path that checks only _parseOnly treats it as
            ' a parse run.
            Me._parseOnly = True
            Me._lexOnly = True
          Case "parseonly"
            Me._parseOnly = True
          Case "debugparse"
            ' Debug parsing is parse-only, and the verbose flag also forces the sequential parse
            ' path.
            Me._parseOnly = True
            Me._parseVerbose = True
          Case "print"
            Me._printAfterTypeCheck = True
          Case "nort"
            Me._importRuntime = False
          Case "nols"
            Me._importLanguageSupport = False
          Case "vb"
            Me._importVb = True
          Case "asm"
            Me._target = CCSharpCompiler.TargetType.Asm
          Case "3.0", "30"
            Me._useCSharp30 = True
          Case "checked+", "checked"
            Me._checkOverflow = True
          Case "checked-"
            Me._checkOverflow = False
          Case "ig"
            Me._tolerateSyntaxErrors = True
          Case "individual"
            Me._individualFiles = True
          Case "timer"
            Me._showTimes = True
          Case "seetree"
            Me._seeTree = True
          Case "symbols"
            Me._printSymbols = True
          Case "keylog"
            Me._keylog = True
          Case "cloneast"
            Me._cloneAst = True
          Case "generatesource"
            Me._target = CCSharpCompiler.TargetType.Source
          Case Else
            Return True
        End Select
      Else
        Select Case tag
          Case "out", "o"
            Me.explicitOutfile = True
            Me._outfile = arg
          Case "reference", "r"
            _references.Add(arg.Trim(New Char() {""""c}))
          Case "threads", "t"
            ' Overrides the processor-count default. A value of 1 or less disables concurrent
            ' parsing.
            Me._threadsPerPass = Integer.Parse(arg)
          Case "parsedef"
            Me._parseDef = arg
            ' A definition parse never compiles, so parse-only is forced as well.
            Me._parseOnly = True
          Case "versionfile"
            Me._versionFile = arg
          Case "keyfile"
            Me._keyfile = arg
          Case "generatesource"
            Me._target = CCSharpCompiler.TargetType.Source
            Me._generatedSourceDir = arg
          Case "optionfile", "opt"
            ' The whole option file is read at once. CR and LF become spaces, the text is split on
            ' single spaces, and empty pieces are dropped. The resulting tokens are queued for
            ' Load's next round and not processed here.
            Dim reader As TextReader = New StreamReader(arg)
            Dim lines As String = reader.ReadToEnd
            reader.Close()
            lines = lines.Replace(Chr(13), " "c)
            lines = lines.Replace(Chr(10), " "c)
            Dim options As String() = lines.Split(New Char() {" "c})
            Dim o As String
            For Each o In options
              If o.Length > 0 Then
                pendingOptions.Add(o)
              End If
            Next
        End Select
      End If
      Return False
    End Function

    ''' <summary>
    ''' Derives the module, assembly and directory names from an output path. For example,
    ''' "bin\foo.dll" gives moduleName "foo.dll", assemblyName "foo" and directory "bin". "bin\foo"
    ''' gives moduleName "foo.exe" and assemblyName "foo". The extension test is case-sensitive.
    ''' </summary>
    Public Sub SetPathName(ByVal pathName As String)
      Dim splitName() As String = pathName.Split(New Char() {"\"c, "/"c})
      Debug.Assert(splitName.Length >= 1)
      Dim simpleName As String = splitName(splitName.Length - 1)
      If simpleName.EndsWith(".dll") OrElse _
         simpleName.EndsWith(".exe") Then
        Me.moduleName = simpleName
        ' Removes the four characters of ".dll" or ".exe" to get the assembly name.
        simpleName = simpleName.Substring(0, simpleName.Length - 4)
      Else
        Me.moduleName = simpleName + ".exe"
      End If
      Me.assemblyName = simpleName
      ' Separators are converted to the platform's separator so that GetDirectoryName splits the
      ' path correctly on any system.
      Me.assemblyPath = Path.GetDirectoryName(pathName.Replace("\"c, Path.DirectorySeparatorChar))
    End Sub

    Private Shared Sub Usage()
      Console.Error.WriteLine("usage: qc [ -reference:file | -out:file | -seetree | -parseonly | -print | -timer | -generateSource[:dir] | file ]+")
    End Sub

#Region "ConcurrentParserDriver"
    ''' <summary>
    ''' Describes one file to parse concurrently. The file size is read once at construction and
    ''' used to order the files. originalPosition lets results return to input order after sorting.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto)> _
    Private Structure ParseFileInfo
      Implements IComparable
      Public fileName As String
      Public fileSize As Long
      Public originalPosition As Integer

      Sub New(ByVal fileName As String, ByVal originalPosition As Integer)
        Me.fileName = fileName
        Me.originalPosition = originalPosition
        Me.fileSize = New FileInfo(fileName).Length()
      End Sub

      ''' <summary>
      ''' Orders files by size alone, so files of equal size may end up in any relative order.
      ''' </summary>
      Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Dim fi As CCSharpCompiler.ParseFileInfo = CType(obj, CCSharpCompiler.ParseFileInfo)
        Return Me.fileSize.CompareTo(fi.fileSize)
      End Function
    End Structure

    ''' <summary>
    ''' Parse splits the files into job lists and then calls the base Run. The overrides supply a
    ''' parser per context, hand out job lists, parse single files and collect the results.
    ''' </summary>
    Private Class ConcurrentParserDriver(Of TParser As {Microsoft.Modeling.Languages.LexerParser, New})
      Inherits Microsoft.Modeling.BatchConcurrentDispatcher(Of TParser, ParseFileInfo, CompilationUnit)

      Private reporter As ErrorReporter
      Private jobs As List(Of ParseFileInfo)()
      Private results As CompilationUnit()
      ''' <summary>
      ''' Overwritten in Parse before any job is handed out.
      ''' </summary>
      Private jobSize As Integer = 10
      Private numOfJobs As Integer
      Private offset As Integer
      Private failure As Boolean
      Sub New(ByVal threadCount As Integer, ByVal reporter As ErrorReporter)
        MyBase.New(threadCount)
        Me.reporter = reporter
      End Sub

      Protected Overrides Function CreateContext() As TParser
        Return New TParser
      End Function

      ''' <summary>
      ''' Hands out job lists in index order and returns False, with parseJob set to Nothing, once
      ''' every job has been handed out.
      ''' </summary>
      Protected Overrides Function BatchJobIterator(ByRef parseJob As System.Collections.Generic.List(Of ParseFileInfo)) As Boolean
        parseJob = Nothing
        If offset < numOfJobs Then
          parseJob = jobs(offset)
          offset += 1
          Return True
        End If
        Return False
      End Function

      Protected Overrides Function BatchWorker(ByVal parser As TParser, ByVal fileInfo As ParseFileInfo) As CompilationUnit
        Dim preprocessorParser As CSharpPreprocessorParser = New CSharpPreprocessorParser
        Dim bufferReader As System.IO.TextReader = New Preprocessor(fileInfo.fileName, preprocessorParser, New StreamReader(fileInfo.fileName), Nothing, Me.reporter)
        Dim unit As CompilationUnit = parser.Parse(Of CompilationUnit)(fileInfo.fileName, bufferReader, Me.reporter)
        Return unit
      End Function

      ''' <summary>
      ''' Stores each unit at its file's original index so the result list matches input order. A
      ''' missing unit marks the whole run as failed. Returns False in every case.
      ''' </summary>
      Protected Overrides Function BatchResultHandler(ByVal fileInfo As ParseFileInfo, ByVal unit As CompilationUnit) As Boolean
        If Not unit Is Nothing Then
          unit.FileName = fileInfo.fileName
          results(fileInfo.originalPosition) = unit
        Else
          failure = True
        End If
        Return False
      End Function

      Public Function Parse(ByVal files As IList(Of String)) As List(Of CompilationUnit)
        ' Both lines are ceiling divisions that aim for about three jobs per thread. For example,
        ' 20 files on 4 threads give jobSize (20+11)\12 = 2 and numOfJobs (20+1)\2 = 10.
        jobSize = (files.Count() + 3 * ThreadCount - 1) \ (3 * ThreadCount)
        numOfJobs = (files.Count() + jobSize - 1) \ jobSize
        Dim fileInfos As List(Of ParseFileInfo) = New List(Of ParseFileInfo)
        For i As Integer = 0 To files.Count - 1
          fileInfos.Add(New ParseFileInfo(files(i), i))
        Next
        ' After sorting by ascending size, files are dealt round-robin. With 10 jobs, job 0 gets
        ' sorted files 0 and 10, so each job mixes small and large files.
        fileInfos.Sort()
        jobs = New List(Of ParseFileInfo)(numOfJobs - 1) {}
        For i As Integer = 0 To numOfJobs - 1
          jobs(i) = New List(Of ParseFileInfo)
        Next
        ' put files into jobs in round-robin order
        For i As Integer = 0 To fileInfos.Count - 1
          Dim idx As Integer = i Mod numOfJobs
          jobs(idx).Add(fileInfos(i))
        Next

        ' Sized by file count and indexed by originalPosition. Slots are filled in whatever order
        ' the workers finish.
        results = New CompilationUnit(files.Count - 1) {}
        MyBase.Run()
        ' A single failed file discards every result, and the caller receives Nothing.
        If Not failure Then
          Return New List(Of CompilationUnit)(results)
        End If
        Return Nothing
      End Function
    End Class

#End Region

#Region "Fields"
    ''' <summary>
    ''' Set only by -out or -o, so that Compile does not rename the output after the single source
    ''' file.
    ''' </summary>
    Private explicitOutfile As Boolean = False
    Private timer As Microsoft.Modeling.Timer
    ''' <summary>
    ''' These three defaults describe the output "a.exe"; SetPathName replaces all three before any
    ''' output is written.
    ''' </summary>
    Private assemblyName As String = "a"
    Private assemblyPath As String = "a.exe"
    Private moduleName As String = "a.exe"
    Private _checkOverflow As Boolean = False
    Private _cloneAst As Boolean = False
    Public Property CheckOverflow() As Boolean
      Get
        Return _checkOverflow
      End Get
      Set(ByVal value As Boolean)
        _checkOverflow = value
      End Set
    End Property
    Public Property CloneAst() As Boolean
      Get
        Return _cloneAst
      End Get
      Set(ByVal value As Boolean)
        _cloneAst = value
      End Set
    End Property
    Private _fileNames As IList(Of String)
    Public Property FileNames() As IList(Of String)
      Get
        Return _fileNames
      End Get
      Set(ByVal value As IList(Of String))
        _fileNames = value
      End Set
    End Property
    ''' <summary>
    ''' Exe is the default target. Only -asm and -generatesource change it on the command line.
    ''' </summary>
    Private _target As TargetType = TargetType.Exe
    Public Property Target() As TargetType
      Get
        Return _target
      End Get
      Set(ByVal value As TargetType)
        _target = value
      End Set
    End Property
    Private _generatedSourceDir As String = "output"
    Public Property GeneratedSourceDir() As String
      Get
        Return _generatedSourceDir
      End Get
      Set(ByVal value As String)
        _generatedSourceDir = value
      End Set
    End Property
    Private _individualFiles As Boolean = False
    Public Property IndividualFiles() As Boolean
      Get
        Return _individualFiles
      End Get
      Set(ByVal value As Boolean)
        _individualFiles = value
      End Set
    End Property

    Private _keyfile As String = Nothing
    Public Property KeyFile() As String
      Get
        Return _keyfile
      End Get
      Set(ByVal value As String)
        _keyfile = value
      End Set
    End Property
    Private _keylog As Boolean = False
    Public Property KeyLog() As Boolean
      Get
        Return _keylog
      End Get
      Set(ByVal value As Boolean)
        _keylog = value
      End Set
    End Property
    Private _lexOnly As Boolean = False
    Public Property LexOnly() As Boolean
      Get
        Return _lexOnly
      End Get
      Set(ByVal value As Boolean)
        _lexOnly = value
      End Set
    End Property
    ''' <summary>
    ''' Both runtime imports are on by default and are turned off with -nort and -nols.
    ''' </summary>
    Private _importLanguageSupport As Boolean = True
    Public Property ImportLanguageSupport() As Boolean
      Get
        Return _importLanguageSupport
      End Get
      Set(ByVal value As Boolean)
        _importLanguageSupport = value
      End Set
    End Property
    Private _importRuntime As Boolean = True
    Public Property ImportRuntime() As Boolean
      Get
        Return _importRuntime
      End Get
      Set(ByVal value As Boolean)
        _importRuntime = value
      End Set
    End Property
    Private _importVb As Boolean = False
    Public Property ImportVb() As Boolean
      Get
        Return _importVb
      End Get
      Set(ByVal value As Boolean)
        _importVb = value
      End Set
    End Property
    ''' <summary>
    ''' The default "a" becomes module "a.exe" through SetPathName when no -out is given and the
    ''' name is not taken from a single source file.
    ''' </summary>
    Private _outfile As String = "a"
    Public Property OutFile() As String
      Get
        Return _outfile
      End Get
      Set(ByVal value As String)
        _outfile = value
      End Set
    End Property
    ''' <summary>
    ''' Setting this through the property, unlike -parsedef, does not also set parse-only mode.
    ''' </summary>
    Private _parseDef As String = Nothing
    Public Property ParseDef() As String
      Get
        Return _parseDef
      End Get
      Set(ByVal value As String)
        _parseDef = value
      End Set
    End Property
    Private _parseOnly As Boolean = False
    Public Property ParseOnly() As Boolean
      Get
        Return _parseOnly
      End Get
      Set(ByVal value As Boolean)
        _parseOnly = value
      End Set
    End Property
    Private _parseVerbose As Boolean = False
    Public Property ParseVerbose() As Boolean
      Get
        Return _parseVerbose
      End Get
      Set(ByVal value As Boolean)
        _parseVerbose = value
      End Set
    End Property
    Private _printAfterTypeCheck As Boolean = False
    Public Property PrintAfterTypeCheck() As Boolean
      Get
        Return _printAfterTypeCheck
      End Get
      Set(ByVal value As Boolean)
        _printAfterTypeCheck = value
      End Set
    End Property
    Private _printSymbols As Boolean = False
    Public Property PrintSymbols() As Boolean
      Get
        Return _printSymbols
      End Get
      Set(ByVal value As Boolean)
        _printSymbols = value
      End Set
    End Property
    Private _references As IList(Of String)

    Public Property References() As IList(Of String)
      Get
        Return _references
      End Get
      Set(ByVal value As IList(Of String))
        _references = value
      End Set
    End Property
    Private _seeTree As Boolean = False
    Public Property SeeTree() As Boolean
      Get
        Return _seeTree
      End Get
      Set(ByVal value As Boolean)
        _seeTree = value
      End Set
    End Property
    Private _showTimes As Boolean = False
    Public Property ShowTimes() As Boolean
      Get
        Return _showTimes
      End Get
      Set(ByVal value As Boolean)
        _showTimes = value
      End Set
    End Property
    ''' <summary>
    ''' The constructor replaces this zero with the processor count, and -threads can replace that.
    ''' </summary>
    Private _threadsPerPass As Integer = 0
    Public Property ThreadsPerPass() As Integer
      Get
        Return _threadsPerPass
      End Get
      Set(ByVal value As Integer)
        _threadsPerPass = value
      End Set
    End Property
    Private _tolerateSyntaxErrors As Boolean = False
    Public Property TolerateSyntaxErrors() As Boolean
      Get
        Return _tolerateSyntaxErrors
      End Get
      Set(ByVal value As Boolean)
        _tolerateSyntaxErrors = value
      End Set
    End Property
    Private _useCSharp30 As Boolean = False
    Public Property UseCSharp30() As Boolean
      Get
        Return _useCSharp30
      End Get
      Set(ByVal value As Boolean)
        _useCSharp30 = value
      End Set
    End Property
    Private _versionFile As String = Nothing
    Public Property VersionFile() As String
      Get
        Return _versionFile
      End Get
      Set(ByVal value As String)
        _versionFile = value
      End Set
    End Property

    Private _reflectionOnly As Boolean = False
    Public Property ReflectionOnly() As Boolean
      Get
        Return _reflectionOnly
      End Get
      Set(ByVal value As Boolean)
        _reflectionOnly = value
      End Set
    End Property
#End Region
  End Class

End Namespace
