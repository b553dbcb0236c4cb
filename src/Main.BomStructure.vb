' Builds the derived bill-of-material sheets of an open workbook from its flat "BOM" sheet, using
' two counts stored on "BOM_Data": item rows in B1 and level columns in B2. One pass over the BOM
' rows does four things: it writes an indented tree to STR_BOM, a per-level quantity matrix to
' STR_BOM_AMOUNG and a per-level value matrix to STR_BOM_CONNECT, and it copies each row into
' every category list it qualifies for, at the same row index as on BOM. Later passes draw the
' tree borders, fill the gaps in the two matrices and derive each row's total quantity and parent.
' They then sort each category list and merge it on its column B key. The passes have to run in
' this order, because totals and parents are matched by source row index, which the sorts destroy.
' Progress is written to BOM_Data row 5 throughout.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Module Main

#Region "EXPORT BOM"
    ''' <summary>
    ''' Runs the whole export in one call. Every one of the fourteen named sheets must already
    ''' exist, because none is created here. Nothing clears the target sheets first, so values
    ''' already in them stay and take part in the later sorts and merges.
    ''' </summary>
    Private Sub generate_BOM_structure(ByVal oWB As Excel.Workbook)
        ' Sheets are looked up by exact name. "BOM" is the only source of item data; its row 1 is
        ' skipped and items are read from rows 2 to B1+1 of BOM_Data.
        Dim oSheet1 As Excel.Worksheet = oWB.Worksheets("BOM") 'BOM
        Dim oSheet2 As Excel.Worksheet = oWB.Worksheets("STR_BOM")  'STR_BOM
        Dim oSheet3 As Excel.Worksheet = oWB.Worksheets("Parts_BOM") 'Parts_BOM
        Dim oSheet4 As Excel.Worksheet = oWB.Worksheets("Assem_BOM")    'Assem_BOM
        Dim oSheet5 As Excel.Worksheet = oWB.Worksheets("Welding_Assem_BOM")    'Welding_Assem_BOM
        Dim oSheet6 As Excel.Worksheet = oWB.Worksheets("PURCHASED_BOM")    'Purchased_BOM
        Dim oSheet7 As Excel.Worksheet = oWB.Worksheets("LaserCut-Parts") 'LaserCut-Parts
        Dim oSheet8 As Excel.Worksheet = oWB.Worksheets("STR_BOM_AMOUNG")  'STR_BOM_AMOUNG
        Dim oSheet9 As Excel.Worksheet = oWB.Worksheets("STR_BOM_CONNECT")  'STR_BOM_CONNECT
        Dim oSheet10 As Excel.Worksheet = oWB.Worksheets("BOM_Data")  ' BOM_Data
        Dim oSheet11 As Excel.Worksheet = oWB.Worksheets("SawCut-Parts") 'SawCut-Parts
        Dim oSheet12 As Excel.Worksheet = oWB.Worksheets("Machine-Parts") 'Machine-Parts
        Dim oSheet13 As Excel.Worksheet = oWB.Worksheets("EXTERNAL-STEP") 'EXTERNAL-STEP
        Dim oSheet14 As Excel.Worksheet = oWB.Worksheets("Paint") 'Paint
        Dim intRowCount0 As Integer
        ' strFinalField3, strFinalField4 and strFinalField6 hold BOM columns F, E and S of the
        ' current row, and together they decide which lists the row goes to.
        Dim strFinalCode, strFinalField, strFinalField2, strFinalField3, strFinalField4, strFinalField5, strFinalField6, Separator As String
        Dim intFindLenght As Integer
        ' introwcount3 is the row cursor shared by every loop and intcolumn the level-column
        ' cursor. introwcount5 to introwcount15 count the rows placed in each category list in
        ' step 5, and each one bounds the matching merge loop.
        Dim intRowCount, introwcount3, introwcount5, introwcount7, introwcount8, introwcount9, introwcount10, introwcount12, introwcount13, introwcount14, introwcount15, intcolumn As Integer
        Dim intBegCmdPos, intEndCmdPos As Integer
        Dim strtextout As String
        Dim linkPath As Object

        ' Item codes in BOM column A are split on this character into their level path, so "1-4-2"
        ' is a third-level item.
        Separator = "-"
        ' The header suffix joins BOM_Data B3 and B4 with a dash; for example "A" and "01" give
        ' "A-01".
        strFinalField5 = oSheet10.Cells(3, 2).Value & "-" & oSheet10.Cells(4, 2).Value
        ' Row 5 of BOM_Data is a progress record: B5 holds the current step ("1" to "12", then
        ' "done"), while C5 and D5 hold the row and the column being worked on.
        oSheet10.Cells(5, 2).Value = "1"

        'Print on Page Setup 
        oSheet2.PageSetup.CenterHeader = "STRUCTURED BILL OF MATERIAL" & vbLf & vbLf & strFinalField5 ' add Header Title 
        oSheet3.PageSetup.CenterHeader = "Parts List" & vbLf & vbLf & strFinalField5 ' add Header Title 
        oSheet4.PageSetup.CenterHeader = "Assembly List" & vbLf & vbLf & strFinalField5 ' add Header Title 
        oSheet5.PageSetup.CenterHeader = "Welding List" & vbLf & vbLf & strFinalField5 ' add Header Title 
        oSheet6.PageSetup.CenterHeader = "Purchased List" & vbLf & vbLf & strFinalField5 ' add Header Title 
        oSheet7.PageSetup.CenterHeader = "Sheet Cut List" & vbLf & vbLf & strFinalField5 ' add Header Title
        oSheet11.PageSetup.CenterHeader = "Saw Cut List" & vbLf & vbLf & strFinalField5 ' add Header Title
        oSheet12.PageSetup.CenterHeader = "Machining List" & vbLf & vbLf & strFinalField5 ' add Header Title
        oSheet13.PageSetup.CenterHeader = "EXTERNAL STEP" & vbLf & vbLf & strFinalField5  'add Header Title
        oSheet14.PageSetup.CenterHeader = "Paint List" & vbLf & vbLf & strFinalField5  'add Header Title

        ' Number of item rows on BOM. Every row loop runs from 2 to this value plus 1, so 0 leaves
        ' all of them empty, though the sorts still run.
        intRowCount0 = oSheet10.Cells(1, 2).Value
        ' Number of level columns reserved on STR_BOM; the fixed columns and both matrices are
        ' laid out relative to it.
        intRowCount = oSheet10.Cells(2, 2).Value

        'Create Structure Header on STR_BOM sheet,  % STR_BOM_AMOUNG sheet and % STR_BOM_CONNECT sheet
        For introwcount3 = 1 To intRowCount
            oSheet2.Columns(introwcount3).ColumnWidth = 15
        Next introwcount3

        ' Fixed columns follow the level columns: with 4 levels, QTY lands in column 5 and
        ' CATEGORY in column 11.
        oSheet2.Cells(1, intRowCount + 1).Value = "QTY"
        oSheet2.Cells(1, intRowCount + 2).Value = "DESCRIPTION"
        oSheet2.Cells(1, intRowCount + 3).Value = "PART"
        oSheet2.Cells(1, intRowCount + 4).Value = "IDW"
        oSheet2.Cells(1, intRowCount + 5).Value = "PDF"
        oSheet2.Cells(1, intRowCount + 6).Value = "TYP"
        oSheet2.Cells(1, intRowCount + 7).Value = "CATEGORY"

        oSheet2.Columns(intRowCount + 1).ColumnWidth = 5
        oSheet2.Columns(intRowCount + 2).ColumnWidth = 50
        oSheet2.Columns(intRowCount + 3).ColumnWidth = 5
        oSheet2.Columns(intRowCount + 4).ColumnWidth = 5
        oSheet2.Columns(intRowCount + 5).ColumnWidth = 5
        oSheet2.Columns(intRowCount + 6).ColumnWidth = 10
        oSheet2.Columns(intRowCount + 7).ColumnWidth = 10

        ' Only STR_BOM_AMOUNG looks at the row above, so the inherited quantities are right only
        ' when rows are in tree order, each child below its parent or below an earlier sibling's
        ' subtree.
        For introwcount3 = 2 To intRowCount0 + 1
            ' Columns used: A is the item code; C is the value shown in the tree and used as the
            ' list key; D is the description; E the type; F the kind; S the list tags.
            strFinalCode = oSheet1.Cells(introwcount3, 1).Value
            strFinalField2 = oSheet1.Cells(introwcount3, 3).Value
            strFinalField3 = oSheet1.Cells(introwcount3, 6).Value
            strFinalField4 = oSheet1.Cells(introwcount3, 5).Value
            strFinalField = oSheet1.Cells(introwcount3, 2).Value
            strFinalField6 = oSheet1.Cells(introwcount3, 19).Value

            'Separate strFinalCode 
            Dim parts() As String
            parts = Split(strFinalCode, Separator)
            ' Depth is the number of segments. "3-1-2" splits into three parts with UBound 2,
            ' giving depth 3, so the row's level cell is column 3 on STR_BOM, column 4 on
            ' STR_BOM_AMOUNG and column 5 on STR_BOM_CONNECT.
            intFindLenght = UBound(parts) + 1

            'Copy Qty 
            oSheet2.Cells(introwcount3, intFindLenght).Value = oSheet1.Cells(introwcount3, 3).Value
            ' STR_BOM_AMOUNG is shifted one column right so that column A stays free for the row
            ' total. This cell gets the row's own quantity from BOM column B.
            oSheet8.Cells(introwcount3, intFindLenght + 1).Value = oSheet1.Cells(introwcount3, 2).Value
            ' Text starting with "=" is stored by Excel as a formula. It multiplies the row's own
            ' quantity, its ancestors' quantities and the 1 fillers, giving the quantity along the
            ' whole path; only columns B to Z are included.
            oSheet8.Cells(introwcount3, 1).Value = "=PRODUCT(B" & introwcount3 & ":Z" & introwcount3 & ")"
            ' STR_BOM_CONNECT is shifted two columns right, leaving A and B for the item value and
            ' parent value that step 4 derives.
            oSheet9.Cells(introwcount3, intFindLenght + 2).Value = oSheet1.Cells(introwcount3, 3).Value 'STR_BOM_CONNECT
            'Same STR_BOM_AMOUNG
            If intFindLenght < intRowCount Then
                ' Levels deeper than the item are padded. "--" marks them unused on STR_BOM and
                ' STR_BOM_CONNECT, and 1 leaves the PRODUCT unchanged on STR_BOM_AMOUNG.
                For intcolumn = intFindLenght + 1 To intRowCount
                    oSheet2.Cells(introwcount3, intcolumn).Value = "--"
                    oSheet8.Cells(introwcount3, intcolumn + 1).Value = 1
                    oSheet9.Cells(introwcount3, intcolumn + 2).Value = "--"
                Next intcolumn
            End If

            If intFindLenght > 1 Then
                For intcolumn = 2 To intFindLenght
                    ' Ancestor quantities are copied from the row above, whose columns 2 to depth
                    ' already hold the same ancestors. Example: rows "1", "1-1" and "1-1-1" with
                    ' quantities 2, 3 and 4. Row 3 copies B=2, and row 4 copies B=2 and C=3, so
                    ' its total is 2*3*4 = 24.
                    oSheet8.Cells(introwcount3, intcolumn).Value = oSheet8.Cells(introwcount3 - 1, intcolumn).Value
                Next intcolumn
            End If

            ' The QTY column shows BOM column B, the same own quantity placed in STR_BOM_AMOUNG,
            ' not the multiplied total.
            oSheet2.Cells(introwcount3, intRowCount + 1).Value = oSheet1.Cells(introwcount3, 2).Value ' Qty on STR_BOM 
            oSheet2.Cells(introwcount3, intRowCount + 2).Value = oSheet1.Cells(introwcount3, 4).Value ' Desciption on STR_BOM 
            ' Column K holds a file path. A link is added only when FileExist returns 1 for it;
            ' otherwise the cell stays empty.
            linkPath = oSheet1.Cells(introwcount3, 11).Value
            If FileExist(linkPath) = 1 Then
                oSheet2.Hyperlinks.Add(oSheet2.Cells(introwcount3, intRowCount + 3), linkPath, , , "load")
            End If
            ' The drawing and PDF paths reuse the column K path with its last three characters
            ' replaced, so "C:\d\x.abc" becomes "C:\d\x.idw". This relies on a three-letter
            ' extension.
            linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "idw"
            If FileExist(linkPath) = 1 Then
                oSheet2.Hyperlinks.Add(oSheet2.Cells(introwcount3, intRowCount + 4), linkPath, , , "load")
            End If
            linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "pdf"
            If FileExist(linkPath) = 1 Then
                oSheet2.Hyperlinks.Add(oSheet2.Cells(introwcount3, intRowCount + 5), linkPath, , , "load")
            End If

            ' TYP and CATEGORY mirror BOM columns F and G.
            oSheet2.Cells(introwcount3, intRowCount + 6).Value = oSheet1.Cells(introwcount3, 6).Value
            oSheet2.Cells(introwcount3, intRowCount + 7).Value = oSheet1.Cells(introwcount3, 7).Value

            'Export Data on Parts list
            'Export Parts List
            If strFinalField4 = "Part" And strFinalField3 = "Normal" Then
                oSheet3.Cells(introwcount3, 2).Value = oSheet1.Cells(introwcount3, 3).Value
                oSheet3.Cells(introwcount3, 3).Value = oSheet1.Cells(introwcount3, 4).Value
                oSheet3.Cells(introwcount3, 4).Value = oSheet1.Cells(introwcount3, 7).Value
                oSheet3.Cells(introwcount3, 5).Value = oSheet1.Cells(introwcount3, 8).Value
                linkPath = oSheet1.Cells(introwcount3, 11).Value
                If FileExist(linkPath) = 1 Then
                    oSheet4.Hyperlinks.Add(oSheet3.Cells(introwcount3, 6), linkPath, , , "load")
                End If
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "idw"
                If FileExist(linkPath) = 1 Then
                    oSheet3.Hyperlinks.Add(oSheet3.Cells(introwcount3, 7), linkPath, , , "load")
                End If
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "pdf"
                If FileExist(linkPath) = 1 Then
                    oSheet3.Hyperlinks.Add(oSheet3.Cells(introwcount3, 8), linkPath, , , "load")
                End If
                ' BOM columns Q and S go to J and K.
                oSheet3.Cells(introwcount3, 10).Value = oSheet1.Cells(introwcount3, 17).Value
                oSheet3.Cells(introwcount3, 11).Value = oSheet1.Cells(introwcount3, 19).Value
                ' The depth is stored so each item keeps its level after the list is sorted and
                ' merged.
                oSheet3.Cells(introwcount3, 12).Value = intFindLenght
                'End Parts List
            End If
            'Export Assembly List
            If strFinalField4 = "Assembly" And strFinalField3 = "Normal" Then
                oSheet4.Cells(introwcount3, 2).Value = oSheet1.Cells(introwcount3, 3).Value
                oSheet4.Cells(introwcount3, 3).Value = oSheet1.Cells(introwcount3, 4).Value
                oSheet4.Cells(introwcount3, 4).Value = oSheet1.Cells(introwcount3, 7).Value
                oSheet4.Cells(introwcount3, 5).Value = oSheet1.Cells(introwcount3, 9).Value
                linkPath = oSheet1.Cells(introwcount3, 11).Value
                If FileExist(linkPath) = 1 Then
                    oSheet4.Hyperlinks.Add(oSheet4.Cells(introwcount3, 6), linkPath, , , "load")
                End If
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "idw"
                If FileExist(linkPath) = 1 Then
                    oSheet4.Hyperlinks.Add(oSheet4.Cells(introwcount3, 7), linkPath, , , "load")
                End If
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "pdf"
                If FileExist(linkPath) = 1 Then
                    oSheet4.Hyperlinks.Add(oSheet4.Cells(introwcount3, 8), linkPath, , , "load")
                End If
                oSheet4.Cells(introwcount3, 10).Value = oSheet1.Cells(introwcount3, 19).Value
                oSheet4.Cells(introwcount3, 11).Value = intFindLenght
                ' End Assembly List
            End If
            'Export Welding Assembly List
            If InStr(strFinalField6, "WE") > 0 Then
                ' The tag test is a case-sensitive substring match on column S, so any tag text
                ' containing "WE" qualifies. No type or kind is checked, so both parts and
                ' assemblies can land here.
                oSheet5.Cells(introwcount3, 2).Value = oSheet1.Cells(introwcount3, 3).Value
                oSheet5.Cells(introwcount3, 3).Value = oSheet1.Cells(introwcount3, 4).Value
                oSheet5.Cells(introwcount3, 4).Value = oSheet1.Cells(introwcount3, 7).Value
                oSheet5.Cells(introwcount3, 5).Value = oSheet1.Cells(introwcount3, 9).Value
                linkPath = oSheet1.Cells(introwcount3, 11).Value
                If FileExist(linkPath) = 1 Then
                    oSheet4.Hyperlinks.Add(oSheet5.Cells(introwcount3, 6), linkPath, , , "load")
                End If
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "idw"
                If FileExist(linkPath) = 1 Then
                    oSheet5.Hyperlinks.Add(oSheet5.Cells(introwcount3, 7), linkPath, , , "load")
                End If
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "pdf"
                If FileExist(linkPath) = 1 Then
                    oSheet5.Hyperlinks.Add(oSheet5.Cells(introwcount3, 8), linkPath, , , "load")
                End If
            End If
            'Export Purchased List
            If strFinalField3 = "Purchased" Then
                ' Only column F decides this list, so purchased rows never reach the parts or
                ' assembly lists but can still enter the laser and tag-driven lists. Column D
                ' takes BOM column M.
                oSheet6.Cells(introwcount3, 2).Value = oSheet1.Cells(introwcount3, 3).Value
                oSheet6.Cells(introwcount3, 3).Value = oSheet1.Cells(introwcount3, 4).Value
                oSheet6.Cells(introwcount3, 4).Value = oSheet1.Cells(introwcount3, 13).Value
                oSheet6.Cells(introwcount3, 5).Value = oSheet1.Cells(introwcount3, 8).Value
                ' End Purchased List
            End If
            'Export Laser Cut List
            If oSheet1.Cells(introwcount3, 7).Value = "LC" Then
                ' Only column G is checked, so a row of any type or kind with exactly "LC" there
                ' is listed.
                oSheet7.Cells(introwcount3, 2).Value = oSheet1.Cells(introwcount3, 3).Value
                oSheet7.Cells(introwcount3, 3).Value = oSheet1.Cells(introwcount3, 4).Value
                oSheet7.Cells(introwcount3, 4).Value = oSheet1.Cells(introwcount3, 7).Value
                oSheet7.Cells(introwcount3, 5).Value = oSheet1.Cells(introwcount3, 8).Value
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "idw"
                If FileExist(linkPath) = 1 Then
                    oSheet7.Hyperlinks.Add(oSheet7.Cells(introwcount3, 6), linkPath, , , "load")
                End If
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "pdf"
                If FileExist(linkPath) = 1 Then
                    oSheet7.Hyperlinks.Add(oSheet7.Cells(introwcount3, 7), linkPath, , , "load")
                End If
                oSheet7.Cells(introwcount3, 9).Value = oSheet1.Cells(introwcount3, 17).Value ' Material 1 
                oSheet7.Cells(introwcount3, 10).Value = oSheet1.Cells(introwcount3, 22).Value ' Material 2
                ' End Laser Cut Lists
            End If

            'Export Saw Cut List
            If strFinalField4 = "Part" And strFinalField3 = "Normal" And oSheet1.Cells(introwcount3, 7).Value = "SC" Then
                ' Unlike the laser list, the saw list also requires a Normal part, besides "SC" in
                ' column G.
                oSheet11.Cells(introwcount3, 2).Value = oSheet1.Cells(introwcount3, 3).Value
                oSheet11.Cells(introwcount3, 3).Value = oSheet1.Cells(introwcount3, 4).Value
                oSheet11.Cells(introwcount3, 4).Value = oSheet1.Cells(introwcount3, 7).Value
                oSheet11.Cells(introwcount3, 5).Value = oSheet1.Cells(introwcount3, 8).Value
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "idw"
                If FileExist(linkPath) = 1 Then
                    oSheet11.Hyperlinks.Add(oSheet11.Cells(introwcount3, 6), linkPath, , , "load")
                End If
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "pdf"
                If FileExist(linkPath) = 1 Then
                    oSheet11.Hyperlinks.Add(oSheet11.Cells(introwcount3, 7), linkPath, , , "load")
                End If
                oSheet11.Cells(introwcount3, 9).Value = oSheet1.Cells(introwcount3, 17).Value
                oSheet11.Cells(introwcount3, 10).Value = oSheet1.Cells(introwcount3, 22).Value
                ' End Saw Cut List
            End If

            'Export Machining List
            If InStr(strFinalField6, "MA") > 0 Then
                ' Machining rows carry only BOM column Q as extra data, in column I; column J
                ' stays empty.
                oSheet12.Cells(introwcount3, 2).Value = oSheet1.Cells(introwcount3, 3).Value
                oSheet12.Cells(introwcount3, 3).Value = oSheet1.Cells(introwcount3, 4).Value
                oSheet12.Cells(introwcount3, 4).Value = oSheet1.Cells(introwcount3, 7).Value
                oSheet12.Cells(introwcount3, 5).Value = oSheet1.Cells(introwcount3, 8).Value
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "idw"
                If FileExist(linkPath) = 1 Then
                    oSheet12.Hyperlinks.Add(oSheet12.Cells(introwcount3, 6), linkPath, , , "load")
                End If
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "pdf"
                If FileExist(linkPath) = 1 Then
                    oSheet12.Hyperlinks.Add(oSheet12.Cells(introwcount3, 7), linkPath, , , "load")
                End If
                oSheet12.Cells(introwcount3, 9).Value = oSheet1.Cells(introwcount3, 17).Value
            End If

            'Export External-Step List
            If InStr(strFinalField6, "ES") > 0 Then

                ' External-step rows also take a text from BOM column U, extracted below into
                ' column J.
                oSheet13.Cells(introwcount3, 2).Value = oSheet1.Cells(introwcount3, 3).Value
                oSheet13.Cells(introwcount3, 3).Value = oSheet1.Cells(introwcount3, 4).Value
                oSheet13.Cells(introwcount3, 4).Value = oSheet1.Cells(introwcount3, 7).Value
                oSheet13.Cells(introwcount3, 5).Value = oSheet1.Cells(introwcount3, 8).Value
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "idw"
                If FileExist(linkPath) = 1 Then
                    oSheet13.Hyperlinks.Add(oSheet13.Cells(introwcount3, 6), linkPath, , , "load")
                End If
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "pdf"
                If FileExist(linkPath) = 1 Then
                    oSheet13.Hyperlinks.Add(oSheet13.Cells(introwcount3, 7), linkPath, , , "load")
                End If
                oSheet13.Cells(introwcount3, 9).Value = oSheet1.Cells(introwcount3, 17).Value
                If InStr(oSheet1.Cells(introwcount3, 21).Value, "ES") > 0 Then
                    ' Only the "|ES" form is parsed. The outer test accepts "ES" anywhere, so a
                    ' tag without the leading bar leaves column J empty.
                    intBegCmdPos = InStr(oSheet1.Cells(introwcount3, 21).Value, "|ES")
                    If intBegCmdPos > 0 Then
                        ' The search for the closing bar starts one past the opening bar so that
                        ' it does not find the opening bar itself.
                        intEndCmdPos = InStr((intBegCmdPos + 1), oSheet1.Cells(introwcount3, 21).Value, "|")
                        ' The text runs from the fourth character after the bar up to the next
                        ' bar. For "|ES:Zinc|": begin 1, end 9, start 5, length 4, so "Zinc" is
                        ' written. With no closing bar, InStr gives 0, the length goes negative
                        ' and nothing is written.
                        If intEndCmdPos - (intBegCmdPos + 4) > 0 Then
                            strtextout = Mid(oSheet1.Cells(introwcount3, 21).Value, intBegCmdPos + 4, intEndCmdPos - (intBegCmdPos + 4))
                            oSheet13.Cells(introwcount3, 10).Value = strtextout
                        End If
                    End If
                End If
            End If

            'Export Paint List
            If InStr(strFinalField6, "PA") > 0 Then

                oSheet14.Cells(introwcount3, 2).Value = oSheet1.Cells(introwcount3, 3).Value
                oSheet14.Cells(introwcount3, 3).Value = oSheet1.Cells(introwcount3, 4).Value
                oSheet14.Cells(introwcount3, 4).Value = oSheet1.Cells(introwcount3, 7).Value
                oSheet14.Cells(introwcount3, 5).Value = oSheet1.Cells(introwcount3, 8).Value
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "idw"
                If FileExist(linkPath) = 1 Then
                    oSheet14.Hyperlinks.Add(oSheet14.Cells(introwcount3, 6), linkPath, , , "load")
                End If
                linkPath = Left(oSheet1.Cells(introwcount3, 11).Value, Len(oSheet1.Cells(introwcount3, 11).Value) - 3) & "pdf"
                If FileExist(linkPath) = 1 Then
                    oSheet14.Hyperlinks.Add(oSheet14.Cells(introwcount3, 7), linkPath, , , "load")
                End If
                oSheet14.Cells(introwcount3, 9).Value = oSheet1.Cells(introwcount3, 17).Value
                If InStr(oSheet1.Cells(introwcount3, 21).Value, "PA") > 0 Then
                    ' Same parsing as for external steps, keyed on "|PA", with the same
                    ' one-character gap after the code.
                    intBegCmdPos = InStr(oSheet1.Cells(introwcount3, 21).Value, "|PA")
                    If intBegCmdPos > 0 Then
                        intEndCmdPos = InStr((intBegCmdPos + 1), oSheet1.Cells(introwcount3, 21).Value, "|")
                        If intEndCmdPos - (intBegCmdPos + 4) > 0 Then
                            strtextout = Mid(oSheet1.Cells(introwcount3, 21).Value, intBegCmdPos + 4, intEndCmdPos - (intBegCmdPos + 4))
                            oSheet14.Cells(introwcount3, 10).Value = strtextout
                        End If
                    End If
                End If
                'End Paint List
                oSheet10.Cells(5, 3).Value = introwcount3
            End If
        Next introwcount3

        ' Step 2 draws tree lines on the STR_BOM level columns. It reads the cells written in step
        ' 1, so it has to follow it.
        oSheet10.Cells(5, 2).Value = "2"

        For intcolumn = 1 To intRowCount
            For introwcount3 = 2 To intRowCount0 + 1
                ' Empty cells, the ancestor levels left of an item, lose their top edge so they
                ' read as a continuation of the branch above.
                If oSheet2.Cells(introwcount3, intcolumn).Value = "" Then
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                ElseIf oSheet2.Cells(introwcount3, intcolumn).Value = "--" Then
                    ' Padding cells right of the item's level get only a top line, so the row band
                    ' runs on toward QTY without vertical dividers.
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeTop).Weight = Excel.XlBorderWeight.xlThin
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeTop).ColorIndex = Excel.XlColorIndex.xlColorIndexAutomatic
                Else
                    ' The item's own level cell opens a box: top line on, bottom and right off,
                    ' and the left edge left as it was.
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlLineStyleNone
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeTop).Weight = Excel.XlBorderWeight.xlThin
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeTop).ColorIndex = Excel.XlColorIndex.xlColorIndexAutomatic
                End If
                If intcolumn = intRowCount Then
                    ' The last level column is closed on the right and the last item row on the
                    ' bottom, framing the whole tree area.
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeRight).Weight = Excel.XlBorderWeight.xlThin
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeRight).ColorIndex = Excel.XlColorIndex.xlColorIndexAutomatic
                End If
                If introwcount3 = intRowCount0 + 1 Then
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThin
                    oSheet2.Cells(introwcount3, intcolumn).Borders(Excel.XlBordersIndex.xlEdgeBottom).ColorIndex = Excel.XlColorIndex.xlColorIndexAutomatic
                End If
                oSheet10.Cells(5, 3).Value = introwcount3
            Next introwcount3
            oSheet10.Cells(5, 4).Value = intcolumn
        Next intcolumn

        ' Step 3 fills blanks in both matrices with the value from the row above. Each column is
        ' walked top to bottom, so fills cascade: a blank under a filled blank takes the copied
        ' value. Row 2 reads from row 1.
        oSheet10.Cells(5, 2).Value = "3" ' Step Add  STR_BOM_AMOUNG and STR_BOM_CONNECT   
        oSheet10.Cells(5, 3).Value = ""
        oSheet10.Cells(5, 4).Value = ""
        For intcolumn = 1 To intRowCount
            For introwcount3 = 2 To intRowCount0 + 1
                If oSheet8.Cells(introwcount3, intcolumn + 1).Value = Nothing Then
                    oSheet8.Cells(introwcount3, intcolumn + 1).Value = oSheet8.Cells(introwcount3 - 1, intcolumn + 1).Value
                End If
                ' On STR_BOM_CONNECT the blanks are the ancestor levels, so afterwards each row
                ' holds its full path of column C values, outermost first.
                If oSheet9.Cells(introwcount3, intcolumn + 2).Value = Nothing Then
                    oSheet9.Cells(introwcount3, intcolumn + 2).Value = oSheet9.Cells(introwcount3 - 1, intcolumn + 2).Value
                End If
                oSheet10.Cells(5, 3).Value = introwcount3
            Next introwcount3
            oSheet10.Cells(5, 4).Value = intcolumn
        Next intcolumn

        ' Step 4 picks each row's own value and its parent's value out of STR_BOM_CONNECT into
        ' columns A and B.
        oSheet10.Cells(5, 2).Value = "4"
        oSheet10.Cells(5, 3).Value = ""
        oSheet10.Cells(5, 4).Value = ""
        For intcolumn = 1 To intRowCount
            For introwcount3 = 2 To intRowCount0 + 1
                If oSheet9.Cells(introwcount3, intcolumn + 2).Value <> "--" Then
                    ' Columns are walked left to right and only non-"--" cells write, so the last
                    ' write wins: A ends with the value at depth+2 and B with the one left of it.
                    ' Example at depth 2 with C=A10, D=A100, E="--": C sets A=A10 (B to itself), D
                    ' sets A=A100 and B=A10, and E is skipped.
                    oSheet9.Cells(introwcount3, 2).Value = oSheet9.Cells(introwcount3, intcolumn + 2 - 1).Value
                    oSheet9.Cells(introwcount3, 1).Value = oSheet9.Cells(introwcount3, intcolumn + 2).Value
                End If
                oSheet10.Cells(5, 3).Value = introwcount3
            Next introwcount3
            oSheet10.Cells(5, 4).Value = intcolumn
        Next intcolumn

        ' Step 5 has to run before any sort, because it pairs list rows with STR_BOM_AMOUNG and
        ' STR_BOM_CONNECT through the shared source row index.
        oSheet10.Cells(5, 2).Value = "5"
        oSheet10.Cells(5, 3).Value = ""
        oSheet10.Cells(5, 4).Value = ""
        ' Each counter ends as the number of filled rows in its list; after sorting, those are
        ' rows 2 to count+1.
        introwcount5 = 0
        introwcount7 = 0
        introwcount8 = 0
        introwcount9 = 0
        introwcount10 = 0
        introwcount12 = 0
        introwcount13 = 0
        introwcount14 = 0
        introwcount15 = 0

        For introwcount3 = 2 To intRowCount0 + 1
            If oSheet3.Cells(introwcount3, 2).Value <> "" Then
                oSheet3.Cells(introwcount3, 1).Value = oSheet8.Cells(introwcount3, 1).Value
                oSheet3.Cells(introwcount3, 9).Value = oSheet9.Cells(introwcount3, 2).Value
                introwcount5 = introwcount5 + 1
            End If
            If oSheet4.Cells(introwcount3, 2).Value <> "" Then
                oSheet4.Cells(introwcount3, 1).Value = oSheet8.Cells(introwcount3, 1).Value
                oSheet4.Cells(introwcount3, 9).Value = oSheet9.Cells(introwcount3, 2).Value
                introwcount7 = introwcount7 + 1
            End If
            If oSheet5.Cells(introwcount3, 2).Value <> "" Then
                oSheet5.Cells(introwcount3, 1).Value = oSheet8.Cells(introwcount3, 1).Value
                oSheet5.Cells(introwcount3, 9).Value = oSheet9.Cells(introwcount3, 2).Value
                introwcount8 = introwcount8 + 1
            End If
            If oSheet6.Cells(introwcount3, 2).Value <> "" Then
                oSheet6.Cells(introwcount3, 1).Value = oSheet8.Cells(introwcount3, 1).Value
                ' The purchased list keeps its parent in column F.
                oSheet6.Cells(introwcount3, 6).Value = oSheet9.Cells(introwcount3, 2).Value
                introwcount9 = introwcount9 + 1
            End If
            If oSheet7.Cells(introwcount3, 2).Value <> "" Then
                oSheet7.Cells(introwcount3, 1).Value = oSheet8.Cells(introwcount3, 1).Value
                ' The laser, saw, machining, external-step and paint lists keep the parent in
                ' column H.
                oSheet7.Cells(introwcount3, 8).Value = oSheet9.Cells(introwcount3, 2).Value
                introwcount10 = introwcount10 + 1
            End If
            If oSheet11.Cells(introwcount3, 2).Value <> "" Then
                oSheet11.Cells(introwcount3, 1).Value = oSheet8.Cells(introwcount3, 1).Value
                oSheet11.Cells(introwcount3, 8).Value = oSheet9.Cells(introwcount3, 2).Value
                introwcount12 = introwcount12 + 1
            End If
            If oSheet12.Cells(introwcount3, 2).Value <> "" Then
                oSheet12.Cells(introwcount3, 1).Value = oSheet8.Cells(introwcount3, 1).Value
                oSheet12.Cells(introwcount3, 8).Value = oSheet9.Cells(introwcount3, 2).Value
                introwcount13 = introwcount13 + 1
            End If
            If oSheet13.Cells(introwcount3, 2).Value <> "" Then
                oSheet13.Cells(introwcount3, 1).Value = oSheet8.Cells(introwcount3, 1).Value
                oSheet13.Cells(introwcount3, 8).Value = oSheet9.Cells(introwcount3, 2).Value
                introwcount14 = introwcount14 + 1
            End If
            If oSheet14.Cells(introwcount3, 2).Value <> "" Then
                oSheet14.Cells(introwcount3, 1).Value = oSheet8.Cells(introwcount3, 1).Value
                oSheet14.Cells(introwcount3, 8).Value = oSheet9.Cells(introwcount3, 2).Value
                introwcount15 = introwcount15 + 1
            End If
            ' C5 tracks the source row being paired.
            oSheet10.Cells(5, 3).Value = introwcount3
        Next introwcount3

        ' Step 6 sorts every list and then merges repeated keys.
        oSheet10.Cells(5, 2).Value = "6"
        oSheet10.Cells(5, 3).Value = ""

        ' Sorting the whole sheet on column B with a header row gathers the filled rows at the
        ' top, since Excel places blank keys last. It also puts equal keys next to each other for
        ' the merge below.
        oSheet3.Cells.Sort(Key1:=oSheet3.Columns(2), Order1:=Excel.XlSortOrder.xlAscending, Header:=Excel.XlYesNoGuess.xlYes, _
                        OrderCustom:=1, MatchCase:=False, Orientation:=Excel.XlSortOrientation.xlSortColumns, _
                        DataOption1:=Excel.XlSortDataOption.xlSortNormal)

        oSheet4.Cells.Sort(Key1:=oSheet4.Columns(2), Order1:=Excel.XlSortOrder.xlAscending, Header:=Excel.XlYesNoGuess.xlYes, _
                        OrderCustom:=1, MatchCase:=False, Orientation:=Excel.XlSortOrientation.xlSortColumns, _
                        DataOption1:=Excel.XlSortDataOption.xlSortNormal)

        oSheet5.Cells.Sort(Key1:=oSheet5.Columns(2), Order1:=Excel.XlSortOrder.xlAscending, Header:=Excel.XlYesNoGuess.xlYes, _
                        OrderCustom:=1, MatchCase:=False, Orientation:=Excel.XlSortOrientation.xlSortColumns, _
                        DataOption1:=Excel.XlSortDataOption.xlSortNormal)

        oSheet6.Cells.Sort(Key1:=oSheet6.Columns(2), Order1:=Excel.XlSortOrder.xlAscending, Header:=Excel.XlYesNoGuess.xlYes, _
                        OrderCustom:=1, MatchCase:=False, Orientation:=Excel.XlSortOrientation.xlSortColumns, _
                        DataOption1:=Excel.XlSortDataOption.xlSortNormal)

        oSheet7.Cells.Sort(Key1:=oSheet7.Columns(2), Order1:=Excel.XlSortOrder.xlAscending, Header:=Excel.XlYesNoGuess.xlYes, _
                        OrderCustom:=1, MatchCase:=False, Orientation:=Excel.XlSortOrientation.xlSortColumns, _
                        DataOption1:=Excel.XlSortDataOption.xlSortNormal)

        oSheet11.Cells.Sort(Key1:=oSheet11.Columns(2), Order1:=Excel.XlSortOrder.xlAscending, Header:=Excel.XlYesNoGuess.xlYes, _
                        OrderCustom:=1, MatchCase:=False, Orientation:=Excel.XlSortOrientation.xlSortColumns, _
                        DataOption1:=Excel.XlSortDataOption.xlSortNormal)

        oSheet12.Cells.Sort(Key1:=oSheet12.Columns(2), Order1:=Excel.XlSortOrder.xlAscending, Header:=Excel.XlYesNoGuess.xlYes, _
                        OrderCustom:=1, MatchCase:=False, Orientation:=Excel.XlSortOrientation.xlSortColumns, _
                        DataOption1:=Excel.XlSortDataOption.xlSortNormal)

        oSheet13.Cells.Sort(Key1:=oSheet13.Columns(2), Order1:=Excel.XlSortOrder.xlAscending, Header:=Excel.XlYesNoGuess.xlYes, _
                        OrderCustom:=1, MatchCase:=False, Orientation:=Excel.XlSortOrientation.xlSortColumns, _
                        DataOption1:=Excel.XlSortDataOption.xlSortNormal)

        oSheet14.Cells.Sort(Key1:=oSheet14.Columns(2), Order1:=Excel.XlSortOrder.xlAscending, Header:=Excel.XlYesNoGuess.xlYes, _
                        OrderCustom:=1, MatchCase:=False, Orientation:=Excel.XlSortOrientation.xlSortColumns, _
                        DataOption1:=Excel.XlSortDataOption.xlSortNormal)

        ' Merges adjacent rows with the same column B key into the upper row. Example: rows 2 and
        ' 3 are both "P1", with totals 4 and 6 and parents A and B. They become one row 2 with 10
        ' and "A ; B", and row 3 is deleted.
        For introwcount3 = 3 To introwcount5 + 1
            If oSheet3.Cells(introwcount3, 2).Value <> "" And oSheet3.Cells(introwcount3, 2).Value = oSheet3.Cells(introwcount3 - 1, 2).Value Then
                ' Totals are added and parents are joined with " ; ". Only in the parts list,
                ' column D keeps the larger of the two values.
                oSheet3.Cells(introwcount3 - 1, 1).Value = oSheet3.Cells(introwcount3 - 1, 1).Value + oSheet3.Cells(introwcount3, 1).Value
                oSheet3.Cells(introwcount3 - 1, 9).Value = oSheet3.Cells(introwcount3 - 1, 9).Value & " ; " & oSheet3.Cells(introwcount3, 9).Value
                If oSheet3.Cells(introwcount3 - 1, 4).Value < oSheet3.Cells(introwcount3, 4).Value Then oSheet3.Cells(introwcount3 - 1, 4).Value = oSheet3.Cells(introwcount3, 4).Value
                ' After the delete, the next row moves up into this index. The cursor steps back
                ' so that row is compared with the same upper row, which lets three equal rows
                ' fold into one. The For bound was fixed at the start, so the extra iterations
                ' just pass over blank rows.
                oSheet3.Rows(introwcount3).Delete
                introwcount3 = introwcount3 - 1
            End If
            ' C5 shows the parts-list row being compared.
            oSheet10.Cells(5, 3).Value = introwcount3
        Next introwcount3

        ' Assembly rows merge totals and parents only; column D is not compared.
        oSheet10.Cells(5, 2).Value = "7" ' Merge duplicate rows in Assembly List  
        For introwcount3 = 3 To introwcount7 + 1
            If oSheet4.Cells(introwcount3, 2).Value <> "" And oSheet4.Cells(introwcount3, 2).Value = oSheet4.Cells(introwcount3 - 1, 2).Value Then
                oSheet4.Cells(introwcount3 - 1, 1).Value = oSheet4.Cells(introwcount3 - 1, 1).Value + oSheet4.Cells(introwcount3, 1).Value
                oSheet4.Cells(introwcount3 - 1, 9).Value = oSheet4.Cells(introwcount3 - 1, 9).Value & " ; " & oSheet4.Cells(introwcount3, 9).Value
                oSheet4.Rows(introwcount3).Delete
                introwcount3 = introwcount3 - 1
            End If
        Next introwcount3

        oSheet10.Cells(5, 2).Value = "8" ' Merge duplicate rows in Welding Assembly List  
        ' Same merge on the welding list, with parents in column I.
        For introwcount3 = 3 To introwcount8 + 1
            If oSheet5.Cells(introwcount3, 2).Value <> "" And oSheet5.Cells(introwcount3, 2).Value = oSheet5.Cells(introwcount3 - 1, 2).Value Then
                oSheet5.Cells(introwcount3 - 1, 1).Value = oSheet5.Cells(introwcount3 - 1, 1).Value + oSheet5.Cells(introwcount3, 1).Value
                oSheet5.Cells(introwcount3 - 1, 9).Value = oSheet5.Cells(introwcount3 - 1, 9).Value & " ; " & oSheet5.Cells(introwcount3, 9).Value
                oSheet5.Rows(introwcount3).Delete
                introwcount3 = introwcount3 - 1
            End If
            oSheet10.Cells(5, 3).Value = introwcount3
        Next introwcount3

        oSheet10.Cells(5, 2).Value = "9" ' Merge duplicate rows in Purchased List  
        ' The purchased merge joins the parents in column F.
        For introwcount3 = 3 To introwcount9 + 1
            If oSheet6.Cells(introwcount3, 2).Value <> "" And oSheet6.Cells(introwcount3, 2).Value = oSheet6.Cells(introwcount3 - 1, 2).Value Then
                oSheet6.Cells(introwcount3 - 1, 1).Value = oSheet6.Cells(introwcount3 - 1, 1).Value + oSheet6.Cells(introwcount3, 1).Value
                oSheet6.Cells(introwcount3 - 1, 6).Value = oSheet6.Cells(introwcount3 - 1, 6).Value & " ; " & oSheet6.Cells(introwcount3, 6).Value
                oSheet6.Rows(introwcount3).Delete
                introwcount3 = introwcount3 - 1
            End If
            oSheet10.Cells(5, 3).Value = introwcount3
        Next introwcount3

        oSheet10.Cells(5, 2).Value = "10" ' Merge duplicate rows in Laser Cut List  
        ' The laser, saw, machining, external-step and paint merges join the parents in column H.
        For introwcount3 = 3 To introwcount10 + 1
            If oSheet7.Cells(introwcount3, 2).Value <> "" And oSheet7.Cells(introwcount3, 2).Value = oSheet7.Cells(introwcount3 - 1, 2).Value Then
                oSheet7.Cells(introwcount3 - 1, 1).Value = oSheet7.Cells(introwcount3 - 1, 1).Value + oSheet7.Cells(introwcount3, 1).Value
                oSheet7.Cells(introwcount3 - 1, 8).Value = oSheet7.Cells(introwcount3 - 1, 8).Value & " ; " & oSheet7.Cells(introwcount3, 8).Value
                oSheet7.Rows(introwcount3).Delete
                introwcount3 = introwcount3 - 1
            End If
            oSheet10.Cells(5, 3).Value = introwcount3
        Next introwcount3

        ' After merging, the laser list is re-sorted on column E (BOM column H). This must stay
        ' after the merge, which relies on equal column B keys being adjacent.
        oSheet7.Cells.Sort(Key1:=oSheet7.Columns(5), Order1:=Excel.XlSortOrder.xlAscending, Header:=Excel.XlYesNoGuess.xlYes, _
                        OrderCustom:=1, MatchCase:=False, Orientation:=Excel.XlSortOrientation.xlSortColumns, _
                        DataOption1:=Excel.XlSortDataOption.xlSortNormal)

        oSheet10.Cells(5, 2).Value = "11" ' Merge duplicate rows in Saw Cut List  
        For introwcount3 = 3 To introwcount12 + 1
            If oSheet11.Cells(introwcount3, 2).Value <> "" And oSheet11.Cells(introwcount3, 2).Value = oSheet11.Cells(introwcount3 - 1, 2).Value Then
                oSheet11.Cells(introwcount3 - 1, 1).Value = oSheet11.Cells(introwcount3 - 1, 1).Value + oSheet11.Cells(introwcount3, 1).Value
                oSheet11.Cells(introwcount3 - 1, 8).Value = oSheet11.Cells(introwcount3 - 1, 8).Value & " ; " & oSheet11.Cells(introwcount3, 8).Value
                oSheet11.Rows(introwcount3).Delete
                introwcount3 = introwcount3 - 1
            End If
            oSheet10.Cells(5, 3).Value = introwcount3
        Next introwcount3

        ' Same re-sort on column E for the saw list, again after its merge.
        oSheet11.Cells.Sort(Key1:=oSheet11.Columns(5), Order1:=Excel.XlSortOrder.xlAscending, Header:=Excel.XlYesNoGuess.xlYes, _
                        OrderCustom:=1, MatchCase:=False, Orientation:=Excel.XlSortOrientation.xlSortColumns, _
                        DataOption1:=Excel.XlSortDataOption.xlSortNormal)

        oSheet10.Cells(5, 2).Value = "12" ' Merge duplicate rows in Machine List
        ' Machining merge. The two merges after it do not change B5, so the step stays "12" while
        ' they run.
        For introwcount3 = 3 To introwcount13 + 1
            If oSheet12.Cells(introwcount3, 2).Value <> "" And oSheet12.Cells(introwcount3, 2).Value = oSheet12.Cells(introwcount3 - 1, 2).Value Then
                oSheet12.Cells(introwcount3 - 1, 1).Value = oSheet12.Cells(introwcount3 - 1, 1).Value + oSheet12.Cells(introwcount3, 1).Value
                oSheet12.Cells(introwcount3 - 1, 8).Value = oSheet12.Cells(introwcount3 - 1, 8).Value & " ; " & oSheet12.Cells(introwcount3, 8).Value
                oSheet12.Rows(introwcount3).Delete
                introwcount3 = introwcount3 - 1
            End If
            oSheet10.Cells(5, 3).Value = introwcount3
        Next introwcount3

        ' Merge duplicate rows in External-Step List
        For introwcount3 = 3 To introwcount14 + 1
            ' External-step merge; column J is not joined, so the kept row keeps its own extracted
            ' text.
            If oSheet13.Cells(introwcount3, 2).Value <> "" And oSheet13.Cells(introwcount3, 2).Value = oSheet13.Cells(introwcount3 - 1, 2).Value Then
                oSheet13.Cells(introwcount3 - 1, 1).Value = oSheet13.Cells(introwcount3 - 1, 1).Value + oSheet13.Cells(introwcount3, 1).Value
                oSheet13.Cells(introwcount3 - 1, 8).Value = oSheet13.Cells(introwcount3 - 1, 8).Value & " ; " & oSheet13.Cells(introwcount3, 8).Value
                oSheet13.Rows(introwcount3).Delete
                introwcount3 = introwcount3 - 1
            End If
            oSheet10.Cells(5, 3).Value = introwcount3
        Next introwcount3

        ' Merge duplicate rows in Paint List
        For introwcount3 = 3 To introwcount15 + 1
            ' Paint merge; as with external steps, only the upper row's column J text survives.
            If oSheet14.Cells(introwcount3, 2).Value <> "" And oSheet14.Cells(introwcount3, 2).Value = oSheet14.Cells(introwcount3 - 1, 2).Value Then
                oSheet14.Cells(introwcount3 - 1, 1).Value = oSheet14.Cells(introwcount3 - 1, 1).Value + oSheet14.Cells(introwcount3, 1).Value
                oSheet14.Cells(introwcount3 - 1, 8).Value = oSheet14.Cells(introwcount3 - 1, 8).Value & " ; " & oSheet14.Cells(introwcount3, 8).Value
                oSheet14.Rows(introwcount3).Delete
                introwcount3 = introwcount3 - 1
            End If
            oSheet10.Cells(5, 3).Value = introwcount3
        Next introwcount3

        ' The step field ends as "done" and the row field is cleared; D5 was already cleared when
        ' step 5 began.
        oSheet10.Cells(5, 2).Value = "done" '
        oSheet10.Cells(5, 3).Value = ""

    End Sub

#End Region

End Module
