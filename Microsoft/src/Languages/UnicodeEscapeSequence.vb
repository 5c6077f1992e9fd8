' Defines UnicodeEscapeSequence as __lit28 followed by exactly four HexDigit terms, with no
' optional part.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "UnicodeEscapeSequence", "")> _
Friend Class [UnicodeEscapeSequence]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit28
        <Term(1)> Friend Shared __Term1 As [HexDigit]
        <Term(2)> Friend Shared __Term2 As [HexDigit]
        <Term(3)> Friend Shared __Term3 As [HexDigit]
        ''' <summary>
        ''' Unlike HexadecimalEscapeSequence, which takes two or four digits, this form fails with
        ''' fewer than four.
        ''' </summary>
        <Term(4)> Friend Shared __Term4 As [HexDigit]
    End Class
End Class
End Namespace
