<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmCali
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmCali))
        Me.btnUp = New System.Windows.Forms.Button
        Me.btnDown = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnUp
        '
        Me.btnUp.Location = New System.Drawing.Point(35, 66)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(104, 21)
        Me.btnUp.TabIndex = 0
        Me.btnUp.Text = "Increase Size"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDown.Location = New System.Drawing.Point(145, 66)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(104, 21)
        Me.btnDown.TabIndex = 1
        Me.btnDown.Text = "Reduce Size"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(35, 93)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 21)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Move Up"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(241, 48)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "You can use the controls below to manually set the zones.  Position the red circl" & _
            "e on the outer edges of the fiber."
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(145, 93)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(104, 21)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Move Down"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(35, 120)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(104, 21)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Move Left"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(145, 120)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(104, 21)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "Move Right"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(35, 147)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(214, 21)
        Me.Button5.TabIndex = 8
        Me.Button5.Text = "Show Fiber Zones"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Enabled = False
        Me.Button6.Location = New System.Drawing.Point(35, 185)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(104, 21)
        Me.Button6.TabIndex = 9
        Me.Button6.Text = "Capture"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(145, 185)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(104, 21)
        Me.Button7.TabIndex = 10
        Me.Button7.Text = "Exit to Live"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'fmCali
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(285, 227)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmCali"
        Me.Text = "Manual Zone Adjustments"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
End Class
