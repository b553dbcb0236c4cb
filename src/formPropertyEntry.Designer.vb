<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formPropertyEntry
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtPartNumber = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.txtStockNumber = New System.Windows.Forms.TextBox()
        Me.txtProject = New System.Windows.Forms.TextBox()
        Me.txtVendor = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDesignName = New System.Windows.Forms.TextBox()
        Me.txtApprovedDate = New System.Windows.Forms.TextBox()
        Me.txtDesignDate = New System.Windows.Forms.TextBox()
        Me.txtApprovedName = New System.Windows.Forms.TextBox()
        Me.grbTyp = New System.Windows.Forms.GroupBox()
        Me.rbInseparable = New System.Windows.Forms.RadioButton()
        Me.rbReference = New System.Windows.Forms.RadioButton()
        Me.rbPhantom = New System.Windows.Forms.RadioButton()
        Me.rbPurchase = New System.Windows.Forms.RadioButton()
        Me.rbNormal = New System.Windows.Forms.RadioButton()
        Me.grpRoughCut = New System.Windows.Forms.GroupBox()
        Me.rbHandCut = New System.Windows.Forms.RadioButton()
        Me.rbSawCut = New System.Windows.Forms.RadioButton()
        Me.rbSheetCut = New System.Windows.Forms.RadioButton()
        Me.grbWorkSteps = New System.Windows.Forms.GroupBox()
        Me.txtPADesc = New System.Windows.Forms.TextBox()
        Me.chbPaint = New System.Windows.Forms.CheckBox()
        Me.txtESDesc = New System.Windows.Forms.TextBox()
        Me.chbExtern = New System.Windows.Forms.CheckBox()
        Me.txtWEDesc = New System.Windows.Forms.TextBox()
        Me.chbWeld = New System.Windows.Forms.CheckBox()
        Me.txtMADesc = New System.Windows.Forms.TextBox()
        Me.chbMachine = New System.Windows.Forms.CheckBox()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cbMaterial = New System.Windows.Forms.ComboBox()
        Me.grpFile = New System.Windows.Forms.GroupBox()
        Me.cmdCallDrawing = New System.Windows.Forms.Button()
        Me.grpFileTyp = New System.Windows.Forms.GroupBox()
        Me.rbPart = New System.Windows.Forms.RadioButton()
        Me.rbAssembly = New System.Windows.Forms.RadioButton()
        Me.btRoughCutReset = New System.Windows.Forms.Button()
        Me.grbTyp.SuspendLayout()
        Me.grpRoughCut.SuspendLayout()
        Me.grbWorkSteps.SuspendLayout()
        Me.grpFile.SuspendLayout()
        Me.grpFileTyp.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtPartNumber
        '
        Me.txtPartNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtPartNumber.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartNumber.Location = New System.Drawing.Point(170, 47)
        Me.txtPartNumber.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtPartNumber.Name = "txtPartNumber"
        Me.txtPartNumber.Size = New System.Drawing.Size(331, 27)
        Me.txtPartNumber.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(42, 50)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Part Number"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(54, 100)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Description"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(32, 150)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 19)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Stock Number"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(559, 50)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 19)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Project"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(550, 150)
        Me.Label21.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(77, 19)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Material"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(560, 200)
        Me.Label22.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(67, 19)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "Vendor"
        '
        'txtDescription
        '
        Me.txtDescription.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(170, 97)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(806, 27)
        Me.txtDescription.TabIndex = 1
        '
        'txtStockNumber
        '
        Me.txtStockNumber.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStockNumber.Location = New System.Drawing.Point(170, 147)
        Me.txtStockNumber.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtStockNumber.Name = "txtStockNumber"
        Me.txtStockNumber.Size = New System.Drawing.Size(331, 27)
        Me.txtStockNumber.TabIndex = 2
        '
        'txtProject
        '
        Me.txtProject.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProject.Location = New System.Drawing.Point(645, 47)
        Me.txtProject.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtProject.Name = "txtProject"
        Me.txtProject.Size = New System.Drawing.Size(331, 27)
        Me.txtProject.TabIndex = 3
        '
        'txtVendor
        '
        Me.txtVendor.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVendor.Location = New System.Drawing.Point(645, 197)
        Me.txtVendor.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtVendor.Name = "txtVendor"
        Me.txtVendor.Size = New System.Drawing.Size(331, 27)
        Me.txtVendor.TabIndex = 5
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(202, 203)
        Me.Label18.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(43, 16)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Name"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(336, 203)
        Me.Label19.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(39, 16)
        Me.Label19.TabIndex = 15
        Me.Label19.Text = "Date"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(104, 234)
        Me.Label7.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 16)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Design"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(83, 271)
        Me.Label8.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Approved"
        '
        'txtDesignName
        '
        Me.txtDesignName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesignName.Location = New System.Drawing.Point(170, 231)
        Me.txtDesignName.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtDesignName.Name = "txtDesignName"
        Me.txtDesignName.Size = New System.Drawing.Size(101, 23)
        Me.txtDesignName.TabIndex = 6
        '
        'txtApprovedDate
        '
        Me.txtApprovedDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtApprovedDate.Location = New System.Drawing.Point(301, 268)
        Me.txtApprovedDate.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtApprovedDate.Name = "txtApprovedDate"
        Me.txtApprovedDate.Size = New System.Drawing.Size(101, 23)
        Me.txtApprovedDate.TabIndex = 9
        '
        'txtDesignDate
        '
        Me.txtDesignDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesignDate.Location = New System.Drawing.Point(301, 231)
        Me.txtDesignDate.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtDesignDate.Name = "txtDesignDate"
        Me.txtDesignDate.Size = New System.Drawing.Size(101, 23)
        Me.txtDesignDate.TabIndex = 7
        '
        'txtApprovedName
        '
        Me.txtApprovedName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtApprovedName.Location = New System.Drawing.Point(170, 268)
        Me.txtApprovedName.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtApprovedName.Name = "txtApprovedName"
        Me.txtApprovedName.Size = New System.Drawing.Size(101, 23)
        Me.txtApprovedName.TabIndex = 8
        '
        'grbTyp
        '
        Me.grbTyp.Controls.Add(Me.rbInseparable)
        Me.grbTyp.Controls.Add(Me.rbReference)
        Me.grbTyp.Controls.Add(Me.rbPhantom)
        Me.grbTyp.Controls.Add(Me.rbPurchase)
        Me.grbTyp.Controls.Add(Me.rbNormal)
        Me.grbTyp.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbTyp.Location = New System.Drawing.Point(473, 234)
        Me.grbTyp.Name = "grbTyp"
        Me.grbTyp.Size = New System.Drawing.Size(175, 192)
        Me.grbTyp.TabIndex = 22
        Me.grbTyp.TabStop = False
        Me.grbTyp.Text = "Typ"
        '
        'rbInseparable
        '
        Me.rbInseparable.AutoSize = True
        Me.rbInseparable.Location = New System.Drawing.Point(15, 145)
        Me.rbInseparable.Name = "rbInseparable"
        Me.rbInseparable.Size = New System.Drawing.Size(93, 20)
        Me.rbInseparable.TabIndex = 4
        Me.rbInseparable.TabStop = True
        Me.rbInseparable.Text = "Inseparable"
        Me.rbInseparable.UseVisualStyleBackColor = True
        '
        'rbReference
        '
        Me.rbReference.AutoSize = True
        Me.rbReference.Location = New System.Drawing.Point(15, 116)
        Me.rbReference.Name = "rbReference"
        Me.rbReference.Size = New System.Drawing.Size(84, 20)
        Me.rbReference.TabIndex = 3
        Me.rbReference.TabStop = True
        Me.rbReference.Text = "Reference"
        Me.rbReference.UseVisualStyleBackColor = True
        '
        'rbPhantom
        '
        Me.rbPhantom.AutoSize = True
        Me.rbPhantom.Location = New System.Drawing.Point(15, 87)
        Me.rbPhantom.Name = "rbPhantom"
        Me.rbPhantom.Size = New System.Drawing.Size(76, 20)
        Me.rbPhantom.TabIndex = 2
        Me.rbPhantom.TabStop = True
        Me.rbPhantom.Text = "Phantom"
        Me.rbPhantom.UseVisualStyleBackColor = True
        '
        'rbPurchase
        '
        Me.rbPurchase.AutoSize = True
        Me.rbPurchase.Location = New System.Drawing.Point(15, 59)
        Me.rbPurchase.Name = "rbPurchase"
        Me.rbPurchase.Size = New System.Drawing.Size(78, 20)
        Me.rbPurchase.TabIndex = 1
        Me.rbPurchase.TabStop = True
        Me.rbPurchase.Text = "Purchase"
        Me.rbPurchase.UseVisualStyleBackColor = True
        '
        'rbNormal
        '
        Me.rbNormal.AutoSize = True
        Me.rbNormal.Location = New System.Drawing.Point(15, 30)
        Me.rbNormal.Name = "rbNormal"
        Me.rbNormal.Size = New System.Drawing.Size(67, 20)
        Me.rbNormal.TabIndex = 0
        Me.rbNormal.TabStop = True
        Me.rbNormal.Text = "Normal"
        Me.rbNormal.UseVisualStyleBackColor = True
        '
        'grpRoughCut
        '
        Me.grpRoughCut.Controls.Add(Me.btRoughCutReset)
        Me.grpRoughCut.Controls.Add(Me.rbHandCut)
        Me.grpRoughCut.Controls.Add(Me.rbSawCut)
        Me.grpRoughCut.Controls.Add(Me.rbSheetCut)
        Me.grpRoughCut.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpRoughCut.Location = New System.Drawing.Point(667, 234)
        Me.grpRoughCut.Name = "grpRoughCut"
        Me.grpRoughCut.Size = New System.Drawing.Size(175, 192)
        Me.grpRoughCut.TabIndex = 23
        Me.grpRoughCut.TabStop = False
        Me.grpRoughCut.Text = "Rough Cut"
        '
        'rbHandCut
        '
        Me.rbHandCut.AutoSize = True
        Me.rbHandCut.Location = New System.Drawing.Point(15, 87)
        Me.rbHandCut.Name = "rbHandCut"
        Me.rbHandCut.Size = New System.Drawing.Size(78, 20)
        Me.rbHandCut.TabIndex = 2
        Me.rbHandCut.TabStop = True
        Me.rbHandCut.Text = "Hand Cut"
        Me.rbHandCut.UseVisualStyleBackColor = True
        '
        'rbSawCut
        '
        Me.rbSawCut.AutoSize = True
        Me.rbSawCut.Location = New System.Drawing.Point(15, 59)
        Me.rbSawCut.Name = "rbSawCut"
        Me.rbSawCut.Size = New System.Drawing.Size(74, 20)
        Me.rbSawCut.TabIndex = 1
        Me.rbSawCut.TabStop = True
        Me.rbSawCut.Text = "Saw Cut"
        Me.rbSawCut.UseVisualStyleBackColor = True
        '
        'rbSheetCut
        '
        Me.rbSheetCut.AutoSize = True
        Me.rbSheetCut.Location = New System.Drawing.Point(15, 30)
        Me.rbSheetCut.Name = "rbSheetCut"
        Me.rbSheetCut.Size = New System.Drawing.Size(82, 20)
        Me.rbSheetCut.TabIndex = 0
        Me.rbSheetCut.Text = "Sheet Cut"
        Me.rbSheetCut.UseVisualStyleBackColor = True
        '
        'grbWorkSteps
        '
        Me.grbWorkSteps.Controls.Add(Me.txtPADesc)
        Me.grbWorkSteps.Controls.Add(Me.chbPaint)
        Me.grbWorkSteps.Controls.Add(Me.txtESDesc)
        Me.grbWorkSteps.Controls.Add(Me.chbExtern)
        Me.grbWorkSteps.Controls.Add(Me.txtWEDesc)
        Me.grbWorkSteps.Controls.Add(Me.chbWeld)
        Me.grbWorkSteps.Controls.Add(Me.txtMADesc)
        Me.grbWorkSteps.Controls.Add(Me.chbMachine)
        Me.grbWorkSteps.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grbWorkSteps.Location = New System.Drawing.Point(869, 234)
        Me.grbWorkSteps.Name = "grbWorkSteps"
        Me.grbWorkSteps.Size = New System.Drawing.Size(258, 300)
        Me.grbWorkSteps.TabIndex = 24
        Me.grbWorkSteps.TabStop = False
        Me.grbWorkSteps.Text = "Work steps"
        '
        'txtPADesc
        '
        Me.txtPADesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPADesc.Location = New System.Drawing.Point(28, 242)
        Me.txtPADesc.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtPADesc.Name = "txtPADesc"
        Me.txtPADesc.Size = New System.Drawing.Size(222, 23)
        Me.txtPADesc.TabIndex = 25
        '
        'chbPaint
        '
        Me.chbPaint.AutoSize = True
        Me.chbPaint.Location = New System.Drawing.Point(7, 212)
        Me.chbPaint.Name = "chbPaint"
        Me.chbPaint.Size = New System.Drawing.Size(55, 20)
        Me.chbPaint.TabIndex = 24
        Me.chbPaint.Text = "Paint"
        Me.chbPaint.UseVisualStyleBackColor = True
        '
        'txtESDesc
        '
        Me.txtESDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtESDesc.Location = New System.Drawing.Point(28, 178)
        Me.txtESDesc.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtESDesc.Name = "txtESDesc"
        Me.txtESDesc.Size = New System.Drawing.Size(222, 23)
        Me.txtESDesc.TabIndex = 23
        '
        'chbExtern
        '
        Me.chbExtern.AutoSize = True
        Me.chbExtern.Location = New System.Drawing.Point(7, 148)
        Me.chbExtern.Name = "chbExtern"
        Me.chbExtern.Size = New System.Drawing.Size(103, 20)
        Me.chbExtern.TabIndex = 22
        Me.chbExtern.Text = "external Step"
        Me.chbExtern.UseVisualStyleBackColor = True
        '
        'txtWEDesc
        '
        Me.txtWEDesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWEDesc.Location = New System.Drawing.Point(28, 116)
        Me.txtWEDesc.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtWEDesc.Name = "txtWEDesc"
        Me.txtWEDesc.Size = New System.Drawing.Size(222, 23)
        Me.txtWEDesc.TabIndex = 21
        '
        'chbWeld
        '
        Me.chbWeld.AutoSize = True
        Me.chbWeld.Location = New System.Drawing.Point(7, 86)
        Me.chbWeld.Name = "chbWeld"
        Me.chbWeld.Size = New System.Drawing.Size(56, 20)
        Me.chbWeld.TabIndex = 20
        Me.chbWeld.Text = "Weld"
        Me.chbWeld.UseVisualStyleBackColor = True
        '
        'txtMADesc
        '
        Me.txtMADesc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMADesc.Location = New System.Drawing.Point(28, 57)
        Me.txtMADesc.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtMADesc.Name = "txtMADesc"
        Me.txtMADesc.Size = New System.Drawing.Size(222, 23)
        Me.txtMADesc.TabIndex = 19
        '
        'chbMachine
        '
        Me.chbMachine.AutoSize = True
        Me.chbMachine.Location = New System.Drawing.Point(7, 27)
        Me.chbMachine.Name = "chbMachine"
        Me.chbMachine.Size = New System.Drawing.Size(74, 20)
        Me.chbMachine.TabIndex = 0
        Me.chbMachine.Text = "Machine"
        Me.chbMachine.UseVisualStyleBackColor = True
        '
        'cmdApply
        '
        Me.cmdApply.Location = New System.Drawing.Point(216, 476)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(104, 43)
        Me.cmdApply.TabIndex = 10
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(358, 476)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(104, 43)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cbMaterial
        '
        Me.cbMaterial.Enabled = False
        Me.cbMaterial.FormattingEnabled = True
        Me.cbMaterial.Location = New System.Drawing.Point(645, 147)
        Me.cbMaterial.Name = "cbMaterial"
        Me.cbMaterial.Size = New System.Drawing.Size(331, 27)
        Me.cbMaterial.TabIndex = 4
        '
        'grpFile
        '
        Me.grpFile.Controls.Add(Me.cmdCallDrawing)
        Me.grpFile.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFile.Location = New System.Drawing.Point(36, 321)
        Me.grpFile.Name = "grpFile"
        Me.grpFile.Size = New System.Drawing.Size(253, 113)
        Me.grpFile.TabIndex = 26
        Me.grpFile.TabStop = False
        Me.grpFile.Text = "Files"
        '
        'cmdCallDrawing
        '
        Me.cmdCallDrawing.Location = New System.Drawing.Point(13, 28)
        Me.cmdCallDrawing.Name = "cmdCallDrawing"
        Me.cmdCallDrawing.Size = New System.Drawing.Size(104, 43)
        Me.cmdCallDrawing.TabIndex = 26
        Me.cmdCallDrawing.Text = "Drawing"
        Me.cmdCallDrawing.UseVisualStyleBackColor = True
        '
        'grpFileTyp
        '
        Me.grpFileTyp.Controls.Add(Me.rbPart)
        Me.grpFileTyp.Controls.Add(Me.rbAssembly)
        Me.grpFileTyp.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFileTyp.Location = New System.Drawing.Point(1006, 47)
        Me.grpFileTyp.Name = "grpFileTyp"
        Me.grpFileTyp.Size = New System.Drawing.Size(135, 84)
        Me.grpFileTyp.TabIndex = 27
        Me.grpFileTyp.TabStop = False
        Me.grpFileTyp.Text = "FileTyp"
        '
        'rbPart
        '
        Me.rbPart.AutoSize = True
        Me.rbPart.Enabled = False
        Me.rbPart.Location = New System.Drawing.Point(17, 53)
        Me.rbPart.Name = "rbPart"
        Me.rbPart.Size = New System.Drawing.Size(49, 20)
        Me.rbPart.TabIndex = 1
        Me.rbPart.Text = "Part"
        Me.rbPart.UseVisualStyleBackColor = True
        '
        'rbAssembly
        '
        Me.rbAssembly.AutoSize = True
        Me.rbAssembly.Enabled = False
        Me.rbAssembly.Location = New System.Drawing.Point(17, 23)
        Me.rbAssembly.Name = "rbAssembly"
        Me.rbAssembly.Size = New System.Drawing.Size(80, 20)
        Me.rbAssembly.TabIndex = 0
        Me.rbAssembly.Text = "Assembly"
        Me.rbAssembly.UseVisualStyleBackColor = True
        '
        'btRoughCutReset
        '
        Me.btRoughCutReset.Location = New System.Drawing.Point(15, 162)
        Me.btRoughCutReset.Name = "btRoughCutReset"
        Me.btRoughCutReset.Size = New System.Drawing.Size(82, 24)
        Me.btRoughCutReset.TabIndex = 3
        Me.btRoughCutReset.Text = "RESET"
        Me.btRoughCutReset.UseVisualStyleBackColor = True
        '
        'formPropertyEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1160, 562)
        Me.Controls.Add(Me.grpFileTyp)
        Me.Controls.Add(Me.grpFile)
        Me.Controls.Add(Me.cbMaterial)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.grbWorkSteps)
        Me.Controls.Add(Me.grpRoughCut)
        Me.Controls.Add(Me.grbTyp)
        Me.Controls.Add(Me.txtApprovedName)
        Me.Controls.Add(Me.txtDesignDate)
        Me.Controls.Add(Me.txtApprovedDate)
        Me.Controls.Add(Me.txtDesignName)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtVendor)
        Me.Controls.Add(Me.txtProject)
        Me.Controls.Add(Me.txtStockNumber)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPartNumber)
        Me.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "formPropertyEntry"
        Me.Text = "Property Entry"
        Me.grbTyp.ResumeLayout(False)
        Me.grbTyp.PerformLayout()
        Me.grpRoughCut.ResumeLayout(False)
        Me.grpRoughCut.PerformLayout()
        Me.grbWorkSteps.ResumeLayout(False)
        Me.grbWorkSteps.PerformLayout()
        Me.grpFile.ResumeLayout(False)
        Me.grpFileTyp.ResumeLayout(False)
        Me.grpFileTyp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPartNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtStockNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtProject As System.Windows.Forms.TextBox
    Friend WithEvents txtVendor As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtDesignName As System.Windows.Forms.TextBox
    Friend WithEvents txtApprovedDate As System.Windows.Forms.TextBox
    Friend WithEvents txtDesignDate As System.Windows.Forms.TextBox
    Friend WithEvents txtApprovedName As System.Windows.Forms.TextBox
    Friend WithEvents grbTyp As System.Windows.Forms.GroupBox
    Friend WithEvents rbInseparable As System.Windows.Forms.RadioButton
    Friend WithEvents rbReference As System.Windows.Forms.RadioButton
    Friend WithEvents rbPhantom As System.Windows.Forms.RadioButton
    Friend WithEvents rbPurchase As System.Windows.Forms.RadioButton
    Friend WithEvents rbNormal As System.Windows.Forms.RadioButton
    Friend WithEvents grpRoughCut As System.Windows.Forms.GroupBox
    Friend WithEvents rbHandCut As System.Windows.Forms.RadioButton
    Friend WithEvents rbSawCut As System.Windows.Forms.RadioButton
    Friend WithEvents rbSheetCut As System.Windows.Forms.RadioButton
    Friend WithEvents grbWorkSteps As System.Windows.Forms.GroupBox
    Friend WithEvents chbMachine As System.Windows.Forms.CheckBox
    Friend WithEvents txtPADesc As System.Windows.Forms.TextBox
    Friend WithEvents chbPaint As System.Windows.Forms.CheckBox
    Friend WithEvents txtESDesc As System.Windows.Forms.TextBox
    Friend WithEvents chbExtern As System.Windows.Forms.CheckBox
    Friend WithEvents txtWEDesc As System.Windows.Forms.TextBox
    Friend WithEvents chbWeld As System.Windows.Forms.CheckBox
    Friend WithEvents txtMADesc As System.Windows.Forms.TextBox
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cbMaterial As System.Windows.Forms.ComboBox
    Friend WithEvents grpFile As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCallDrawing As System.Windows.Forms.Button
    Friend WithEvents grpFileTyp As System.Windows.Forms.GroupBox
    Friend WithEvents rbPart As System.Windows.Forms.RadioButton
    Friend WithEvents rbAssembly As System.Windows.Forms.RadioButton
    Friend WithEvents btRoughCutReset As System.Windows.Forms.Button
End Class
