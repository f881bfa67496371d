Option Explicit On 
Option Strict On

Partial Class ThreeDLine
    '		Required method for Designer support

    Private Sub InitializeComponent()
        Name = "ThreeDLine"
        Size = New System.Drawing.Size(150, 16)
    End Sub
End Class
