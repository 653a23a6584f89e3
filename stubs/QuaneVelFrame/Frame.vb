' Plain stand-in for the QuaneVel frame application: it reads a project file, hands the print module the
' frame's interfaces (PWID) and shows ctrlPWPrint in a window, as the frame does.
Imports System.IO
Imports System.Threading.Tasks
Imports System.Xml
Imports PWID.Enumerations
Imports PWID.Interfaces
Imports PWUtil5
Imports QuaneVel.Print

Public Module Program

    ' QuaneVelFrame <project.xml> [/lang:<language file>] [<node caption> [<print-window id>]]
    <STAThread>
    Public Function Main(ByVal args As String()) As Integer
        Dim positional As New List(Of String)
        Dim languageFile As String = ""
        For Each arg As String In args
            If arg.StartsWith("/lang:", StringComparison.OrdinalIgnoreCase) Then languageFile = arg.Substring(6) Else positional.Add(arg)
        Next
        If positional.Count = 0 Then
            Console.Error.WriteLine("usage: QuaneVelFrame <project.xml> [/lang:<language file>] [<node caption> [<print-window id>]]")
            Return 2
        End If

        Dim project As New FrameProject(positional(0))
        clsShared.QuaneVelSystemInformation = New FrameSystemInformation("Software\QuaneVelFrame")
        clsShared.MainLanguage = New clsLanguage(languageFile)
        clsShared.PWBO = New FrameKernel(project)

        Dim ctl As ctrlPWPrint
        If positional.Count = 1 Then
            ctl = New ctrlPWPrint()
        Else
            Dim node As IQuaneVelProjectNode = project.Collection.FirstOrDefault(Function(n) n.Caption = positional(1))
            If node Is Nothing Then
                Console.Error.WriteLine("no node with the caption " & positional(1))
                Return 2
            End If
            ctl = New ctrlPWPrint(node, 0, If(positional.Count > 2, positional(2), ""))
        End If

        Application.Run(New FrameWindow(ctl))
        ctl.Dispose()
        Return 0
    End Function

End Module

Public Class FrameSystemInformation
    Implements IQuaneVelSystemInformation

    Public Sub New(ByVal registryPath As String)
        LocalMachineRegistryPath = registryPath
    End Sub

    Public ReadOnly Property LocalMachineRegistryPath As String Implements IQuaneVelSystemInformation.LocalMachineRegistryPath

    ' The frame's own folder, where the module's build output with its XML and XSL templates is copied.
    Public ReadOnly Property Path As String Implements IQuaneVelSystemInformation.Path
        Get
            Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        End Get
    End Property

    Public ReadOnly Property XMLTemplatePath As String Implements IQuaneVelSystemInformation.XMLTemplatePath
        Get
            Return Path & "XML" & IO.Path.DirectorySeparatorChar
        End Get
    End Property

    Public ReadOnly Property XSLTemplatePath As String Implements IQuaneVelSystemInformation.XSLTemplatePath
        Get
            Return Path & "XSL" & IO.Path.DirectorySeparatorChar
        End Get
    End Property

End Class

Public Class FrameKernel
    Implements IQuaneVelKernel

    Public Sub New(ByVal project As IQuaneVelProject)
        Me.Project = project
    End Sub

    Public ReadOnly Property Project As IQuaneVelProject Implements IQuaneVelKernel.Project

    Public ReadOnly Property UserName As String Implements IQuaneVelKernel.UserName
        Get
            Return Environment.UserName
        End Get
    End Property

End Class

' A project file: nested <node> elements with caption, tag, address, comment, visible, created and changed,
' and for a device vendor and devicetype.
Public Class FrameProject
    Implements IQuaneVelProject

    Private ReadOnly m_Nodes As New List(Of IQuaneVelProjectNode)

    Public Sub New(ByVal file As String)
        Name = file
        Dim doc As New XmlDocument()
        doc.Load(file)
        AddNodes(doc.DocumentElement, Nothing)
    End Sub

    Private Sub AddNodes(ByVal parentElement As XmlElement, ByVal parent As FrameProjectNode)
        For Each el As XmlElement In parentElement.SelectNodes("node")
            Dim node As New FrameProjectNode(el, parent)
            m_Nodes.Add(node)
            AddNodes(el, node)
        Next
    End Sub

    Public ReadOnly Property Name As String Implements IQuaneVelProject.Name

    Public ReadOnly Property Collection As IEnumerable(Of IQuaneVelProjectNode) Implements IQuaneVelProject.Collection
        Get
            Return m_Nodes
        End Get
    End Property

End Class

Public Class FrameProjectNode
    Implements IQuaneVelProjectNode

    Private ReadOnly m_Children As New List(Of IQuaneVelProjectNode)
    Private ReadOnly m_Parents As New List(Of IQuaneVelProjectNode)

    Public Sub New(ByVal el As XmlElement, ByVal parent As FrameProjectNode)
        Caption = el.GetAttribute("caption")
        Tagname = el.GetAttribute("tag")
        Address = el.GetAttribute("address")
        Comment = el.GetAttribute("comment")
        Visible = el.GetAttribute("visible") <> "false"
        If el.HasAttribute("created") Then CreationDate = XmlConvert.ToDateTime(el.GetAttribute("created"), XmlDateTimeSerializationMode.Unspecified)
        If el.HasAttribute("changed") Then ChangeDate = XmlConvert.ToDateTime(el.GetAttribute("changed"), XmlDateTimeSerializationMode.Unspecified)
        If el.HasAttribute("vendor") Then CatalogueObject = New FrameCatalogueObject(el.GetAttribute("vendor"), el.GetAttribute("devicetype"))
        If parent IsNot Nothing Then
            m_Parents.Add(parent)
            parent.m_Children.Add(Me)
        End If
    End Sub

    Public ReadOnly Property Caption As String Implements IQuaneVelProjectNode.Caption
    Public ReadOnly Property Tagname As String Implements IQuaneVelProjectNode.Tagname
    Public ReadOnly Property Address As String Implements IQuaneVelProjectNode.Address
    Public ReadOnly Property Comment As String Implements IQuaneVelProjectNode.Comment
    Public ReadOnly Property Visible As Boolean Implements IQuaneVelProjectNode.Visible
    Public ReadOnly Property CreationDate As Date Implements IQuaneVelProjectNode.CreationDate
    Public ReadOnly Property ChangeDate As Date Implements IQuaneVelProjectNode.ChangeDate
    Public ReadOnly Property CatalogueObject As IQuaneVelCatalogueObject Implements IQuaneVelProjectNode.CatalogueObject

    Public ReadOnly Property Children As IReadOnlyList(Of IQuaneVelProjectNode) Implements IQuaneVelProjectNode.Children
        Get
            Return m_Children
        End Get
    End Property

    Public ReadOnly Property Parents As IReadOnlyList(Of IQuaneVelProjectNode) Implements IQuaneVelProjectNode.Parents
        Get
            Return m_Parents
        End Get
    End Property

    ' Makes the node's print page on a worker thread and calls back when it is done.
    Public Function BeginGetPrintStream(ByVal guid As String, ByVal uityp As QuaneVelEnumUserinterfaceType, ByVal printDoc As String, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements IQuaneVelProjectNode.BeginGetPrintStream
        Dim work As Task(Of String) = Task.Factory.StartNew(Function(s As Object) PrintStream(uityp, printDoc), state)
        If callback IsNot Nothing Then work.ContinueWith(Sub(t As Task(Of String)) callback(t))
        Return work
    End Function

    Public Function EndGetPrintStream(ByVal result As IAsyncResult) As String Implements IQuaneVelProjectNode.EndGetPrintStream
        Return DirectCast(result, Task(Of String)).GetAwaiter().GetResult()
    End Function

    ' The node's print page, marked as the frame marks the print files it generates.
    Protected Overridable Function PrintStream(ByVal uityp As QuaneVelEnumUserinterfaceType, ByVal printDoc As String) As String
        Dim row As Func(Of String, String, String) = Function(name, value) "<tr><th>" & name & "</th><td>" & Net.WebUtility.HtmlEncode(value) & "</td></tr>" & vbNewLine
        Return "<!--#### QUANEVEL 5.0 GENERATED PRINT FILE ####-->" & vbNewLine &
               "<html><body><h1>" & Net.WebUtility.HtmlEncode(Caption) & "</h1>" & vbNewLine & "<table>" & vbNewLine &
               row("Tag", Tagname) & row("Address", Address) & row("Comment", Comment) &
               row("Vendor", If(CatalogueObject Is Nothing, "", CatalogueObject.Vendor)) &
               row("Device type", If(CatalogueObject Is Nothing, "", CatalogueObject.Name)) &
               row("Generated", CreationDate.ToString()) & row("Last changed", ChangeDate.ToString()) &
               row("Print window", CInt(uityp) & " " & printDoc) & "</table></body></html>" & vbNewLine
    End Function

End Class

Public Class FrameCatalogueObject
    Implements IQuaneVelCatalogueObject

    Public Sub New(ByVal vendor As String, ByVal name As String)
        Me.Vendor = vendor
        Me.Name = name
    End Sub

    Public ReadOnly Property Vendor As String Implements IQuaneVelCatalogueObject.Vendor
    Public ReadOnly Property Name As String Implements IQuaneVelCatalogueObject.Name

    Public ReadOnly Property Icon As Icon Implements IQuaneVelCatalogueObject.Icon
        Get
            Return SystemIcons.Application
        End Get
    End Property

End Class

' The frame window that holds the module's control.
Public Class FrameWindow
    Inherits Form
    Implements IQuaneVelWindow

    Public Sub New(ByVal ctl As ctrlPWBase)
        Size = New Size(760, 480)
        ctl.Wnd = Me
        ctl.Dock = DockStyle.Fill
        Controls.Add(ctl)
    End Sub

    ' Sets the title at once; the frame calls back no one.
    Public Function BeginSetCaption(ByVal guid As String, ByVal caption As String, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements IQuaneVelWindow.BeginSetCaption
        Text = caption
        Return Nothing
    End Function

End Class
