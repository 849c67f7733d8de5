<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Me.timerCheck = New System.Windows.Forms.Timer(Me.components)
        Me.btnStart = New System.Windows.Forms.Button()
        Me.lblTotalRuns = New System.Windows.Forms.Label()
        Me.rtbLink = New System.Windows.Forms.TextBox()
        Me.rtbDebug = New System.Windows.Forms.RichTextBox()
        Me.gbEdit = New System.Windows.Forms.GroupBox()
        Me.rtbDiscord = New System.Windows.Forms.RichTextBox()
        Me.gbEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'timerCheck
        '
        Me.timerCheck.Interval = 180000
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(2, 49)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(116, 53)
        Me.btnStart.TabIndex = 0
        Me.btnStart.Text = "START"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'lblTotalRuns
        '
        Me.lblTotalRuns.AutoSize = True
        Me.lblTotalRuns.Location = New System.Drawing.Point(7, 16)
        Me.lblTotalRuns.Name = "lblTotalRuns"
        Me.lblTotalRuns.Size = New System.Drawing.Size(13, 13)
        Me.lblTotalRuns.TabIndex = 1
        Me.lblTotalRuns.Text = "-"
        '
        'rtbLink
        '
        Me.rtbLink.Location = New System.Drawing.Point(162, 12)
        Me.rtbLink.Name = "rtbLink"
        Me.rtbLink.Size = New System.Drawing.Size(360, 20)
        Me.rtbLink.TabIndex = 2
        '
        'rtbDebug
        '
        Me.rtbDebug.Location = New System.Drawing.Point(162, 38)
        Me.rtbDebug.Name = "rtbDebug"
        Me.rtbDebug.ReadOnly = True
        Me.rtbDebug.Size = New System.Drawing.Size(360, 59)
        Me.rtbDebug.TabIndex = 4
        Me.rtbDebug.Text = ""
        '
        'gbEdit
        '
        Me.gbEdit.Controls.Add(Me.lblTotalRuns)
        Me.gbEdit.Controls.Add(Me.btnStart)
        Me.gbEdit.Location = New System.Drawing.Point(12, 12)
        Me.gbEdit.Name = "gbEdit"
        Me.gbEdit.Size = New System.Drawing.Size(144, 108)
        Me.gbEdit.TabIndex = 5
        Me.gbEdit.TabStop = False
        Me.gbEdit.Text = "Edit"
        '
        'rtbDiscord
        '
        Me.rtbDiscord.Location = New System.Drawing.Point(12, 126)
        Me.rtbDiscord.Name = "rtbDiscord"
        Me.rtbDiscord.Size = New System.Drawing.Size(510, 141)
        Me.rtbDiscord.TabIndex = 6
        Me.rtbDiscord.Text = ""
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 281)
        Me.Controls.Add(Me.rtbDiscord)
        Me.Controls.Add(Me.gbEdit)
        Me.Controls.Add(Me.rtbDebug)
        Me.Controls.Add(Me.rtbLink)
        Me.Name = "Form1"
        Me.Text = "Black Desert Popup Manager"
        Me.gbEdit.ResumeLayout(False)
        Me.gbEdit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents timerCheck As Timer
    Friend WithEvents btnStart As Button
    Friend WithEvents lblTotalRuns As Label
    Friend WithEvents rtbLink As TextBox
    Friend WithEvents rtbDebug As RichTextBox
    Friend WithEvents gbEdit As GroupBox
    Friend WithEvents rtbDiscord As RichTextBox
End Class
