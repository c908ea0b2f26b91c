<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.C1 = New System.Windows.Forms.CheckBox()
        Me.C2 = New System.Windows.Forms.CheckBox()
        Me.C5 = New System.Windows.Forms.CheckBox()
        Me.C4 = New System.Windows.Forms.CheckBox()
        Me.CheckVersion = New System.ComponentModel.BackgroundWorker()
        Me.CheckFile = New System.ComponentModel.BackgroundWorker()
        Me.CheckSize = New System.ComponentModel.BackgroundWorker()
        Me.Install = New System.ComponentModel.BackgroundWorker()
        Me.C3 = New System.Windows.Forms.CheckBox()
        Me.Downloading = New System.ComponentModel.BackgroundWorker()
        Me.Timeout = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'C1
        '
        Me.C1.AutoCheck = False
        Me.C1.AutoSize = True
        Me.C1.BackColor = System.Drawing.Color.Transparent
        Me.C1.CausesValidation = False
        Me.C1.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.C1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1.ForeColor = System.Drawing.Color.Transparent
        Me.C1.Location = New System.Drawing.Point(12, 10)
        Me.C1.Name = "C1"
        Me.C1.Size = New System.Drawing.Size(204, 17)
        Me.C1.TabIndex = 0
        Me.C1.Text = "Checking Update Version ..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.C1.UseVisualStyleBackColor = True
        '
        'C2
        '
        Me.C2.AutoCheck = False
        Me.C2.AutoSize = True
        Me.C2.BackColor = System.Drawing.Color.Transparent
        Me.C2.CausesValidation = False
        Me.C2.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.C2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C2.ForeColor = System.Drawing.Color.Transparent
        Me.C2.Location = New System.Drawing.Point(12, 33)
        Me.C2.Name = "C2"
        Me.C2.Size = New System.Drawing.Size(186, 17)
        Me.C2.TabIndex = 1
        Me.C2.Text = "Checking Update Files ..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.C2.UseVisualStyleBackColor = True
        '
        'C5
        '
        Me.C5.AutoCheck = False
        Me.C5.AutoSize = True
        Me.C5.BackColor = System.Drawing.Color.Transparent
        Me.C5.CausesValidation = False
        Me.C5.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.C5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C5.ForeColor = System.Drawing.Color.Transparent
        Me.C5.Location = New System.Drawing.Point(12, 100)
        Me.C5.Name = "C5"
        Me.C5.Size = New System.Drawing.Size(129, 17)
        Me.C5.TabIndex = 2
        Me.C5.Text = "Checking File ..."
        Me.C5.UseVisualStyleBackColor = True
        '
        'C4
        '
        Me.C4.AutoCheck = False
        Me.C4.AutoSize = True
        Me.C4.BackColor = System.Drawing.Color.Transparent
        Me.C4.CausesValidation = False
        Me.C4.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.C4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C4.ForeColor = System.Drawing.Color.Transparent
        Me.C4.Location = New System.Drawing.Point(12, 78)
        Me.C4.Name = "C4"
        Me.C4.Size = New System.Drawing.Size(139, 17)
        Me.C4.TabIndex = 3
        Me.C4.Text = "Installing Files ..."
        Me.C4.UseVisualStyleBackColor = True
        '
        'CheckVersion
        '
        '
        'CheckFile
        '
        '
        'CheckSize
        '
        '
        'Install
        '
        '
        'C3
        '
        Me.C3.AutoCheck = False
        Me.C3.AutoSize = True
        Me.C3.BackColor = System.Drawing.Color.Transparent
        Me.C3.CausesValidation = False
        Me.C3.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.C3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C3.ForeColor = System.Drawing.Color.Transparent
        Me.C3.Location = New System.Drawing.Point(12, 56)
        Me.C3.Name = "C3"
        Me.C3.Size = New System.Drawing.Size(175, 17)
        Me.C3.TabIndex = 4
        Me.C3.Text = "Downloading Update ..."
        Me.C3.UseVisualStyleBackColor = True
        '
        'Downloading
        '
        '
        'Timeout
        '
        Me.Timeout.Interval = 10000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(284, 129)
        Me.Controls.Add(Me.C3)
        Me.Controls.Add(Me.C4)
        Me.Controls.Add(Me.C5)
        Me.Controls.Add(Me.C2)
        Me.Controls.Add(Me.C1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(300, 163)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 163)
        Me.Name = "Form1"
        Me.Opacity = 0.95R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Client Updating..."
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents C1 As System.Windows.Forms.CheckBox
    Friend WithEvents C2 As System.Windows.Forms.CheckBox
    Friend WithEvents C5 As System.Windows.Forms.CheckBox
    Friend WithEvents C4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckVersion As System.ComponentModel.BackgroundWorker
    Friend WithEvents CheckFile As System.ComponentModel.BackgroundWorker
    Friend WithEvents CheckSize As System.ComponentModel.BackgroundWorker
    Friend WithEvents Install As System.ComponentModel.BackgroundWorker
    Friend WithEvents C3 As System.Windows.Forms.CheckBox
    Friend WithEvents Downloading As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timeout As System.Windows.Forms.Timer

End Class
