' Stand-in for Autodesk Inventor's API (namespace Inventor). Inventor is a CAD system that does not
' run here, so this holds only the members that the add-in and its host call. Documents are plain
' XML files (see README); design projects are *.ipj files in the folder that INVENTOR_PROJECTS names.
Imports Excel = Microsoft.Office.Interop.Excel

Namespace Inventor

    Public Interface ApplicationAddInServer
        Sub Activate(ByVal AddInSiteObject As ApplicationAddInSite, ByVal FirstTime As Boolean)
        Sub Deactivate()
        Sub ExecuteCommand(ByVal CommandID As Integer)
        ReadOnly Property Automation As Object
    End Interface

    Public Class ApplicationAddInSite
        Public Sub New(ByVal application As Application)
            Me.Application = application
        End Sub

        Public ReadOnly Property Application As Application
    End Class

    Public Enum InterfaceStyleEnum
        kRibbonInterface = 1
    End Enum

    Public Enum CommandTypesEnum
        kShapeEditCmdType = 1
    End Enum

    Public Enum ButtonDisplayEnum
        kDisplayTextInLearningMode = 1
    End Enum

    Public Enum DocumentTypeEnum
        kUnknownDocumentObject = 1
        kPartDocumentObject = 2
        kAssemblyDocumentObject = 3
        kDrawingDocumentObject = 4
    End Enum

    Public Enum BOMStructureEnum
        kDefaultBOMStructure = 51969
        kNormalBOMStructure = 51970
        kPhantomBOMStructure = 51971
        kReferenceBOMStructure = 51972
        kPurchasedBOMStructure = 51973
        kInseparableBOMStructure = 51974
    End Enum

    Public Enum OLEDocumentTypeEnum
        kOLEDocumentEmbeddingObject = 1
    End Enum

    Public Class Application
        Public ReadOnly Property UserInterfaceManager As New UserInterfaceManager
        Public ReadOnly Property CommandManager As New CommandManager
        Public ReadOnly Property DesignProjectManager As New DesignProjectManager(Environ("INVENTOR_PROJECTS"))
        Public ReadOnly Property Documents As New Documents

        Public ReadOnly Property ActiveDocument As Document
            Get
                Return Documents.Active
            End Get
        End Property

        ''' <summary>The document being edited: the active document, or the component that the host set to edit in place in it.</summary>
        Public Property ActiveEditDocument As Document
            Get
                Return If(Documents.EditedInPlace, Documents.Active)
            End Get
            Set(ByVal value As Document)
                Documents.EditedInPlace = value
            End Set
        End Property

        Public ReadOnly Property ActiveDocumentType As DocumentTypeEnum
            Get
                If Documents.Active Is Nothing Then Return DocumentTypeEnum.kUnknownDocumentObject
                Return Documents.Active.DocumentType
            End Get
        End Property
    End Class

#Region "User interface"

    Public Class UserInterfaceManager
        Public ReadOnly Property InterfaceStyle As InterfaceStyleEnum = InterfaceStyleEnum.kRibbonInterface
        Public ReadOnly Property Ribbons As New Dictionary(Of String, Ribbon) From {
            {"ZeroDoc", New Ribbon}, {"Part", New Ribbon}, {"Assembly", New Ribbon}, {"Drawing", New Ribbon}}
    End Class

    Public Class Ribbon
        Public ReadOnly Property RibbonTabs As New Dictionary(Of String, RibbonTab) From {{"id_TabTools", New RibbonTab}}
    End Class

    Public Class RibbonTab
        Public ReadOnly Property RibbonPanels As New RibbonPanels
    End Class

    Public Class RibbonPanels
        Inherits List(Of RibbonPanel)

        ''' <summary>
        ''' The internal name and the placement arguments are ignored here, and the panel is always
        ''' appended, whereas Inventor places the new panel next to the target control when one is
        ''' given.
        ''' </summary>
        Public Overloads Function Add(ByVal DisplayName As String, ByVal InternalName As String, ByVal ClientId As String,
                                      Optional ByVal TargetControlInternalName As String = "",
                                      Optional ByVal InsertBeforeTargetControl As Boolean = False) As RibbonPanel
            Dim panel As New RibbonPanel
            MyBase.Add(panel)
            Return panel
        End Function
    End Class

    Public Class RibbonPanel
        Public ReadOnly Property CommandControls As New CommandControls
    End Class

    Public Class CommandControls
        Inherits List(Of CommandControl)

        ''' <summary>
        ''' The icon, text and placement arguments are ignored in this stub, which only appends the
        ''' control; Inventor uses them to size, label and position the button on the panel.
        ''' </summary>
        Public Function AddButton(ByVal ButtonDefinition As ButtonDefinition, Optional ByVal UseLargeIcon As Boolean = False,
                                  Optional ByVal ShowText As Boolean = True, Optional ByVal TargetControlInternalName As String = "",
                                  Optional ByVal InsertBeforeTargetControl As Boolean = False) As CommandControl
            Dim control As New CommandControl With {.ControlDefinition = ButtonDefinition}
            Add(control)
            Return control
        End Function
    End Class

    Public Class CommandControl
        Public Property ControlDefinition As ButtonDefinition
    End Class

    Public Class CommandManager
        Public ReadOnly Property ControlDefinitions As New ControlDefinitions
    End Class

    Public Class ControlDefinitions
        Inherits List(Of ButtonDefinition)

        ''' <summary>
        ''' Only the display and internal names are kept in this stub; Inventor's ButtonDefinition
        ''' also keeps the classification, client id, description, tooltip and icons passed here.
        ''' </summary>
        Public Function AddButtonDefinition(ByVal DisplayName As String, ByVal InternalName As String, ByVal Classification As CommandTypesEnum,
                                            ByVal ClientId As String, ByVal DescriptionText As String, ByVal ToolTipText As String,
                                            ByVal StandardIcon As Object, ByVal LargeIcon As Object,
                                            ByVal ButtonDisplay As ButtonDisplayEnum) As ButtonDefinition
            If Exists(Function(definition) definition.InternalName = InternalName) Then
                Throw New ArgumentException("A control definition is already named " & InternalName)
            End If
            Dim button As New ButtonDefinition With {.DisplayName = DisplayName, .InternalName = InternalName}
            Add(button)
            Return button
        End Function
    End Class

    Public Class NameValueMap
    End Class

    Public Class ButtonDefinition
        Public Event OnExecute(ByVal Context As NameValueMap)

        Public Property DisplayName As String
        Public Property InternalName As String

        ''' <summary>Runs the command, as a click on its control does.</summary>
        Public Sub Execute()
            RaiseEvent OnExecute(New NameValueMap)
        End Sub
    End Class

#End Region

#Region "Design projects"

    Public Class DesignProjectManager
        Friend ActiveProject As DesignProject

        ''' <summary>Reads the *.ipj files of the folder, by name; the first is active.</summary>
        Friend Sub New(ByVal folder As String)
            ' With INVENTOR_PROJECTS unset or empty, this stub has no projects and
            ' ActiveDesignProject gives Nothing, unlike Inventor, which always has an active
            ' project.
            If folder = "" Then Return
            For Each projectFile As String In Directory.GetFiles(folder, "*.ipj").OrderBy(Function(name) name)
                DesignProjects.List.Add(New DesignProject(Me, projectFile))
            Next
            ActiveProject = DesignProjects.FirstOrDefault()
        End Sub

        Public ReadOnly Property DesignProjects As New ObjectCollection(Of DesignProject)

        Public ReadOnly Property ActiveDesignProject As DesignProject
            Get
                Return ActiveProject
            End Get
        End Property
    End Class

    Public Class DesignProject
        Private ReadOnly m_Manager As DesignProjectManager

        ''' <summary>The file's text is the workspace folder, relative to the file's folder.</summary>
        Friend Sub New(ByVal manager As DesignProjectManager, ByVal projectFile As String)
            m_Manager = manager
            Name = Path.GetFileNameWithoutExtension(projectFile)
            WorkspacePath = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(projectFile), File.ReadAllText(projectFile).Trim()))
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property WorkspacePath As String

        ''' <summary>
        ''' SetAsDefaultProject is ignored in this stub; in Inventor a true value also makes the
        ''' project the default one.
        ''' </summary>
        Public Sub Activate(Optional ByVal SetAsDefaultProject As Boolean = False)
            m_Manager.ActiveProject = Me
        End Sub
    End Class

#End Region

#Region "Documents"

    ''' <summary>A collection numbered from 1, as the API's collections are.</summary>
    Public Class ObjectCollection(Of T)
        Implements IEnumerable(Of T)

        Friend ReadOnly List As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As T
            Get
                Return List(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return List.GetEnumerator()
        End Function

        Private Function GetObjectEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class Documents
        Private ReadOnly m_Loaded As New Dictionary(Of String, Document)
        Private m_NewCount As Integer
        Friend Active As Document
        Friend EditedInPlace As Document

        ''' <summary>Loads the document file; a visible one becomes the active document.</summary>
        Public Function Open(ByVal FullDocumentName As String, Optional ByVal OpenVisible As Boolean = True) As Document
            Dim document As Document = Load(FullDocumentName)
            If OpenVisible Then Active = document : EditedInPlace = Nothing
            Return document
        End Function

        ''' <summary>A new document from the template file, with no file name until it is saved and a display name such as "Part1".</summary>
        Public Function Add(ByVal DocumentType As DocumentTypeEnum, ByVal TemplateFileName As String, Optional ByVal CreateVisible As Boolean = True) As Document
            m_NewCount += 1
            Dim document As New Document(Me, TemplateFileName, DocumentType.ToString().Substring(1).Replace("DocumentObject", "") & m_NewCount)
            If CreateVisible Then Active = document : EditedInPlace = Nothing
            Return document
        End Function

        ''' <summary>Each file is loaded once; its occurrences in assemblies share the document.</summary>
        Friend Function Load(ByVal fileName As String) As Document
            Dim fullName As String = Path.GetFullPath(fileName)
            If Not m_Loaded.ContainsKey(fullName) Then
                If Path.GetExtension(fullName).ToLower() = ".iam" Then
                    m_Loaded(fullName) = New AssemblyDocument(Me, fullName)
                Else
                    m_Loaded(fullName) = New Document(Me, fullName)
                End If
            End If
            Return m_Loaded(fullName)
        End Function
    End Class

    Public Class Document
        Private ReadOnly m_Documents As Documents
        Private ReadOnly m_Xml As XElement
        Friend ReadOnly Virtuals As New List(Of VirtualComponentDefinition)
        Private ReadOnly m_Extension As String
        Private ReadOnly m_NewName As String

        ''' <summary>Loads the file; with a new name, the file is only the template of a new, unsaved document.</summary>
        Friend Sub New(ByVal documents As Documents, ByVal fileName As String, Optional ByVal newName As String = Nothing)
            m_Documents = documents
            m_Xml = XElement.Load(fileName)
            m_Extension = Path.GetExtension(fileName).ToLower()
            m_NewName = newName
            FullFileName = If(newName Is Nothing, fileName, "")
            PropertySets = New PropertySets(m_Xml)
            ComponentDefinition = New ComponentDefinition(Me, m_Xml)
            For Each material As XElement In m_Xml.<Material>
                Materials.List.Add(New Material With {.Name = material.@Name})
            Next
            For Each virtualXml As XElement In m_Xml.<Virtual>
                Virtuals.Add(New VirtualComponentDefinition(virtualXml))
            Next
            For Each embedded As XElement In m_Xml.<Embedded>
                ReferencedOLEFileDescriptors.List.Add(New ReferencedOLEFileDescriptor(ReferencedOLEFileDescriptors, embedded.@Name,
                                                                                      Excel.Workbook.FromXml(embedded.Elements().First())))
            Next
        End Sub

        Public ReadOnly Property FullFileName As String
        Public ReadOnly Property PropertySets As PropertySets
        Public ReadOnly Property ComponentDefinition As ComponentDefinition
        Public ReadOnly Property Materials As New Materials
        Public ReadOnly Property ReferencedOLEFileDescriptors As New ReferencedOLEFileDescriptors

        Public ReadOnly Property DisplayName As String
            Get
                Return If(m_NewName, Path.GetFileName(FullFileName))
            End Get
        End Property

        Public ReadOnly Property DocumentType As DocumentTypeEnum
            Get
                Select Case m_Extension
                    Case ".ipt" : Return DocumentTypeEnum.kPartDocumentObject
                    Case ".iam" : Return DocumentTypeEnum.kAssemblyDocumentObject
                    Case ".idw" : Return DocumentTypeEnum.kDrawingDocumentObject
                    Case Else : Return DocumentTypeEnum.kUnknownDocumentObject
                End Select
            End Get
        End Property

        ''' <summary>The documents placed in this one, one per occurrence, in file order.</summary>
        Friend Function Occurrences() As IEnumerable(Of Document)
            Return m_Xml.<Occurrence>.Select(Function(occurrence) m_Documents.Load(Path.Combine(Path.GetDirectoryName(FullFileName), occurrence.@File)))
        End Function

        ''' <summary>Writes the properties, the BOM structure and the embedded workbooks back into the file.</summary>
        Public Sub Save()
            m_Xml.SetAttributeValue("BOMStructure", ComponentDefinition.BOMStructure.ToString().Substring(1).Replace("BOMStructure", ""))
            m_Xml.<PropertySet>.Remove()
            m_Xml.<Embedded>.Remove()
            m_Xml.AddFirst(PropertySets.ToXml())
            For Each descriptor As ReferencedOLEFileDescriptor In ReferencedOLEFileDescriptors
                m_Xml.Add(<Embedded Name=<%= descriptor.DisplayName %>><%= descriptor.Workbook.ToXml() %></Embedded>)
            Next
            m_Xml.Save(FullFileName)
        End Sub
    End Class

    Public Class AssemblyDocument
        Inherits Document

        Friend Sub New(ByVal documents As Documents, ByVal fileName As String)
            MyBase.New(documents, fileName)
        End Sub
    End Class

    Public Class Materials
        Inherits ObjectCollection(Of Material)

        Default Public Overloads ReadOnly Property Item(ByVal Index As String) As Material
            Get
                Dim found As Material = List.FirstOrDefault(Function(material) material.Name = Index)
                If found Is Nothing Then Throw New ArgumentException("No material named " & Index)
                Return found
            End Get
        End Property
    End Class

    Public Class Material
        Public Property Name As String
    End Class

#End Region

#Region "Properties"

    Public Class PropertySets
        Private Shared ReadOnly Standard As New Dictionary(Of String, String()) From {
            {"Design Tracking Properties", {"Part Number", "Description", "Stock Number", "Project", "Designer", "Creation Time",
                                            "Engr Approved By", "Engr Date Approved", "Vendor", "Cost Center", "Material"}},
            {"Inventor Summary Information", {"Keywords", "Comments"}},
            {"Inventor Document Summary Information", {"Category"}},
            {"Inventor User Defined Properties", {}}}
        Private Shared ReadOnly DateProperties As String() = {"Creation Time", "Engr Date Approved"}
        Private ReadOnly m_Sets As New List(Of PropertySet)

        ''' <summary>The standard sets, text "" and dates 1601-01-01 ("no date"), overlaid with the owner's PropertySet elements.</summary>
        Friend Sub New(ByVal owner As XElement)
            For Each standardSet As KeyValuePair(Of String, String()) In Standard
                Dim propertySet As New PropertySet With {.Name = standardSet.Key}
                For Each name As String In standardSet.Value
                    propertySet.SetValue(name, If(DateProperties.Contains(name), CObj(New Date(1601, 1, 1)), ""), Nothing)
                Next
                m_Sets.Add(propertySet)
            Next
            For Each setXml As XElement In owner.<PropertySet>
                Dim propertySet As PropertySet = m_Sets.FirstOrDefault(Function(found) found.Name = setXml.@Name)
                If propertySet Is Nothing Then
                    propertySet = New PropertySet With {.Name = setXml.@Name}
                    m_Sets.Add(propertySet)
                End If
                For Each propertyXml As XElement In setXml.<Property>
                    Dim value As Object = propertyXml.Value
                    If DateProperties.Contains(propertyXml.@Name) Then value = Date.Parse(propertyXml.Value, CultureInfo.InvariantCulture)
                    propertySet.SetValue(propertyXml.@Name, value, propertyXml.@Expression)
                Next
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As String) As PropertySet
            Get
                Dim found As PropertySet = m_Sets.FirstOrDefault(Function(propertySet) propertySet.Name = Index)
                If found Is Nothing Then Throw New ArgumentException("No property set named " & Index)
                Return found
            End Get
        End Property

        Friend Function ToXml() As IEnumerable(Of XElement)
            Return m_Sets.Select(Function(propertySet) propertySet.ToXml()).ToList()
        End Function
    End Class

    Public Class PropertySet
        Private ReadOnly m_Properties As New List(Of [Property])

        Public Property Name As String

        Default Public ReadOnly Property Item(ByVal Index As String) As [Property]
            Get
                Dim found As [Property] = m_Properties.FirstOrDefault(Function(candidate) candidate.Name = Index)
                If found Is Nothing Then Throw New ArgumentException("No property named " & Index)
                Return found
            End Get
        End Property

        Friend Sub SetValue(ByVal name As String, ByVal value As Object, ByVal expression As String)
            Dim found As [Property] = m_Properties.FirstOrDefault(Function(candidate) candidate.Name = name)
            If found Is Nothing Then
                found = New [Property] With {.Name = name}
                m_Properties.Add(found)
            End If
            found.Value = value
            found.FileExpression = expression
        End Sub

        Friend Function ToXml() As XElement
            Return <PropertySet Name=<%= Name %>><%= m_Properties.Select(Function(found) found.ToXml()) %></PropertySet>
        End Function
    End Class

    Public Class [Property]
        Private m_Value As Object
        Friend FileExpression As String

        Public Property Name As String

        ''' <summary>Setting a value replaces the expression that the file gave.</summary>
        Public Property Value As Object
            Get
                Return m_Value
            End Get
            Set(ByVal value As Object)
                m_Value = value
                FileExpression = Nothing
            End Set
        End Property

        Public ReadOnly Property Expression As String
            Get
                If FileExpression IsNot Nothing Then Return FileExpression
                Return Text()
            End Get
        End Property

        Private Function Text() As String
            If TypeOf m_Value Is Date Then
                Return CDate(m_Value).ToString(If(CDate(m_Value).TimeOfDay = TimeSpan.Zero, "yyyy-MM-dd", "s"), CultureInfo.InvariantCulture)
            End If
            Return CStr(m_Value)
        End Function

        Friend Function ToXml() As XElement
            Return <Property Name=<%= Name %> Expression=<%= FileExpression %>><%= Text() %></Property>
        End Function
    End Class

#End Region

#Region "Component definitions and BOM"

    Public Class ComponentDefinition
        Friend Sub New(ByVal document As Document, ByVal xml As XElement)
            Me.Document = document
            If xml.@BOMStructure <> "" Then
                BOMStructure = [Enum].Parse(GetType(BOMStructureEnum), "k" & xml.@BOMStructure & "BOMStructure")
            Else
                BOMStructure = BOMStructureEnum.kNormalBOMStructure
            End If
            BOM = New BOM(Me)
        End Sub

        Public ReadOnly Property Document As Document
        Public Property BOMStructure As BOMStructureEnum
        Public ReadOnly Property BOM As BOM

        Public Overridable ReadOnly Property PropertySets As PropertySets
            Get
                Return Document.PropertySets
            End Get
        End Property

        ''' <summary>Setting the material sets the Material property to its name.</summary>
        Public WriteOnly Property Material As Material
            Set(ByVal value As Material)
                PropertySets.Item("Design Tracking Properties").Item("Material").Value = value.Name
            End Set
        End Property
    End Class

    ''' <summary>A component without a file, with its own quantity and property sets.</summary>
    Public Class VirtualComponentDefinition
        Inherits ComponentDefinition

        Private ReadOnly m_PropertySets As PropertySets
        Friend ReadOnly Quantity As Double

        Friend Sub New(ByVal xml As XElement)
            MyBase.New(Nothing, xml)
            m_PropertySets = New PropertySets(xml)
            Quantity = If(xml.@Quantity = "", 1, Double.Parse(xml.@Quantity, CultureInfo.InvariantCulture))
        End Sub

        Public Overrides ReadOnly Property PropertySets As PropertySets
            Get
                Return m_PropertySets
            End Get
        End Property
    End Class

    Public Class BOM
        Private ReadOnly m_Definition As ComponentDefinition

        Friend Sub New(ByVal definition As ComponentDefinition)
            m_Definition = definition
        End Sub

        Public Property StructuredViewEnabled As Boolean
        Public Property StructuredViewFirstLevelOnly As Boolean = True
        Public Property StructuredViewDelimiter As String = "."

        ''' <summary>
        ''' Only a Structured view exists here, and only while it is enabled; Inventor's BOMViews is
        ''' a collection that always holds the Model Data view. Each read here rebuilds the rows
        ''' from the occurrence elements.
        ''' </summary>
        Public ReadOnly Property BOMViews As Dictionary(Of String, BOMView)
            Get
                Dim views As New Dictionary(Of String, BOMView)
                If StructuredViewEnabled Then views.Add("Structured", New BOMView With {.BOMRows = StructuredRows(m_Definition, "")})
                Return views
            End Get
        End Property

        ''' <summary>
        ''' One row per distinct component file, in order of first occurrence, with the number of its
        ''' occurrences, then one per virtual component. Sub-assemblies carry their own rows unless
        ''' only the first level is wanted.
        ''' </summary>
        Private Function StructuredRows(ByVal definition As ComponentDefinition, ByVal prefix As String) As BOMRowsEnumerator
            Dim rows As New BOMRowsEnumerator
            For Each component As IGrouping(Of Document, Document) In definition.Document.Occurrences().GroupBy(Function(document) document)
                Dim number As String = prefix & (rows.Count + 1)
                Dim childRows As BOMRowsEnumerator = Nothing
                If TypeOf component.Key Is AssemblyDocument AndAlso Not StructuredViewFirstLevelOnly Then
                    childRows = StructuredRows(component.Key.ComponentDefinition, number & StructuredViewDelimiter)
                End If
                rows.List.Add(New BOMRow(number, component.Count(), component.Key.ComponentDefinition, childRows))
            Next
            For Each virtualDefinition As VirtualComponentDefinition In definition.Document.Virtuals
                rows.List.Add(New BOMRow(prefix & (rows.Count + 1), virtualDefinition.Quantity, virtualDefinition, Nothing))
            Next
            Return rows
        End Function
    End Class

    Public Class BOMView
        Public Property BOMRows As BOMRowsEnumerator
    End Class

    Public Class BOMRowsEnumerator
        Inherits ObjectCollection(Of BOMRow)
    End Class

    Public Class BOMRow
        Friend Sub New(ByVal itemNumber As String, ByVal itemQuantity As Double, ByVal definition As ComponentDefinition, ByVal childRows As BOMRowsEnumerator)
            Me.ItemNumber = itemNumber
            Me.ItemQuantity = itemQuantity
            ComponentDefinitions.List.Add(definition)
            Me.ChildRows = childRows
        End Sub

        Public ReadOnly Property ItemNumber As String
        Public ReadOnly Property ItemQuantity As Double
        Public ReadOnly Property ComponentDefinitions As New ObjectCollection(Of ComponentDefinition)
        Public ReadOnly Property ChildRows As BOMRowsEnumerator

        Public ReadOnly Property BOMStructure As BOMStructureEnum
            Get
                Return ComponentDefinitions(1).BOMStructure
            End Get
        End Property
    End Class

#End Region

#Region "OLE"

    Public Class ReferencedOLEFileDescriptors
        Inherits ObjectCollection(Of ReferencedOLEFileDescriptor)

        ''' <summary>Embeds a copy of the workbook file; "X:\..." is read from the folder that INVENTOR_DRIVE_X names.</summary>
        Public Function Add(ByVal FullFileName As String, ByVal OLEDocumentType As OLEDocumentTypeEnum) As ReferencedOLEFileDescriptor
            Dim fileName As String = FullFileName
            If FullFileName Like "[A-Za-z]:\*" AndAlso Environ("INVENTOR_DRIVE_" & UCase(FullFileName(0))) <> "" Then
                fileName = Path.Combine(Environ("INVENTOR_DRIVE_" & UCase(FullFileName(0))), FullFileName.Substring(3).Replace("\"c, Path.DirectorySeparatorChar))
            End If
            Dim descriptor As New ReferencedOLEFileDescriptor(Me, Path.GetFileName(fileName), Excel.Workbook.FromXml(XElement.Load(fileName)))
            List.Add(descriptor)
            Return descriptor
        End Function
    End Class

    Public Class ReferencedOLEFileDescriptor
        Private ReadOnly m_Owner As ReferencedOLEFileDescriptors
        Friend ReadOnly Workbook As Excel.Workbook

        Friend Sub New(ByVal owner As ReferencedOLEFileDescriptors, ByVal displayName As String, ByVal workbook As Excel.Workbook)
            m_Owner = owner
            Me.DisplayName = displayName
            Me.Workbook = workbook
        End Sub

        Public Property DisplayName As String

        Public Sub Delete()
            m_Owner.List.Remove(Me)
        End Sub

        ''' <summary>Hands back the embedded workbook; the document's Save writes its changes.</summary>
        Public Sub Activate(ByVal Verb As Integer, ByRef Target As Object)
            Target = Workbook
        End Sub
    End Class

#End Region

End Namespace

Namespace InventorThumbnailViewLib

    Public Class ThumbnailProvider
        ''' <summary>A small picture of the file: its name on a white card.</summary>
        Public Function GetThumbnail(ByVal FileName As String) As stdole.IPictureDisp
            Dim picture As New Bitmap(160, 120)
            Using canvas As Graphics = Graphics.FromImage(picture)
                canvas.Clear(Color.White)
                canvas.DrawRectangle(Pens.SteelBlue, 4, 4, 151, 111)
                canvas.DrawString(Path.GetFileName(FileName), SystemFonts.DefaultFont, Brushes.Black, New RectangleF(10, 50, 140, 60))
            End Using
            Return Microsoft.VisualBasic.Compatibility.VB6.Support.ImageToIPictureDisp(picture)
        End Function
    End Class

End Namespace
