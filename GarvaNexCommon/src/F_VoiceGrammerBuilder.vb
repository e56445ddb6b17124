''' <summary>
''' The controls and layout are declared in this class's designer partial.
''' </summary>
Public Class F_VoiceGrammerBuilder

    ''' <summary>
    ''' Lets the user pick a grammar file and puts its full path into txtFile.
    ''' </summary>
    Private Sub btnSelectFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectFile.Click
        If ofdGrammer.ShowDialog(Me) = DialogResult.OK Then
            txtFile.Text = ofdGrammer.FileName
        End If
    End Sub
End Class
