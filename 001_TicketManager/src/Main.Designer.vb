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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.DateLab = New System.Windows.Forms.Label()
        Me.TimeLab = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.TickTimer = New System.Windows.Forms.Timer(Me.components)
        Me.UserNameLabel = New System.Windows.Forms.Label()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.Minimize = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DateLab
        '
        Me.DateLab.AutoSize = True
        Me.DateLab.Font = New System.Drawing.Font("B Nazanin", 22.0!, System.Drawing.FontStyle.Bold)
        Me.DateLab.Location = New System.Drawing.Point(569, 19)
        Me.DateLab.Name = "DateLab"
        Me.DateLab.Size = New System.Drawing.Size(220, 44)
        Me.DateLab.TabIndex = 0
        Me.DateLab.Text = "دوشنبه 22 فروردین"
        '
        'TimeLab
        '
        Me.TimeLab.AutoSize = True
        Me.TimeLab.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TimeLab.Font = New System.Drawing.Font("B Nazanin", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TimeLab.Location = New System.Drawing.Point(805, 2)
        Me.TimeLab.Name = "TimeLab"
        Me.TimeLab.Size = New System.Drawing.Size(135, 71)
        Me.TimeLab.TabIndex = 3
        Me.TimeLab.Text = "12:25"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1024, 493)
        Me.ShapeContainer1.TabIndex = 3
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BackColor = System.Drawing.Color.Black
        Me.RectangleShape1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.RectangleShape1.FillGradientColor = System.Drawing.Color.Black
        Me.RectangleShape1.Location = New System.Drawing.Point(5, 4)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(75, 109)
        '
        'TickTimer
        '
        Me.TickTimer.Interval = 2000
        '
        'UserNameLabel
        '
        Me.UserNameLabel.AutoSize = True
        Me.UserNameLabel.Font = New System.Drawing.Font("B Nazanin", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UserNameLabel.Location = New System.Drawing.Point(223, 21)
        Me.UserNameLabel.Name = "LabFullName"
        Me.UserNameLabel.Size = New System.Drawing.Size(24, 40)
        Me.UserNameLabel.TabIndex = 45
        Me.UserNameLabel.Text = " "
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(6, 4)
        Me.LogoPictureBox.Name = "PictureBox1"
        Me.LogoPictureBox.Size = New System.Drawing.Size(106, 67)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoPictureBox.TabIndex = 47
        Me.LogoPictureBox.TabStop = False
        '
        'Minimize
        '
        Me.Minimize.BackColor = System.Drawing.Color.Black
        Me.Minimize.FlatAppearance.BorderSize = 0
        Me.Minimize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Minimize.Font = New System.Drawing.Font("B Nazanin", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Minimize.ForeColor = System.Drawing.Color.White
        Me.Minimize.Image = CType(resources.GetObject("Minimize.Image"), System.Drawing.Image)
        Me.Minimize.Location = New System.Drawing.Point(946, 12)
        Me.Minimize.Name = "Minimize"
        Me.Minimize.Size = New System.Drawing.Size(34, 34)
        Me.Minimize.TabIndex = 43
        Me.Minimize.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Minimize.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Minimize.UseMnemonic = False
        Me.Minimize.UseVisualStyleBackColor = False
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.Black
        Me.ExitButton.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.ExitButton.FlatAppearance.BorderSize = 0
        Me.ExitButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ExitButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ExitButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExitButton.Font = New System.Drawing.Font("B Nazanin", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ExitButton.ForeColor = System.Drawing.Color.White
        Me.ExitButton.Image = CType(resources.GetObject("Exit_But.Image"), System.Drawing.Image)
        Me.ExitButton.Location = New System.Drawing.Point(984, 12)
        Me.ExitButton.Name = "Exit_But"
        Me.ExitButton.Size = New System.Drawing.Size(31, 34)
        Me.ExitButton.TabIndex = 42
        Me.ExitButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ExitButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ExitButton.UseMnemonic = False
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 493)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.UserNameLabel)
        Me.Controls.Add(Me.Minimize)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.DateLab)
        Me.Controls.Add(Me.TimeLab)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "Main"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Text = "ValtetecManager"
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DateLab As System.Windows.Forms.Label
    Friend WithEvents TimeLab As System.Windows.Forms.Label
    Friend WithEvents Minimize As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents TickTimer As System.Windows.Forms.Timer
    Friend WithEvents UserNameLabel As System.Windows.Forms.Label
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
End Class
