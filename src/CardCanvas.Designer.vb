Partial Friend Class CardCanvas
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents picCanvas As System.Windows.Forms.PictureBox
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAddBackground As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveBackground As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFlip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblY As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.picCanvas = New System.Windows.Forms.PictureBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAddBackground = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoveBackground = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFlip = New System.Windows.Forms.ToolStripMenuItem
        Me.lblX = New System.Windows.Forms.Label
        Me.lblY = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        CType(Me.picCanvas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picCanvas
        '
        Me.picCanvas.BackColor = System.Drawing.Color.White
        Me.picCanvas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCanvas.ContextMenuStrip = Me.ContextMenuStrip1
        Me.picCanvas.Location = New System.Drawing.Point(32, 32)
        Me.picCanvas.Name = "picCanvas"
        Me.picCanvas.Size = New System.Drawing.Size(576, 368)
        Me.picCanvas.TabIndex = 0
        Me.picCanvas.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy, Me.mnuPaste, Me.mnuDelete, Me.ToolStripMenuItem1, Me.mnuAddBackground, Me.mnuRemoveBackground, Me.ToolStripMenuItem2, Me.mnuFlip})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(193, 148)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(192, 22)
        Me.mnuCopy.Text = "Copy"
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.Size = New System.Drawing.Size(192, 22)
        Me.mnuPaste.Text = "Paste"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(192, 22)
        Me.mnuDelete.Text = "Delete"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(189, 6)
        '
        'mnuAddBackground
        '
        Me.mnuAddBackground.Name = "mnuAddBackground"
        Me.mnuAddBackground.Size = New System.Drawing.Size(192, 22)
        Me.mnuAddBackground.Text = "Add Background"
        '
        'mnuRemoveBackground
        '
        Me.mnuRemoveBackground.Name = "mnuRemoveBackground"
        Me.mnuRemoveBackground.Size = New System.Drawing.Size(192, 22)
        Me.mnuRemoveBackground.Text = "Remove Background"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(189, 6)
        '
        'mnuFlip
        '
        Me.mnuFlip.Name = "mnuFlip"
        Me.mnuFlip.Size = New System.Drawing.Size(192, 22)
        Me.mnuFlip.Text = "Flip"
        '
        'lblX
        '
        Me.lblX.Location = New System.Drawing.Point(104, 416)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(64, 16)
        Me.lblX.TabIndex = 1
        Me.lblX.Text = "Label1"
        Me.lblX.Visible = False
        '
        'lblY
        '
        Me.lblY.Location = New System.Drawing.Point(272, 416)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(80, 16)
        Me.lblY.TabIndex = 2
        Me.lblY.Text = "Label1"
        Me.lblY.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CardCanvas
        '
        Me.AutoScroll = True
        Me.Controls.Add(Me.lblY)
        Me.Controls.Add(Me.lblX)
        Me.Controls.Add(Me.picCanvas)
        Me.Name = "CardCanvas"
        Me.Size = New System.Drawing.Size(632, 456)
        CType(Me.picCanvas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
