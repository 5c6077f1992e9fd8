' Declares grammar pieces with attributes instead of code. Each punctuation token class gives its
' name and text in a Token attribute and holds one nested production, and each literal class fixes
' one keyword or operator string through a LiteralAttribute. A production links to a literal by
' the type of its field, not by a value. The classes hold no methods, and the shared fields are
' only declared here, never set.
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Grammars

''' <summary>
''' In every token here the name string equals the class name, so rename both together.
''' </summary>
<Token(TokenModifiers.None, "__AnonymousToken3", "(")> _
Friend Class __AnonymousToken3
    ''' <summary>
    ''' Gives the token's result type through the field's declared type.
    ''' </summary>
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
        ''' <summary>
        ''' Index 0 makes this the first and only term, so the production matches just the literal
        ''' named by the field type.
        ''' </summary>
        <[Term](0)> _
        Friend Shared __Term0 As __lit132
    End Class
End Class

<Token(TokenModifiers.None, "__AnonymousToken4", ")")> _
Friend Class __AnonymousToken4
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
        <[Term](0)> _
        Friend Shared __Term0 As __lit133
    End Class
End Class

<Token(TokenModifiers.None, "__AnonymousToken5", "{")> _
Friend Class __AnonymousToken5
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
        <[Term](0)> _
        Friend Shared __Term0 As __lit130
    End Class
End Class

<Token(TokenModifiers.None, "__AnonymousToken6", "}")> _
Friend Class __AnonymousToken6
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
        <[Term](0)> _
        Friend Shared __Term0 As __lit131
    End Class
End Class

<Token(TokenModifiers.None, "__AnonymousToken7", ",")> _
Friend Class __AnonymousToken7
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
        <[Term](0)> _
        Friend Shared __Term0 As __lit127
    End Class
End Class

<Token(TokenModifiers.None, "__AnonymousToken8", "=")> _
Friend Class __AnonymousToken8
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
        <[Term](0)> _
        Friend Shared __Term0 As __lit157
    End Class
End Class

''' <summary>
''' The literal classes stay empty; only the attribute string matters, and the class name only needs
''' to be unique.
''' </summary>
<LiteralAttribute("from")> _
Friend Class __lit179
End Class

<LiteralAttribute("let")> _
Friend Class __lit180
End Class

<LiteralAttribute("join")> _
Friend Class __lit181
End Class

<LiteralAttribute("on")> _
Friend Class __lit182
End Class

<LiteralAttribute("equals")> _
Friend Class __lit183
End Class

<LiteralAttribute("into")> _
Friend Class __lit184
End Class

<LiteralAttribute("orderby")> _
Friend Class __lit185
End Class

<LiteralAttribute("ascending")> _
Friend Class __lit186
End Class

<LiteralAttribute("descending")> _
Friend Class __lit187
End Class

<LiteralAttribute("select")> _
Friend Class __lit188
End Class

<LiteralAttribute("group")> _
Friend Class __lit189
End Class

<LiteralAttribute("by")> _
Friend Class __lit190
End Class

<LiteralAttribute("var")> _
Friend Class __lit191
End Class

''' <summary>
''' Unlike the word literals above it, this one is a two-character operator.
''' </summary>
<LiteralAttribute("=>")> _
Friend Class __lit192
End Class
