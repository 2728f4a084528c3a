''' <summary>
''' The main window. Picture1 is what Picture1_Cls clears through AutoGraphics.
''' </summary>
Friend Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Picture1 As New PictureBox With {.Size = New System.Drawing.Size(280, 200)}

    Public Sub New()
        Me.Controls.Add(Picture1)
    End Sub
End Class
