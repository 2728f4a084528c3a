''' <summary>
''' The IP address form: Text5 to Text8 hold the four octets that IP_CHECK reads.
''' </summary>
Friend Class Form2
    Inherits System.Windows.Forms.Form

    Friend WithEvents Text5 As New System.Windows.Forms.TextBox
    Friend WithEvents Text6 As New System.Windows.Forms.TextBox
    Friend WithEvents Text7 As New System.Windows.Forms.TextBox
    Friend WithEvents Text8 As New System.Windows.Forms.TextBox

    Public Sub New()
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Text5, Text6, Text7, Text8})
    End Sub
End Class
