' Runs a calculator form in which buttons and typed keys edit the current expression in strInput
' at the position held in intCaret, and Enter or the execute button evaluates it. calculate splits
' the expression at top-level plus and minus signs with analyze and turns each term into tokens
' with factor. RPnotation, using getPriority, reorders the tokens into postfix, which calculate
' evaluates on a small stack before summing the signed terms. A successful evaluation appends "="
' and the result to its slot and advances intCalCnts to an empty slot, so earlier expressions
' remain in strInput and dblRslt. Each handler keeps intCaret in step with the text box by hand,
' so any new edit path must update it too.
Option Explicit On

Public Class FMcalc
    Dim blnShift As Boolean ''シフト処理用ブール変数
    ''' <summary>
    ''' Set by KeyPress for an accepted character and cleared by TextChanged once it has copied the
    ''' typed text into strInput and advanced intCaret by one.
    ''' </summary>
    Dim bkeyinp As Boolean ''テキストチェンジ：TRUE前→FALSE後処理用
    ''' <summary>
    ''' Set by KeyDown for Backspace or Delete so that TextChanged copies the shortened text into
    ''' strInput; intCaret has already been adjusted in KeyDown.
    ''' </summary>
    Dim bbacks As Boolean ''BS,DELボタン処理用
    ''' <summary>
    ''' Holds one expression per calculation, indexed by intCalCnts; after a calculation the slot
    ''' also holds a line break, "=" and the result. calculate grows this array and dblRslt together
    ''' when they are full.
    ''' </summary>
    Dim strInput(1000) As String
    Dim dblRslt(1000) As Double
    ''' <summary>
    ''' Index of the slot being edited; only calculate advances it, and only after a successful
    ''' evaluation.
    ''' </summary>
    Dim intCalCnts As Integer '複数回計算用カウンタ
    ''' <summary>
    ''' Caret position in strInput(intCalCnts), counted as the number of characters before it. The
    ''' insert handlers read this value instead of txtDisplay.SelectionStart, so it must match the
    ''' box.
    ''' </summary>
    Dim intCaret As Integer
    Dim ikey As Integer
    '※１：フォームロード時の処理
    Private Sub FMcalc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        blnShift = False ''シフト処理用ブール変数
        bkeyinp = False ''テキストチェンジ：TRUE前→FALSE後処理用
        bbacks = False ''BS,DELボタン処理用
        txtDisplay.Select()
        txtDisplay.Focus()
        intCalCnts = 0
        intCaret = 0
    End Sub

    Private Sub btnOFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOFF.Click
        Me.Close()

    End Sub

    Private Sub btn0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click
        ' Inserts at intCaret: Mid(s, 1, intCaret) keeps the characters before the caret and
        ' Mid(s, intCaret + 1, ...) keeps the rest, with the length argument acting only as an
        ' upper bound. With "12" and intCaret 1 this gives "102" and intCaret 2. Every button
        ' handler below repeats this pattern with its own character.
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "0" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        ' Setting Text raises TextChanged, but neither flag is set here, so that handler does not
        ' change strInput or intCaret again.
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("0")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "1" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("1")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "2" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("2")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "3" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("3")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()
    End Sub

    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "4" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("4")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "5" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("5")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn6.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "6" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("6")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btn7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn7.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "7" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("7")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btn8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn8.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "8" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("8")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btn9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn9.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "9" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("9")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btnMultiply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMultiply.Click
        ' The buttons insert the full-width ×, ＋, ÷ and －, while the keyboard inserts ASCII
        ' operators; analyze, factor and getPriority accept both forms.
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "×" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("×")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btnPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlus.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "＋" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("＋")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btnDivide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDivide.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "÷" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("÷")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "－" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("－")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btnPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPoint.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "." + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len(".")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btnsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsm.Click
        ' Inserts the same full-width minus as btnMinus; calculate reads a leading "－" of a term
        ' as a negative sign.
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "－" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("－")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btnFblacket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFblacket.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + "(" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len("(")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btnBblacket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBblacket.Click
        strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret) + ")" + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = intCaret + Len(")")
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        ' Removes the character before the caret, as Backspace does. With "152" and intCaret 2,
        ' Mid(s, 1, 1) + Mid(s, 3, ...) gives "12" and intCaret becomes 1. At intCaret 0 nothing
        ' changes.
        If Len(strInput(intCalCnts)) <> 0 Then
            If intCaret < 1 Then Exit Sub
            strInput(intCalCnts) = Mid(strInput(intCalCnts), 1, intCaret - 1) + Mid(strInput(intCalCnts), intCaret + 1, txtDisplay.Text.Length)
            txtDisplay.Text = strInput(intCalCnts)
            intCaret = intCaret - 1
            txtDisplay.SelectionStart = intCaret
            txtDisplay.Focus()
        Else
            ' An empty slot, such as the new one after a calculation, only resets the display and
            ' the caret.
            strInput(intCalCnts) = ""
            txtDisplay.Text = strInput(intCalCnts)
            intCaret = 0
            txtDisplay.SelectionStart = intCaret
            txtDisplay.Focus()
        End If
    End Sub

    Private Sub btnAc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAc.Click
        ' Clears only the current slot; earlier slots and dblRslt keep their values.
        strInput(intCalCnts) = ""
        txtDisplay.Text = strInput(intCalCnts)
        intCaret = 0
        txtDisplay.SelectionStart = intCaret
        txtDisplay.Focus()

    End Sub

    Private Sub btnExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExe.Click
        calculate()

    End Sub

    Private Sub calculate()
        Dim terms() As String
        ' terms is filled from index 1, and minus gets the same bounds, so minus(i) first carries
        ' the sign of terms(i) and later its signed value.
        terms = analyze(strInput(intCalCnts))
        Dim minus(terms.GetUpperBound(0)) As Double
        Dim stack() As Double
        Dim columnNo As Integer
        Dim icalc As Integer
        Dim tokens() As String
        Dim cmds() As String
        '符号処理　for文
        For icalc = 1 To terms.GetUpperBound(0)
            columnNo = Len(terms(icalc))
            ' Only the full-width signs are stripped here. An ASCII "-" or "+" typed on the
            ' keyboard stays in the term and is later handled as a unary operator on stack(0).
            If Mid(terms(icalc), 1, 1) = "－" Then       '－の数字に片寄る処理
                terms(icalc) = Mid(terms(icalc), 2, columnNo)
                minus(icalc) = -1
            Else
                If Mid(terms(icalc), 1, 1) = "＋" Then    '＋の処理は分断に必要ないので文字削除
                    terms(icalc) = Mid(terms(icalc), 2, columnNo)
                End If
                minus(icalc) = 1
            End If
        Next
        ' Every Exit Sub in this method comes before dblRslt and intCalCnts change, so after a
        ' message the user can edit the same expression and run it again.
        If Len(strInput(intCalCnts)) = 0 Then       '計算式が無ければ何も出力しない
            MsgBox("数式を入力してください。")
            Exit Sub
        End If
        Dim fCnt As Integer
        For fCnt = 1 To terms.GetUpperBound(0)
            ' factor shows its own message before returning Nothing.
            tokens = factor(terms(fCnt))       '分離した数値を因数分解
            If tokens Is Nothing Then Exit Sub
            cmds = RPnotation(tokens)          '因数分解した数を逆ポーランドにする
            Dim rbcnt As Integer
            Dim i As Integer
            ' An upper bound of 0 means the term has no tokens. For example, "5＋" splits into "5"
            ' and "＋", and the second term is empty once its sign is stripped. RPnotation returns
            ' Nothing when a ")" has no matching "(".
            If cmds Is Nothing OrElse cmds.GetUpperBound(0) = 0 Then
                'もし数がない場合
                MsgBox("数式がおかしいです。")
                Exit Sub
            ElseIf cmds.GetUpperBound(0) = 1 And IsNumeric(cmds(1)) = False Then
                MsgBox("数式がおかしいです。")
                Exit Sub
            ElseIf cmds.GetUpperBound(0) > 1 Then
                rbcnt = 0
                ' ReDim without Preserve zeroes the stack for each term. Pushes start at index 1,
                ' so stack(0) stays 0.
                ReDim stack(cmds.GetUpperBound(0))
                ' In postfix, numbers push onto stack(1..rbcnt) and each operator folds the top
                ' two into stack(rbcnt - 1). "2 3 ×" ends with stack(1) = 6 and rbcnt = 1.
                For i = 1 To cmds.GetUpperBound(0)
                    ' getPriority gives 3 for a number (including the "-1" inserted by factor), 2
                    ' for multiply or divide and 1 for plus or minus; RPnotation never outputs
                    ' brackets.
                    Select Case getPriority(cmds(i))
                        Case 3
                            If IsNumeric(cmds(i)) = False Then
                                MsgBox("数式がおかしいです。")
                                Exit Sub
                            End If
                            rbcnt = rbcnt + 1
                            stack(rbcnt) = CDbl(cmds(i))
                        Case 2
                            ' A binary operator needs two operands above stack(0).
                            If rbcnt < 2 Then
                                MsgBox("数式がおかしいです。")
                                Exit Sub
                            End If
                            Select Case cmds(i)
                                Case "×", "*"
                                    stack(rbcnt - 1) = stack(rbcnt - 1) * stack(rbcnt)
                                Case "÷", "/"
                                    ' The division is on Double, so a zero divisor yields infinity
                                    ' or NaN rather than an exception.
                                    stack(rbcnt - 1) = stack(rbcnt - 1) / stack(rbcnt)
                            End Select
                            rbcnt = rbcnt - 1
                        Case 1
                            ' Plus and minus need only one operand, because a unary sign folds
                            ' with stack(0).
                            If rbcnt = 0 Then
                                MsgBox("数式がおかしいです。3")
                                Exit Sub
                            End If
                            Select Case cmds(i)
                                Case "＋", "+"
                                    stack(rbcnt - 1) = stack(rbcnt - 1) + stack(rbcnt)
                                Case "－", "-"
                                    ' With one operand the left side is stack(0) = 0. For "5-3"
                                    ' typed on the keyboard, the term "-3" gives 0 - 3, and the
                                    ' total is 2.
                                    stack(rbcnt - 1) = stack(rbcnt - 1) - stack(rbcnt)
                            End Select
                            rbcnt = rbcnt - 1
                    End Select
                Next
                ' stack(rbcnt) is the term's value. rbcnt is 1 normally and 0 after a leading
                ' unary sign.
                minus(fCnt) = minus(fCnt) * stack(rbcnt)
            Else
                If IsNumeric(cmds(1)) = True Then
                    minus(fCnt) = minus(fCnt) * CDbl(cmds(1))
                Else
                    MsgBox("数式がおかしいです。")
                    Exit Sub
                End If
            End If
        Next
        '結果の出力
        dblRslt(intCalCnts) = 0
        ' Adds up the signed term values; the loop starts at 1 to match terms.
        For icalc = 1 To terms.GetUpperBound(0)
            dblRslt(intCalCnts) = dblRslt(intCalCnts) + minus(icalc)
        Next
        ' The result line is appended to the same slot, and then intCalCnts moves to a fresh empty
        ' slot; both arrays grow when the slots run out.
        strInput(intCalCnts) = strInput(intCalCnts) + vbCrLf + "=" + CStr(dblRslt(intCalCnts))
        txtDisplay.Text = strInput(intCalCnts)
        intCalCnts += 1
        ' When intCalCnts reaches 1001 it passes the upper bound of 1000, and both arrays are
        ' resized to an upper bound of 2002 while keeping their contents.
        If intCalCnts > strInput.GetUpperBound(0) Then
            ReDim Preserve strInput(intCalCnts * 2)
            ReDim Preserve dblRslt(intCalCnts * 2)
        End If
        ' The caret restarts at 0 for the new empty slot, while the display still shows the
        ' finished expression until the next input replaces it.
        intCaret = 0
    End Sub


    '機能ーーー分離(例、1+2+3)に対し(1)、(2)、(3)に文字列分離

    Private Function analyze(ByVal strtest) As String()

        Dim lenCount As Integer 'すべての要素数としての変数である。
        ' Makes two passes over the text. The first counts the terms so that strVar can be sized,
        ' and the second cuts them out. A plus or minus splits only at bracket depth 0, and a
        ' minus at index 0 is a sign, not a split. Each cut starts at the operator, so every term
        ' after the first keeps its sign: "12－3＋(4－1)" gives "12", "－3" and "＋(4－1)".
        lenCount = Len(strtest)

        Dim i As Integer
        Dim counta As Integer
        Dim countb As Integer
        Dim countc As Integer
        Dim kakko As Integer
        Dim strVar() As String
        counta = 1
        kakko = 0
        '項目数を数える
        For i = 0 To lenCount - 1
            If strtest(i) = "(" Then kakko = kakko + 1
            If strtest(i) = ")" Then kakko = kakko - 1
            If ((strtest(i) = "＋" Or strtest(i) = "+") And kakko = 0) Then
                counta = counta + 1
            ElseIf ((strtest(i) = "－" Or strtest(i) = "-") And kakko = 0) Then
                If i = 0 Then
                    counta = counta
                Else
                    counta = counta + 1
                End If
            End If
        Next

        ' Indices run from 0 to counta; index 0 stays unused and terms are stored from 1.
        strVar = New String(counta) {} '一つの文字列を＋、又は－で分断し、出力する

        counta = 1
        countb = 1
        kakko = 0
        For i = 0 To lenCount - 1
            If strtest(i) = "(" Then kakko = kakko + 1
            If strtest(i) = ")" Then kakko = kakko - 1
            If ((strtest(i) = "＋" Or strtest(i) = "+") And kakko = 0) Then
                countc = i - 1
                ' With countc = i - 1, countc - countb + 2 is the length from countb up to the
                ' character before the operator, because countb is 1-based while i is 0-based.
                strVar(counta) = Mid(strtest, countb, countc - countb + 2)
                countb = i + 1
                counta = counta + 1
            ElseIf ((strtest(i) = "－" Or strtest(i) = "-") And kakko = 0) AndAlso i <> 0 Then
                countc = i - 1
                strVar(counta) = Mid(strtest, countb, countc - countb + 2)
                countb = i + 1
                counta = counta + 1
            End If
            ' The last character closes the final term, which runs from countb to the end.
            If (i = lenCount - 1) Then
                countc = i
                strVar(counta) = Mid(strtest, countb, countc - countb + 2)
            End If
        Next

        analyze = strVar

    End Function

    ''' <summary>
    ''' Splits one term into tokens stored from index 1. A run of digits and points becomes one
    ''' token, a run of lowercase letters another, and each bracket or operator character is a token
    ''' of its own. Afterwards a minus right after "(" is rewritten as "-1" followed by "*", so
    ''' "(－2)" becomes "(", "-1", "*", "2", ")".
    ''' </summary>
    Private Function factor(ByVal strtest As String) As String()
        '数字の分断関数factor
        Dim countB As Integer
        Dim columnNo As Integer
        Dim bDigit As Boolean
        Dim bBigAlphabet As Boolean
        Dim bstar As Boolean
        Dim kakko As Integer
        Dim p01(1000) As String
        columnNo = Len(strtest)
        countB = 0
        kakko = 0
        bDigit = False          ''「数」
        bBigAlphabet = False     ''「文字」＝代数処理
        bstar = False           ''「＊」
        Dim j, k, kakkoS, i, kakkoE As Integer
        For k = 0 To columnNo - 1
            ' bDigit marks that the current token is a number, so the next digit or point is
            ' appended to it instead of starting a new token. A character that matches none of the
            ' tests in this loop adds no token.
            If Char.IsDigit(strtest(k)) = True Or strtest(k) = "." Then
                If ((bDigit = False)) Then
                    bDigit = True
                    bBigAlphabet = False
                    countB = countB + 1
                    p01(countB) = strtest(k)
                Else
                    p01(countB) = p01(countB) + strtest(k)
                End If
            End If
            If Char.IsLower(strtest(k)) = True Then
                If ((bBigAlphabet = False)) Then
                    bDigit = False
                    bBigAlphabet = True           '文字列の処理。
                    countB = countB + 1
                    p01(countB) = strtest(k)
                Else
                    p01(countB) = p01(countB) + strtest(k)
                End If
            End If
            '括弧の処理
            If strtest(k) = "(" Then
                kakko = kakko + 1
                countB = countB + 1
                p01(countB) = strtest(k)
            End If
            If strtest(k) = ")" Then
                kakko = kakko - 1
                countB = countB + 1
                p01(countB) = strtest(k)
            End If

            '演算子の処理
            If ((strtest(k) = "÷") Or (strtest(k) = "＋") Or (strtest(k) = "－") Or (strtest(k) = "*") Or (strtest(k) = "/") Or (strtest(k) = "+") Or (strtest(k) = "-") Or (strtest(k) = "×")) Then
                countB = countB + 1
                p01(countB) = strtest(k)
                bDigit = False
                bBigAlphabet = False
                bstar = False
            End If
        Next
        ' j counts the tokens as the loop below inserts new ones.
        j = countB
        '左括弧の直後の－を -1* に置き換える
        For i = 1 To countB
            If p01(i) = "(" Then
                kakkoS = i + 1
                If p01(kakkoS) = "-" Or p01(kakkoS) = "－" Then
                    ' Shifts the tokens after the minus one place to the right, making room for
                    ' the inserted "*".
                    For kakkoE = j To kakkoS + 1 Step -1
                        p01(kakkoE + 1) = p01(kakkoE)
                    Next
                    j = j + 1
                    p01(kakkoS) = "-1"
                    p01(kakkoS + 1) = "*"
                End If
            End If
        Next
        Dim targetStr() As String

        ReDim targetStr(j)

        ' Copies the j tokens into an array whose upper bound equals the token count, which
        ' RPnotation and calculate read as the count.
        For i = 1 To j
            targetStr(i) = p01(i)
        Next

        ' Unbalanced brackets raise a message and return Nothing, and calculate stops there.
        If kakko = 0 Then
        Else
            MsgBox("括弧の数がおかしい")
            Return Nothing
        End If

        factor = targetStr
    End Function

    ''' <summary>
    ''' Ranks a token: 3 for a number, 4 for "(", 2 for × ÷ * /, 1 for ＋ － + -, and 0 for ")" and
    ''' for anything unmatched, since result starts at 0. Only the first character decides whether a
    ''' token is a number, apart from the two-character check for "-1".
    ''' </summary>
    Private Function getPriority(ByVal strtest As String) As Integer
        '文字の優先度を返す
        Dim result As Integer
        If Char.IsDigit(strtest(0)) = True Or strtest(0) = "." Then
            result = 3
        Else
            If Len(strtest) > 1 Then        '-1 は数値として扱う
                If strtest(0) = "-" And strtest(1) = "1" Then
                    result = 3
                End If
            End If
            Select Case strtest
                Case "("
                    result = 4
                Case "×", "÷", "*", "/"
                    result = 2
                Case "＋", "－", "+", "-"
                    result = 1
                Case ")"
                    result = 0
            End Select
        End If
        getPriority = result
    End Function

    ''' <summary>
    ''' Converts infix tokens, stored from index 1, to postfix using the operator stack para and its
    ''' priorities parc, which are also 1-based with stu as the top. Numbers go straight to res. An
    ''' operator first pops every stacked operator of equal or higher priority that is not "(", so
    ''' equal priorities come out left to right: "2 × 3 ÷ 4" gives "2 3 × 4 ÷".
    ''' </summary>
    Private Function RPnotation(ByVal strtest As String()) As String()
        '逆ポーランド記法の関数。
        '1+2*3+(4+6)*3 → 1 2 3 * + 4 6 + 3 * +
        Dim res() As String
        Dim px As Integer
        Dim cmdu As Integer
        Dim stu As Integer
        Dim rpu As Integer
        Dim kakkoCnt As Integer
        Dim pri As Integer
        Dim kakkoPos As Integer
        Dim popu As Integer
        Dim clru As Integer
        px = strtest.GetUpperBound(0)

        kakkoCnt = 0
        For rpu = 1 To px
            If strtest(rpu) = "(" Or strtest(rpu) = ")" Then kakkoCnt = kakkoCnt + 1        '括弧をカウントする
        Next
        ' Brackets never reach the output, so res holds one slot for each other token plus the
        ' unused index 0.
        ReDim res(px - kakkoCnt)
        Dim para() As String
        Dim parc() As Integer ''優先順位のための変数。
        ReDim para(px)
        ReDim parc(px)
        stu = 0
        cmdu = 0
        For rpu = 1 To px
            pri = getPriority(strtest(rpu))
            Select Case pri
                Case 3
                    cmdu = cmdu + 1
                    res(cmdu) = strtest(rpu)
                Case 0               '右括弧を読んだらスタックにある記号を左括弧まで取り出す
                    kakkoPos = stu
                    ' Without a matching "(" on the stack, as in "1)＋(2", returns Nothing and
                    ' calculate shows a message.
                    Do While para(kakkoPos) <> "("
                        kakkoPos = kakkoPos - 1
                        If kakkoPos < 0 Then Return Nothing
                    Loop
                    ' Moves the operators above the "(" to the output, topmost first, then blanks
                    ' those stack cells together with the "(" itself.
                    For popu = stu To kakkoPos + 1 Step -1
                        cmdu = cmdu + 1
                        res(cmdu) = para(popu)
                    Next
                    For clru = kakkoPos To stu
                        para(clru) = ""
                        parc(clru) = -1
                    Next
                    stu = kakkoPos - 1        '左括弧を取り除く
                Case 4
                    stu = stu + 1
                    para(stu) = strtest(rpu)
                    parc(stu) = pri

                Case Else
                    Do
                        ' On an empty stack the operator is pushed and Continue For moves on to
                        ' the next token, skipping the push below.
                        If stu = 0 Then
                            stu = stu + 1
                            para(stu) = strtest(rpu)
                            parc(stu) = pri
                            Continue For
                        End If
                        ' Popping stops at a "(" (priority 4) or at a lower priority.
                        If Not (pri <= parc(stu) And parc(stu) <> 4) Then Exit Do
                        cmdu = cmdu + 1
                        res(cmdu) = para(stu)
                        para(stu) = ""
                        parc(stu) = -1
                        stu = stu - 1
                    Loop
                    'ここまでは優先順位を付けての処理　ここから下は単純なプッシュ処理
                    stu = stu + 1
                    para(stu) = strtest(rpu)
                    parc(stu) = pri
            End Select
        Next
        'スタックに要素が残っていたら、先頭側から取り出す。
        If stu > 0 Then
            ' Empties the stack from the top down, so the operator pushed last is output first.
            For rpu = stu To 1 Step -1         'スタック取り出し
                cmdu = cmdu + 1
                res(cmdu) = para(stu)
                para(stu) = ""
                parc(stu) = -1
                stu = stu - 1
            Next
        End If
        RPnotation = res

    End Function



    ''' <summary>
    ''' Only digits, the point, ASCII operators and brackets set bkeyinp. Other characters are not
    ''' blocked here; they still reach the box, but TextChanged does not copy them into strInput.
    ''' </summary>
    Private Sub txtDisplay_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDisplay.KeyPress

        If e.KeyChar >= "0"c And e.KeyChar <= "9"c Or e.KeyChar = "."c Or e.KeyChar = "*"c Or e.KeyChar = "/"c Or e.KeyChar = "+"c _
        Or e.KeyChar = "-"c Or e.KeyChar = "("c Or e.KeyChar = ")"c Then
            ' In a new empty slot the box still shows the last result. Clearing it before bkeyinp
            ' is set means TextChanged ignores this change, and the typed character then lands in
            ' an empty box.
            If strInput(intCalCnts) = "" Then
                txtDisplay.Text = ""

            End If
            bkeyinp = True

        End If
    End Sub

    Private Sub txtDisplay_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDisplay.TextChanged

        ' Treats the change as one inserted character, so intCaret moves by one and the box caret
        ' is set from it.
        If bkeyinp = True Then
            strInput(intCalCnts) = txtDisplay.Text
            intCaret = intCaret + 1
            txtDisplay.SelectionStart = intCaret
            txtDisplay.Focus()
            bkeyinp = False

        End If
        ' KeyDown has already adjusted intCaret for Backspace or Delete, so only the text is
        ' copied.
        If bbacks = True Then
            strInput(intCalCnts) = txtDisplay.Text
            txtDisplay.Focus()
            bbacks = False

        End If

    End Sub


    ''' <summary>
    ''' A click can put the box caret anywhere, so intCaret is read back from SelectionStart.
    ''' </summary>
    Private Sub txtDisplay_mouse(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDisplay.MouseClick
        intCaret = txtDisplay.SelectionStart
    End Sub

    Private Sub keypressBSDEL(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDisplay.KeyDown

        ' KeyDown runs before the box removes the character. Backspace moves intCaret left by one
        ' and Delete leaves it where it is, and each key is ignored when intCaret shows there is
        ' nothing on that side to remove.
        If e.KeyCode = Windows.Forms.Keys.Back AndAlso intCaret > 0 Then
            intCaret = intCaret - 1
            bbacks = True
        End If
        If e.KeyCode = Windows.Forms.Keys.Delete AndAlso intCaret < txtDisplay.Text.Length Then
            intCaret = intCaret
            bbacks = True
        End If
    End Sub

    Private Sub txtDisplay_Exe(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDisplay.KeyUp
        ' Runs on KeyUp. The box caret moves to the end before calculate appends the result.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            e.Handled = True
            txtDisplay.SelectionStart = Len(txtDisplay.Text)
            calculate()
        End If
    End Sub
    ''' <summary>
    ''' A second KeyDown handler on the same box, alongside keypressBSDEL.
    ''' </summary>
    Private Sub txtDisplay_Arrow(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDisplay.KeyDown
        '入力された値を調べる
        If e.KeyCode = Windows.Forms.Keys.Up Or e.KeyCode = Windows.Forms.Keys.Down Then
            '上下の矢印キーの時は入力されなかったことにする
            e.Handled = True
        End If
        ' KeyData includes modifier keys, so only a plain Left or Right updates intCaret.
        If e.KeyData = Windows.Forms.Keys.Left AndAlso intCaret > 0 Then
            intCaret = intCaret - 1
        End If
        If e.KeyData = Windows.Forms.Keys.Right AndAlso intCaret < txtDisplay.Text.Length Then
            intCaret = intCaret + 1
        End If
    End Sub

    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        txtBoxMove("r")
        txtDisplay.Focus()
    End Sub

    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        txtBoxMove("l")
        txtDisplay.Focus()
    End Sub

    ''' <summary>
    ''' Moves the caret one step. The buttons pass "r" and "l", while "u" and "d" only run their
    ''' bounds checks.
    ''' </summary>
    Private Sub txtBoxMove(ByVal mpara As String)
        Dim pos As Integer
        Dim pos2 As Integer
        ' pos is the line of the caret and pos2 its column within that line.
        pos = txtDisplay.GetLineFromCharIndex(txtDisplay.SelectionStart)
        pos2 = txtDisplay.SelectionStart - txtDisplay.GetFirstCharIndexOfCurrentLine

        If mpara = "u" Then
            '現在の行が先頭行の場合何もしない
            If pos < 1 Then Exit Sub
        End If

        If mpara = "d" Then
            '現在の行が最終行の場合何もしない
            If pos >= txtDisplay.Lines.Length - 1 Then Exit Sub
        End If

        If mpara = "r" Then
            '最終文字の後ろの場合は、動かさない
            If txtDisplay.SelectionStart = txtDisplay.Text.Length Then Exit Sub
            ' intCaret and the box caret move together, so later inserts use the new position.
            intCaret = intCaret + 1
            txtDisplay.SelectionStart = intCaret
        End If

        If mpara = "l" Then
            '先頭文字の前の場合は、動かさない
            If pos2 < 1 Then Exit Sub
            intCaret = intCaret - 1
            txtDisplay.SelectionStart = intCaret
        End If

    End Sub


End Class
