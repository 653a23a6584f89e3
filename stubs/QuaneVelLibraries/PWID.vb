' Stand-in for PWID, the QuaneVel frame's interface assembly: only what the print module calls.
' The frame (stubs/QuaneVelFrame) implements these interfaces and hands them in.
Imports System.Drawing

Namespace PWID.Enumerations

    Public Enum QuaneVelEnumUserinterfaceType As Integer
        None = 0
    End Enum

End Namespace

Namespace PWID.Interfaces

    Public Interface IQuaneVelSystemInformation
        ' Each path ends with its separator, since the module appends file names directly.
        ReadOnly Property Path As String
        ReadOnly Property XMLTemplatePath As String
        ReadOnly Property XSLTemplatePath As String
        ReadOnly Property LocalMachineRegistryPath As String
    End Interface

    Public Interface IQuaneVelKernel
        ReadOnly Property Project As IQuaneVelProject
        ReadOnly Property UserName As String
    End Interface

    Public Interface IQuaneVelProject
        ' The project file's path.
        ReadOnly Property Name As String
        ' Every node of the project.
        ReadOnly Property Collection As IEnumerable(Of IQuaneVelProjectNode)
    End Interface

    Public Interface IQuaneVelDescriptor
    End Interface

    Public Interface IQuaneVelCatalogueObject
        ReadOnly Property Vendor As String
        ReadOnly Property Name As String
        ReadOnly Property Icon As Icon
    End Interface

    Public Interface IQuaneVelProjectNode
        Inherits IQuaneVelDescriptor
        ReadOnly Property Children As IReadOnlyList(Of IQuaneVelProjectNode)
        ReadOnly Property Parents As IReadOnlyList(Of IQuaneVelProjectNode)
        ReadOnly Property Visible As Boolean
        ReadOnly Property Caption As String
        ReadOnly Property Tagname As String
        ReadOnly Property Address As String
        ReadOnly Property Comment As String
        ReadOnly Property CreationDate As Date
        ReadOnly Property ChangeDate As Date
        ReadOnly Property CatalogueObject As IQuaneVelCatalogueObject
        Function BeginGetPrintStream(ByVal guid As String, ByVal uityp As PWID.Enumerations.QuaneVelEnumUserinterfaceType, ByVal printDoc As String, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Function EndGetPrintStream(ByVal result As IAsyncResult) As String
    End Interface

    ' The frame window that holds a module's control.
    Public Interface IQuaneVelWindow
        Function BeginSetCaption(ByVal guid As String, ByVal caption As String, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
    End Interface

End Namespace
