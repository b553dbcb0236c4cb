' Stand-in for Inventor as the add-in's host, the one short example that does Inventor's part:
' it creates the stand-in application and the add-in, activates it, opens the document named on
' the command line, and shows the buttons that the add-in put on the Tools tab of the active
' document's ribbon. A click runs that command; Save saves the active document; closing the
' window deactivates the add-in.
Module InventorHost

    Sub Main(ByVal args() As String)
        Dim app As New Inventor.Application
        Dim addin As New LanraVia
        addin.Activate(New Inventor.ApplicationAddInSite(app), True)
        If args.Length > 0 Then app.Documents.Open(args(0), True)
        Application.Run(New HostWindow(app, addin))
    End Sub

    Private Class HostWindow
        Inherits Form

        Private ReadOnly m_App As Inventor.Application
        Private ReadOnly m_Addin As LanraVia
        Private ReadOnly m_Ribbon As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 44}
        Private ReadOnly m_Status As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(8)}

        Public Sub New(ByVal app As Inventor.Application, ByVal addin As LanraVia)
            m_App = app
            m_Addin = addin
            Text = "Inventor stand-in"
            Width = 640
            Height = 200
            Controls.Add(m_Status)
            Controls.Add(m_Ribbon)
            ShowRibbon()
        End Sub

        ''' <summary>Shows the Tools tab of the active document's ribbon, "ZeroDoc" when none is open.</summary>
        Private Sub ShowRibbon()
            Dim ribbonName As String = "ZeroDoc"
            Select Case m_App.ActiveDocumentType
                Case Inventor.DocumentTypeEnum.kPartDocumentObject : ribbonName = "Part"
                Case Inventor.DocumentTypeEnum.kAssemblyDocumentObject : ribbonName = "Assembly"
                Case Inventor.DocumentTypeEnum.kDrawingDocumentObject : ribbonName = "Drawing"
            End Select
            m_Ribbon.Controls.Clear()
            For Each panel As Inventor.RibbonPanel In m_App.UserInterfaceManager.Ribbons(ribbonName).RibbonTabs("id_TabTools").RibbonPanels
                For Each control As Inventor.CommandControl In panel.CommandControls
                    Dim definition As Inventor.ButtonDefinition = control.ControlDefinition
                    Dim button As New Button With {.Text = definition.DisplayName, .AutoSize = True}
                    AddHandler button.Click, Sub()
                                                 definition.Execute()
                                                 ShowRibbon()
                                             End Sub
                    m_Ribbon.Controls.Add(button)
                Next
            Next
            If m_App.ActiveDocument IsNot Nothing Then
                Dim save As New Button With {.Text = "Save", .AutoSize = True}
                AddHandler save.Click, Sub() m_App.ActiveDocument.Save()
                m_Ribbon.Controls.Add(save)
                m_Status.Text = ribbonName & ": " & m_App.ActiveDocument.FullFileName
            Else
                m_Status.Text = "No document open"
            End If
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            Try
                m_Addin.Deactivate()
            Catch ex As Exception
                Console.WriteLine("Deactivate: " & ex.Message)
            End Try
            MyBase.OnFormClosed(e)
        End Sub
    End Class

End Module
