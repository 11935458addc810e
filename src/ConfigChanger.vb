''' <summary>
''' A Windows form that overwrites two XML configuration files in an install folder so both point at
''' one fixed remote server. On load it tries a hard-coded default folder; otherwise the user picks
''' one with a folder browser. isFolderValid decides whether the Update button is enabled by
''' requiring that both autoloaderIP.config and paradigmIP.config already exist there. Update
''' rewrites each file in its own Try block, so a failure on the first still lets the second be
''' attempted, and a shared success flag decides whether the form closes or reports failure.
''' </summary>
Public Class ConfigChanger

    Private Sub ConfigChanger_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'auto detection of the SimplicityPlus folder
        If (isFolderValid("C:\Program Files\ValvoNo\ValvoNoParadigmPlus")) Then
            txtSimplicityFolder.Text = "C:\Program Files\ValvoNo\ValvoNoParadigmPlus"
            ' Setting SelectedPath makes the browser open on this folder if the user clicks Browse
            ' later.
            fbdFolderBrowser.SelectedPath = "C:\Program Files\ValvoNo\ValvoNoParadigmPlus"
            lblFolderComment.Text = "SimplicityPlus folder auto-detected!"
            txtSimplicityFolder.BackColor = Color.LightGreen
            btnUpdate.Enabled = True
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

            ' Cancelling the dialog falls through the Select, leaving the current text and
            ' validation state unchanged.
            Select Case fbdFolderBrowser.ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    txtSimplicityFolder.Text = (fbdFolderBrowser.SelectedPath)

                    ' now we validate the folder to make sure its the right one
                    validateSimplicityFolder()
            End Select
       
    End Sub

    Private Sub validateSimplicityFolder()

            ' Colour, Update button and label are set together, so the form always reflects the
            ' most recent check.
            If (isFolderValid(txtSimplicityFolder.Text)) Then
                txtSimplicityFolder.BackColor = Color.LightGreen
                btnUpdate.Enabled = True
                lblFolderComment.Text = "A valid folder has been selected."
            Else
                txtSimplicityFolder.BackColor = Color.LightPink
                btnUpdate.Enabled = False
                lblFolderComment.Text = "An invalid folder has been selected."
            End If
        
    End Sub

    Private Function isFolderValid(ByVal strFolderPath As String) As Boolean

        ' All three checks must pass; an existing folder missing either file returns False.
        If (System.IO.Directory.Exists(strFolderPath)) Then

            If (System.IO.File.Exists(strFolderPath & "\autoloaderIP.config")) Then

                If (System.IO.File.Exists(strFolderPath & "\paradigmIP.config")) Then

                    Return True

                End If
            End If
        End If

        Return False

    End Function

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click


        ' This is where we do the actual updating of the config files.
        ' Basically, we rewrite them with all requried data.


        Dim blnSuccess As Boolean = True

        ' Declared outside both Try blocks so each Catch can close a writer opened before the
        ' failure. If the second constructor throws, this still holds the first, already closed
        ' writer, and the nested Try swallows any error from closing it again.
        Dim objWriter As System.IO.StreamWriter = Nothing


        ' writing to the autoloaderIP.config file
        Try

            ' Opening with only a path overwrites the existing file, so its whole content is
            ' replaced, not edited.
            objWriter = New System.IO.StreamWriter(txtSimplicityFolder.Text & "\autoloaderIP.config")

            objWriter.WriteLine("<CONFIGURATION>  ")
            objWriter.WriteLine(vbTab & "<config RemoteServer1=" & ControlChars.Quote & "http://simplicity.kassonkeller.com" & ControlChars.Quote & "/>")
            objWriter.Write("</CONFIGURATION>")

            objWriter.Close()
        Catch ex As Exception

            blnSuccess = False

            Try
                If Not objWriter Is Nothing Then
                    objWriter.Close()
                End If
            Catch ex2 As Exception
            End Try

            ' The exception type, message and stack trace are shown in the dialog.
            MessageBox.Show("This application failed to update 'autoloaderIP.config'." & vbCrLf & "This is most likely due to a lack of Windows permissions," & vbCrLf & "or another program is using the file this program is trying to modify." _
             & vbCrLf & vbCrLf & "The error information is displayed below:" & vbCrLf & vbCrLf & ex.GetType.ToString() & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, "Update Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try


        ' writing to the paradigmIP.config file

        Try

            objWriter = New System.IO.StreamWriter(txtSimplicityFolder.Text & "\paradigmIP.config")

            objWriter.WriteLine("<CONFIGURATION>  ")
            objWriter.WriteLine(vbTab & "<config RemoteServer1=" & ControlChars.Quote & "http://simplicity.kassonkeller.com" & ControlChars.Quote & "/>" & vbTab)
            objWriter.WriteLine(vbTab & "<config SqlSeverConnectionString=" & ControlChars.Quote & "server=simplicity.kassonkeller.com" & ControlChars.Quote & "/>")
            objWriter.Write("</CONFIGURATION>")

            objWriter.Close()

        Catch ex As Exception

            blnSuccess = False

            Try
                If Not objWriter Is Nothing Then
                    objWriter.Close()
                End If
            Catch ex2 As Exception
            End Try

            MessageBox.Show("This application failed to update 'paradigmIP.config'." & vbCrLf & "This is most likely due to a lack of Windows permissions," & vbCrLf & "or another program is using the file this program is trying to modify." _
             & vbCrLf & vbCrLf & "The error information is displayed below:" & vbCrLf & vbCrLf & ex.GetType.ToString() & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, "Update Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try


        ' Either failed write clears the flag. If only the second write fails, the first file
        ' stays rewritten, but failure is still reported and the form stays open so the user can
        ' retry.
        If blnSuccess = True Then
            MessageBox.Show("Configuration files have been updated successfully!" & vbCrLf & vbCrLf & "Have a nice day!", "Update Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' The form closes only after both files were written without an exception.
            Me.Close()
        Else
            MessageBox.Show("The update failed due to one or more problems while attempting to rewrite the configuration files.", "Update Failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If


    End Sub
End Class
