<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartScreen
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
        Me.components = New System.ComponentModel.Container
        Me.imIndex = New System.Windows.Forms.ImageList(Me.components)
        Me.lbProject = New System.Windows.Forms.ListBox
        Me.lbAssemblys = New System.Windows.Forms.ListBox
        Me.lbParts = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.pbPreview = New System.Windows.Forms.PictureBox
        Me.lbDirPlaceHolder = New System.Windows.Forms.ListBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbDrawing = New System.Windows.Forms.ListBox
        Me.btnLoad = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.txtPartNumber = New System.Windows.Forms.TextBox
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbProject
        '
        Me.lbProject.FormattingEnabled = True
        Me.lbProject.Location = New System.Drawing.Point(19, 26)
        Me.lbProject.Name = "lbProject"
        Me.lbProject.Size = New System.Drawing.Size(187, 459)
        Me.lbProject.TabIndex = 0
        '
        'lbAssemblys
        '
        Me.lbAssemblys.FormattingEnabled = True
        Me.lbAssemblys.Location = New System.Drawing.Point(232, 260)
        Me.lbAssemblys.Name = "lbAssemblys"
        Me.lbAssemblys.Size = New System.Drawing.Size(183, 225)
        Me.lbAssemblys.TabIndex = 1
        '
        'lbParts
        '
        Me.lbParts.FormattingEnabled = True
        Me.lbParts.Location = New System.Drawing.Point(432, 260)
        Me.lbParts.Name = "lbParts"
        Me.lbParts.Size = New System.Drawing.Size(183, 225)
        Me.lbParts.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Projects"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(229, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Directories"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(229, 244)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Assemblys"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(429, 244)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Parts"
        '
        'pbPreview
        '
        Me.pbPreview.Location = New System.Drawing.Point(848, 32)
        Me.pbPreview.Name = "pbPreview"
        Me.pbPreview.Size = New System.Drawing.Size(449, 370)
        Me.pbPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbPreview.TabIndex = 8
        Me.pbPreview.TabStop = False
        '
        'lbDirPlaceHolder
        '
        Me.lbDirPlaceHolder.FormattingEnabled = True
        Me.lbDirPlaceHolder.Location = New System.Drawing.Point(232, 32)
        Me.lbDirPlaceHolder.Name = "lbDirPlaceHolder"
        Me.lbDirPlaceHolder.Size = New System.Drawing.Size(587, 199)
        Me.lbDirPlaceHolder.TabIndex = 9
        Me.lbDirPlaceHolder.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(633, 244)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Drawings"
        '
        'lbDrawing
        '
        Me.lbDrawing.FormattingEnabled = True
        Me.lbDrawing.Location = New System.Drawing.Point(636, 260)
        Me.lbDrawing.Name = "lbDrawing"
        Me.lbDrawing.Size = New System.Drawing.Size(183, 225)
        Me.lbDrawing.TabIndex = 10
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(851, 421)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(95, 30)
        Me.btnLoad.TabIndex = 12
        Me.btnLoad.Text = "LOAD"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(851, 457)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(95, 30)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "CLOSE"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(999, 420)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Filename:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(988, 445)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Description:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(982, 468)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Part Number:"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(1057, 417)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(240, 20)
        Me.txtFileName.TabIndex = 17
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(1057, 442)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(240, 20)
        Me.txtDescription.TabIndex = 18
        '
        'txtPartNumber
        '
        Me.txtPartNumber.Location = New System.Drawing.Point(1057, 465)
        Me.txtPartNumber.Name = "txtPartNumber"
        Me.txtPartNumber.Size = New System.Drawing.Size(240, 20)
        Me.txtPartNumber.TabIndex = 19
        '
        'StartScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1320, 564)
        Me.Controls.Add(Me.txtPartNumber)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbDrawing)
        Me.Controls.Add(Me.lbDirPlaceHolder)
        Me.Controls.Add(Me.pbPreview)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbParts)
        Me.Controls.Add(Me.lbAssemblys)
        Me.Controls.Add(Me.lbProject)
        Me.Name = "StartScreen"
        Me.Text = "StartScreen"
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbProject As System.Windows.Forms.ListBox
    Friend WithEvents lbAssemblys As System.Windows.Forms.ListBox
    Friend WithEvents lbParts As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pbPreview As System.Windows.Forms.PictureBox
    Friend WithEvents lbDirPlaceHolder As System.Windows.Forms.ListBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbDrawing As System.Windows.Forms.ListBox
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtPartNumber As System.Windows.Forms.TextBox
    Friend WithEvents imIndex As System.Windows.Forms.ImageList
End Class
