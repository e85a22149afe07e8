<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.lbl1 = New System.Windows.Forms.Label
        Me.btnsetup = New System.Windows.Forms.Button
        Me.btnclose = New System.Windows.Forms.Button
        Me.lbl2 = New System.Windows.Forms.Label
        Me.lbl3 = New System.Windows.Forms.Label
        Me.btnuninstall = New System.Windows.Forms.Button
        Me.lbluserfolder = New System.Windows.Forms.Label
        Me.txttest = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.Location = New System.Drawing.Point(20, 9)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(401, 16)
        Me.lbl1.TabIndex = 0
        Me.lbl1.Text = "This will setup the Mail Program and create your Right-Click menus"
        '
        'btnsetup
        '
        Me.btnsetup.Location = New System.Drawing.Point(233, 57)
        Me.btnsetup.Name = "btnsetup"
        Me.btnsetup.Size = New System.Drawing.Size(91, 47)
        Me.btnsetup.TabIndex = 3
        Me.btnsetup.Text = "Install"
        Me.btnsetup.UseVisualStyleBackColor = True
        '
        'btnclose
        '
        Me.btnclose.Location = New System.Drawing.Point(330, 57)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(91, 47)
        Me.btnclose.TabIndex = 4
        Me.btnclose.Text = "Close"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2.Location = New System.Drawing.Point(12, 57)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(168, 22)
        Me.lbl2.TabIndex = 5
        Me.lbl2.Text = "MailMyFile Setup"
        '
        'lbl3
        '
        Me.lbl3.AutoSize = True
        Me.lbl3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3.Location = New System.Drawing.Point(50, 84)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(127, 16)
        Me.lbl3.TabIndex = 6
        Me.lbl3.Text = "Contoso Works"
        '
        'btnuninstall
        '
        Me.btnuninstall.Location = New System.Drawing.Point(233, 59)
        Me.btnuninstall.Name = "btnuninstall"
        Me.btnuninstall.Size = New System.Drawing.Size(91, 45)
        Me.btnuninstall.TabIndex = 8
        Me.btnuninstall.Text = "Uninstall"
        Me.btnuninstall.UseVisualStyleBackColor = True
        '
        'lbluserfolder
        '
        Me.lbluserfolder.AutoSize = True
        Me.lbluserfolder.Location = New System.Drawing.Point(192, 272)
        Me.lbluserfolder.Name = "lbluserfolder"
        Me.lbluserfolder.Size = New System.Drawing.Size(39, 13)
        Me.lbluserfolder.TabIndex = 11
        Me.lbluserfolder.Text = "Label2"
        '
        'txttest
        '
        Me.txttest.Location = New System.Drawing.Point(35, 225)
        Me.txttest.Name = "txttest"
        Me.txttest.Size = New System.Drawing.Size(370, 20)
        Me.txttest.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 126)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(421, 50)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "After MailMyFile has installed, once you click Close the settings will open for y" & _
            "ou to set all of your settings. Make sure to read the ReadMe before running the " & _
            "application."
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(436, 186)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txttest)
        Me.Controls.Add(Me.lbluserfolder)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.btnsetup)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.btnuninstall)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MailMyFile Setup v1.0 Beta"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents btnsetup As System.Windows.Forms.Button
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents btnuninstall As System.Windows.Forms.Button
    Friend WithEvents lbluserfolder As System.Windows.Forms.Label
    Friend WithEvents txttest As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
