''' <summary>
''' While it lives, closes every modal dialog (a MsgBox) that the test's own thread opens, so that
''' no test waits on a dialog.
''' </summary>
Friend NotInheritable Class MsgBoxCloser
    Implements IDisposable

    Private ReadOnly _timer As New System.Windows.Forms.Timer With {.Interval = 50}

    Public Sub New()
        AddHandler _timer.Tick, Sub()
                                    For Each form As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).ToList()
                                        If form.Modal Then form.Close()
                                    Next
                                End Sub
        _timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
