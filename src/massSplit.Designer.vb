<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class massSplit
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
        Me.tFileName = New System.Windows.Forms.TextBox
        Me.bFileOpen = New System.Windows.Forms.Button
        Me.bFileSplt = New System.Windows.Forms.Button
        Me.massDialog = New System.Windows.Forms.OpenFileDialog
        Me.tRultText = New System.Windows.Forms.TextBox
        Me.extrDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.statusBar = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'tFileName
        '
        Me.tFileName.Enabled = False
        Me.tFileName.Location = New System.Drawing.Point(2, 4)
        Me.tFileName.Name = "tFileName"
        Me.tFileName.Size = New System.Drawing.Size(265, 21)
        Me.tFileName.TabIndex = 0
        '
        'bFileOpen
        '
        Me.bFileOpen.Location = New System.Drawing.Point(269, 5)
        Me.bFileOpen.Name = "bFileOpen"
        Me.bFileOpen.Size = New System.Drawing.Size(71, 21)
        Me.bFileOpen.TabIndex = 1
        Me.bFileOpen.Text = "불러오기"
        Me.bFileOpen.UseVisualStyleBackColor = True
        '
        'bFileSplt
        '
        Me.bFileSplt.Location = New System.Drawing.Point(269, 29)
        Me.bFileSplt.Name = "bFileSplt"
        Me.bFileSplt.Size = New System.Drawing.Size(71, 21)
        Me.bFileSplt.TabIndex = 2
        Me.bFileSplt.Text = "분리하기"
        Me.bFileSplt.UseVisualStyleBackColor = True
        '
        'massDialog
        '
        '
        'tRultText
        '
        Me.tRultText.Enabled = False
        Me.tRultText.Location = New System.Drawing.Point(2, 29)
        Me.tRultText.Name = "tRultText"
        Me.tRultText.Size = New System.Drawing.Size(265, 21)
        Me.tRultText.TabIndex = 3
        '
        'extrDialog
        '
        '
        'statusBar
        '
        Me.statusBar.BackColor = System.Drawing.SystemColors.ControlLight
        Me.statusBar.Location = New System.Drawing.Point(2, 52)
        Me.statusBar.Name = "statusBar"
        Me.statusBar.Size = New System.Drawing.Size(338, 19)
        Me.statusBar.TabIndex = 4
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(341, 73)
        Me.Controls.Add(Me.statusBar)
        Me.Controls.Add(Me.tRultText)
        Me.Controls.Add(Me.bFileSplt)
        Me.Controls.Add(Me.bFileOpen)
        Me.Controls.Add(Me.tFileName)
        Me.Name = "Form1"
        Me.Text = "MASS 분리기"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tFileName As System.Windows.Forms.TextBox
    Friend WithEvents bFileOpen As System.Windows.Forms.Button
    Friend WithEvents bFileSplt As System.Windows.Forms.Button
    Friend WithEvents massDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tRultText As System.Windows.Forms.TextBox
    Friend WithEvents extrDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents statusBar As System.Windows.Forms.ProgressBar

End Class
