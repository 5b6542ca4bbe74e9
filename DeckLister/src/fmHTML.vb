''' <summary>
''' Shows the given HTML text with the caret at the start and nothing selected.
''' </summary>
Public Class fmHTML
    Public Sub New(ByVal strHTML As String)
        InitializeComponent()
        txtHTML.Text = strHTML
        txtHTML.SelectionStart = 0
        txtHTML.SelectionLength = 0
    End Sub
End Class
