' Downloads one file from a URL into a fixed file name inside a chosen folder, using a background
' worker, and shows progress on the form. Load starts the worker when link is non-empty. DoWork
' opens the response, streams it to disk in 4096-byte chunks, and passes each progress update and
' the final result back to the UI thread through the two delegates with Me.Invoke. Callers set
' link and whereToSave before the form loads, and the outcome is reported through DialogResult.
Imports System.ComponentModel
Imports System.IO
Imports System.Net

Public Class FrmDown

    ''' <summary>
    ''' These delegates match AlterarTextos and DownloadComplete, so the worker thread can run them
    ''' on the UI thread through Me.Invoke.
    ''' </summary>
    Public Delegate Sub AlterarTextosSafe(length As Long, position As Integer, percent As Integer, speed As Double)
    Public Delegate Sub DownloadCompletoSafe(cancelled As Boolean)

    Public whereToSave As String
    Public link As String

    Private Sub FrmDown_Load(sender As Object, e As EventArgs) Handles Me.Load
        MsgBox(link)

        If link <> "" Then
            Try
                BackgroundWorker1.RunWorkerAsync()
            Catch ex As Exception   ' Erro no download por algum motivo
                MsgBox(ex.Message)
                Me.Close()
            End Try
        Else
            MessageBox.Show("URL Inválida ", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
        End If
    End Sub

    Public Sub DownloadComplete(cancelled As Boolean)
        If cancelled Then
            MessageBox.Show("Download Cancelado !", "Abortado", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Else
            MessageBox.Show("Download feito com sucesso !", "Baixar Arquivos", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

        ProgressBar1.Value = 0
    End Sub

    Public Sub AlterarTextos(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double)
        ' Label1 and Label2 read ProgressBar1.Value before it is set below, so the percentage text
        ' trails the latest update by one call. For example, a position of 2048 shows as "2 KB".
        Label1.Text = Math.Round((position / 1024), 2) & " KB of " & Math.Round((length / 1024), 2) & "KB (" & ProgressBar1.Value & " %)"
        Label2.Text = ProgressBar1.Value & " %"

        ' On the first call speed is 0, and after that it stays -1 until five chunks have been
        ' timed.
        If (speed <= 0) Then
            Label3.Text = "Calculando..."
        Else
            Label3.Text = Math.Round((speed / 1024), 2) & " KB/s"
        End If

        ProgressBar1.Value = percent
    End Sub


    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim request As WebRequest
        Dim response As WebResponse

        Try
            request = WebRequest.Create(link)
            response = request.GetResponse()
        Catch exception As Exception
            MessageBox.Show("Um erro ocorreu durante o download do arquivo. Possíveis causas :" & vbNewLine & "1) Arquivo não existe" & vbNewLine & "2) Erro no sevidor remoto ", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Dim d As DownloadCompletoSafe
            d = New DownloadCompletoSafe(AddressOf DownloadComplete)
            Me.Invoke(d, New Object() {True})
            Exit Sub
        End Try

        ' When the server gives no length, ContentLength is -1, and the guard on the progress
        ' calculation keeps progress at 0.
        Dim length As Long = response.ContentLength

        Dim at As AlterarTextosSafe
        at = New AlterarTextosSafe(AddressOf AlterarTextos)
        Me.Invoke(at, New Object() {length, 0, 0, 0})

        Dim fs As FileStream
        fs = New FileStream(whereToSave & "\img.jpg", System.IO.FileMode.Create)

        Dim nRead As Integer
        Dim bytesDownload As Integer = 0
        Dim chunks As Integer = 0
        Dim sw As New Stopwatch()
        Dim speed As Double = -1

        Try
        Do
            If BackgroundWorker1.CancellationPending Then
                Exit Do
            End If
            sw.Start()
            Dim buffer(4095) As Byte

            nRead = response.GetResponseStream().Read(buffer, 0, 4096)
            bytesDownload += nRead

            ' For example, 8192 of 16384 bytes gives 50. The Double result is converted to Short.
            Dim progress As Short = If(length > 0, ((bytesDownload / length) * 100), 0)
            Me.Invoke(at, New Object() {length, bytesDownload, progress, speed})

            ' Progress is reported before this check, so the final zero-byte read still sends a
            ' last update.
            If nRead = 0 Then
                Exit Do
            Else
                fs.Write(buffer, 0, nRead)
                sw.Stop()
                chunks += 1

                If chunks >= 5 Then
                    ' This assumes all five chunks were a full 4096 bytes. The stopwatch runs from
                    ' each read through its write. For example, five chunks in 250 ms give 20480 /
                    ' 0.25 = 81920 B/s, which is shown as 80 KB/s.
                    speed = (4096 * 5) / (sw.ElapsedMilliseconds / 1000)
                    sw.Reset()
                    chunks = 0
                End If
            End If
        Loop
        Finally
            ' The Finally block closes the response stream and the file even if a read or write
            ' throws.
            response.GetResponseStream().Close()
            fs.Close()
        End Try

        ' On cancellation the partial file is deleted and the form stays open. On success the form
        ' closes after the message.
        If BackgroundWorker1.CancellationPending Then
            IO.File.Delete(whereToSave & "\img.jpg")
            Dim d As DownloadCompletoSafe
            d = New DownloadCompletoSafe(AddressOf DownloadComplete)
            Me.Invoke(d, New Object() {True})
        Else
            Dim d As DownloadCompletoSafe
            d = New DownloadCompletoSafe(AddressOf DownloadComplete)
            Me.Invoke(d, New Object() {False})
            Me.Invoke(New MethodInvoker(AddressOf Me.Close))
        End If

    End Sub

End Class
