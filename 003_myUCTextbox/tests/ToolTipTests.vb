Imports myUCTextbox
Imports Xunit

Public Class ToolTipTests
    Implements IDisposable

    Private ReadOnly Form As New Form With {.ClientSize = New Size(300, 200)}
    ''' <summary>
    ''' With a line length of 10, the message wraps into two lines.
    ''' </summary>
    Private ReadOnly Box As New myTextboxControl With {.ToolTipTitle = "Customer", .toolTipMsgLineLength = 10, .toolTipMessage = "Enter the customer name."}
    Private ReadOnly Other As New TextBox With {.Top = 100}

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

    Private ReadOnly Property Tip As ToolTip
        Get
            ' toolTip1 is a non-public instance property, so it is read through reflection.
            Return CType(GetType(myTextboxControl).GetProperty("toolTip1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box), ToolTip)
        End Get
    End Property

    Private ReadOnly Property Inner As TextBox
        Get
            Return CType(Box.Controls(0), TextBox)
        End Get
    End Property

    Private Sub Show(ByVal onOff As myTextboxControl.enumToolTipOnOff, ByVal onEvent As myTextboxControl.enumToolTipEvent)
        Box.myToolTipOnOff = onOff
        Box.toolTipOnEvent = onEvent
        ' Settings are applied before the box joins the form, and focus goes to Other so that a
        ' later mySelect raises GotFocus.
        Form.Controls.AddRange({Box, Other})
        Form.Show()
        Form.Activate()
        Other.Focus()
        Application.DoEvents()
    End Sub

    Private Sub Raise(ByVal target As Object, ByVal name As String, ByVal e As EventArgs)
        ' Invokes the target's protected On* method by name, raising the event as Windows Forms
        ' would.
        target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e})
    End Sub

    <Fact>
    Public Sub SplitMessageWrapsAtTheLineLength()
        ' The break comes after "customer", the word that takes the line past 10 characters, so a
        ' line can be longer than the length.
        Assert.Equal("Enter the customer" & Chr(13) & "name.", Box.mySplitMessage(10))
    End Sub

    <Fact>
    Public Sub OnShowsTheWrappedMessageAndOffRemovesIt()
        Show(myTextboxControl.enumToolTipOnOff.On, myTextboxControl.enumToolTipEvent.onMouseHover)
        Assert.Equal("Enter the customer" & Chr(13) & "name.", Tip.GetToolTip(Inner))
        Assert.True(Tip.OwnerDraw)
        ' Off clears the tip text from both the inner box and the control.
        Box.myToolTipOnOff = myTextboxControl.enumToolTipOnOff.Off
        Assert.Equal("", Tip.GetToolTip(Inner))
        Assert.Equal("", Tip.GetToolTip(Box))
    End Sub

    <Theory>
    <InlineData(myTextboxControl.enumToolTipEvent.onMouseHover, True, False)>
    <InlineData(myTextboxControl.enumToolTipEvent.onGotFocus, False, True)>
    <InlineData(myTextboxControl.enumToolTipEvent.onBoth, True, True)>
    Public Sub ToolTipComesOnItsEvents(ByVal onEvent As myTextboxControl.enumToolTipEvent, ByVal onHover As Boolean, ByVal onFocus As Boolean)
        Show(myTextboxControl.enumToolTipOnOff.On, onEvent)
        Dim shown As New List(Of String)
        AddHandler Tip.Popup, Sub(s, e) shown.Add("popup")
        ' OwnerDraw is cleared so that only a hover handler that ran sets it back to True, while a
        ' Popup on select shows the focus path.
        Tip.OwnerDraw = False
        Raise(Inner, "OnMouseHover", EventArgs.Empty)
        Assert.Equal(onHover, Tip.OwnerDraw)
        Box.mySelect()
        Application.DoEvents()
        Assert.Equal(onFocus, shown.Count > 0)
    End Sub

    <Fact>
    Public Sub DrawShowsTheTitleAboveAndTheMessageBelow()
        Show(myTextboxControl.enumToolTipOnOff.On, myTextboxControl.enumToolTipEvent.onMouseHover)
        Dim titleWidths As New List(Of Integer)
        For Each title In {"Id", "Customer name"}
            Box.ToolTipTitle = title
            For Each message In {"", "Enter the customer" & Chr(13) & "name."}
                Using picture As New Bitmap(150, 90), g As Graphics = Graphics.FromImage(picture)
                    Raise(Tip, "OnDraw", New DrawToolTipEventArgs(g, Nothing, Inner, New Rectangle(0, 0, 150, 90), message, Color.Gray, Color.Black, Form.Font))
                    ' Dark pixels above row 40 belong to the title and those below to the message;
                    ' row 40 itself is left out of both.
                    Dim dark = From x In Enumerable.Range(1, 148) From y In Enumerable.Range(1, 88)
                               Where picture.GetPixel(x, y).GetBrightness < 0.25 AndAlso y <> 40 Select New Point(x, y)
                    titleWidths.Add(dark.Where(Function(p) p.Y < 40).Max(Function(p) p.X) - dark.Where(Function(p) p.Y < 40).Min(Function(p) p.X))
                    Assert.Equal(message <> "", dark.Any(Function(p) p.Y > 40))
                End Using
            Next
        Next
        ' Titles run in the outer loop, so entries 0 and 2 come from "Id" and "Customer name", and
        ' the longer title must draw more than twice as wide.
        Assert.True(titleWidths(0) * 2 < titleWidths(2), String.Join(",", titleWidths))
    End Sub
End Class
