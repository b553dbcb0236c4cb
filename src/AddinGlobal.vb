Imports System.Runtime.InteropServices

''' <summary>
''' What the add-in shares between its parts: the application the host handed to Activate, the
''' last ribbon panel added and every button made, which Deactivate releases.
''' </summary>
Public Class AddinGlobal
    Public Shared InventorApp As Inventor.Application
    Public Shared RibbonPanelId As String
    Public Shared RibbonPanel As Inventor.RibbonPanel
    Public Shared ButtonList As New List(Of InventorButton)

    ''' <summary>The class's GuidAttribute as "{...}", the client id of its commands.</summary>
    Public Shared Function GetAddinClassId(ByVal t As Type) As String
        Dim guid As GuidAttribute = CType(Attribute.GetCustomAttribute(t, GetType(GuidAttribute)), GuidAttribute)
        Return "{" & guid.Value & "}"
    End Function
End Class
