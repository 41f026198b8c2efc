<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.chkalerts = New System.Windows.Forms.CheckBox()
        Me.chkstartup = New System.Windows.Forms.CheckBox()
        Me.btnok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chkalerts
        '
        Me.chkalerts.AutoSize = True
        Me.chkalerts.Location = New System.Drawing.Point(12, 12)
        Me.chkalerts.Name = "chkalerts"
        Me.chkalerts.Size = New System.Drawing.Size(247, 17)
        Me.chkalerts.TabIndex = 0
        Me.chkalerts.Text = "Warn two minutes before a scheduled process"
        Me.chkalerts.UseVisualStyleBackColor = True
        '
        'chkstartup
        '
        Me.chkstartup.AutoSize = True
        Me.chkstartup.Location = New System.Drawing.Point(12, 35)
        Me.chkstartup.Name = "chkstartup"
        Me.chkstartup.Size = New System.Drawing.Size(181, 17)
        Me.chkstartup.TabIndex = 1
        Me.chkstartup.Text = "Show the status icon at start-up"
        Me.chkstartup.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(197, 62)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(75, 23)
        Me.btnok.TabIndex = 2
        Me.btnok.Text = "OK"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AcceptButton = Me.btnok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 97)
        Me.Controls.Add(Me.chkalerts)
        Me.Controls.Add(Me.chkstartup)
        Me.Controls.Add(Me.btnok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.Text = "Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkalerts As System.Windows.Forms.CheckBox
    Friend WithEvents chkstartup As System.Windows.Forms.CheckBox
    Friend WithEvents btnok As System.Windows.Forms.Button

End Class
