' The rules that the jobs rest on.
Imports System.IO
Imports System.Xml
Imports PWUtil5

Public Class RuleTests

    <Fact>
    Public Sub ProjectPrintStreamLeavesHiddenNodesOutAndFillsTheRows()
        Host.Join()
        Dim doc As New XmlDocument()
        ' The print stream must be well-formed XML, or LoadXml throws.
        doc.LoadXml(clsProjectPrint.GetProjectPrintStream())
        ' Exactly four NodeName entries appear, in tree order, with no Service node.
        Assert.Equal({"HOST PC", "Line", "Sensor", "Plain"}, doc.SelectNodes("//Node/NodeName").Cast(Of XmlNode)().Select(Function(n) n.InnerText))
        Dim sensor As XmlNode = doc.SelectSingleNode("//Node[NodeName='Sensor']")
        ' FullPath joins names with "/", Depth counts from 0 at the root, and Comment stays raw
        ' here. The escaping only shows in the HTML.
        Assert.Equal({"HOST PC/Line/Sensor", "2", "Service", "Acme", "TT 5", "a<b"},
                     {sensor("FullPath").InnerText, sensor("Depth").InnerText, sensor("Channel").InnerText, sensor("Vendor").InnerText, sensor("DeviceType").InnerText, sensor("Comment").InnerText})
        Dim plain As XmlNode = doc.SelectSingleNode("//Node[NodeName='Plain']")
        ' Vendor and DeviceType must exist as empty elements. A missing child makes the indexer
        ' return Nothing, and InnerText would then throw.
        Assert.Equal({"Line", "", ""}, {plain("Channel").InnerText, plain("Vendor").InnerText, plain("DeviceType").InnerText})
        Assert.Equal("QuaneVel Projekt 'QuaneVelTestPlant.xml' Übersicht", doc.SelectSingleNode("//Title").InnerText)
    End Sub

    <Fact>
    Public Sub TransformTakesTheStoredSettingsAndNeedsEveryParam()
        Host.Join()
        ' Device on, device tag off, indent 7. Sensor at depth 2 then gets 7 × 2 = 14px.
        clsRegistry.SaveSettingExt(Host.RegistryPath, "Settings\Print", "PrintDevice", " 1")
        clsRegistry.SaveSettingExt(Host.RegistryPath, "Settings\Print", "PrintDeviceTag", " 0")
        clsRegistry.SaveSettingExt(Host.RegistryPath, "Settings\Print", "PrintDepthIndent", "7")
        Dim xsl As New clsXsl()
        Dim style As String = xsl.LoadXslFile(clsShared.QuaneVelSystemInformation.XSLTemplatePath & "QuaneVelSTYLE.XSL", "")
        Dim doc As String = clsProjectPrint.GetProjectPrintStream()
        Dim html As String = xsl.TransformPrintDoc(doc, style, False)
        Assert.Contains("<th>Gerät</th>", html)
        Assert.DoesNotContain("<th>Geräte Tag</th>", html)
        Assert.Contains("padding-left:14px"">HOST PC/Line/Sensor<", html)
        ' With the parComment declaration removed, TransformPrintDoc returns an empty string
        ' instead of throwing.
        Assert.Equal("", xsl.TransformPrintDoc(doc, style.Replace("<xsl:param name=""parComment"">0</xsl:param>", ""), False))
    End Sub

    <Fact>
    Public Sub XslCaptionsComeFromTheLanguageElseTheDefault()
        Host.Join("[Print]" & vbNewLine & "Manufacturer=Maker & Co")
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllText(file, "$(Manufacturer)|$(LastChanged)|$(DTMNAME)")
        ' Manufacturer comes from the language, LastChanged falls back to its default text, and
        ' DTMNAME takes the second argument. Each value is XML-escaped, and the default text comes
        ' back with a numeric character reference.
        Assert.Equal("Maker &amp; Co|Letzte &#196;nderung|a&lt;b", New clsXsl().LoadXslFile(file, "a<b"))
        IO.File.Delete(file)
    End Sub

    <Theory>
    <InlineData("3|x", "3|")>
    <InlineData("Report", "0|Report")>
    Public Sub PrintWindowIdReachesTheNodeSplit(ByVal id As String, ByVal received As String)
        Host.Join()
        Dim node As New StreamNode("page")
        Using ctl As New ctrlPWPrint(node, 0, id), wnd As FrameWindow = Host.Show(ctl)
            ' The control stays open only until the node has received its request.
            Host.Pump(Function() node.Received IsNot Nothing)
        End Using
        Assert.Equal(received, node.Received)
    End Sub

    <Fact>
    Public Sub DepthIndentIsSavedOnlyAsANumberUpTo100()
        Host.Join()
        Dim loaded As New List(Of String)
        ' Three dialog runs in turn. Each reads the text the dialog opened with before typing the
        ' next value.
        For Each indent As String In {"100", "abc", "101"}
            Using dlg As New frmPrintSettings()
                Host.WithDialog(Sub(d)
                                    loaded.Add(d.txtDepthIndent.Text)
                                    d.txtDepthIndent.Text = indent
                                    d.btOK.PerformClick()
                                End Sub, Sub() dlg.ShowDialog(Nothing, False))
            End Using
        Next
        ' The first opening shows the default 20, and "100" is saved. "abc" and "101" are refused,
        ' so the next opening and the stored value both stay 100.
        Assert.Equal({"20", "100", "100"}, loaded)
        Assert.Equal("100", Host.Setting("PrintDepthIndent"))
    End Sub

    <Fact>
    Public Sub DialogShowsDeviceAttributesForAPrintoutAndParameterAttributesForANode()
        Host.Join()
        For Each fdtstyle As Boolean In {False, True}
            Dim visible As Boolean() = Nothing
            Using dlg As New frmPrintSettings()
                Host.WithDialog(Sub(d)
                                    visible = {d.frameDevAttr.Visible, d.frameParAtrr.Visible, d.txtDepthIndent.Visible, d.chkDeviceDescr.Visible}
                                    d.btCancel.PerformClick()
                                End Sub, Sub() dlg.ShowDialog(Nothing, fdtstyle))
            End Using
            ' The pairs flip together: the device frame and indent box for a printout, the
            ' parameter frame and device description box for a node.
            Assert.Equal({Not fdtstyle, fdtstyle, Not fdtstyle, fdtstyle}, visible)
        Next
    End Sub

End Class
