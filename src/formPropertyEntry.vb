''' <summary>
''' Shows and edits the iProperties of Inventor's active edit document in a form. Load reads the
''' document once, keeps the live Property objects in fields, and fills text boxes, radio buttons
''' and check boxes from them. The CheckedChanged handlers then only change which controls are
''' visible. Apply writes back each text field whose text differs from the value read, rebuilds the
''' work-step keywords and comments from scratch, sets the BOM structure and, for parts, the
''' material, and then closes the form. Every handler uses invApp and m_doc, so each one depends on
''' Load having run first.
''' </summary>
Public Class formPropertyEntry

#Region "Property-Varaible"
    ''' <summary>
    ''' Holds the BOM structure read from the component definition at load. It is typed as Object
    ''' and compared against BOMStructureEnum members to pick a radio button.
    ''' </summary>
    Private m_BOMStructureProp As Object
    Private m_inventorApplication As Inventor.Application

    ''' <summary>
    ''' Each property field holds the live Inventor Property fetched in Load, so reading or
    ''' assigning its Value reads or writes the document itself.
    ''' </summary>
    Private m_StockNumberProp As Inventor.Property
    Private m_DescriptionProp As Inventor.Property
    Private m_ProjectProp As Inventor.Property
    Private m_KeywordsProp As Inventor.Property
    Private m_DesignNameProp As Inventor.Property 'Designer 
    Private m_DesignDateProp As Inventor.Property 'Creation Time
    Private m_ApprovedNameProp As Inventor.Property ' = "Engr Approved By"
    Private m_ApprovedDateProp As Inventor.Property ' = "Engr Date Approved"
    Private m_MaterialProp As Inventor.Property
    Private m_CategoryProp As Inventor.Property
    Private m_CommandsProp As Inventor.Property
    Private m_VendorProp As Inventor.Property
    Private m_CostCenterProp As Inventor.Property
    Private m_CommentsProp As Inventor.Property
    Private m_PartNumberProp As Inventor.Property

    ' -- File Name
    Private m_ModelFileName As String
    ''' <summary>
    ''' Path of a drawing expected next to the model, with the same name; it is set only when the
    ''' model has a file name.
    ''' </summary>
    Private m_DrawingFileName As String
    ''' <summary>
    ''' Result of Dir on the drawing path: the file name if the file exists, otherwise empty.
    ''' </summary>
    Private m_DrawingFileNameExist As String

#End Region

    ''' <summary>
    ''' The application and document are captured on Load, so later handlers act on this document
    ''' even if another one becomes active.
    ''' </summary>
    Dim invApp As Inventor.Application
    Dim m_doc As Inventor.Document
    Private Sub formPropertyEntry_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        invApp = AddinGlobal.InventorApp
        m_doc = invApp.ActiveEditDocument

        Me.Text = "iPropertys of: " & m_doc.DisplayName
        ' Assemblies get no material or rough-cut choice, so those controls are hidden and dropped
        ' from the tab order. rbAssembly and rbPart record the document type for the BOM handlers.
        If m_doc.DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then
            Me.cbMaterial.Visible = False
            Me.cbMaterial.TabStop = False
            Me.Label21.Visible = False
            Me.grpRoughCut.Visible = False
            rbAssembly.Checked = True
        Else
            Me.cbMaterial.Visible = True
            Me.cbMaterial.TabStop = True
            Me.Label21.Visible = True
            Me.grpRoughCut.Visible = True
            rbPart.Checked = True
        End If

        Dim oCompDef As Inventor.ComponentDefinition
        oCompDef = m_doc.ComponentDefinition

        Dim oSetPS As Inventor.PropertySet 'Inventor Summary Information
        ' The four standard Inventor property sets, looked up by their internal names.
        oSetPS = m_doc.PropertySets.Item("Inventor Summary Information")

        Dim oSetPSDoc As Inventor.PropertySet 'Inventor Document Summary Information
        oSetPSDoc = m_doc.PropertySets.Item("Inventor Document Summary Information")

        Dim oSetTrack As Inventor.PropertySet 'Design Tracking Properties
        oSetTrack = m_doc.PropertySets.Item("Design Tracking Properties")

        Dim oSet As Inventor.PropertySet 'Inventor User Defined Properties
        oSet = m_doc.PropertySets.Item("Inventor User Defined Properties")

        Dim bRig As Boolean

        'Ici se fait la lecture
        m_BOMStructureProp = oCompDef.BOMStructure

        ' Keywords holds the work-step codes and Comments holds their descriptions. Both are
        ' parsed below and rebuilt on Apply.
        m_KeywordsProp = oSetPS.Item("Keywords")
        m_CommentsProp = oSetPS.Item("Comments")
        m_CategoryProp = oSetPSDoc.Item("Category")

        m_DesignDateProp = oSetTrack.Item("Creation Time")
        m_CostCenterProp = oSetTrack.Item("Cost Center")
        m_VendorProp = oSetTrack.Item("Vendor")

        m_ApprovedNameProp = oSetTrack.Item("Engr Approved By")
        m_ApprovedDateProp = oSetTrack.Item("Engr Date Approved")

        m_PartNumberProp = oSetTrack.Item("Part Number")

        m_StockNumberProp = oSetTrack.Item("Stock Number")
        m_DescriptionProp = oSetTrack.Item("Description")
        m_ProjectProp = oSetTrack.Item("Project")
        m_DesignNameProp = oSetTrack.Item("Designer")

        m_MaterialProp = oSetTrack.Item("Material")

        bRig = False

        m_ModelFileName = m_doc.FullFileName
        ' The drawing path is the model path with its last four characters replaced, so the
        ' extension must be three letters after a dot. For example, "C:\Work\Bracket.ipt" becomes
        ' "C:\Work\Bracket.idw". A new document that was never saved has no file name and no
        ' drawing.
        If m_ModelFileName <> "" Then
            m_DrawingFileName = m_ModelFileName.Substring(0, Len(m_ModelFileName) - 4) & ".idw"
            m_DrawingFileNameExist = Dir(m_DrawingFileName, vbNormal)
        End If
        ' For an unsaved model m_DrawingFileNameExist is never assigned and stays Nothing. VB
        ' compares Nothing as equal to "", so the drawing button is hidden.
        If (m_DrawingFileNameExist = "") Then
            cmdCallDrawing.Visible = False
        Else
            cmdCallDrawing.Visible = True
            ' Tag carries the drawing path to cmdCallDrawing_Click.
            cmdCallDrawing.Tag = m_DrawingFileName
        End If
        txtPartNumber.Text = m_PartNumberProp.Value

        If m_doc.DisplayName.Substring(0, Len(m_doc.DisplayName) - 4) = m_PartNumberProp.Value Then

        Else

        End If
        txtStockNumber.Text = m_StockNumberProp.Value
        txtDescription.Text = m_DescriptionProp.Value
        txtProject.Text = m_ProjectProp.Value

        ' Dates pass through GetDateString, so the 1601 no-date value shows as an empty box.
        txtApprovedDate.Text = GetDateString(m_ApprovedDateProp.Value)
        txtApprovedName.Text = m_ApprovedNameProp.Value

        txtDesignName.Text = m_DesignNameProp.Value
        txtDesignDate.Text = GetDateString(m_DesignDateProp.Value)
        txtVendor.Text = m_VendorProp.Value

        ' For assemblies, Category is cleared in the document at this point, so none of the
        ' rough-cut buttons gets selected.
        If m_doc.DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then m_CategoryProp.Value = ""
        ' Each category code maps to one rough-cut button. Any other value leaves all three
        ' buttons as designed.
        If m_CategoryProp.Value = "LC" Then
            rbSheetCut.Checked = True
        ElseIf m_CategoryProp.Value = "SC" Then
            rbSawCut.Checked = True
        ElseIf m_CategoryProp.Value = "HC" Then
            rbHandCut.Checked = True
        End If

        ' Machine
        If InStr(m_KeywordsProp.Value, "MA") > 0 Then
            chbMachine.Checked = True
            txtMADesc.Visible = True
            Dim begCmdPos As Integer = InStr(m_CommentsProp.Value, "|MA")
            If begCmdPos > 0 Then
                txtMADesc.Visible = True
                Dim endCmdPos As Integer
                endCmdPos = InStr(begCmdPos + 1, m_CommentsProp.Value, "|")
                If endCmdPos - (begCmdPos + 4) > 0 Then
                    Dim stepDesc As String = Mid(m_CommentsProp.Value, begCmdPos + 4, endCmdPos - (begCmdPos + 4))
                    txtMADesc.Text = stepDesc
                End If
            End If
        Else
            chbMachine.Checked = False
            txtMADesc.Visible = False
        End If

        ' Weld
        If InStr(m_KeywordsProp.Value, "WE") > 0 Then
            chbWeld.Checked = True
            txtWEDesc.Visible = True
            Dim begCmdPos As Integer = InStr(m_CommentsProp.Value, "|WE")
            If begCmdPos > 0 Then
                txtWEDesc.Visible = True
                Dim endCmdPos As Integer
                endCmdPos = InStr(begCmdPos + 1, m_CommentsProp.Value, "|")
                If endCmdPos - (begCmdPos + 4) > 0 Then
                    Dim stepDesc As String = Mid(m_CommentsProp.Value, begCmdPos + 4, endCmdPos - (begCmdPos + 4))
                    txtWEDesc.Text = stepDesc
                End If
            End If
        Else
            chbWeld.Checked = False
            txtWEDesc.Visible = False
        End If

        'Extern Step
        If InStr(m_KeywordsProp.Value, "ES") > 0 Then
            chbExtern.Checked = True
            txtESDesc.Visible = True
            Dim begCmdPos As Integer = InStr(m_CommentsProp.Value, "|ES")
            If begCmdPos > 0 Then
                txtESDesc.Visible = True
                Dim endCmdPos As Integer
                endCmdPos = InStr(begCmdPos + 1, m_CommentsProp.Value, "|")
                If endCmdPos - (begCmdPos + 4) > 0 Then
                    Dim stepDesc As String = Mid(m_CommentsProp.Value, begCmdPos + 4, endCmdPos - (begCmdPos + 4))
                    txtESDesc.Text = stepDesc
                End If
            End If
        Else
            chbExtern.Checked = False
            txtESDesc.Visible = False
        End If

        ' Paint
        If InStr(m_KeywordsProp.Value, "PA") > 0 Then
            chbPaint.Checked = True
            txtPADesc.Visible = True
            Dim begCmdPos As Integer = InStr(m_CommentsProp.Value, "|PA")
            If begCmdPos > 0 Then
                txtPADesc.Visible = True
                Dim endCmdPos As Integer
                endCmdPos = InStr(begCmdPos + 1, m_CommentsProp.Value, "|")
                If endCmdPos - (begCmdPos + 4) > 0 Then
                    Dim stepDesc As String = Mid(m_CommentsProp.Value, begCmdPos + 4, endCmdPos - (begCmdPos + 4))
                    txtPADesc.Text = stepDesc
                End If
            End If
        Else
            chbPaint.Checked = False
            txtPADesc.Visible = False
        End If

        ' Checking a button here also fires its CheckedChanged handler, which sets grpRoughCut and
        ' grpFile. The vendor field shows only for Purchased. A value matching none of the five,
        ' such as the default structure, leaves every BOM button unchecked.
        If m_BOMStructureProp = Inventor.BOMStructureEnum.kNormalBOMStructure Then
            rbNormal.Checked = True : txtVendor.Visible = False : Label22.Visible = False
        ElseIf m_BOMStructureProp = Inventor.BOMStructureEnum.kPhantomBOMStructure Then
            rbPhantom.Checked = True : txtVendor.Visible = False : Label22.Visible = False
        ElseIf m_BOMStructureProp = Inventor.BOMStructureEnum.kReferenceBOMStructure Then
            rbReference.Checked = True : txtVendor.Visible = False : Label22.Visible = False
        ElseIf m_BOMStructureProp = Inventor.BOMStructureEnum.kPurchasedBOMStructure Then
            rbPurchase.Checked = True : txtVendor.Visible = True : Label22.Visible = True
        ElseIf m_BOMStructureProp = Inventor.BOMStructureEnum.kInseparableBOMStructure Then
            rbInseparable.Checked = True : txtVendor.Visible = False : Label22.Visible = False
        Else
            rbNormal.Checked = False
            rbPurchase.Checked = False
            rbPhantom.Checked = False
            rbReference.Checked = False
            rbInseparable.Checked = False
            txtVendor.Visible = False
            Label22.Visible = False
        End If
        ' cbMaterial werde nur gefüllt, wenn es nicht ein Assembly Document ist
        If cbMaterial.Visible = True Then
            Dim oMaterial As Inventor.Material
            ' The list is filled from the document's own materials, so Apply can look the chosen
            ' name up again with Materials.Item.
            For Each oMaterial In m_doc.Materials
                cbMaterial.Items.Add(oMaterial.Name)
            Next
            cbMaterial.Text = m_MaterialProp.Value
        End If

        ' An empty stock number leaves the box in its designer state.
        If m_StockNumberProp.Value <> "" Then
            ' A stock number whose expression starts with "=<" is locked against hand editing.
            If m_StockNumberProp.Expression.StartsWith("=<") Then
                txtStockNumber.Enabled = False : txtStockNumber.TabStop = False
            Else
                txtStockNumber.Enabled = True : txtStockNumber.TabStop = True
            End If

        End If

    End Sub
    ''' <summary>
    ''' Turns a property date into display text. The date 1 January 1601 stands for no date and
    ''' gives "". Any other date is rebuilt with DateSerial from its year, month and day, which
    ''' drops the time of day, and is converted to a string in the current culture. Apply compares
    ''' the box text with this same result to tell whether a date was edited.
    ''' </summary>
    Private Function GetDateString(ByVal CheckDate As Date) As String
        If Year(CheckDate) = 1601 And Month(CheckDate) = 1 And Day(CheckDate) = 1 Then
            Return ("")
        Else
            Return (DateSerial(Year(CheckDate), Month(CheckDate), Day(CheckDate)))
        End If
    End Function

    ''' <summary>
    ''' Only visibility follows the check box. The description text is kept, and Apply writes it
    ''' only while the box is checked.
    ''' </summary>
    Private Sub chbMachine_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbMachine.CheckedChanged
        If chbMachine.Checked Then txtMADesc.Visible = True Else txtMADesc.Visible = False
    End Sub

    Private Sub chbWeld_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbWeld.CheckedChanged
        If chbWeld.Checked Then txtWEDesc.Visible = True Else txtWEDesc.Visible = False
    End Sub

    Private Sub chbExtern_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbExtern.CheckedChanged
        If chbExtern.Checked Then txtESDesc.Visible = True Else txtESDesc.Visible = False
    End Sub

    Private Sub chbPaint_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbPaint.CheckedChanged
        If chbPaint.Checked Then txtPADesc.Visible = True Else txtPADesc.Visible = False
    End Sub

    ''' <summary>
    ''' Closes without writing anything back to the document.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Inseparable ends with the rough-cut group and vendor field hidden and the file group shown.
    ''' Like the other BOM handlers, it does nothing on uncheck and leaves the layout to the newly
    ''' checked button.
    ''' </summary>
    Private Sub rbInseparable_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbInseparable.CheckedChanged

        If rbInseparable.Checked Then
            If rbAssembly.Checked Then
                grpRoughCut.Visible = False
            Else
                grpRoughCut.Visible = True
            End If

            grpRoughCut.Visible = False
            grpFile.Visible = True
            txtVendor.Visible = False : Label22.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Purchased hides the rough-cut and file groups and is the only state that shows the vendor
    ''' field.
    ''' </summary>
    Private Sub rbPurchase_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbPurchase.CheckedChanged
        If rbPurchase.Checked Then
            grpRoughCut.Visible = False
            grpFile.Visible = False
            txtVendor.Visible = True : Label22.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Normal shows the rough-cut group for parts only, and shows the file group.
    ''' </summary>
    Private Sub rbNormal_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbNormal.CheckedChanged

        If rbNormal.Checked Then

            If rbAssembly.Checked Then
                grpRoughCut.Visible = False
            Else
                grpRoughCut.Visible = True
            End If

            grpFile.Visible = True
            txtVendor.Visible = False : Label22.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Phantom hides the rough-cut, file and vendor controls.
    ''' </summary>
    Private Sub rbPhantom_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbPhantom.CheckedChanged
        If rbPhantom.Checked Then
            grpRoughCut.Visible = False
            grpFile.Visible = False
            txtVendor.Visible = False : Label22.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Reference shows rough cut for parts only, and shows the file group.
    ''' </summary>
    Private Sub rbReference_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbReference.CheckedChanged
        If rbReference.Checked Then

            If rbAssembly.Checked Then
                grpRoughCut.Visible = False
            Else
                grpRoughCut.Visible = True
            End If

            grpFile.Visible = True
            txtVendor.Visible = False : Label22.Visible = False

        End If
    End Sub


    ''' <summary>
    ''' Opens the drawing path stored in Tag by Load as a visible document, then closes this form.
    ''' </summary>
    Private Sub cmdCallDrawing_Click(sender As System.Object, e As System.EventArgs) Handles cmdCallDrawing.Click

        invApp.Documents.Open(cmdCallDrawing.Tag, True)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the form back to the document in a fixed order: text properties, category, work
    ''' steps, BOM structure, then material. It then closes the form.
    ''' </summary>
    Private Sub cmdApply_Click(sender As System.Object, e As System.EventArgs) Handles cmdApply.Click
        Dim l_oMat As Inventor.Material
        Dim oCompDef As Inventor.ComponentDefinition
        oCompDef = m_doc.ComponentDefinition
        ' Each date is written only when its text differs from what Load showed. An untouched date
        ' therefore keeps its time of day, which the display dropped.
        If txtApprovedDate.Text <> GetDateString(m_ApprovedDateProp.Value) Then
            m_ApprovedDateProp.Value = SetDateFromString(txtApprovedDate.Text)
        End If
        If txtApprovedName.Text <> m_ApprovedNameProp.Value Then
            m_ApprovedNameProp.Value = txtApprovedName.Text

        End If

        If txtDesignDate.Text <> GetDateString(m_DesignDateProp.Value) Then
            m_DesignDateProp.Value = SetDateFromString(txtDesignDate.Text)
        End If

        ' Text properties are written only when changed, so unchanged values are not rewritten.
        If txtDesignName.Text <> m_DesignNameProp.Value Then m_DesignNameProp.Value = txtDesignName.Text

        If txtPartNumber.Text <> m_PartNumberProp.Value Then m_PartNumberProp.Value = txtPartNumber.Text

        If txtStockNumber.Text <> m_StockNumberProp.Value Then m_StockNumberProp.Value = txtStockNumber.Text

        If txtDescription.Text <> m_DescriptionProp.Value Then m_DescriptionProp.Value = txtDescription.Text

        If txtProject.Text <> m_ProjectProp.Value Then m_ProjectProp.Value = txtProject.Text

        If txtVendor.Text <> m_VendorProp.Value Then m_VendorProp.Value = txtVendor.Text

        ' Category is always written. With no button checked, for example after btRoughCutReset,
        ' it becomes "".
        If rbSheetCut.Checked Then
            m_CategoryProp.Value = "LC"
        ElseIf rbSawCut.Checked Then
            m_CategoryProp.Value = "SC"
        ElseIf rbHandCut.Checked Then
            m_CategoryProp.Value = "HC"
        Else
            m_CategoryProp.Value = ""
        End If

        ' Keywords and Comments are rebuilt from nothing, so unchecked steps disappear. With
        ' Machine and Paint checked, Keywords becomes "MA , PA" and Comments becomes
        ' "|MA;x||PA;y|". Load can parse that back, because each step keeps its own pair of bars.
        m_KeywordsProp.Value = ""
        m_CommentsProp.Value = ""
        '  WorkSteps
        If chbMachine.Checked Then
            m_KeywordsProp.Value = "MA"
            m_CommentsProp.Value = m_CommentsProp.Value & "|MA;" & txtMADesc.Text & "|"
        End If

        If chbWeld.Checked Then
            ' The " , " separator is added only when an earlier step has already written a code.
            If m_KeywordsProp.Value <> "" Then m_KeywordsProp.Value = m_KeywordsProp.Value & " , "
            m_KeywordsProp.Value = m_KeywordsProp.Value & "WE"
            m_CommentsProp.Value = m_CommentsProp.Value & "|WE;" & txtWEDesc.Text & "|"
        End If

        If chbExtern.Checked Then
            If m_KeywordsProp.Value <> "" Then m_KeywordsProp.Value = m_KeywordsProp.Value & " , "
            m_KeywordsProp.Value = m_KeywordsProp.Value & "ES"
            m_CommentsProp.Value = m_CommentsProp.Value & "|ES;" & txtESDesc.Text & "|"
        End If

        If chbPaint.Checked Then
            If m_KeywordsProp.Value <> "" Then m_KeywordsProp.Value = m_KeywordsProp.Value & " , "
            m_KeywordsProp.Value = m_KeywordsProp.Value & "PA"
            m_CommentsProp.Value = m_CommentsProp.Value & "|PA;" & txtPADesc.Text & "|"
        End If

        ' If no BOM button is checked, the default structure is written.
        If rbNormal.Checked Then
            oCompDef.BOMStructure = Inventor.BOMStructureEnum.kNormalBOMStructure
        ElseIf rbPurchase.Checked Then
            oCompDef.BOMStructure = Inventor.BOMStructureEnum.kPurchasedBOMStructure
        ElseIf rbPhantom.Checked Then
            oCompDef.BOMStructure = Inventor.BOMStructureEnum.kPhantomBOMStructure
        ElseIf rbReference.Checked Then
            oCompDef.BOMStructure = Inventor.BOMStructureEnum.kReferenceBOMStructure
        ElseIf rbInseparable.Checked Then
            oCompDef.BOMStructure = Inventor.BOMStructureEnum.kInseparableBOMStructure
        Else
            oCompDef.BOMStructure = Inventor.BOMStructureEnum.kDefaultBOMStructure
        End If

        ' The material changes only for part documents, with a non-empty choice that differs from
        ' the current material.
        If m_doc.DocumentType = Inventor.DocumentTypeEnum.kPartDocumentObject And cbMaterial.Text <> "" Then
            If cbMaterial.Text <> m_MaterialProp.Value Then
                ' The name chosen from the list is looked up in the document's materials. A
                ' message box shows it before it is assigned to the component definition.
                l_oMat = m_doc.Materials.item(cbMaterial.Text)
                MsgBox(l_oMat.Name)
                m_doc.ComponentDefinition.Material = l_oMat

            End If
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Inverse of GetDateString. Empty text gives the 1601 no-date value; otherwise CDate parses
    ''' the text in the current culture.
    ''' </summary>
    Private Function SetDateFromString(ByVal StringDate As String) As Date
        If StringDate = "" Then
            Return (DateSerial(1601, 1, 1))
        Else
            ' With On Error Resume Next, text that CDate cannot parse does not raise; its cast
            ' error is caught below and the no-date value is returned.
            On Error Resume Next
            SetDateFromString = CDate(StringDate)
            If TypeOf (Err.GetException) Is InvalidCastException Then
                Return (DateSerial(1601, 1, 1))
            End If
        End If
    End Function
    ''' <summary>
    ''' A double-click fills in the part number from the display name minus its last four
    ''' characters. For example, "Bracket.ipt" gives "Bracket".
    ''' </summary>
    Private Sub txtPartNumber_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPartNumber.DoubleClick
        txtPartNumber.Text = m_doc.DisplayName.Substring(0, Len(m_doc.DisplayName) - 4)
    End Sub

    ''' <summary>
    ''' Red marks a part number that differs from the trimmed display name. Load's assignment of the
    ''' text also fires this handler, so the colour is already correct when the form opens.
    ''' </summary>
    Private Sub txtPartNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPartNumber.TextChanged

        If m_doc.DisplayName.Substring(0, Len(m_doc.DisplayName) - 4) = Me.txtPartNumber.Text Then
            txtPartNumber.ForeColor = Color.Black
        Else
            txtPartNumber.ForeColor = Color.Red
        End If


    End Sub
    ''' <summary>
    ''' Clearing all three buttons makes Apply write an empty Category.
    ''' </summary>
    Private Sub btRoughCutReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRoughCutReset.Click
        Me.rbSheetCut.Checked = False
        Me.rbSawCut.Checked = False
        Me.rbHandCut.Checked = False

    End Sub
End Class
