''' <summary>
''' Designer that hides appearance properties from the design-time property list by deleting ten
''' entries, keyed by property name, from the dictionary passed to the post-filter stage.
''' </summary>
Friend Class RemoveDefaultProperties
    Inherits System.Windows.Forms.Design.ControlDesigner

    Protected Overrides Sub PostFilterProperties(ByVal Properties As System.Collections.IDictionary)
        ' IDictionary.Remove ignores absent keys, so controls lacking any of these properties need
        ' no extra check.
        Properties.Remove("BackColor")
        Properties.Remove("BackgroundImage")
        Properties.Remove("BackgroundImageLayout")
        Properties.Remove("ContextMenu")
        Properties.Remove("FlatAppearance")
        Properties.Remove("FlatStyle")
        Properties.Remove("ForeColor")
        Properties.Remove("ImageAlign")
        Properties.Remove("TextAlign")
        Properties.Remove("TextImageRelation")
    End Sub
End Class
