Imports System.IO

Class UpdateDownloadContainer
    Public ParentForm As UpdateDialog
    Public UpdaterFileLocation As String
    ''' <summary>
    ''' Must be opened and writable before DownloadUpdate runs; the method writes to it but never
    ''' closes it.
    ''' </summary>
    Public FS As FileStream
    Sub New(ByRef TheParentForm As UpdateDialog)
        ParentForm = TheParentForm

    End Sub

    Public Sub DownloadUpdate(ByVal FileLocation As String)

        Dim ResponseStream As Stream = Nothing

        ' ThreadAbortException is caught before SystemException, from which it derives, so an
        ' aborted thread reports nothing to the form.
        Try
            ' The request goes to the UpdaterFileLocation field, which must be set before the
            ' call.
            Dim Req As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(UpdaterFileLocation), System.Net.HttpWebRequest)

            Req.AllowAutoRedirect = True
            Dim Resp As System.Net.HttpWebResponse = CType(Req.GetResponse(), System.Net.HttpWebResponse)

            ' ContentLength is -1 when the server sends no length.
            ParentForm.Invoke(ParentForm.ProgressBarMaximumUpdater, CInt(Resp.ContentLength))

            ResponseStream = Resp.GetResponseStream()

            ' VB array bounds are inclusive, so this buffer holds 1025 bytes.
            Dim Buffer(1024) As Byte
            Dim BytesRead As Integer = ResponseStream.Read(Buffer, 0, Buffer.Length)
            ParentForm.Invoke(ParentForm.ProgressBarIncrementer, BytesRead)

            While (BytesRead > 0)
                FS.Write(Buffer, 0, BytesRead)
                BytesRead = ResponseStream.Read(Buffer, 0, Buffer.Length)
                ParentForm.Invoke(ParentForm.ProgressBarIncrementer, BytesRead)
            End While

            ResponseStream.Close()

            ' An empty message signals success; failures pass the exception message.
            ParentForm.Invoke(ParentForm.DownloadThreadFinishedInvoker, "")
        Catch ex As Threading.ThreadAbortException
            'do nothing

        Catch ex As SystemException
            If ResponseStream IsNot Nothing Then
                ResponseStream.Close()
            End If
            ParentForm.Invoke(ParentForm.DownloadThreadFinishedInvoker, ex.Message)
        End Try

    End Sub
End Class
