' Plain stand-in for the Internet Explorer browser control (AxSHDocVw, SHDocVw): there is no COM and no
' browser here. It shows the text of the document it navigates to and reports each command on standard output.
Imports System.ComponentModel
Imports Microsoft.Win32

Namespace SHDocVw

    Public Enum OLECMDID As Integer
        OLECMDID_SAVEAS = 4
        OLECMDID_PRINT = 6
        OLECMDID_PRINTPREVIEW = 7
        OLECMDID_PAGESETUP = 8
    End Enum

    <Flags>
    Public Enum OLECMDF As Integer
        OLECMDF_SUPPORTED = 1
        OLECMDF_ENABLED = 2
    End Enum

End Namespace

Namespace AxSHDocVw

    Public Class AxWebBrowser
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_View As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False}
        Private m_Document As String = ""

        Public Sub New()
            Controls.Add(m_View)
        End Sub

        Public Property OcxState As AxHost.State

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            m_View.Bounds = ClientRectangle
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub Navigate(ByVal url As String)
            m_View.Text = IO.File.ReadAllText(url)
            m_Document = url
        End Sub

        ' Every command is supported, and enabled once a document is shown.
        Public Function QueryStatusWB(ByVal cmdID As SHDocVw.OLECMDID) As SHDocVw.OLECMDF
            If m_Document = "" Then Return SHDocVw.OLECMDF.OLECMDF_SUPPORTED
            Return SHDocVw.OLECMDF.OLECMDF_SUPPORTED Or SHDocVw.OLECMDF.OLECMDF_ENABLED
        End Function

        ' Opens no dialog: reports the command with the page header and footer that the browser reads while it runs.
        Public Sub ExecWB(ByVal cmdID As SHDocVw.OLECMDID, ByVal cmdexecopt As Integer)
            Console.WriteLine("{0} document={1} header={2} footer={3}", cmdID, m_Document, PageSetupValue("header"), PageSetupValue("footer"))
        End Sub

        Private Shared Function PageSetupValue(ByVal name As String) As Object
            For Each root As RegistryKey In {Registry.CurrentUser, Registry.LocalMachine}
                Using key As RegistryKey = root.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup")
                    If key IsNot Nothing AndAlso key.GetValue(name) IsNot Nothing Then Return key.GetValue(name)
                End Using
            Next
            Return ""
        End Function

    End Class

End Namespace
