' One test for each job of the print module (shared/JOBS.md), through the window as the frame shows it.
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Each test calls Host.Join first and opens a ctrlPWPrint in a FrameWindow through Host.Show; the
''' Using blocks dispose both before any assert placed after them.
''' </summary>
Public Class JobTests

    <Fact>
    Public Sub ProjectPrintoutShowsTheProjectTree()
        Host.Join()
        ' The parameterless constructor gives the project printout, whose tree rows the asserts
        ' below look for.
        Using ctl As New ctrlPWPrint(), wnd As FrameWindow = Host.Show(ctl)
            Dim page As String = Host.Page(ctl)
            ' Finds where each tree row starts in the page: the indent is 20px per depth (Line at
            ' depth 1 is 20px, Sensor and Plain at depth 2 are 40px). A missing row gives -1,
            ' which sorts first and fails the order check.
            Dim rows As Integer() = {page.IndexOf(">HOST PC<"), page.IndexOf("padding-left:20px"">HOST PC/Line<"),
                                     page.IndexOf("padding-left:40px"">HOST PC/Line/Sensor<"), page.IndexOf("padding-left:40px"">HOST PC/Line/Plain<")}
            Assert.True(rows(0) > 0, page)
            Assert.Equal(rows.OrderBy(Function(i) i), rows)
            Assert.Contains("'QuaneVelTestPlant.xml' ", page)
            ' The Service node must not appear, although Sensor's Channel is also named Service.
            Assert.DoesNotContain("HOST PC/Line/Service", page)
            ' The stylesheet is written to the temp folder. DisposeDeletesTheTempFiles deletes it
            ' first, so its test sees a new copy.
            Assert.True(File.Exists(Path.GetTempPath() & "QuaneVelSTYLE.css"))
            Assert.True(ctl.btSettings.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub NodePreviewShowsTheStreamAndOffersSettingsOnlyWithItsMarker()
        ' The cast throws if the first node of the collection is not a FrameProjectNode.
        Dim project As FrameProjectNode = DirectCast(Host.Join().Collection.First(), FrameProjectNode)
        Using ctl As New ctrlPWPrint(project, 0, "Report"), wnd As FrameWindow = Host.Show(ctl)
            ' The page is read only after Pump's condition, a non-empty page, holds.
            Host.Pump(Function() Host.Page(ctl) <> "")
            Assert.Contains("<h1>Line</h1>", Host.Page(ctl))
            Assert.True(ctl.btSettings.Enabled)
        End Using
        ' Runs once with a plain HTML stream and once with Nothing. If(stream, "") makes Nothing
        ' expect an empty page.
        For Each stream As String In {"<html>plain page</html>", Nothing}
            Dim node As New StreamNode(stream)
            Using ctl As New ctrlPWPrint(node, 0, "Report"), wnd As FrameWindow = Host.Show(ctl)
                ' Both parts must hold: the node has been asked for its stream, and the page
                ' matches. The second Pump's condition never holds, so a page that changes after
                ' the first match still fails the equality assert.
                Host.Pump(Function() node.Received IsNot Nothing AndAlso Host.Page(ctl) = If(stream, ""), 3000)
                Host.Pump(Function() False, 200)
                Assert.Equal(If(stream, ""), Host.Page(ctl))
                ' Settings stays disabled for these streams, while the node preview above enables
                ' it.
                Assert.False(ctl.btSettings.Enabled)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub SettingsOkSavesAndRebuildsCancelChangesNothing()
        Host.Join()
        Using ctl As New ctrlPWPrint(), wnd As FrameWindow = Host.Show(ctl)
            ' Taken so the Cancel run can be shown to leave the page unchanged.
            Dim before As String = Host.Page(ctl)
            ' WithDialog gets the dialog handler and, second, the action that opens the dialog.
            Host.WithDialog(Sub(dlg)
                                dlg.rdParsViewAttrList.Checked = True
                                dlg.btCancel.PerformClick()
                            End Sub, AddressOf ctl.btSettings.PerformClick)
            ' Cancel stores nothing, even though the attribute-list radio was checked.
            Assert.Null(Host.Setting("PrintParsView"))
            Assert.Equal(before, Host.Page(ctl))

            ' Holds the dialog state as it opened, read before the handler edits it.
            Dim loaded As Boolean() = Nothing
            Host.WithDialog(Sub(dlg)
                                loaded = {dlg.rdParsViewTable.Checked, dlg.chkComment.Checked}
                                dlg.rdParsViewAttrList.Checked = True
                                dlg.chkComment.Checked = True
                                dlg.txtDepthIndent.Text = "30"
                                dlg.btOK.PerformClick()
                            End Sub, AddressOf ctl.btSettings.PerformClick)
            ' With nothing stored, the dialog opens with the table view on and the comment off.
            Assert.Equal({True, False}, loaded)
            Assert.Equal("attrlist", Host.Setting("PrintParsView"))
            ' Booleans are stored as " 1" with a leading space. RuleTests writes " 1" and " 0" the
            ' same way.
            Assert.Equal(" 1", Host.Setting("PrintComment"))
            ' Indent 30 at depth 2 gives 60px. The attribute-list view uses margin-left, not
            ' padding-left.
            Assert.Contains("margin-left:60px", Host.Page(ctl))
            ' Sensor's comment "a<b" appears with its label and is escaped as &lt;.
            Assert.Contains("<b>Kommentar: </b>a&lt;b", Host.Page(ctl))
        End Using
    End Sub

    ' Print, print preview, page setup and save as: header and footer stand in the PageSetup values while the command runs.
    <Fact>
    Public Sub BrowserCommandsSwapHeaderAndFooterForTheirRun()
        Host.Join()
        Dim output As New PageSetupUser()
        Dim consoleOut As TextWriter = Console.Out
        ' With nothing stored, the print line shows the control's own header and footer.
        ' Afterwards the stored values must be Nothing again.
        Host.SetPageSetup(Nothing, Nothing)
        Using ctl As New ctrlPWPrint(), wnd As FrameWindow = Host.Show(ctl)
            ' The redirect sits inside Try, so Finally restores the console and clears page setup
            ' even when an assert fails.
            Console.SetOut(output)
            Try
                ctl.btPrint.PerformClick()
                ' The header and footer swapped in for the print run are put back afterwards.
                Assert.Equal({Nothing, Nothing}, Host.PageSetup())

                Host.SetPageSetup("old header", "old footer")
                ctl.btPageSetup.PerformClick()
                ' Page setup also restores the stored values. Yet the save line below shows the
                ' header edited during page setup, with the control's footer, not "old footer".
                Assert.Equal({"old header", "old footer"}, Host.PageSetup())
                ctl.btSave.PerformClick()
            Finally
                Console.SetOut(consoleOut)
                Host.SetPageSetup(Nothing, Nothing)
            End Try
        End Using
        ' Gives one entry per WriteLine, in the order print, page setup, save.
        Dim lines As String() = output.ToString().Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.StartsWith("OLECMDID_PRINT ", lines(0))
        Assert.EndsWith(" header=&bSeite &p von &P footer=" & Environment.UserName & "&b&d", lines(0))
        Assert.StartsWith("OLECMDID_PAGESETUP ", lines(1))
        Assert.EndsWith(" header=my header footer=" & Environment.UserName & "&b&d", lines(2))
    End Sub

    ' Edits the header in the page setup dialog, as a user would.
    Private Class PageSetupUser
        Inherits StringWriter

        ''' <summary>
        ''' The base call keeps the text for the Split. The registry write happens while the page
        ''' setup command is still running.
        ''' </summary>
        Public Overrides Sub WriteLine(ByVal value As String)
            MyBase.WriteLine(value)
            If value.StartsWith("OLECMDID_PAGESETUP") Then Registry.CurrentUser.CreateSubKey(Host.PageSetupKey).SetValue("header", "my header")
        End Sub

    End Class

    <Fact>
    Public Sub LanguageTextsAndFrameCaption()
        ' The language text is ini style: a [frmPrint] section holding the window caption and the
        ' button text.
        Dim project As FrameProject = Host.Join("[frmPrint]" & vbNewLine & "frmPrint=Printout" & vbNewLine & "btPrint=Print now")
        Using ctl As New ctrlPWPrint(), wnd As FrameWindow = Host.Show(ctl)
            Assert.Equal("Printout", wnd.Text)
            Assert.Equal("Print now", ctl.btPrint.Text)
        End Using
        ' A node preview with an empty id keeps the caption "Druckansicht" rather than the
        ' language's "Printout".
        Using ctl As New ctrlPWPrint(project.Collection.First(), 0, ""), wnd As FrameWindow = Host.Show(ctl)
            Assert.Equal("Druckansicht", wnd.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DisposeDeletesTheTempFiles()
        Host.Join()
        ' Deleted so the stylesheet counts as a new file in the comparison below.
        File.Delete(Path.GetTempPath() & "QuaneVelSTYLE.css")
        Dim before As String() = Directory.GetFiles(Path.GetTempPath())
        Dim written As String()
        Using ctl As New ctrlPWPrint(), wnd As FrameWindow = Host.Show(ctl)
            ' The new .html and .css files are listed while the control is still open.
            written = Directory.GetFiles(Path.GetTempPath()).Except(before).Where(Function(f) f.EndsWith(".html") OrElse f.EndsWith(".css")).ToArray()
        End Using
        Assert.Contains(written, Function(f) f.EndsWith(".html"))
        Assert.Contains(written, Function(f) f.EndsWith("QuaneVelSTYLE.css"))
        ' Once Using has disposed the control, none of those files may remain.
        Assert.All(written, Sub(f) Assert.False(File.Exists(f), f))
    End Sub

End Class
