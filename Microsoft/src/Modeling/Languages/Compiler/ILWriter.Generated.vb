Imports System.Reflection
Imports System.Reflection.Emit

Namespace Modeling.Languages

''' <summary>
''' The IL writer in the methods of generated classes. In a closure's method "this" of the
''' enclosing method is a field of the closure (ThisField). In an iterator's MoveNext the body of
''' the iterator method is written unchanged and the writer maps it onto the iterator object: its
''' arguments and "this" are fields, every local is a field (so it lives from one MoveNext to the
''' next), each try block starts with a dispatch to the yield inside it that MoveNext resumes at,
''' and each finally is skipped while MoveNext returns from a yield return.
''' </summary>
Partial Public Class ILWriter
    Private _thisField As FieldInfo
    Private _thisByAddress As Boolean
    Private _iterator As IteratorState

    ''' <summary>What the writer keeps while it writes an iterator's MoveNext.</summary>
    Private Class IteratorState
        Public Owner As TypeBuilder
        ''' <summary>The owner as its code refers to it: instantiated with its own type parameters when it has some.</summary>
        Public Self As Type
        Public Arguments As Dictionary(Of Integer, FieldInfo)
        Public Suspending As FieldInfo
        Public Hoisted As New Dictionary(Of LocalBuilder, FieldInfo)
        Public Temps As New Dictionary(Of Type, LocalBuilder)
        Public ResumeState As LocalBuilder
        Public Frames As New List(Of TryFrame)
        ''' <summary>The yields outside every try block: state and label.</summary>
        Public TopTargets As New List(Of KeyValuePair(Of Integer, Label))
        Public States As Integer
    End Class

    ''' <summary>A try block of MoveNext: its first instruction, its dispatch and the states resumed inside it.</summary>
    Private Class TryFrame
        Public Entry As Label
        Public Dispatch As Label
        Public DispatchWritten As Boolean
        Public SkipFinally As Label
        Public HasFinally As Boolean
        Public Targets As New List(Of KeyValuePair(Of Integer, Label))
    End Class

    ''' <summary>"this" of the enclosing method is <paramref name="field"/> of argument 0 (its address for a struct).</summary>
    Public Sub SetThisField(ByVal field As FieldInfo, ByVal byAddress As Boolean)
        _thisField = field
        _thisByAddress = byAddress
    End Sub

    ''' <summary>Pushes argument 0 itself: the closure or iterator object.</summary>
    Public Sub EmitSelf()
        _il.Emit(OpCodes.Ldarg_0)
        Write(OpCodes.Ldarg_0, Nothing)
    End Sub

    ''' <summary>Hook of Emit(op): ldarg.0 ("this") in a generated method.</summary>
    Private Function MapThis(ByVal op As OpCode) As Boolean
        If _thisField Is Nothing OrElse op.Value <> OpCodes.Ldarg_0.Value Then Return False
        EmitSelf()
        Emit(If(_thisByAddress, OpCodes.Ldflda, OpCodes.Ldfld), _thisField)
        Return True
    End Function

#Region "Iterators"
    ''' <summary>
    ''' Starts writing MoveNext of the iterator class <paramref name="owner"/>: the state is read into
    ''' a local and set to -1 (running), then control goes to the dispatch that EndIterator writes.
    ''' </summary>
    Public Sub BeginIterator(ByVal owner As TypeBuilder, ByVal self As Type, ByVal arguments As Dictionary(Of Integer, FieldInfo), ByVal state As FieldInfo, ByVal suspending As FieldInfo, ByVal dispatch As Label)
        _iterator = New IteratorState()
        _iterator.Owner = owner
        _iterator.Self = self
        _iterator.Arguments = arguments
        _iterator.Suspending = suspending
        _iterator.ResumeState = _il.DeclareLocal(GetType(Integer))
        EmitSelf()
        Emit(OpCodes.Ldfld, state)
        Emit(OpCodes.Stloc, _iterator.ResumeState)
        EmitSelf()
        Emit(OpCodes.Ldc_I4_M1)
        Emit(OpCodes.Stfld, state)
        EmitSelf()
        Emit(OpCodes.Ldc_I4_0)
        Emit(OpCodes.Stfld, suspending)
        Emit(OpCodes.Br, dispatch)
    End Sub

    ''' <summary>The field that is true while MoveNext returns from a yield return (its finally blocks are skipped).</summary>
    Public ReadOnly Property SuspendingField() As FieldInfo
        Get
            Return _iterator.Suspending
        End Get
    End Property

    ''' <summary>The state number of the next yield return (1, 2, ...).</summary>
    Public Function NextState() As Integer
        _iterator.States += 1
        Return _iterator.States
    End Function

    ''' <summary>Marks where MoveNext resumes in state <paramref name="state"/>; the dispatch of the innermost try block (or the top one) will jump here.</summary>
    Public Sub MarkResumePoint(ByVal state As Integer, ByVal target As Label)
        MarkLabel(target)
        Dim entry As New KeyValuePair(Of Integer, Label)(state, target)
        If _iterator.Frames.Count > 0 Then
            _iterator.Frames(_iterator.Frames.Count - 1).Targets.Add(entry)
        Else
            _iterator.TopTargets.Add(entry)
        End If
        Emit(OpCodes.Ldc_I4_0)
        Emit(OpCodes.Stloc, _iterator.ResumeState)
    End Sub

    ''' <summary>Writes the top dispatch: state 0 to <paramref name="start"/>, a state of a yield to it; any other state returns false.</summary>
    Public Sub EndIterator(ByVal dispatch As Label, ByVal start As Label)
        MarkLabel(dispatch)
        Emit(OpCodes.Ldloc, _iterator.ResumeState)
        Emit(OpCodes.Brfalse, start)
        WriteDispatch(_iterator.TopTargets)
        Emit(OpCodes.Ldc_I4_0)
        Emit(OpCodes.Ret)
        _iterator = Nothing
    End Sub

    Private Sub WriteDispatch(ByVal targets As List(Of KeyValuePair(Of Integer, Label)))
        For Each t As KeyValuePair(Of Integer, Label) In targets
            Emit(OpCodes.Ldloc, _iterator.ResumeState)
            Emit(OpCodes.Ldc_I4, t.Key)
            Emit(OpCodes.Beq, t.Value)
        Next
    End Sub

    ''' <summary>Hook of DeclareLocal: in MoveNext a local is a field of the iterator (a by-ref local, used inside one expression, stays a local).</summary>
    Private Function HoistLocal(ByVal l As LocalBuilder) As LocalBuilder
        If _iterator Is Nothing OrElse l.LocalType.IsByRef Then Return l
        _iterator.Hoisted(l) = _iterator.Owner.DefineField("<>7__local" & _iterator.Hoisted.Count, l.LocalType, FieldAttributes.Public)
        Return l
    End Function

    ''' <summary>Hook of Emit(op, local): a hoisted local is loaded, stored or addressed as its field.</summary>
    Private Function MapLocal(ByVal op As OpCode, ByVal l As LocalBuilder) As Boolean
        Dim f As FieldInfo = Nothing
        If _iterator Is Nothing OrElse Not _iterator.Hoisted.TryGetValue(l, f) Then Return False
        MapField(op, f, l.LocalType)
        Return True
    End Function

    ''' <summary>Hook of EmitArgument: in MoveNext the iterator method's arguments are fields.</summary>
    Private Function MapArgument(ByVal op As OpCode, ByVal index As Integer) As Boolean
        Dim f As FieldInfo = Nothing
        If _iterator Is Nothing OrElse Not _iterator.Arguments.TryGetValue(index, f) Then Return False
        Dim kind As OpCode = If(op.Value = OpCodes.Starg.Value, OpCodes.Stloc, If(op.Value = OpCodes.Ldarga.Value, OpCodes.Ldloca, OpCodes.Ldloc))
        MapField(kind, f, f.FieldType)
        Return True
    End Function

    ''' <summary>ldloc, ldloca or stloc done on a field of the iterator (a field builder, referred to on Self).</summary>
    Private Sub MapField(ByVal op As OpCode, ByVal f As FieldInfo, ByVal t As Type)
        If _iterator.Self IsNot _iterator.Owner Then f = TypeBuilder.GetField(_iterator.Self, f)
        If op.Value = OpCodes.Stloc.Value Then
            Dim tmp As LocalBuilder = Nothing
            If Not _iterator.Temps.TryGetValue(t, tmp) Then
                tmp = _il.DeclareLocal(t)
                _iterator.Temps(t) = tmp
            End If
            Emit(OpCodes.Stloc, tmp)
            EmitSelf()
            Emit(OpCodes.Ldloc, tmp)
            Emit(OpCodes.Stfld, f)
        Else
            EmitSelf()
            Emit(If(op.Value = OpCodes.Ldloca.Value, OpCodes.Ldflda, OpCodes.Ldfld), f)
        End If
    End Sub

    ''' <summary>Hook of BeginExceptionBlock: the try block starts with a jump to its dispatch when MoveNext resumes.</summary>
    Private Sub BeginIteratorTry()
        If _iterator Is Nothing Then Return
        Dim frame As New TryFrame()
        frame.Entry = _il.DefineLabel()
        frame.Dispatch = _il.DefineLabel()
        _iterator.Frames.Add(frame)
        MarkLabel(frame.Entry)
        Emit(OpCodes.Ldloc, _iterator.ResumeState)
        Emit(OpCodes.Brtrue, frame.Dispatch)
    End Sub

    ''' <summary>Hook before a catch or finally block: the dispatch of the try block ends its body; a finally is skipped while suspending.</summary>
    Private Sub EndIteratorTryBody()
        If _iterator Is Nothing Then Return
        Dim frame As TryFrame = _iterator.Frames(_iterator.Frames.Count - 1)
        If frame.DispatchWritten Then Return
        frame.DispatchWritten = True
        Dim skip As Label = _il.DefineLabel()
        Emit(OpCodes.Br, skip)
        MarkLabel(frame.Dispatch)
        WriteDispatch(frame.Targets)
        MarkLabel(skip)
    End Sub

    Private Sub GuardIteratorFinally()
        If _iterator Is Nothing Then Return
        Dim frame As TryFrame = _iterator.Frames(_iterator.Frames.Count - 1)
        frame.HasFinally = True
        frame.SkipFinally = _il.DefineLabel()
        EmitSelf()
        Emit(OpCodes.Ldfld, _iterator.Suspending)
        Emit(OpCodes.Brtrue, frame.SkipFinally)
    End Sub

    ''' <summary>Hook of EndExceptionBlock: the end of the finally guard; the try block's states are resumed through its first instruction.</summary>
    Private Sub EndIteratorTry()
        If _iterator Is Nothing Then Return
        Dim frame As TryFrame = _iterator.Frames(_iterator.Frames.Count - 1)
        _iterator.Frames.RemoveAt(_iterator.Frames.Count - 1)
        If frame.HasFinally Then MarkLabel(frame.SkipFinally)
        For Each t As KeyValuePair(Of Integer, Label) In frame.Targets
            Dim entry As New KeyValuePair(Of Integer, Label)(t.Key, frame.Entry)
            If _iterator.Frames.Count > 0 Then
                _iterator.Frames(_iterator.Frames.Count - 1).Targets.Add(entry)
            Else
                _iterator.TopTargets.Add(entry)
            End If
        Next
    End Sub
#End Region
End Class

End Namespace
