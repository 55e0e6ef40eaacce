' Wraps an inner TextBox in a user control that filters each keystroke by a chosen text type,
' reformats the text when the box loses focus, and manages a ToolTip for it. Key, focus, click and
' text events of the inner box are re-raised as the my* events. Key events are raised before the
' control's own handling, so subscribers can set Handled first. Most property setters store a
' field and push it straight into the inner box or the ToolTip, but the tooltip colours only reach
' the ToolTip when Load or myToolOn runs. Numeric display goes through the myText setter, which
' the lost-focus handler reuses, and the myText getter strips that formatting back out.
Imports System
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Public Class myTextboxControl
    ''' <summary>
    ''' Shared by every tooltip path: Load, myToolOn, the focus and hover handlers, and the Draw
    ''' handler that paints the tip once OwnerDraw is set.
    ''' </summary>
    Friend WithEvents toolTip1 As New System.Windows.Forms.ToolTip

#Region "declarations"

    Private _multiLine As enumMultiLine = enumMultiLine.False
    ''' <summary>
    ''' Formated means title case for the text types and two decimals for Numerics when focus
    ''' leaves; Password only switches the mask character on focus.
    ''' </summary>
    Private _textboxFormat As enumTextboxFormat = enumTextboxFormat.Formated
    ''' <summary>
    ''' The default type lets through letters, punctuation, symbols, white space and control keys;
    ''' see myGetAlphaStatus.
    ''' </summary>
    Private _textboxType As enumTextBoxType = enumTextBoxType.Alphabates
    Public Enum enumMultiLine
        [False] = 0
        [True] = 1
    End Enum
    Public Enum enumTextboxFormat
        Normal = 0
        Formated = 1
        Password = 2
    End Enum
    Public Enum enumTextBoxType
        Alphabates = 0
        Numerics = 1
        AlphaNumberc = 2
    End Enum
    Public Structure myTest
        Dim s1 As enumMultiLine
        Dim s2 As enumTextboxFormat
        Dim s3 As enumTextBoxType
    End Structure
    ''' <summary>
    ''' Milliseconds; used as the ToolTip's AutomaticDelay and AutoPopDelay, and as the show
    ''' duration when the tip appears on focus.
    ''' </summary>
    Private _toolTipAutoDelayTime As Int16 = 500
    Dim _Text As String
    Private _maxLenght As Integer
    Private gStr As String = ""
    ''' <summary>
    ''' Grows by the trimmed text each time the inner box loses focus; Load attaches it as the box's
    ''' custom auto-complete source.
    ''' </summary>
    Private _autoCompleteStringCollection As New System.Windows.Forms.AutoCompleteStringCollection
    Private _toolTipBackColor As Color = Color.Gray
    Private _toolTipTitle As String = "ToolTipTitle"
    Private _toolTipForeColor As Color = Color.LightGray
    Private _toolTipIcon As System.Windows.Forms.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
    ''' <summary>
    ''' Minimum characters per tooltip line for mySplitMessage; each line runs on to the next space
    ''' or period.
    ''' </summary>
    Private _toolTipMsgLenghtOfALine As Int16 = 0
    Private _toolTipMessage As String = "Enter message for ToolTip."
    ''' <summary>
    ''' Wrapped copy of _toolTipMessage, rebuilt whenever the message or the line length is set;
    ''' this is the text shown on focus and registered by myToolOn.
    ''' </summary>
    Private _toolTipTmpMsg As String = "Enter message for ToolTip."
    Private _toolTipEvent As enumToolTipEvent = enumToolTipEvent.onMouseHover
    ''' <summary>
    ''' False until the first mouse click after the box last lost focus, so only that click selects
    ''' all the text.
    ''' </summary>
    Private gTextboxFocused As Boolean = False
    Private textboxWidth As Integer = 0
    ''' <summary>
    ''' Fixed width that the SizeChanged handler forces on both the control and the inner box.
    ''' </summary>
    Private _textboxWidth As Integer = 103

#End Region
#Region "Events"
    ''' <summary>
    ''' Each event passes on the inner box's own sender and arguments, so sender is the inner
    ''' TextBox rather than this control.
    ''' </summary>
    Event myGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Event myLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Event myMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Event myKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Event myKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Event myTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


#Region "Properties"
    '<summary>
    'This property is for Turning ToolTip ON/OFF
    '</summary>
    Enum enumToolTipOnOff
        [On] = &HFFFFFFF1
        [Off] = &HFFFFFFF2
    End Enum
    ''' <summary>
    ''' Off by default, so no tooltip is registered until this is switched On.
    ''' </summary>
    Dim _toolTipOnOff As enumToolTipOnOff = enumToolTipOnOff.Off
    <System.ComponentModel.Description("ToolTip On/Off")> _
    Public Property myToolTipOnOff() As enumToolTipOnOff
        Get
            Return _toolTipOnOff
        End Get
        Set(ByVal Value As enumToolTipOnOff)
            ' Switching On registers the wrapped message on the inner box at once; Off removes
            ' every tooltip from the component, including the one Load put on the control itself.
            _toolTipOnOff = Value
            If _toolTipOnOff = enumToolTipOnOff.On Then
                myToolOn()
            Else
                toolTip1.RemoveAll()
            End If
        End Set
    End Property
    Public Enum enumToolTipEvent
        onMouseHover = 1
        onGotFocus = 2
        onBoth = 3
    End Enum
    <System.ComponentModel.Description("ToolTip activate on.")> _
    Public Property toolTipOnEvent() As enumToolTipEvent
        Get
            Return _toolTipEvent
        End Get
        Set(ByVal Value As enumToolTipEvent)
            ' Only stored; it is read at Load, on hover and on focus, so a change takes effect at
            ' the next such event.
            _toolTipEvent = Value
        End Set
    End Property
    <System.ComponentModel.Description("Enter message each line Length.")> _
    Public Property toolTipMsgLineLength() As Int16
        Get
            Return _toolTipMsgLenghtOfALine
        End Get
        Set(ByVal Value As Int16)
            _toolTipMsgLenghtOfALine = Value
            ' Rewraps the current message at the new length; for example, a length of 4 turns
            ' "Welcome to the form" into three lines.
            _toolTipTmpMsg = mySplitMessage(_toolTipMsgLenghtOfALine)
        End Set
    End Property

    <System.ComponentModel.Description("Enter message for ToopTip.")> _
    Public Property toolTipMessage() As String
        Get
            Return _toolTipMessage
        End Get
        Set(ByVal Value As String)
            _toolTipMessage = Value
            _toolTipTmpMsg = mySplitMessage(_toolTipMsgLenghtOfALine)
            ' With the tooltip on, the raw message goes on the inner box here. myToolOn later
            ' replaces it with the wrapped copy.
            If _toolTipOnOff = enumToolTipOnOff.On Then toolTip1.SetToolTip(myTextBox, _toolTipMessage)
        End Set
    End Property
    <System.ComponentModel.Description("Enter ToolTip delay time in milisecond.")> _
    Public Property toolTipDelayTime() As Int16
        Get
            Return _toolTipAutoDelayTime
        End Get
        Set(ByVal Value As Int16)
            _toolTipAutoDelayTime = Value
            ' Setting AutomaticDelay also resets the ToolTip's other delays from it; myToolOn
            ' later overrides those with its own fixed values.
            toolTip1.AutomaticDelay = _toolTipAutoDelayTime
        End Set
    End Property
    <System.ComponentModel.Description("Choose Icon for ToolTip.")> _
    Public Property toolTipIcon() As System.Windows.Forms.ToolTipIcon
        Get
            Return _toolTipIcon
        End Get
        Set(ByVal Value As System.Windows.Forms.ToolTipIcon)
            _toolTipIcon = Value
            toolTip1.ToolTipIcon = _toolTipIcon
        End Set
    End Property
    <System.ComponentModel.Description("Enter ToolTip Title.")> _
    Public Property ToolTipTitle() As String
        Get
            Return _toolTipTitle
        End Get
        Set(ByVal Value As String)
            _toolTipTitle = Value
            toolTip1.ToolTipTitle = _toolTipTitle
        End Set
    End Property
    <System.ComponentModel.Description("Change fore-color for ToolTip.")> _
    Public Property ToolTipForeColor() As Color
        Get
            Return _toolTipForeColor
        End Get
        Set(ByVal Value As Color)
            ' Stored only; the value reaches the ToolTip at Load or at the next myToolOn call.
            _toolTipForeColor = Value
        End Set
    End Property
    <System.ComponentModel.Description("Change back-color for ToolTip.")> _
    Public Property ToolTipBackColor() As Color
        Get
            Return _toolTipBackColor
        End Get
        Set(ByVal Value As Color)
            ' Stored only, like the fore colour; it is applied at Load or by myToolOn.
            _toolTipBackColor = Value
        End Set
    End Property
    Private _readOnlyTextbox As Boolean = False

    <System.ComponentModel.Description("Read Only Style")> _
    Public Property readOnlyTextbox() As Boolean
        Get
            Return _readOnlyTextbox
        End Get
        Set(ByVal Value As Boolean)
            _readOnlyTextbox = Value
            If _readOnlyTextbox Then
                myTextBox.ReadOnly = True
                ' A read-only TextBox would otherwise take the system control colour. Clearing the
                ' flag leaves this white background in place.
                myTextBox.BackColor = Color.White

            Else
                myTextBox.ReadOnly = False
            End If
        End Set
    End Property

    Private _PercentSign As Boolean = False
    <System.ComponentModel.Description("PercentSign Style")> _
    Public Property PercentSign() As Boolean
        Get
            Return _PercentSign
        End Get
        Set(ByVal Value As Boolean)
            ' Read only in the Numerics paths of the myText setter and the lost-focus handler,
            ' which append a single % sign if none is present.
            _PercentSign = Value
        End Set
    End Property

    Private _Currency As Boolean = False
    Private _trimZero As Boolean = False
    <System.ComponentModel.Description("Set currency Style")> _
    Public Property TrimZero() As Boolean
        Get
            Return _trimZero
        End Get
        Set(ByVal Value As Boolean)
            ' Applies only to Numerics and removes at most one trailing zero of a decimal part.
            _trimZero = Value
        End Set
    End Property

    <System.ComponentModel.Description("Set currency Style")> _
    Public Property CurrencyFormat() As Boolean
        Get
            Return _Currency
        End Get
        Set(ByVal Value As Boolean)
            ' When set, numeric text is shown through FormatCurrency in the current culture, so
            ' "5" becomes "$5.00" under a US culture.
            _Currency = Value
        End Set
    End Property


    <System.ComponentModel.Description("Set textbox Width to controling Dynamic Docking.")> _
    Public Property TextboxWidht() As Integer
        Get
            Return _textboxWidth
        End Get
        Set(ByVal Value As Integer)
            _textboxWidth = Value
            ' Changing the inner box's width fires its SizeChanged handler, which resizes the
            ' whole control to this width.
            myTextBox.Width = _textboxWidth
        End Set
    End Property

    <System.ComponentModel.Description("Set the Textbox Maximum Length")> _
    Public Property MaximumLength() As Integer
        Get
            Return _maxLenght
        End Get
        Set(ByVal Max As Integer)
            _maxLenght = Max
            myTextBox.MaxLength = _maxLenght
        End Set
    End Property

    <System.ComponentModel.Description("Set the Textbox Type")> _
    Public Property textbox_Type() As enumTextBoxType
        Get
            Return _textboxType
        End Get
        Set(ByVal Value As enumTextBoxType)
            ' Numbers are right-aligned and the text types left-aligned; the key-press handler
            ' reapplies the same alignment on every key.
            If Value = enumTextBoxType.Alphabates Or Value = enumTextBoxType.AlphaNumberc Then
                myTextBox.TextAlign = HorizontalAlignment.Left
            ElseIf Value = enumTextBoxType.Numerics Then
                myTextBox.TextAlign = HorizontalAlignment.Right
            End If
            _textboxType = Value

        End Set
    End Property
    <System.ComponentModel.Description("Set the Format to the Texbox")> _
    Public Property textbox_Format() As enumTextboxFormat
        Get
            Return _textboxFormat
        End Get
        Set(ByVal Value As enumTextboxFormat)
            ' Takes effect on the next focus change: gaining focus sets the password mask, and
            ' leaving focus applies title case or the number pattern.
            _textboxFormat = Value
        End Set
    End Property
    <System.ComponentModel.Description("Set the MultiLine Style")> _
    Public Property multiLineProperty() As enumMultiLine
        Get
            Return _multiLine
        End Get
        Set(ByVal Value As enumMultiLine)
            ' WordWrap always follows Multiline, so a multi-line box wraps long lines.
            If Value = enumMultiLine.False Then
                myTextBox.Multiline = False
                myTextBox.WordWrap = False
            Else
                myTextBox.Multiline = True
                myTextBox.WordWrap = True
            End If
            _multiLine = Value
        End Set
    End Property
    <System.ComponentModel.Description("Get or Set Text value")> _
    Public Property myText() As String
        Get
            ' Strips display formatting so callers get a bare number string; for example,
            ' "$1,234.50%" becomes "1234.50". This is done for every type, so commas in a text
            ' value are removed too.
            Dim tmpStr As String = myTextBox.Text
            tmpStr = tmpStr.Replace(",", "")
            tmpStr = tmpStr.Replace("$", "")
            tmpStr = tmpStr.Replace("%", "")
            Return tmpStr
        End Get
        Set(ByVal Value As String)
            ' _Text keeps the value as given, while the box shows the formatted form.
            _Text = Value
            ' For Numerics the steps run in the order currency, zero trim, percent. With all three
            ' on, "5" becomes "$5.00", then "$5.0", then "$5.0%".
            If textbox_Type = enumTextBoxType.Numerics Then
                myTextBox.Text = _Text
                If _Currency Then
                    myTextBox.Text = FormatCurrency(Val(_Text))
                End If
                If _trimZero Then
                    ' Only one trailing "0" character of a decimal part is removed, so "12.50"
                    ' becomes "12.5" and "10.00" becomes "10.0", while "10" stays "10".
                    If myTextBox.Text.Trim.EndsWith("0") And myTextBox.Text.Contains(".") Then
                        myTextBox.Text = myTextBox.Text.Substring(0, myTextBox.Text.Trim.Length() - 1)
                    End If
                End If
                If _PercentSign Then
                    If Not myTextBox.Text.Contains("%") Then
                        myTextBox.Text = myTextBox.Text & "%"
                    End If
                End If
            Else
                myTextBox.Text = _Text
            End If
        End Set
    End Property


#End Region
#Region "Codes"
    ''' <summary>
    ''' Pushes the stored tooltip settings into the ToolTip, because the colour setters only store
    ''' fields. It then registers the raw message on the control itself and, for the hover modes,
    ''' the wrapped message on the inner box.
    ''' </summary>
    Private Sub myTextboxControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        toolTip1.BackColor = _toolTipBackColor
        toolTip1.ForeColor = _toolTipForeColor
        toolTip1.ToolTipIcon = _toolTipIcon
        toolTip1.ToolTipTitle = _toolTipTitle
        toolTip1.AutomaticDelay = _toolTipAutoDelayTime
        myTextBox.AutoCompleteCustomSource = _autoCompleteStringCollection
        If _toolTipOnOff = enumToolTipOnOff.On Then
            toolTip1.SetToolTip(Me, _toolTipMessage)
            If _toolTipEvent = enumToolTipEvent.onMouseHover Or _toolTipEvent = enumToolTipEvent.onBoth Then
                myToolOn()
            End If
        End If
        ' Puts the caret in the inner box as the control loads.
        myTextBox.Select()

    End Sub

    ''' <summary>
    ''' Keeps the control and the inner box the same size. Height follows the inner box, for example
    ''' after Multiline changes it, and width is pinned to _textboxWidth, so a width set any other
    ''' way is undone.
    ''' </summary>
    Private Sub myTextBox_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myTextBox.SizeChanged
        Dim newSize As Size

        newSize.Height = myTextBox.Height()
        newSize.Width = _textboxWidth
        Me.Size = newSize
        myTextBox.Size = newSize
    End Sub

    Private Sub myTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myTextBox.TextChanged
        RaiseEvent myTextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Runs the reformatting for the chosen type before re-raising myLostFocus, so subscribers see
    ''' the final text.
    ''' </summary>
    Private Sub mytextbox_lostfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles myTextBox.LostFocus
        ' Hides a tooltip that the focus handler showed on the control.
        toolTip1.Hide(Me)
        Dim stmp As String = myTextBox.Text.Trim
        gTextboxFocused = False
        Select Case _textboxType
            Case enumTextBoxType.AlphaNumberc
                ' stmp already holds the trimmed text, so this test passes only when the text has
                ' lower-case letters. An all-caps entry such as "ABC" is left as typed, while
                ' "abc" becomes "Abc".
                If Not stmp = myTextBox.Text.Trim.ToUpper Then
                    If _textboxFormat = enumTextboxFormat.Formated Then
                        mySetTitleFormat(myTextBox.Text.Trim)
                    End If
                End If
            Case enumTextBoxType.Numerics
                ' Strips earlier formatting so that Val in mySetNumberFormat reads the whole
                ' number; "$1,234.50" left as it is would give Val 0.
                myTextBox.Text = myTextBox.Text.Replace(",", "")
                myTextBox.Text = myTextBox.Text.Replace("$", "")
                myTextBox.Text = myTextBox.Text.Replace("%", "")
                ' Writes the "0.00" or plain form and then assigns myText, whose setter applies
                ' currency, zero trim and percent once. For example, "1234.5" with Formated and
                ' TrimZero becomes "1234.50" and then "1234.5".
                mySetNumberFormat(myText)
                If _Currency Then
                    ' Reads myText, which strips $, commas and % back out, so Val sees a plain
                    ' number.
                    myTextBox.Text = FormatCurrency(Val(myText))
                End If
                ' The myText setter has already trimmed one zero. Only a currency text formatted
                ' again above still needs its zero trimmed.
                If _trimZero And _Currency Then
                    If myTextBox.Text.Trim.EndsWith("0") And myTextBox.Text.Contains(".") Then
                        myTextBox.Text = myTextBox.Text.Substring(0, myTextBox.Text.Trim.Length() - 1)
                    End If
                End If
                If _PercentSign Then
                    ' This check keeps a % already added by the myText setter from being doubled.
                    If Not myTextBox.Text.Contains("%") Then
                        myTextBox.Text = myTextBox.Text & "%"
                    End If
                End If
            Case enumTextBoxType.Alphabates
                If Not stmp = myTextBox.Text.Trim.ToUpper Then
                    If _textboxFormat = enumTextboxFormat.Formated Then
                        mySetTitleFormat(myTextBox.Text.Trim)
                    End If
                End If
        End Select
        gStr = ""
        ' Each value left in the box becomes an auto-complete suggestion later.
        _autoCompleteStringCollection.Add(myTextBox.Text.Trim)
        RaiseEvent myLostFocus(sender, e)

    End Sub

    ''' <summary>
    ''' For the hover modes, re-registers the wrapped message on every hover, so a changed message
    ''' or changed settings show on the next hover.
    ''' </summary>
    Private Sub myTextBox_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles myTextBox.MouseHover
        If _toolTipOnOff = enumToolTipOnOff.On Then
            If _toolTipEvent = enumToolTipEvent.onMouseHover Or _toolTipEvent = enumToolTipEvent.onBoth Then
                toolTip1.OwnerDraw = True
                myToolOn()
            End If
        End If
    End Sub

    ''' <summary>
    ''' For the focus modes, shows the wrapped message as a balloon next to the control for
    ''' _toolTipAutoDelayTime milliseconds.
    ''' </summary>
    Private Sub mytextbox_gotfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles myTextBox.GotFocus
        If _toolTipOnOff = enumToolTipOnOff.On Then
            If _toolTipEvent = enumToolTipEvent.onGotFocus Or _toolTipEvent = enumToolTipEvent.onBoth Then
                toolTip1.IsBalloon = True
                toolTip1.Show(_toolTipTmpMsg, Me, _toolTipAutoDelayTime)
            End If
        End If

        ' The Password format is applied here rather than in its setter, so the mask appears from
        ' the next focus on.
        If _textboxFormat = enumTextboxFormat.Password Then
            myTextBox.PasswordChar = "*"
        Else
            myTextBox.PasswordChar = ""
        End If
        myTextBox.SelectAll()
        RaiseEvent myGotFocus(sender, e)
    End Sub

    Private Sub myTextBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myTextBox.MouseClick

        RaiseEvent myMouseClick(sender, e)
        ' Only the first click after focus selects all the text. gTextboxFocused is cleared again
        ' when focus leaves, so later clicks place the caret normally.
        If Not gTextboxFocused Then
            myTextBox.SelectAll()
            gTextboxFocused = True
        End If
    End Sub


    ''' <summary>
    ''' Subscribers get the key first. If one of them sets Handled, the type filter is skipped and
    ''' the key stays as they left it.
    ''' </summary>
    Private Sub myTextBox_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles myTextBox.KeyPress
        RaiseEvent myKeyPress(sender, e)
        gStr = myTextBox.Text.Trim
        If Not e.Handled Then
            Dim keyValid As Boolean = False
            Select Case _textboxType
                Case enumTextBoxType.AlphaNumberc
                    keyValid = myGetAlphaNumericStatus(e.KeyChar)
                    myTextBox.TextAlign = HorizontalAlignment.Left
                Case enumTextBoxType.Numerics
                    keyValid = myGetNumericStatus(e.KeyChar)
                    myTextBox.TextAlign = HorizontalAlignment.Right
                Case enumTextBoxType.Alphabates
                    keyValid = myGetAlphaStatus(e.KeyChar)
                    myTextBox.TextAlign = HorizontalAlignment.Left
                Case Else
                    keyValid = True
            End Select
            ' A rejected key beeps and is swallowed; control characters such as Backspace pass
            ' every filter.
            If Not keyValid Then
                Beep()
                e.Handled = True
            Else
                e.Handled = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter acts like Tab and moves focus to the next control, unless a myKeyDown subscriber
    ''' marked the key as handled. Leaving the box then runs the lost-focus formatting.
    ''' </summary>
    Private Sub mytextbox_keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles myTextBox.KeyDown
        RaiseEvent myKeyDown(sender, e)
        If Not e.Handled Then
            If e.KeyCode = Keys.Enter Then
                Beep()
                gStr = myTextBox.Text.Trim
                SendKeys.Send("{Tab}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints every tip of toolTip1 once OwnerDraw is on: a diagonal gradient, a border, the title
    ''' in bold centred above a line at y = 40, and the tooltip text below that line.
    ''' </summary>
    Private Sub ToolTip1_Draw(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawToolTipEventArgs) Handles toolTip1.Draw
        Dim tip As String = ToolTipTitle
        Using background As New LinearGradientBrush(e.Bounds, Color.AntiqueWhite, Color.CornflowerBlue, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(background, e.Bounds)
        End Using
        e.DrawBorder()
        Dim textY As Integer = 40
        e.Graphics.DrawLine(Pens.Black, 0, textY, e.Bounds.Width, textY)
        Using tipFont As Font = New Font(e.Font, FontStyle.Bold)
            ' ToolTipTitle is centred in the band above the divider at y = 40, and the tooltip's own
            ' text is drawn below it. For example, a width of 200 with a title width of 120 gives
            ' textX = 40.
            Dim textX As Integer = CInt((e.Bounds.Width - e.Graphics.MeasureString(tip, tipFont).Width) \ 2)
            ' Centres the title vertically within the 40-pixel band; a title 16 pixels high gives
            ' y = 12.
            Dim y As Integer = CInt((textY - e.Graphics.MeasureString(tip, tipFont).Height) \ 2)
            e.Graphics.DrawString(tip, tipFont, Brushes.Black, textX, y)
        End Using
        e.Graphics.DrawString(e.ToolTipText, e.Font, Brushes.Black, 0, textY)
    End Sub

    ''' <summary>
    ''' Wraps _toolTipMessage into CR-separated lines of at least paramMsgLength characters. Each
    ''' line runs on until the next space or period, and the character at the break is skipped. For
    ''' example, "Welcome to the form" at length 4 gives "Welcome", "to the" and "form". The stored
    ''' message itself also loses its CR characters.
    ''' </summary>
    Public Function mySplitMessage(ByVal paramMsgLength As Int16) As String
        Dim sTmp As String = ""
        Dim pos As Int16, len1, tmpLen As Int16
        len1 = paramMsgLength
        tmpLen = paramMsgLength
        Dim myExtraLen As Int16 = 0
        ' Removing CRs first keeps earlier break characters out of the rewrapped text.
        _toolTipMessage = _toolTipMessage.Replace(Chr(13), "")
        For pos = 0 To _toolTipMessage.Trim.Length
            If pos + len1 <= _toolTipMessage.Trim.Length - 1 Then
                myExtraLen = 0
                ' Extends the line until the character after it is a space or a period, or until
                ' the message ends; myExtraLen counts the added characters so that pos can jump
                ' past them.
                Do While (Not _toolTipMessage.Chars(pos + len1).ToString = " ") And Not (_toolTipMessage.Chars(pos + len1).ToString = ".")
                    len1 = len1 + 1
                    If _toolTipMessage.Length <= pos + len1 Then Exit Do
                    myExtraLen = myExtraLen + 1
                Loop
                sTmp = sTmp & _toolTipMessage.Substring(pos, len1) & Chr(13)
            Else
                'takes care of last few characters
                sTmp = sTmp & _toolTipMessage.Substring(pos)
            End If
            len1 = tmpLen
            ' Moves to the break character, and the For step then moves one further, which drops
            ' it. In the example above, pos goes 0, 8, 15.
            pos = pos + len1 + myExtraLen
            myExtraLen = 0
        Next pos
        Return sTmp
    End Function

    '<Summary>
    'Selects Text for paramTextbox
    '</summary>
    Public Sub mySelect()
        ' Public way for a form to put focus in the inner box.
        myTextBox.Select()
    End Sub


    '<summary> 
    ' Checking for alphabetic & numeric & symbol & Punctuation for a textbox.
    '</summary>
    '<param name="paramStr">parameter of the textbox pressed key</param>
    Private Function myGetAlphaNumericStatus(ByVal paramStr As String) As Boolean
        Dim mychk As Boolean = False
        ' Accepts almost any printable character plus control keys. paramStr holds the one pressed
        ' key, and the Char tests read its first character.
        If Char.IsLetter(paramStr) Or Char.IsControl(paramStr) Or Char.IsPunctuation(paramStr, 0) Or _
            Char.IsNumber(paramStr) Or Char.IsSymbol(paramStr) Or paramStr = "." Or Char.IsWhiteSpace(paramStr, 0) Then
            mychk = True
        End If
        Return mychk
    End Function

    '<Summary>
    'Checking for only Numeric value for a textbox.
    '</summary>
    '<param name="paramStr">parameter of the textbox pressed key</param>
    Private Function myGetNumericStatus(ByVal paramStr As String) As Boolean
        Dim mychk As Boolean = False
        ' Digits, control keys and the period pass; signs and commas are rejected, so a minus sign
        ' cannot be typed.
        If Char.IsNumber(paramStr) Or Char.IsControl(paramStr) Or paramStr = "." Then
            mychk = True
        End If

        Return mychk
    End Function

    '<Summary>
    'Checking for only Alpha value for a textbox.
    '</summary>
    '<param name="paramStr">parameter of the textbox pressed key</param>
    Private Function myGetAlphaStatus(ByVal paramStr As String) As Boolean
        Dim mychk As Boolean = False
        ' Same as the alphanumeric test without digits, so "5" is rejected while "." still passes
        ' as punctuation.
        If Char.IsLetter(paramStr) Or Char.IsControl(paramStr) Or Char.IsPunctuation(paramStr, 0) Or Char.IsSymbol(paramStr) Or _
            Char.IsWhiteSpace(paramStr, 0) Then
            mychk = True
        End If

        Return mychk
    End Function

    ''' <summary>
    ''' Reads the number from the inner box with Val. Formated writes two decimals, so "7" becomes
    ''' "7.00"; Normal writes the number back as plain text, so "7.50" becomes "7.5"; Password
    ''' leaves the text as it is. Assigning myText then runs the setter's Numerics formatting.
    ''' </summary>
    Private Sub mySetNumberFormat(ByVal paramStr As String)
        Dim myNum As Double = Val(myTextBox.Text)
        If _textboxFormat = enumTextboxFormat.Formated Then
            myTextBox.Text = Format(myNum, "0.00")
        ElseIf _textboxFormat = enumTextboxFormat.Normal Then
            myTextBox.Text = myNum
        End If
        myText = myTextBox.Text
    End Sub

    ''' <summary>
    ''' Rewrites the text in title case: each word, split at a space, period or hyphen, gets an
    ''' upper-case first letter and a lower-case rest. For example, "jOHN smith-jones" becomes "John
    ''' Smith-Jones".
    ''' </summary>
    Private Sub mySetTitleFormat(ByVal paramStr As String)
        Dim Stmp As String = ""
        Dim Stmp2 As String = ""
        Dim mySeparatorFound As Boolean = False
        Dim i As Integer
        Dim myChr As String

        ' Empty or blank text is left unchanged.
        If paramStr.Trim.Length <= 0 Then
            Exit Sub
        End If
        For i = 0 To paramStr.Trim.Length - 1
            Stmp = Stmp & paramStr.Chars(i)
            myChr = paramStr.Chars(i)
            If paramStr.Chars(i) = " " Or paramStr.Chars(i) = "." Or paramStr.Chars(i) = "-" Then
                mySeparatorFound = True
                If Stmp.Trim.Length > 0 Then
                    Stmp2 = Stmp2 & Stmp.Trim.Substring(0, 1).ToUpper
                    ' Stmp still ends with its separator, so a period or hyphen is kept here,
                    ' while a space is trimmed off and added back below.
                    Stmp2 = Stmp2 & Stmp.Trim.Substring(1, Stmp.Trim.Length - 1).ToLower
                    If myChr = " " Then
                        Stmp2 = Stmp2 & myChr
                    End If
                Else
                    ' A run of spaces leaves Stmp blank, so each extra space is copied through
                    ' unchanged.
                    Stmp2 = Stmp2 & myChr
                End If
                Stmp = ""
            End If
        Next i
        ' Handles the final word: the first branch covers text with no separator at all, and the
        ' second adds the word after the last separator.
        If Stmp.Trim.Length = paramStr.Trim.Length And Not mySeparatorFound Then
            Stmp2 = Stmp2 & Stmp.Trim.Substring(0, 1).ToUpper
            Stmp2 = Stmp2 & Stmp.Trim.Substring(1, Stmp.Trim.Length - 1).ToLower
        ElseIf Not Stmp2.Trim.Length = paramStr.Trim.Length Then
            Stmp2 = Stmp2 & Stmp.Trim.Substring(0, 1).ToUpper
            Stmp2 = Stmp2 & Stmp.Trim.Substring(1, Stmp.Trim.Length - 1).ToLower
        End If
        myTextBox.Text = Stmp2.Trim
    End Sub


    Private Function myMakeConnection(ByVal paramStr As String) As Boolean

    End Function

    ''' <summary>
    ''' Sets toolTip1 up for owner-drawn balloon display and registers the wrapped message on the
    ''' inner box; calling it again re-registers and replaces the earlier text.
    ''' </summary>
    Public Sub myToolOn()
        toolTip1.AutoPopDelay = _toolTipAutoDelayTime  'Time in milliseconds the tooltip to be visible, otherwise disappear after defined time-span [In case of "onGotFocus" activation]
        ' A fixed 100 ms before the tip appears and 500 ms between tips; these replace the values
        ' that AutomaticDelay derived.
        toolTip1.InitialDelay = 100
        toolTip1.ReshowDelay = 500
        toolTip1.OwnerDraw = True
        With toolTip1
            .ForeColor = _toolTipForeColor
            .BackColor = _toolTipBackColor
            .IsBalloon = True
        End With

        toolTip1.ShowAlways = True
        toolTip1.SetToolTip(myTextBox, _toolTipTmpMsg)
    End Sub

#End Region

End Class
