Imports System.Net
Imports System.ComponentModel

''' <summary>
''' Downloads a new installer into a folder the user picks, shows the progress, and reports the
''' outcome.
''' </summary>
Public Class frmUpdate
    ''' <summary>
    ''' After announcing the new version, this asks for a target folder, and cancelling the dialog
    ''' skips the download. The download runs asynchronously, so Load returns at once and the result
    ''' arrives in DownloadFileCompleted.
    ''' </summary>
    Private Sub frmUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MsgBox("Има нова веризја од програмот!" & vbCrLf & _
               "Со следниот чекор зачувајте ја на одбрана дестинација," & vbCrLf & _
               "потоа излезете од програмот и инсталирајте ја истата.", MsgBoxStyle.Information, _
               "Pelvovex update")
        Dim folder As New FolderBrowserDialog
        If folder.ShowDialog = DialogResult.OK Then
            MsgBox(folder.SelectedPath)
            daunlodiraj = New WebClient
            ' The installer keeps its fixed file name and is saved directly inside the chosen
            ' folder.
            daunlodiraj.DownloadFileAsync(New Uri("http://vreme.example/SetupRabVremeAdm.msi"), _
                       folder.SelectedPath & "\SetupRabVremeAdm.msi")
        Else
            MsgBox("Превземањето е откажано", MsgBoxStyle.Information, "Pelvovex превземање")
        End If
        folder.Dispose()
    End Sub

    ''' <summary>
    ''' Raised once when the download ends, and both an error and a cancellation count as failure.
    ''' The form closes before the result message appears.
    ''' </summary>
    Private Sub daunlodiraj_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles daunlodiraj.DownloadFileCompleted

        Me.Close()
        If e.Error IsNot Nothing Or e.Cancelled Then
            MsgBox("Превземањето не успеа", MsgBoxStyle.Exclamation, "Pelvovex превземање")
        Else
            MsgBox("Успешно превземена нова верзија", MsgBoxStyle.Information, "Pelvovex превземање")
        End If
    End Sub

    Private Sub daunlodiraj_DownloadProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs) Handles daunlodiraj.DownloadProgressChanged
        ' ProgressPercentage runs from 0 to 100, which matches the bar's default Maximum of 100.
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

End Class
