' Models the syntax tree of a query expression. A QueryExpression pairs the opening from clause
' with a QueryBody, which keeps the middle clauses in source order, then a select or a group
' clause, then an optional into continuation whose own QueryBody has the same shape, so
' continuations nest one inside another. The middle clauses (from, let, where, join, orderby)
' share the IQueryBodyClause marker so they can sit in one list, while select and group are held
' in their own fields. Every node takes its parts in its constructor and exposes them through
' read-only properties, and QueryFactory gives the grammar's actions one function per node kind
' for several of them.
Imports Microsoft.Modeling.Languages.Expressions

Namespace Modeling.Languages.Queries

''' <summary>A clause of a query body before its select or group: from, let, where, join, orderby.</summary>
Public Interface IQueryBodyClause
    Inherits IAst
End Interface

''' <summary>"from From Body": a query expression.</summary>
Public Class QueryExpression
    Inherits Expression

    ''' <summary>
    ''' The opening from clause is kept apart from the body because a QueryBody is also used for
    ''' continuations, which begin with into rather than from.
    ''' </summary>
    Private _from As FromClause
    Private _body As QueryBody

    Public Sub New(ByVal from As FromClause, ByVal body As QueryBody)
        _from = from
        _body = body
    End Sub

    Public ReadOnly Property From() As FromClause
        Get
            Return _from
        End Get
    End Property

    Public ReadOnly Property Body() As QueryBody
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>
''' The clauses after the first from, ending in a select or a group clause, then an optional
''' continuation "into x ...".
''' </summary>
Public Class QueryBody
    Inherits Ast

    ''' <summary>
    ''' Only IQueryBodyClause nodes fit here; SelectClause, GroupClause, Ordering and IntoClause
    ''' don't implement it, so they cannot land in this list.
    ''' </summary>
    Private _clauses As List(Of IQueryBodyClause)
    ''' <summary>
    ''' The factory overloads set one of these two and pass Nothing for the other, so a consumer
    ''' finds the ending by checking which one is not Nothing.
    ''' </summary>
    Private _selectClause As SelectClause
    Private _groupClause As GroupClause
    ''' <summary>
    ''' Nothing without a continuation; otherwise its Body is another QueryBody, so continuations
    ''' nest, the innermost being the first body whose Into is Nothing.
    ''' </summary>
    Private _into As IntoClause

    ''' <summary>
    ''' Takes both endings as parameters and stores them as given; it does not itself check that
    ''' only one of them is set.
    ''' </summary>
    Public Sub New(ByVal clauses As List(Of IQueryBodyClause), ByVal selectClause As SelectClause, ByVal groupClause As GroupClause, ByVal into As IntoClause)
        _clauses = clauses
        _selectClause = selectClause
        _groupClause = groupClause
        _into = into
    End Sub

    ''' <summary>Nothing when the body has no clauses before its select or group.</summary>
    Public ReadOnly Property Clauses() As List(Of IQueryBodyClause)
        Get
            Return _clauses
        End Get
    End Property

    Public ReadOnly Property SelectClause() As SelectClause
        Get
            Return _selectClause
        End Get
    End Property

    Public ReadOnly Property GroupClause() As GroupClause
        Get
            Return _groupClause
        End Get
    End Property

    Public ReadOnly Property Into() As IntoClause
        Get
            Return _into
        End Get
    End Property
End Class

''' <summary>"from Type Identifier in Source" (Type is Nothing when not written).</summary>
Public Class FromClause
    Inherits Ast
    Implements IQueryBodyClause

    Private _type As IScopeExpression
    ''' <summary>
    ''' Only the token's text is kept; its file name, line and column are not stored on this node.
    ''' </summary>
    Private _identifier As String
    Private _source As IExpression

    Public Sub New(ByVal type As IScopeExpression, ByVal identifier As ParseTokenReference, ByVal source As IExpression)
        _type = type
        _identifier = identifier.GetTextString()
        _source = source
    End Sub

    Public ReadOnly Property Type() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Identifier() As String
        Get
            Return _identifier
        End Get
    End Property

    Public ReadOnly Property Source() As IExpression
        Get
            Return _source
        End Get
    End Property
End Class

''' <summary>"let Identifier = Value".</summary>
Public Class LetClause
    Inherits Ast
    Implements IQueryBodyClause

    Private _identifier As String
    Private _value As IExpression

    ''' <summary>
    ''' Unlike FromClause and JoinClause, takes the identifier as a String, so the caller extracts
    ''' the token text itself.
    ''' </summary>
    Public Sub New(ByVal identifier As String, ByVal value As IExpression)
        _identifier = identifier
        _value = value
    End Sub

    Public ReadOnly Property Identifier() As String
        Get
            Return _identifier
        End Get
    End Property

    Public ReadOnly Property Value() As IExpression
        Get
            Return _value
        End Get
    End Property
End Class

''' <summary>"where Condition".</summary>
Public Class WhereClause
    Inherits Ast
    Implements IQueryBodyClause

    Private _condition As IExpression

    Public Sub New(ByVal condition As IExpression)
        _condition = condition
    End Sub

    Public ReadOnly Property Condition() As IExpression
        Get
            Return _condition
        End Get
    End Property
End Class

''' <summary>
''' "join Type Identifier in Source on OuterKey equals InnerKey", with "into IntoIdentifier" for a
''' group join (IntoIdentifier is Nothing otherwise).
''' </summary>
Public Class JoinClause
    Inherits Ast
    Implements IQueryBodyClause

    Private _type As IScopeExpression
    Private _identifier As String
    Private _source As IExpression
    Private _outerKey As IExpression
    Private _innerKey As IExpression
    Private _intoIdentifier As String

    ''' <summary>
    ''' The plain join: _intoIdentifier stays Nothing, which is how a consumer tells it from a group
    ''' join.
    ''' </summary>
    Public Sub New(ByVal type As IScopeExpression, ByVal identifier As ParseTokenReference, ByVal source As IExpression, ByVal outerKey As IExpression, ByVal innerKey As IExpression)
        _type = type
        _identifier = identifier.GetTextString()
        _source = source
        _outerKey = outerKey
        _innerKey = innerKey
    End Sub

    Public Sub New(ByVal type As IScopeExpression, ByVal identifier As ParseTokenReference, ByVal source As IExpression, ByVal outerKey As IExpression, ByVal innerKey As IExpression, ByVal intoIdentifier As ParseTokenReference)
        ' Chains to the five-argument constructor so both forms set the shared fields the same
        ' way, then adds only the into name.
        Me.New(type, identifier, source, outerKey, innerKey)
        _intoIdentifier = intoIdentifier.GetTextString()
    End Sub

    Public ReadOnly Property Type() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Identifier() As String
        Get
            Return _identifier
        End Get
    End Property

    Public ReadOnly Property Source() As IExpression
        Get
            Return _source
        End Get
    End Property

    ''' <summary>The key before "equals", over the range variables in scope before the join.</summary>
    Public ReadOnly Property OuterKey() As IExpression
        Get
            Return _outerKey
        End Get
    End Property

    ''' <summary>The key after "equals", over the join's own range variable.</summary>
    Public ReadOnly Property InnerKey() As IExpression
        Get
            Return _innerKey
        End Get
    End Property

    Public ReadOnly Property IntoIdentifier() As String
        Get
            Return _intoIdentifier
        End Get
    End Property
End Class

''' <summary>"orderby Orderings", the first the primary sort key.</summary>
Public Class OrderByClause
    Inherits Ast
    Implements IQueryBodyClause

    Private _orderings As List(Of Ordering)

    ''' <summary>
    ''' A later ordering only orders among elements whose earlier keys compare equal.
    ''' </summary>
    Public Sub New(ByVal orderings As List(Of Ordering))
        _orderings = orderings
    End Sub

    Public ReadOnly Property Orderings() As List(Of Ordering)
        Get
            Return _orderings
        End Get
    End Property
End Class

''' <summary>A sort key of an orderby clause, "Key ascending" or "Key descending".</summary>
Public Class Ordering
    Inherits Ast

    Private _key As IExpression
    ''' <summary>
    ''' One Boolean, so only the two directions exist; False means descending.
    ''' </summary>
    Private _ascending As Boolean

    Public Sub New(ByVal key As IExpression, ByVal ascending As Boolean)
        _key = key
        _ascending = ascending
    End Sub

    Public ReadOnly Property Key() As IExpression
        Get
            Return _key
        End Get
    End Property

    Public ReadOnly Property Ascending() As Boolean
        Get
            Return _ascending
        End Get
    End Property
End Class

''' <summary>"select Selector".</summary>
Public Class SelectClause
    Inherits Ast

    Private _selector As IExpression

    Public Sub New(ByVal selector As IExpression)
        _selector = selector
    End Sub

    Public ReadOnly Property Selector() As IExpression
        Get
            Return _selector
        End Get
    End Property
End Class

''' <summary>"group Element by Key".</summary>
Public Class GroupClause
    Inherits Ast

    Private _element As IExpression
    Private _key As IExpression

    ''' <summary>
    ''' Element is what each group collects and Key is what the elements are grouped by.
    ''' </summary>
    Public Sub New(ByVal element As IExpression, ByVal key As IExpression)
        _element = element
        _key = key
    End Sub

    Public ReadOnly Property Element() As IExpression
        Get
            Return _element
        End Get
    End Property

    Public ReadOnly Property Key() As IExpression
        Get
            Return _key
        End Get
    End Property
End Class

''' <summary>A query continuation "into Identifier Body": the result so far named Identifier, queried on.</summary>
Public Class IntoClause
    Inherits Ast

    Private _identifier As String
    Private _body As QueryBody

    ''' <summary>
    ''' Identifier names the result so far; Body is a full QueryBody that may end in its own into,
    ''' nesting further.
    ''' </summary>
    Public Sub New(ByVal identifier As String, ByVal body As QueryBody)
        _identifier = identifier
        _body = body
    End Sub

    Public ReadOnly Property Identifier() As String
        Get
            Return _identifier
        End Get
    End Property

    Public ReadOnly Property Body() As QueryBody
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>The factories of query nodes the grammar's actions call as Queries.CreateX.</summary>
Public Module QueryFactory

    ''' <summary>
    ''' Returns IExpression rather than QueryExpression, so a grammar action can place the result
    ''' wherever any expression goes.
    ''' </summary>
    Public Function CreateQueryExpression(ByVal from As FromClause, ByVal body As QueryBody) As IExpression
        Return New QueryExpression(from, body)
    End Function

    ''' <summary>
    ''' The two CreateQueryBody overloads differ only in their second parameter's type; overload
    ''' resolution on that type decides which ending is stored, so a bare Nothing there cannot pick
    ''' either one.
    ''' </summary>
    Public Function CreateQueryBody(ByVal clauses As List(Of IQueryBodyClause), ByVal selectClause As SelectClause, ByVal into As IntoClause) As QueryBody
        Return New QueryBody(clauses, selectClause, Nothing, into)
    End Function

    ''' <summary>
    ''' Mirror of the select overload: the group clause is stored and the select slot is left
    ''' Nothing.
    ''' </summary>
    Public Function CreateQueryBody(ByVal clauses As List(Of IQueryBodyClause), ByVal groupClause As GroupClause, ByVal into As IntoClause) As QueryBody
        Return New QueryBody(clauses, Nothing, groupClause, into)
    End Function

    ''' <summary>
    ''' Like the factories below, a one-line wrapper that builds the node from its arguments
    ''' unchanged.
    ''' </summary>
    Public Function CreateWhereClause(ByVal condition As IExpression) As WhereClause
        Return New WhereClause(condition)
    End Function

    Public Function CreateOrderByClause(ByVal orderings As List(Of Ordering)) As OrderByClause
        Return New OrderByClause(orderings)
    End Function

    Public Function CreateOrdering(ByVal key As IExpression, ByVal ascending As Boolean) As Ordering
        Return New Ordering(key, ascending)
    End Function

    Public Function CreateSelectClause(ByVal selector As IExpression) As SelectClause
        Return New SelectClause(selector)
    End Function

    ''' <summary>
    ''' Arguments pass through in source order, element then key.
    ''' </summary>
    Public Function CreateGroupClause(ByVal element As IExpression, ByVal key As IExpression) As GroupClause
        Return New GroupClause(element, key)
    End Function
End Module

End Namespace
