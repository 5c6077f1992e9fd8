' Declares marker attributes an editor reads from token classes. Each derives from the abstract
' ClassificationAttribute, so one lookup of the base type finds any of them. None carries data,
' and each may be placed only on a class.
Namespace Modeling.Authoring.Classifications

''' <summary>
''' The classifications an editor colours a token class by; they do not change how it is lexed.
''' </summary>
Public MustInherit Class ClassificationAttribute
    Inherits System.Attribute
End Class

''' <summary>
''' Only the attribute's type carries meaning here: with no members, any two instances are alike, so
''' a reader tests for the class itself.
''' </summary>
<System.AttributeUsage(System.AttributeTargets.Class)> Public Class CommentAttribute
    Inherits ClassificationAttribute
End Class

<System.AttributeUsage(System.AttributeTargets.Class)> Public Class DelimiterAttribute
    Inherits ClassificationAttribute
End Class

<System.AttributeUsage(System.AttributeTargets.Class)> Public Class KeywordAttribute
    Inherits ClassificationAttribute
End Class

<System.AttributeUsage(System.AttributeTargets.Class)> Public Class LiteralAttribute
    Inherits ClassificationAttribute
End Class

<System.AttributeUsage(System.AttributeTargets.Class)> Public Class OperatorAttribute
    Inherits ClassificationAttribute
End Class

<System.AttributeUsage(System.AttributeTargets.Class)> Public Class StringAttribute
    Inherits ClassificationAttribute
End Class

<System.AttributeUsage(System.AttributeTargets.Class)> Public Class UnknownAttribute
    Inherits ClassificationAttribute
End Class

<System.AttributeUsage(System.AttributeTargets.Class)> Public Class WhitespaceAttribute
    Inherits ClassificationAttribute
End Class

End Namespace
