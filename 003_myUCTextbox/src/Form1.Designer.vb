<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.one = New myUCTextbox.myTextboxControl
        Me.two = New myUCTextbox.myTextboxControl
        Me.Button1 = New System.Windows.Forms.Button
        Me.three = New myUCTextbox.myTextboxControl
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'one
        '
        Me.one.CurrencyFormat = False
        Me.one.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.one.Location = New System.Drawing.Point(88, 35)
        Me.one.MaximumLength = 0
        Me.one.multiLineProperty = myUCTextbox.myTextboxControl.enumMultiLine.[False]
        Me.one.myText = ""
        Me.one.myToolTipOnOff = myUCTextbox.myTextboxControl.enumToolTipOnOff.Off
        Me.one.Name = "one"
        Me.one.PercentSign = False
        Me.one.readOnlyTextbox = False
        Me.one.Size = New System.Drawing.Size(103, 21)
        Me.one.TabIndex = 0
        Me.one.textbox_Format = myUCTextbox.myTextboxControl.enumTextboxFormat.Formated
        Me.one.textbox_Type = myUCTextbox.myTextboxControl.enumTextBoxType.Numerics
        Me.one.TextboxWidht = 103
        Me.one.ToolTipBackColor = System.Drawing.Color.Gray
        Me.one.toolTipDelayTime = 500
        Me.one.ToolTipForeColor = System.Drawing.Color.LightGray
        Me.one.toolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.one.toolTipMessage = "Enter message for ToolTip."
        Me.one.toolTipMsgLineLength = 25
        Me.one.toolTipOnEvent = myUCTextbox.myTextboxControl.enumToolTipEvent.onMouseHover
        Me.one.ToolTipTitle = "ToolTipTitle"
        Me.one.TrimZero = False
        '
        'two
        '
        Me.two.CurrencyFormat = True
        Me.two.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.two.Location = New System.Drawing.Point(88, 62)
        Me.two.MaximumLength = 0
        Me.two.multiLineProperty = myUCTextbox.myTextboxControl.enumMultiLine.[False]
        Me.two.myText = "0.00"
        Me.two.myToolTipOnOff = myUCTextbox.myTextboxControl.enumToolTipOnOff.Off
        Me.two.Name = "two"
        Me.two.PercentSign = False
        Me.two.readOnlyTextbox = False
        Me.two.Size = New System.Drawing.Size(103, 21)
        Me.two.TabIndex = 1
        Me.two.textbox_Format = myUCTextbox.myTextboxControl.enumTextboxFormat.Formated
        Me.two.textbox_Type = myUCTextbox.myTextboxControl.enumTextBoxType.Numerics
        Me.two.TextboxWidht = 103
        Me.two.ToolTipBackColor = System.Drawing.Color.Gray
        Me.two.toolTipDelayTime = 500
        Me.two.ToolTipForeColor = System.Drawing.Color.LightGray
        Me.two.toolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.two.toolTipMessage = "Enter message for ToolTip."
        Me.two.toolTipMsgLineLength = 25
        Me.two.toolTipOnEvent = myUCTextbox.myTextboxControl.enumToolTipEvent.onMouseHover
        Me.two.ToolTipTitle = "ToolTipTitle"
        Me.two.TrimZero = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(197, 116)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(46, 21)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'three
        '
        Me.three.CurrencyFormat = False
        Me.three.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.three.Location = New System.Drawing.Point(88, 89)
        Me.three.MaximumLength = 0
        Me.three.multiLineProperty = myUCTextbox.myTextboxControl.enumMultiLine.[False]
        Me.three.myText = ""
        Me.three.myToolTipOnOff = myUCTextbox.myTextboxControl.enumToolTipOnOff.Off
        Me.three.Name = "three"
        Me.three.PercentSign = False
        Me.three.readOnlyTextbox = False
        Me.three.Size = New System.Drawing.Size(103, 21)
        Me.three.TabIndex = 3
        Me.three.textbox_Format = myUCTextbox.myTextboxControl.enumTextboxFormat.Formated
        Me.three.textbox_Type = myUCTextbox.myTextboxControl.enumTextBoxType.Alphabates
        Me.three.TextboxWidht = 103
        Me.three.ToolTipBackColor = System.Drawing.Color.Gray
        Me.three.toolTipDelayTime = 500
        Me.three.ToolTipForeColor = System.Drawing.Color.LightGray
        Me.three.toolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.three.toolTipMessage = "Enter message for ToolTip."
        Me.three.toolTipMsgLineLength = 0
        Me.three.toolTipOnEvent = myUCTextbox.myTextboxControl.enumToolTipEvent.onMouseHover
        Me.three.ToolTipTitle = "ToolTipTitle"
        Me.three.TrimZero = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(197, 35)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(46, 21)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(197, 62)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(46, 21)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(197, 89)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(46, 21)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(88, 151)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 7
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.three)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.two)
        Me.Controls.Add(Me.one)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents one As myUCTextbox.myTextboxControl
    Friend WithEvents two As myUCTextbox.myTextboxControl
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents three As myUCTextbox.myTextboxControl
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

End Class
