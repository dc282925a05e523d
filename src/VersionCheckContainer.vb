Imports System.Xml

''' <summary>
''' Reads the latest version and release notes from an online XML file and reports to the main form
''' through its delegates. It shows UpdateDialog when the online version is neither equal to nor
''' older than the running one.
''' </summary>
Friend Class VersionCheckContainer
    Public ParentForm As Form1
    ''' <summary>
    ''' When True, a failed check skips every Invoke call on ParentForm.
    ''' </summary>
    Friend ParentClosing As Boolean = False

    Public Sub New(ByVal TheForm As Form)
        ParentForm = TheForm
    End Sub

    Public Sub CheckVersion()
        Dim RequestString As String = "https://sourceforge.net/projects/tiledownloader/files/LatestVersion/Version.xml"

        Dim Result As String
        Try
            Dim XMLreader As XmlReader = XmlReader.Create(RequestString)
            ' ReadToFollowing only moves forward, so the Version element must come before
            ' ReleaseNotes.
            XMLreader.ReadToFollowing("Version")
            Dim LatestVersion As String = XMLreader.ReadElementContentAsString
            XMLreader.ReadToFollowing("ReleaseNotes")
            Result = XMLreader.ReadElementContentAsString

            ParentForm.Invoke(ParentForm.VersionLabelUpdater, New String() {LatestVersion})

            Dim CurrentVersion As Version = My.Application.Info.Version
            ' An exact string match ends the check. Otherwise the text is parsed as a Version, and
            ' a parse failure falls into the Catch below.
            If CurrentVersion.ToString = LatestVersion Then
                ParentForm.Invoke(ParentForm.TextBoxUpdaterDelegate, "Your version of TileDownloader is up to date.  :-)" & vbNewLine)
                ParentForm.Invoke(ParentForm.CheckNowButtonActivator)
                Exit Sub
            ElseIf New Version(LatestVersion) < CurrentVersion Then
                MsgBox("This version of TileDownloader somehow seems to be newer than the one available online." & vbNewLine & "This shouldn't happen! please let me know.", MsgBoxStyle.Exclamation, "Version Mismatch")
                ParentForm.Invoke(ParentForm.CheckNowButtonActivator)
                Exit Sub
            End If
        Catch ex As Exception
            If ParentClosing = False Then
                ParentForm.Invoke(ParentForm.TextBoxUpdaterDelegate, "Unable to check for updates.  If this keeps happening, please let me know." & vbNewLine)
                ParentForm.Invoke(ParentForm.VersionLabelUpdater, New String() {"Unable to retrieve information"})
                ParentForm.Invoke(ParentForm.CheckNowButtonActivator)
            End If
            Exit Sub
        End Try

        ' Uses UpdateDialog's default instance. ShowDialog blocks this thread until the dialog
        ' closes, and only then is the check button re-enabled.
        UpdateDialog.ReleaseNotesTB.Text = Result
        UpdateDialog.ShowDialog()

        ParentForm.Invoke(ParentForm.CheckNowButtonActivator)
    End Sub
End Class
