' Saves the current deck to a user-chosen file through the exporter a caller passes in, and
' handles the update-check menu items.
Imports DeckLister.Dal
Imports DeckLister.Import
Imports DeckLister.Export
Imports DeckLister.IO

Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog

#Region "Specific Exporters"

    ''' <summary>
    ''' Does nothing when the grid is empty; a cancelled dialog leaves the file name and the
    ''' ChangesMade flag unchanged.
    ''' </summary>
    Private Sub ExportDeck(ByVal Filter As String, ByVal Exporter As I_DeckExporter)
        If Me.grdMain.Rows.Count > 0 Then
            sfd.Filter = Filter
            sfd.FileName = CleanBadCharacters(CurrentDeck.Name)
            sfd.InitialDirectory = General.InitialDirectory & "\Decks"
            If sfd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The file name is stored before saving, so it stays set even if SaveDeck throws,
                ' while ChangesMade is cleared only after SaveDeck returns.
                General.CurrentFileName = sfd.FileName
                Exporter.SaveDeck(General.CurrentFileName, CurrentDeck)
                Me.ChangesMade = False
            End If
        End If
    End Sub

#End Region

#Region "Menu and Toolbar Handlers"

    Private m_VersionCheck As Boolean

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        ' Stores the checked state as Boolean text, such as "True".
        Dal.PrefsDataAccess.Save("CheckForUpdates", CheckForUpdatesToolStripMenuItem.Checked.ToString())
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem1.Click
        m_VersionCheck = True
    End Sub

#End Region 'Menu and Toolbar Handlers

End Class
