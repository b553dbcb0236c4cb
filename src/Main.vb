Imports Excel = Microsoft.Office.Interop.Excel
Imports Inventor

Partial Module Main
    Private oInvApp As Inventor.Application
    Private oInvAssDoc As AssemblyDocument
    Private oOleRef As ReferencedOLEFileDescriptor
    Private oWB As Excel.Workbook
    Private oSheet1 As Excel.Worksheet
    Private oSheet2 As Excel.Worksheet
    Private oBOM As BOM
    Private oBOMView As BOMView
    Private printrow As Integer
    Private maxlevel As Integer
    Private embedfile As Integer
    ''' <summary>
    ''' Holds the 1-based index of the "Structured BOM" descriptor, or -1 while no such descriptor
    ''' has been found.
    ''' </summary>
    Private embedfileexist As Integer
    Private vrtSelectedItem As Object
    Private Msg As Object, Style As Object, Title As Object, Response As Object

    ''' <summary>
    ''' Ensures the assembly has one embedded workbook named "Structured BOM", opens it, writes the
    ''' structured BOM rows to sheet "BOM" and summary values to sheet "BOM_Data", then builds the
    ''' structure and releases the held references.
    ''' </summary>
    Sub PushBOMtoEXCEL()
        oInvApp = AddinGlobal.InventorApp
        oInvAssDoc = oInvApp.ActiveDocument
        embedfile = oInvAssDoc.ReferencedOLEFileDescriptors.Count
        embedfileexist = -1

        ' With no embedded files, the index is set to 1 without searching, which relies on
        ' createBOMtoEXCEL adding the only descriptor.
        If embedfile = 0 Then
            createBOMtoEXCEL()
            embedfileexist = 1
            GoTo Structured_BOM_exist
        Else
            ' If several descriptors share the name, the last match wins.
            For i = 1 To embedfile
                oOleRef = oInvAssDoc.ReferencedOLEFileDescriptors(i)
                If oOleRef.DisplayName = "Structured BOM" Then
                    embedfileexist = i
                End If
            Next
        End If

        If embedfileexist = -1 Then
            createBOMtoEXCEL()
            ' Assumes the newly created descriptor is appended after the existing ones.
            embedfileexist = embedfile + 1
            GoTo Structured_BOM_exist
        Else
            Msg = "Delete existing Structured BOM-List?"
            ' The second button, No, is the default.
            Style = vbQuestion + vbYesNo + vbDefaultButton2
            Title = "Structured BOM-List"
            Response = MsgBox(Msg, Style, Title)

            If Response = vbYes Then
                'delete existing structured bom list
                oInvAssDoc.ReferencedOLEFileDescriptors(embedfileexist).Delete()

                'create new structured bom list
                createBOMtoEXCEL()

                'find the new structured bom list
                embedfile = oInvAssDoc.ReferencedOLEFileDescriptors.Count
                ' The search runs again because deleting a descriptor can shift the indexes of
                ' those after it.
                embedfileexist = -1
                For i = 1 To embedfile
                    oOleRef = oInvAssDoc.ReferencedOLEFileDescriptors(i)
                    If oOleRef.DisplayName = "Structured BOM" Then
                        embedfileexist = i
                    End If
                Next
            Else
                ' Answering No leaves the existing list untouched and writes nothing.
                Return
            End If
        End If

Structured_BOM_exist:

        oOleRef = oInvAssDoc.ReferencedOLEFileDescriptors(embedfileexist)
        ' Activating the embedded file returns its workbook through oWB, which the next lines
        ' need.
        oOleRef.Activate(3074, oWB)
        oSheet1 = oWB.Worksheets("BOM")
        oSheet2 = oWB.Worksheets("BOM_Data")

        'get BOM
        vrtSelectedItem = oInvAssDoc.FullFileName
        oBOM = oInvAssDoc.ComponentDefinition.BOM
        ' The structured view is switched on with all levels and a "-" delimiter before its rows
        ' are read.
        oBOM.StructuredViewEnabled = True
        If oBOM.StructuredViewFirstLevelOnly = True Then
            oBOM.StructuredViewFirstLevelOnly = False
        End If
        oBOM.StructuredViewDelimiter = "-"
        oBOMView = oBOM.BOMViews.Item("Structured")

        'enter data in EXCEL cells
        printrow = 2
        maxlevel = 1

        'open BOM sheet
        oSheet1.Activate()

        ' Recursion starts at level 1 and writes from row 2, below the header.
        PushBOMtoEXCELChild(oBOMView.BOMRows, 1)

        'Push list total count
        oSheet2.Cells(1, 2).Value = printrow - 2

        'Push MaxLevel
        oSheet2.Cells(2, 2).Value = maxlevel

        'Update document partnumber
        oSheet2.Cells(3, 2).Value = oInvAssDoc.PropertySets("Design Tracking Properties").Item("Part Number").Value

        'Update document discription
        oSheet2.Cells(4, 2).Value = oInvAssDoc.PropertySets("Design Tracking Properties").Item("Description").Value

        'open BOM_Data sheet
        oSheet2.Activate()

        generate_BOM_structure(oWB)

        ' All COM references are cleared so the next run starts from fresh state.
        oBOMView = Nothing
        oBOM = Nothing
        oInvAssDoc = Nothing
        oInvApp = Nothing
        oOleRef = Nothing
        oWB = Nothing
        oSheet1 = Nothing
        oSheet2 = Nothing

    End Sub

End Module
