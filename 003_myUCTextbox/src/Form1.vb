''' <summary>
''' Button handlers move text among the myText properties of one, two and three: Button1 clears all
''' three, and each other button copies one value onward, in a cycle from one to two, two to three
''' and three to one.
''' </summary>
Public Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        one.myText = ""
        two.myText = ""
        three.myText = ""
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Each copy moves text a single step, so text in one reaches three only after Button2 and
        ' then Button3.
        two.myText = one.myText
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        three.myText = two.myText
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        one.myText = three.myText
    End Sub

    ''' <summary>
    ''' Empty, so edits in TextBox1 change nothing else.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
