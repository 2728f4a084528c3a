''' <summary>
''' The forms, the start and the shared DAO engine, reached as the program reaches them.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Picture1_Cls_ClearsOneBitmapOfTheClientSize()
        ' This is the same default Form1 instance that Picture1_Cls reaches through
        ' Form1.Picture1.
        Dim picture1 = Global.KANTCTL2.My.MyProject.Forms.Form1.Picture1
        Module1.Picture1_Cls()
        Dim bitmap = CType(picture1.Image, System.Drawing.Bitmap)
        Assert.Equal(picture1.ClientRectangle.Size, bitmap.Size)
        ' Clearing with Color.Empty leaves every ARGB component at zero.
        Assert.Equal(0, bitmap.GetPixel(5, 5).ToArgb())

        Using g = System.Drawing.Graphics.FromImage(bitmap)
            ' The bitmap is painted red so that the second clear is shown to change pixels.
            g.Clear(System.Drawing.Color.Red)
        End Using
        Module1.Picture1_Cls()
        ' Image is no longer Nothing, so AutoGraphics reuses this bitmap and does not resize it.
        Assert.Same(bitmap, picture1.Image)
        Assert.Equal(0, bitmap.GetPixel(5, 5).ToArgb())
    End Sub

    <Fact>
    Public Sub IP_CHECK_TakesFourGoodOctets()
        SetOctets("192", "168", "0", "10")
        ' Starting at -1 shows that IP_CHECK itself sets 0.
        Dim errNo As Double = -1
        Module1.IP_CHECK(errNo)
        Assert.Equal(0.0, errNo)
        Assert.Equal({"192", "168", "0", "10"}, {Module1.IP1, Module1.IP2, Module1.IP3, Module1.IP4})
    End Sub

    <Theory>
    <InlineData(2, "abc")>
    <InlineData(3, "256")>
    Public Sub IP_CHECK_StopsAtTheFirstBadOctet(badOctet As Integer, badText As String)
        Dim octets = {"10", "20", "30", "40"}
        octets(badOctet - 1) = badText
        SetOctets(octets)
        ' The "old" values reveal which octets IP_CHECK overwrote before it stopped.
        Module1.IP1 = "old" : Module1.IP2 = "old" : Module1.IP3 = "old" : Module1.IP4 = "old"
        Dim errNo As Double
        ' Each failing octet shows a MsgBox, so IP_CHECK can return only after the closer
        ' dismisses it.
        Using New MsgBoxCloser()
            Module1.IP_CHECK(errNo)
        End Using
        ' "abc" makes CDbl fail and reaches ip22. "256" converts but exceeds 255, so it goes to
        ' ip33.
        Assert.Equal(CDbl(badOctet), errNo)
        Dim ips = {Module1.IP1, Module1.IP2, Module1.IP3, Module1.IP4}
        For i = 0 To 3
            ' Octets before the bad one are stored; the bad octet and any after it keep "old".
            Assert.Equal(If(i < badOctet - 1, octets(i), "old"), ips(i))
        Next
    End Sub

    <Fact>
    Public Sub UpgradeSupport_SharesOneDAOEngine()
        Assert.IsAssignableFrom(Of DAO.DBEngine)(UpgradeSupport.DAODBEngine_definst)
    End Sub

    Private Shared Sub SetOctets(ParamArray octets() As String)
        ' IP_CHECK reads this same default Form2 instance.
        Dim form2 = Global.KANTCTL2.My.MyProject.Forms.Form2
        form2.Text5.Text = octets(0)
        form2.Text6.Text = octets(1)
        form2.Text7.Text = octets(2)
        form2.Text8.Text = octets(3)
    End Sub
End Class
