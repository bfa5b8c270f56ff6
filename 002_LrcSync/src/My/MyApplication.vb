' Reports exceptions that escape to the application. Before the main form is visible, the error is
' shown and the app exits. Once the form is visible, the user chooses whether to keep running, and
' a flag stops a second prompt from stacking on the first.
Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' True while the keep-running prompt is open, so an exception raised meanwhile skips the
        ''' prompt and leaves the app running.
        ''' </summary>
        Private _showingError As Boolean = False

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ' No visible main form means startup failed and there is no work to save.
            If MainForm Is Nothing OrElse Not MainForm.Visible Then
                e.ExitApplication = True
                ' Any failure in showing the message is swallowed so the exit still happens.
                Try
                    MessageBox.Show("LrcSync could not start:" & vbCrLf & vbCrLf & e.Exception.Message, "LrcSync", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Catch ex As Exception
                End Try
            Else
                e.ExitApplication = False
                If Not _showingError Then
                    _showingError = True
                    Try
                        If MessageBox.Show("An unexpected error occurred:" & vbCrLf & vbCrLf & e.Exception.Message & vbCrLf & vbCrLf & "Keep LrcSync running so you can save your work?" & vbCrLf & "(No closes LrcSync.)", "LrcSync", MessageBoxButtons.YesNo, MessageBoxIcon.Hand) = DialogResult.No Then
                            e.ExitApplication = True
                        End If
                    Catch ex As Exception
                    Finally
                        ' Cleared in Finally so later errors can prompt again even if the box
                        ' threw.
                        _showingError = False
                    End Try
                End If
            End If
        End Sub

    End Class
End Namespace
