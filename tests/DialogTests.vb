Imports DeckLister.Dal

''' <summary>
''' These tests build the program's dialogs directly and read their controls. Settings is the shared
''' default settings object, so Dispose resets the trial values and saves them for the tests that
''' follow.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    Private ReadOnly Settings As DeckLister.My.MySettings = DeckLister.My.MySettings.Default

    Public Sub New()
        Ready()
    End Sub

    ''' <summary>
    ''' Show followed by DoEvents lets the form's load code fill the label before it is read, and
    ''' Using then disposes the form.
    ''' </summary>
    Private Function ShowReminder() As String
        Using Reminder As New fmPleaseRegister
            Reminder.Show()
            Application.DoEvents()
            Return Reminder.lblTrial.Text
        End Using
    End Function

    <Fact>
    Public Sub TheTrialStartsAtTheFirstReminderAndEndsOnDay31()
        Settings.TrialStartDate = Nothing
        Assert.Contains("30 trial days left", ShowReminder())
        ' Reload reads the stored settings again, which proves the first reminder saved today's
        ' date rather than only setting it in memory.
        Settings.Reload()
        Assert.Equal(Date.Today, Settings.TrialStartDate.Value)

        Settings.TrialStartDate = Date.Today.AddDays(-29)
        ' A start 29 days ago leaves 30 − 29 = 1 day. At 30 days the count reaches zero, the trial
        ' ends, and the expiry is saved too.
        Assert.Contains("1 trial days left", ShowReminder())
        Assert.False(Settings.TrialExpired)

        Settings.TrialStartDate = Date.Today.AddDays(-30)
        Assert.Contains("trial has ended", ShowReminder())
        Settings.Reload()
        Assert.True(Settings.TrialExpired)
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("ABCD-EFGH-IJKL-MNOP")>
    Public Sub RegisterRefusesABadKeyAndStaysOpen(ByVal Key As String)
        Settings.SerialKey = ""
        Using Register As New fmRegister
            Register.Show()
            Register.txtKey.Text = Key
            ' A refused key must leave the form shown, its DialogResult at None and the stored key
            ' empty.
            Register.btnOK.PerformClick()
            Application.DoEvents()

            Assert.Contains("not valid", Register.lblInvalid.Text)
            Assert.True(Register.Visible)
            Assert.Equal(DialogResult.None, Register.DialogResult)
        End Using
        Settings.Reload()
        Assert.Equal("", Settings.SerialKey)
    End Sub

    <Fact>
    Public Sub ProxyListLeavesOutCardsSetToZero()
        Using Proxies As New fmPrintDeckAsProxies(SampleDeck())
            ' Cells(1) is the quantity column, and rows follow deck order. Llanowar Elves goes to
            ' 0 and drops out, and Forest goes from 4 to 1.
            Proxies.grdCards.Rows(0).Cells(1).Value = "0"
            Proxies.grdCards.Rows(2).Cells(1).Value = "1"

            Assert.Equal("Giant Growth x2, Forest x1, Pacifism x3", Cards(Proxies.CardList))
        End Using
    End Sub

    <Fact>
    Public Sub CompositionNeedsTenCards()
        Cache("Forest", "Basic Land - Forest", "", 0, "Land")
        Dim Small As New Deck With {.Name = "Lands"}
        Small.CardList.Add(New DeckCard("Forest", 5))
        ' The second entry differs only in case. 5 + 4 = 9 is below ten, while 5 + 5 = 10 is
        ' enough, and all ten count as Land.
        Small.CardList.Add(New DeckCard("forest", 4))

        Assert.True(New fmDeckComposition(Small).NotEnoughCards)

        Small.CardList(1).Quantity = 5
        Using Composition As New fmDeckComposition(Small)
            Assert.False(Composition.NotEnoughCards)
            Assert.Contains("Land: 10 (100%)", Composition.txtComposition.Text)
        End Using
    End Sub

    <Fact>
    Public Sub HandIsSetFromEightCardsAndReleasesThePicturesItReplaces()
        Cache("Forest", "Basic Land - Forest", "", 0, "Land")
        Using Hand As New fmOpeningHand(Nothing, False)
            Hand.SetCards(Enumerable.Repeat(New DeckCard("Forest", 1), 8).ToList)
            ' Eight cards fill the seven hand pictures and the first draw, which leaves the other
            ' two draws empty.
            Assert.Equal({True, False, False}, {Hand.Draw1, Hand.Draw2, Hand.Draw3}.Select(Function(p) p.Image IsNot Nothing))

            Dim First As Image = Hand.Hand1.Image
            Hand.SetCards(Enumerable.Repeat(New DeckCard("Forest", 1), 9).ToList)
            ' Dealing again must dispose the earlier picture, and a disposed GDI+ image throws
            ' ArgumentException when its Width is read.
            Assert.Throws(Of ArgumentException)(Function() First.Width)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Settings.TrialStartDate = Nothing
        Settings.TrialExpired = False
        Settings.Save()
    End Sub
End Class
