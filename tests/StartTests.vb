Imports System.IO

Public Class StartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub ListedVersionShowsLoginInsideMainWindow()
        Run(Sub()
                Forms.frmGlavna.Show()
                Application.DoEvents()
                ' A version found in the published list shows the version with a no-update note;
                ' the top menu stays disabled until login, and the login form opens as a child of
                ' the main window.
                Assert.Equal(Application.ProductVersion & " Нема Update", Forms.frmGlavna.MeniDoleVerzija.Text)
                Assert.False(Forms.frmGlavna.MeniGore.Enabled)
                Assert.True(Forms.frmVlez.Visible)
                Assert.Contains(Forms.frmVlez, Forms.frmGlavna.MdiChildren)
            End Sub)
    End Sub

    <Fact>
    Public Sub WithoutTheUpdateListTheProgramStillShowsLogin()
        Dim published = Path.Combine(Repo.Root, ".run", "web", "updateRabVremeAdm.txt")
        ' Renaming the published list away makes it missing for the start; Finally renames it back
        ' even if the assertion fails.
        File.Move(published, published & ".away")
        Try
            Run(Sub()
                    Forms.frmGlavna.Show()
                    Application.DoEvents()
                    Assert.True(Forms.frmVlez.Visible)
                End Sub)
        Finally
            File.Move(published & ".away", published)
        End Try
    End Sub

    <Fact>
    Public Sub UnlistedVersionStartsUpdaterAndEnds()
        Dim published = Path.Combine(Repo.Root, ".run", "web", "updateRabVremeAdm.txt")
        Dim startedLog = "/Pelvovex/FenbeniaVremeAdm/started.log"
        ' Lines already in the started log are counted so only a new one is checked.
        Dim before = If(File.Exists(startedLog), File.ReadAllLines(startedLog).Length, 0)
        Dim versions = File.ReadAllText(published)
        File.WriteAllText(published, "0.0.0.1" & vbLf)
        Try
            Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CybeLio.exe") & """") With {
                .UseShellExecute = False, .WorkingDirectory = Path.GetTempPath()}
            Using program = Process.Start(start)
                ' The program must end by itself within 60 seconds.
                Assert.True(program.WaitForExit(60000), "the program did not end")
            End Using
        Finally
            File.WriteAllText(published, versions)
        End Try
        Threading.Thread.Sleep(500)
        ' After a short wait, exactly one line has been added to the started log.
        Assert.Equal(before + 1, File.ReadAllLines(startedLog).Length)
    End Sub
End Class
