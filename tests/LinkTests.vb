<Collection("UI")>
Public Class LinkTests
    Implements IDisposable

    Public Sub New()
        Ui.Reset()
        StartInstrument()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopInstrument()
    End Sub

    <Fact>
    Public Sub LanOpensLcrModeAndExitReturns()
        Dim opened As Boolean
        Ui.Answer(DialogResult.Yes)
        Ui.WhenShown(Of Form_LCR)(Sub(f)
                                       opened = True
                                       f.Btn_LCR_mode.PerformClick()
                                   End Sub)
        Ui.Run(Sub()
                   Dim main = StartMainOnLan()
                   main.Btn_LCR.PerformClick()
                   Assert.True(main.Visible)
                   main.Close()
               End Sub)
        Assert.True(opened)
        Assert.Equal({Global.IM3570SampleApplication.My.Resources.Reset_Question}, Ui.Messages)
    End Sub
End Class
