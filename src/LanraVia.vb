' Registers the add-in with the Inventor host. Activate stores the host application in AddinGlobal
' and builds three command buttons whose actions live in ButtonActions. Only on the first load,
' and only under the ribbon interface, it places those buttons on LanraVia panels in the Tools tab
' of the no-document, assembly and part ribbons. Deactivate later fully releases the COM objects
' that AddinGlobal still refers to: the button definitions in ButtonList, the panel currently held
' in RibbonPanel, and the application itself. AddinGlobal is the state the two methods share, so
' Deactivate only has something to release after Activate has filled it.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports Microsoft.Win32

Imports Inventor
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' The GUID is the COM class identity the host uses to locate and create this add-in server, so it
''' has to stay the same once the add-in is registered.
''' </summary>
<GuidAttribute("3d48aa98-1a63-427e-b0b8-1b9a5e0e210e")> _
Public Class LanraVia
    Implements Inventor.ApplicationAddInServer


#Region "ApplicationAddInServer Members"

    Public Sub Activate(ByVal siteObj As Inventor.ApplicationAddInSite, ByVal loaded1stTime As Boolean) Implements Inventor.ApplicationAddInServer.Activate

        ' Stored before the Try and before anything else, so that later code, Deactivate included,
        ' reaches the host through AddinGlobal even if the setup below fails.
        AddinGlobal.InventorApp = siteObj.Application

        ' Any failure below, from loading the icon to adding ribbon controls, is shown to the user
        ' as the full exception text. Activate then returns normally, and whatever buttons or
        ' panels were already created stay in place.
        Try

            Dim addinClassId As String = AddinGlobal.GetAddinClassId(Me.GetType())

            ' GetManifestResourceStream returns Nothing when no embedded resource is named
            ' addin.ico, and the Icon constructor then throws into the Catch. This one icon object
            ' serves as both images of all three buttons.
            Dim iProStart As New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("addin.ico"))
            ' The internal name carries a fresh GUID, so each activation produces a name that was
            ' not used before for this button.
            Dim StartScreen As New InventorButton("StartScreen", _
                                       "LanraVia.Button_" & System.Guid.NewGuid.ToString, _
                                       "StartScreen", _
                                       "Shows the LormeRiaTool StartScreen", _
                                       iProStart, iProStart, _
                                       Inventor.CommandTypesEnum.kShapeEditCmdType, _
                                       ButtonDisplayEnum.kDisplayTextInLearningMode)

            StartScreen.SetBehavior(True, True, True)
            ' The button's action is supplied as a delegate to a ButtonActions handler rather than
            ' written in this class; the same pattern is used for the other two buttons.
            StartScreen.Execute = AddressOf ButtonActions.StartScreen_Execute


            Dim iPropEnter As New InventorButton("iPropEnter", _
                                       "LanraVia.Button_" & System.Guid.NewGuid.ToString, _
                                       "iPropEnter", _
                                       "Shows the iPropEnterScreen", _
                                       iProStart, iProStart, _
                                       Inventor.CommandTypesEnum.kShapeEditCmdType, _
                                       ButtonDisplayEnum.kDisplayTextInLearningMode)

            iPropEnter.SetBehavior(True, True, True)
            iPropEnter.Execute = AddressOf ButtonActions.iPropEnter_Execute

            Dim BOMtoExcel As New InventorButton("BOMtoExcel", _
                                       "LanraVia.Button_" & System.Guid.NewGuid.ToString, _
                                       "BOMtoExcel", _
                                       "Transfers the BOM to Excel", _
                                       iProStart, iProStart, _
                                       Inventor.CommandTypesEnum.kShapeEditCmdType, _
                                       ButtonDisplayEnum.kDisplayTextInLearningMode)

            BOMtoExcel.SetBehavior(True, True, True)
            BOMtoExcel.Execute = AddressOf ButtonActions.BOMtoExcel_Execute


            ' On later loads the three buttons above are still constructed, but nothing in this
            ' method places them on a ribbon.
            If loaded1stTime Then

                Dim uiManager As UserInterfaceManager = AddinGlobal.InventorApp.UserInterfaceManager
                Dim inventorRibbon As Ribbon
                Dim toolsTab As RibbonTab
                Dim cmdCtls As CommandControls

                ' ControlDefinitions https://wikihelp.autodesk.com/Inventor/enu/2014/Help/API_Reference/Objects_and_Interfaces34/Inventor.ControlDefinitions.html?v=2010&p=api
                ' getRibbons https://wikihelp.autodesk.com/Inventor/enu/2014/Help/API_Reference/Objects_and_Interfaces34/Inventor.ControlDefinitions.getRibbons.html?v=2010&p=api


                If uiManager.InterfaceStyle = InterfaceStyleEnum.kRibbonInterface Then
                    'Get the ribbon.
                    inventorRibbon = uiManager.Ribbons.Item("ZeroDoc")

                    'Get the "Tools" tab.
                    toolsTab = inventorRibbon.RibbonTabs.Item("id_TabTools")

                    'Create a new ribbon panel.
                    AddinGlobal.RibbonPanelId = "{cb86cc5f-fb7d-4ad1-b39f-609a4aa75d24}"

                    ' Adds a LanraVia panel to the Tools tab of the ZeroDoc ribbon, the one used
                    ' when no document is open; StartScreen is the only button placed there.
                    AddinGlobal.RibbonPanel = toolsTab.RibbonPanels.Add("LanraVia", _
                                                                "LanraVia.RibbonPanel_" & System.Guid.NewGuid.ToString(), _
                                                                AddinGlobal.RibbonPanelId, _
                                                                String.Empty, _
                                                                True)
                    'Controls added to the panel.
                    cmdCtls = AddinGlobal.RibbonPanel.CommandControls
                    ' The empty string names no target control, so the button is added without
                    ' being positioned relative to an existing control.
                    cmdCtls.AddButton(StartScreen.ButtonDef, StartScreen.DisplayBigIcon, StartScreen.DisplayText, "", StartScreen.InsertBeforeTarget)


                    ' Get the "Tools" tab assembly
                    inventorRibbon = uiManager.Ribbons.Item("Assembly")

                    'Get the "Tools" tab.
                    toolsTab = inventorRibbon.RibbonTabs.Item("id_TabTools")

                    'Create a new ribbon panel. There is probably a better way to try and do a check to see if the user has already installed this but for now this will do
                    AddinGlobal.RibbonPanelId = "{173af16b-0ee7-4c62-ae41-f0df91e29410}"

                    AddinGlobal.RibbonPanel = toolsTab.RibbonPanels.Add("LanraVia", _
                                                                "LanraVia.RibbonPanel_" & System.Guid.NewGuid.ToString(), _
                                                                AddinGlobal.RibbonPanelId, _
                                                                String.Empty, _
                                                                True)
                    'Controls added to the panel.
                    cmdCtls = AddinGlobal.RibbonPanel.CommandControls
                    ' The same iPropEnter definition goes on both the assembly and part ribbons,
                    ' so one handler serves both document types.
                    cmdCtls.AddButton(iPropEnter.ButtonDef, iPropEnter.DisplayBigIcon, iPropEnter.DisplayText, "", iPropEnter.InsertBeforeTarget)

                    ' Get the "Tools" tab part
                    inventorRibbon = uiManager.Ribbons.Item("Part")

                    'Get the "Tools" tab.
                    toolsTab = inventorRibbon.RibbonTabs.Item("id_TabTools")

                    'Create a new ribbon panel.
                    AddinGlobal.RibbonPanelId = "{173af16b-0ee7-4c62-ae41-f0df91e29409}"

                    AddinGlobal.RibbonPanel = toolsTab.RibbonPanels.Add("LanraVia", _
                                                                "LanraVia.RibbonPanel_" & System.Guid.NewGuid.ToString(), _
                                                                AddinGlobal.RibbonPanelId, _
                                                                String.Empty, _
                                                                True)
                    'Controls added to the panel.
                    cmdCtls = AddinGlobal.RibbonPanel.CommandControls
                    cmdCtls.AddButton(iPropEnter.ButtonDef, iPropEnter.DisplayBigIcon, iPropEnter.DisplayText, "", iPropEnter.InsertBeforeTarget)

                    ' Create a new Ribbon Panel for the BOMtoExcel Macro
                    inventorRibbon = uiManager.Ribbons.Item("Assembly")

                    'Get the "Tools" tab.
                    toolsTab = inventorRibbon.RibbonTabs.Item("id_TabTools")

                    'Create a new ribbon panel.
                    AddinGlobal.RibbonPanelId = "{4ac6a215-3c89-41ba-9b9f-94df55a58f0d}"

                    ' A second LanraVia panel on the assembly Tools tab holds BOMtoExcel, apart
                    ' from the iPropEnter panel. Each Add replaces the value in
                    ' AddinGlobal.RibbonPanel, so after this assignment it refers to this panel
                    ' alone, and that is the panel Deactivate releases.
                    AddinGlobal.RibbonPanel = toolsTab.RibbonPanels.Add("LanraVia", _
                                                                "LanraVia.RibbonPanel_" & System.Guid.NewGuid.ToString(), _
                                                                AddinGlobal.RibbonPanelId, _
                                                                String.Empty, _
                                                                True)
                    'Controls added to the panel.
                    cmdCtls = AddinGlobal.RibbonPanel.CommandControls
                    cmdCtls.AddButton(BOMtoExcel.ButtonDef, BOMtoExcel.DisplayBigIcon, BOMtoExcel.DisplayText, "", BOMtoExcel.InsertBeforeTarget)


                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Public Sub Deactivate() Implements Inventor.ApplicationAddInServer.Deactivate

        ' ButtonList is not filled in this class. FinalReleaseComObject drops the runtime
        ' wrapper's reference count for each definition to zero in one call.
        For Each iButtons As InventorButton In AddinGlobal.ButtonList

            If Not (iButtons.ButtonDef Is Nothing) Then
                Marshal.FinalReleaseComObject(iButtons.ButtonDef)
            End If
        Next

        If Not (AddinGlobal.RibbonPanel Is Nothing) Then
            Marshal.FinalReleaseComObject(AddinGlobal.RibbonPanel)
        End If

        If Not (AddinGlobal.InventorApp Is Nothing) Then
            ' Released last; after this the wrapper held in AddinGlobal can no longer be used, and
            ' any call through it throws.
            Marshal.FinalReleaseComObject(AddinGlobal.InventorApp)
        End If


    End Sub

    ' Note:this method is now obsolete, you should use the 
    ' ControlDefinition functionality for implementing commands.
    Public Sub ExecuteCommand(ByVal commandID As Integer) Implements Inventor.ApplicationAddInServer.ExecuteCommand

    End Sub

    ''' <summary>
    ''' Returning Nothing means the add-in exposes no automation object to other programs that ask
    ''' the host for it.
    ''' </summary>
    Public ReadOnly Property Automation() As Object Implements Inventor.ApplicationAddInServer.Automation
        Get

            Return Nothing
        End Get
    End Property

#End Region

End Class
