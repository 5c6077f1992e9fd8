Imports Microsoft.Modeling.Languages

Namespace Languages.CSharp

  ''' <summary>
  ''' The start of qc: runs the compiler on the command line and returns its result as the exit code.
  ''' </summary>
  Public Module Program
    Public Function Main(ByVal args() As String) As Integer
      ' The compiler reads the processor count from NUMBER_OF_PROCESSORS, which only Windows sets.
      If Environment.GetEnvironmentVariable("NUMBER_OF_PROCESSORS") Is Nothing Then
        Environment.SetEnvironmentVariable("NUMBER_OF_PROCESSORS", Environment.ProcessorCount.ToString())
      End If
      Return New CCSharpCompiler().Execute(args, ErrorReporter.Standard)
    End Function
  End Module

End Namespace
