' Declares C# keyword tokens as nested classes of CSharpModule, one class per word, from typeof
' through struct. Each class carries a Token attribute and a Keyword attribute. The Token
' attribute holds the Final modifier, a token name identical to the class name, and the exact
' keyword text. Inside each class, a nested __Production0 class holds a single field tagged
' Term(0) whose type is a __lit type, so every token has exactly one production of exactly one
' term. The classes contain no executable code; their meaning lies entirely in their attributes
' and field types.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Authoring.Classifications
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages

Partial Public Class CSharpModule
    
    ''' <summary>
    ''' TokenModifiers.Final is passed to every token in this file. The second argument repeats the
    ''' class name and the third is the keyword text. Keyword and Token appear in either order
    ''' across the classes, and that order has no effect, since attribute order in a VB attribute
    ''' list carries no meaning.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "TypeofKeyword", "typeof")> _
    Friend Class TypeofKeyword
        ''' <summary>
        ''' The declared type ParseTokenReference gives the kind of result for this token. The field
        ''' is shared and has no initializer, so its value is Nothing until something assigns it.
        ''' </summary>
        Public Shared __ReturnType As ParseTokenReference
        
        ''' <summary>
        ''' The suffix 0 numbers the alternative. Each keyword class here declares only
        ''' __Production0, so each token has a single way to match.
        ''' </summary>
        Public Class __Production0
            ''' <summary>
            ''' Term(0) fixes this field's position within the production, and with one field the
            ''' sequence is one term long. Its type, __lit59, supplies what is matched. A second
            ''' term would go on a new field marked Term(1).
            ''' </summary>
            <Term(0)> _
            Friend Shared __Term0 As __lit59
        End Class
        
    End Class
    
    ''' <summary>
    ''' The __lit suffix rises by one per class in declaration order: 60 here after 59 above, ending
    ''' at 114 for StructKeyword. No suffix is reused between classes.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "IsKeyword", "is")> _
    Friend Class IsKeyword
        ''' <summary>
        ''' Every class in this file declares this same field with the same type, so all these
        ''' tokens report one result kind. Changing it for one keyword would set that token apart
        ''' from the rest.
        ''' </summary>
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit60
        End Class
        
    End Class
    
    ''' <summary>
    ''' typeof, is and as take __lit59, __lit60 and __lit61 in turn, so numbering follows
    ''' declaration order, not alphabetical order.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "AsKeyword", "as")> _
    Friend Class AsKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit61
        End Class
        
    End Class
    
    ''' <summary>
    ''' From here on the attribute order varies between Token first and Keyword first. Whichever
    ''' comes first, each class still carries both attributes with the same three Token arguments.
    ''' </summary>
    <Token(TokenModifiers.Final, "ConstKeyword", "const"), Keyword> _
    Friend Class ConstKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit62
        End Class
        
    End Class
    
    ''' <summary>
    ''' The Token name argument, LockKeyword, matches the class name character for character, as it
    ''' does for every class here. Renaming one without the other leaves the two names out of step.
    ''' </summary>
    <Token(TokenModifiers.Final, "LockKeyword", "lock"), Keyword> _
    Friend Class LockKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit63
        End Class
        
    End Class
    
    ''' <summary>
    ''' IfKeyword and ElseKeyword are separate tokens two classes apart, with ImplicitKeyword
    ''' between them, and nothing in this file ties one to the other.
    ''' </summary>
    <Token(TokenModifiers.Final, "IfKeyword", "if"), Keyword> _
    Friend Class IfKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            ''' <summary>
            ''' __lit64 for if, the sixth number counting from 59: typeof 59, is 60, as 61, const
            ''' 62, lock 63, if 64.
            ''' </summary>
            <Term(0)> _
            Friend Shared __Term0 As __lit64
        End Class
        
    End Class
    
    ''' <summary>
    ''' The token name is Pascal case while the text is lowercase, so the two strings differ in case
    ''' for every class here, as ImplicitKeyword against implicit shows.
    ''' </summary>
    <Token(TokenModifiers.Final, "ImplicitKeyword", "implicit"), Keyword> _
    Friend Class ImplicitKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit65
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "ElseKeyword", "else"), Keyword> _
    Friend Class ElseKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit66
        End Class
        
    End Class
    
    ''' <summary>
    ''' ExplicitKeyword takes __lit67 because ElseKeyword, declared between it and ImplicitKeyword
    ''' at __lit65, holds __lit66.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "ExplicitKeyword", "explicit")> _
    Friend Class ExplicitKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit67
        End Class
        
    End Class
    
    ''' <summary>
    ''' OperatorKeyword at __lit68 follows the implicit and explicit pair. Its production, like all
    ''' the others, is a single literal term with no optional parts.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "OperatorKeyword", "operator")> _
    Friend Class OperatorKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit68
        End Class
        
    End Class
    
    ''' <summary>
    ''' switch, case and default take __lit69 to __lit71 in a row, and each remains its own Final
    ''' token rather than sharing one class.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "SwitchKeyword", "switch")> _
    Friend Class SwitchKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit69
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "CaseKeyword", "case")> _
    Friend Class CaseKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit70
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "DefaultKeyword", "default")> _
    Friend Class DefaultKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit71
        End Class
        
    End Class
    
    ''' <summary>
    ''' while, do, for and foreach run from __lit72 to __lit75. for and foreach are separate tokens,
    ''' each with its own class and literal type.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "WhileKeyword", "while")> _
    Friend Class WhileKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit72
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "DoKeyword", "do")> _
    Friend Class DoKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit73
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "ForKeyword", "for")> _
    Friend Class ForKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            ''' <summary>
            ''' The nested class suffix and the Term index both start at zero, so the first
            ''' production's first term is __Production0 with Term(0).
            ''' </summary>
            <Term(0)> _
            Friend Shared __Term0 As __lit74
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "ForeachKeyword", "foreach"), Keyword> _
    Friend Class ForeachKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit75
        End Class
        
    End Class
    
    ''' <summary>
    ''' in takes __lit76 and, like is and as, is two characters long. Its class follows the same
    ''' single-production layout as the longer words.
    ''' </summary>
    <Token(TokenModifiers.Final, "InKeyword", "in"), Keyword> _
    Friend Class InKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit76
        End Class
        
    End Class
    
    ''' <summary>
    ''' break, continue, goto and return hold __lit77 through __lit80 in declaration order.
    ''' </summary>
    <Token(TokenModifiers.Final, "BreakKeyword", "break"), Keyword> _
    Friend Class BreakKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit77
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "ContinueKeyword", "continue")> _
    Friend Class ContinueKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit78
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "GotoKeyword", "goto"), Keyword> _
    Friend Class GotoKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit79
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "ReturnKeyword", "return"), Keyword> _
    Friend Class ReturnKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit80
        End Class
        
    End Class
    
    ''' <summary>
    ''' throw and try, at __lit81 and __lit82, are followed later by catch and finally at __lit86
    ''' and __lit87, with yield, checked and unchecked in between.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "ThrowKeyword", "throw")> _
    Friend Class ThrowKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit81
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "TryKeyword", "try")> _
    Friend Class TryKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit82
        End Class
        
    End Class
    
    ''' <summary>
    ''' yield at __lit83 carries the same Keyword attribute and Final modifier as words such as
    ''' return, so this file marks no keyword differently from the others.
    ''' </summary>
    <Token(TokenModifiers.Final, "YieldKeyword", "yield"), Keyword> _
    Friend Class YieldKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit83
        End Class
        
    End Class
    
    ''' <summary>
    ''' checked and unchecked get __lit84 and __lit85, and the text unchecked is its own token with
    ''' its own class.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "CheckedKeyword", "checked")> _
    Friend Class CheckedKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit84
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "UncheckedKeyword", "unchecked"), Keyword> _
    Friend Class UncheckedKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit85
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "CatchKeyword", "catch"), Keyword> _
    Friend Class CatchKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit86
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "FinallyKeyword", "finally")> _
    Friend Class FinallyKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit87
        End Class
        
    End Class
    
    ''' <summary>
    ''' using takes __lit88, one past finally, since the numbering continues without gaps across all
    ''' the classes.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "UsingKeyword", "using")> _
    Friend Class UsingKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit88
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "ClassKeyword", "class")> _
    Friend Class ClassKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit89
        End Class
        
    End Class
    
    ''' <summary>
    ''' ModelKeyword is declared with exactly the same attributes and layout as ClassKeyword just
    ''' above it, taking __lit90.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "ModelKeyword", "model")> _
    Friend Class ModelKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit90
        End Class
        
    End Class
    
    ''' <summary>
    ''' partial and where, at __lit91 and __lit92, are marked Keyword with Final in the same way as
    ''' yield.
    ''' </summary>
    <Token(TokenModifiers.Final, "PartialKeyword", "partial"), Keyword> _
    Friend Class PartialKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit91
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "WhereKeyword", "where"), Keyword> _
    Friend Class WhereKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit92
        End Class
        
    End Class
    
    ''' <summary>
    ''' abstract starts a run of classes through volatile, __lit93 to __lit107. Each is a separate
    ''' class with no base type or production shared between them.
    ''' </summary>
    <Token(TokenModifiers.Final, "AbstractKeyword", "abstract"), Keyword> _
    Friend Class AbstractKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit93
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "ExternKeyword", "extern")> _
    Friend Class ExternKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit94
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "FixedKeyword", "fixed"), Keyword> _
    Friend Class FixedKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit95
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "InternalKeyword", "internal")> _
    Friend Class InternalKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit96
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "OverrideKeyword", "override"), Keyword> _
    Friend Class OverrideKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit97
        End Class
        
    End Class
    
    ''' <summary>
    ''' The four words internal, private, protected and public take __lit96, __lit98, __lit99 and
    ''' __lit100, with override at __lit97 between internal and private.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "PrivateKeyword", "private")> _
    Friend Class PrivateKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit98
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "ProtectedKeyword", "protected"), Keyword> _
    Friend Class ProtectedKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit99
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "PublicKeyword", "public")> _
    Friend Class PublicKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit100
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "ReadonlyKeyword", "readonly")> _
    Friend Class ReadonlyKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit101
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "SealedKeyword", "sealed")> _
    Friend Class SealedKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit102
        End Class
        
    End Class
    
    ''' <summary>
    ''' sizeof is numbered __lit103 inside the run that starts at abstract, because numbering
    ''' follows declaration order only.
    ''' </summary>
    <Keyword, Token(TokenModifiers.Final, "SizeofKeyword", "sizeof")> _
    Friend Class SizeofKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit103
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "StaticKeyword", "static"), Keyword> _
    Friend Class StaticKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit104
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "UnsafeKeyword", "unsafe"), Keyword> _
    Friend Class UnsafeKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit105
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "VirtualKeyword", "virtual"), Keyword> _
    Friend Class VirtualKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit106
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "VolatileKeyword", "volatile")> _
    Friend Class VolatileKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit107
        End Class
        
    End Class
    
    ''' <summary>
    ''' params takes __lit108, directly after volatile at __lit107.
    ''' </summary>
    <Token(TokenModifiers.Final, "ParamsKeyword", "params"), Keyword> _
    Friend Class ParamsKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit108
        End Class
        
    End Class
    
    ''' <summary>
    ''' get and set take __lit109 and __lit110. Like add and remove further down, they are full
    ''' Keyword tokens with the Final modifier.
    ''' </summary>
    <Token(TokenModifiers.Final, "GetKeyword", "get"), Keyword> _
    Friend Class GetKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit109
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "SetKeyword", "set"), Keyword> _
    Friend Class SetKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit110
        End Class
        
    End Class
    
    ''' <summary>
    ''' event at __lit111 sits between set and add, so add and remove follow it at __lit112 and
    ''' __lit113.
    ''' </summary>
    <Token(TokenModifiers.Final, "EventKeyword", "event"), Keyword> _
    Friend Class EventKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit111
        End Class
        
    End Class
    
    <Keyword, Token(TokenModifiers.Final, "AddKeyword", "add")> _
    Friend Class AddKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit112
        End Class
        
    End Class
    
    <Token(TokenModifiers.Final, "RemoveKeyword", "remove"), Keyword> _
    Friend Class RemoveKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As __lit113
        End Class
        
    End Class
    
    ''' <summary>
    ''' StructKeyword closes the sequence with __lit114. A keyword added after it would be the next
    ''' class in this same layout.
    ''' </summary>
    <Token(TokenModifiers.Final, "StructKeyword", "struct"), Keyword> _
    Friend Class StructKeyword
        Public Shared __ReturnType As ParseTokenReference
        
        Public Class __Production0
            ''' <summary>
            ''' __lit114 is the last literal type referenced in this file, and each __lit suffix
            ''' from 59 to 114 appears on exactly one Term field.
            ''' </summary>
            <Term(0)> _
            Friend Shared __Term0 As __lit114
        End Class
        
    End Class
    
End Class

End Namespace
