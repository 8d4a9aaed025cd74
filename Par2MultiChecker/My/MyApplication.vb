' Handles a second launch of the single-instance app by restoring the main form from the tray and
' loading that launch's command-line paths into the form's drop list, then running the same
' processing used for dragged files.
Imports System.IO

Namespace My

    Partial Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        End Sub

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance

            ' A visible tray icon marks the form as sitting in the tray, so showing the form and
            ' hiding the icon restores the window.
            If My.Forms.Par2MultiChecker.NotifyIcon1.Visible = True Then
                My.Forms.Par2MultiChecker.Show()
                My.Forms.Par2MultiChecker.NotifyIcon1.Visible = False
            End If

            If e.CommandLine.Count > 0 Then

                Try

                    ' Both lists are cleared so only this launch's paths get processed.
                    My.Forms.Par2MultiChecker.ListBoxDropped.Items.Clear()
                    My.Forms.Par2MultiChecker.ListBoxPar2Draged.Items.Clear()

                    For Each argument As String In e.CommandLine
                        If System.IO.File.Exists(argument) Or (System.IO.Directory.Exists(argument)) Then
                            My.Forms.Par2MultiChecker.ListBoxDropped.Items.Add(argument)
                        Else
                            ' An argument that is neither an existing file nor folder is split on
                            ' semicolons, so "a.par2;;b.par2" adds "a.par2" and "b.par2" and skips
                            ' the empty piece; the parts are not checked for existence.
                            For Each pathPart As String In argument.Split(";"c)
                                If pathPart <> "" Then My.Forms.Par2MultiChecker.ListBoxDropped.Items.Add(pathPart)
                            Next
                        End If
                    Next

                    ' Any exception here is swallowed, which can leave the lists partly filled
                    ' with no message.
                    My.Forms.Par2MultiChecker.DragDropFiles()

                Catch ex As Exception

                End Try

                ' Clear is only ever enabled here, never disabled.
                If My.Forms.Par2MultiChecker.Par2ListView.Items.Count() > 0 Then My.Forms.Par2MultiChecker.ToolButton_Clear.Enabled = True

            End If

        End Sub

    End Class

End Namespace
