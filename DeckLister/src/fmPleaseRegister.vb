''' <summary>
''' The reminder shown while no valid key is stored. It keeps the 30-day trial: the first showing
''' starts it, and from the 31st day on it marks the trial expired.
''' </summary>
Public Class fmPleaseRegister

    Private Const TrialDays As Integer = 30

    Private Sub fmPleaseRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not My.Settings.TrialStartDate.HasValue Then
            My.Settings.TrialStartDate = Date.Today
        End If

        Dim DaysLeft As Integer = TrialDays - (Date.Today - My.Settings.TrialStartDate.Value.Date).Days
        If DaysLeft <= 0 Then
            My.Settings.TrialExpired = True
            lblTrial.Text = "Your trial has ended. Saving, printing, exporting and analysing stay off until you activate Deck Lister (Help > Activate)."
        Else
            lblTrial.Text = "Deck Lister is not registered. You have " & DaysLeft & " trial days left."
        End If
        My.Settings.Save()
    End Sub

End Class
