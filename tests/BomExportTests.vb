Imports Microsoft.Office.Interop.Excel

Public Class BomExportTests

    ''' <summary>Runs BOMtoExcel on the example frame and hands back its embedded workbook.</summary>
    Private Shared Function Export(ByVal app As Inventor.Application) As Workbook
        ' Opens Frame.iam and clicks BOMtoExcel on the Assembly ribbon; the export is expected as
        ' the document's first OLE reference, named Structured BOM.
        Run(app, "Frame.iam", "BOMtoExcel")
        Dim descriptor As Inventor.ReferencedOLEFileDescriptor = app.ActiveDocument.ReferencedOLEFileDescriptors(1)
        Assert.Equal("Structured BOM", descriptor.DisplayName)
        Dim book As Object = Nothing
        ' Activate hands the embedded workbook back through its second, ByRef argument.
        descriptor.Activate(3074, book)
        Return book
    End Function

    Private Shared Function Column(ByVal sheet As Worksheet, ByVal columnIndex As Integer, ByVal lastRow As Integer) As Object()
        ' Skips the header in row 1: Range(2, lastRow - 1) yields rows 2 through lastRow, so
        ' lastRow 8 gives seven values, one per BOM line of the frame.
        Return Enumerable.Range(2, lastRow - 1).Select(Function(row) sheet.Cells(row, columnIndex).Value).ToArray()
    End Function

    <Fact>
    Sub TheFirstRunEmbedsTheStructuredBomAndSaveKeepsIt()
        Dim app As Inventor.Application = StartInventor()
        Dim book As Workbook = Export(app)
        Dim bom As Worksheet = book.Worksheets("BOM")
        ' Children are numbered under their parent: rows 2-1 to 2-3 are the parts inside AR-200,
        ' which is item 2.
        Assert.Equal({"1", "2", "2-1", "2-2", "2-3", "3", "4"}, Column(bom, 1, 8))
        Assert.Equal({2.0, 2.0, 1.0, 1.0, 2.0, 4.0, 1.0}, Column(bom, 2, 8))
        Assert.Equal({"PL-10", "AR-200", "TU-20", "PL-10", "BO-8", "BO-8", "GR-1"}, Column(bom, 3, 8))
        Assert.Equal({"Part", "Assembly", "Part", "Part", "Part", "Part", "Virt.Part"}, Column(bom, 5, 8))
        Assert.Equal("500 mm", bom.Cells(4, 22).Value)
        Assert.Equal("0.02 m^2", bom.Cells(2, 22).Value)
        Dim data As Worksheet = book.Worksheets("BOM_Data")
        Assert.Equal({7.0, 2.0, "FR-100", "Machine frame", "done"}, Enumerable.Range(1, 5).Select(Function(row) data.Cells(row, 2).Value))
        Dim tree As Worksheet = book.Worksheets("STR_BOM")
        Assert.Equal({"QTY", "DESCRIPTION", "PART"}, Enumerable.Range(3, 3).Select(Function(col) tree.Cells(1, col).Value))
        Assert.Equal("TU-20", tree.Cells(4, 2).Value)
        Assert.Equal("load", tree.Cells(2, 5).Value)
        Assert.Equal("load", tree.Cells(2, 6).Value)
        Assert.Null(tree.Cells(3, 6).Value)

        ' Reopens the saved file through a new Application and reads its stored workbook.
        app.ActiveDocument.Save()
        Dim reopened As Inventor.Document = New Inventor.Application().Documents.Open(app.ActiveDocument.FullFileName, True)
        Dim saved As Object = Nothing
        reopened.ReferencedOLEFileDescriptors(1).Activate(3074, saved)
        Assert.Equal(Column(bom, 3, 8), Column(saved.Worksheets("BOM"), 3, 8))
        Assert.Equal("done", saved.Worksheets("BOM_Data").Cells(5, 2).Value)
    End Sub

    <Fact>
    Sub TotalsMultiplyTheQuantitiesOfEveryLevelAndParentsFollowThePath()
        Dim book As Workbook = Export(StartInventor())
        ' Totals multiply along the path: TU-20 has 1 inside AR-200, which has 2, so 1 × 2 = 2;
        ' BO-8 inside it gives 2 × 2 = 4; top-level rows keep their own quantity.
        Assert.Equal({2.0, 2.0, 2.0, 2.0, 4.0, 4.0, 1.0}, Column(book.Worksheets("STR_BOM_AMOUNG"), 1, 8))
        Dim connect As Worksheet = book.Worksheets("STR_BOM_CONNECT")
        Assert.Equal({"PL-10", "AR-200", "TU-20", "PL-10", "BO-8", "BO-8", "GR-1"}, Column(connect, 1, 8))
        ' Only the three rows nested in AR-200 get a parent; top-level rows leave the cell empty.
        Assert.Equal({Nothing, Nothing, "AR-200", "AR-200", "AR-200", Nothing, Nothing}, Column(connect, 2, 8))
    End Sub

    <Fact>
    Sub ListsMergeEqualPartNumbersAndAddTheirTotals()
        Dim book As Workbook = Export(StartInventor())
        Dim parts As Worksheet = book.Worksheets("Parts_BOM")
        ' Reading to row 4 checks that the merged list ends after two rows; PL-10 totals 2 at the
        ' top plus 1 × 2 inside AR-200, giving 4.
        Assert.Equal({"PL-10", "TU-20", Nothing}, Column(parts, 2, 4))
        Assert.Equal({4.0, 2.0}, Column(parts, 1, 3))
        ' Joins the parents of the merged PL-10 rows with " ; ": nothing for the top-level row,
        ' AR-200 for the nested one.
        Assert.Equal(" ; AR-200", parts.Cells(2, 9).Value)
        Dim purchased As Worksheet = book.Worksheets("PURCHASED_BOM")
        ' BO-8 merges 4 at the top with 2 × 2 inside AR-200 into 8.
        Assert.Equal({"BO-8", "GR-1", Nothing}, Column(purchased, 2, 4))
        Assert.Equal({8.0, 1.0}, Column(purchased, 1, 3))
        Assert.Equal({"PL-10", Nothing}, Column(book.Worksheets("LaserCut-Parts"), 2, 3))
        Assert.Equal(4.0, book.Worksheets("LaserCut-Parts").Cells(2, 1).Value)
        Assert.Equal({"TU-20", Nothing}, Column(book.Worksheets("SawCut-Parts"), 2, 3))
        Assert.Equal({"PL-10", Nothing}, Column(book.Worksheets("Machine-Parts"), 2, 3))
        Assert.Equal({"AR-200", Nothing}, Column(book.Worksheets("Assem_BOM"), 2, 3))
        Assert.Equal({"AR-200", Nothing}, Column(book.Worksheets("Welding_Assem_BOM"), 2, 3))
        Assert.Equal("galvanize", book.Worksheets("EXTERNAL-STEP").Cells(2, 10).Value)
        Dim paint As Worksheet = book.Worksheets("Paint")
        Assert.Equal({"PL-10", Nothing}, Column(paint, 2, 3))
        Assert.Equal(4.0, paint.Cells(2, 1).Value)
        Assert.Equal(" ; AR-200", paint.Cells(2, 8).Value)
        Assert.Equal("RAL 5010", paint.Cells(2, 10).Value)
    End Sub

    <Fact>
    Sub ASecondRunReplacesTheListOnYesAndKeepsItOnNo()
        Dim app As Inventor.Application = StartInventor()
        Export(app).Worksheets("BOM_Data").Cells(5, 2).Value = "edited"
        ' Armed before the second export because the question box is modal and blocks Export until
        ' the timer clicks it.
        AnswerMessageBox("No")
        Assert.Equal("edited", Export(app).Worksheets("BOM_Data").Cells(5, 2).Value)
        AnswerMessageBox("Yes")
        Assert.Equal("done", Export(app).Worksheets("BOM_Data").Cells(5, 2).Value)
        ' Yes replaces the embedded list rather than adding a second one.
        Assert.Equal(1, app.ActiveDocument.ReferencedOLEFileDescriptors.Count)
    End Sub

End Class
