''' <summary>
''' Drives formPropertyEntry through RunModal: each callback checks what the form loaded, edits
''' controls and clicks Apply, and the test then reads the document's property sets, mostly after
''' Save and a reopen in a new Application. The checks fix the encoding: chosen work steps become
''' Keywords such as "MA , WE" and Comments of |code;text| entries, the cut choice becomes the
''' Category code, and purchase sets the purchased BOM structure. An emptied date, or text that is
''' no date, is stored as 1 January 1601. AnswerMessageBox("OK") is armed before Apply in the tests
''' that change the material.
''' </summary>
Public Class PropertyEntryTests

    Private Shared Function Track(ByVal document As Inventor.Document, ByVal name As String) As Object
        Return document.PropertySets("Design Tracking Properties")(name).Value
    End Function

    <Fact>
    Sub ApplyWritesTheChangedFieldsIntoThePartAndSaveKeepsThem()
        Dim app As Inventor.Application = StartInventor()
        RunModal(Of formPropertyEntry)(app, "Plate.ipt", "iPropEnter",
            Sub(form)
                Assert.Equal("PL-10", form.txtPartNumber.Text)
                Assert.True(form.rbSheetCut.Checked)
                Assert.True(form.rbNormal.Checked)
                Assert.Equal("drill 4x", form.txtMADesc.Text)
                Assert.Equal("Steel", form.cbMaterial.Text)
                Assert.True(form.cmdCallDrawing.Visible)
                form.txtDescription.Text = "Base plate, 5 mm"
                form.chbPaint.Checked = False
                form.chbWeld.Checked = True
                form.txtWEDesc.Text = "tack"
                form.rbSawCut.Checked = True
                form.rbPurchase.Checked = True
                form.txtVendor.Text = "Sheetco"
                form.cbMaterial.Text = "Aluminium"
                AnswerMessageBox("OK")
                form.cmdApply.PerformClick()
            End Sub)
        Dim plate As Inventor.Document = app.ActiveDocument
        plate.Save()

        Dim reopened As Inventor.Document = New Inventor.Application().Documents.Open(plate.FullFileName, True)
        Assert.Equal("Base plate, 5 mm", Track(reopened, "Description"))
        Assert.Equal("Sheetco", Track(reopened, "Vendor"))
        Assert.Equal("MA , WE", reopened.PropertySets("Inventor Summary Information")("Keywords").Value)
        Assert.Equal("|MA;drill 4x||WE;tack|", reopened.PropertySets("Inventor Summary Information")("Comments").Value)
        Assert.Equal("SC", reopened.PropertySets("Inventor Document Summary Information")("Category").Value)
        Assert.Equal(Inventor.BOMStructureEnum.kPurchasedBOMStructure, reopened.ComponentDefinition.BOMStructure)
        Assert.Equal("Aluminium", Track(reopened, "Material"))
    End Sub

    <Fact>
    Sub LoadReadsEachWorkStepTextFromItsCommentsEntry()
        Dim app As Inventor.Application = StartInventor()
        Dim tube As Inventor.Document = app.Documents.Open(Path.Combine(Workspace, "Alpha", "Tube.ipt"), True)
        tube.PropertySets("Inventor Summary Information")("Keywords").Value = "PA , WE , ES"
        tube.PropertySets("Inventor Summary Information")("Comments").Value = "|PA;RAL 5010||WE;|"
        RunModal(Of formPropertyEntry)(app, "Tube.ipt", "iPropEnter",
            Sub(form)
                Assert.Equal("RAL 5010", form.txtPADesc.Text)
                Assert.True(form.txtWEDesc.Visible)
                Assert.Equal("", form.txtWEDesc.Text)
                Assert.True(form.txtESDesc.Visible)
                Assert.Equal("", form.txtESDesc.Text)
                Assert.False(form.chbMachine.Checked)
                Assert.False(form.txtMADesc.Visible)
                Assert.False(form.txtStockNumber.Enabled)
                Assert.False(form.cmdCallDrawing.Visible)
            End Sub)
    End Sub

    <Fact>
    Sub AnEmptyDateIsWrittenAsNoDateAndATypedDateIsKept()
        Dim app As Inventor.Application = StartInventor()
        Dim typed As String = ""
        RunModal(Of formPropertyEntry)(app, "Plate.ipt", "iPropEnter",
            Sub(form)
                Assert.Equal("", form.txtApprovedDate.Text)
                Assert.NotEqual("", form.txtDesignDate.Text)
                typed = form.txtDesignDate.Text
                form.txtDesignDate.Text = ""
                form.txtApprovedDate.Text = typed
                form.cmdApply.PerformClick()
            End Sub)
        app.ActiveDocument.Save()
        Dim reopened As Inventor.Document = New Inventor.Application().Documents.Open(app.ActiveDocument.FullFileName, True)
        Assert.Equal(New Date(1601, 1, 1), Track(reopened, "Creation Time"))
        Assert.Equal(New Date(2026, 3, 1), Track(reopened, "Engr Date Approved"))

        RunModal(Of formPropertyEntry)(app, "Plate.ipt", "iPropEnter",
            Sub(form)
                form.txtApprovedDate.Text = "not a date"
                form.cmdApply.PerformClick()
            End Sub)
        Assert.Equal(New Date(1601, 1, 1), Track(app.ActiveDocument, "Engr Date Approved"))
    End Sub

    <Fact>
    Sub ANewPartWithAOneCharacterStockNumberLoadsWithoutDrawing()
        Dim app As Inventor.Application = StartInventor()
        Dim part As Inventor.Document = app.Documents.Add(Inventor.DocumentTypeEnum.kPartDocumentObject, Path.Combine(Workspace, "Alpha", "Plate.ipt"))
        part.PropertySets("Design Tracking Properties")("Stock Number").Value = "X"
        RunModal(Of formPropertyEntry)(app, "", "iPropEnter",
            Sub(form)
                Assert.Equal("iPropertys of: Part1", form.Text)
                Assert.Equal("X", form.txtStockNumber.Text)
                Assert.True(form.txtStockNumber.Enabled)
                Assert.False(form.cmdCallDrawing.Visible)
            End Sub)
    End Sub

    <Fact>
    Sub ApplySetsTheMaterialOfAPartEditedInPlace()
        Dim app As Inventor.Application = StartInventor()
        app.Documents.Open(Path.Combine(Workspace, "Alpha", "Frame.iam"), True)
        Dim plate As Inventor.Document = app.Documents.Open(Path.Combine(Workspace, "Alpha", "Plate.ipt"), False)
        app.ActiveEditDocument = plate
        RunModal(Of formPropertyEntry)(app, "", "iPropEnter",
            Sub(form)
                Assert.True(form.rbPart.Checked)
                form.cbMaterial.Text = "Aluminium"
                AnswerMessageBox("OK")
                form.cmdApply.PerformClick()
            End Sub)
        Assert.Equal("Aluminium", Track(plate, "Material"))
    End Sub

    <Fact>
    Sub AnAssemblyHidesMaterialAndRoughCutAndOpensItsDrawing()
        Dim app As Inventor.Application = StartInventor()
        RunModal(Of formPropertyEntry)(app, "Frame.iam", "iPropEnter",
            Sub(form)
                Assert.True(form.rbAssembly.Checked)
                Assert.False(form.cbMaterial.Visible)
                Assert.False(form.grpRoughCut.Visible)
                Assert.True(form.grpFile.Visible)
                form.cmdCallDrawing.PerformClick()
            End Sub)
        Assert.Equal(Path.Combine(Workspace, "Alpha", "Frame.idw"), app.ActiveDocument.FullFileName)
        Assert.Equal(Inventor.DocumentTypeEnum.kDrawingDocumentObject, app.ActiveDocumentType)
    End Sub

End Class
