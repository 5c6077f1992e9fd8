Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit

Namespace Modeling.Languages

''' <summary>
''' Where the code generator writes IL: an ILGenerator and, when given, a text listing of the same
''' instructions. Every instruction of a body goes through here, so the IL decisions are made once.
''' </summary>
Public Class ILWriter
    Private _il As ILGenerator
    Private _text As TextWriter
    ' Of each open exception block: its end label, and whether its current handler is a finally.
    Private _blocks As New Stack(Of KeyValuePair(Of Label, Boolean))

    Public Sub New(ByVal il As ILGenerator, ByVal text As TextWriter)
        _il = il
        _text = text
    End Sub

    Private Sub Write(ByVal op As OpCode, ByVal operand As String)
        If _text IsNot Nothing Then _text.WriteLine("    " & op.Name & If(operand Is Nothing, "", " " & operand))
    End Sub

    Public Function DefineLabel() As Label
        Return _il.DefineLabel()
    End Function

    Public Sub MarkLabel(ByVal l As Label)
        _il.MarkLabel(l)
        If _text IsNot Nothing Then _text.WriteLine("  L" & l.GetHashCode() & ":")
    End Sub

    Public Function DeclareLocal(ByVal t As Type) As LocalBuilder
        Dim l As LocalBuilder = HoistLocal(_il.DeclareLocal(t))
        If _text IsNot Nothing Then _text.WriteLine("    .local " & l.LocalIndex & " " & t.ToString())
        Return l
    End Function

    ''' <summary>A local that pins what it refers to (fixed statements).</summary>
    Public Function DeclareLocal(ByVal t As Type, ByVal pinned As Boolean) As LocalBuilder
        Dim l As LocalBuilder = _il.DeclareLocal(t, pinned)
        If _text IsNot Nothing Then _text.WriteLine("    .local " & l.LocalIndex & " " & t.ToString() & If(pinned, " pinned", ""))
        Return l
    End Function

    Public Sub Emit(ByVal op As OpCode)
        If MapThis(op) Then Return
        _il.Emit(op)
        Write(op, Nothing)
    End Sub

    Public Sub Emit(ByVal op As OpCode, ByVal operand As Integer)
        _il.Emit(op, operand)
        Write(op, operand.ToString())
    End Sub

    Public Sub Emit(ByVal op As OpCode, ByVal operand As Long)
        _il.Emit(op, operand)
        Write(op, operand.ToString())
    End Sub

    Public Sub Emit(ByVal op As OpCode, ByVal operand As Single)
        _il.Emit(op, operand)
        Write(op, operand.ToString("R", Globalization.CultureInfo.InvariantCulture))
    End Sub

    Public Sub Emit(ByVal op As OpCode, ByVal operand As Double)
        _il.Emit(op, operand)
        Write(op, operand.ToString("R", Globalization.CultureInfo.InvariantCulture))
    End Sub

    Public Sub Emit(ByVal op As OpCode, ByVal operand As String)
        _il.Emit(op, operand)
        Write(op, """" & operand.Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n") & """")
    End Sub

    Public Sub Emit(ByVal op As OpCode, ByVal operand As Type)
        _il.Emit(op, operand)
        Write(op, operand.ToString())
    End Sub

    Public Sub Emit(ByVal op As OpCode, ByVal operand As MethodBase)
        If TypeOf operand Is ConstructorInfo Then
            _il.Emit(op, DirectCast(operand, ConstructorInfo))
        Else
            _il.Emit(op, DirectCast(operand, MethodInfo))
        End If
        ' A builder (or a method of a generic type instantiated with one) can't tell its parameters
        ' before its type is created: its name stands for it.
        Write(op, operand.DeclaringType.ToString() & "::" & If(operand.GetType().Namespace = "System.Reflection.Emit", operand.Name, operand.ToString()))
    End Sub

    Public Sub Emit(ByVal op As OpCode, ByVal operand As FieldInfo)
        _il.Emit(op, operand)
        Write(op, operand.DeclaringType.ToString() & "::" & operand.Name)
    End Sub

    Public Sub Emit(ByVal op As OpCode, ByVal operand As Label)
        _il.Emit(op, operand)
        Write(op, "L" & operand.GetHashCode())
    End Sub

    Public Sub Emit(ByVal op As OpCode, ByVal operand As LocalBuilder)
        If MapLocal(op, operand) Then Return
        _il.Emit(op, operand)
        Write(op, operand.LocalIndex.ToString())
    End Sub

    ''' <summary>An argument instruction (ldarg, ldarga, starg) for argument <paramref name="index"/>.</summary>
    Public Sub EmitArgument(ByVal op As OpCode, ByVal index As Integer)
        If MapArgument(op, index) Then Return
        _il.Emit(op, CShort(index))
        Write(op, index.ToString())
    End Sub

    ' The ILGenerator itself ends each clause with a leave to the block's end (endfinally for a
    ' finally) and marks that end: the listing shows these too.
    Public Sub BeginExceptionBlock()
        _blocks.Push(New KeyValuePair(Of Label, Boolean)(_il.BeginExceptionBlock(), False))
        If _text IsNot Nothing Then _text.WriteLine("    .try {")
        BeginIteratorTry()
    End Sub

    Public Sub BeginCatchBlock(ByVal t As Type)
        EndIteratorTryBody()
        _il.BeginCatchBlock(t)
        Write(OpCodes.Leave, "L" & _blocks.Peek().Key.GetHashCode())
        If _text IsNot Nothing Then _text.WriteLine("    } catch " & t.ToString() & " {")
    End Sub

    Public Sub BeginFinallyBlock()
        EndIteratorTryBody()
        _il.BeginFinallyBlock()
        Write(OpCodes.Leave, "L" & _blocks.Peek().Key.GetHashCode())
        _blocks.Push(New KeyValuePair(Of Label, Boolean)(_blocks.Pop().Key, True))
        If _text IsNot Nothing Then _text.WriteLine("    } finally {")
        GuardIteratorFinally()
    End Sub

    Public Sub EndExceptionBlock()
        EndIteratorTry()
        _il.EndExceptionBlock()
        Dim block As KeyValuePair(Of Label, Boolean) = _blocks.Pop()
        If block.Value Then Write(OpCodes.Endfinally, Nothing) Else Write(OpCodes.Leave, "L" & block.Key.GetHashCode())
        If _text IsNot Nothing Then _text.WriteLine("    }" & vbLf & "  L" & block.Key.GetHashCode() & ":")
    End Sub
End Class

End Namespace
