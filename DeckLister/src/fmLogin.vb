Imports DeckLister.Dal

Public Class fmLogin

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Private Methods"

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        ' Passes the typed credentials to the caller through the public properties.
        Password = txtPassword.Text
        Username = txtUsername.Text
        ' Saving empty strings when unchecked clears any credentials kept from an earlier login.
        If chkKeepLogin.Checked Then
            PrefsDataAccess.Save("UserName", Username)
            PrefsDataAccess.Save("Password", Password)
        Else
            PrefsDataAccess.Save("UserName", String.Empty)
            PrefsDataAccess.Save("Password", String.Empty)
        End If
    End Sub

    Private Sub fmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtUsername.Focus()
        ' Starts checked only if a non-empty user name is stored, matching the last choice made at
        ' OK.
        chkKeepLogin.Checked = PrefsDataAccess.GetOneByKey("UserName").Value.Length > 0
    End Sub

#End Region

#Region "Public Properties"

    Public Property Password() As String
    Public Property Username() As String

#End Region

End Class
