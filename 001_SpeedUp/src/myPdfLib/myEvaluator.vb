Imports System.Globalization
Imports System.Reflection
Imports Microsoft.VisualBasic.CompilerServices

Namespace myPdfLib
    ''' <summary>
    ''' Wertet die Ausdrücke der Vorlagen aus (Dateinamen, Browsernamen, Stempeltexte), z.B.
    ''' iam_pfad + "\" + iam_name + "_hz" oder GetProperty("Bauteilnummer") + " - " + GetParameter("LANG").
    ''' Erlaubt sind Texte in doppelten Anführungszeichen ("" für ein Anführungszeichen), Zahlen mit
    ''' Dezimalpunkt, Klammern, + (Zahlen addieren, sonst verketten), &amp; (verketten), - * /,
    ''' Vergleiche (= &lt;&gt; &lt; &gt; &lt;= &gt;=) und Funktionsaufrufe. Funktionen sind die öffentlichen Methoden
    ''' von myEvalFunctions, der Name wird ohne Beachtung der Groß-/Kleinschreibung gesucht. Jeder
    ''' andere Name ist eine Variable und wird über das Ereignis GetVariable erfragt.
    ''' Ein fehlerhafter Ausdruck löst eine Exception aus, deren Message den Fehler beschreibt und
    ''' deren InnerException die Ursache enthält.
    ''' </summary>
    Public Class myEvaluator

        ''' <summary>
        ''' Fragt den Wert einer Variablen ab. Bleibt value Nothing, ist die Variable unbekannt.
        ''' </summary>
        Public Event GetVariable(name As String, ByRef value As Object)

        ''' <summary>
        ''' One instance serves every call of this evaluator; CallFunction passes it as the target
        ''' of non-static methods of myEvalFunctions, so any state it keeps carries over from one
        ''' Eval to the next.
        ''' </summary>
        Private ReadOnly _oFunctions As New myEvalFunctions
        ''' <summary>
        ''' _tokens and _nPos are the cursor shared by all Parse methods, and Eval resets both.
        ''' Calling Eval on the same instance from inside a GetVariable handler or a function
        ''' therefore overwrites the cursor of the outer evaluation.
        ''' </summary>
        Private _tokens As List(Of myLib.myToken)
        Private _nPos As Integer

#Region "Auswertung"
        ''' <summary>
        ''' Wertet den Ausdruck aus. Ergebnis ist ein String, eine Zahl (Double), ein Boolean oder
        ''' ein Datum, je nach Ausdruck. Ein leerer Ausdruck ergibt "".
        ''' </summary>
        Public Function Eval(expr As String) As Object
            Try
                ' The whole text is tokenized before anything is evaluated, so an unknown
                ' character or an unclosed quote fails at once and no GetVariable event is raised.
                ' Nothing is treated as an empty expression.
                _tokens = Tokenize(If(expr, ""))
                _nPos = 0
                ' Empty or whitespace-only text yields only the EndOfExpression token.
                If Current.Kind = myLib.TokenKind.EndOfExpression Then Return ""

                ' Recursive descent: each level calls the next tighter one (comparison, &, + -, *
                ' /, sign, primary), which gives the precedence. Example: 1 + 2 * 3. ParseAdditive
                ' reads 1, ParseMultiplicative returns 6.0, and the sum is 7.0 as a Double.
                Dim oResult As Object = ParseComparison()
                ' The parser stops at the first token it cannot use. For "1 2" it returns 1, and
                ' the leftover Number "2" is reported as unexpected.
                If Current.Kind <> myLib.TokenKind.EndOfExpression Then
                    Throw New FormatException("Unerwartet: '" & Current.Value & "'" & PosText(Current))
                End If
                Return oResult
            Catch ex As Exception
                ' Every failure, including those from handlers and functions, is rethrown as a
                ' plain Exception with this prefix. The original stays in InnerException, and its
                ' message usually already carries the position text.
                Throw New Exception("Fehler im Ausdruck: " & ex.Message, ex)
            End Try
        End Function

        ' Vergleich = <> < > <= >= (niedrigster Rang)
        Private Function ParseComparison() As Object
            ' Comparisons chain left to right. In a = b = c the Boolean result of a = b is
            ' compared with c; IsNumber excludes Boolean, so that comparison uses the texts
            ' "True"/"False".
            Dim oLeft As Object = ParseConcat()
            While IsComparison(Current.Kind)
                Dim eOp As myLib.TokenKind = Current.Kind
                _nPos += 1
                Dim oRight As Object = ParseConcat()
                oLeft = Compare(oLeft, oRight, eOp)
            End While
            Return oLeft
        End Function

        ' Verkettung &
        Private Function ParseConcat() As Object
            Dim oLeft As Object = ParseAdditive()
            ' & always works on text and binds looser than +, so "a" & 1 + 2 first adds 1 + 2 to
            ' 3.0 and then gives "a3".
            While Current.Kind = myLib.TokenKind.Ampersand
                _nPos += 1
                Dim oRight As Object = ParseAdditive()
                oLeft = AsText(oLeft) & AsText(oRight)
            End While
            Return oLeft
        End Function

        ' + und -; + addiert nur zwei Zahlen, sonst wird verkettet
        Private Function ParseAdditive() As Object
            Dim oLeft As Object = ParseMultiplicative()
            ' Terms are combined left to right, so 1 + 2 + "x" gives "3x", while "x" + 1 + 2 gives
            ' "x12".
            While Current.Kind = myLib.TokenKind.Plus Or Current.Kind = myLib.TokenKind.Minus
                Dim eOp As myLib.TokenKind = Current.Kind
                _nPos += 1
                Dim oRight As Object = ParseMultiplicative()
                If eOp = myLib.TokenKind.Plus Then
                    ' Only values IsNumber accepts are added. A String is never one, so "1" + 2
                    ' concatenates to "12", even though "1" looks numeric.
                    If IsNumber(oLeft) And IsNumber(oRight) Then
                        oLeft = Conversions.ToDouble(oLeft) + Conversions.ToDouble(oRight)
                    Else
                        oLeft = AsText(oLeft) & AsText(oRight)
                    End If
                Else
                    oLeft = Conversions.ToDouble(oLeft) - Conversions.ToDouble(oRight)
                End If
            End While
            Return oLeft
        End Function

        ' * und /
        Private Function ParseMultiplicative() As Object
            Dim oLeft As Object = ParseUnary()
            While Current.Kind = myLib.TokenKind.Multiply Or Current.Kind = myLib.TokenKind.Divide
                Dim eOp As myLib.TokenKind = Current.Kind
                _nPos += 1
                Dim oRight As Object = ParseUnary()
                If eOp = myLib.TokenKind.Multiply Then
                    ' Double arithmetic throws nothing on division by zero: 1 / 0 gives Infinity
                    ' and 0 / 0 gives NaN.
                    oLeft = Conversions.ToDouble(oLeft) * Conversions.ToDouble(oRight)
                Else
                    oLeft = Conversions.ToDouble(oLeft) / Conversions.ToDouble(oRight)
                End If
            End While
            Return oLeft
        End Function

        ' Vorzeichen
        Private Function ParseUnary() As Object
            ' A sign recurses into itself, so --5 gives 5.0. The result is always a Double, so
            ' +"12" turns the text into the number 12. A sign binds tighter than *, so -2 * 3 is
            ' (-2) * 3.
            If Current.Kind = myLib.TokenKind.Minus Then
                _nPos += 1
                Return -Conversions.ToDouble(ParseUnary())
            End If
            If Current.Kind = myLib.TokenKind.Plus Then
                _nPos += 1
                Return Conversions.ToDouble(ParseUnary())
            End If
            Return ParsePrimary()
        End Function

        ' Zahl, Text, Klammer, Funktion oder Variable
        Private Function ParsePrimary() As Object
            Dim oTok As myLib.myToken = Current
            Select Case oTok.Kind
                Case myLib.TokenKind.Number
                    _nPos += 1
                    ' The tokenizer allows only digits and at most one point, so parsing with the
                    ' invariant culture always reads "." as the decimal separator: ".5" becomes
                    ' 0.5 whatever the system culture is.
                    Return Double.Parse(oTok.Value, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture)

                Case myLib.TokenKind.String
                    _nPos += 1
                    ' The quotes are already removed and each doubled quote reduced to one by
                    ' Tokenize.
                    Return oTok.Value

                Case myLib.TokenKind.LeftParen
                    _nPos += 1
                    ' Inside parentheses the parse restarts at the lowest level, so comparisons
                    ' and & work there as well.
                    Dim oValue As Object = ParseComparison()
                    Expect(myLib.TokenKind.RightParen, ")")
                    Return oValue

                Case myLib.TokenKind.Identifier
                    _nPos += 1
                    ' An identifier followed by ( is a call, otherwise a variable. Whitespace is
                    ' dropped by Tokenize, so "f (1)" is a call too.
                    If Current.Kind = myLib.TokenKind.LeftParen Then
                        _nPos += 1
                        Dim oArgs As New List(Of Object)
                        ' "f()" gives zero arguments, and each argument is a full expression. A
                        ' trailing comma, as in "f(1,)", reaches ParsePrimary with ')' and fails
                        ' as unexpected.
                        If Current.Kind <> myLib.TokenKind.RightParen Then
                            oArgs.Add(ParseComparison())
                            While Current.Kind = myLib.TokenKind.Comma
                                _nPos += 1
                                oArgs.Add(ParseComparison())
                            End While
                        End If
                        Expect(myLib.TokenKind.RightParen, ")")
                        Return CallFunction(oTok, oArgs)
                    End If
                    ' Names such as True or Nothing are not keywords here; they go to GetVariable
                    ' like any other name.
                    Return ReadVariable(oTok)

                ' Reached, for example, by "1 +", where the right-hand operand is missing.
                Case myLib.TokenKind.EndOfExpression
                    Throw New FormatException("Unerwartetes Ende des Ausdrucks" & PosText(oTok))

                Case Else
                    Throw New FormatException("Unerwartet: '" & oTok.Value & "'" & PosText(oTok))
            End Select
        End Function
#End Region

#Region "Funktionen und Variablen"
        ''' <summary>
        ''' Ruft die öffentliche Methode von myEvalFunctions mit diesem Namen auf. Fehlende
        ''' optionale Argumente bekommen ihren Vorgabewert, die übrigen werden in den Typ des
        ''' Parameters umgewandelt.
        ''' </summary>
        Private Function CallFunction(oTok As myLib.myToken, oArgs As List(Of Object)) As Object
            Dim oMethod As MethodInfo = Nothing
            ' DeclaredOnly keeps out methods inherited from Object such as ToString. The first
            ' name match wins, so among overloads of one name only the first that GetMethods
            ' returns is used, whatever the argument count; that order is not guaranteed.
            For Each oInfo As MethodInfo In GetType(myEvalFunctions).GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
                If String.Equals(oInfo.Name, oTok.Value, StringComparison.OrdinalIgnoreCase) Then
                    oMethod = oInfo
                    Exit For
                End If
            Next
            If oMethod Is Nothing Then
                Throw New MissingMethodException("Unbekannte Funktion '" & oTok.Value & "'" & PosText(oTok))
            End If

            Dim oParams As ParameterInfo() = oMethod.GetParameters()
            Dim nRequired As Integer = oParams.Count(Function(p) Not p.IsOptional)
            ' Example: a method with two parameters, the second optional, gives nRequired = 1. It
            ' accepts 1 or 2 arguments, and 3 arguments report "erwartet 1 bis 2 Argument(e),
            ' angegeben 3".
            If oArgs.Count < nRequired Or oArgs.Count > oParams.Length Then
                Dim cAnzahl As String = If(nRequired = oParams.Length, nRequired.ToString, nRequired & " bis " & oParams.Length)
                Throw New ArgumentException("Funktion '" & oMethod.Name & "' erwartet " & cAnzahl & " Argument(e), angegeben " & oArgs.Count & PosText(oTok))
            End If

            ' The array has one slot per parameter, so Invoke always receives the full parameter
            ' list even when optional arguments are left out.
            Dim aValues(oParams.Length - 1) As Object
            For i As Integer = 0 To oParams.Length - 1
                If i < oArgs.Count Then
                    Dim oArg As Object = oArgs(i)
                    ' Nothing and values already of the parameter type pass unchanged. Anything
                    ' else is converted, e.g. the Double 3.0 for an Integer parameter becomes 3,
                    ' and the text "12" becomes 12.
                    If oArg Is Nothing OrElse oParams(i).ParameterType.IsInstanceOfType(oArg) Then
                        aValues(i) = oArg
                    Else
                        Try
                            aValues(i) = Conversions.ChangeType(oArg, oParams(i).ParameterType)
                        Catch ex As Exception
                            Throw New InvalidCastException("Funktion '" & oMethod.Name & "', Argument " & (i + 1) & ": " & ex.Message & PosText(oTok), ex)
                        End Try
                    End If
                Else
                    ' A missing optional argument gets the default declared on the parameter.
                    aValues(i) = oParams(i).DefaultValue
                End If
            Next

            Try
                ' Static methods are invoked without a target; instance methods run on the shared
                ' _oFunctions.
                Return oMethod.Invoke(If(oMethod.IsStatic, Nothing, _oFunctions), aValues)
            Catch ex As TargetInvocationException
                ' Reflection wraps errors of the called function in TargetInvocationException;
                ' unwrapping it puts the function's own message and exception into the error,
                ' which Eval then wraps once more.
                Throw New Exception("Funktion '" & oMethod.Name & "': " & ex.InnerException.Message & PosText(oTok), ex.InnerException)
            End Try
        End Function

        ''' <summary>
        ''' Erfragt die Variable über GetVariable. Ohne Antwort (Nothing) ist sie unbekannt.
        ''' </summary>
        Private Function ReadVariable(oTok As myLib.myToken) As Object
            ' The handler returns the value through the ByRef argument. Without a handler, or when
            ' no handler sets it, the value stays Nothing, so a variable holding Nothing cannot be
            ' told apart from an unknown one.
            Dim oValue As Object = Nothing
            RaiseEvent GetVariable(oTok.Value, oValue)
            If oValue Is Nothing Then
                Throw New KeyNotFoundException("Unbekannte Variable '" & oTok.Value & "'" & PosText(oTok))
            End If
            Return oValue
        End Function
#End Region

#Region "Hilfsfunktionen"
        Private ReadOnly Property Current As myLib.myToken
            Get
                ' Indexing stays in range because every token list ends with EndOfExpression and
                ' no branch ever steps past it: ParsePrimary throws on it, and Expect never
                ' expects it.
                Return _tokens(_nPos)
            End Get
        End Property

        ''' <summary>
        ''' Consumes the token only when it matches, otherwise reports what was expected at the
        ''' current position.
        ''' </summary>
        Private Sub Expect(eKind As myLib.TokenKind, cText As String)
            If Current.Kind <> eKind Then
                Throw New FormatException("'" & cText & "' erwartet" & PosText(Current))
            End If
            _nPos += 1
        End Sub

        ''' <summary>
        ''' Line and column come from Tokenize and are 1-based.
        ''' </summary>
        Private Shared Function PosText(oTok As myLib.myToken) As String
            Return " (Zeile " & oTok.Line & ", Spalte " & oTok.Column & ")"
        End Function

        Private Shared Function IsComparison(eKind As myLib.TokenKind) As Boolean
            Select Case eKind
                Case myLib.TokenKind.Equal, myLib.TokenKind.NotEqual, myLib.TokenKind.Less,
                     myLib.TokenKind.LessEqual, myLib.TokenKind.Greater, myLib.TokenKind.GreaterEqual
                    Return True
            End Select
            Return False
        End Function

        ''' <summary>
        ''' The parser itself only produces Double. The other numeric types can come from variables
        ''' or function results, while Boolean, String and DateTime count as non-numbers.
        ''' </summary>
        Private Shared Function IsNumber(oValue As Object) As Boolean
            Return TypeOf oValue Is Double OrElse TypeOf oValue Is Integer OrElse TypeOf oValue Is Long OrElse
                   TypeOf oValue Is Single OrElse TypeOf oValue Is Decimal OrElse TypeOf oValue Is Short OrElse
                   TypeOf oValue Is Byte
        End Function

        Private Shared Function AsText(oValue As Object) As String
            ' Nothing is treated as empty text, so concatenating it adds nothing.
            If oValue Is Nothing Then Return ""
            Return Conversions.ToString(oValue)
        End Function

        ''' <summary>
        ''' Zwei Zahlen werden als Zahlen verglichen, zwei Datumswerte als Datum, sonst als Text
        ''' (mit Groß-/Kleinschreibung).
        ''' </summary>
        Private Shared Function Compare(oLeft As Object, oRight As Object, eOp As myLib.TokenKind) As Boolean
            Dim nCmp As Integer
            ' Mixed operands fall through to text comparison. For example, 10 = "10" is True
            ' because both texts are "10", but 9 < "10" is False because '9' sorts after '1'.
            If IsNumber(oLeft) And IsNumber(oRight) Then
                nCmp = Conversions.ToDouble(oLeft).CompareTo(Conversions.ToDouble(oRight))
            ElseIf TypeOf oLeft Is DateTime And TypeOf oRight Is DateTime Then
                nCmp = DirectCast(oLeft, DateTime).CompareTo(DirectCast(oRight, DateTime))
            Else
                ' Ordinal comparison goes by character code, so it is case-sensitive and "a" >
                ' "B".
                nCmp = String.CompareOrdinal(AsText(oLeft), AsText(oRight))
            End If
            Select Case eOp
                Case myLib.TokenKind.Equal
                    Return nCmp = 0
                Case myLib.TokenKind.NotEqual
                    Return nCmp <> 0
                Case myLib.TokenKind.Less
                    Return nCmp < 0
                Case myLib.TokenKind.LessEqual
                    Return nCmp <= 0
                Case myLib.TokenKind.Greater
                    Return nCmp > 0
                ' Only GreaterEqual is left here, because ParseComparison calls Compare only for
                ' kinds IsComparison accepts.
                Case Else
                    Return nCmp >= 0
            End Select
        End Function
#End Region

#Region "Zerlegung"
        ''' <summary>
        ''' Zerlegt den Text in Tokens. Leerzeichen, Tabulatoren und Zeilenumbrüche trennen nur.
        ''' Zeile und Spalte zählen ab 1.
        ''' </summary>
        Private Shared Function Tokenize(cExpr As String) As List(Of myLib.myToken)
            ' nLineStart holds the index of the first character of the current line, so the column
            ' is i - nLineStart + 1.
            Dim oList As New List(Of myLib.myToken)
            Dim i As Integer = 0
            Dim nLine As Integer = 1
            Dim nLineStart As Integer = 0

            While i < cExpr.Length
                Dim c As Char = cExpr(i)
                Dim nCol As Integer = i - nLineStart + 1

                ' Only LF starts a new line; CR falls to the whitespace branch, so CRLF counts as
                ' one line break.
                If c = vbLf Then
                    i += 1
                    nLine += 1
                    nLineStart = i
                    Continue While
                End If
                If Char.IsWhiteSpace(c) Then
                    i += 1
                    Continue While
                End If

                ' Example: the text "a""b" in quotes becomes the token a"b. An LF inside the text
                ' still advances the line counter, so later tokens keep correct lines.
                If c = """"c Then
                    ' Text bis zum schließenden Anführungszeichen, "" ist ein Anführungszeichen im Text
                    Dim oText As New System.Text.StringBuilder
                    Dim lClosed As Boolean = False
                    i += 1
                    While i < cExpr.Length
                        If cExpr(i) = """"c Then
                            If i + 1 < cExpr.Length AndAlso cExpr(i + 1) = """"c Then
                                oText.Append(""""c)
                                i += 2
                            Else
                                i += 1
                                lClosed = True
                                Exit While
                            End If
                        Else
                            If cExpr(i) = vbLf Then
                                nLine += 1
                                nLineStart = i + 1
                            End If
                            oText.Append(cExpr(i))
                            i += 1
                        End If
                    End While
                    If Not lClosed Then
                        ' Reached when the input ends inside a text; the column is where the
                        ' opening quote stood.
                        Throw New FormatException("Text ohne schließendes Anführungszeichen (Zeile " & nLine & ", Spalte " & nCol & ")")
                    End If
                    oList.Add(New myLib.myToken(myLib.TokenKind.String, oText.ToString, nLine, nCol))
                    Continue While
                End If

                ' A number starts with a digit, or with a point followed by a digit. A second
                ' point ends it, so "1.2.3" gives the tokens 1.2 and .3, and Eval then rejects .3
                ' as unexpected.
                If Char.IsDigit(c) Or (c = "."c AndAlso i + 1 < cExpr.Length AndAlso Char.IsDigit(cExpr(i + 1))) Then
                    Dim nStart As Integer = i
                    Dim lPoint As Boolean = False
                    While i < cExpr.Length AndAlso (Char.IsDigit(cExpr(i)) Or (cExpr(i) = "."c And Not lPoint))
                        If cExpr(i) = "."c Then lPoint = True
                        i += 1
                    End While
                    oList.Add(New myLib.myToken(myLib.TokenKind.Number, cExpr.Substring(nStart, i - nStart), nLine, nCol))
                    Continue While
                End If

                ' Char.IsLetter accepts non-ASCII letters too, so names with umlauts are valid
                ' identifiers.
                If Char.IsLetter(c) Or c = "_"c Then
                    Dim nStart As Integer = i
                    While i < cExpr.Length AndAlso (Char.IsLetterOrDigit(cExpr(i)) Or cExpr(i) = "_"c)
                        i += 1
                    End While
                    oList.Add(New myLib.myToken(myLib.TokenKind.Identifier, cExpr.Substring(nStart, i - nStart), nLine, nCol))
                    Continue While
                End If

                Dim eKind As myLib.TokenKind
                ' cOp starts as the single character and is replaced for two-character operators.
                ' The advance by cOp.Length below then skips both characters of "<>", "<=" or
                ' ">=".
                Dim cOp As String = c
                ' At the end of the text ChrW(0) matches none of the second characters tested
                ' below, so the lookahead needs no extra bounds check.
                Dim cNext As Char = If(i + 1 < cExpr.Length, cExpr(i + 1), ChrW(0))
                Select Case c
                    Case "+"c
                        eKind = myLib.TokenKind.Plus
                    Case "-"c
                        eKind = myLib.TokenKind.Minus
                    Case "*"c
                        eKind = myLib.TokenKind.Multiply
                    Case "/"c
                        eKind = myLib.TokenKind.Divide
                    Case "&"c
                        eKind = myLib.TokenKind.Ampersand
                    Case "("c
                        eKind = myLib.TokenKind.LeftParen
                    Case ")"c
                        eKind = myLib.TokenKind.RightParen
                    Case ","c
                        eKind = myLib.TokenKind.Comma
                    Case "="c
                        eKind = myLib.TokenKind.Equal
                    Case "<"c
                        If cNext = ">"c Then
                            eKind = myLib.TokenKind.NotEqual
                            cOp = "<>"
                        ElseIf cNext = "="c Then
                            eKind = myLib.TokenKind.LessEqual
                            cOp = "<="
                        Else
                            eKind = myLib.TokenKind.Less
                        End If
                    Case ">"c
                        If cNext = "="c Then
                            eKind = myLib.TokenKind.GreaterEqual
                            cOp = ">="
                        Else
                            eKind = myLib.TokenKind.Greater
                        End If
                    Case Else
                        ' Catches, for example, "!", ";" or a point that is not followed by a
                        ' digit.
                        Throw New FormatException("Unbekanntes Zeichen '" & c & "' (Zeile " & nLine & ", Spalte " & nCol & ")")
                End Select
                oList.Add(New myLib.myToken(eKind, cOp, nLine, nCol))
                i += cOp.Length
            End While

            ' The end token sits one column past the last character of the last line, e.g. for "1
            ' +" at column 4, so "Unerwartetes Ende" points just behind the text.
            Dim nEndCol As Integer = cExpr.Length - nLineStart + 1
            oList.Add(New myLib.myToken(myLib.TokenKind.EndOfExpression, "", nLine, nEndCol))
            Return oList
        End Function
#End Region

    End Class
End Namespace
