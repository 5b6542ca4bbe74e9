Partial Class fmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents CheckForUpdatesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrPopupFade As System.Windows.Forms.Timer
End Class
