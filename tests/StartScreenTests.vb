''' <summary>
''' Opens StartScreen through RunModal with no document and drives it as a user would. The project
''' list shows Alpha and Beta with Alpha selected, the tree starts at that project's workspace
''' folder, and three list boxes hold the folder's assemblies, parts and drawings. Selecting a file
''' fills its path, description and part number without opening it; selecting another project makes
''' it the active design project and relists its files, and choosing a subfolder node relists from
''' there. btnLoad opens the selection as the active document and closes the screen. Names sorts the
''' items, so the checks ignore listing order.
''' </summary>
Public Class StartScreenTests

    Private Shared Function Names(ByVal list As ListBox) As String()
        Return list.Items.Cast(Of String)().OrderBy(Function(name) name).ToArray()
    End Function

    Private Shared Function Tree(ByVal screen As StartScreen) As TreeView
        Return screen.Controls.OfType(Of TreeView)().Single()
    End Function

    <Fact>
    Sub TheScreenBrowsesBothProjectsAndOpensTheChosenPart()
        Dim app As Inventor.Application = StartInventor()
        RunModal(Of StartScreen)(app, "", "StartScreen",
            Sub(screen)
                Assert.Equal({"Alpha", "Beta"}, screen.lbProject.Items.Cast(Of String)())
                Assert.Equal("Alpha", screen.lbProject.SelectedItem)
                Assert.Equal(Path.Combine(Workspace, "Alpha"), Tree(screen).SelectedNode.FullPath)
                Assert.Equal({"Frame.iam"}, Names(screen.lbAssemblys))
                Assert.Equal({"Bolt.ipt", "Plate.ipt", "Tube.ipt"}, Names(screen.lbParts))
                Assert.Equal({"Frame.idw", "Plate.idw"}, Names(screen.lbDrawing))

                screen.lbParts.SelectedItem = "Plate.ipt"
                Assert.Equal(Path.Combine(Workspace, "Alpha") & "/Plate.ipt", screen.txtFileName.Text)
                Assert.Equal("Base plate", screen.txtDescription.Text)
                Assert.Equal("PL-10", screen.txtPartNumber.Text)
                Assert.Null(app.ActiveDocument)

                screen.lbProject.SelectedItem = "Beta"
                Assert.Equal("Beta", app.DesignProjectManager.ActiveDesignProject.Name)
                Assert.Equal({"Shaft.ipt"}, Names(screen.lbParts))
                Assert.Empty(screen.lbAssemblys.Items)

                screen.lbParts.SelectedItem = "Shaft.ipt"
                Assert.NotNull(screen.pbPreview.Image)
                screen.btnLoad.PerformClick()
                Assert.True(screen.IsDisposed OrElse Not screen.Visible)
            End Sub)
        Assert.Equal(Path.Combine(Workspace, "Beta", "Shaft.ipt"), app.ActiveDocument.FullFileName)
    End Sub

    <Fact>
    Sub ChoosingASubfolderListsItsFilesAndOpensFromThere()
        Dim app As Inventor.Application = StartInventor()
        RunModal(Of StartScreen)(app, "", "StartScreen",
            Sub(screen)
                Dim workspaceNode As TreeNode = Tree(screen).SelectedNode
                Assert.Equal({"Sub"}, workspaceNode.Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text))
                Tree(screen).SelectedNode = workspaceNode.Nodes(0)
                Assert.Equal({"Arm.iam"}, Names(screen.lbAssemblys))
                Assert.Empty(screen.lbParts.Items)
                screen.lbAssemblys.SelectedIndex = 0
                screen.btnLoad.PerformClick()
            End Sub)
        Assert.Equal(Path.Combine(Workspace, "Alpha", "Sub", "Arm.iam"), app.ActiveDocument.FullFileName)
        Assert.Equal(Inventor.DocumentTypeEnum.kAssemblyDocumentObject, app.ActiveDocumentType)
    End Sub

End Class
