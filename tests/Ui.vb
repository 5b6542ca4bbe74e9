''' <summary>
''' Drives the program's windows on the test's own thread. A timer answers each modal dialog the
''' code under test opens (message boxes, input boxes, file and print dialogs), in the order the
''' test queued the answers; one it did not expect is answered No, Cancel or OK.
''' </summary>
Public Class Ui
    Implements IDisposable

    Private ReadOnly Answers As New Queue(Of Tuple(Of String, String, Action(Of Form)))
    Private ReadOnly Handled As New HashSet(Of Form)
    Private WithEvents Clock As New Timer With {.Interval = 100}

    ''' <summary>
    ''' The dialogs answered so far, each as its title and, for a message box, its text.
    ''' </summary>
    Public ReadOnly Seen As New List(Of String)

    Public Sub New()
        Clock.Start()
    End Sub

    ''' <summary>
    ''' Queues the answer to the next dialog: Check sees it first, Text goes into its name or text
    ''' box, then Button is clicked; a dialog without that button is closed.
    ''' </summary>
    Public Sub Answer(ByVal Button As String, Optional ByVal Text As String = Nothing, Optional ByVal Check As Action(Of Form) = Nothing)
        Answers.Enqueue(Tuple.Create(Button, Text, Check))
    End Sub

    ''' <summary>
    ''' Pumps the thread's messages until Condition holds, for at most Seconds.
    ''' </summary>
    Public Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 20)
        Dim Until As Date = Date.Now.AddSeconds(Seconds)
        Do Until Condition()
            If Date.Now > Until Then Throw New TimeoutException("Waited " & Seconds & " s; dialogs seen: " & String.Join(" | ", Seen))
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Public Sub Pump(ByVal Milliseconds As Integer)
        Dim Until As Date = Date.Now.AddMilliseconds(Milliseconds)
        WaitFor(Function() Date.Now > Until)
    End Sub

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToList
            If Dialog.Modal AndAlso Dialog.Visible AndAlso Handled.Add(Dialog) Then
                ' A dialog object shows the same form each time, so it is answered again once hidden.
                AddHandler Dialog.VisibleChanged, Sub() If Not Dialog.Visible Then Handled.Remove(Dialog)
                Dim Reply As Tuple(Of String, String, Action(Of Form)) = If(Answers.Count > 0, Answers.Dequeue, Tuple.Create(Of String, String, Action(Of Form))(Nothing, Nothing, Nothing))
                Dim Message As Object = Dialog.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(Dialog)
                If Message Is Nothing Then Message = Find(Dialog, Function(c) TypeOf c Is TextBox)?.Text
                Seen.Add(Dialog.Text & ": " & Convert.ToString(Message))
                If Reply.Item3 IsNot Nothing Then Reply.Item3.Invoke(Dialog)
                If Reply.Item2 IsNot Nothing Then
                    Dim Box As Control = Find(Dialog, Function(c) TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)
                    If Box Is Nothing Then Box = Find(Dialog, Function(c) TypeOf c Is TextBox)
                    Box.Text = Reply.Item2
                End If
                Dim Names As String() = If(Reply.Item1 Is Nothing, {"No", "Cancel", "OK"}, {Reply.Item1})
                Dim Target As Control = Nothing
                For Each Name As String In Names
                    If Target Is Nothing Then Target = Find(Dialog, Function(c) TypeOf c Is Button AndAlso c.Text.Replace("&", "") = Name)
                Next
                If Target Is Nothing Then
                    Dialog.BeginInvoke(New Action(AddressOf Dialog.Close))
                Else
                    Dialog.BeginInvoke(New Action(AddressOf CType(Target, Button).PerformClick))
                End If
                Exit For
            End If
        Next
    End Sub

    Private Shared Function Find(ByVal Parent As Control, ByVal Match As Func(Of Control, Boolean)) As Control
        For Each Child As Control In Parent.Controls
            If Match(Child) Then Return Child
            Dim Inner As Control = Find(Child, Match)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        Clock.Dispose()
    End Sub
End Class
