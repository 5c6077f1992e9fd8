' Builds the values that parser reductions yield for list-shaped elements (attribute sections,
' member modifier codes, interface member declarations and member declarations) and for elements
' that may be present or absent. Each function reads at most the top two stack entries through
' Peek, where Peek(0) is the most recently pushed value, and returns its result as Object. Lists
' are built left to right: an empty-list action gives the starting list, then each append action
' adds the value at Peek(0) to the list found at Peek(1). Most other actions come in pairs, one
' passing the top value through unchanged and the next returning Nothing, so code consuming these
' results must accept Nothing.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.TypeMembers

Namespace Languages.CSharp
Partial Public Class CCSharp20Parser
	Inherits ParserBase
    ''' <summary>
    ''' Wraps the AttributeSection on top of the stack in a new one-element list; CType throws
    ''' InvalidCastException if the top value is another type, while a Nothing top value passes the
    ''' cast and reaches MakeList as Nothing.
    ''' </summary>
    Private Function ExecProduction585(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = RuntimeUtilities.MakeList(CType((stack.Peek(0)), AttributeSection))
        Return res
    End Function
    ''' <summary>
    ''' Passes the top value through with no cast, so whatever type the reduced symbol carried flows
    ''' upward unchanged.
    ''' </summary>
    Private Function ExecProduction586(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    ''' <summary>
    ''' Counterpart of the pass-through above; a consumer receiving Nothing cannot tell this case
    ''' apart from a pass-through whose top value was itself Nothing.
    ''' </summary>
    Private Function ExecProduction587(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    Private Function ExecProduction588(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction589(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    Private Function ExecProduction590(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction591(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    ''' <summary>
    ''' Appends the code at Peek(0) to the list at Peek(1). For example, starting from the empty
    ''' list of the next action, reducing this twice with codes A then B yields a list holding A and
    ''' B, in that order if ListAppend adds at the end.
    ''' </summary>
    Private Function ExecProduction592(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = RuntimeUtilities.ListAppend(CType((stack.Peek(1)), System.Collections.Generic.List(Of MemberModifierCode)), CType((stack.Peek(0)), MemberModifierCode))
        Return res
    End Function
    ''' <summary>
    ''' Starting value for the modifier list: a fresh empty List(Of MemberModifierCode); when no
    ''' append follows, this empty list rather than Nothing is the result.
    ''' </summary>
    Private Function ExecProduction593(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = RuntimeUtilities.MakeList(Of MemberModifierCode)()
        Return res
    End Function
    ''' <summary>
    ''' The actions from here through 609 repeat the pass-through and Nothing pairing, differing
    ''' only in production number.
    ''' </summary>
    Private Function ExecProduction594(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction595(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    Private Function ExecProduction596(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction597(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    Private Function ExecProduction598(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction599(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    Private Function ExecProduction600(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction601(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    ''' <summary>
    ''' Pass-through again; the result keeps whatever runtime type the top stack value had.
    ''' </summary>
    Private Function ExecProduction602(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction603(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    Private Function ExecProduction604(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction605(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    Private Function ExecProduction606(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction607(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    Private Function ExecProduction608(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction609(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    ''' <summary>
    ''' Same append pattern for interface members; the CType to List(Of IInterfaceMemberDecl) throws
    ''' InvalidCastException if Peek(1) holds a list of another element type, so the list and item
    ''' must come from matching productions.
    ''' </summary>
    Private Function ExecProduction610(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = RuntimeUtilities.ListAppend(CType((stack.Peek(1)), System.Collections.Generic.List(Of IInterfaceMemberDecl)), CType((stack.Peek(0)), IInterfaceMemberDecl))
        Return res
    End Function
    ''' <summary>
    ''' Fresh empty list of interface member declarations, the base the append action above builds
    ''' on.
    ''' </summary>
    Private Function ExecProduction611(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = RuntimeUtilities.MakeList(Of IInterfaceMemberDecl)()
        Return res
    End Function
    ''' <summary>
    ''' Appends an IMemberDeclaration to the list at Peek(1); the actions for 616 and 617 below
    ''' repeat this append and empty-list pair with identical types.
    ''' </summary>
    Private Function ExecProduction612(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = RuntimeUtilities.ListAppend(CType((stack.Peek(1)), System.Collections.Generic.List(Of IMemberDeclaration)), CType((stack.Peek(0)), IMemberDeclaration))
        Return res
    End Function
    ''' <summary>
    ''' Fresh empty List(Of IMemberDeclaration); each reduction gets its own new list, so two empty
    ''' bodies never share one list object.
    ''' </summary>
    Private Function ExecProduction613(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = RuntimeUtilities.MakeList(Of IMemberDeclaration)()
        Return res
    End Function
    ''' <summary>
    ''' Passes the top value through untouched.
    ''' </summary>
    Private Function ExecProduction614(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction615(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    ''' <summary>
    ''' Identical in body to the member append for 612, yet bound to a separate production number.
    ''' </summary>
    Private Function ExecProduction616(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = RuntimeUtilities.ListAppend(CType((stack.Peek(1)), System.Collections.Generic.List(Of IMemberDeclaration)), CType((stack.Peek(0)), IMemberDeclaration))
        Return res
    End Function
    Private Function ExecProduction617(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = RuntimeUtilities.MakeList(Of IMemberDeclaration)()
        Return res
    End Function
    ''' <summary>
    ''' Pass-through paired with the Nothing action that follows.
    ''' </summary>
    Private Function ExecProduction618(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = stack.Peek(0)
        Return res
    End Function
    Private Function ExecProduction619(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
    ''' <summary>
    ''' Returns Nothing without reading the stack, like the action before it, so this reduction
    ''' contributes no value of its own.
    ''' </summary>
    Private Function ExecProduction620(ByVal productionId As System.Int32, ByVal stack As IStackState) As System.Object
        Dim res As System.Object = Nothing
        Return res
    End Function
End Class
End Namespace
