''' <summary>
''' Starts the add-in and checks each ribbon's Tools tab buttons in order: StartScreen with no
''' document, iPropEnter on parts, iPropEnter then BOMtoExcel on assemblies, and none on drawings.
''' </summary>
Public Class LanraViaTests

    <Fact>
    Sub ActivatePutsEachCommandOnItsToolsTabOnce()
        Dim app As Inventor.Application = StartInventor()
        Dim names = Function(ribbon As String) ToolButtons(app, ribbon).Select(Function(definition) definition.DisplayName)
        Assert.Equal({"StartScreen"}, names("ZeroDoc"))
        Assert.Equal({"iPropEnter"}, names("Part"))
        Assert.Equal({"iPropEnter", "BOMtoExcel"}, names("Assembly"))
        Assert.Empty(names("Drawing"))
    End Sub

End Class
