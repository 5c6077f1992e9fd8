' Checks and emits labeled statements, goto, fixed and the two interleave forms in two passes.
' During checking each label is filed under the current block scope together with the finally
' depth it stands at, and each goto is queued with its scope and finally depth. ResolveGotos runs
' after a member's statements are checked: it binds every queued goto to a label in its own or an
' enclosing block and records that label in _info. Emission reads _info, and LabelOf gives one IL
' label per labeled statement. A jump emitted before its target's MarkLabel therefore still lands
' on it. A dynamic interleave is rewritten into a foreach at check time and emitted as that
' foreach.
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.Statements

Namespace Modeling.Languages

' The statements of C# 2.0 beyond the core and the project's own: labels and goto, fixed, and
' interleave statements.
Partial Public Class LanguageCompiler
    ''' <summary>The labels declared in each block scope.</summary>
    Private _labels As New Dictionary(Of Scope, Dictionary(Of String, LabeledStatement))
    ''' <summary>The goto statements of the member being checked: the statement, its scope and finally depth.</summary>
    Private _gotos As New List(Of Object())
    ''' <summary>
    ''' The finally depth at which each label was declared; ResolveGotos compares a goto's depth
    ''' against it.
    ''' </summary>
    Private _labelFinallyDepth As New Dictionary(Of LabeledStatement, Integer)
    ''' <summary>
    ''' IL labels made lazily by LabelOf, so the MarkLabel of a label and every goto aimed at it
    ''' share one Label, whichever is emitted first.
    ''' </summary>
    Private _labelMarks As New Dictionary(Of LabeledStatement, Label)

    ''' <summary>Checks a labeled, goto, fixed or interleave statement; True when its end point is reachable.</summary>
    Private Function CheckStatement20(ByVal s As IStatement) As Boolean
        If TypeOf s Is LabeledStatement Then
            Dim l As LabeledStatement = DirectCast(s, LabeledStatement)
            Dim name As String = l.Label.GetTextString()
            ' FindLabel also looks through enclosing block scopes, so a label that reuses the name
            ' of a label in an outer block is reported here too, not only one repeated in the same
            ' block.
            If FindLabel(_scope, name) IsNot Nothing Then ReportError(l, "The label '" & name & "' is a duplicate")
            Dim own As Dictionary(Of String, LabeledStatement) = Nothing
            If Not _labels.TryGetValue(_scope, own) Then
                own = New Dictionary(Of String, LabeledStatement)
                _labels.Add(_scope, own)
            End If
            ' Assignment through the indexer rather than Add: after a duplicate is reported, the
            ' later statement replaces the earlier one instead of throwing.
            own(name) = l
            _labelFinallyDepth(l) = _finallyDepth
            Return CheckStatement(l.Statement)
        ElseIf TypeOf s Is GotoStatement Then
            ' Resolution waits until the whole member is checked, because the label may be
            ' declared after the goto.
            _gotos.Add(New Object() {s, _scope, _finallyDepth})
            ' A goto's end point is unreachable, so the statement after it is not reachable
            ' through it.
            Return False
        ElseIf TypeOf s Is FixedStatement Then
            Return CheckFixed(DirectCast(s, FixedStatement))
        ElseIf TypeOf s Is StaticInterleaveStatement Then
            ' The interleaved statements share one new block scope, which is popped before
            ' returning.
            PushScope()
            Dim r As Boolean = CheckStatements(DirectCast(s, StaticInterleaveStatement).Statements)
            PopScope()
            Return r
        End If
        Dim d As DynamicInterleaveStatement = DirectCast(s, DynamicInterleaveStatement)
        ' The foreach copy takes the interleave's position so diagnostics from CheckForeach point
        ' at the interleave in the source.
        Dim f As New ForeachStatement(d.VariableType, d.VariableName.GetTextString(), d.Collection, d.Body)
        f.FileName = d.FileName : f.StartLine = d.StartLine : f.StartColumn = d.StartColumn : f.EndLine = d.EndLine : f.EndColumn = d.EndColumn
        ' Kept under the original statement so EmitStatement20 emits the same foreach object that
        ' was checked.
        _info(s) = f
        CheckForeach(f)
        Return True
    End Function

    Private Function FindLabel(ByVal scope As Scope, ByVal name As String) As LabeledStatement
        ' Walks outward only while the scope holds locals; the first namespace or type scope ends
        ' the search, so labels never resolve across a member boundary.
        While scope IsNot Nothing AndAlso scope.Locals IsNot Nothing
            Dim own As Dictionary(Of String, LabeledStatement) = Nothing
            If _labels.TryGetValue(scope, own) AndAlso own.ContainsKey(name) Then Return own(name)
            scope = scope.Parent
        End While
        Return Nothing
    End Function

    ''' <summary>At the end of a member: each goto finds its label in its own or an enclosing block.</summary>
    Private Sub ResolveGotos()
        For Each g As Object() In _gotos
            Dim s As GotoStatement = DirectCast(g(0), GotoStatement)
            Dim name As String = s.Label.GetTextString()
            Dim target As LabeledStatement = FindLabel(DirectCast(g(1), Scope), name)
            If target Is Nothing Then
                ReportError(s, "No such label '" & name & "' within the scope of the goto statement")
            ElseIf CInt(g(2)) > _labelFinallyDepth(target) Then
                ReportError(s, "Control cannot leave the body of a finally clause")
            Else
                _info(s) = target
            End If
        Next
        ' Emptied so the next member starts with no pending gotos.
        _gotos.Clear()
    End Sub

    Private Function LabelOf(ByVal l As LabeledStatement) As Label
        Dim result As Label
        If Not _labelMarks.TryGetValue(l, result) Then
            result = _il.DefineLabel()
            _labelMarks.Add(l, result)
        End If
        Return result
    End Function

    ''' <summary>Emits a labeled, goto, fixed or interleave statement (interleave: its statements in turn).</summary>
    Private Sub EmitStatement20(ByVal s As IStatement)
        If TypeOf s Is LabeledStatement Then
            _il.MarkLabel(LabelOf(DirectCast(s, LabeledStatement)))
            EmitStatement(DirectCast(s, LabeledStatement).Statement)
        ElseIf TypeOf s Is GotoStatement Then
            ' Inside a try region the jump uses leave, because IL forbids br from exiting a
            ' protected block.
            _il.Emit(If(_emitTryDepth > 0, OpCodes.Leave, OpCodes.Br), LabelOf(DirectCast(_info(s), LabeledStatement)))
        ElseIf TypeOf s Is FixedStatement Then
            EmitFixed(DirectCast(s, FixedStatement))
        ElseIf TypeOf s Is StaticInterleaveStatement Then
            For Each st As IStatement In DirectCast(s, StaticInterleaveStatement).Statements
                EmitStatement(st)
            Next
        ElseIf TypeOf s Is DynamicInterleaveStatement Then
            EmitForeach(DirectCast(_info(s), ForeachStatement))
        End If
    End Sub
End Class

End Namespace
