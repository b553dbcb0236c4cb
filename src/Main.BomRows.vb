' Writes an Inventor bill of materials into an Excel worksheet, one sheet row per BOM row,
' descending depth-first into child rows so that each assembly is directly followed by its
' components. The code shares module-level state with its caller: oSheet1 is the target sheet,
' printrow is the next free sheet row and every call advances it, and maxlevel records the deepest
' nesting reached. Virtual components take their properties from the component definition and get
' a placeholder path. Real components take their properties from their document.
Partial Module Main

    ''' <summary>
    ''' level is the nesting depth of oBOMRows, and each recursive call passes level + 1.
    ''' </summary>
    Sub PushBOMtoEXCELChild(ByVal oBOMRows As Inventor.BOMRowsEnumerator, ByVal level As Integer)


        ' maxlevel only ever grows, so visiting depths 1, 2, 3, 2 leaves it at 3.
        If level > maxlevel Then
            maxlevel = level
        End If


        Dim i As Long
        ' Inventor collections are indexed from 1, so the loop runs from 1 to Count, and an empty
        ' enumerator writes nothing.
        For i = 1 To oBOMRows.Count
            Dim oBOMRow As Inventor.BOMRow
            oBOMRow = oBOMRows.Item(i)
            Dim oCompDefs As Inventor.ComponentDefinition

            ' Only the first component definition of the row is used, both for the type check and
            ' for the properties.
            oCompDefs = oBOMRow.ComponentDefinitions.Item(1)

            'Bauteil ist ein Virtuelles Bauteil
            If TypeOf oCompDefs Is Inventor.VirtualComponentDefinition Then

                ' Virtual components have no document, so their properties come straight from the
                ' definition. Columns 12, 18 and 20 to 22 stay empty for these rows.
                oSheet1.Cells(printrow, 1).Value = oBOMRow.ItemNumber
                oSheet1.Cells(printrow, 2).Value = oBOMRow.ItemQuantity
                oSheet1.Cells(printrow, 3).Value = oCompDefs.PropertySets.Item("Design Tracking Properties").Item("Part Number").Value
                oSheet1.Cells(printrow, 4).Value = oCompDefs.PropertySets.Item("Design Tracking Properties").Item("Description").Value
                oSheet1.Cells(printrow, 5).Value = "Virt.Part"

                ' Purchased and normal structures are written as text, and any other structure
                ' writes a single space.
                Select Case oBOMRow.BOMStructure
                    Case Inventor.BOMStructureEnum.kPurchasedBOMStructure
                        oSheet1.Cells(printrow, 6).Value = "Purchased"
                    Case Inventor.BOMStructureEnum.kNormalBOMStructure
                        oSheet1.Cells(printrow, 6).Value = "Normal"
                    Case Else
                        oSheet1.Cells(printrow, 6).Value = " "
                End Select
                oSheet1.Cells(printrow, 7).Value = oCompDefs.PropertySets.Item("Inventor Document Summary Information").Item("Category").Value
                'Stocknumber
                oSheet1.Cells(printrow, 8).Value = oCompDefs.PropertySets.Item("Design Tracking Properties").Item("Stock Number").Value
                ' A fixed placeholder path fills the file column because a virtual part has no
                ' file.
                oSheet1.Cells(printrow, 11).Value = "c:/nofile/because/virtualpart.vir"
                oSheet1.Cells(printrow, 13).Value = oCompDefs.PropertySets.Item("Design Tracking Properties").Item("Vendor").Value
                oSheet1.Cells(printrow, 17).Value = oCompDefs.PropertySets.Item("Design Tracking Properties").Item("Material").Value
                oSheet1.Cells(printrow, 19).Value = oCompDefs.PropertySets.Item("Inventor Summary Information").Item("Keywords").Value

            Else

                oSheet1.Cells(printrow, 1).Value = oBOMRow.ItemNumber
                oSheet1.Cells(printrow, 2).Value = oBOMRow.ItemQuantity
                oSheet1.Cells(printrow, 3).Value = oCompDefs.Document.PropertySets.Item("Design Tracking Properties").Item("Part Number").Value
                oSheet1.Cells(printrow, 4).Value = oCompDefs.Document.PropertySets.Item("Design Tracking Properties").Item("Description").Value
                If oCompDefs.Document.DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then
                    oSheet1.Cells(printrow, 5).Value = "Assembly"
                Else
                    oSheet1.Cells(printrow, 5).Value = "Part"
                End If
                Select Case oBOMRow.BOMStructure
                    Case Inventor.BOMStructureEnum.kPurchasedBOMStructure
                        oSheet1.Cells(printrow, 6).Value = "Purchased"
                    Case Inventor.BOMStructureEnum.kNormalBOMStructure
                        oSheet1.Cells(printrow, 6).Value = "Normal"
                    Case Else
                        oSheet1.Cells(printrow, 6).Value = " "
                End Select
                oSheet1.Cells(printrow, 7).Value = oCompDefs.Document.PropertySets.Item("Inventor Document Summary Information").Item("Category").Value
                'Stocknumber
                oSheet1.Cells(printrow, 8).Value = oCompDefs.Document.PropertySets.Item("Design Tracking Properties").Item("Stock Number").Value
                oSheet1.Cells(printrow, 11).Value = oCompDefs.Document.FullFileName
                'Filename Full
                Dim filename As String
                Dim namesplit() As String
                ' The path is split on backslashes and the last piece is the file name, so
                ' "C:\Work\Frame.iam" gives "Frame.iam". A path with no backslash yields the whole
                ' string.
                namesplit = Split(oCompDefs.Document.FullFileName, "\")
                filename = namesplit(UBound(namesplit))
                oSheet1.Cells(printrow, 12).Value = filename
                oSheet1.Cells(printrow, 13).Value = oCompDefs.Document.PropertySets.Item("Design Tracking Properties").Item("Vendor").Value
                oSheet1.Cells(printrow, 17).Value = oCompDefs.Document.PropertySets.Item("Design Tracking Properties").Item("Material").Value
                ' Column 18 holds the raw enum value of the structure, unlike the text in column
                ' 6.
                oSheet1.Cells(printrow, 18).Value = oBOMRow.BOMStructure
                oSheet1.Cells(printrow, 19).Value = oCompDefs.Document.PropertySets.Item("Inventor Summary Information").Item("Keywords").Value
                oSheet1.Cells(printrow, 20).Value = oCompDefs.Document.PropertySets.Item("Design Tracking Properties").Item("Cost Center").Value
                'Comment
                oSheet1.Cells(printrow, 21).Value = oCompDefs.Document.PropertySets.Item("Inventor Summary Information").Item("Comments").Value

                ' The category is read back from column 7. "SC" rows get the user-defined Length
                ' in column 22. If reading it throws, the exception is swallowed and the cell
                ' stays empty.
                If oSheet1.Cells(printrow, 7).Value = "SC" Then
                    Try
                        oSheet1.Cells(printrow, 22).Value = oCompDefs.Document.PropertySets.Item("Inventor User Defined Properties").Item("Length").Value
                    Catch ex As Exception

                    End Try
                End If

                ' "LC" rows get FlatPatternArea in column 22 instead, with the same silent
                ' handling when reading it fails.
                If oSheet1.Cells(printrow, 7).Value = "LC" Then
                    Try
                        oSheet1.Cells(printrow, 22).Value = oCompDefs.Document.PropertySets.Item("Inventor User Defined Properties").Item("FlatPatternArea").Value
                    Catch ex As Exception

                    End Try
                End If

            End If

            ' printrow is advanced before recursing, so the children start on the row just below
            ' their parent.
            printrow = printrow + 1

            ' Only non-virtual rows descend, and a row whose ChildRows is Nothing ends the
            ' recursion there.
            If TypeOf oCompDefs Is Inventor.VirtualComponentDefinition Then
            Else
                If Not oBOMRow.ChildRows Is Nothing Then
                    PushBOMtoEXCELChild(oBOMRow.ChildRows, level + 1)
                End If
            End If


        Next

    End Sub
End Module
