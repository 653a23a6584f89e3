' Stand-in for the form and control bases and the button bar of PWUtil5, the QuaneVel frame's utility library.
Imports PWID.Enumerations
Imports PWID.Interfaces

Namespace PWUtil5

    Public Class frmBaseForm
        Inherits Form
    End Class

    ' The base of a frame module's window: it keeps what the frame created it with.
    Public Class ctrlPWBase
        Inherits UserControl

        Public Sub New()
        End Sub

        Public Sub New(ByVal desc As IQuaneVelDescriptor, ByVal uityp As QuaneVelEnumUserinterfaceType, ByVal typinfo As String)
            Source = desc
            UiTypInfo = typinfo
        End Sub

        Public ReadOnly Property Source As IQuaneVelDescriptor
        Public ReadOnly Property UiTypInfo As String
        ' The frame window that holds this control; the frame sets it.
        Public Property Wnd As IQuaneVelWindow

        Protected Overridable Sub OnShow()
        End Sub

        Protected Overridable Sub OnLanguage()
        End Sub

        ' When the control is first loaded: its texts first, then its content.
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            OnLanguage()
            OnShow()
        End Sub

    End Class

End Namespace

Namespace PWUtil5.ButtonLibrary

    Public Class ButtonBar
        Inherits Panel

        Public Property UseMaxLeftOffset As Boolean

        Public Sub SetMinWidth(ByVal ctl As Control, ByVal width As Integer)
            If ctl.Width < width Then ctl.Width = width
        End Sub

        Public Sub SetMaxWidth(ByVal ctl As Control, ByVal width As Integer)
            If ctl.Width > width Then ctl.Width = width
        End Sub

    End Class

    Public Class CommandButton
        Inherits Button
    End Class

End Namespace
