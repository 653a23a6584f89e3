' A modal dialog that reads print options from the "Settings\Print" registry key under the
' local-machine path, shows them in checkboxes, radio buttons and an indent text box, and writes
' them back when OK is pressed. Callers use the Boolean ShowDialog overload. It marks the dialog
' as cancelled, chooses one of two layouts from fdtstyle, and shows the form, during which OnLoad
' fills the controls. It returns True only if btOk_Click saved every value and cleared the flag.
' Cancel just closes, so the registry is left untouched.
Imports PWUtil5

Friend Class frmPrintSettings
    Inherits PWUtil5.frmBaseForm

    ''' <summary>
    ''' Stays True unless the OK handler finishes every registry write without an exception;
    ''' ShowDialog returns its negation.
    ''' </summary>
    Private m_Cancel As Boolean
    ''' <summary>
    ''' True when ShowDialog is called with fdtstyle False; it selects the device-attribute frame
    ''' instead of the parameter-attribute frame.
    ''' </summary>
    Private m_bProjPrint As Boolean

    ''' <summary>
    ''' Built in OnLoad from the main language and this form, and held in a field so the helper
    ''' stays referenced as long as the form.
    ''' </summary>
    Private m_Language As clsControlLanguageHelper

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set after InitializeComponent so it replaces whatever font the designer assigned.
        Font = New Font(SystemInformation.MenuFont, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Returns True for OK and False for Cancel, for closing the window, or when an exception was
    ''' caught and shown, because result then keeps its default False.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal parent As System.Windows.Forms.IWin32Window, _
                                         ByVal fdtstyle As Boolean) As Boolean
        Dim result As Boolean

        Try
            PWDebug.TraceIn()

            ' Reset before every showing so that any close other than a successful OK reports a
            ' cancel.
            m_Cancel = True

            m_bProjPrint = Not fdtstyle

            frameDevAttr.Visible = m_bProjPrint
            frameParAtrr.Visible = Not m_bProjPrint

            If m_bProjPrint Then
                chkDeviceDescr.Visible = False
                chkParGroupTitle.Visible = False

                ' chkAttrNames takes chkGraphics's old position before chkGraphics moves up into
                ' the hidden chkDeviceDescr slot, which closes the gap; swapping the two lines
                ' would put both boxes at the same Top.
                chkAttrNames.Top = chkGraphics.Top
                chkGraphics.Top = chkDeviceDescr.Top
            Else
                ' The depth indent box and its label are hidden in the fdt-style layout, but
                ' btOk_Click still saves the value they hold.
                txtDepthIndent.Visible = False
                lblDepthIndent.Visible = False
            End If

            ' Blocks until the form closes, and OnLoad runs inside this call, after the visibility
            ' and layout changes above.
            MyBase.ShowDialog(parent)

            result = Not m_Cancel

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try

        Return result
    End Function

    Private Sub btCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btCancel.Click
        Close()
    End Sub

    Private Sub btOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btOK.Click

        Dim strRegistryFrontEnd As String

        Try
            PWDebug.TraceIn()

            strRegistryFrontEnd = clsShared.QuaneVelSystemInformation.LocalMachineRegistryPath

            ' The view is stored as the text "table" or "attrlist", the two values OnLoad compares
            ' against.
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintParsView", CStr(IIf(rdParsViewTable.Checked, "table", "attrlist")))

            ' Str writes non-negative numbers with a leading space, for example " 1", which Val in
            ' OnLoad reads back as 1; hidden checkboxes are saved too.
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintGridLines", Str(clsCheckbox.GetCheckbox(chkGridLines, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDeviceDescr", Str(clsCheckbox.GetCheckbox(chkDeviceDescr, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintGraphics", Str(clsCheckbox.GetCheckbox(chkGraphics, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintParGroupTitle", Str(clsCheckbox.GetCheckbox(chkParGroupTitle, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintAttrNames", Str(clsCheckbox.GetCheckbox(chkAttrNames, 1, 0)))

            ' The indent is written only when it is numeric and at most 100; otherwise the earlier
            ' stored value stays, and OK still succeeds. CInt rounds, so "12.6" is stored as "13",
            ' while "150" or "abc" writes nothing.
            If IsNumeric(txtDepthIndent.Text) Then
                If CInt(txtDepthIndent.Text) <= 100 Then
                    clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDepthIndent", CStr(CInt(txtDepthIndent.Text)))
                End If
            End If

            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintUnit", Str(clsCheckbox.GetCheckbox(chkUnit, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintStatus", Str(clsCheckbox.GetCheckbox(chkState, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintRanges", Str(clsCheckbox.GetCheckbox(chkRanges, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDescription", Str(clsCheckbox.GetCheckbox(chkDescription, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintUnitList", Str(clsCheckbox.GetCheckbox(chkUnitList, 1, 0)))

            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDeviceTag", Str(clsCheckbox.GetCheckbox(chkDeviceTag, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintAddress", Str(clsCheckbox.GetCheckbox(chkAddress, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintChannel", Str(clsCheckbox.GetCheckbox(chkChannel, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDeviceType", Str(clsCheckbox.GetCheckbox(chkDeviceType, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDevice", Str(clsCheckbox.GetCheckbox(chkDevice, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintManufacturer", Str(clsCheckbox.GetCheckbox(chkManufacturer, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintGenerated", Str(clsCheckbox.GetCheckbox(chkGenerated, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintLastChanged", Str(clsCheckbox.GetCheckbox(chkLastChanged, 1, 0)))
            clsRegistry.SaveSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintComment", Str(clsCheckbox.GetCheckbox(chkComment, 1, 0)))

            ' Cleared only after all writes succeed; an exception part-way leaves some keys
            ' updated, the flag True and the form open.
            m_Cancel = False

            ' Closing ends the modal loop in MyBase.ShowDialog, which then reads m_Cancel.
            Close()

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim strRegistryFrontEnd As String

        Try
            PWDebug.TraceIn()

            strRegistryFrontEnd = clsShared.QuaneVelSystemInformation.LocalMachineRegistryPath

            m_Language = New clsControlLanguageHelper(clsShared.MainLanguage, Me, Nothing)

            ' Both radio buttons come from the same key with default "table", so a stored value
            ' that is neither text leaves both unchecked.
            rdParsViewTable.Checked = clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintParsView", "table") = "table"
            rdParsViewAttrList.Checked = clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintParsView", "table") = "attrlist"

            ' Val parses the leading number of the stored text, so " 1" gives 1 and non-numeric
            ' text gives 0; the default "1" makes these boxes checked until a value is saved.
            clsCheckbox.SetCheckbox(chkGridLines, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintGridLines", "1"))))
            clsCheckbox.SetCheckbox(chkDeviceDescr, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDeviceDescr", "1"))))
            clsCheckbox.SetCheckbox(chkGraphics, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintGraphics", "1"))))
            clsCheckbox.SetCheckbox(chkParGroupTitle, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintParGroupTitle", "1"))))
            clsCheckbox.SetCheckbox(chkAttrNames, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintAttrNames", "1"))))
            ' Loaded as raw text with default "20"; it is checked for being numeric and at most
            ' 100 only on save.
            txtDepthIndent.Text = clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDepthIndent", "20")
            clsCheckbox.SetCheckbox(chkUnit, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintUnit", "1"))))
            clsCheckbox.SetCheckbox(chkState, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintStatus", "1"))))
            clsCheckbox.SetCheckbox(chkRanges, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintRanges", "1"))))
            clsCheckbox.SetCheckbox(chkDescription, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDescription", "1"))))
            clsCheckbox.SetCheckbox(chkUnitList, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintUnitList", "1"))))

            clsCheckbox.SetCheckbox(chkDeviceTag, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDeviceTag", "1"))))
            clsCheckbox.SetCheckbox(chkAddress, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintAddress", "1"))))
            clsCheckbox.SetCheckbox(chkChannel, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintChannel", "1"))))
            clsCheckbox.SetCheckbox(chkDeviceType, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDeviceType", "1"))))
            ' Unlike most boxes, this one defaults to "0", as do Generated, LastChanged and
            ' Comment, so they start unchecked.
            clsCheckbox.SetCheckbox(chkDevice, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintDevice", "0"))))
            clsCheckbox.SetCheckbox(chkManufacturer, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintManufacturer", "1"))))
            clsCheckbox.SetCheckbox(chkGenerated, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintGenerated", "0"))))
            clsCheckbox.SetCheckbox(chkLastChanged, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintLastChanged", "0"))))
            clsCheckbox.SetCheckbox(chkComment, CShort(Val(clsRegistry.GetSettingExt(strRegistryFrontEnd, "Settings\Print", "PrintComment", "0"))))
            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try

        ' Called after the Try block so the base Load handling runs even when loading the settings
        ' failed.
        MyBase.OnLoad(e)
    End Sub

End Class
