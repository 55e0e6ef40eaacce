Imports myUCTextbox
Imports Xunit

Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Form1 holds the boxes "one", "two" and "three", TextBox1 and Button1 to Button4, which the
    ''' tests find by name.
    ''' </summary>
    Private ReadOnly Form As New Form1

    Public Sub New()
        ' With en-US culture, the decimal point, thousands comma and dollar sign match the
        ' expected strings.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Form.Show()
        Form.Activate()
        ' Showing, activating and pumping messages lets focus changes and SendKeys reach the form.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

    Private Function Box(ByVal name As String) As myTextboxControl
        Return CType(Form.Controls(name), myTextboxControl)
    End Function

    Private Shared Function Inner(ByVal box As myTextboxControl) As TextBox
        ' The box's inner TextBox is its first child control.
        Return CType(box.Controls(0), TextBox)
    End Function

    Private Sub Leave()
        ' Moving focus to TextBox1 makes the box lose focus, which runs its leave-time formatting.
        Form.Controls("TextBox1").Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>Focuses the box and types the keys into it, as the keyboard would.</summary>
    Private Shared Sub Type(ByVal box As myTextboxControl, ByVal keys As String)
        box.mySelect()
        Application.DoEvents()
        ' SendWait types into whatever has focus, which is why the box is selected and messages
        ' pumped first.
        SendKeys.SendWait(keys)
        Application.DoEvents()
    End Sub

    ''' <summary>Types the keys into the box, moves focus on and returns what the box then shows.</summary>
    Private Function TypeAndLeave(ByVal name As String, ByVal keys As String) As String
        Type(Box(name), keys)
        Leave()
        Return Inner(Box(name)).Text
    End Function

    <Fact>
    Public Sub NumericBoxTakesDigitsAndFormatsOnLeaving()
        ' Box one drops letters, so "3.4567" is typed and the backspace leaves "3.456"; leaving
        ' rounds it to two decimals, "3.46".
        Type(Box("one"), "3a.4b567{BACKSPACE}")
        Assert.Equal("3.456", Inner(Box("one")).Text)
        Leave()
        Assert.Equal("3.46", Inner(Box("one")).Text)

        Box("one").textbox_Format = myTextboxControl.enumTextboxFormat.Normal
        ' In Normal format, "007.50" shows as "7.5", without leading or trailing zeros.
        Assert.Equal("7.5", TypeAndLeave("one", "007.50"))
    End Sub

    <Fact>
    Public Sub CurrencyBoxShowsDollarsAndReadsWithout()
        ' The currency box shows a dollar sign and grouping on leaving, while myText returns
        ' "1234.50" without them.
        Assert.Equal("$1,234.50", TypeAndLeave("two", "1234.5"))
        Assert.Equal("1234.50", Box("two").myText)
    End Sub

    <Fact>
    Public Sub TrimZeroAndPercentSignFinishTheNumber()
        ' With TrimZero, "12.5" stays as typed and "10" keeps one decimal, "10.0"; an empty myText
        ' stays empty, and in Normal format "100" is untouched.
        Box("one").TrimZero = True
        Assert.Equal("12.5", TypeAndLeave("one", "12.5"))
        Assert.Equal("10.0", TypeAndLeave("one", "10"))
        Box("one").myText = ""
        Assert.Equal("", Inner(Box("one")).Text)
        Box("one").textbox_Format = myTextboxControl.enumTextboxFormat.Normal
        Assert.Equal("100", TypeAndLeave("one", "100"))
        Box("one").textbox_Format = myTextboxControl.enumTextboxFormat.Formated

        Box("one").TrimZero = False
        ' PercentSign gives "12.50%", and selecting and leaving again without typing keeps a
        ' single sign.
        Box("one").PercentSign = True
        Assert.Equal("12.50%", TypeAndLeave("one", "12.5"))
        Box("one").mySelect()
        Leave()
        Assert.Equal("12.50%", Inner(Box("one")).Text)
    End Sub

    <Fact>
    Public Sub AlphabeticBoxTakesLettersAndTitleCasesThem()
        ' Box three drops the digit but keeps the space and hyphen; leaving capitalises each word,
        ' including the one after the hyphen.
        Type(Box("three"), "new york-city9")
        Assert.Equal("new york-city", Inner(Box("three")).Text)
        Leave()
        Assert.Equal("New York-City", Inner(Box("three")).Text)

        ' Capital letters already typed are not lowered.
        Assert.Equal("USA", TypeAndLeave("three", "USA"))

        Box("three").textbox_Type = myTextboxControl.enumTextBoxType.AlphaNumberc
        ' AlphaNumberc accepts digits, and the letter right after them stays lower case.
        Assert.Equal("Route 66b", TypeAndLeave("three", "route 66b"))
    End Sub

    <Fact>
    Public Sub PasswordFormatHidesTheText()
        ' Password format masks with '*' while the box is focused; back in Formated it shows
        ' Chr(0), meaning no mask.
        Box("three").textbox_Format = myTextboxControl.enumTextboxFormat.Password
        Box("three").mySelect()
        Application.DoEvents()
        Assert.Equal("*"c, Inner(Box("three")).PasswordChar)
        Leave()
        Box("three").textbox_Format = myTextboxControl.enumTextboxFormat.Formated
        Box("three").mySelect()
        Application.DoEvents()
        Assert.Equal(Chr(0), Inner(Box("three")).PasswordChar)
    End Sub

    <Fact>
    Public Sub ButtonsEmptyAndCopyTheBoxes()
        Box("one").myText = "12"
        ' Button2 copies box one into two as currency, Button3 copies it into three with two
        ' decimals, Button4 copies three into one, and Button1 empties all three, with two showing
        ' "$0.00".
        CType(Form.Controls("Button2"), Button).PerformClick()
        Assert.Equal("$12.00", Inner(Box("two")).Text)
        CType(Form.Controls("Button3"), Button).PerformClick()
        Assert.Equal("12.00", Inner(Box("three")).Text)
        Box("three").myText = "34"
        CType(Form.Controls("Button4"), Button).PerformClick()
        Assert.Equal("34", Inner(Box("one")).Text)
        CType(Form.Controls("Button1"), Button).PerformClick()
        Assert.Equal({"", "$0.00", ""}, {Inner(Box("one")).Text, Inner(Box("two")).Text, Inner(Box("three")).Text})
    End Sub

    <Fact>
    Public Sub EnterMovesOnAndFormatsTheBoxLeft()
        Box("one").mySelect()
        ' Tab moves focus only in a running message loop, as in the started program.
        Using context As New ApplicationContext, stepper As New Timer With {.Interval = 100}
            Dim ticks As Integer = 0
            ' SendKeys.Send queues the keys, so the tick returns and the running loop handles
            ' them; the fifth tick, about 400 ms later, ends the loop.
            AddHandler stepper.Tick, Sub()
                                         ticks += 1
                                         If ticks = 1 Then SendKeys.Send("3.456{ENTER}")
                                         If ticks = 5 Then context.ExitThread()
                                     End Sub
            stepper.Start()
            Application.Run(context)
        End Using
        Assert.Equal("3.46", Inner(Box("one")).Text)
        Assert.True(Inner(Box("two")).Focused)
    End Sub

    <Fact>
    Public Sub ValueLeftIsOfferedAgain()
        TypeAndLeave("three", "new york")
        ' A value formatted on leaving, "New York" here, is added to the box's autocomplete list.
        Assert.Contains("New York", Inner(Box("three")).AutoCompleteCustomSource.Cast(Of String))
    End Sub

    <Fact>
    Public Sub BoxSettingsReachTheInnerBox()
        Dim target As myTextboxControl = Box("one")
        ' The read-only box keeps a white background instead of the grey read-only default.
        target.readOnlyTextbox = True
        Assert.True(Inner(target).ReadOnly)
        Assert.Equal(Color.White, Inner(target).BackColor)
        target.MaximumLength = 4
        Assert.Equal(4, Inner(target).MaxLength)
        target.multiLineProperty = myTextboxControl.enumMultiLine.True
        Assert.True(Inner(target).Multiline AndAlso Inner(target).WordWrap)
        ' TextboxWidht sets the width of both the inner box and the control.
        target.TextboxWidht = 180
        Assert.Equal(180, Inner(target).Width)
        Assert.Equal(180, target.Width)
    End Sub

    <Fact>
    Public Sub EventsReachTheHostWhichCanTakeKeysOver()
        Dim target As myTextboxControl = Box("one")
        ' Leaving first makes the typing's focus raise GotFocus. The KeyPress handler marks '5' as
        ' handled, so typing "152" leaves "12".
        Leave()
        Dim seen As New List(Of String)
        AddHandler target.myGotFocus, Sub(s, e) seen.Add("GotFocus")
        AddHandler target.myLostFocus, Sub(s, e) seen.Add("LostFocus")
        AddHandler target.myKeyDown, Sub(s, e) seen.Add("KeyDown")
        AddHandler target.myTextChanged, Sub(s, e) seen.Add("TextChanged")
        AddHandler target.myMouseClick, Sub(s, e) seen.Add("MouseClick")
        AddHandler target.myKeyPress, Sub(s, e)
                                       seen.Add("KeyPress")
                                       e.Handled = (e.KeyChar = "5"c)
                                   End Sub
        Type(target, "152")
        Assert.True(Inner(target).Focused)
        Assert.Equal("12", Inner(target).Text)
        Dim click = GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The protected OnMouseClick of the inner TextBox is invoked through reflection to raise a
        ' click without a real mouse.
        click.Invoke(Inner(target), {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
        Leave()
        ' Duplicates are removed and the names sorted, so only which events reached the host is
        ' checked, not their order or count.
        Assert.Equal({"GotFocus", "KeyDown", "KeyPress", "LostFocus", "MouseClick", "TextChanged"}, seen.Distinct().OrderBy(Function(n) n))
    End Sub
End Class
