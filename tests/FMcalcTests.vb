' Drives the real FMcalc, made by the application framework's start and shown, through its own
' controls: buttons by PerformClick, keys as window messages handed to the display's WndProc.
Public Class FMcalcTests
    Implements IDisposable

    ''' <summary>
    ''' Exposes the framework's protected OnCreateMainForm, so the test gets the same main form the
    ''' application itself would build at start-up.
    ''' </summary>
    Private Class Start
        Inherits Nscalculator.My.MyApplication
        Function CreateMainForm() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    ''' <summary>
    ''' Field initialisers run for each test instance, and xUnit makes a new instance per test, so
    ''' every test starts on a fresh form.
    ''' </summary>
    Private ReadOnly mainForm As Form = New Start().CreateMainForm()
    ''' <summary>
    ''' TryCast gives Nothing if the main form is not an FMcalc, and StartMakesFMcalcTheMainForm
    ''' checks that case.
    ''' </summary>
    Private ReadOnly calc As FMcalc = TryCast(mainForm, FMcalc)
    ''' <summary>
    ''' A WinForms timer ticks from the message loop, so it still fires while a modal message box
    ''' runs its own loop.
    ''' </summary>
    Private WithEvents closer As New Timer With {.Interval = 50}
    Private seen As String = ""

    Public Sub New()
        closer.Start()
        mainForm.Show()
        ' Handles pending messages so the form and its controls exist before a test touches them.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Dispose()
        mainForm.Dispose()
    End Sub

    ' Presses the keypad button whose label is each character in turn.
    Private Sub Press(ByVal labels As String)
        For Each label As Char In labels
            For Each b As Control In calc.GroupBox1.Controls
                ' Only a control whose whole text is that one character matches, and the match is
                ' cast to Button.
                If b.Text = label Then CType(b, Button).PerformClick()
            Next
        Next
    End Sub

    Private Sub Send(ByVal msg As Integer, ByVal wParam As Integer, Optional ByVal lParam As Integer = 0)
        Dim args() As Object = {Message.Create(calc.txtDisplay.Handle, msg, New IntPtr(wParam), New IntPtr(lParam))}
        ' WndProc is protected, so it is reached by reflection; invoking it dispatches to the text
        ' box's override and handles the message at once, without queueing.
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(calc.txtDisplay, args)
    End Sub

    Private Sub Type(ByVal text As String)
        For Each ch As Char In text
            ' Sends WM_CHAR with the character's UTF-16 code.
            Send(&H102, AscW(ch))
        Next
    End Sub

    Private Sub Key(ByVal k As Keys, Optional ByVal typed As String = "")
        ' Sends key down, any typed characters, then key up, like a real key press; Backspace
        ' passes vbBack as its character.
        Send(&H100, k)
        Type(typed)
        Send(&H101, k)
    End Sub

    ' Closes every message box the form shows, keeping its text (Mono keeps it in msgbox_text), so
    ' that none blocks a test.
    Private Sub CloseMessages(ByVal sender As Object, ByVal e As EventArgs) Handles closer.Tick
        ' ToList takes a snapshot first, because closing a box changes OpenForms.
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot mainForm).ToList()
            ' Each text ends in "|", so tests can compare the exact sequence of messages.
            seen &= box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box).ToString() & "|"
            box.Close()
        Next
    End Sub

    <Fact>
    Public Sub StartMakesFMcalcTheMainForm()
        Assert.IsType(Of FMcalc)(mainForm)
    End Sub

    <Fact>
    Public Sub KeypadKeysInsertTheirCharacters()
        calc.btnsm.PerformClick()
        Press("123．4＋(56－7)×8÷90")
        ' The sign button was pressed first and put the leading "－" in the display.
        Assert.Equal("－123.4＋(56－7)×8÷90", calc.txtDisplay.Text)
    End Sub

    <Fact>
    Public Sub KeyboardEntryAndEnterCalculate()
        Type("0.5*(8-6)+9/3")
        Key(Keys.Enter)
        Assert.Equal("0.5*(8-6)+9/3" & vbCrLf & "=4", calc.txtDisplay.Text)
    End Sub

    <Fact>
    Public Sub EqualsCalculatesWithPrecedenceBracketsAndSigns()
        For Each c In {"1＋2×3=7", "(1＋2)×3=9", "10－2－3=5", "8÷2×2=8", "－5×2=-10", "2×(－3＋1)=-4", "1．5×2=3"}
            Dim parts() As String = c.Split("="c)
            Press(parts(0))
            calc.btnExe.PerformClick()
            ' The display keeps the expression, with "．" turned to ".", then a line break and "="
            ' and the result, e.g. "1．5×2" becomes "1.5×2", a line break, "=3".
            Assert.Equal(parts(0).Replace("．", ".") & vbCrLf & "=" & parts(1), calc.txtDisplay.Text)
        Next
        ' A key pressed after a result starts a new expression.
        Press("7")
        Assert.Equal("7", calc.txtDisplay.Text)
    End Sub

    <Fact>
    Public Sub DelBackspaceDeleteAndAcEdit()
        ' "←" puts the caret before 4 and Del removes 3; Backspace then removes 2, Delete removes
        ' 4, and 5 follows the 1.
        Press("1234←")
        calc.btnDel.PerformClick()
        Assert.Equal("124", calc.txtDisplay.Text)
        Key(Keys.Back, vbBack)
        Key(Keys.Delete)
        Press("5")
        Assert.Equal("15", calc.txtDisplay.Text)
        calc.btnAc.PerformClick()
        Press("6")
        Assert.Equal("6", calc.txtDisplay.Text)
    End Sub

    <Fact>
    Public Sub ArrowsKeysAndClickMoveTheCaret()
        ' The caret ends after 1, 9 goes in, "→" passes 2, and 8 goes in.
        Press("123←←9→8")
        Assert.Equal("19283", calc.txtDisplay.Text)
        Key(Keys.Left)
        Key(Keys.Left)
        Key(Keys.Right)
        Press("7")
        Assert.Equal("192783", calc.txtDisplay.Text)
        ' The low word of lParam is x and the high word is y, so this clicks at (1,1) and the
        ' caret goes to the start.
        Send(&H201, 1, 1 << 16 Or 1)
        Send(&H202, 0, 1 << 16 Or 1)
        Press("0")
        Assert.Equal("0192783", calc.txtDisplay.Text)
    End Sub

    <Fact>
    Public Sub OffClosesTheWindow()
        calc.btnOFF.PerformClick()
        Assert.True(calc.IsDisposed)
    End Sub

    <Fact>
    Public Sub MalformedExpressionsWarnOnceAndKeepTheExpression()
        Press("(4")
        calc.btnExe.PerformClick()
        Assert.Equal("括弧の数がおかしい|", seen)
        Assert.Equal("(4", calc.txtDisplay.Text)
        Press(")")
        calc.btnExe.PerformClick()
        Assert.Equal("(4)" & vbCrLf & "=4", calc.txtDisplay.Text)
        ' Each bad expression shows one message and stays as typed; AC clears it before the next.
        For Each bad In {"1)＋(2", "2×－3", "1．2．3×2"}
            Press(bad)
            calc.btnExe.PerformClick()
            Assert.Equal(bad.Replace("．", "."), calc.txtDisplay.Text)
            calc.btnAc.PerformClick()
        Next
        Assert.Equal("括弧の数がおかしい|数式がおかしいです。|数式がおかしいです。|数式がおかしいです。|", seen)
    End Sub

    <Fact>
    Public Sub EmptyExpressionAsksForOne()
        calc.btnExe.PerformClick()
        Assert.Equal("数式を入力してください。|", seen)
    End Sub
End Class
