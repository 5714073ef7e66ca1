''' <summary>
''' Version dialog whose close button and home-page link both run inside Try blocks, so any
''' exception is shown in a message box instead of escaping the handler.
''' </summary>
Public Class frmVersion
    Private Sub btClose_Click(sender As Object, e As EventArgs) Handles btClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub llbHomePage_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbHomePage.LinkClicked
        Try
            ' If the page cannot be opened, the Catch below shows the exception text.
            System.Diagnostics.Process.Start("http://www.author-site.example/")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub
End Class
