Imports NorraNor

Module Program
    Sub Main()
        ' A 24x24 bitmap with a green circle serves as the picture on the third button.
        Dim picture As New Bitmap(24, 24)
        Using g As Graphics = Graphics.FromImage(picture)
            g.FillEllipse(Brushes.SeaGreen, 2, 2, 20, 20)
        End Using
        Dim form As New Form With {.Text = "NorraNor example", .ClientSize = New Size(360, 170)}
        ' The five controls show the default fill, a two-colour vertical fill with corner radius
        ' 20, an image on the left with text on the right, a disabled button, and a 340x6 control
        ' drawn as a line in BorderColor.
        form.Controls.AddRange(New Control() {
            New NorraNor.NorraNor With {.Text = "Default", .Location = New Point(10, 10), .Size = New Size(160, 40)},
            New NorraNor.NorraNor With {.Text = "Vertical", .Location = New Point(190, 10), .Size = New Size(160, 40),
                .BackColorFillingStyle = NorraNor.NorraNor.ColorEffect.NormalVertical, .BackColor1 = Color.LightSkyBlue, .BackColor2 = Color.SteelBlue, .Rounded = 20},
            New NorraNor.NorraNor With {.Text = "Image", .Location = New Point(10, 70), .Size = New Size(160, 40),
                .Image = picture, .ImagePosition = NorraNor.NorraNor.ImagePositionOptions.MiddleLeft, .TextPosition = NorraNor.NorraNor.TextPositionOptions.MiddleRight},
            New NorraNor.NorraNor With {.Text = "Disabled", .Location = New Point(190, 70), .Size = New Size(160, 40), .Enabled = False},
            New NorraNor.NorraNor With {.Location = New Point(10, 135), .Size = New Size(340, 6), .UseAsLine = True, .BorderColor = Color.DimGray}})
        ' Application.Run shows the form and returns only when it closes.
        Application.Run(form)
    End Sub
End Module
