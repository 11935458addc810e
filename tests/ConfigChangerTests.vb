' Starts the program as it starts itself (My.MyApplication showing ConfigChanger) and answers its modal
' dialogs itself. All tests that show the form stay in this one class, so that xunit never runs two
' message loops at once.
Public Class ConfigChangerTests
    Implements IDisposable

    ' The folder the form auto-detects; under Mono it is a single name in the working folder.
    Private Const AutoFolder As String = "C:\Program Files\ValvoNo\ValvoNoParadigmPlus"

    ' A scratch folder that holds the picked folder, and beside it the names folder & "\name" make.
    Private ReadOnly Scratch As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Folder sits inside Scratch, so the recursive delete of Scratch in Dispose removes it along
    ''' with anything a test made there, including a folder made in a file's place.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Scratch, "ValvoNoParadigmPlus")
    ' Every dialog the form opened, as "caption: message".
    Private ReadOnly Dialogs As New List(Of String)
    ' Whether dialogs are answered with Cancel rather than their accept button.
    Private CancelDialogs As Boolean

    ''' <summary>
    ''' xunit makes a new instance for each test, so each test starts with its own empty Folder
    ''' under a fresh random name.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The files go before the folder because a non-recursive Directory.Delete throws on a
        ' folder that still holds files; File.Delete does nothing for a file that is not there, so
        ' tests that never made them pass through.
        For Each name In {"\autoloaderIP.config", "\paradigmIP.config"}
            File.Delete(AutoFolder & name)
        Next
        If Directory.Exists(AutoFolder) Then Directory.Delete(AutoFolder)
        Directory.Delete(Scratch, True)
    End Sub

    ' Makes the named config files the way the form looks for them: folder & "\name".
    Private Shared Sub MakeFiles(folder As String, ParamArray names As String())
        Directory.CreateDirectory(folder)
        For Each name In names
            ' The content "old" only has to differ from what an update writes, which the update
            ' tests read back.
            File.WriteAllText(folder & "\" & name, "old")
        Next
    End Sub

    ' Runs the program until act has run on its form once it is shown; act's failures are rethrown here.
    Private Sub Run(act As Action(Of SimplicityConfigIPChanger.ConfigChanger))
        ' The form from My.Forms is the default instance that MyApplication shows as its main
        ' form, so handlers added here land on the form that actually runs.
        Dim form = SimplicityConfigIPChanger.My.MyProject.Forms.ConfigChanger
        Dim failure As Exception = Nothing
        ' A WinForms timer ticks on the UI thread whenever messages are pumped, which includes the
        ' nested loop of a modal dialog, so it can answer dialogs while the form's code waits
        ' inside them.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' Any open form other than the main one counts as a dialog; ToList takes a copy
                ' because clicking a button closes the dialog and changes OpenForms during the
                ' loop.
                For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToList()
                    ' Mono's message box keeps its message in this field.
                    Dim message = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    ' Where the field is absent, only the caption and ": " are recorded.
                    Dialogs.Add(dialog.Text & ": " & If(message Is Nothing, "", CStr(message.GetValue(dialog))))
                    If CancelDialogs Then dialog.CancelButton.PerformClick() Else dialog.AcceptButton.PerformClick()
                Next
            End Sub
        AddHandler form.Shown,
            Sub()
                Try
                    ' The catch keeps a failed assertion from escaping into the message loop, and
                    ' the form is still closed afterwards so that Run returns.
                    act(form)
                Catch ex As Exception
                    failure = ex
                End Try
                ' Closing the main form ends the message loop; a form that already closed itself,
                ' as after a successful update, is disposed and is left alone.
                If Not form.IsDisposed Then form.Close()
            End Sub
        timer.Start()
        ' This call blocks until the main form closes, so everything that follows sees the
        ' finished run.
        Call New SimplicityConfigIPChanger.My.MyApplication().Run(New String() {})
        timer.Dispose()
        ' Rethrowing through ExceptionDispatchInfo keeps the original stack trace, so the failing
        ' assertion is reported where it happened.
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Shared Sub Browse(form As SimplicityConfigIPChanger.ConfigChanger, folder As String)
        ' The path is set before the click, so the dialog opens on it and the timer only has to
        ' accept or cancel.
        form.fbdFolderBrowser.SelectedPath = folder
        form.btnBrowse.PerformClick()
    End Sub

    <Fact>
    Public Sub Start_ShowsIntroWithUpdateDisabled()
        Run(Sub(form)
                Assert.Contains("autoloaderIP.config and paradigmIP.config", form.Label1.Text)
                Assert.Equal("", form.txtSimplicityFolder.Text)
                Assert.False(form.btnUpdate.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub AutoDetect_FillsValidProgramFolder()
        MakeFiles(AutoFolder, "autoloaderIP.config", "paradigmIP.config")
        Run(Sub(form)
                Assert.Equal(AutoFolder, form.txtSimplicityFolder.Text)
                Assert.Equal(Color.LightGreen, form.txtSimplicityFolder.BackColor)
                Assert.Equal("SimplicityPlus folder auto-detected!", form.lblFolderComment.Text)
                Assert.True(form.btnUpdate.Enabled)
                ' The detected folder also becomes the browser's starting path.
                Assert.Equal(AutoFolder, form.fbdFolderBrowser.SelectedPath)
            End Sub)
    End Sub

    <Fact>
    Public Sub AutoDetect_IgnoresFolderWithoutParadigmConfig()
        ' Missing either one of the two files is enough for auto-detect to skip the folder.
        MakeFiles(AutoFolder, "autoloaderIP.config")
        Run(Sub(form)
                Assert.Equal("", form.txtSimplicityFolder.Text)
                Assert.False(form.btnUpdate.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub Browse_AcceptsValidFolderAndCancelKeepsIt()
        MakeFiles(Folder, "autoloaderIP.config", "paradigmIP.config")
        Run(Sub(form)
                Browse(form, Folder)
                Assert.Equal(Folder, form.txtSimplicityFolder.Text)
                Assert.Equal(Color.LightGreen, form.txtSimplicityFolder.BackColor)
                Assert.Equal("A valid folder has been selected.", form.lblFolderComment.Text)
                Assert.True(form.btnUpdate.Enabled)

                ' From here on the timer presses Cancel, so browsing to Scratch must leave the
                ' valid Folder in place.
                CancelDialogs = True
                Browse(form, Scratch)
                Assert.Equal(Folder, form.txtSimplicityFolder.Text)
                Assert.Equal(Color.LightGreen, form.txtSimplicityFolder.BackColor)
                Assert.True(form.btnUpdate.Enabled)
            End Sub)
        ' Both browse dialogs are counted and no message box was opened: 1 + 1 = 2.
        Assert.Equal(2, Dialogs.Count)
    End Sub

    <Fact>
    Public Sub Browse_RejectsFolderWithoutAutoloaderConfig()
        MakeFiles(Folder, "paradigmIP.config")
        Run(Sub(form)
                Browse(form, Folder)
                Assert.Equal(Folder, form.txtSimplicityFolder.Text)
                Assert.Equal(Color.LightPink, form.txtSimplicityFolder.BackColor)
                Assert.Equal("An invalid folder has been selected.", form.lblFolderComment.Text)
                Assert.False(form.btnUpdate.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub Update_RewritesBothFilesAndEnds()
        MakeFiles(Folder, "autoloaderIP.config", "paradigmIP.config")
        Dim nl = Environment.NewLine
        Run(Sub(form)
                Browse(form, Folder)
                form.btnUpdate.PerformClick()
                Assert.True(form.IsDisposed)
            End Sub)
        ' The two spaces after the opening tag and the tab before the newline in the second file
        ' are part of the expected text, so changing the form's whitespace breaks these checks.
        Assert.Equal("<CONFIGURATION>  " & nl & vbTab & "<config RemoteServer1=""http://simplicity.kassonkeller.com""/>" & nl & "</CONFIGURATION>",
                     File.ReadAllText(Folder & "\autoloaderIP.config"))
        Assert.Equal("<CONFIGURATION>  " & nl & vbTab & "<config RemoteServer1=""http://simplicity.kassonkeller.com""/>" & vbTab & nl &
                     vbTab & "<config SqlSeverConnectionString=""server=simplicity.kassonkeller.com""/>" & nl & "</CONFIGURATION>",
                     File.ReadAllText(Folder & "\paradigmIP.config"))
        ' Dialogs(0) is the browse dialog, so the success box is the last entry.
        Assert.StartsWith("Update Successful: Configuration files have been updated successfully!", Dialogs.Last())
    End Sub

    <Fact>
    Public Sub Update_ReportsFailedFileAndStaysOpen()
        MakeFiles(Folder, "autoloaderIP.config", "paradigmIP.config")
        Run(Sub(form)
                Browse(form, Folder)
                ' A folder in the file's place makes its rewrite fail.
                File.Delete(Folder & "\autoloaderIP.config")
                ' A directory with the file's name stays in place, and any attempt to write it as
                ' a file throws.
                Directory.CreateDirectory(Folder & "\autoloaderIP.config")
                form.btnUpdate.PerformClick()
                Assert.False(form.IsDisposed)
                Assert.True(form.Visible)
            End Sub)
        ' Entries are the browse dialog, then the per-file failure, then the summary, for three in
        ' all.
        Assert.StartsWith("Update Failed: This application failed to update 'autoloaderIP.config'.", Dialogs(1))
        Assert.StartsWith("Update Failed: The update failed due to one or more problems", Dialogs(2))
        Assert.Equal(3, Dialogs.Count)
        ' paradigmIP.config is still rewritten, so one file failing does not stop the other from
        ' being updated.
        Assert.Contains("simplicity.kassonkeller.com", File.ReadAllText(Folder & "\paradigmIP.config"))
    End Sub
End Class
