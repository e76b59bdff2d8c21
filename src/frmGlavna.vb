Imports System.Net
Imports Microsoft.Win32

Public Class frmGlavna

    Private Sub frmGlavna_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Jazici runs before NajdiUpdate because NajdiUpdate may call End, and then nothing after
        ' it runs.
        Jazici()
        NajdiUpdate()

        DenesnaData = Now.Date 'Vo promenliva vo modul ja zema denesniot datum

        Vreme.Start()

        Me.WindowState = FormWindowState.Maximized
        ' With both menus disabled, no menu handler can fire until something enables them again.
        Me.MeniGore.Enabled = False
        Me.MeniDole.Enabled = False

        ' This writes the current user's short date pattern in the registry, so it applies outside
        ' this program and stays after it exits.
        Registry.SetValue("HKEY_CURRENT_USER\Control Panel\International", "sShortDate", "dd-MM-yyyy")

    End Sub

    Private Sub NajdiUpdate()


        Dim updateBaranje As HttpWebRequest
        ' WebRequest.Create returns a WebRequest, and assigning it to HttpWebRequest relies on an
        ' implicit narrowing cast.
        updateBaranje = WebRequest.Create("http://timetracking.example/updateRabVremeAdm.txt")

        Dim updateOdgovor As HttpWebResponse
        Dim updateceli As String
        Try
            ' Only WebException is caught. On that path updateceli becomes the running version, so
            ' the check below always passes and the program starts normally.
            updateOdgovor = updateBaranje.GetResponse()
            Dim citac As New System.IO.StreamReader(updateOdgovor.GetResponseStream)

            ' The whole response body is taken as one string. Any formatting in it is not parsed,
            ' because only a substring search follows.
            updateceli = citac.ReadToEnd()
            citac.Close()
            updateOdgovor.Close()
        Catch ex As WebException
            ' Without the update server the program starts as the version it is.
            updateceli = Application.ProductVersion
        End Try


        Dim verzijaTekovna As String = Application.ProductVersion


        If updateceli.Contains(verzijaTekovna) = True Then

            With frmVlez
                .MdiParent = Me
                .WindowState = FormWindowState.Normal
                .StartPosition = FormStartPosition.CenterScreen
                .MaximizeBox = False
                .Show()
                .Focus()
            End With

            ' The status text reports the running version whenever no update was triggered.
            MeniDoleVerzija.Text = Application.ProductVersion & " Нема Update"
        Else

            ' End stops the process right after the updater starts, without running form closing
            ' events.
            Process.Start("C:\Pelvovex\FenbeniaVremeAdm\ProgramUpdateAdm.exe")
            End
        End If

    End Sub

    Private Sub Vreme_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Vreme.Tick
        ' GeneralDate prints both date and time, and it is refreshed on each Tick at the timer's
        ' interval.
        MeniDoleVreme.Text = FormatDateTime(Now(), DateFormat.GeneralDate)
    End Sub

    Private Sub MeniGoreVnesrabotnoVreme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeniGoreVnesrabotnoVreme.Click

        With frmRabotnoVreme
            .MdiParent = Me
            .WindowState = FormWindowState.Normal
            .StartPosition = FormStartPosition.CenterScreen
            .Show()
        End With

    End Sub

    Private Sub MeniGoreObrabotkaRabotnoVreme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeniGoreObrabotkaRabotnoVreme.Click
    End Sub

    Private Sub MeniGoreAdmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeniGoreAdmin.Click
        ' Users below level 3 get no message; the click simply does nothing.
        If KorisnikPrivilegii >= 3 Then


            With frmVraboteni
                .MdiParent = Me
                .WindowState = FormWindowState.Normal
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
        End If

    End Sub

    Private Sub MeniGoreAdminAktivnosti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeniGoreAdminAktivnosti.Click
        If KorisnikPrivilegii >= 3 Then

            With frmAktivnosti
                .MdiParent = Me
                .WindowState = FormWindowState.Normal
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
        End If
    End Sub

    Private Sub MeniGoreAdminProekti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeniGoreAdminProekti.Click
        If KorisnikPrivilegii >= 3 Then

            With frmProekti
                .MdiParent = Me
                .WindowState = FormWindowState.Normal
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
        End If
    End Sub

    Private Sub MeniGoreAdminLokacii_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeniGoreAdminLokacii.Click
        If KorisnikPrivilegii >= 3 Then

            With frmLokacii
                .MdiParent = Me
                .WindowState = FormWindowState.Normal
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
        End If
    End Sub

    Private Sub ПериодиченПрегледToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ПериодиченПрегледToolStripMenuItem.Click
        ' The review forms, unlike the admin forms, open without a privilege check.
        With frmPeriodicenPregled
            .MdiParent = Me
            .WindowState = FormWindowState.Normal
            .StartPosition = FormStartPosition.CenterScreen
            .Show()
        End With
    End Sub

    Private Sub mgIzlez_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mgIzlez.Click
        ' Ikonce is hidden before End, which stops the process at once without the usual form
        ' shutdown.
        Ikonce.Visible = False
        End
    End Sub

    Private Sub НеделенПрегледToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles НеделенПрегледToolStripMenuItem.Click
        With frmPregledAktivnosti
            .MdiParent = Me
            .WindowState = FormWindowState.Normal
            .StartPosition = FormStartPosition.CenterScreen
            .Show()
        End With
    End Sub

    Private Sub ДневенToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ДневенToolStripMenuItem.Click
        With frmPregledProekti
            .MdiParent = Me
            .WindowState = FormWindowState.Normal
            .StartPosition = FormStartPosition.CenterScreen
            .Show()
        End With
    End Sub

    Private Sub VnesNaPLanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VnesNaPLanToolStripMenuItem.Click
        With frmNedelenPlan
            .MdiParent = Me
            .WindowState = FormWindowState.Normal
            .StartPosition = FormStartPosition.CenterScreen
            .Show()
        End With
    End Sub

    Private Sub PregledMesecen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PregledMesecen.Click
        With frmMesecenPregled
            .MdiParent = Me
            .WindowState = FormWindowState.Normal
            .StartPosition = FormStartPosition.CenterScreen
            .Show()
        End With
    End Sub


    Private Sub CloseAllForms()

        Dim I As Integer

        ' The loop counts down because closing a form removes it from OpenForms and shifts later
        ' indices. Counting up would skip forms. The main window itself is left open.
        For I = My.Application.OpenForms.Count - 1 To 0 Step -1
            If My.Application.OpenForms.Item(I) IsNot Me Then
                My.Application.OpenForms.Item(I).Close()
            End If
        Next

    End Sub

End Class
