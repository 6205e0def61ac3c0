''' <summary>
''' Evaluates an arithmetic expression typed as text, using the variables X, Y, Z and B, the
''' constant e, and the functions sin, cos, tan, their hyperbolic forms, sqr, ln, log and root.
''' Parse wraps the text in one more pair of brackets. The Add helpers then turn it into a flat
''' token list in op. They hold digits in snum, insert implicit multiplication, record where each
''' bracket opens and closes in openPos and closePos, and set boolError on a misplaced token.
''' GetValue substitutes the current variable values and reduces each bracket in place, marking used
''' slots "n". It reads the answer from op(1) and then restores the parsed tokens, so the variables
''' can change and GetValue can run again without reparsing.
''' </summary>
Public Class EquationParser

    Private Const Euler As Double = 2.718281828459045#
    Private Const Pi As Double = 3.141592

    ''' <summary>
    ''' Set by any parse helper that meets a token in the wrong place; Clear resets it, and GetValue
    ''' returns 0 at once while it is set.
    ''' </summary>
    Private boolError As Boolean
    ''' <summary>
    ''' Digits of the number being typed; each helper that adds another token first moves this into
    ''' op as its own token.
    ''' </summary>
    Private snum As String
    Private strError As String
    Private Xval As Double
    Private Yval As Double
    Private Zval As Double
    Private Aval As Double
    Private Bval As Double

    ''' <summary>
    ''' Result of the last GetValue; its early exits set it to 0 or -1 before op is restored.
    ''' </summary>
    Private ansnum As Double
    ''' <summary>
    ''' Index of the last token in op; after Parse, op(1) is the wrapping "(" and op(0) stays empty.
    ''' </summary>
    Private opnum As Integer
    Private hyp As Integer
    Private opnumold As Integer
    ''' <summary>
    ''' Token list of numbers, operators, brackets, variable letters and function names; during
    ''' GetValue a slot holding "n" is used up and skipped when operands are searched for.
    ''' </summary>
    Private op(500) As String
    Private opbackup(500) As String
    Private temp(500) As String
    ''' <summary>
    ''' Token indexes, kept as strings, of each bracket's "(" and ")", paired by bracket number in
    ''' order of opening; number 1 is the wrapping bracket.
    ''' </summary>
    Private openPos(50) As String
    Private closePos(50) As String
    Private bracketCount As Short
    Private boolNegative As Boolean = False

    ''' <summary>
    ''' Variable values are only read inside GetValue, so they may be set before or after Parse.
    ''' </summary>
    Public Property X() As Double
        Get
            Return Xval
        End Get
        Set(ByVal Value As Double)
            Xval = Value
        End Set
    End Property

    Public Property Y() As Double
        Get
            Return Yval
        End Get
        Set(ByVal Value As Double)
            Yval = Value
        End Set
    End Property

    Public Property Z() As Double
        Get
            Return Zval
        End Get
        Set(ByVal Value As Double)
            Zval = Value
        End Set
    End Property

    Public Property B() As Double
        Get
            Return Bval
        End Get
        Set(ByVal Value As Double)
            Bval = Value
        End Set
    End Property

    ''' <summary>
    ''' Reflects parse errors only; the 0 and -1 results GetValue gives for an unclosed bracket, a
    ''' negative square root or division by zero leave it unchanged.
    ''' </summary>
    Public ReadOnly Property IsEquationValid() As Boolean
        Get
            Return Not boolError
        End Get
    End Property
    ''' <summary>
    ''' Parses at once, so IsEquationValid can be checked straight after construction.
    ''' </summary>
    Public Sub New(ByVal Equation As String)
        Parse(Equation)
    End Sub

    Public Sub Parse(ByVal Equation As String)
        ' Clear runs first so the object can be reused, while bracketCount still holds the
        ' previous expression's count.
        Clear()
        ' The outer bracket becomes openPos(1). Its closing position is set in GetValue, not by AddCloseBracket.
        Equation = "(" + Equation + ")"
        Dim character As Char
        For n As Integer = 0 To Equation.Length - 1
            character = Equation.Chars(n)
            Select Case character
                ' Digits and dots gather in snum until some other token flushes them.
                Case "0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c, "."c
                    AddNum(character)
                Case "="c
                    'pass
                Case "["c
                    ' Square brackets mean negation: [x] becomes (0-(x)), so [3]+5 gives 2; [
                    ' opens two brackets and ] closes both.
                    AddOpenBracket()
                    AddNum("0"c)
                    AddOperator("-"c)
                    AddOpenBracket()
                Case "]"c
                    AddCloseBracket()
                    AddCloseBracket()
                Case "^"c, "/"c, "*"c, "+"c, "-"c
                    AddOperator(character)
                Case "("c
                    AddOpenBracket()
                Case ")"c
                    AddCloseBracket()
                Case " "c
                    ' pass
                Case Else

                    ' Mid is 1-based, hence n + 1; four-letter names are tried before three-letter
                    ' ones so sinh is not read as sin followed by h, and n is advanced past the
                    ' remaining letters.
                    Dim strChk As String = Mid(Equation.ToLower, n + 1, 4)
                    Dim strChk2 As String = Mid(Equation.ToLower, n + 1, 3)
                    Dim strChk3 As String = Mid(Equation.ToLower, n + 1, 2)
                    Select Case strChk
                        Case "sinh", "cosh", "tanh"
                            AddFunction(strChk) : n += 3
                        Case "root"
                            AddRoot() : n += 3
                        Case Else
                            Select Case strChk2
                                Case "sin", "cos", "tan", "sqr", "log"
                                    AddFunction(strChk2) : n += 2
                                Case Else
                                    Select Case strChk3
                                        Case "ln"
                                            AddFunction(strChk3) : n += 1
                                        Case Else
                                            ' Any other single letter must be a variable, matched
                                            ' regardless of case, with e standing for Euler's
                                            ' number; anything else sets boolError but scanning
                                            ' continues.
                                            Select Case character.ToString.ToUpper
                                                Case "X", "Y", "Z", "B", "E"
                                                    AddVariable(CChar(character.ToString.ToUpper))
                                                Case Else
                                                    ' error
                                                    boolError = True
                                            End Select
                                    End Select
                            End Select
                    End Select
            End Select
        Next n

    End Sub
    ''' <summary>
    ''' The argument is whatever number token follows the name, so sin2 and sin(2) both work.
    ''' </summary>
    Private Sub AddFunction(ByVal Func As String)
        If boolNegative Then
            AddOperator("-"c)
            boolNegative = False
        End If
        ' A pending number or a preceding operand is multiplied in, so 2sin(x) becomes 2 * sin ( X
        ' ).
        If snum <> "" Then
            opnum = opnum + 1
            op(opnum) = snum
            snum = ""
            opnum = opnum + 1
            op(opnum) = "*"
        End If
        If op(opnum) = ")" Or op(opnum) = "X" Or op(opnum) = "Y" Or op(opnum) = "Z" Or op(opnum) = "A" Or op(opnum) = "B" Or op(opnum) = "E" Then
            opnum = opnum + 1
            op(opnum) = "*"
        End If
        ' The token before the name must now be an operator or a bracket; a preceding function
        ' name, as in sin cos 1, sets boolError.
        If op(opnum) <> "+" And op(opnum) <> "-" And op(opnum) <> "x" And op(opnum) <> "*" And op(opnum) <> "/" And op(opnum) <> "^" And op(opnum) <> ")" And op(opnum) <> "(" And op(opnum) <> "X" And op(opnum) <> "Y" And op(opnum) <> "Z" And op(opnum) <> "A" And op(opnum) <> "B" And op(opnum) <> "E" Then
            boolError = True
            Exit Sub
        End If
        opnum = opnum + 1
        op(opnum) = Func
    End Sub

    ''' <summary>
    ''' Only the first bracketCount bracket slots are cleared, so bracketCount must still hold the previous count
    ''' here.
    ''' </summary>
    Public Sub Clear()

        Dim n As Integer
        op(0) = "n"
        For n = 0 To UBound(op)
            op(n) = ""
        Next n
        For n = 1 To bracketCount
            openPos(n) = ""
            closePos(n) = ""
        Next n
        bracketCount = 0
        opnum = 0
        snum = ""
        strError = ""
        boolError = False
    End Sub

    Private Sub AddNum(ByVal numch As Char)
        If boolNegative = True Then
            boolNegative = False
            AddOperator("+"c)
            hyp = 0
            snum = "-" + snum
        End If
        hyp = 0
        snum = snum & numch
    End Sub
    Private Sub AddOperator(ByVal opch As Char)
        If snum <> "" Then
            opnum = opnum + 1
            op(opnum) = snum
            snum = ""
        End If
        ' An operator after another operator or a function name sets boolError, so 2+*3 fails.
        If Not IsNumeric(op(opnum)) And op(opnum) <> ")" And op(opnum) <> "X" And op(opnum) <> "Y" And op(opnum) <> "Z" And op(opnum) <> "A" And op(opnum) <> "B" And op(opnum) <> "E" Then
            If op(opnum) <> "(" Then
                boolError = True
                Exit Sub
            End If
        Else
            opnum = opnum + 1
            op(opnum) = CStr(opch)
            hyp = 0
        End If
    End Sub
    ''' <summary>
    ''' A pending or stored number, a closing bracket or a variable before a variable inserts "*", so
    ''' 2x means 2*X and xy means X*Y.
    ''' </summary>
    Private Sub AddVariable(ByVal vch As Char)
        If snum <> "" Then
            AddOperator("*"c)
        End If
        ' If snum was flushed above, op already ends in "*", so this test does not add a second
        ' one.
        If IsNumeric(op(opnum)) Or op(opnum) = ")" Or op(opnum) = "X" Or op(opnum) = "Y" Or op(opnum) = "Z" Or op(opnum) = "A" Or op(opnum) = "B" Or op(opnum) = "E" Then
            AddOperator("*"c)
        End If
        opnum = opnum + 1
        op(opnum) = CStr(vch)
    End Sub
    ''' <summary>
    ''' root is binary: the token before it is the index and the next number the radicand, so 3root8
    ''' evaluates to 8^(1/3) = 2.
    ''' </summary>
    Private Sub AddRoot()
        If snum <> "" Then
            opnum = opnum + 1
            op(opnum) = snum
            snum = ""
        End If
        ' With no number or ")" before it there is no index, so root at the start of a bracket
        ' sets boolError.
        If Not IsNumeric(op(opnum)) And op(opnum) <> ")" Then
            boolError = True
            Exit Sub
        End If
        opnum = opnum + 1
        op(opnum) = "root"
        hyp = 0
    End Sub
    Private Sub AddExp()
        If InStr(1, snum, ".", CompareMethod.Text) <> 0 Then
            boolError = True
            Exit Sub
        End If
        opnum = opnum + 1
        If snum = "" Then
            snum = "1"
        End If
        op(opnum) = snum
        snum = ""
        opnum = opnum + 1
        op(opnum) = "E"
        hyp = 0
    End Sub
    ''' <summary>
    ''' Records the token position of each "(" in openPos, in order of opening.
    ''' </summary>
    Private Sub AddOpenBracket()
        If boolNegative = True Then
            AddOperator("-"c)
            boolNegative = False
        End If
        ' A number, ")" or variable just before the bracket multiplies it, so 2(3+1) gives 2*(3+1)
        ' = 8.
        If snum <> "" Then
            opnum = opnum + 1
            op(opnum) = snum
            snum = ""
            opnum = opnum + 1
            op(opnum) = "*"
        End If
        If op(opnum) = ")" Or op(opnum) = "A" Or op(opnum) = "B" Or op(opnum) = "X" Or op(opnum) = "Y" Or op(opnum) = "Z" Or op(opnum) = "E" Then
            opnum = opnum + 1 : op(opnum) = "*"
        End If
        opnum = opnum + 1
        op(opnum) = "("
        ' openPos holds 50 entries, counting the outer bracket and two for each [ ]; more brackets run
        ' past the array.
        bracketCount = CShort(bracketCount + 1)
        openPos(bracketCount) = CStr(opnum)
        hyp = 0
    End Sub
    Private Sub AddCloseBracket()
        'add ) to opnum
        If boolNegative = True Then
            AddOperator("-"c)
            boolNegative = False
        End If
        If snum <> "" Then
            opnum = opnum + 1
            op(opnum) = snum
            snum = ""
        End If
        ' A bracket must close on an operand, so () and (2+) set boolError.
        If Not IsNumeric(op(opnum)) And op(opnum) <> ")" And op(opnum) <> "X" And op(opnum) <> "Y" And op(opnum) <> "Z" And op(opnum) <> "A" And op(opnum) <> "B" And op(opnum) <> "E" Then
            boolError = True
            Exit Sub
        End If
        opnum = opnum + 1
        op(opnum) = ")"
        Dim inum As Object = 0
        ' Pairs this ")" with the most recently opened bracket still unclosed, which is the
        ' innermost one. Number 1 is left out, so the wrapper's own ")" pairs with nothing and
        ' GetValue supplies the outer close.
        For n As Object = bracketCount To 2 Step -1

            If closePos(CInt(n)) = "" Then
                ' Only brackets whose "(" sits at token index 50 or less are paired; GetValue
                ' skips the others the same way.
                If CDbl(openPos(CInt(n))) <= 50 Then
                    closePos(CInt(n)) = CStr(opnum)
                    inum = 1
                    Exit For
                End If
            End If

        Next n
        If inum = 0 Then
            Exit Sub
        End If
        hyp = 0
    End Sub
    Public Function GetValue() As Double

        If boolError = True Then
            GetValue = CDbl(0)
            Exit Function
        End If

        'First the constants
        Dim CNT As Integer, CNT1 As Integer, CNT2 As Integer, CNT3 As Integer, CNT4 As Integer
        Dim S1 As Integer

        ' op is backed up so variables can be replaced by numbers now and the parsed tokens
        ' restored at the end for the next call. Typed numbers such as 0.5 are rewritten in the
        ' current culture's format, which CStr writes and CDbl reads below.
        opnumold = opnum
        For CNT = 1 To opnum
            opbackup(CNT) = op(CNT)
            If IsNumeric(op(CNT)) Then op(CNT) = CStr(Val(op(CNT)))
            If op(CNT) = "B" Then op(CNT) = CStr(Bval)
            If op(CNT) = "X" Then op(CNT) = CStr(Xval)
            If op(CNT) = "Y" Then op(CNT) = CStr(Yval)
            If op(CNT) = "Z" Then op(CNT) = CStr(Zval)
            If op(CNT) = "E" Then op(CNT) = CStr(Euler)
        Next
        ' Normally empty here, since the wrapper's ")" flushed it during Parse.
        If snum <> "" Then
            opnum = opnum + 1
            op(opnum) = snum
            snum = ""
        End If

        ' Appends the outer ")" and records it as closePos(1), followed by a blank token that
        ' becomes "n" below.
        opnum = opnum + 1
        op(opnum) = ")"
        closePos(1) = CStr(opnum)
        opnum = opnum + 1
        op(opnum) = snum
        snum = ""
        hyp = 0
        ' Any bracket still lacking a ")" makes the result 0.
        For CNT = bracketCount To 1 Step -1
            If CDbl(openPos(CNT)) > 50 Then Exit For
            If closePos(CNT) = "" Then
                ansnum = 0
                GoTo restore
            End If
        Next CNT
        ' Blank slots become "n", the marker the operand searches step over.
        For CNT = 1 To opnum
            If op(CNT) = "" Then
                op(CNT) = "n"

            End If
        Next CNT


        ' Brackets are reduced from last opened to first; an inner bracket always opens after the
        ' one around it, so it is already a single number when its enclosing bracket is reduced.
        For CNT = bracketCount To 1 Step -1
            If CDbl(openPos(CNT)) > 50 Then GoTo donthandle
            CNT1 = CNT
            ' Functions and root come first: each writes its result into its own slot and marks
            ' its argument "n"; the argument is the next numeric token to the right, which for
            ' sin(0) is the 0 left by the reduced inner bracket.
            For CNT2 = CInt(openPos(CNT)) To CInt(closePos(CNT1))
                If op(CNT2) = "root" Then
                    CNT4 = CNT2 + 1
                    CNT3 = CNT2 - 1
                    Do Until IsNumeric(op(CNT4))
                        CNT4 = CNT4 + 1
                    Loop
                    Do Until IsNumeric(op(CNT3))
                        CNT3 = CNT3 - 1
                    Loop
                    op(CNT3) = CStr(Math.Pow(CDbl(op(CNT4)), 1 / CDbl(op(CNT3))))
                    op(CNT2) = "n"
                    op(CNT4) = "n"
                End If
                If op(CNT2) = "sin" Then
                    CNT4 = CNT2 + 1
                    Do Until IsNumeric(op(CNT4))
                        CNT4 = CNT4 + 1
                    Loop
                    ' Angles are in radians, as Math.Sin expects.
                    op(CNT2) = CStr(Math.Sin(CDbl(op(CNT4))))
                    op(CNT4) = "n"
                End If
                If op(CNT2) = "cos" Then
                    CNT4 = CNT2 + 1
                    Do Until IsNumeric(op(CNT4))
                        CNT4 = CNT4 + 1
                    Loop
                    op(CNT2) = CStr(Math.Cos(CDbl(op(CNT4))))
                    op(CNT4) = "n"
                End If
                If op(CNT2) = "tan" Then
                    CNT4 = CNT2 + 1
                    Do Until IsNumeric(op(CNT4))
                        CNT4 = CNT4 + 1
                    Loop
                    op(CNT2) = CStr(Math.Tan(CDbl(op(CNT4))))
                    op(CNT4) = "n"

                End If
                If op(CNT2) = "sinh" Then
                    CNT4 = CNT2 + 1
                    Do Until IsNumeric(op(CNT4))
                        CNT4 = CNT4 + 1
                    Loop
                    ' Hyperbolic functions are built from Math.Exp, so sinh 0 = (1 - 1) / 2 = 0.
                    op(CNT2) = CStr((Math.Exp(CDbl(op(CNT4))) - Math.Exp(-CDbl(op(CNT4)))) / 2)
                    op(CNT4) = "n"
                End If
                If op(CNT2) = "cosh" Then
                    CNT4 = CNT2 + 1
                    Do Until IsNumeric(op(CNT4))
                        CNT4 = CNT4 + 1
                    Loop
                    op(CNT2) = CStr((Math.Exp(CDbl(op(CNT4))) + Math.Exp(-CDbl(op(CNT4)))) / 2)
                    op(CNT4) = "n"
                End If
                If op(CNT2) = "tanh" Then
                    CNT4 = CNT2 + 1
                    Do Until IsNumeric(op(CNT4))
                        CNT4 = CNT4 + 1
                    Loop
                    op(CNT2) = CStr((Math.Exp(CDbl(op(CNT4))) - Math.Exp(-CDbl(op(CNT4)))) _
                    / (Math.Exp(CDbl(op(CNT4))) + Math.Exp(-CDbl(op(CNT4)))))
                    op(CNT4) = "n"
                End If
                If op(CNT2) = "sqr" Then
                    CNT4 = CNT2 + 1
                    Do Until IsNumeric(op(CNT4))
                        CNT4 = CNT4 + 1
                    Loop
                    ' A negative square root ends evaluation with 0 after op is restored.
                    If CDbl(op(CNT4)) < 0 Then
                        ansnum = 0
                        GoTo restore
                    End If
                    op(CNT2) = CStr(Math.Sqrt(CDbl(op(CNT4))))
                    op(CNT4) = "n"
                End If
                If op(CNT2) = "ln" Then
                    CNT4 = CNT2 + 1
                    Do Until IsNumeric(op(CNT4))
                        CNT4 = CNT4 + 1
                    Loop
                    op(CNT2) = CStr(Math.Log(CDbl(op(CNT4))))
                    op(CNT4) = "n"
                End If
                If op(CNT2) = "log" Then
                    CNT4 = CNT2 + 1
                    Do Until IsNumeric(op(CNT4))
                        CNT4 = CNT4 + 1
                    Loop
                    ' Base-10 logarithm as ln x / ln 10, so log100 gives 2.
                    op(CNT2) = CStr(Math.Log(CDbl(op(CNT4))) / Math.Log(10))
                    op(CNT4) = "n"
                End If
            Next CNT2
            ' Powers are applied left to right in one pass, each result written into the left
            ' operand: 2^3^2 gives (2^3)^2 = 64.
            For CNT2 = CInt(openPos(CNT)) To CInt(closePos(CNT1))
                If op(CNT2) = "^" Then
                    CNT4 = CNT2 + 1
                    CNT3 = CNT2 - 1
                    Do Until IsNumeric(op(CNT4))
                        CNT4 = CNT4 + 1
                    Loop
                    Do Until IsNumeric(op(CNT3))
                        CNT3 = CNT3 - 1
                    Loop
                    op(CNT3) = CStr(Math.Pow(CDbl(op(CNT3)), CDbl(op(CNT4))))
                    op(CNT2) = "n"
                    op(CNT4) = "n"
                End If
            Next CNT2
            ' Multiplication and division share one left-to-right pass, so 8/4*2 gives 4; from
            ' here operands are found by skipping "n" slots only.
            For CNT2 = CInt(openPos(CNT)) To CInt(closePos(CNT1))
                If op(CNT2) = "*" Then
                    CNT4 = CNT2 + 1
                    CNT3 = CNT2 - 1
                    Do Until op(CNT4) <> "n"
                        CNT4 = CNT4 + 1
                    Loop
                    Do Until op(CNT3) <> "n"
                        CNT3 = CNT3 - 1
                    Loop
                    op(CNT3) = CStr(CDbl(op(CNT4)) * CDbl(op(CNT3)))
                    op(CNT2) = "n"
                    op(CNT4) = "n"
                End If
                If op(CNT2) = "/" Then
                    CNT4 = CNT2 + 1
                    CNT3 = CNT2 - 1
                    Do Until op(CNT4) <> "n"
                        CNT4 = CNT4 + 1
                    Loop
                    Do Until op(CNT3) <> "n"
                        CNT3 = CNT3 - 1
                    Loop
                    ' Division by zero ends evaluation with -1.
                    If CDbl(op(CNT4)) = 0 Then
                        ansnum = -1
                        GoTo restore
                    End If
                    op(CNT3) = CStr(CDbl(op(CNT3)) / CDbl(op(CNT4)))
                    op(CNT2) = "n"
                    op(CNT4) = "n"
                End If
            Next CNT2
            ' Addition and subtraction share the last pass, left to right, so 10-4-3 gives 6 and
            ' then 3.
            For CNT2 = CInt(openPos(CNT)) To CInt(closePos(CNT1))
                If op(CNT2) = "+" Then
                    CNT4 = CNT2 + 1
                    CNT3 = CNT2 - 1
                    Do Until op(CNT4) <> "n"
                        CNT4 = CNT4 + 1
                    Loop
                    Do Until op(CNT3) <> "n"
                        CNT3 = CNT3 - 1
                    Loop
                    op(CNT3) = CStr(CDbl(op(CNT4)) + CDbl(op(CNT3)))
                    op(CNT2) = "n"
                    op(CNT4) = "n"
                End If
                If op(CNT2) = "-" Then
                    CNT4 = CNT2 + 1
                    CNT3 = CNT2 - 1
                    Do Until op(CNT4) <> "n"
                        CNT4 = CNT4 + 1
                    Loop
                    Do Until op(CNT3) <> "n"
                        CNT3 = CNT3 - 1
                    Loop
                    op(CNT3) = CStr(CDbl(op(CNT3)) - CDbl(op(CNT4)))
                    op(CNT2) = "n"
                    op(CNT4) = "n"
                End If
            Next CNT2
            ' Marking the reduced bracket's ends leaves only its result for the enclosing bracket
            ' to use.
            op(CInt(openPos(CNT))) = "n"
            op(CInt(closePos(CNT1))) = "n"
donthandle:
        Next CNT
        ' Remaining tokens are packed to the front in order; the answer is the first of them.
        For CNT = 1 To opnum
            If op(CNT) <> "n" And op(CNT) <> "" Then
                S1 = S1 + 1
                temp(S1) = op(CNT)
            End If
        Next CNT
        For CNT = 1 To S1 + 1
            op(CNT) = temp(CNT)
            opnum = S1
        Next CNT
        ansnum = CDbl(op(1))
' Every exit after the backup lands here, putting op and opnum back to the parsed tokens; the tail
' appended past opnumold is rebuilt on the next call.
restore:
        For CNT = 1 To opnumold
            op(CNT) = opbackup(CNT)
        Next CNT
        opnum = opnumold
        GetValue = ansnum
    End Function
End Class
