' Joins the module as the QuaneVel frame does (stubs/QuaneVelFrame), with the tests' own registry path.
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32
Imports PWID.Enumerations
Imports PWUtil5

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Host

    Public ReadOnly RegistryPath As String = "Software\QuaneVelPrintTests\" & Guid.NewGuid().ToString("N")
    Public Const PageSetupKey As String = "Software\Microsoft\Internet Explorer\PageSetup"

    ' Line, under it the hidden Service with the device Sensor, then Plain.
    Public Const PlantXml As String =
        "<project><node caption='Line' tag='L1' address='1'>" &
        "<node caption='Service' tag='SV' visible='false'><node caption='Sensor' tag='S1' address='3' comment='a&lt;b' vendor='Acme' devicetype='TT 5' /></node>" &
        "<node caption='Plain' tag='P' /></node></project>"

    ' Sets clsShared as the frame does before it creates the window.
    Public Function Join(Optional ByVal languageText As String = "") As FrameProject
        Dim projectFile As String = Path.Combine(Path.GetTempPath(), "QuaneVelTestPlant.xml")
        File.WriteAllText(projectFile, PlantXml)
        Dim languageFile As String = ""
        If languageText <> "" Then
            languageFile = Path.GetTempFileName()
            File.WriteAllText(languageFile, languageText)
        End If
        Dim project As New FrameProject(projectFile)
        clsShared.QuaneVelSystemInformation = New FrameSystemInformation(RegistryPath)
        clsShared.MainLanguage = New clsLanguage(languageFile)
        clsShared.PWBO = New FrameKernel(project)
        Registry.CurrentUser.DeleteSubKeyTree(RegistryPath, False)
        Return project
    End Function

    Public Function Show(ByVal ctl As ctrlPWPrint) As FrameWindow
        Dim wnd As New FrameWindow(ctl)
        wnd.Show()
        Pump(Function() False, 200)
        Return wnd
    End Function

    ' Runs the message loop until the condition holds or the time is up.
    Public Sub Pump(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 5000)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition() AndAlso watch.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ' The text of the page that the browser shows.
    Public Function Page(ByVal ctl As ctrlPWPrint) As String
        Return ctl.wwwPrint.Controls(0).Text
    End Function

    Public Function Setting(ByVal key As String) As String
        Return clsRegistry.GetSettingExt(RegistryPath, "Settings\Print", key, Nothing)
    End Function

    ' The Internet Explorer page header and footer of the current user.
    Public Function PageSetup() As Object()
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(PageSetupKey)
            Return {key.GetValue("header"), key.GetValue("footer")}
        End Using
    End Function

    ' Sets the page header and footer; Nothing deletes them.
    Public Sub SetPageSetup(ByVal header As String, ByVal footer As String)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(PageSetupKey)
            If header Is Nothing Then key.DeleteValue("header", False) Else key.SetValue("header", header)
            If footer Is Nothing Then key.DeleteValue("footer", False) Else key.SetValue("footer", footer)
        End Using
    End Sub

    ' Acts on the settings dialog as soon as it is open, while show runs.
    Public Sub WithDialog(ByVal act As Action(Of frmPrintSettings), ByVal show As Action)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dlg As frmPrintSettings = Application.OpenForms.OfType(Of frmPrintSettings)().FirstOrDefault()
                                   If dlg Is Nothing OrElse Not dlg.Visible Then Return
                                   timer.Stop()
                                   act(dlg)
                               End Sub
        timer.Start()
        show()
        timer.Dispose()
    End Sub

End Module

' A project node whose print stream is the given text, or fails when there is none; it records what it was asked for.
Friend Class StreamNode
    Inherits FrameProjectNode

    Private ReadOnly m_Stream As String
    Public Received As String

    Public Sub New(ByVal stream As String)
        MyBase.New(New XmlDocument().CreateElement("node"), Nothing)
        m_Stream = stream
    End Sub

    Protected Overrides Function PrintStream(ByVal uityp As QuaneVelEnumUserinterfaceType, ByVal printDoc As String) As String
        Received = CInt(uityp) & "|" & printDoc
        If m_Stream Is Nothing Then Throw New IOException("no print stream")
        Return m_Stream
    End Function

End Class
