Namespace myLib
    ''' <summary>
    ''' Art eines Tokens, das der Ausdrucksauswerter (myPdfLib.myEvaluator) aus dem Text liest.
    ''' </summary>
    Public Enum TokenKind
        ''' <summary>Zahl, z.B. 12 oder 2.5 (Dezimalpunkt)</summary>
        Number
        ''' <summary>Text in doppelten Anführungszeichen, "" steht für ein Anführungszeichen</summary>
        [String]
        ''' <summary>Name einer Variablen oder Funktion</summary>
        Identifier
        Plus
        Minus
        Multiply
        Divide
        ''' <summary>&amp; (Verkettung)</summary>
        Ampersand
        Equal
        NotEqual
        Less
        LessEqual
        Greater
        GreaterEqual
        LeftParen
        RightParen
        Comma
        ''' <summary>Ende des Ausdrucks</summary>
        EndOfExpression
    End Enum
End Namespace
