' Shared static slots for system information, the main language library and the kernel, each
' Nothing until assigned.
Imports PWID.Interfaces

Public Class clsShared

    Public Shared QuaneVelSystemInformation As IQuaneVelSystemInformation = Nothing	' SystemInterface
    Public Shared MainLanguage As PWUtil5.clsLanguage = Nothing						' Haupt Sprach-Library
    Public Shared PWBO As IQuaneVelKernel = Nothing										' QuaneVel Business Objekt

End Class
