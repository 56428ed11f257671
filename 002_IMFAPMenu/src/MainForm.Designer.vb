<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.ButtonShowHot = New System.Windows.Forms.Button()
        Me.ButtonSaveHot = New System.Windows.Forms.Button()
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.ButtonClearHot = New System.Windows.Forms.Button()
        Me.CloseImfapCheckBox = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'ButtonShowHot
        '
        Me.ButtonShowHot.Location = New System.Drawing.Point(12, 12)
        Me.ButtonShowHot.Name = "ButtonShowHot"
        Me.ButtonShowHot.Size = New System.Drawing.Size(75, 35)
        Me.ButtonShowHot.TabIndex = 0
        Me.ButtonShowHot.Text = "Show Hot Lists"
        Me.ButtonShowHot.UseVisualStyleBackColor = True
        '
        'ButtonSaveHot
        '
        Me.ButtonSaveHot.Location = New System.Drawing.Point(98, 12)
        Me.ButtonSaveHot.Name = "ButtonSaveHot"
        Me.ButtonSaveHot.Size = New System.Drawing.Size(75, 35)
        Me.ButtonSaveHot.TabIndex = 1
        Me.ButtonSaveHot.Text = "Save Hot Lists"
        Me.ButtonSaveHot.UseVisualStyleBackColor = True
        '
        'ButtonExit
        '
        Me.ButtonExit.Location = New System.Drawing.Point(98, 104)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(75, 23)
        Me.ButtonExit.TabIndex = 3
        Me.ButtonExit.Text = "Exit"
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'ButtonClearHot
        '
        Me.ButtonClearHot.Location = New System.Drawing.Point(184, 12)
        Me.ButtonClearHot.Name = "ButtonClearHot"
        Me.ButtonClearHot.Size = New System.Drawing.Size(75, 34)
        Me.ButtonClearHot.TabIndex = 2
        Me.ButtonClearHot.Text = "Clear Hot Lists"
        Me.ButtonClearHot.UseVisualStyleBackColor = True
        '
        'CloseImfapCheckBox
        '
        Me.CloseImfapCheckBox.AutoSize = True
        Me.CloseImfapCheckBox.Checked = True
        Me.CloseImfapCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CloseImfapCheckBox.Location = New System.Drawing.Point(55, 69)
        Me.CloseImfapCheckBox.Name = "CloseImfapCheckBox"
        Me.CloseImfapCheckBox.Size = New System.Drawing.Size(162, 17)
        Me.CloseImfapCheckBox.TabIndex = 4
        Me.CloseImfapCheckBox.Text = "Close IMF Archive Processor"
        Me.CloseImfapCheckBox.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(271, 139)
        Me.Controls.Add(Me.CloseImfapCheckBox)
        Me.Controls.Add(Me.ButtonClearHot)
        Me.Controls.Add(Me.ButtonExit)
        Me.Controls.Add(Me.ButtonSaveHot)
        Me.Controls.Add(Me.ButtonShowHot)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.Text = "IMFAP Menu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonShowHot As System.Windows.Forms.Button
    Friend WithEvents ButtonSaveHot As System.Windows.Forms.Button
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
    Friend WithEvents ButtonClearHot As System.Windows.Forms.Button
    Friend WithEvents CloseImfapCheckBox As System.Windows.Forms.CheckBox

End Class
