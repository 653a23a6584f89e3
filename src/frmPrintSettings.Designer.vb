Partial Class frmPrintSettings
    Inherits PWUtil5.frmBaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
            m_Language = Nothing
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkGridLines As System.Windows.Forms.CheckBox
    Public WithEvents chkGraphics As System.Windows.Forms.CheckBox
    Public WithEvents chkParGroupTitle As System.Windows.Forms.CheckBox
    Public WithEvents chkDeviceDescr As System.Windows.Forms.CheckBox
    Public WithEvents chkAttrNames As System.Windows.Forms.CheckBox
    Friend WithEvents lblParsView As System.Windows.Forms.Label
    Friend WithEvents rdParsViewTable As System.Windows.Forms.RadioButton
    Friend WithEvents rdParsViewAttrList As System.Windows.Forms.RadioButton
    Public WithEvents btOK As System.Windows.Forms.Button
    Public WithEvents btCancel As System.Windows.Forms.Button
    Public WithEvents frameCommon As System.Windows.Forms.GroupBox
    Public WithEvents frameParAtrr As System.Windows.Forms.GroupBox
    Public WithEvents chkUnitList As System.Windows.Forms.CheckBox
    Public WithEvents chkDescription As System.Windows.Forms.CheckBox
    Public WithEvents chkRanges As System.Windows.Forms.CheckBox
    Public WithEvents chkUnit As System.Windows.Forms.CheckBox
    Public WithEvents chkState As System.Windows.Forms.CheckBox
    Public WithEvents frameDevAttr As System.Windows.Forms.GroupBox
    Public WithEvents chkChannel As System.Windows.Forms.CheckBox
    Public WithEvents chkComment As System.Windows.Forms.CheckBox
    Public WithEvents chkLastChanged As System.Windows.Forms.CheckBox
    Public WithEvents chkGenerated As System.Windows.Forms.CheckBox
    Friend WithEvents txtDepthIndent As System.Windows.Forms.TextBox
    Friend WithEvents lblDepthIndent As System.Windows.Forms.Label
    Public WithEvents chkDeviceTag As System.Windows.Forms.CheckBox
    Public WithEvents chkAddress As System.Windows.Forms.CheckBox
    Public WithEvents chkDeviceType As System.Windows.Forms.CheckBox
    Public WithEvents chkDevice As System.Windows.Forms.CheckBox
    Friend WithEvents panelButtons As System.Windows.Forms.Panel
    Public WithEvents chkManufacturer As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.frameCommon = New System.Windows.Forms.GroupBox()
        Me.txtDepthIndent = New System.Windows.Forms.TextBox()
        Me.lblParsView = New System.Windows.Forms.Label()
        Me.rdParsViewAttrList = New System.Windows.Forms.RadioButton()
        Me.rdParsViewTable = New System.Windows.Forms.RadioButton()
        Me.chkAttrNames = New System.Windows.Forms.CheckBox()
        Me.chkGridLines = New System.Windows.Forms.CheckBox()
        Me.chkGraphics = New System.Windows.Forms.CheckBox()
        Me.chkDeviceDescr = New System.Windows.Forms.CheckBox()
        Me.lblDepthIndent = New System.Windows.Forms.Label()
        Me.chkParGroupTitle = New System.Windows.Forms.CheckBox()
        Me.frameParAtrr = New System.Windows.Forms.GroupBox()
        Me.chkUnitList = New System.Windows.Forms.CheckBox()
        Me.chkDescription = New System.Windows.Forms.CheckBox()
        Me.chkRanges = New System.Windows.Forms.CheckBox()
        Me.chkState = New System.Windows.Forms.CheckBox()
        Me.chkUnit = New System.Windows.Forms.CheckBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.frameDevAttr = New System.Windows.Forms.GroupBox()
        Me.chkManufacturer = New System.Windows.Forms.CheckBox()
        Me.chkDevice = New System.Windows.Forms.CheckBox()
        Me.chkDeviceType = New System.Windows.Forms.CheckBox()
        Me.chkAddress = New System.Windows.Forms.CheckBox()
        Me.chkComment = New System.Windows.Forms.CheckBox()
        Me.chkLastChanged = New System.Windows.Forms.CheckBox()
        Me.chkGenerated = New System.Windows.Forms.CheckBox()
        Me.chkChannel = New System.Windows.Forms.CheckBox()
        Me.chkDeviceTag = New System.Windows.Forms.CheckBox()
        Me.panelButtons = New System.Windows.Forms.Panel()
        Me.frameCommon.SuspendLayout()
        Me.frameParAtrr.SuspendLayout()
        Me.frameDevAttr.SuspendLayout()
        Me.panelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'frameCommon
        '
        Me.frameCommon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameCommon.BackColor = System.Drawing.SystemColors.Control
        Me.frameCommon.Controls.Add(Me.txtDepthIndent)
        Me.frameCommon.Controls.Add(Me.lblParsView)
        Me.frameCommon.Controls.Add(Me.rdParsViewAttrList)
        Me.frameCommon.Controls.Add(Me.rdParsViewTable)
        Me.frameCommon.Controls.Add(Me.chkAttrNames)
        Me.frameCommon.Controls.Add(Me.chkGridLines)
        Me.frameCommon.Controls.Add(Me.chkGraphics)
        Me.frameCommon.Controls.Add(Me.chkDeviceDescr)
        Me.frameCommon.Controls.Add(Me.lblDepthIndent)
        Me.frameCommon.Controls.Add(Me.chkParGroupTitle)
        Me.frameCommon.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frameCommon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameCommon.Location = New System.Drawing.Point(8, 4)
        Me.frameCommon.Name = "frameCommon"
        Me.frameCommon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameCommon.Size = New System.Drawing.Size(232, 239)
        Me.frameCommon.TabIndex = 10
        Me.frameCommon.TabStop = False
        Me.frameCommon.Text = "Allgemein"
        '
        'txtDepthIndent
        '
        Me.txtDepthIndent.Location = New System.Drawing.Point(8, 144)
        Me.txtDepthIndent.Name = "txtDepthIndent"
        Me.txtDepthIndent.Size = New System.Drawing.Size(40, 20)
        Me.txtDepthIndent.TabIndex = 11
        '
        'lblParsView
        '
        Me.lblParsView.Location = New System.Drawing.Point(8, 16)
        Me.lblParsView.Name = "lblParsView"
        Me.lblParsView.Size = New System.Drawing.Size(210, 16)
        Me.lblParsView.TabIndex = 10
        Me.lblParsView.Text = "Parameter-Ansicht:"
        '
        'rdParsViewAttrList
        '
        Me.rdParsViewAttrList.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdParsViewAttrList.Location = New System.Drawing.Point(40, 54)
        Me.rdParsViewAttrList.Name = "rdParsViewAttrList"
        Me.rdParsViewAttrList.Size = New System.Drawing.Size(176, 16)
        Me.rdParsViewAttrList.TabIndex = 1
        Me.rdParsViewAttrList.Text = "Attribut-Liste"
        '
        'rdParsViewTable
        '
        Me.rdParsViewTable.Checked = True
        Me.rdParsViewTable.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdParsViewTable.Location = New System.Drawing.Point(40, 34)
        Me.rdParsViewTable.Name = "rdParsViewTable"
        Me.rdParsViewTable.Size = New System.Drawing.Size(176, 16)
        Me.rdParsViewTable.TabIndex = 0
        Me.rdParsViewTable.TabStop = True
        Me.rdParsViewTable.Text = "Tabelle"
        '
        'chkAttrNames
        '
        Me.chkAttrNames.BackColor = System.Drawing.SystemColors.Control
        Me.chkAttrNames.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAttrNames.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAttrNames.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAttrNames.Location = New System.Drawing.Point(8, 168)
        Me.chkAttrNames.Name = "chkAttrNames"
        Me.chkAttrNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAttrNames.Size = New System.Drawing.Size(210, 25)
        Me.chkAttrNames.TabIndex = 6
        Me.chkAttrNames.Text = "Attribut-Namen"
        Me.chkAttrNames.UseVisualStyleBackColor = False
        '
        'chkGridLines
        '
        Me.chkGridLines.BackColor = System.Drawing.SystemColors.Control
        Me.chkGridLines.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGridLines.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkGridLines.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGridLines.Location = New System.Drawing.Point(8, 72)
        Me.chkGridLines.Name = "chkGridLines"
        Me.chkGridLines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGridLines.Size = New System.Drawing.Size(210, 25)
        Me.chkGridLines.TabIndex = 2
        Me.chkGridLines.Text = "Gitternetzlinien"
        Me.chkGridLines.UseVisualStyleBackColor = False
        '
        'chkGraphics
        '
        Me.chkGraphics.BackColor = System.Drawing.SystemColors.Control
        Me.chkGraphics.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGraphics.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkGraphics.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGraphics.Location = New System.Drawing.Point(8, 120)
        Me.chkGraphics.Name = "chkGraphics"
        Me.chkGraphics.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGraphics.Size = New System.Drawing.Size(210, 21)
        Me.chkGraphics.TabIndex = 4
        Me.chkGraphics.Text = "Bilder"
        Me.chkGraphics.UseVisualStyleBackColor = False
        '
        'chkDeviceDescr
        '
        Me.chkDeviceDescr.BackColor = System.Drawing.SystemColors.Control
        Me.chkDeviceDescr.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDeviceDescr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDeviceDescr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDeviceDescr.Location = New System.Drawing.Point(8, 96)
        Me.chkDeviceDescr.Name = "chkDeviceDescr"
        Me.chkDeviceDescr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDeviceDescr.Size = New System.Drawing.Size(210, 25)
        Me.chkDeviceDescr.TabIndex = 3
        Me.chkDeviceDescr.Text = "Gerätebeschreibung"
        Me.chkDeviceDescr.UseVisualStyleBackColor = False
        '
        'lblDepthIndent
        '
        Me.lblDepthIndent.Location = New System.Drawing.Point(56, 148)
        Me.lblDepthIndent.Name = "lblDepthIndent"
        Me.lblDepthIndent.Size = New System.Drawing.Size(168, 16)
        Me.lblDepthIndent.TabIndex = 12
        Me.lblDepthIndent.Text = "Verschachtelungs-Abstand"
        '
        'chkParGroupTitle
        '
        Me.chkParGroupTitle.BackColor = System.Drawing.SystemColors.Control
        Me.chkParGroupTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkParGroupTitle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkParGroupTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkParGroupTitle.Location = New System.Drawing.Point(8, 144)
        Me.chkParGroupTitle.Name = "chkParGroupTitle"
        Me.chkParGroupTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkParGroupTitle.Size = New System.Drawing.Size(210, 25)
        Me.chkParGroupTitle.TabIndex = 5
        Me.chkParGroupTitle.Text = "Überschrift der Parametergruppen"
        Me.chkParGroupTitle.UseVisualStyleBackColor = False
        '
        'frameParAtrr
        '
        Me.frameParAtrr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameParAtrr.BackColor = System.Drawing.SystemColors.Control
        Me.frameParAtrr.Controls.Add(Me.chkUnitList)
        Me.frameParAtrr.Controls.Add(Me.chkDescription)
        Me.frameParAtrr.Controls.Add(Me.chkRanges)
        Me.frameParAtrr.Controls.Add(Me.chkState)
        Me.frameParAtrr.Controls.Add(Me.chkUnit)
        Me.frameParAtrr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frameParAtrr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameParAtrr.Location = New System.Drawing.Point(248, 4)
        Me.frameParAtrr.Name = "frameParAtrr"
        Me.frameParAtrr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameParAtrr.Size = New System.Drawing.Size(232, 239)
        Me.frameParAtrr.TabIndex = 9
        Me.frameParAtrr.TabStop = False
        Me.frameParAtrr.Tag = ""
        Me.frameParAtrr.Text = "Parameter-Attribute"
        '
        'chkUnitList
        '
        Me.chkUnitList.BackColor = System.Drawing.SystemColors.Control
        Me.chkUnitList.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUnitList.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkUnitList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUnitList.Location = New System.Drawing.Point(8, 112)
        Me.chkUnitList.Name = "chkUnitList"
        Me.chkUnitList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUnitList.Size = New System.Drawing.Size(210, 25)
        Me.chkUnitList.TabIndex = 11
        Me.chkUnitList.Text = "Einheit-Liste"
        Me.chkUnitList.UseVisualStyleBackColor = False
        '
        'chkDescription
        '
        Me.chkDescription.BackColor = System.Drawing.SystemColors.Control
        Me.chkDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDescription.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDescription.Location = New System.Drawing.Point(8, 88)
        Me.chkDescription.Name = "chkDescription"
        Me.chkDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDescription.Size = New System.Drawing.Size(210, 25)
        Me.chkDescription.TabIndex = 10
        Me.chkDescription.Text = "Beschreibung"
        Me.chkDescription.UseVisualStyleBackColor = False
        '
        'chkRanges
        '
        Me.chkRanges.BackColor = System.Drawing.SystemColors.Control
        Me.chkRanges.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRanges.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRanges.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRanges.Location = New System.Drawing.Point(8, 64)
        Me.chkRanges.Name = "chkRanges"
        Me.chkRanges.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRanges.Size = New System.Drawing.Size(210, 25)
        Me.chkRanges.TabIndex = 9
        Me.chkRanges.Text = "Ober- und Unter-Grenzen"
        Me.chkRanges.UseVisualStyleBackColor = False
        '
        'chkState
        '
        Me.chkState.BackColor = System.Drawing.SystemColors.Control
        Me.chkState.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkState.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkState.Location = New System.Drawing.Point(8, 40)
        Me.chkState.Name = "chkState"
        Me.chkState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkState.Size = New System.Drawing.Size(210, 25)
        Me.chkState.TabIndex = 8
        Me.chkState.Text = "Status"
        Me.chkState.UseVisualStyleBackColor = False
        '
        'chkUnit
        '
        Me.chkUnit.BackColor = System.Drawing.SystemColors.Control
        Me.chkUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUnit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkUnit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUnit.Location = New System.Drawing.Point(8, 16)
        Me.chkUnit.Name = "chkUnit"
        Me.chkUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUnit.Size = New System.Drawing.Size(210, 25)
        Me.chkUnit.TabIndex = 7
        Me.chkUnit.Text = "Einheit"
        Me.chkUnit.UseVisualStyleBackColor = False
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.BackColor = System.Drawing.SystemColors.Control
        Me.btOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btOK.Location = New System.Drawing.Point(302, 8)
        Me.btOK.Name = "btOK"
        Me.btOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btOK.Size = New System.Drawing.Size(80, 22)
        Me.btOK.TabIndex = 12
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = False
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btCancel.Location = New System.Drawing.Point(394, 8)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btCancel.Size = New System.Drawing.Size(80, 22)
        Me.btCancel.TabIndex = 13
        Me.btCancel.Text = "Abbruch"
        Me.btCancel.UseVisualStyleBackColor = False
        '
        'frameDevAttr
        '
        Me.frameDevAttr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameDevAttr.BackColor = System.Drawing.SystemColors.Control
        Me.frameDevAttr.Controls.Add(Me.chkManufacturer)
        Me.frameDevAttr.Controls.Add(Me.chkDevice)
        Me.frameDevAttr.Controls.Add(Me.chkDeviceType)
        Me.frameDevAttr.Controls.Add(Me.chkAddress)
        Me.frameDevAttr.Controls.Add(Me.chkComment)
        Me.frameDevAttr.Controls.Add(Me.chkLastChanged)
        Me.frameDevAttr.Controls.Add(Me.chkGenerated)
        Me.frameDevAttr.Controls.Add(Me.chkChannel)
        Me.frameDevAttr.Controls.Add(Me.chkDeviceTag)
        Me.frameDevAttr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frameDevAttr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameDevAttr.Location = New System.Drawing.Point(248, 4)
        Me.frameDevAttr.Name = "frameDevAttr"
        Me.frameDevAttr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameDevAttr.Size = New System.Drawing.Size(232, 239)
        Me.frameDevAttr.TabIndex = 14
        Me.frameDevAttr.TabStop = False
        Me.frameDevAttr.Tag = ""
        Me.frameDevAttr.Text = "Geräte-Attribute"
        '
        'chkManufacturer
        '
        Me.chkManufacturer.BackColor = System.Drawing.SystemColors.Control
        Me.chkManufacturer.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkManufacturer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkManufacturer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkManufacturer.Location = New System.Drawing.Point(8, 136)
        Me.chkManufacturer.Name = "chkManufacturer"
        Me.chkManufacturer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkManufacturer.Size = New System.Drawing.Size(210, 25)
        Me.chkManufacturer.TabIndex = 17
        Me.chkManufacturer.Text = "Hersteller"
        Me.chkManufacturer.UseVisualStyleBackColor = False
        '
        'chkDevice
        '
        Me.chkDevice.BackColor = System.Drawing.SystemColors.Control
        Me.chkDevice.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDevice.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDevice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDevice.Location = New System.Drawing.Point(8, 112)
        Me.chkDevice.Name = "chkDevice"
        Me.chkDevice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDevice.Size = New System.Drawing.Size(210, 25)
        Me.chkDevice.TabIndex = 16
        Me.chkDevice.Text = "Gerät"
        Me.chkDevice.UseVisualStyleBackColor = False
        '
        'chkDeviceType
        '
        Me.chkDeviceType.BackColor = System.Drawing.SystemColors.Control
        Me.chkDeviceType.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDeviceType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDeviceType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDeviceType.Location = New System.Drawing.Point(8, 88)
        Me.chkDeviceType.Name = "chkDeviceType"
        Me.chkDeviceType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDeviceType.Size = New System.Drawing.Size(210, 25)
        Me.chkDeviceType.TabIndex = 15
        Me.chkDeviceType.Text = "Geräte Typ (DTM)"
        Me.chkDeviceType.UseVisualStyleBackColor = False
        '
        'chkAddress
        '
        Me.chkAddress.BackColor = System.Drawing.SystemColors.Control
        Me.chkAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddress.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddress.Location = New System.Drawing.Point(8, 40)
        Me.chkAddress.Name = "chkAddress"
        Me.chkAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddress.Size = New System.Drawing.Size(210, 25)
        Me.chkAddress.TabIndex = 14
        Me.chkAddress.Text = "Adresse"
        Me.chkAddress.UseVisualStyleBackColor = False
        '
        'chkComment
        '
        Me.chkComment.BackColor = System.Drawing.SystemColors.Control
        Me.chkComment.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkComment.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkComment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkComment.Location = New System.Drawing.Point(8, 208)
        Me.chkComment.Name = "chkComment"
        Me.chkComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkComment.Size = New System.Drawing.Size(210, 25)
        Me.chkComment.TabIndex = 11
        Me.chkComment.Text = "Kommentar"
        Me.chkComment.UseVisualStyleBackColor = False
        '
        'chkLastChanged
        '
        Me.chkLastChanged.BackColor = System.Drawing.SystemColors.Control
        Me.chkLastChanged.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLastChanged.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLastChanged.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLastChanged.Location = New System.Drawing.Point(8, 184)
        Me.chkLastChanged.Name = "chkLastChanged"
        Me.chkLastChanged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLastChanged.Size = New System.Drawing.Size(210, 25)
        Me.chkLastChanged.TabIndex = 10
        Me.chkLastChanged.Text = "Letzte Änderung"
        Me.chkLastChanged.UseVisualStyleBackColor = False
        '
        'chkGenerated
        '
        Me.chkGenerated.BackColor = System.Drawing.SystemColors.Control
        Me.chkGenerated.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGenerated.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkGenerated.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGenerated.Location = New System.Drawing.Point(8, 160)
        Me.chkGenerated.Name = "chkGenerated"
        Me.chkGenerated.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGenerated.Size = New System.Drawing.Size(210, 25)
        Me.chkGenerated.TabIndex = 9
        Me.chkGenerated.Text = "Erfasst"
        Me.chkGenerated.UseVisualStyleBackColor = False
        '
        'chkChannel
        '
        Me.chkChannel.BackColor = System.Drawing.SystemColors.Control
        Me.chkChannel.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkChannel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkChannel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkChannel.Location = New System.Drawing.Point(8, 64)
        Me.chkChannel.Name = "chkChannel"
        Me.chkChannel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkChannel.Size = New System.Drawing.Size(210, 25)
        Me.chkChannel.TabIndex = 7
        Me.chkChannel.Text = "Kanal"
        Me.chkChannel.UseVisualStyleBackColor = False
        '
        'chkDeviceTag
        '
        Me.chkDeviceTag.BackColor = System.Drawing.SystemColors.Control
        Me.chkDeviceTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDeviceTag.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDeviceTag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDeviceTag.Location = New System.Drawing.Point(8, 16)
        Me.chkDeviceTag.Name = "chkDeviceTag"
        Me.chkDeviceTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDeviceTag.Size = New System.Drawing.Size(210, 25)
        Me.chkDeviceTag.TabIndex = 13
        Me.chkDeviceTag.Text = "Geräte Tag"
        Me.chkDeviceTag.UseVisualStyleBackColor = False
        '
        'panelButtons
        '
        Me.panelButtons.Controls.Add(Me.btCancel)
        Me.panelButtons.Controls.Add(Me.btOK)
        Me.panelButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelButtons.Location = New System.Drawing.Point(0, 246)
        Me.panelButtons.Name = "panelButtons"
        Me.panelButtons.Size = New System.Drawing.Size(486, 37)
        Me.panelButtons.TabIndex = 15
        '
        'frmPrintSettings
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(486, 283)
        Me.Controls.Add(Me.panelButtons)
        Me.Controls.Add(Me.frameParAtrr)
        Me.Controls.Add(Me.frameDevAttr)
        Me.Controls.Add(Me.frameCommon)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(280, 143)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrintSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Druck-Einstellungen"
        Me.frameCommon.ResumeLayout(False)
        Me.frameCommon.PerformLayout()
        Me.frameParAtrr.ResumeLayout(False)
        Me.frameDevAttr.ResumeLayout(False)
        Me.panelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
