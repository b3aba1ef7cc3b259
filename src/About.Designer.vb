<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class about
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(about))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Tab0 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LinkRbugs = New System.Windows.Forms.LinkLabel()
        Me.LblChkVer = New System.Windows.Forms.Label()
        Me.LinkSite = New System.Windows.Forms.LinkLabel()
        Me.CmdChkVer = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Tab1 = New System.Windows.Forms.TabPage()
        Me.ListThanksto = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.Tab0.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Tab1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(7, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(101, 90)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab0)
        Me.TabControl1.Controls.Add(Me.Tab1)
        Me.TabControl1.Location = New System.Drawing.Point(124, 1)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(391, 189)
        Me.TabControl1.TabIndex = 80
        '
        'Tab0
        '
        Me.Tab0.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Tab0.Controls.Add(Me.GroupBox1)
        Me.Tab0.Location = New System.Drawing.Point(4, 23)
        Me.Tab0.Name = "Tab0"
        Me.Tab0.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab0.Size = New System.Drawing.Size(383, 162)
        Me.Tab0.TabIndex = 0
        Me.Tab0.Text = "Info"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LinkRbugs)
        Me.GroupBox1.Controls.Add(Me.LblChkVer)
        Me.GroupBox1.Controls.Add(Me.LinkSite)
        Me.GroupBox1.Controls.Add(Me.CmdChkVer)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(374, 156)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'LinkRbugs
        '
        Me.LinkRbugs.AutoSize = True
        Me.LinkRbugs.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.LinkRbugs.Location = New System.Drawing.Point(282, 136)
        Me.LinkRbugs.Name = "LinkRbugs"
        Me.LinkRbugs.Size = New System.Drawing.Size(86, 14)
        Me.LinkRbugs.TabIndex = 82
        Me.LinkRbugs.TabStop = True
        Me.LinkRbugs.Text = "+ Report bugs"
        '
        'LblChkVer
        '
        Me.LblChkVer.AutoSize = True
        Me.LblChkVer.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblChkVer.Location = New System.Drawing.Point(6, 105)
        Me.LblChkVer.Name = "LblChkVer"
        Me.LblChkVer.Size = New System.Drawing.Size(12, 16)
        Me.LblChkVer.TabIndex = 74
        Me.LblChkVer.Text = " "
        '
        'LinkSite
        '
        Me.LinkSite.AutoSize = True
        Me.LinkSite.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkSite.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkSite.Location = New System.Drawing.Point(282, 103)
        Me.LinkSite.Name = "LinkSite"
        Me.LinkSite.Size = New System.Drawing.Size(69, 18)
        Me.LinkSite.TabIndex = 81
        Me.LinkSite.TabStop = True
        Me.LinkSite.Text = "Website"
        '
        'CmdChkVer
        '
        Me.CmdChkVer.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.CmdChkVer.FlatAppearance.BorderColor = System.Drawing.Color.Teal
        Me.CmdChkVer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdChkVer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdChkVer.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.CmdChkVer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdChkVer.Location = New System.Drawing.Point(6, 124)
        Me.CmdChkVer.Name = "CmdChkVer"
        Me.CmdChkVer.Size = New System.Drawing.Size(169, 25)
        Me.CmdChkVer.TabIndex = 73
        Me.CmdChkVer.Text = "Check latest version"
        Me.CmdChkVer.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(103, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Created by:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(179, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 16)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = " Jalvaza Software"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(82, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(211, 21)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "V!deoBoxDownloader 2.0.4"
        '
        'Tab1
        '
        Me.Tab1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Tab1.Controls.Add(Me.ListThanksto)
        Me.Tab1.Controls.Add(Me.Label3)
        Me.Tab1.Location = New System.Drawing.Point(4, 23)
        Me.Tab1.Name = "Tab1"
        Me.Tab1.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab1.Size = New System.Drawing.Size(383, 162)
        Me.Tab1.TabIndex = 1
        Me.Tab1.Text = "Thanks to..."
        '
        'ListThanksto
        '
        Me.ListThanksto.FormattingEnabled = True
        Me.ListThanksto.HorizontalScrollbar = True
        Me.ListThanksto.ItemHeight = 14
        Me.ListThanksto.Location = New System.Drawing.Point(16, 32)
        Me.ListThanksto.Name = "ListThanksto"
        Me.ListThanksto.Size = New System.Drawing.Size(349, 116)
        Me.ListThanksto.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(151, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Thanks to:"
        '
        'about
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(515, 189)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "about"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About..."
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.Tab0.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab0 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LinkRbugs As System.Windows.Forms.LinkLabel
    Friend WithEvents LblChkVer As System.Windows.Forms.Label
    Friend WithEvents LinkSite As System.Windows.Forms.LinkLabel
    Friend WithEvents CmdChkVer As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Tab1 As System.Windows.Forms.TabPage
    Friend WithEvents ListThanksto As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
