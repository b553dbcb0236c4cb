' Holds the generated settings class, which hands out one shared, synchronized settings instance.
' Beside it, the Main module has two helpers: one embeds a fixed spreadsheet file as an OLE
' reference in the active document of the host stored in AddinGlobal, and the other reports
' whether Dir finds a file.
Namespace My
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the instance so that its settings can be read and written from
        ''' several threads.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace

Partial Module Main

    Private Sub createBOMtoEXCEL()

        Dim invApp As Inventor.Application

        ' The application that the host handed to the add-in's Activate.
        invApp = AddinGlobal.InventorApp

        Dim doc As Inventor.Document = invApp.ActiveDocument

        ' The file path is fixed, so every call embeds the same workbook in the active document.
        Dim objOLEDesc As Inventor.ReferencedOLEFileDescriptor = doc.ReferencedOLEFileDescriptors.Add("P:\Inventor System Files\2013\Inventor 2013 Templates\Inventor 2013 Templates\BOM.xls", Inventor.OLEDocumentTypeEnum.kOLEDocumentEmbeddingObject)
        objOLEDesc.DisplayName = "Structured BOM"

        objOLEDesc = Nothing
        doc = Nothing
        invApp = Nothing

    End Sub
    Public Function FileExist(ByVal filename As String)
        ' Dir returns an empty string when nothing matches, giving 0 for missing and 1 for found;
        ' with no declared return type the result is an Object.
        If (Dir(filename) = "") Then
            FileExist = 0
        Else
            FileExist = 1
        End If

    End Function
End Module
