''' <summary>
''' Shows licence text in a RichTextBox and offers buttons that open web pages or close the form. On
''' load, SetTextColorInRichTextBox colours and restyles every case-sensitive occurrence of fixed
''' phrases in that box. Links clicked in the box are opened through Process.Start. If a site button
''' cannot open its page, a message box is shown instead.
''' </summary>
Public Class GetaLic

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub

    Private Sub GetaLic_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ResizeRedraw = True
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Font

        '' Pass the TEXT, COLOR, and the RICHTEXTBOX CONTROL to the function
        Call SetTextColorInRichTextBox("Unlimited", Color.Red, RichTextBoxLic)
        Call SetTextColorInRichTextBox("life-time", Color.Red, RichTextBoxLic)
        Call SetTextColorInRichTextBox("CONTACT@AUTHOR.EXAMPLE", Color.Green, RichTextBoxLic)
    End Sub

    Private Sub Link_Clicked(sender As Object, e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBoxLic.LinkClicked
        Process.Start(e.LinkText)
    End Sub

    Public Function SetTextColorInRichTextBox(ByVal str As String, _
                                                  ByVal strColor As System.Drawing.Color, _
                                                  ByVal RichTextBoxControl As RichTextBox, _
                                                  Optional ByVal fontType As FontStyle = FontStyle.Bold)
        ' x is where the next search starts, and y is the index of the last match.
        Dim x As Integer, y As Integer
        Dim searchText As String = str
        ' Find scans from x to the end of the text.
        Dim endIndex As Integer = RichTextBoxControl.TextLength
        ' 1st firstIndex will be at 0
        x = 0
        ' Last occurrence of searchText -- case sensitive
        y = RichTextBoxControl.Text.LastIndexOf(searchText)
        Do While x <= y
            ' Find searchText between x and endIndex and select it
            RichTextBoxControl.Find(searchText, x, endIndex, RichTextBoxFinds.MatchCase)
            RichTextBoxControl.SelectionColor = strColor
            ' Set font
            RichTextBoxControl.SelectionFont = New Font(RichTextBoxControl.Font, fontType)
            ' Find for other words
            x = RichTextBoxControl.Text.IndexOf(searchText, x) + 1
        Loop
        ' Collapsing the selection leaves no highlighted text after colouring.
        RichTextBoxControl.SelectionLength = 0
        ' The result is always Nothing, and the Load handler discards it.
        Return Nothing
    End Function

    Private Sub Button_GotoSite_Click(sender As Object, e As EventArgs) Handles Button_GotoSite.Click
        Try
            Process.Start("https://www.author.example/")
        Catch ex As Exception
            MsgBox("Cannot open URL!" & vbNewLine & vbNewLine & "If any error message appears, and you want to check for price" & vbNewLine & _
                   "Please visit the site also you can contact me at contact@author.example", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error opening url!")
        End Try

    End Sub

    Private Sub Button_GetaLicence_Click(sender As Object, e As EventArgs) Handles Button_GetaLicence.Click
        Try
            Process.Start("https://www.author.example/par2multichecker")
        Catch ex As Exception
            MsgBox("Cannot open URL!" & vbNewLine & vbNewLine & "If any error message appears, and you want to get a licence" & vbNewLine & _
                   "Please visit the site also you can contact me at contact@author.example", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error opening url!")
        End Try

    End Sub

End Class
