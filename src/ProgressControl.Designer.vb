<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.ListPX = New System.Windows.Forms.ListView()
        Me.Filename = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Pcent = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Status = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Speed = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Filesize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LastURL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FinalURL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.numplace = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'ListPX
        '
        Me.ListPX.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListPX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListPX.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Filename, Me.Pcent, Me.Status, Me.Speed, Me.Filesize, Me.LastURL, Me.FinalURL, Me.numplace})
        Me.ListPX.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListPX.FullRowSelect = True
        Me.ListPX.Location = New System.Drawing.Point(3, 3)
        Me.ListPX.MultiSelect = False
        Me.ListPX.Name = "ListPX"
        Me.ListPX.Size = New System.Drawing.Size(547, 140)
        Me.ListPX.TabIndex = 2
        Me.ListPX.UseCompatibleStateImageBehavior = False
        Me.ListPX.View = System.Windows.Forms.View.Details
        '
        'Filename
        '
        Me.Filename.Text = "Filename"
        Me.Filename.Width = 260
        '
        'Pcent
        '
        Me.Pcent.Text = "Progress"
        Me.Pcent.Width = 80
        '
        'Status
        '
        Me.Status.Text = "Status"
        Me.Status.Width = 160
        '
        'Speed
        '
        Me.Speed.Text = "Speed (KB/s)"
        Me.Speed.Width = 128
        '
        'Filesize
        '
        Me.Filesize.Text = "Filesize (MB)"
        Me.Filesize.Width = 100
        '
        'LastURL
        '
        Me.LastURL.Text = "URL"
        Me.LastURL.Width = 200
        '
        'FinalURL
        '
        Me.FinalURL.Text = "FinalURL"
        Me.FinalURL.Width = 0
        '
        'numplace
        '
        Me.numplace.Text = "numplace"
        Me.numplace.Width = 0
        '
        'ProgressControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ListPX)
        Me.Name = "ProgressControl"
        Me.Size = New System.Drawing.Size(553, 157)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListPX As System.Windows.Forms.ListView
    Friend WithEvents Filename As System.Windows.Forms.ColumnHeader
    Friend WithEvents Pcent As System.Windows.Forms.ColumnHeader
    Friend WithEvents Status As System.Windows.Forms.ColumnHeader
    Friend WithEvents Speed As System.Windows.Forms.ColumnHeader
    Friend WithEvents Filesize As System.Windows.Forms.ColumnHeader
    Friend WithEvents LastURL As System.Windows.Forms.ColumnHeader
    Friend WithEvents FinalURL As System.Windows.Forms.ColumnHeader
    Friend WithEvents numplace As System.Windows.Forms.ColumnHeader

End Class
