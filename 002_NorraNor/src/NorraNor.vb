' Draws a WinForms Button subclass entirely by hand. The Paint handler repaints the background and
' then calls DrawNorraNor, which builds a rounded GraphicsPath and passes it to the fill, image
' and text helpers before stroking the edges. Each property stores its value in a private field
' and calls Invalidate, so every change leads to a repaint. The mouse and focus handlers set the
' shared flags MouseOver, MyMouseClick and MyGotFocus, which DrawNorraNor reads to choose colors
' and outline; with the borderless image style these handlers also resize the control by two
' pixels. UseAsLine stops the handlers from changing those flags and skips the pressed outline and
' the focus rectangle.
Option Explicit On



Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms




''' <summary>
''' The toolbox icon is looked up as a bitmap resource tied to this type. The designer type and
''' description only affect design time, not how the control paints at run time.
''' </summary>
<ToolboxBitmap(GetType(NorraNor)),
  Designer(GetType(RemoveDefaultProperties)),
  Description("IXVIVIO Button")>
Public Class NorraNor
  Inherits Button


#Region "Enums"
  ''' <summary>
  ''' Selects the branch in FillBackColorWithDifferentFillingStyle. The Normal, LaserBeam,
  ''' KryptonLook and HalfWaterFillLook members end in a LinearGradientBrush, and SunShineLook uses
  ''' a PathGradientBrush. The members from ZigZagLook to the end each fill with a HatchBrush
  ''' pattern and return at once.
  ''' </summary>
  Public Enum ColorEffect
    NormalVertical
    NormalHorizontal
    NormalBackwardDiagonal
    NormalForwardDiagonal
    KryptonLook
    HalfWaterFillLook
    SunShineLook
    LaserBeamVerticalLook
    LaserBeamHorizontalLook
    LaserBeamBackwardDiagonalLook
    LaserBeamForwardDiagonalLook
    ZigZagLook
    TrellisLook
    GridLook
    ConfettiLook
    PlaidLook
    verticalLineLook
    HorizontalLineLook
    BrickLook
    CheckerBoardLook
  End Enum

  ''' <summary>
  ''' Read only by DrawString, which turns each of the nine cells into a starting x and y for the
  ''' text rather than using a StringFormat alignment.
  ''' </summary>
  Public Enum TextPositionOptions
    TopLeft
    TopCenter
    TopRight
    MiddleLeft
    MiddleCenter
    MiddleRight
    BottomLeft
    BottomCenter
    BottomRight
  End Enum

  ''' <summary>
  ''' Used only when ImageLayout is Normal. The other layouts fill the whole rounded path with a
  ''' texture, so a position has no effect on them.
  ''' </summary>
  Public Enum ImagePositionOptions
    TopLeft
    TopCenter
    TopRight
    MiddleLeft
    MiddleCenter
    MiddleRight
    BottomLeft
    BottomCenter
    BottomRight
  End Enum

  ''' <summary>
  ''' AutoFit scales the image to the control size, Stretch pads it up to at least the control size,
  ''' and Tile repeats it at natural size; all three are clipped to the rounded path. Normal draws
  ''' the image once at a point chosen by ImagePosition.
  ''' </summary>
  Public Enum ImageLayoutOptions
    Normal
    AutoFit
    Stretch
    Tile
  End Enum

  ''' <summary>
  ''' The numeric values are explicit, so the default ImageWithBackground is 0 even though it is not
  ''' listed first. When an image is set, values 1 and 2 both skip the background fill. Only value 2
  ''' also skips the edge light and the border, and it makes the mouse handlers resize the control.
  ''' </summary>
  Public Enum ImageStyleOptions
    ImageWithoutBorderAndBackground = 2

    ''' <summary>
    ''' This option is used when you need an image behind a text.
    ''' </summary>
    ImageWithBackground = 0

    ImageWithBorderWithoutBackground = 1
  End Enum

#End Region

  ''' <summary>
  ''' MouseOver follows MouseEnter and MouseLeave, and MyGotFocus follows the focus events.
  ''' MyMouseClick is set in MouseDown and cleared by DrawNorraNor once the pressed outline has been
  ''' drawn, so the pressed look lasts for a single paint.
  ''' </summary>
  Dim MouseOver, MyMouseClick, MyGotFocus As Boolean
  ''' <summary>
  ''' Counter read in DrawNorraNor to let only one paint run the early return for a pressed
  ''' borderless image. It is reset to 0 in MouseUp.
  ''' </summary>
  Dim MyIncrementVariableForTransparentImageStyleOnButtonPressEffectProblem As Integer


  ''' <summary>
  ''' Puts the hover, press and focus flags and the press counter into their resting state, which is
  ''' what DrawNorraNor expects before any mouse or focus event arrives.
  ''' </summary>
  Sub New()
    MouseOver = False
    MyMouseClick = False
    MyGotFocus = False
    MyIncrementVariableForTransparentImageStyleOnButtonPressEffectProblem = 0
  End Sub


  ''' <summary>
  ''' When you need line as button set its parameter as True.
  ''' </summary>
  <Description("Set True if you want to use NorraNor as a line, otherwise set False")>
  Public Property UseAsLine() As Boolean
    Get
      Return MyUseAsLine
    End Get
    Set(ByVal Value As Boolean)
      ' Invalidate queues a repaint so DrawNorraNor reads the new value. Every property setter
      ' below follows the same store-then-invalidate pattern; only Rounded and ImageStyle do more
      ' work before invalidating.
      MyUseAsLine = Value
      Invalidate()
    End Set
  End Property

  '***********************************************************************************************************
  Private MyUseAsLine As Boolean = False

  <Description("Set True if you want to draw focus rectangle of NorraNor, otherwise set False")>
  Public Property FocusRectangle() As Boolean
    Get
      Return MyDrawFocusRectangle
    End Get
    Set(ByVal Value As Boolean)
      MyDrawFocusRectangle = Value
      Invalidate()
    End Set
  End Property
  ''' <summary>
  ''' The dotted focus rectangle needs this flag to be True, UseAsLine to be False and MyGotFocus to
  ''' be True at the same paint.
  ''' </summary>
  Private MyDrawFocusRectangle As Boolean = True

  <Description("Set the BackColor1 of NorraNor")>
  Public Property BackColor1() As Color
    Get
      Return MyUpperBackColor
    End Get
    Set(ByVal Value As Color)
      MyUpperBackColor = Value
      Invalidate()
    End Set
  End Property
  ''' <summary>
  ''' The resting first color. KryptonLook derives its lighter top shades from whatever first color
  ''' is passed in. The ConfettiLook through CheckerBoardLook patterns read this field and
  ''' BackColor2 directly rather than the colors passed in, so those patterns always use the resting
  ''' pair.
  ''' </summary>
  Private MyUpperBackColor As Color = Color.Silver

  <Description("Set the BackColor2 of NorraNor")>
  Public Property BackColor2() As Color
    Get
      Return MyLowerBackColor
    End Get
    Set(ByVal Value As Color)
      MyLowerBackColor = Value
      Invalidate()
    End Set
  End Property
  Private MyLowerBackColor As Color = Color.DarkGray

  <Description("Set the UpperBackColor of NorraNor on MouseOver")>
  Public Property MouseOverUpperBackColor() As Color
    Get
      Return MyMouseOverUpperBackColor
    End Get
    Set(ByVal Value As Color)
      MyMouseOverUpperBackColor = Value
      Invalidate()
    End Set
  End Property
  ''' <summary>
  ''' DrawNorraNor tests MouseOver before MyGotFocus, so the two hover colors win when the control
  ''' is hovered and focused at the same time.
  ''' </summary>
  Private MyMouseOverUpperBackColor As Color = Color.Orange

  <Description("Set the LowerBackColor of NorraNor on MouseOver")>
  Public Property MouseOverLowerBackColor() As Color
    Get
      Return MyMouseOverLowerBackColor
    End Get
    Set(ByVal Value As Color)
      MyMouseOverLowerBackColor = Value
      Invalidate()
    End Set
  End Property
  Private MyMouseOverLowerBackColor As Color = Color.Wheat

  <Description("Set the BackColor1 of NorraNor on pressed state")>
  Public Property PressedStateBackColor1() As Color
    Get
      Return MyPressedStateBackColor1
    End Get
    Set(ByVal Value As Color)
      MyPressedStateBackColor1 = Value
      Invalidate()
    End Set
  End Property
  ''' <summary>
  ''' In spite of the name, DrawNorraNor fills with this pair while the control has focus
  ''' (MyGotFocus) and is not hovered, not just while a mouse button is held down.
  ''' </summary>
  Private MyPressedStateBackColor1 As Color = Color.SkyBlue

  <Description("Set the BackColor2 of NorraNor on pressed state")>
  Public Property PressedStateBackColor2() As Color
    Get
      Return MyPressedStateBackColor2
    End Get
    Set(ByVal Value As Color)
      MyPressedStateBackColor2 = Value
      Invalidate()
    End Set
  End Property
  Private MyPressedStateBackColor2 As Color = Color.PaleTurquoise

  <Description("Set the BackColorFillingStyle of NorraNor")>
  Public Property BackColorFillingStyle() As ColorEffect
    Get
      Return MyColorFillingStyle
    End Get
    Set(ByVal Value As ColorEffect)
      MyColorFillingStyle = Value
      Invalidate()
    End Set
  End Property
  ''' <summary>
  ''' KryptonLook is the default, so a new control gets the lightened two-band gradient unless
  ''' another style is chosen.
  ''' </summary>
  Private MyColorFillingStyle As ColorEffect = ColorEffect.KryptonLook

  <Description("Set the BorderColor of NorraNor")>
  Public Property BorderColor() As Color
    Get
      Return MyBorderColor
    End Get
    Set(ByVal Value As Color)
      MyBorderColor = Value
      Invalidate()
    End Set
  End Property
  ''' <summary>
  ''' Used for the final one-pixel stroke of the rounded path and, during a press, for the inner
  ''' arcs and lines drawn one pixel inside that path.
  ''' </summary>
  Private MyBorderColor As Color = Color.LightSteelBlue

  <Description("Set the text alignment of NorraNor")>
  Public Property TextPosition() As TextPositionOptions
    Get
      Return MyTextPosition
    End Get
    Set(ByVal Value As TextPositionOptions)
      MyTextPosition = Value
      Invalidate()
    End Set
  End Property
  Private MyTextPosition As TextPositionOptions = TextPositionOptions.MiddleCenter

  <Description("Set the TextColor of NorraNor")>
  Public Property TextColor() As Color
    Get
      Return MyTextColor
    End Get
    Set(ByVal Value As Color)
      MyTextColor = Value
      Invalidate()
    End Set
  End Property
  Private MyTextColor As Color = Color.Black

  <Description("Set the image alignment of NorraNor")>
  Public Property ImagePosition() As ImagePositionOptions
    Get
      Return MyImagePosition
    End Get
    Set(ByVal Value As ImagePositionOptions)
      MyImagePosition = Value
      Invalidate()
    End Set
  End Property
  Private MyImagePosition As ImagePositionOptions = ImagePositionOptions.MiddleCenter

  <Description("Set the ImageLayout of NorraNor")>
  Public Property ImageLayout() As ImageLayoutOptions
    Get
      Return MyImageLayout
    End Get
    Set(ByVal Value As ImageLayoutOptions)
      MyImageLayout = Value
      Invalidate()
    End Set
  End Property
  Private MyImageLayout As ImageLayoutOptions = ImageLayoutOptions.Normal

  <Description("Set the ImageStyle of NorraNor")>
  Public Property ImageStyle() As ImageStyleOptions
    Get
      Return MyImageStyle
    End Get
    Set(ByVal Value As ImageStyleOptions)
      MyImageStyle = Value
      ' The borderless style only shrinks the control down to the image and never enlarges it. For
      ' example, a 100x40 control with a 32x32 image becomes 32x32, while a 20x20 control stays
      ' 20x20. With no image set, the size is left alone.
      If MyImageStyle = ImageStyleOptions.ImageWithoutBorderAndBackground And Not Image Is Nothing Then
        If Me.Height > Image.Height Then Me.Height = Image.Height
        If Me.Width > Image.Width Then Me.Width = Image.Width
      End If
      Invalidate()
    End Set
  End Property
  Private MyImageStyle As ImageStyleOptions = ImageStyleOptions.ImageWithBackground

  <Description("Set the Image of NorraNor on MouseOver")>
  Public Property MouseOverImage() As Image
    Get
      Return MyMouseOverImage
    End Get
    Set(ByVal Value As Image)
      MyMouseOverImage = Value
      Invalidate()
    End Set
  End Property
  ''' <summary>
  ''' DrawImage swaps this image in only while MouseOver is True. If it is Nothing, the normal Image
  ''' is kept during hover as well.
  ''' </summary>
  Private MyMouseOverImage As Image

  <Description("Set the corner curves of NorraNor")>
  Public Property Rounded() As Integer
    Get
      Return MyRound
    End Get
    Set(ByVal value As Integer)
      ' Clamps the corner size to 1..200. For example, -5 becomes 1, 0 becomes 1, and 250 becomes
      ' 200. The value goes to DrawNorraNor as the width and height of each rounded corner's arc
      ' box.
      If value <= 0 Then
        value = 1
      ElseIf value > 200 Then
        value = 200
      End If
      MyRound = value
      Invalidate()
    End Set
  End Property
  ''' <summary>
  ''' With the default of 3, the half corner size used for insets is 3 \ 2 = 1.
  ''' </summary>
  Private MyRound As Integer = 3


  '******************************Round or not Roundness of Corners Properties**********************************

  <Description("Set True if you want to draw UpperLeftCorner of NorraNor with round curve, otherwise set False")>
  Public Property DrawUpperLeftCorner() As Boolean
    Get
      Return MyDrawUpperLeftCorner
    End Get
    Set(ByVal Value As Boolean)
      MyDrawUpperLeftCorner = Value
      Invalidate()
    End Set
  End Property
  ''' <summary>
  ''' When a corner flag is False, the path still gets an arc at that corner, but with a fixed 3x3
  ''' box. The corner then looks square while the path keeps its four-arc shape and the
  ''' straight-edge math still holds.
  ''' </summary>
  Private MyDrawUpperLeftCorner As Boolean = True

  <Description("Set True if you want to draw UpperRightCorner of NorraNor with round curve, otherwise set False")>
  Public Property DrawUpperRightCorner() As Boolean
    Get
      Return MyDrawUpperRightCorner
    End Get
    Set(ByVal Value As Boolean)
      MyDrawUpperRightCorner = Value
      Invalidate()
    End Set
  End Property
  Private MyDrawUpperRightCorner As Boolean = True

  <Description("Set True if you want to draw BottomLeftCorner of NorraNor with round curve, otherwise set False")>
  Public Property DrawBottomLeftCorner() As Boolean
    Get
      Return MyDrawBottomLeftCorner
    End Get
    Set(ByVal Value As Boolean)
      MyDrawBottomLeftCorner = Value
      Invalidate()
    End Set
  End Property
  Private MyDrawBottomLeftCorner As Boolean = True

  <Description("Set True if you want to draw BottomRightCorner of NorraNor with round curve, otherwise set False")>
  Public Property DrawBottomRightCorner() As Boolean
    Get
      Return MyDrawBottomRightCorner
    End Get
    Set(ByVal Value As Boolean)
      MyDrawBottomRightCorner = Value
      Invalidate()
    End Set
  End Property
  Private MyDrawBottomRightCorner As Boolean = True


  '***************************************************************************************************

#Region "Control internal event handler"
  ' **********************************************************************************************************************************************
  ' IXVIVIO BUTTON PROGRAMMING STARTS from following internal eevent handler
  ' *********************************************************************************************************************************************
  Private Sub NorraNor_GotFocus(sender As Object, e As EventArgs) Handles MyBase.GotFocus
    ' Every handler here wraps its body in Try/Catch and reports an exception in a message box
    ' instead of letting it propagate. The focus flag is left unchanged in line mode.
    Try
      If MyUseAsLine = False Then MyGotFocus = True
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "IXVIVIO Button")
    End Try
  End Sub
  Private Sub NorraNor_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus
    Try
      If MyUseAsLine = False Then MyGotFocus = False
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "IXVIVIO Button")
    End Try
  End Sub
  Private Sub NorraNor_MouseEnter(sender As System.Object, e As System.EventArgs) Handles MyBase.MouseEnter
    Try
      ' For a borderless image, the control grows by 2 and moves up and left by 1, so it widens by
      ' one pixel on each side. For example, 32x32 at (10,10) becomes 34x34 at (9,9). The hover
      ' colors come from MouseOver on the next paint.
      If MyUseAsLine = False Then
        MouseOver = True
        'Creating effect for ImageStyleOptions.ImageWithoutBorderAndBackground when Mouse Hover:
        If Image IsNot Nothing And MyImageStyle = ImageStyleOptions.ImageWithoutBorderAndBackground Then
          'Increasing the dimension of borders for 2 total pixel to show the effect of highlight:
          Height += 2
          Width += 2
          Top -= 1
          Left -= 1
        End If
      End If
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "IXVIVIO Button")
    End Try
  End Sub

  Private Sub NorraNor_MouseLeave(sender As System.Object, e As System.EventArgs) Handles MyBase.MouseLeave
    Try
      If MyUseAsLine = False Then
        ' Reverses the hover growth exactly, with 2 off the size and 1 back on the position, so a
        ' matched enter and leave returns the control to its starting bounds.
        MouseOver = False
        'Creating effect for ImageStyleOptions.ImageWithoutBorderAndBackground when Mouse Leave:
        If Image IsNot Nothing And MyImageStyle = ImageStyleOptions.ImageWithoutBorderAndBackground Then
          'Decresing the dimension of borders for 2 total pixel to eliminate the effect of highlight:
          Height -= 2
          Width -= 2
          Top += 1
          Left += 1
        End If
        MyMouseClickTopLeftIncrementProblem = 0
      End If
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "IXVIVIO Button")
    End Try
  End Sub

  'Required to stop displacement of image in MouseDown and MouseUp event
  Dim MyMouseClickTopLeftIncrementProblem As Integer = 0
  Dim MyOriginalWidth, MyOriginalHeight As Integer
  Dim MyImage As System.Drawing.Image
  Private Sub NorraNor_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
    Try
      ' MyMouseDown and MyMouseUp toggle each other, so for a borderless image the shrink on press
      ' and the growth on release happen once each per click. For example, a hovered 34x34 at
      ' (9,9) becomes 32x32 at (10,10) while pressed and goes back on release.
      If MyUseAsLine = False Then
        MyMouseClick = True

        'Creating effect for ImageStyleOptions.ImageWithoutBorderAndBackground when the button is clicked:
        If MyMouseDown = True Then
          'Also used to stop MouseClick multiple times
          If Image IsNot Nothing And MyImageStyle = ImageStyleOptions.ImageWithoutBorderAndBackground Then
            ' Taking the two hover pixels back makes the pressed image look pushed in. Setting
            ' MyMouseUp lets the next MouseUp undo this once.
            Height -= 2
            Width -= 2
            Top += 1
            Left += 1
            MyMouseUp = True
          End If
          MyMouseDown = False
        End If
      End If
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "IXVIVIO Button")
    End Try
  End Sub
  ''' <summary>
  ''' Both start True so the first press of a borderless image is honored. After that, each handler
  ''' re-arms the other only inside its image branch.
  ''' </summary>
  Dim MyMouseUp As Boolean = True, MyMouseDown As Boolean = True
  Private Sub NorraNor_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
    Try
      ' Resetting the counter lets the next press of a borderless image again take the early
      ' return in DrawNorraNor. The size restore below is guarded by MyMouseUp, so a second
      ' MouseUp without a press does not grow the control again.
      If MyUseAsLine = False Then
        'INCREMENT VARIABLE TO STOP MULTIPLE DRAWING EFFECT ON MOUSE MOVE AFTER MOUSE UP
        MyIncrementVariableForTransparentImageStyleOnButtonPressEffectProblem = 0

        'Creating effect for ImageStyleOptions.ImageWithoutBorderAndBackground when the button is clicked:
        If MyMouseUp = True Then
          If Image IsNot Nothing And MyImageStyle = ImageStyleOptions.ImageWithoutBorderAndBackground Then
            Height += 2
            Width += 2
            Top -= 1
            Left -= 1
            MyMouseDown = True
          End If
          MyMouseUp = False
        End If
      End If
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "IXVIVIO Button")
    End Try
  End Sub

  '****************************************************************************************************
#End Region

  ''' <summary>
  ''' Runs when the Button raises Paint. The background is repainted first so the custom shape is
  ''' drawn over a fresh background, and then MyRound is passed as the corner size.
  ''' </summary>
  Private Sub NorraNor_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    Try
      OnPaintBackground(e)
      DrawNorraNor(e, MyRound)
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "IXVIVIO Button")
    End Try
  End Sub
  ''' <summary>
  ''' Only adds the message-box catch around the base background painting, which the Paint handler
  ''' calls again before custom drawing.
  ''' </summary>
  Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
    Try
      MyBase.OnPaintBackground(pevent)
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "IXVIVIO Button")
    End Try
  End Sub


#Region "Sub and Function"

  ''' <summary>
  ''' Draw order matters here: background fill, then image, then text, so text sits on top of the
  ''' image. The outline is drawn last over all of them. MyCornerSize is the corner arc's
  ''' bounding-box size; MyHalfCornerSize is half of it, used where straight edges meet the arcs.
  ''' </summary>
  Private Sub DrawNorraNor(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal MyCornerSize As Integer)
    ' The half size uses integer division, so Rounded 3 gives 1 and Rounded 15 gives 7. The
    ' straight edges start and end this far in from the corners.
    e.Graphics.SmoothingMode = SmoothingMode.HighQuality
    Dim MyHalfCornerSize As Integer = MyCornerSize \ 2

    Dim myPath As New GraphicsPath() 'Creating Graphics Path the main path of Drawing

    'System.Drawing.Drawing2D.GraphicsPath.AddArc Method (Single, Single, Single, Single, Single, Single):
    'Adds an elliptical arc to the current figure.
    'Parameters: 'x' Type: System.Single 
    'The x-coordinate of the upper-left corner of the bounding rectangle that defines the ellipse.
    'y Type: System.Single 
    'The y-coordinate of the upper-left corner of the bounding rectangle that defines the ellipse.
    'width Type: System.Single The width of the bounding rectangle that defines the ellipse.
    'height Type: System.Single The height of the bounding rectangle that defines the ellipse.
    'startAngle Type: System.Single The starting angle of the arc, measured in degrees clockwise from the x-axis.
    'sweepAngle Type: System.Single 
    'The angle between startAngle and the ending of the arc, measured in degrees clockwise from startAngle.


    'UpperLeftCorner
    If MyDrawUpperLeftCorner = False Then
      ' The path is inset one pixel from the control edges. AddArc joins each new arc to the end
      ' of the previous one with a straight segment, so adding the four arcs clockwise from the
      ' upper left produces the whole rounded outline.
      myPath.AddArc(1, 1, 3, 3, 180, 90)
    Else
      myPath.AddArc(1, 1, MyCornerSize, MyCornerSize, 180, 90)
    End If

    'UpperRightCorner
    If MyDrawUpperRightCorner = False Then
      myPath.AddArc(Me.Width - 4, 1, 3, 3, 270, 90)
    Else
      ' The arc box is placed so that its right side lands on Width - 1. For example, with Width
      ' 100 and a corner size of 10, the box spans x = 89 to 99. A square corner uses Width - 4
      ' with a 3-pixel box for the same result.
      myPath.AddArc(Me.Width - (1 + MyCornerSize), 1, MyCornerSize, MyCornerSize, 270, 90)
    End If

    'BottomRightCorner
    If MyDrawBottomRightCorner = False Then
      myPath.AddArc(Me.Width - 4, Me.Height - 4, 3, 3, 0, 90)
    Else
      myPath.AddArc(Me.Width - (1 + MyCornerSize), Me.Height - (1 + MyCornerSize), MyCornerSize, MyCornerSize, 0, 90)
    End If

    'BottomLeftCorner
    If MyDrawBottomLeftCorner = False Then
      myPath.AddArc(1, Me.Height - 4, 3, 3, 90, 90)
    Else
      myPath.AddArc(1, Me.Height - (1 + MyCornerSize), MyCornerSize, MyCornerSize, 90, 90)
    End If

    ' CloseFigure adds the left edge from the end of the bottom-left arc back up to the start of
    ' the upper-left arc. The finished path is used for filling, texturing and the final stroke.
    myPath.CloseFigure() 'Will connect the start point to the end point

    'Calling FillBackColorWithDifferentFillingStyle() Function here
    'When ImageStyleOptions.ImageWithoutBorderAndBackground is chosen then the Image in control should visible without any Background Color.
    If Image IsNot Nothing And (MyImageStyle = ImageStyleOptions.ImageWithoutBorderAndBackground Or MyImageStyle = ImageStyleOptions.ImageWithBorderWithoutBackground) Then
    Else
      ' The fill is skipped entirely for an image in style 1 or 2. Otherwise, the color pair is
      ' chosen with hover first, then focus, then the resting colors, so a control that is both
      ' hovered and focused uses the MouseOver colors.
      If MouseOver = True Then
        FillBackColorWithDifferentFillingStyle(e, myPath, MouseOverUpperBackColor, MouseOverLowerBackColor)
      ElseIf MyGotFocus = True Then
        FillBackColorWithDifferentFillingStyle(e, myPath, PressedStateBackColor1, PressedStateBackColor2)
      Else
        FillBackColorWithDifferentFillingStyle(e, myPath, BackColor1, BackColor2)
      End If
    End If

    'Calling DrawImage() function here
    'DrawImage() function should not be called inside NorraNors OnPaint event itself Why because if it will then in run time Image not gets dispose after Setting Image=Nothing.
    If Not Image Is Nothing Then DrawImage(e, MyHalfCornerSize, myPath)

    'Now Calling DrawString() function
    DrawString(e, MyCornerSize, MyHalfCornerSize)

    'Drawing Borders
    If MyUseAsLine = False Then
      ' The pressed look is drawn only on the first paint after MouseDown. MyMouseClick is then
      ' cleared and the method returns early, which skips the edge light, the focus rectangle, the
      ' final border and the disabled border for that paint.
      If MyMouseClick = True Then
        If MyImageStyle = ImageStyleOptions.ImageWithoutBorderAndBackground And Image IsNot Nothing Then
          ' For a borderless image, the first pressed paint returns right after the image and text
          ' are drawn and moves the counter to 1. The next pressed paint falls through to the
          ' check below, which clears MyMouseClick. The counter goes back to 0 on MouseUp.
          If MyIncrementVariableForTransparentImageStyleOnButtonPressEffectProblem = 0 Then
            'When The ImageWithoutBorderAndBackground option is selected then as the button is clicked the OnPaint Event of NorraNor gets called on and on for different movement of mouse on control which results to disappear the image
            'and only single time the image appears, so to stop this effect the following if codition is inserted:
            myPath.Dispose() 'First call the dispose method of graphic path then return:
            MyIncrementVariableForTransparentImageStyleOnButtonPressEffectProblem += 1
            Return
          End If
        End If
        ' This is the second pressed paint of a borderless image. It clears the press flag without
        ' drawing an outline, so later paints show the plain image again.
        If ImageStyle = ImageStyleOptions.ImageWithoutBorderAndBackground And Image IsNot Nothing Then
          MyMouseClick = False
          myPath.Dispose()
          Return
        End If

        '**************************************************************************************************
        If MyDrawUpperLeftCorner = False Then
          ' The pressed outline is drawn at offset 2, one pixel inside the path at offset 1, in
          ' BorderColor. Together with the white stroke of the path that follows, it gives a
          ' doubled inner edge.
          e.Graphics.DrawArc(New Pen(MyBorderColor, 1.0F), 2, 2, 3, 3, 180, 90)
        Else
          e.Graphics.DrawArc(New Pen(MyBorderColor, 1.0F), 2, 2, MyCornerSize, MyCornerSize, 180, 90)
        End If

        If MyDrawUpperRightCorner = False Then
          e.Graphics.DrawArc(New Pen(MyBorderColor, 1.0F), Me.Width - 5, 2, 3, 3, 270, 90)
        Else
          e.Graphics.DrawArc(New Pen(MyBorderColor, 1.0F), Me.Width - (2 + MyCornerSize), 2, MyCornerSize, MyCornerSize, 270, 90)
        End If

        If MyDrawBottomRightCorner = False Then
          e.Graphics.DrawArc(New Pen(MyBorderColor, 1.0F), Me.Width - 5, Me.Height - 5, 3, 3, 0, 90)
        Else
          e.Graphics.DrawArc(New Pen(MyBorderColor, 1.0F), Me.Width - (2 + MyCornerSize), Me.Height - (2 + MyCornerSize), MyCornerSize, MyCornerSize, 0, 90)
        End If

        If MyDrawBottomLeftCorner = False Then
          e.Graphics.DrawArc(New Pen(MyBorderColor, 1.0F), 2, Me.Height - 5, 3, 3, 90, 90)
        Else
          e.Graphics.DrawArc(New Pen(MyBorderColor, 1.0F), 2, Me.Height - (2 + MyCornerSize), MyCornerSize, MyCornerSize, 90, 90)
        End If

        '*********************************************************************************************************************************************
        'CHECKING ANY COMBINATION OF ROUND CORNER CURVES AND STRAIGHT LINES AND APPLY SILVER LIGHT ALONG THE LINES

        If MyDrawUpperLeftCorner = False And MyDrawUpperRightCorner = False Then
          ' Each straight edge runs between the ends of its two neighboring arcs. A square corner
          ' ends at 2 + 1, and a rounded one at 2 + half the corner size. For example, with Width
          ' 100, a corner size of 10 and both top corners rounded, the top line goes from x = 95
          ' to x = 7 at y = 2.
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - (2 + 1), 2, 2 + 1, 2)
        ElseIf MyDrawUpperLeftCorner = False And MyDrawUpperRightCorner = True Then
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - (2 + MyHalfCornerSize), 2, 2 + 1, 2)
        ElseIf MyDrawUpperLeftCorner = True And MyDrawUpperRightCorner = False Then
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - (2 + 1), 2, 2 + MyHalfCornerSize, 2)
        Else
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - (2 + MyHalfCornerSize), 2, 2 + MyHalfCornerSize, 2)
        End If

        If MyDrawUpperRightCorner = False And MyDrawBottomRightCorner = False Then
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - 2, (2 + 1), Me.Width - 2, Me.Height - (1 + 1))
        ElseIf MyDrawUpperRightCorner = False And MyDrawBottomRightCorner = True Then
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - 2, (2 + 1), Me.Width - 2, Me.Height - (1 + MyHalfCornerSize))
        ElseIf MyDrawUpperRightCorner = True And MyDrawBottomRightCorner = False Then
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - 2, (2 + MyHalfCornerSize), Me.Width - 2, Me.Height - (1 + 1))
        Else
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - 2, (2 + MyHalfCornerSize), Me.Width - 2, Me.Height - (1 + MyHalfCornerSize))
        End If

        If MyDrawBottomRightCorner = False And MyDrawBottomLeftCorner = False Then
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - (1 + 1), Me.Height - 2, 2 + 1, Me.Height - 2)
        ElseIf MyDrawBottomRightCorner = False And MyDrawBottomLeftCorner = True Then
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - (1 + 1), Me.Height - 2, 2 + MyHalfCornerSize, Me.Height - 2)
        ElseIf MyDrawBottomRightCorner = True And MyDrawBottomLeftCorner = False Then
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - (1 + MyHalfCornerSize), Me.Height - 2, 2 + 1, Me.Height - 2)
        Else
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), Me.Width - (1 + MyHalfCornerSize), Me.Height - 2, 2 + MyHalfCornerSize, Me.Height - 2)
        End If

        If MyDrawBottomLeftCorner = False And MyDrawUpperLeftCorner = False Then
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), 2, (2 + 1), 2, Me.Height - (2 + 1))
        ElseIf MyDrawBottomLeftCorner = False And MyDrawUpperLeftCorner = True Then
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), 2, (2 + MyHalfCornerSize), 2, Me.Height - (2 + 1))
        ElseIf MyDrawBottomLeftCorner = True And MyDrawUpperLeftCorner = False Then
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), 2, (2 + 1), 2, Me.Height - (2 + MyHalfCornerSize))
        Else
          e.Graphics.DrawLine(New Pen(MyBorderColor, 1.0F), 2, (2 + MyHalfCornerSize), 2, Me.Height - (2 + MyHalfCornerSize))
        End If
        '----------------------------------------------------------------------------------------------------------------------

        'Creating effect when the button is clicked and getting ready to mouse up:
        e.Graphics.DrawPath(Pens.White, myPath)

        'When you click a mouse on MyROundButton then it creates a lot OnPaintBackground Events, to stop this thing we create following Boolean variable which we can also smarty use to stop call of on paint events of other NorraNor control which we are not mouse clicking just Brilliant
        MyMouseClick = False

        myPath.Dispose() 'Now first call the dispose method of graphic path then return:
        Return
      End If
    End If

    'EdgeLight Effect

    If MyImageStyle = ImageStyleOptions.ImageWithoutBorderAndBackground And Not Image Is Nothing Then
    Else

      ' The white edge light uses the same inset geometry as the pressed outline, with 1.6-pixel
      ' arcs and 1-pixel lines. It is drawn on every normal paint unless the style is a borderless
      ' image.
      If MyDrawUpperLeftCorner = False Then
        e.Graphics.DrawArc(New Pen(Color.White, 1.6F), 2, 2, 3, 3, 180, 90)
      Else
        e.Graphics.DrawArc(New Pen(Color.White, 1.6F), 2, 2, MyCornerSize, MyCornerSize, 180, 90)
      End If

      If MyDrawUpperRightCorner = False Then
        e.Graphics.DrawArc(New Pen(Color.White, 1.6F), Me.Width - 5, 2, 3, 3, 270, 90)
      Else
        e.Graphics.DrawArc(New Pen(Color.White, 1.6F), Me.Width - (2 + MyCornerSize), 2, MyCornerSize, MyCornerSize, 270, 90)
      End If

      If MyDrawBottomRightCorner = False Then
        e.Graphics.DrawArc(New Pen(Color.White, 1.6F), Me.Width - 5, Me.Height - 5, 3, 3, 0, 90)
      Else
        e.Graphics.DrawArc(New Pen(Color.White, 1.6F), Me.Width - (2 + MyCornerSize), Me.Height - (2 + MyCornerSize), MyCornerSize, MyCornerSize, 0, 90)
      End If

      If MyDrawBottomLeftCorner = False Then
        e.Graphics.DrawArc(New Pen(Color.White, 1.6F), 2, Me.Height - 5, 3, 3, 90, 90)
      Else
        e.Graphics.DrawArc(New Pen(Color.White, 1.6F), 2, Me.Height - (2 + MyCornerSize), MyCornerSize, MyCornerSize, 90, 90)
      End If


      '*********************************************************************************************************************************************
      'CHECKING ANY COMBINATION OF ROUND CORNER CURVES AND STRAIGHT LINES AND APPLY SILVER LIGHT ALONG THE LINES

      If MyDrawUpperLeftCorner = False And MyDrawUpperRightCorner = False Then
        ' The same four-way choice of corner flags as in the pressed outline picks the end points
        ' of each edge, so the white lines meet the white arcs whichever corners are rounded.
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - (2 + 1), 2, 2 + 1, 2)
      ElseIf MyDrawUpperLeftCorner = False And MyDrawUpperRightCorner = True Then
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - (2 + MyHalfCornerSize), 2, 2 + 1, 2)
      ElseIf MyDrawUpperLeftCorner = True And MyDrawUpperRightCorner = False Then
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - (2 + 1), 2, 2 + MyHalfCornerSize, 2)
      Else
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - (2 + MyHalfCornerSize), 2, 2 + MyHalfCornerSize, 2)
      End If

      If MyDrawUpperRightCorner = False And MyDrawBottomRightCorner = False Then
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - 2, (2 + 1), Me.Width - 2, Me.Height - (1 + 1))
      ElseIf MyDrawUpperRightCorner = False And MyDrawBottomRightCorner = True Then
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - 2, (2 + 1), Me.Width - 2, Me.Height - (1 + MyHalfCornerSize))
      ElseIf MyDrawUpperRightCorner = True And MyDrawBottomRightCorner = False Then
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - 2, (2 + MyHalfCornerSize), Me.Width - 2, Me.Height - (1 + 1))
      Else
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - 2, (2 + MyHalfCornerSize), Me.Width - 2, Me.Height - (1 + MyHalfCornerSize))
      End If

      If MyDrawBottomRightCorner = False And MyDrawBottomLeftCorner = False Then
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - (1 + 1), Me.Height - 2, 2 + 1, Me.Height - 2)
      ElseIf MyDrawBottomRightCorner = False And MyDrawBottomLeftCorner = True Then
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - (1 + 1), Me.Height - 2, 2 + MyHalfCornerSize, Me.Height - 2)
      ElseIf MyDrawBottomRightCorner = True And MyDrawBottomLeftCorner = False Then
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - (1 + MyHalfCornerSize), Me.Height - 2, 2 + 1, Me.Height - 2)
      Else
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), Me.Width - (1 + MyHalfCornerSize), Me.Height - 2, 2 + MyHalfCornerSize, Me.Height - 2)
      End If

      If MyDrawBottomLeftCorner = False And MyDrawUpperLeftCorner = False Then
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), 2, (2 + 1), 2, Me.Height - (2 + 1))
      ElseIf MyDrawBottomLeftCorner = False And MyDrawUpperLeftCorner = True Then
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), 2, (2 + MyHalfCornerSize), 2, Me.Height - (2 + 1))
      ElseIf MyDrawBottomLeftCorner = True And MyDrawUpperLeftCorner = False Then
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), 2, (2 + 1), 2, Me.Height - (2 + MyHalfCornerSize))
      Else
        e.Graphics.DrawLine(New Pen(Color.White, 1.0F), 2, (2 + MyHalfCornerSize), 2, Me.Height - (2 + MyHalfCornerSize))
      End If
    End If
    '----------------------------------------------------------------------------------------------------------------------

    If MyUseAsLine = False Then
      If MyGotFocus = True Then
        If FocusRectangle = True Then
          ' Smoothing is turned off here so the dotted pen falls on whole pixels and does not blur
          ' at small sizes. It is turned back on right after the rectangle is drawn.
          e.Graphics.SmoothingMode = SmoothingMode.Default 'To stoop drawing of footprint in small view

          Dim focusPen As Pen
          focusPen = New Pen(Color.Black)
          focusPen.DashStyle = DashStyle.Dot
          ' The inset grows with the corners. For example, with Rounded 20 the half size is 10,
          ' the inset is 7 + 2 = 9, and a 100x40 control gets a rectangle at (9,9) of size 82x22.
          Dim focusInset As Integer = MyHalfCornerSize \ 4
          e.Graphics.DrawRectangle(focusPen, 7 + focusInset, 7 + focusInset, Width - (7 + focusInset + (7 + focusInset)), Height - (7 + focusInset + (7 + focusInset)))
          focusPen.Dispose()
        End If
      End If
    End If
    ' High-quality smoothing is restored so the final stroke of the path matches the antialiased
    ' fill.
    e.Graphics.SmoothingMode = SmoothingMode.HighQuality

    ' The final BorderColor stroke is skipped only for a borderless image. A disabled control then
    ' gets a light grey stroke drawn over the same path.
    If Image IsNot Nothing And MyImageStyle = ImageStyleOptions.ImageWithoutBorderAndBackground Then
    Else
      e.Graphics.DrawPath(New Pen(MyBorderColor), myPath)
    End If

    '*******************************************Draw ButtonNotEnabled Border****************************************************
    If Enabled = False Then e.Graphics.DrawPath(New Pen(Color.FromArgb(212, 212, 212)), myPath)
    '*************************************************************************************************************************

    myPath.Dispose() 'Now first call the dispose method of graphic path then return:
  End Sub

  ''' <summary>
  ''' Picks the hover image when one applies and makes a grey copy when the control is disabled,
  ''' then lays the image out in one of four ways. AutoFit, Stretch and Tile fill the rounded path
  ''' with a TextureBrush, so the image is clipped to the shape. Normal draws the image once,
  ''' unclipped, at a computed point.
  ''' </summary>
  Private Sub DrawImage(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal MyHalfCornerSize As Integer,
                        ByVal MyPath As System.Drawing.Drawing2D.GraphicsPath)
    e.Graphics.SmoothingMode = SmoothingMode.HighQuality
    MyImage = Image
    If MouseOver = True Then
      If MyMouseOverImage IsNot Nothing Then MyImage = MyMouseOverImage
    End If
    ' Builds a new greyed bitmap on every paint while disabled, disposed at the end of this sub.
    ' A set MouseOverImage is greyed the same way.
    If Enabled = False Then MyImage = GetDisabledImage(MyImage)
    ' A borderless image always uses AutoFit. This writes the field itself, so the ImageLayout
    ' property reads AutoFit from then on, even if the style is changed later.
    If MyImageStyle = ImageStyleOptions.ImageWithoutBorderAndBackground And MyImage IsNot Nothing Then MyImageLayout = ImageLayoutOptions.AutoFit
    '************************************************************************************************************************
    If MyImageLayout = ImageLayoutOptions.AutoFit Then
      'AutoFit means Stretched image according to size of control.
      Dim Myheight As Integer = Me.Height
      Dim MyWidth As Integer = Me.Width
      ' The image is scaled into a buffer the size of the control, starting at (1,1) to line up
      ' with the path's one-pixel inset. A zero width or height makes the Bitmap constructor
      ' throw, and the Paint handler's catch reports that in a message box.
      Dim Buffer As Bitmap = New Bitmap(MyWidth, Myheight)   'Set value to Width and Height of you NorraNor
      Dim DrawObj As Graphics = Graphics.FromImage(Buffer)
      DrawObj.DrawImage(MyImage, 1, 1, Buffer.Width, Buffer.Height)
      Dim myBrush As TextureBrush = New TextureBrush(Buffer)
      e.Graphics.FillPath(myBrush, MyPath)
      Buffer.Dispose()
      myBrush.Dispose()
      DrawObj.Dispose()
      '****************************************************************************************************************************************
    ElseIf MyImageLayout = ImageLayoutOptions.Stretch Then
      'Stretch means image should cover the control (all mat area).
      Dim Myheight As Integer
      Dim MyWidth As Integer
      ' Each side of the buffer takes the larger of the image size and the control size. For
      ' example, a 50x20 image on a 100x40 control gives 100x40, and a 200x20 image gives 200x40.
      ' Because the brush starts at the origin, only the top-left part the size of the control
      ' shows through the path.
      If MyImage.Height <= Me.Height And MyImage.Width >= Me.Width Then
        Myheight = Me.Height
        MyWidth = MyImage.Width
      ElseIf MyImage.Height >= Me.Height And MyImage.Width <= Me.Width Then
        Myheight = MyImage.Height
        MyWidth = Me.Width
      ElseIf MyImage.Height <= Me.Height And MyImage.Width <= Me.Width Then
        Myheight = Me.Height
        MyWidth = Me.Width
      ElseIf MyImage.Height >= Me.Height And MyImage.Width >= Me.Width Then
        Myheight = MyImage.Height
        MyWidth = MyImage.Width
      ElseIf MyImage.Height = Me.Height And MyImage.Width = Me.Width Then
        Myheight = Me.Height
        MyWidth = Me.Width
      End If
      Dim Buffer As Bitmap = New Bitmap(MyWidth, Myheight)
      Dim DrawObj As Graphics = Graphics.FromImage(Buffer)
      DrawObj.DrawImage(MyImage, 1, 1, Buffer.Width, Buffer.Height)
      Dim myBrush As TextureBrush = New TextureBrush(Buffer) 'Set value to Width and Height of you NorraNor
      e.Graphics.FillPath(myBrush, MyPath)
      Buffer.Dispose()
      myBrush.Dispose()
      DrawObj.Dispose()
      '****************************************************************************************************************************************
    ElseIf MyImageLayout = ImageLayoutOptions.Tile Then
      ' The brush keeps the image at its natural size and repeats it from the control's origin in
      ' both directions, with no scaling.
      Dim myBrush As New TextureBrush(MyImage, WrapMode.Tile)
      e.Graphics.FillPath(myBrush, MyPath)
      myBrush.Dispose()
      '****************************************************************************************************************************************
    ElseIf MyImageLayout = ImageLayoutOptions.Normal Then
      'Normal (BMP layout)
      Dim myBmpSize As SizeF = MyImage.Size 'Get the size of the image
      Dim newImagePosition_x As Single
      Dim newImagePosition_y As Single
      ' Left positions sit at half the corner size + 3, right positions keep 2 pixels of space
      ' after the image, and center positions are centered. TopLeft, TopCenter, MiddleLeft and
      ' MiddleCenter shift the image 4 pixels down. For example, with Width 100, a 32-wide image
      ' and Rounded 10, x is 8, 34 or 61.
      If MyImagePosition = ImagePositionOptions.TopLeft Then
        newImagePosition_x = MyHalfCornerSize + 3
        newImagePosition_y = 3
      ElseIf MyImagePosition = ImagePositionOptions.TopCenter Then
        newImagePosition_x = (Width - myBmpSize.Width) / 2
        newImagePosition_y = 3
      ElseIf MyImagePosition = ImagePositionOptions.TopRight Then
        newImagePosition_x = (Width - MyHalfCornerSize) - myBmpSize.Width - 2
        newImagePosition_y = 3
      ElseIf MyImagePosition = ImagePositionOptions.MiddleLeft Then
        newImagePosition_x = MyHalfCornerSize + 3
        newImagePosition_y = (Height - myBmpSize.Height) / 2 + 4
      ElseIf MyImagePosition = ImagePositionOptions.MiddleCenter Then
        newImagePosition_x = (Width - myBmpSize.Width) / 2
        newImagePosition_y = (Height - myBmpSize.Height) / 2 + 4
      ElseIf MyImagePosition = ImagePositionOptions.MiddleRight Then
        newImagePosition_x = (Width - MyHalfCornerSize) - myBmpSize.Width - 2
        newImagePosition_y = (Height - myBmpSize.Height) / 2
      ElseIf MyImagePosition = ImagePositionOptions.BottomLeft Then
        newImagePosition_x = MyHalfCornerSize + 3
        newImagePosition_y = Height - myBmpSize.Height - 2
      ElseIf MyImagePosition = ImagePositionOptions.BottomCenter Then
        newImagePosition_x = (Width - myBmpSize.Width) / 2
        newImagePosition_y = Height - myBmpSize.Height - 2
      ElseIf MyImagePosition = ImagePositionOptions.BottomRight Then
        newImagePosition_x = (Width - MyHalfCornerSize) - myBmpSize.Width - 2
        newImagePosition_y = Height - myBmpSize.Height - 2
      End If
      ' Clamping keeps the image starting inside the control when it is larger than the control.
      ' For example, a 150-wide centered image on a 100-wide control would start at -25 and
      ' instead starts at 1.
      If newImagePosition_x <= 1 Then newImagePosition_x = 1
      If newImagePosition_y <= 1 Then newImagePosition_y = 1
      e.Graphics.DrawImage(MyImage, New Point(CInt(newImagePosition_x), CInt(newImagePosition_y)))
    End If
    ' When disabled, MyImage holds the grey bitmap that GetDisabledImage just built, so only that
    ' temporary copy is released. The caller's Image and MouseOverImage are not affected.
    If Enabled = False Then MyImage.Dispose()
  End Sub

  ''' <summary>
  ''' Measures the text, picks a start point from TextPosition, adjusts for a mnemonic "&amp;" and
  ''' for AutoEllipsis, and then draws the text at a single point with DrawString.
  ''' </summary>
  Private Sub DrawString(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal MyCornerSize As Integer, ByVal MyHalfCornerSize As Integer)
    e.Graphics.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
    e.Graphics.SmoothingMode = SmoothingMode.HighQuality
    ' The measurement uses the full Text, including any "&". Every position below, and the check
    ' for whether the text is too wide, starts from this size.
    Dim textBounds As SizeF = e.Graphics.MeasureString(Text, Font)

    ' Pushes right-aligned text back toward the edge. For example, with Rounded 10 the half size
    ' is 5 and the shift is 2, so the text ends 3 pixels from the right edge.
    Dim MyRightShift As Integer = MyCornerSize \ 5

    Dim mnemonicSize As SizeF = e.Graphics.MeasureString("&", Font)
    ' The "&" is counted in the measurement but hidden when drawn with the hotkey prefix, so the
    ' text shifts right to make up for it. For example, if "&" measures 12 pixels, MoveText is 12
    ' \ 2 + 3 = 9. Centered text then moves 4 pixels and right-aligned text moves 9.
    Dim MoveText
    If UseMnemonic Then
      If Text.Contains("&") Then
        MoveText = CLng(mnemonicSize.Width) \ 2 + 3  'half the size of the "&" in width, plus slight offset (3-pixel)
      Else
        MoveText = 0
      End If
    Else
      MoveText = 0
    End If

    'TopLeft
    Dim textPosition_x As Single
    Dim textPosition_y As Single
    ' Left positions start at half the corner size (plus 1 at the bottom). Top positions use y =
    ' 1, middle positions are centered vertically, and bottom positions end 1 pixel above the
    ' edge. For example, with Height 30 and text 15 tall, middle gives 7.5 and bottom gives 14.
    If MyTextPosition = TextPositionOptions.TopLeft Then
      textPosition_x = MyHalfCornerSize
      textPosition_y = 1
    End If

    'TopCenter
    If MyTextPosition = TextPositionOptions.TopCenter Then
      textPosition_x = (Width - textBounds.Width) / 2 + MoveText \ 2
      textPosition_y = 1
    End If

    'TopRight
    If MyTextPosition = TextPositionOptions.TopRight Then
      ' For right alignment, the text's right end is placed at Width - half corner + the right
      ' shift, and then MoveText is added when a hidden "&" is present.
      textPosition_x = (Me.Width - MyHalfCornerSize - textBounds.Width + MyRightShift) + MoveText
      textPosition_y = 1
    End If

    'MiddleLeft
    If MyTextPosition = TextPositionOptions.MiddleLeft Then
      textPosition_x = MyHalfCornerSize
      textPosition_y = (Height - textBounds.Height) / 2
    End If

    'MiddleCenter
    If MyTextPosition = TextPositionOptions.MiddleCenter Then
      textPosition_x = (Width - textBounds.Width) / 2 + MoveText \ 2
      textPosition_y = (Height - textBounds.Height) / 2
    End If

    'MiddleRight
    If MyTextPosition = TextPositionOptions.MiddleRight Then
      textPosition_x = (Me.Width - MyHalfCornerSize - textBounds.Width + MyRightShift) + MoveText
      textPosition_y = (Height - textBounds.Height) / 2
    End If

    'BottomLeft
    If MyTextPosition = TextPositionOptions.BottomLeft Then
      textPosition_x = MyHalfCornerSize + 1
      textPosition_y = Height - textBounds.Height - 1
    End If

    'BottomCenter
    If MyTextPosition = TextPositionOptions.BottomCenter Then
      textPosition_x = (Width - textBounds.Width) / 2 + MoveText \ 2
      textPosition_y = Height - textBounds.Height - 1
    End If

    'BottomRight
    If MyTextPosition = TextPositionOptions.BottomRight Then
      textPosition_x = (Me.Width - MyHalfCornerSize - textBounds.Width + MyRightShift) + MoveText
      textPosition_y = Height - textBounds.Height - 1
    End If

    ' Text that is wider or taller than the control would get a negative start point. For example,
    ' 150-wide centered text on a 100-wide control would start at -25; it is moved to 1 so the
    ' text starts inside the control.
    If textPosition_x <= 0 Then textPosition_x = 1
    If textPosition_y <= 0 Then textPosition_y = 1

    Dim myStringFormat As StringFormat = New StringFormat
    ' Show hides the "&" and underlines the character after it. This format is passed only when
    ' UseMnemonic is on; otherwise the "&" is drawn as a normal character.
    myStringFormat.HotkeyPrefix = HotkeyPrefix.Show


    Dim textToDraw As String = Text
    ' When the full text is wider than Width - 2, the loop tries longer prefixes plus "..." and
    ' stops at the first one that does not fit, keeping the previous one. If even the first
    ' character plus "..." does not fit, the full text is restored. The start point was already
    ' computed from the full width.
    If AutoEllipsis = True Then
      If textBounds.Width > Width - 2 Then
        Dim pos As Long

        For pos = 1 To Text.Length
          Dim smaller As String = textToDraw
          textToDraw = Text.Substring(0, CInt(pos)) + "..."
          textBounds = e.Graphics.MeasureString(textToDraw, Font)
          If textBounds.Width > Width - 2 Then
            textToDraw = smaller
            Exit For
          End If
        Next
      End If
    End If
    ' A disabled control draws its text in Silver whatever TextColor is set to. The brush made
    ' from TextColor is still created and disposed either way.
    Dim textBrush As New SolidBrush(MyTextColor)
    If Enabled = False Then
      If UseMnemonic Then
        e.Graphics.DrawString(textToDraw, Font, Brushes.Silver, New System.Drawing.Point(CInt(textPosition_x), CInt(textPosition_y)), myStringFormat)
      Else
        e.Graphics.DrawString(textToDraw, Font, Brushes.Silver, New System.Drawing.Point(CInt(textPosition_x), CInt(textPosition_y)))
      End If
    Else
      If UseMnemonic Then
        e.Graphics.DrawString(textToDraw, Font, textBrush, New System.Drawing.Point(CInt(textPosition_x), CInt(textPosition_y)), myStringFormat)
      Else
        e.Graphics.DrawString(textToDraw, Font, textBrush, New System.Drawing.Point(CInt(textPosition_x), CInt(textPosition_y)))
      End If
    End If
    textBrush.Dispose()
    myStringFormat.Dispose()
  End Sub

  Private Sub FillBackColorWithDifferentFillingStyle(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal MyPath As System.Drawing.Drawing2D.GraphicsPath, ByVal MyBackColor1 As Color, ByVal MyBackColor2 As Color)
    e.Graphics.SmoothingMode = SmoothingMode.HighQuality
    ' A disabled control replaces both colors with the same light grey, so every style becomes a
    ' flat grey fill or a grey-on-grey pattern.
    If Enabled = False Then
      MyBackColor1 = Color.FromArgb(235, 235, 235)
      MyBackColor2 = Color.FromArgb(235, 235, 235)
    End If
    Dim MyAllowHeight As Integer = Height
    Dim MyAllowWidth As Integer = Width
    ' A size of at least 1 is kept because LinearGradientBrush throws on an empty rectangle, which
    ' could happen while a layout shrinks the control to zero.
    If Height <= 0 Then MyAllowHeight = 1
    If Width <= 0 Then MyAllowWidth = 1
    Dim rec As System.Drawing.Rectangle = New System.Drawing.Rectangle(0, 0, MyAllowWidth, MyAllowHeight)
    ' This starting brush, at an angle of 180, is used only for a value outside the listed
    ' ColorEffect members. Each gradient branch below assigns its own brush.
    Dim myLinColor As New LinearGradientBrush(rec, MyBackColor1, MyBackColor2, 180)

    ' The four Normal styles are plain two-color gradients from BackColor1 to BackColor2: top to
    ' bottom, left to right, or corner to corner.
    If MyColorFillingStyle = ColorEffect.NormalVertical Then
      myLinColor = New LinearGradientBrush(rec, MyBackColor1, MyBackColor2, LinearGradientMode.Vertical)
      'Vertical
      ' ********************************************************************************************************************
    ElseIf MyColorFillingStyle = ColorEffect.NormalHorizontal Then
      myLinColor = New LinearGradientBrush(rec, MyBackColor1, MyBackColor2, LinearGradientMode.Horizontal)
      'Horizontal
      ' ****************************************************************************************************************
    ElseIf MyColorFillingStyle = ColorEffect.NormalForwardDiagonal Then
      myLinColor = New LinearGradientBrush(rec, MyBackColor1, MyBackColor2, LinearGradientMode.ForwardDiagonal)
      'Diagonal
    ElseIf MyColorFillingStyle = ColorEffect.NormalBackwardDiagonal Then
      myLinColor = New LinearGradientBrush(rec, MyBackColor1, MyBackColor2, LinearGradientMode.BackwardDiagonal)
      'Diagonal
      ' ****************************************************************************************************************
      ' ****************************************************************************************************************
    ElseIf MyColorFillingStyle = ColorEffect.KryptonLook Then
      'For Kryptonlook
      If MyBackColor1 = Color.Transparent And MyBackColor2 = Color.Transparent Then
        ' When both colors are Transparent, the HSL lightening is skipped and a plain transparent
        ' vertical gradient is used.
        myLinColor = New LinearGradientBrush(rec, MyBackColor1, MyBackColor2, LinearGradientMode.Vertical)
      Else
        Dim myLightestLuminosity As Double
        ' The two halves add up to brightness + 0.9, which is capped at 0.95 only when it exceeds
        ' 1. For example, brightness 0.5 gives 1.4, capped to 0.95, while brightness 0.05 gives
        ' exactly 0.95 without the cap, and brightness 0 gives 0.9.
        myLightestLuminosity = (MyBackColor1.GetBrightness + 0.9) / 2 + (MyBackColor1.GetBrightness + 0.9) / 2
        If myLightestLuminosity > 1 Then
          myLightestLuminosity = 0.95
        End If

        Dim myLighterLuminosity As Double
        ' The lighter shade lies halfway between the color's brightness and white. For example,
        ' brightness 0.5 gives 0.75. A fully white BackColor1 sets both shades to 1.
        myLighterLuminosity = (MyBackColor1.GetBrightness + 1) / 2
        If MyBackColor1.GetBrightness = 1 Then
          myLighterLuminosity = 1.0
          myLightestLuminosity = 1.0
        End If
        ' GetHue returns degrees, so dividing by 360 gives the 0..1 range that HSL_to_RGB expects.
        ' The hue and saturation of BackColor1 are kept, and only the lightness changes.
        Dim myLighterColor As Color = HSL_to_RGB(MyBackColor1.GetHue / 360, MyBackColor1.GetSaturation, myLighterLuminosity)
        Dim myLightestColor As Color = HSL_to_RGB(MyBackColor1.GetHue / 360, MyBackColor1.GetSaturation, myLightestLuminosity)

        Dim blend As ColorBlend
        Dim linGrBrush As LinearGradientBrush
        Dim colors(5) As Color

        colors(0) = myLightestColor
        colors(1) = myLighterColor
        colors(2) = MyBackColor1
        colors(3) = MyBackColor2
        colors(4) = MyBackColor2
        colors(5) = MyBackColor2

        ' An angle of 90 runs the blend from the top of the rectangle to the bottom. The two
        ' colors passed here are replaced by the InterpolationColors set below.
        linGrBrush = New LinearGradientBrush(rec, MyBackColor1, MyBackColor2, 90)
        blend = New ColorBlend
        blend.Colors = colors
        ' The top 45 percent fades from the lightest shade to the lighter shade, then jumps to
        ' BackColor1, and the remaining stops are all BackColor2. This hard step gives the
        ' two-band look.
        blend.Positions = New Single() {0.0F, 0.45F, 0.45F, 0.95F, 0.5F, 1.0F}
        linGrBrush.InterpolationColors = blend
        myLinColor = linGrBrush
      End If
      '***********************************************************************************************************************************************************************************************
      '***********************************************************************************************************************************************************************************************
      '***********************************************************************************************************************************************************************************************
    ElseIf MyColorFillingStyle = ColorEffect.HalfWaterFillLook Then
      ' The gradient rectangle starts at the control's center and is a full control size, so the
      ' gradient begins at mid-height (for example, y = 20 for Height 40). A LinearGradientBrush
      ' tiles outside its rectangle by default, so the upper half shows the repeated band.
      Dim halfTop As New System.Drawing.Rectangle(Width \ 2, Height \ 2, Width, Height)
      myLinColor = New LinearGradientBrush(halfTop, MyBackColor1, MyBackColor2, 90)
      '************************************************************************************************************************************************
      'this is a bit darker in the center and lighter at the edges
    ElseIf MyColorFillingStyle = ColorEffect.SunShineLook Then
      ' The radial brush is built from the rounded path itself, so the path edge gets BackColor1
      ' and the middle gets BackColor2. The brush fills the path and is disposed here, and the
      ' method returns early.
      Dim myPathBrush As PathGradientBrush = New PathGradientBrush(MyPath)
      myPathBrush.CenterColor = MyBackColor2
      myPathBrush.SurroundColors = New Color() {MyBackColor1}
      ' FocusScales keeps an inner area of 80 percent of the width and 60 percent of the height in
      ' solid center color, so the fade happens only near the edges.
      myPathBrush.FocusScales = New PointF(0.8F, 0.6F)
      e.Graphics.FillPath(myPathBrush, MyPath)
      myPathBrush.Dispose()
      Return
    ElseIf MyColorFillingStyle = ColorEffect.LaserBeamVerticalLook Then
      ' The three stops are BackColor1, then BackColor2, then BackColor1, so the second color
      ' forms a band through the middle. The ColorBlend size of 4 is replaced by the three-element
      ' arrays assigned after it.
      Dim myLaserBeamBrush As New LinearGradientBrush(rec, MyBackColor1, MyBackColor2, LinearGradientMode.Vertical)
      Dim myLaserBeamBlend As New ColorBlend(4)
      myLaserBeamBlend.Colors = New Color() {MyBackColor1, MyBackColor2, MyBackColor1}
      myLaserBeamBlend.Positions = New Single() {0.0F, 0.5F, 1.0F}
      myLaserBeamBrush.InterpolationColors = myLaserBeamBlend
      myLinColor = myLaserBeamBrush
    ElseIf MyColorFillingStyle = ColorEffect.LaserBeamHorizontalLook Then
      Dim myLaserBeamBrush As New LinearGradientBrush(rec, MyBackColor1, MyBackColor2, LinearGradientMode.Horizontal)
      Dim myLaserBeamBlend As New ColorBlend(4)
      myLaserBeamBlend.Colors = New Color() {MyBackColor1, MyBackColor2, MyBackColor1}
      myLaserBeamBlend.Positions = New Single() {0.0F, 0.5F, 1.0F}
      myLaserBeamBrush.InterpolationColors = myLaserBeamBlend
      myLinColor = myLaserBeamBrush
      '***********************************************************************************************************************************************
    ElseIf MyColorFillingStyle = ColorEffect.LaserBeamBackwardDiagonalLook Then
      Dim myLaserBeamBrush As New LinearGradientBrush(rec, MyBackColor1, MyBackColor2, LinearGradientMode.BackwardDiagonal)
      ''This one is not working as expupacted
      Dim myLaserBeamBlend As New ColorBlend(4)
      myLaserBeamBlend.Colors = New Color() {MyBackColor1, MyBackColor2, MyBackColor1}
      myLaserBeamBlend.Positions = New Single() {0.0F, 0.5F, 1.0F}
      myLaserBeamBrush.InterpolationColors = myLaserBeamBlend
      myLinColor = myLaserBeamBrush
      '***********************************************************************************************************************************************
    ElseIf MyColorFillingStyle = ColorEffect.LaserBeamForwardDiagonalLook Then
      Dim myLaserBeamBrush As New LinearGradientBrush(rec, MyBackColor1, MyBackColor2, LinearGradientMode.ForwardDiagonal)
      ''This one is not working as expupacted
      Dim myLaserBeamBlend As New ColorBlend(4)
      myLaserBeamBlend.Colors = New Color() {MyBackColor1, MyBackColor2, MyBackColor1}
      myLaserBeamBlend.Positions = New Single() {0.0F, 0.5F, 1.0F}
      myLaserBeamBrush.InterpolationColors = myLaserBeamBlend
      myLinColor = myLaserBeamBrush
      '************************************************************************************************************************************************
    ElseIf MyColorFillingStyle = ColorEffect.ZigZagLook Then
      'Remember that hatch brushes don"t have a backcolor property
      Dim MyHatchBrush As New HatchBrush(HatchStyle.ZigZag, MyBackColor1, MyBackColor2)
      ' In each hatch style, the first color is the line color and the second fills the gaps.
      ' GridLook reads the BackColor1 and BackColor2 properties, not the passed colors, so hover,
      ' focus and disabled colors do not apply to it.
      e.Graphics.FillPath(MyHatchBrush, MyPath)
      MyHatchBrush.Dispose()
      Return
    ElseIf MyColorFillingStyle = ColorEffect.TrellisLook Then
      'Remember that hatch brushes don"t have a backcolor property
      Dim MyHatchBrush As New HatchBrush(HatchStyle.Trellis, MyBackColor1, MyBackColor2)
      e.Graphics.FillPath(MyHatchBrush, MyPath)
      MyHatchBrush.Dispose()
      Return
    ElseIf MyColorFillingStyle = ColorEffect.GridLook Then
      'Remember that hatch brushes don"t have a backcolor property
      Dim MyHatchBrush As New HatchBrush(HatchStyle.SmallGrid, BackColor1, BackColor2)
      ' Like the styles after it, this branch fills and disposes its own brush and returns, so the
      ' final gradient fill below is reached only by the LinearGradientBrush styles.
      e.Graphics.FillPath(MyHatchBrush, MyPath)
      MyHatchBrush.Dispose()
      Return
    ElseIf MyColorFillingStyle = ColorEffect.ConfettiLook Then
      'Remember that hatch brushes don"t have a backcolor property.
      Dim MyHatchBrush As New HatchBrush(HatchStyle.SmallConfetti, MyUpperBackColor, BackColor2)
      ' Uses the stored first color and the BackColor2 property, so this pattern keeps the resting
      ' colors in every state.
      e.Graphics.FillPath(MyHatchBrush, MyPath)
      MyHatchBrush.Dispose()
      Return
    ElseIf MyColorFillingStyle = ColorEffect.PlaidLook Then
      'Remember that hatch brushes don"t have a backcolor property.
      Dim MyHatchBrush As New HatchBrush(HatchStyle.Plaid, MyUpperBackColor, BackColor2)
      e.Graphics.FillPath(MyHatchBrush, MyPath)
      MyHatchBrush.Dispose()
      Return
    ElseIf MyColorFillingStyle = ColorEffect.verticalLineLook Then
      'Remember that hatch brushes don"t have a backcolor property
      Dim MyHatchBrush As New HatchBrush(HatchStyle.NarrowVertical, MyUpperBackColor, BackColor2)
      e.Graphics.FillPath(MyHatchBrush, MyPath)
      MyHatchBrush.Dispose()
      Return
    ElseIf MyColorFillingStyle = ColorEffect.HorizontalLineLook Then
      'Remember that hatch brushes don"t have a backcolor property
      Dim MyHatchBrush As New HatchBrush(HatchStyle.NarrowHorizontal, MyUpperBackColor, BackColor2)
      e.Graphics.FillPath(MyHatchBrush, MyPath)
      MyHatchBrush.Dispose()
      Return
    ElseIf MyColorFillingStyle = ColorEffect.BrickLook Then
      'Remember that hatch brushes don"t have a backcolor property
      Dim MyHatchBrush As New HatchBrush(HatchStyle.HorizontalBrick, MyUpperBackColor, BackColor2)
      e.Graphics.FillPath(MyHatchBrush, MyPath)
      MyHatchBrush.Dispose()
      Return
    ElseIf MyColorFillingStyle = ColorEffect.CheckerBoardLook Then
      'Remember that hatch brushes don"t have a backcolor property
      Dim MyHatchBrush As New HatchBrush(HatchStyle.LargeCheckerBoard, MyUpperBackColor, BackColor2)
      e.Graphics.FillPath(MyHatchBrush, MyPath)
      MyHatchBrush.Dispose()
      Return
    End If
    ' The Normal, KryptonLook, HalfWaterFillLook and LaserBeam styles reach this point with their
    ' brush in myLinColor. It fills the rounded path and is then disposed.
    e.Graphics.FillPath(myLinColor, MyPath)
    myLinColor.Dispose()
  End Sub

  ''' <summary>
  ''' Converts hue, saturation and lightness, each in the range 0..1, to an opaque Color. For
  ''' example, Hue 0, Sat 1, Lum 0.5 gives (255,0,0). Inputs outside 0..1 can give components
  ''' outside 0..255, and Color.FromArgb throws on those.
  ''' </summary>
  Public Shared Function HSL_to_RGB(ByVal Hue As Double,
                             ByVal Sat As Double,
                             ByVal Lum As Double) As Color
    ' If saturation is 0, the color is a shade of gray
    Dim RGB_R As Double = 0
    Dim RGB_G As Double = 0
    Dim RGB_B As Double = 0
    If Lum = 0 Then
      RGB_R = 0 : RGB_G = 0 : RGB_B = 0
    ElseIf Sat = 0 Then
      RGB_R = Lum : RGB_G = Lum : RGB_B = Lum
    Else
      Dim temp1 As Double = 0
      Dim temp2 As Double = 0
      ' Calculate temporary variables
      temp2 = CDbl(IIf(Lum <= 0.5, Lum * (1.0 + Sat), Lum + Sat - (Lum * Sat)))
      ' For Hue 0, Sat 1 and Lum 0.5, temp2 is 0.5 * 2 = 1 and temp1 is 2 * 0.5 - 1 = 0. These are
      ' the upper and lower limits every channel is interpolated between.
      temp1 = 2.0 * Lum - temp2
      ' Set each of the three components, red, green, and
      ' blue. Then expand each to the next threshold.
      Dim TempRGB(2) As Double
      Dim RGB(2) As Double
      Dim i As Integer
      ' Red, green and blue read the hue shifted by +1/3, 0 and -1/3. The loop wraps each value
      ' back into 0..1, so for Hue 0 blue's -1/3 becomes 2/3.
      TempRGB(0) = Hue + 1.0 / 3.0
      TempRGB(1) = Hue
      TempRGB(2) = Hue - 1.0 / 3.0
      For i = 0 To 2
        If TempRGB(i) < 0 Then TempRGB(i) += 1.0
        If TempRGB(i) > 1 Then TempRGB(i) -= 1.0
        ' Each channel rises linearly in the first sixth, stays at temp2 up to one half, falls
        ' linearly until two thirds, and then stays at temp1. For Hue 0, red at 1/3 lands on
        ' temp2, green at 0 on temp1, and blue at 2/3 on temp1.
        If 6.0 * TempRGB(i) < 1 Then
          RGB(i) = temp1 + (temp2 - temp1) * TempRGB(i) * 6.0
        ElseIf 2.0 * TempRGB(i) < 1 Then
          RGB(i) = temp2
        ElseIf 3.0 * TempRGB(i) < 2 Then
          RGB(i) = temp1 + (temp2 - temp1) * ((2 / 3) - TempRGB(i)) * 6.0
        Else
          RGB(i) = temp1
        End If
      Next
      'Extracting Red,green, and blue part of of color
      RGB_R = RGB(0) : RGB_G = RGB(1) : RGB_B = RGB(2)
    End If
    ' Each channel is scaled from 0..1 to 0..255 and rounded by CInt. Alpha is left at 255, so the
    ' derived KryptonLook shades are always opaque.
    Return Color.FromArgb(CInt(255 * RGB_R), CInt(255 * RGB_G), CInt(255 * RGB_B))
  End Function

  ''' <summary>
  ''' Returns Nothing for Nothing. Otherwise it returns a new bitmap of the same size, which the
  ''' caller owns and must dispose; DrawImage does this at its end when the control is disabled.
  ''' </summary>
  Public Function GetDisabledImage(ByVal aImage As System.Drawing.Image) As System.Drawing.Image
    If aImage Is Nothing Then Return aImage
    ' A 32-bit ARGB target keeps the source's transparency, so a greyed icon still shows the fill
    ' behind it.
    Dim disabledBitmap As System.Drawing.Image = New Bitmap(aImage.Width, aImage.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
    Dim G As Graphics = Graphics.FromImage(disabledBitmap)
    ' ControlPaint draws the standard disabled (greyed) version of the image at the origin. The
    ' white argument is the background color that the greying is computed against.
    ControlPaint.DrawImageDisabled(G, aImage, 0, 0, Color.White)
    G.Dispose()
    Return disabledBitmap
  End Function

  '***************************************************************************************************

#End Region

  ''' <summary>
  ''' The getter always reports Transparent, whatever was set, so anything reading BackColor,
  ''' including base painting, sees a transparent control. The setter still passes the value to the
  ''' base class. The property is hidden from the property grid.
  ''' </summary>
  <DefaultValue(""), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
  Public Overrides Property BackColor() As Color
    Get
      Return Color.Transparent
    End Get
    Set(ByVal value As Color)
      MyBase.BackColor = value
    End Set
  End Property

End Class
