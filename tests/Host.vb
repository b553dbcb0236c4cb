<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the add-in in the stand-in Inventor on a fresh copy of the example projects.</summary>
Module Host
    ''' <summary>
    ''' Holds the folder of the latest StartInventor call; Run and the tests build paths from it, so
    ''' tests must not overlap, and the attribute above turns off parallel test runs.
    ''' </summary>
    Public Workspace As String

    Function StartInventor() As Inventor.Application
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(root, "example"))
            ' TrimEnd matters: BaseDirectory ends with a separator, and GetDirectoryName of such a
            ' path returns the same folder, so without it the loop would never climb.
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        End While
        ' A new temporary folder per start keeps Save and edits away from the checked-in examples
        ' and from other tests.
        Workspace = Path.Combine(Path.GetTempPath(), "lanravia-" & Guid.NewGuid().ToString("N"))
        For Each source As String In Directory.GetFiles(Path.Combine(root, "example"), "*", SearchOption.AllDirectories)
            Dim target As String = Workspace & source.Substring(Path.Combine(root, "example").Length)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(source, target)
        Next
        Environment.SetEnvironmentVariable("INVENTOR_PROJECTS", Path.Combine(Workspace, "Projects"))
        Environment.SetEnvironmentVariable("INVENTOR_DRIVE_P", Path.Combine(root, "src", "DriveP"))
        Dim app As New Inventor.Application
        Dim addin As New LanraVia
        addin.Activate(New Inventor.ApplicationAddInSite(app), True)
        Return app
    End Function

    Function ToolButtons(ByVal app As Inventor.Application, ByVal ribbon As String) As List(Of Inventor.ButtonDefinition)
        Return app.UserInterfaceManager.Ribbons(ribbon).RibbonTabs("id_TabTools").RibbonPanels _
            .SelectMany(Function(panel) panel.CommandControls).Select(Function(control) control.ControlDefinition).ToList()
    End Function

    ''' <summary>Opens the example file, if one is named, as the active document, and runs the named button of the active document's ribbon.</summary>
    Sub Run(ByVal app As Inventor.Application, ByVal fileName As String, ByVal button As String)
        Dim ribbon As String = "ZeroDoc"
        If fileName <> "" Then app.Documents.Open(Path.Combine(Workspace, "Alpha", fileName), True)
        If app.ActiveDocument IsNot Nothing Then
            ribbon = If(app.ActiveDocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject, "Assembly", "Part")
        End If
        ToolButtons(app, ribbon).Single(Function(definition) definition.DisplayName = button).Execute()
    End Sub

    ''' <summary>Runs the button, whose command shows a modal TForm, and acts on the form while it is shown.</summary>
    Sub RunModal(Of TForm As Form)(ByVal app As Inventor.Application, ByVal fileName As String, ByVal button As String, ByVal act As Action(Of TForm))
        Dim failure As Exception = Nothing
        Dim acted As Boolean = False
        ' A WinForms timer ticks on the UI thread, and the modal dialog pumps messages, so the
        ' tick runs while Run is still blocked inside the command.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim shown As TForm = Application.OpenForms.OfType(Of TForm)().FirstOrDefault()
                                   If shown Is Nothing OrElse Not shown.Visible Then Return
                                   ' Stopped first so a nested modal loop started by act cannot
                                   ' tick into this handler again.
                                   timer.Stop()
                                   acted = True
                                   Try
                                       act(shown)
                                   Catch ex As Exception
                                       ' Held rather than thrown, since an exception here would
                                       ' surface in the command's modal loop instead of the test;
                                       ' it is rethrown after Run returns.
                                       failure = ex
                                   End Try
                                   ' Closing ends the modal loop so Run returns; act may already
                                   ' have closed the form.
                                   If Not shown.IsDisposed Then shown.Close()
                               End Sub
        timer.Start()
        Run(app, fileName, button)
        timer.Dispose()
        Assert.True(acted, "The command showed no " & GetType(TForm).Name)
        If failure IsNot Nothing Then Throw New Exception("While the form was shown", failure)
    End Sub
    ''' <summary>Clicks the named button of the next message box that the command shows.</summary>
    Sub AnswerMessageBox(ByVal answer As String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                                   If box Is Nothing Then Return
                                   ' Disposing stops the timer, so each call answers one box;
                                   ' until one appears the timer keeps polling, which lets the
                                   ' answer be armed before the command runs.
                                   timer.Dispose()
                                   box.Controls.OfType(Of Button)().Single(Function(b) b.Text = answer).PerformClick()
                               End Sub
        timer.Start()
    End Sub
End Module
