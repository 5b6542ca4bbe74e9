''' <summary>
''' Help > Activate: stores a key only when it verifies.
''' </summary>
Public Class fmRegister

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Key As String = txtKey.Text.Trim

        If Serial.VerifyKey(Serial.AppType.DeckLister, Key) Then
            My.Settings.SerialKey = Key
            My.Settings.Save()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            lblInvalid.Text = "That key is not valid."
        End If
    End Sub

End Class
