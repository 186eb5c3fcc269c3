<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class msdExtr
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
        Me.msdDialog = New System.Windows.Forms.OpenFileDialog
        Me.tRultText = New System.Windows.Forms.TextBox
        Me.bFileExtr = New System.Windows.Forms.Button
        Me.bFileOpen = New System.Windows.Forms.Button
        Me.extrDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.tFileName = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'msdDialog
        '
        '
        'tRultText
        '
        Me.tRultText.Enabled = False
        Me.tRultText.Location = New System.Drawing.Point(3, 30)
        Me.tRultText.Name = "tRultText"
        Me.tRultText.Size = New System.Drawing.Size(265, 21)
        Me.tRultText.TabIndex = 7
        '
        'bFileExtr
        '
        Me.bFileExtr.Location = New System.Drawing.Point(270, 30)
        Me.bFileExtr.Name = "bFileExtr"
        Me.bFileExtr.Size = New System.Drawing.Size(71, 21)
        Me.bFileExtr.TabIndex = 6
        Me.bFileExtr.Text = "추출하기"
        Me.bFileExtr.UseVisualStyleBackColor = True
        '
        'bFileOpen
        '
        Me.bFileOpen.Location = New System.Drawing.Point(270, 6)
        Me.bFileOpen.Name = "bFileOpen"
        Me.bFileOpen.Size = New System.Drawing.Size(71, 21)
        Me.bFileOpen.TabIndex = 5
        Me.bFileOpen.Text = "불러오기"
        Me.bFileOpen.UseVisualStyleBackColor = True
        '
        'tFileName
        '
        Me.tFileName.Enabled = False
        Me.tFileName.Location = New System.Drawing.Point(3, 4)
        Me.tFileName.Name = "tFileName"
        Me.tFileName.Size = New System.Drawing.Size(265, 21)
        Me.tFileName.TabIndex = 4
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(345, 56)
        Me.Controls.Add(Me.tRultText)
        Me.Controls.Add(Me.bFileExtr)
        Me.Controls.Add(Me.bFileOpen)
        Me.Controls.Add(Me.tFileName)
        Me.Name = "Form2"
        Me.Text = "MSD - 대사추출"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents msdDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tRultText As System.Windows.Forms.TextBox
    Friend WithEvents bFileExtr As System.Windows.Forms.Button
    Friend WithEvents bFileOpen As System.Windows.Forms.Button
    Friend WithEvents extrDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tFileName As System.Windows.Forms.TextBox
End Class
