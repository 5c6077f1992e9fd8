Imports System.Text
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions

Namespace Modeling.CSharp

''' <summary>C# rules the grammar's actions need: unary minus on literals, and character and string literals.</summary>
Public NotInheritable Class CSharpUtilities

    Private Sub New()
    End Sub

    ''' <summary>
    ''' "op operand". A minus before the decimal literal 2147483648 (no suffix) or
    ''' 9223372036854775808 (no suffix or L) gives the literal int.MinValue or long.MinValue, which
    ''' the literal alone does not fit.
    ''' </summary>
    Public Shared Function BuildUnaryExpression(ByVal op As PrimitiveOperator, ByVal operand As IExpression) As IExpression
        Dim lit As Literal = TryCast(operand, Literal)
        If op = PrimitiveOperator.Minus AndAlso lit IsNot Nothing AndAlso lit.Text IsNot Nothing AndAlso Char.IsDigit(lit.Text(0)) _
           AndAlso Not lit.Text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) AndAlso lit.Text.IndexOfAny("uU".ToCharArray()) < 0 Then
            If TypeOf lit.Value Is UInteger AndAlso CUInt(lit.Value) = 2147483648UI AndAlso Char.IsDigit(lit.Text(lit.Text.Length - 1)) Then
                Return New Literal(Integer.MinValue, "-" & lit.Text)
            ElseIf TypeOf lit.Value Is ULong AndAlso CULng(lit.Value) = 9223372036854775808UL Then
                Return New Literal(Long.MinValue, "-" & lit.Text)
            End If
        End If
        Return ExpressionFactory.CreateUnaryExpression(op, operand)
    End Function

    ''' <summary>A character literal 'c' with its escape decoded; its value is a Char.</summary>
    Public Shared Function ParseCharacterLiteral(ByVal token As ParseTokenReference) As ILiteral
        Dim text As String = token.GetTextString()
        Dim decoded As String = DecodeEscapes(text.Substring(1, text.Length - 2))
        If decoded.Length <> 1 Then
            Dim bad As New Literal(Nothing, text)
            bad.IsError = True
            Return bad
        End If
        Return New Literal(decoded(0), text)
    End Function

    ''' <summary>A string literal: "..." with its escapes decoded, or verbatim @"..." where "" stands for ".</summary>
    Public Shared Function ParseStringLiteral(ByVal token As ParseTokenReference) As ILiteral
        Dim text As String = token.GetTextString()
        Dim value As String
        If text.StartsWith("@") Then
            value = text.Substring(2, text.Length - 3).Replace("""""", """")
        Else
            value = DecodeEscapes(text.Substring(1, text.Length - 2))
        End If
        Return New Literal(value, text)
    End Function

    ''' <summary>
    ''' Decodes \' \" \\ \0 \a \b \f \n \r \t \v, \x with one to four hex digits and \u with four.
    ''' </summary>
    Private Shared Function DecodeEscapes(ByVal body As String) As String
        Dim sb As New StringBuilder(body.Length)
        Dim i As Integer = 0
        While i < body.Length
            Dim c As Char = body(i)
            i += 1
            If c <> "\"c OrElse i >= body.Length Then
                sb.Append(c)
                Continue While
            End If
            Dim e As Char = body(i)
            i += 1
            Select Case e
                Case "'"c, """"c, "\"c
                    sb.Append(e)
                Case "0"c
                    sb.Append(ChrW(0))
                Case "a"c
                    sb.Append(ChrW(7))
                Case "b"c
                    sb.Append(ChrW(8))
                Case "f"c
                    sb.Append(ChrW(12))
                Case "n"c
                    sb.Append(ChrW(10))
                Case "r"c
                    sb.Append(ChrW(13))
                Case "t"c
                    sb.Append(ChrW(9))
                Case "v"c
                    sb.Append(ChrW(11))
                Case "x"c, "u"c
                    Dim code As Integer = 0
                    Dim count As Integer = 0
                    While count < 4 AndAlso i < body.Length AndAlso Uri.IsHexDigit(body(i))
                        code = code * 16 + Convert.ToInt32(body(i).ToString(), 16)
                        i += 1
                        count += 1
                    End While
                    sb.Append(ChrW(code))
                Case Else
                    sb.Append(c).Append(e)
            End Select
        End While
        Return sb.ToString()
    End Function
End Class

End Namespace
