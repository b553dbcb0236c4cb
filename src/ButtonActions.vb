''' <summary>
''' What the add-in's buttons run: the start screen, the iProperty dialog and the BOM export.
''' </summary>
Public Class ButtonActions

    Public Shared Sub Button1_Execute()
        Dim screen As New StartScreen
        screen.ShowDialog()
    End Sub

    Public Shared Sub Button2_Execute()
        Dim propertyEntry As New formPropertyEntry
        propertyEntry.ShowDialog()
    End Sub

    Public Shared Sub Button3_Execute()
        PushBOMtoEXCEL()
    End Sub

End Class
