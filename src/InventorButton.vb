Imports Inventor
Imports Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' One command of the add-in: its button definition, how its control is shown, and the Execute
''' delegate that runs when the definition fires.
''' </summary>
Public Class InventorButton
    Public Property ButtonDef As ButtonDefinition
    Public Property Execute As Action
    Public Property DisplayBigIcon As Boolean
    Public Property DisplayText As Boolean
    Public Property InsertBeforeTarget As Boolean

    ''' <summary>
    ''' The host's command manager must already be stored in AddinGlobal.InventorApp. Both icons are
    ''' needed, because ToBitmap is called on each, and a Nothing icon raises an error.
    ''' </summary>
    Public Sub New(ByVal displayName As String, ByVal internalName As String, ByVal description As String, ByVal tooltip As String, _
                   ByVal standardIcon As Icon, ByVal largeIcon As Icon, _
                   ByVal commandType As CommandTypesEnum, ByVal buttonDisplay As ButtonDisplayEnum)
        ' The client id comes from the GuidAttribute on LanraVia. GetAddinClassId reads its Value,
        ' so that class must carry the attribute.
        ButtonDef = AddinGlobal.InventorApp.CommandManager.ControlDefinitions.AddButtonDefinition(displayName, internalName, commandType, _
                        AddinGlobal.GetAddinClassId(GetType(LanraVia)), description, tooltip, _
                        Support.ImageToIPictureDisp(standardIcon.ToBitmap()), Support.ImageToIPictureDisp(largeIcon.ToBitmap()), buttonDisplay)
        AddHandler ButtonDef.OnExecute, AddressOf ButtonDef_OnExecute
        ' The shared list holds this instance, and with it the OnExecute handler, for as long as
        ' the add-in keeps it.
        AddinGlobal.ButtonList.Add(Me)
    End Sub

    ''' <summary>
    ''' Only stores the three flags. An existing control is left unchanged.
    ''' </summary>
    Public Sub SetBehavior(ByVal displayBigIcon As Boolean, ByVal displayText As Boolean, ByVal insertBeforeTarget As Boolean)
        Me.DisplayBigIcon = displayBigIcon
        Me.DisplayText = displayText
        Me.InsertBeforeTarget = insertBeforeTarget
    End Sub

    ''' <summary>
    ''' Execute must be assigned before the definition fires. Invoking a Nothing delegate raises an
    ''' error. Context is not read.
    ''' </summary>
    Private Sub ButtonDef_OnExecute(ByVal Context As NameValueMap)
        Execute.Invoke()
    End Sub
End Class
