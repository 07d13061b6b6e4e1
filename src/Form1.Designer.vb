<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.LISTBOX = New System.Windows.Forms.ListBox
        Me.BTNupdate = New System.Windows.Forms.Button
        Me.BTNaddnew = New System.Windows.Forms.Button
        Me.TXTnewurl = New System.Windows.Forms.TextBox
        Me.BTNdelete = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LISTBOX
        '
        Me.LISTBOX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LISTBOX.FormattingEnabled = True
        Me.LISTBOX.Location = New System.Drawing.Point(12, 29)
        Me.LISTBOX.Name = "LISTBOX"
        Me.LISTBOX.Size = New System.Drawing.Size(402, 197)
        Me.LISTBOX.TabIndex = 0
        '
        'BTNupdate
        '
        Me.BTNupdate.Location = New System.Drawing.Point(420, 29)
        Me.BTNupdate.Name = "BTNupdate"
        Me.BTNupdate.Size = New System.Drawing.Size(75, 160)
        Me.BTNupdate.TabIndex = 1
        Me.BTNupdate.Text = "Update All"
        Me.BTNupdate.UseVisualStyleBackColor = True
        '
        'BTNaddnew
        '
        Me.BTNaddnew.Location = New System.Drawing.Point(420, 248)
        Me.BTNaddnew.Name = "BTNaddnew"
        Me.BTNaddnew.Size = New System.Drawing.Size(75, 20)
        Me.BTNaddnew.TabIndex = 2
        Me.BTNaddnew.Text = "Add URL"
        Me.BTNaddnew.UseVisualStyleBackColor = True
        '
        'TXTnewurl
        '
        Me.TXTnewurl.Location = New System.Drawing.Point(12, 248)
        Me.TXTnewurl.Name = "TXTnewurl"
        Me.TXTnewurl.Size = New System.Drawing.Size(402, 20)
        Me.TXTnewurl.TabIndex = 3
        '
        'BTNdelete
        '
        Me.BTNdelete.Location = New System.Drawing.Point(423, 195)
        Me.BTNdelete.Name = "BTNdelete"
        Me.BTNdelete.Size = New System.Drawing.Size(72, 31)
        Me.BTNdelete.TabIndex = 4
        Me.BTNdelete.Text = "delete"
        Me.BTNdelete.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 295)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(507, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(507, 317)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.BTNdelete)
        Me.Controls.Add(Me.TXTnewurl)
        Me.Controls.Add(Me.BTNaddnew)
        Me.Controls.Add(Me.BTNupdate)
        Me.Controls.Add(Me.LISTBOX)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "AddonUpdater 1.1"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LISTBOX As System.Windows.Forms.ListBox
    Friend WithEvents BTNupdate As System.Windows.Forms.Button
    Friend WithEvents BTNaddnew As System.Windows.Forms.Button
    Friend WithEvents TXTnewurl As System.Windows.Forms.TextBox
    Friend WithEvents BTNdelete As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
End Class
