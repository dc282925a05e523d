Imports System.IO

Class UpdateDownloadContainer
    Public ParentForm As UpdateDialog
    Public UpdaterFileLocation As String
    Public FS As FileStream
    Sub New(ByRef TheParentForm As UpdateDialog)
        ParentForm = TheParentForm

    End Sub

    Public Sub DownloadUpdate(ByVal FileLocation As String)

        Dim temp As Stream = Nothing

        Try
            Dim Req As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(UpdaterFileLocation), System.Net.HttpWebRequest)

            Req.AllowAutoRedirect = True
            Dim Resp As System.Net.HttpWebResponse = CType(Req.GetResponse(), System.Net.HttpWebResponse)

            ParentForm.Invoke(ParentForm.ProgressBarMaximumUpdater, CInt(Resp.ContentLength))

            temp = Resp.GetResponseStream()

            Dim by(1024) As Byte
            Dim osize As Integer = temp.Read(by, 0, CInt(by.Length))
            ParentForm.Invoke(ParentForm.ProgressBarIncrementer, osize)

            While (osize > 0)
                FS.Write(by, 0, osize)
                osize = temp.Read(by, 0, CInt(by.Length))
                ParentForm.Invoke(ParentForm.ProgressBarIncrementer, osize)
            End While

            temp.Close()

            ParentForm.Invoke(ParentForm.DownloadThreadFinishedInvoker, "")
        Catch ex As Threading.ThreadAbortException
            'do nothing

        Catch ex As SystemException
            If temp IsNot Nothing Then
                temp.Close()
            End If
            ParentForm.Invoke(ParentForm.DownloadThreadFinishedInvoker, ex.Message)
        End Try

    End Sub
End Class
