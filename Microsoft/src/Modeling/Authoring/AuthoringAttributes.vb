Namespace Modeling.Authoring

''' <summary>Where a term opens or closes a formatting scope when the tree is printed.</summary>
Public Enum FormatScopeType
    Open
    Close
    Begin
    [End]
    Start
    Finish
    All
End Enum

''' <summary>The part of an invocation a term stands for: the opening parenthesis (Name), the
''' comma between arguments (Separator), the closing parenthesis (Parameter).</summary>
Public Enum InvocationNotificationPiece
    Name = 0
    Separator = 1
    Parameter = 2
End Enum

''' <summary>Marks a term as opening or closing a formatting scope.</summary>
<System.AttributeUsage(System.AttributeTargets.Field Or System.AttributeTargets.Parameter)> _
Public Class FormatScopeAttribute
    Inherits System.Attribute

    Private _scope As FormatScopeType

    Public Sub New(ByVal scope As FormatScopeType)
        _scope = scope
    End Sub

    Public ReadOnly Property Scope() As FormatScopeType
        Get
            Return _scope
        End Get
    End Property
End Class

''' <summary>Marks a term as a piece of an invocation, for an editor's parameter help.</summary>
<System.AttributeUsage(System.AttributeTargets.Field)> _
Public Class InvocationNotificationAttribute
    Inherits System.Attribute

    Private _piece As InvocationNotificationPiece

    Public Sub New(ByVal piece As InvocationNotificationPiece)
        _piece = piece
    End Sub

    Public ReadOnly Property Piece() As InvocationNotificationPiece
        Get
            Return _piece
        End Get
    End Property
End Class

''' <summary>Spaces to put before (left) and after (right) a token when the tree is printed.</summary>
<System.AttributeUsage(System.AttributeTargets.Class)> _
Public Class MarginsAttribute
    Inherits System.Attribute

    Private _left As Integer
    Private _right As Integer

    Public Sub New(ByVal left As Integer, ByVal right As Integer)
        _left = left
        _right = right
    End Sub

    Public ReadOnly Property Left() As Integer
        Get
            Return _left
        End Get
    End Property

    Public ReadOnly Property Right() As Integer
        Get
            Return _right
        End Get
    End Property
End Class

''' <summary>An editor tag number of a token class.</summary>
<System.AttributeUsage(System.AttributeTargets.Class)> _
Public Class TagAttribute
    Inherits System.Attribute

    Private _tag As Integer

    Public Sub New(ByVal tag As Integer)
        _tag = tag
    End Sub

    Public ReadOnly Property Tag() As Integer
        Get
            Return _tag
        End Get
    End Property
End Class

''' <summary>Marks a rule whose contents are indented one level when printed.</summary>
<System.AttributeUsage(System.AttributeTargets.Class)> _
Public Class NestAttribute
    Inherits System.Attribute
End Class

''' <summary>Marks a term after which an editor offers the members of the expression before it.</summary>
<System.AttributeUsage(System.AttributeTargets.Field)> _
Public Class MemberAccessNotificationAttribute
    Inherits System.Attribute
End Class

''' <summary>Marks a term where an editor offers the names in scope.</summary>
<System.AttributeUsage(System.AttributeTargets.Field)> _
Public Class SimpleNameNotificationAttribute
    Inherits System.Attribute
End Class

''' <summary>Marks a term where an editor offers type names.</summary>
<System.AttributeUsage(System.AttributeTargets.Field)> _
Public Class TypeCompletionNotificationAttribute
    Inherits System.Attribute
End Class

''' <summary>Marks a term where an editor offers the members a type may declare.</summary>
<System.AttributeUsage(System.AttributeTargets.Field)> _
Public Class TypeMemberNotificationAttribute
    Inherits System.Attribute
End Class

End Namespace
