' Shows a print preview in an embedded web browser and forwards the toolbar buttons to the
' browser's page setup, print preview, save and print commands. CreatePrintDoc builds the HTML. A
' project node source is asked for its print stream asynchronously, and the callback returns to
' the UI thread. Any other source gets the project print stream transformed by XSL on the spot.
' PrintHtmlData writes each result to a new temp file and navigates to it. Around every browser
' command, HandlePageSetupSettings swaps the browser's registry page-setup header and footer in
' and then restores them.
Imports PWUtil5.ButtonLibrary

Imports PWID
Imports PWID.Interfaces
Imports PWID.Enumerations

Imports PWUtil5
Imports Microsoft.Win32

Public Class ctrlPWPrint
    Inherits ctrlPWBase

    ''' <summary>
    ''' Supplies the localized header text and window caption, and is refreshed in OnLanguage.
    ''' </summary>
    Private m_Language As PWUtil5.clsControlLanguageHelper
    ''' <summary>
    ''' Collects the path of every temp HTML file and every copied template resource written by
    ''' PrintHtmlData.
    ''' </summary>
    Private m_TempFileList As Generic.List(Of String)

    ''' <summary>
    ''' Both constructors do the same setup and pin lblSep's minimum and maximum width to 0 in the
    ''' button panel.
    ''' </summary>
    Public Sub New(ByVal desc As PWID.Interfaces.IQuaneVelDescriptor, ByVal typ As QuaneVelEnumUserinterfaceType, ByVal typinfo As String)
        MyBase.new(desc, typ, typinfo)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_Language = New clsControlLanguageHelper(clsShared.MainLanguage, Me, Nothing)
        m_TempFileList = New Generic.List(Of String)
        panelButtons.UseMaxLeftOffset = True
        panelButtons.SetMinWidth(lblSep, 0)
        panelButtons.SetMaxWidth(lblSep, 0)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_Language = New clsControlLanguageHelper(clsShared.MainLanguage, Me, Nothing)
        m_TempFileList = New Generic.List(Of String)
        panelButtons.UseMaxLeftOffset = True
        panelButtons.SetMinWidth(lblSep, 0)
        panelButtons.SetMaxWidth(lblSep, 0)
    End Sub

    ''' <summary>
    ''' Takes the first "|"-separated token of typinfo. If the token converts to an integer, it is
    ''' returned as uityp, and typinfo goes to uitypinfo when it is still non-empty after
    ''' NextString. Otherwise the token is a print document name: "7" gives uityp 7, while "Report"
    ''' makes CInt throw and yields printDoc "Report" with uityp unchanged.
    ''' </summary>
    Private Sub ExtractPrintWindowId(ByVal typinfo As Object, Optional ByRef uityp As PWID.Enumerations.QuaneVelEnumUserinterfaceType = 0, Optional ByRef uitypinfo As String = "", Optional ByRef printDoc As String = "")
        If typinfo.Length > 0 Then
            Dim winid As String

            winid = clsStringUtil.NextString(typinfo, "|")

            Try
                uityp = CInt(winid)

                If (typinfo.Length > 0) Then
                    uitypinfo = typinfo
                End If
            Catch ex As Exception
                printDoc = winid
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Completes BeginGetPrintStream. Any failure in EndGetPrintStream is swallowed, leaving empty
    ''' HTML with settings disabled. The settings button is enabled only when the generated-file
    ''' marker comment appears in the stream.
    ''' </summary>
    Private Sub GetPrintStream_Callback(ByVal result As System.IAsyncResult)
        Dim projnode As IQuaneVelProjectNode = TryCast(result.AsyncState, IQuaneVelProjectNode)
        Dim printdata As String = ""
        Dim settingssupported As Boolean = False

        If projnode IsNot Nothing Then
            Try
                printdata = projnode.EndGetPrintStream(result)
                settingssupported = (printdata.IndexOf("<!--#### QUANEVEL 5.0 GENERATED PRINT FILE ####-->") >= 0)
            Catch ex As Exception
            End Try
        End If

        ' BeginInvoke runs PrintHtmlData on the control's own thread, since the callback may
        ' arrive on another thread and must not touch the browser or button there.
        Me.BeginInvoke(New Action(Of String, Boolean)(AddressOf PrintHtmlData), printdata, settingssupported)
    End Sub

    ''' <summary>
    ''' Regenerates the document; it is called when the control is shown and after the settings
    ''' dialog is confirmed.
    ''' </summary>
    Private Sub CreatePrintDoc()
        Try
            Dim useAsync As Boolean

            PWDebug.TraceIn()

            useAsync = False
            Dim html As String = ""
            Dim settingssupported As Boolean = False

            If TypeOf Me.Source Is IQuaneVelProjectNode Then
                Dim printDoc As String = ""
                Dim typ As QuaneVelEnumUserinterfaceType = 0
                ExtractPrintWindowId(Me.UiTypInfo, typ, printDoc:=printDoc)
                Dim projnode As IQuaneVelProjectNode = DirectCast(Me.Source, IQuaneVelProjectNode)
                ' The callback receives the project node as AsyncState so it can call
                ' EndGetPrintStream on the same object.
                Dim res As IAsyncResult = projnode.BeginGetPrintStream(clsGuid.GetGuid(False), typ, printDoc, AddressOf Me.GetPrintStream_Callback, projnode)

                If res Is Nothing Then
                    useAsync = True
                End If
            Else
                Dim xsl As New clsXsl()
                Dim printXslt As String

                ' Loads the style sheet from the template folder; the same folder's non-XSL files
                ' are later copied beside the HTML.
                printXslt = xsl.LoadXslFile(clsShared.QuaneVelSystemInformation.XSLTemplatePath & "QuaneVelSTYLE.XSL", "", True)
                html = clsProjectPrint.GetProjectPrintStream()

                If (html <> "") Then
                    Try
                        Dim handled As Boolean = False

                        ' The settings button is enabled only when the transform reports the
                        ' document as not handled. A transform error clears the HTML, so an empty
                        ' page is shown.
                        html = xsl.TransformPrintDoc(html, printXslt, False, handled)

                        If Not handled Then settingssupported = True
                    Catch ex As Exception
                        html = ""
                        PWDebug.ShowData(1, "XSL Transformer error: " & ex.Message)
                    End Try
                End If

                useAsync = True
            End If

            ' For a project node, html is still empty here, so an empty page is displayed until
            ' the callback delivers the real stream. Each call writes a new temp file.
            PrintHtmlData(html, settingssupported)

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the HTML to a fresh temp file, updates the settings button, and navigates the browser
    ''' to the file.
    ''' </summary>
    Private Sub PrintHtmlData(ByVal htmldata As String, ByVal settingssupported As Boolean)
        ' A Static local in an instance method keeps its value per control instance, so the
        ' template resources are copied only on the first call.
        Static isResourceCopied As Boolean = False

        ' The .html extension is appended to the temp name so the browser renders the file as
        ' HTML.
        Dim fn As String = clsFile.TempFile("") & ".html"
        btSettings.Enabled = settingssupported

        m_TempFileList.Add(fn)

        Dim f As System.IO.StreamWriter

        'Write The HTML
        f = System.IO.File.CreateText(fn)
        f.Write(htmldata)
        f.Close()

        If Not isResourceCopied Then
            isResourceCopied = True

            'Copy Xsl Ressources
            Dim curFile As String
            ' Resources go into the same folder as the temp HTML file, with a directory separator
            ' appended for concatenation.
            Dim filePath As String = clsFile.GetPath(fn)


            clsFile.AddDirSep(filePath)

            ' Dir with a pattern starts the enumeration, and each Dir() without arguments returns
            ' the next match until an empty string ends the loop. Files with the XSL extension are
            ' skipped.
            curFile = Dir(clsShared.QuaneVelSystemInformation.XSLTemplatePath & "*.*", FileAttribute.Normal)

            While (curFile <> "")
                If (UCase(clsFile.GetExtension(curFile)) <> "XSL") Then
                    clsFile.ExtFileCopy(clsShared.QuaneVelSystemInformation.XSLTemplatePath & curFile, filePath & curFile)
                    m_TempFileList.Add(filePath & curFile)
                End If

                curFile = Dir()
            End While
        End If


        wwwPrint.Navigate(fn)
    End Sub

    ''' <summary>
    ''' Runs a browser command only when QueryStatusWB reports it both supported and enabled, and
    ''' otherwise shows a message. The Finally block restores the registry header and footer even if
    ''' ExecWB throws.
    ''' </summary>
    Private Sub ExecuteWebBrowserCommand(ByVal cmdID As SHDocVw.OLECMDID, ByVal CommandName As String)
        Try
            Dim QueryStatusResult As SHDocVw.OLECMDF

            PWDebug.TraceIn()
            QueryStatusResult = wwwPrint.QueryStatusWB(cmdID)

            If (QueryStatusResult And SHDocVw.OLECMDF.OLECMDF_SUPPORTED) = 0 Then
                MsgBox("The " & CommandName & " command is not supported.")
            ElseIf (QueryStatusResult And SHDocVw.OLECMDF.OLECMDF_ENABLED) = 0 Then
                MsgBox("The " & CommandName & " command is currently disabled.")
            Else
                Me.HandlePageSetupSettings(True, cmdID)
                Try
                    wwwPrint.ExecWB(cmdID, 0)
                Finally
                    Me.HandlePageSetupSettings(False, cmdID)
                End Try
            End If

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The Static locals carry state from the bChange=True call before a command to the
    ''' bChange=False call after it, and they keep the user's own header and footer for later
    ''' commands.
    ''' </summary>
    Private Sub HandlePageSetupSettings(ByVal bChange As Boolean, ByVal cmdID As SHDocVw.OLECMDID)
        Static regRoot As Microsoft.Win32.RegistryKey
        Static oldHeader As String
        Static oldFooter As String
        Static isNewEntry As Boolean
        Static userHeader As String
        Static userFooter As String
        Static header As String
        Static footer As String

        Try
            PWDebug.TraceIn()
            If (bChange) Then
                If (Len(userHeader) > 0) Then
                    header = userHeader
                Else
                    ' The default header is the localized page text with its two %s filled by the
                    ' page-setup codes &p (page) and &P (total pages), prefixed with &b. The
                    ' default footer is the user name followed by &b&d.
                    header = m_Language.GetString("PrintHeader", "Seite %s von %s")
                    header = "&b" & clsStringUtil.FillString(header, "&p|&P")
                End If

                If (Len(userFooter) > 0) Then
                    footer = userFooter
                Else
                    footer = clsShared.PWBO.UserName & "&b&d"
                End If

                ' Chooses the registry hive that already holds a header: current user first, then
                ' local machine. If neither does, it uses current user and marks the entry as new,
                ' so the values are deleted afterwards instead of restored.
                If (Len(clsRegistry.GetRegValue(Microsoft.Win32.Registry.CurrentUser, "Software\Microsoft\Internet Explorer\PageSetup", "", "header", "")) > 0) Then
                    regRoot = Microsoft.Win32.Registry.CurrentUser
                    isNewEntry = False
                ElseIf (Len(clsRegistry.GetRegValue(Microsoft.Win32.Registry.LocalMachine, "Software\Microsoft\Internet Explorer\PageSetup", "", "header", "")) > 0) Then
                    regRoot = Microsoft.Win32.Registry.LocalMachine
                    isNewEntry = False
                Else
                    regRoot = Microsoft.Win32.Registry.CurrentUser
                    isNewEntry = True
                End If

                If Not isNewEntry Then
                    oldHeader = CStr(clsRegistry.GetRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "header", ""))
                    oldFooter = CStr(clsRegistry.GetRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "footer", ""))
                End If

                ' Or (not OrElse) attempts both writes. If either fails, regRoot is cleared so the
                ' restore branch is skipped entirely.
                If _
                    Not clsRegistry.SetRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "header", header) Or _
                    Not clsRegistry.SetRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "footer", footer) _
                    Then
                    regRoot = Nothing
                End If
            ElseIf Not (IsNothing(regRoot)) Then
                ' Only after Page Setup can the user have edited the header and footer. A value
                ' that differs from what was written is remembered and used in place of the
                ' defaults next time.
                If cmdID = SHDocVw.OLECMDID.OLECMDID_PAGESETUP Then
                    If (header <> clsRegistry.GetRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "header", "")) Then
                        userHeader = CStr(clsRegistry.GetRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "header", ""))
                    End If

                    If (footer <> clsRegistry.GetRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "footer", "")) Then
                        userFooter = CStr(clsRegistry.GetRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "footer", ""))
                    End If
                End If

                ' Existing entries get their original values back, while entries this method
                ' created are removed.
                If Not isNewEntry Then
                    clsRegistry.SetRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "header", oldHeader)
                    clsRegistry.SetRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "footer", oldFooter)
                Else
                    clsRegistry.DeleteRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "header")
                    clsRegistry.DeleteRegValue(regRoot, "Software\Microsoft\Internet Explorer\PageSetup", "", "footer")
                End If
            End If

            PWDebug.TraceOut(Nothing)

        Catch ex As Exception
            Call PWDebug.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The settings dialog is told whether the source is a project node. When it returns True, the
    ''' document is regenerated so the new settings take effect.
    ''' </summary>
    Private Sub btSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSettings.Click
        Try
            PWDebug.TraceIn()

            Dim dlg As New frmPrintSettings()
            If dlg.ShowDialog(Me, TypeOf Me.Source Is IQuaneVelProjectNode) Then
                Call CreatePrintDoc()
            End If
            dlg.Dispose()

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    Private Sub btPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPageSetup.Click
        Me.ExecuteWebBrowserCommand(SHDocVw.OLECMDID.OLECMDID_PAGESETUP, "Page Setup")
    End Sub

    Private Sub btPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrintPreview.Click
        Me.ExecuteWebBrowserCommand(SHDocVw.OLECMDID.OLECMDID_PRINTPREVIEW, "Print Preview")
    End Sub

    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        Me.ExecuteWebBrowserCommand(SHDocVw.OLECMDID.OLECMDID_SAVEAS, "Save As")
    End Sub

    Private Sub btPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btPrint.Click
        Me.ExecuteWebBrowserCommand(SHDocVw.OLECMDID.OLECMDID_PRINT, "Print")
    End Sub

    ''' <summary>
    ''' Every time the control is shown, the print document is rebuilt.
    ''' </summary>
    Protected Overrides Sub OnShow()
        MyBase.OnShow()

        Call CreatePrintDoc()
    End Sub

    ''' <summary>
    ''' The caption depends on the source: project nodes get the print-preview text, and other
    ''' sources get the project-printout text, each with a German fallback.
    ''' </summary>
    Protected Overrides Sub OnLanguage()
        Dim caption As String

        Try
            PWDebug.TraceIn()

            MyBase.OnLanguage()

            Call m_Language.Update()

            If TypeOf Me.Source Is IQuaneVelProjectNode Then
                caption = m_Language.GetString("PrintPreview", "Druckansicht")
            Else
                caption = m_Language.GetString("frmPrint", "Projekausdruck")
            End If

            Me.Wnd.BeginSetCaption(clsGuid.GetGuid(False), caption, Nothing, Nothing)

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub
End Class
