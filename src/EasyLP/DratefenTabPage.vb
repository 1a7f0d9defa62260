''' <summary>
''' Tab page that uses its visual-style background color from construction onward.
''' </summary>
Public Class DratefenTabPage
    Inherits TabPage

    Public Sub New()
        Me.UseVisualStyleBackColor = True
    End Sub
End Class
