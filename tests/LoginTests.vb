Public Class LoginTests
    Implements IDisposable

    Public Sub New()
        Db.Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub LoginEnablesMenus()
        StartAndLogIn()
        Run(Sub()
                Assert.True(Forms.frmGlavna.MeniGore.Enabled)
            End Sub)
    End Sub
End Class
