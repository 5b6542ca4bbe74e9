<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmOpeningHand
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Hand7 = New System.Windows.Forms.PictureBox()
        Me.Hand6 = New System.Windows.Forms.PictureBox()
        Me.Hand3 = New System.Windows.Forms.PictureBox()
        Me.Hand2 = New System.Windows.Forms.PictureBox()
        Me.Hand1 = New System.Windows.Forms.PictureBox()
        Me.Hand4 = New System.Windows.Forms.PictureBox()
        Me.Hand5 = New System.Windows.Forms.PictureBox()
        Me.pnlHand = New System.Windows.Forms.Panel()
        Me.pnlDraw = New System.Windows.Forms.Panel()
        Me.pnlHide = New System.Windows.Forms.Panel()
        Me.lblHide = New System.Windows.Forms.Label()
        Me.Draw3 = New System.Windows.Forms.PictureBox()
        Me.Draw2 = New System.Windows.Forms.PictureBox()
        Me.Draw1 = New System.Windows.Forms.PictureBox()
        Me.btnGo = New System.Windows.Forms.Button()
        CType(Me.Hand7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Hand6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Hand3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Hand2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Hand1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Hand4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Hand5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHand.SuspendLayout()
        Me.pnlDraw.SuspendLayout()
        Me.pnlHide.SuspendLayout()
        CType(Me.Draw3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Draw2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Draw1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Hand7
        '
        Me.Hand7.Location = New System.Drawing.Point(130, 187)
        Me.Hand7.Name = "Hand7"
        Me.Hand7.Size = New System.Drawing.Size(175, 250)
        Me.Hand7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Hand7.TabIndex = 4
        Me.Hand7.TabStop = False
        '
        'Hand6
        '
        Me.Hand6.Location = New System.Drawing.Point(110, 157)
        Me.Hand6.Name = "Hand6"
        Me.Hand6.Size = New System.Drawing.Size(175, 250)
        Me.Hand6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Hand6.TabIndex = 3
        Me.Hand6.TabStop = False
        '
        'Hand3
        '
        Me.Hand3.Location = New System.Drawing.Point(50, 67)
        Me.Hand3.Name = "Hand3"
        Me.Hand3.Size = New System.Drawing.Size(175, 250)
        Me.Hand3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Hand3.TabIndex = 2
        Me.Hand3.TabStop = False
        '
        'Hand2
        '
        Me.Hand2.Location = New System.Drawing.Point(30, 37)
        Me.Hand2.Name = "Hand2"
        Me.Hand2.Size = New System.Drawing.Size(175, 250)
        Me.Hand2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Hand2.TabIndex = 1
        Me.Hand2.TabStop = False
        '
        'Hand1
        '
        Me.Hand1.Location = New System.Drawing.Point(10, 7)
        Me.Hand1.Name = "Hand1"
        Me.Hand1.Size = New System.Drawing.Size(175, 250)
        Me.Hand1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Hand1.TabIndex = 0
        Me.Hand1.TabStop = False
        '
        'Hand4
        '
        Me.Hand4.Location = New System.Drawing.Point(70, 97)
        Me.Hand4.Name = "Hand4"
        Me.Hand4.Size = New System.Drawing.Size(175, 250)
        Me.Hand4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Hand4.TabIndex = 5
        Me.Hand4.TabStop = False
        '
        'Hand5
        '
        Me.Hand5.Location = New System.Drawing.Point(90, 127)
        Me.Hand5.Name = "Hand5"
        Me.Hand5.Size = New System.Drawing.Size(175, 250)
        Me.Hand5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Hand5.TabIndex = 6
        Me.Hand5.TabStop = False
        '
        'pnlHand
        '
        Me.pnlHand.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHand.Controls.Add(Me.Hand7)
        Me.pnlHand.Controls.Add(Me.Hand6)
        Me.pnlHand.Controls.Add(Me.Hand5)
        Me.pnlHand.Controls.Add(Me.Hand4)
        Me.pnlHand.Controls.Add(Me.Hand3)
        Me.pnlHand.Controls.Add(Me.Hand2)
        Me.pnlHand.Controls.Add(Me.Hand1)
        Me.pnlHand.Location = New System.Drawing.Point(5, 5)
        Me.pnlHand.Name = "pnlHand"
        Me.pnlHand.Size = New System.Drawing.Size(315, 447)
        Me.pnlHand.TabIndex = 7
        '
        'pnlDraw
        '
        Me.pnlDraw.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDraw.Controls.Add(Me.pnlHide)
        Me.pnlDraw.Controls.Add(Me.Draw3)
        Me.pnlDraw.Controls.Add(Me.Draw2)
        Me.pnlDraw.Controls.Add(Me.Draw1)
        Me.pnlDraw.Location = New System.Drawing.Point(325, 5)
        Me.pnlDraw.Name = "pnlDraw"
        Me.pnlDraw.Size = New System.Drawing.Size(236, 327)
        Me.pnlDraw.TabIndex = 8
        '
        'pnlHide
        '
        Me.pnlHide.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlHide.Controls.Add(Me.lblHide)
        Me.pnlHide.Location = New System.Drawing.Point(10, 7)
        Me.pnlHide.Name = "pnlHide"
        Me.pnlHide.Size = New System.Drawing.Size(236, 327)
        Me.pnlHide.TabIndex = 10
        '
        'lblHide
        '
        Me.lblHide.AutoSize = True
        Me.lblHide.Location = New System.Drawing.Point(42, 139)
        Me.lblHide.Name = "lblHide"
        Me.lblHide.Size = New System.Drawing.Size(150, 13)
        Me.lblHide.TabIndex = 0
        Me.lblHide.Text = "Click To Reveal Next 3 Draws"
        '
        'Draw3
        '
        Me.Draw3.Location = New System.Drawing.Point(50, 67)
        Me.Draw3.Name = "Draw3"
        Me.Draw3.Size = New System.Drawing.Size(175, 250)
        Me.Draw3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Draw3.TabIndex = 2
        Me.Draw3.TabStop = False
        '
        'Draw2
        '
        Me.Draw2.Location = New System.Drawing.Point(30, 37)
        Me.Draw2.Name = "Draw2"
        Me.Draw2.Size = New System.Drawing.Size(175, 250)
        Me.Draw2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Draw2.TabIndex = 1
        Me.Draw2.TabStop = False
        '
        'Draw1
        '
        Me.Draw1.Location = New System.Drawing.Point(10, 7)
        Me.Draw1.Name = "Draw1"
        Me.Draw1.Size = New System.Drawing.Size(175, 250)
        Me.Draw1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Draw1.TabIndex = 0
        Me.Draw1.TabStop = False
        '
        'btnGo
        '
        Me.btnGo.Location = New System.Drawing.Point(325, 337)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(236, 115)
        Me.btnGo.TabIndex = 9
        Me.btnGo.Text = "Shuffle && Draw"
        Me.btnGo.UseVisualStyleBackColor = True
        '
        'fmOpeningHand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(566, 457)
        Me.Controls.Add(Me.btnGo)
        Me.Controls.Add(Me.pnlDraw)
        Me.Controls.Add(Me.pnlHand)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmOpeningHand"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Opening Hand"
        CType(Me.Hand7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Hand6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Hand3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Hand2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Hand1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Hand4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Hand5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHand.ResumeLayout(False)
        Me.pnlDraw.ResumeLayout(False)
        Me.pnlHide.ResumeLayout(False)
        Me.pnlHide.PerformLayout()
        CType(Me.Draw3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Draw2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Draw1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Hand1 As System.Windows.Forms.PictureBox
    Friend WithEvents Hand2 As System.Windows.Forms.PictureBox
    Friend WithEvents Hand3 As System.Windows.Forms.PictureBox
    Friend WithEvents Hand6 As System.Windows.Forms.PictureBox
    Friend WithEvents Hand7 As System.Windows.Forms.PictureBox
    Friend WithEvents Hand4 As System.Windows.Forms.PictureBox
    Friend WithEvents Hand5 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlHand As System.Windows.Forms.Panel
    Friend WithEvents pnlDraw As System.Windows.Forms.Panel
    Friend WithEvents Draw3 As System.Windows.Forms.PictureBox
    Friend WithEvents Draw2 As System.Windows.Forms.PictureBox
    Friend WithEvents Draw1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents pnlHide As System.Windows.Forms.Panel
    Friend WithEvents lblHide As System.Windows.Forms.Label
End Class
