Imports System.Net
Imports System.ComponentModel
Public Class Form1
    ''' <summary>
    ''' Button1_Click sets these paths and client_DownloadCompleted reads them, so the fields carry
    ''' state between the two events.
    ''' </summary>
    Public file_alt As String
    Public file_neu As String
    Public file_tmp As String
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim args As Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        Dim appPath As String
        Dim client As New WebClient()
        ' The first command-line argument, if given, is the folder; each file name is appended
        ' after a backslash.
        If args.Count > 0 Then
            appPath = args.Item(0)
        Else
            appPath = "C:\Phileas"
        End If
        file_alt = appPath & "\Phileas.accde"
        file_neu = appPath & "\Phileas_alt.accde"
        file_tmp = appPath & "\Phileas_tmp.accde"
        If IO.File.Exists(file_neu) Then
            IO.File.Delete(file_neu)
        End If
        ' Removes a leftover file so the download starts into an empty target.
        If IO.File.Exists(file_tmp) Then
            IO.File.Delete(file_tmp)
        End If
        AddHandler client.DownloadProgressChanged, AddressOf client_ProgressChanged
        AddHandler client.DownloadFileCompleted, AddressOf client_DownloadCompleted
        ' Stays disabled until a failed download re-enables it, so a second download cannot write
        ' into the same temp file.
        Button1.Enabled = False
        client.DownloadFileAsync(New Uri("http://updates.example/update/Phileas_alt.accde"), file_tmp)
    End Sub
    Private Sub client_ProgressChanged(ByVal sender As Object, ByVal e As _
        DownloadProgressChangedEventArgs)
        Dim received As Double = e.BytesReceived
        Dim total As Double = e.TotalBytesToReceive
        ' A size of zero or less means the total is unknown. Example: 512 of 2048 bytes gives 25.
        If total <= 0 Then Return
        Dim percentage As Double = (received / total) * 100
        ProgressBar.Value = CInt(Math.Truncate(percentage))
    End Sub
    Private Sub client_DownloadCompleted(ByVal sender As Object, _
     ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        ' The live file is untouched until this point, so a failure leaves it in place.
        If e.Error IsNot Nothing OrElse e.Cancelled Then
            Button1.Enabled = True
            MessageBox.Show("Der Download ist fehlgeschlagen, bitte versuchen Sie es erneut.")
            Return
        End If
        ' The existing file is deleted first so that Rename can move the temp file onto its name.
        If IO.File.Exists(file_alt) Then
            IO.File.Delete(file_alt)
        End If
        Rename(file_tmp, file_alt)
        MessageBox.Show("Der Download wurde beendet, bitte starten Sie Phileas neu!")
        Application.Exit()
    End Sub
End Class
