' A start form that lists the host's design projects, shows the active project's workspace as a
' folder tree, and fills three lists with the assembly, part and drawing files of the chosen
' folder. Load builds the tree, reads the projects from the application kept in AddinGlobal,
' selects the active project and shows its workspace. Picking a folder refills the file lists, and
' picking a file shows its thumbnail and two design tracking properties. Double-click or Load
' opens the file visibly and closes the form. Every file path is built from the tree's selected
' node, so the tree must exist before any file event.
Imports Inventor
Imports System.IO
Imports InventorThumbnailViewLib
Imports stdole
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.Constants
Imports stdole.StdFunctions
Imports Microsoft.VisualBasic.Compatibility.VB6.Support

Public Class StartScreen
    ''' <summary>
    ''' Declared WithEvents so the AfterSelect and DoubleClick handlers below attach to it; its
    ''' selected node's FullPath is the folder part of every file path.
    ''' </summary>
    Private WithEvents dirListBox As clsDirListBox
    Private oInventorApplication As Inventor.Application
    Private oDesignProjectMgr As Inventor.DesignProjectManager
    Private oInventorDocument As Document

    ''' <summary>
    ''' Created once in Load and reused for every thumbnail request.
    ''' </summary>
    Private pThumbnailProvider As InventorThumbnailViewLib.ThumbnailProvider

    Private Sub StartScreen_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load


        ' The tree is built first because UpdateDirList, called further down, works on it.
        CreateDirListBox()

        ' The application that the host handed to the add-in's Activate.
        oInventorApplication = AddinGlobal.InventorApp
        oDesignProjectMgr = oInventorApplication.DesignProjectManager

        pThumbnailProvider = New InventorThumbnailViewLib.ThumbnailProvider
        ' The list shows projects in the order the DesignProjects collection yields them.
        For Each singleProject As Inventor.DesignProject In oDesignProjectMgr.DesignProjects
            lbProject.Items.Add(singleProject.Name)
        Next

        Dim ActiveProject As String
        ActiveProject = oDesignProjectMgr.ActiveDesignProject.Name 'get active Project


        Dim ActiveProjectIndex As Integer
        ' SetSelected raises SelectedValueChanged, but the selected name equals the active
        ' project's, so that handler activates nothing.
        ActiveProjectIndex = lbProject.FindStringExact(ActiveProject)
        lbProject.SetSelected(ActiveProjectIndex, True)

        UpdateDirList(oDesignProjectMgr.ActiveDesignProject.WorkspacePath)
        ' The file lists are filled for the workspace folder itself, not for a folder picked in
        ' the tree.
        FileListUpdate(oDesignProjectMgr.ActiveDesignProject.WorkspacePath)

    End Sub

    Private Sub lbProject_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbProject.SelectedValueChanged
        Dim listboxselected As String
        listboxselected = lbProject.SelectedItem.ToString

        ' Skips activation when the chosen project is already active, as with the selection made
        ' in Load.
        If listboxselected <> oDesignProjectMgr.ActiveDesignProject.Name Then
            For Each singleProject As Inventor.DesignProject In oDesignProjectMgr.DesignProjects
                If listboxselected = singleProject.Name Then
                    ' After activation the chosen project is the active one, so the tree is
                    ' reopened at its workspace.
                    singleProject.Activate(True)
                    UpdateDirList(oDesignProjectMgr.ActiveDesignProject.WorkspacePath)
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Only file names go into the lists; the selection handlers join them back onto the tree's
    ''' selected folder.
    ''' </summary>
    Private Sub FileListUpdate(ByVal dirlistpath As String)
        Dim di As New IO.DirectoryInfo(dirlistpath)


        lbAssemblys.Items.Clear()
        lbParts.Items.Clear()
        lbDrawing.Items.Clear()

        ' Any error ends the listing with a message, and the lists stay empty or partly filled.
        Try
            Dim aryFi() As IO.FileInfo
            Dim fi As IO.FileInfo

            ' With a three-letter extension, .NET's GetFiles pattern also matches longer
            ' extensions that start with it, so "*.iam" would also list "x.iamx".
            aryFi = di.GetFiles("*.iam")

            For Each fi In aryFi
                lbAssemblys.Items.Add(fi.Name)
            Next

            aryFi = di.GetFiles("*.ipt")

            For Each fi In aryFi
                lbParts.Items.Add(fi.Name)
            Next

            aryFi = di.GetFiles("*.idw")

            For Each fi In aryFi
                lbDrawing.Items.Add(fi.Name)
            Next


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' A missing folder gets its own message, and any other failure gets a generic one; the tree is
    ''' left as it was.
    ''' </summary>
    Private Sub UpdateDirList(ByVal path As String)

        Try
            'Change the current directory to the selected directory.
            dirListBox.Open("", path)

        Catch pathEx As DirectoryNotFoundException
            'Let the user know that the directory did not exist.
            MsgBox("Directory not found or device not ready", MsgBoxStyle.Information)
        Catch
            'Let the user know what went wrong.
            MsgBox("Other Error occurred")
        End Try

    End Sub

    Private Sub CreateDirListBox()
        dirListBox = New clsDirListBox(imIndex)
        'Make the DirListBox the correct size and visible.
        Me.Controls.Add(dirListBox.TreeViewControl)
        ' The placeholder control only marks where the tree goes and how large it is.
        With dirListBox.TreeViewControl
            .Left = lbDirPlaceHolder.Left
            .Height = lbDirPlaceHolder.Height
            .Top = lbDirPlaceHolder.Top
            .Width = lbDirPlaceHolder.Width
            .Visible = True
        End With
    End Sub

    Private Sub dirListBox_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles dirListBox.AfterSelect
        FileListUpdate(dirListBox.SelectedNode.FullPath)
    End Sub


    Private Sub lbAssemblys_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbAssemblys.DoubleClick
        'directory/file.iam
        Dim path As String
        ' The folder and the name are joined with "/": folder "Work\Sub" and item "a.iam" give
        ' "Work\Sub/a.iam".
        path = dirListBox.SelectedNode.FullPath & "/" & lbAssemblys.SelectedItem
        ' The second argument makes the document visible, and the form closes once the file is
        ' open.
        oInventorApplication.Documents.Open(path, True)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The name is saved first because clearing the other lists raises their own
    ''' SelectedIndexChanged handlers, which clear this list in turn. The last line restores the
    ''' selection. As a result only one list keeps a selection, which btnLoad_Click relies on.
    ''' </summary>
    Private Sub lbAssemblys_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAssemblys.SelectedIndexChanged
        Dim assemblysname As String
        assemblysname = lbAssemblys.SelectedItem
        Dim path As String
        path = dirListBox.SelectedNode.FullPath & "/" & lbAssemblys.SelectedItem
        ShowThumbnail(path)
        ShowiProp(path)
        lbParts.ClearSelected()
        lbDrawing.ClearSelected()
        lbAssemblys.SelectedItem = assemblysname
    End Sub

    Private Sub lbParts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbParts.DoubleClick
        Dim path As String
        path = dirListBox.SelectedNode.FullPath & "/" & lbParts.SelectedItem
        oInventorApplication.Documents.Open(path, True)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works as the assembly handler does, for the parts list.
    ''' </summary>
    Private Sub lbParts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbParts.SelectedIndexChanged
        Dim partsname As String
        partsname = lbParts.SelectedItem
        Dim path As String
        path = dirListBox.SelectedNode.FullPath & "/" & lbParts.SelectedItem
        ShowThumbnail(path)
        ShowiProp(path)
        lbAssemblys.ClearSelected()
        lbDrawing.ClearSelected()
        lbParts.SelectedItem = partsname
    End Sub

    ''' <summary>
    ''' Shows the selected folder's full path in a message box.
    ''' </summary>
    Private Sub dirListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dirListBox.DoubleClick

        Dim msg As String
        msg = dirListBox.SelectedNode.FullPath
        MsgBox(msg)
    End Sub

    Private Sub lbDrawing_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbDrawing.DoubleClick
        Dim path As String
        path = dirListBox.SelectedNode.FullPath & "/" & lbDrawing.SelectedItem
        oInventorApplication.Documents.Open(path, True)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works as the assembly handler does, for the drawings list.
    ''' </summary>
    Private Sub lbDrawing_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbDrawing.SelectedIndexChanged
        Dim drawingname As String
        drawingname = lbDrawing.SelectedItem
        Dim path As String
        path = dirListBox.SelectedNode.FullPath & "/" & lbDrawing.SelectedItem
        ShowThumbnail(path)
        ShowiProp(path)
        lbAssemblys.ClearSelected()
        lbParts.ClearSelected()
        lbDrawing.SelectedItem = drawingname
    End Sub

    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        ' Opens the file selected in whichever list holds a selection, as that list's double-click
        ' does.
        If lbAssemblys.SelectedIndex >= 0 Then
            ' Assemblies are checked first, although the selection handlers leave at most one list
            ' selected.
            lbAssemblys_DoubleClick(sender, e)
        ElseIf lbParts.SelectedIndex >= 0 Then
            lbParts_DoubleClick(sender, e)
        ElseIf lbDrawing.SelectedIndex >= 0 Then
            lbDrawing_DoubleClick(sender, e)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' If the file is missing or the provider returns Nothing, the previous preview image stays on
    ''' screen.
    ''' </summary>
    Private Sub ShowThumbnail(ByVal CurrentFileName As String)
        Dim pdThumbnail As stdole.IPictureDisp
        If System.IO.File.Exists(CurrentFileName) Then
            pdThumbnail = pThumbnailProvider.GetThumbnail(CurrentFileName)
            If ((Not pdThumbnail Is Nothing)) Then
                ' Converts the COM picture the provider returns into a .NET Image the picture box
                ' can show.
                pbPreview.Image = Microsoft.VisualBasic.Compatibility.VB6.Support.IPictureDispToImage(pdThumbnail)
            End If
        End If
    End Sub

    Private Sub ShowiProp(ByVal CurrentFileName As String)
        If System.IO.File.Exists(CurrentFileName) Then
            ' Opened without showing it, so the active document stays as it is.
            Dim oDocument As Document = oInventorApplication.Documents.Open(CurrentFileName, False)
            txtFileName.Text = CurrentFileName
            ' Both values come from the "Design Tracking Properties" set, which holds the
            ' description and part number.
            txtDescription.Text = oDocument.PropertySets.Item("Design Tracking Properties").Item("Description").Value
            txtPartNumber.Text = oDocument.PropertySets.Item("Design Tracking Properties").Item("Part Number").Value
        End If
    End Sub

End Class
