''' <summary>
''' What the add-in's buttons run: the start screen, the iProperty dialog and the BOM export.
''' </summary>
Public Class ButtonActions

    Public Shared Sub StartScreen_Execute()
        Dim screen As New StartScreen
        screen.ShowDialog()
    End Sub

    Public Shared Sub iPropEnter_Execute()
        Dim propertyEntry As New formPropertyEntry
        propertyEntry.ShowDialog()
    End Sub

    Public Shared Sub BOMtoExcel_Execute()
        PushBOMtoEXCEL()
    End Sub

End Class
