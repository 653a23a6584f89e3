' Builds one documentation text for the whole project by filling placeholder templates loaded
' through clsXsl. Root nodes and all their descendants are first gathered depth-first into a
' Collection. A fixed "HOST PC" entry is written first, then one filled copy of the node template
' for each visible node, each with its path, depth and icon. The joined entries go into the
' documentation template along with a localized title. The three templates live in shared fields,
' so they are loaded on first use and then reused by later calls.
Option Explicit On
Option Strict On
Imports System.IO
Imports PWID.Interfaces
Imports PWID.Constants
Imports PWID.Enums
Imports PWID.Infos
Imports PWUtil5
Imports PWUtil5.clsStringUtil
Imports PWUtil5.clsFile
Public Class clsProjectPrint
    ''' <summary>
    ''' Cached template texts; each is reloaded only while it is still empty.
    ''' </summary>
    Shared m_strPrintTemplate As String
    Shared m_strDocumentationTemplate As String
    Shared m_strDocumentationDrivertypeTemplate As String

    ''' <summary>
    ''' Adds the node first and then recurses into its children, so the collection holds a pre-order
    ''' walk. A node reached through two parents is added once for each path.
    ''' </summary>
    Private Shared Sub AddPrintNode(ByVal col As Collection, ByVal node As IQuaneVelProjectNode)
        'Add this new node to the output collection
        col.Add(node, Nothing, Nothing, Nothing)

        'Add children of this node
        For a As Integer = 0 To node.Children.Count - 1
            AddPrintNode(col, node.Children(a))
        Next
    End Sub


    Public Shared Function GetProjectPrintStream() As String

        Dim xsl As New clsXsl
        ' A Nothing string compares equal to "" in VB, so the first call loads every template.
        If m_strPrintTemplate = "" Then m_strPrintTemplate = xsl.LoadXmlFile("PWDocNode.xml", True, True)
        If m_strDocumentationTemplate = "" Then m_strDocumentationTemplate = xsl.LoadXmlFile("PWDocNodes.xml", True, True)
        If m_strDocumentationDrivertypeTemplate = "" Then m_strDocumentationDrivertypeTemplate = xsl.LoadXmlFile("PWDocNodeDTMDoc.xml", True, True)


        'IN eine collection sortieren zum drucken 
        'Add node and all its children


        Dim xml_projectCollection As New Collection
        ' Only parentless nodes start a walk; every other node enters the collection through
        ' recursion from its root.
        For Each childnode As IQuaneVelProjectNode In clsShared.PWBO.Project.Collection
            'wenn child rootnode dann einfügen  ansonsten addprintnode einfügen  nochmal
            If childnode.Parents.Count = 0 Then AddPrintNode(xml_projectCollection, childnode)
        Next

       

        Dim strPrintNodes As String = ""
        Dim strDocumentation As String
        Dim output As String = m_strPrintTemplate


        ' Synthetic top entry at depth 0, with no address, channel, dates or comment.
        output = ResolveString(output, "$(NODENAME)", AnsiToHtml("HOST PC"))
        output = ResolveString(output, "$(TAG)", AnsiToHtml("HOST PC"))
        output = ResolveString(output, "$(ADDRESS)", "")
        output = ResolveString(output, "$(CHANNEL)", "")
        output = ResolveString(output, "$(VENDOR)", AnsiToHtml("QuaneVel"))
        output = ResolveString(output, "$(FULLPATH)", AnsiToHtml("HOST PC"))
        output = ResolveString(output, "$(DEVICETYPE)", AnsiToHtml("HOST PC"))
        output = ResolveString(output, "$(GENERATED)", "")
        output = ResolveString(output, "$(LASTCHANGED)", "")
        output = ResolveString(output, "$(COMMENT)", "")
        output = ResolveString(output, "$(ICONPATH)", AnsiToHtml(clsShared.QuaneVelSystemInformation.Path + "ICONS\HostPC.ico"))
        output = ResolveString(output, "$(NODEDEPTH)", AnsiToHtml("0"))
        output = ResolveString(output, "$(DTMPRINTDATA)", "")

        strPrintNodes += output
        ' VB Collection indices start at 1.
        For b As Integer = 1 To xml_projectCollection.Count
            Dim iconPath As String = ""
            Dim childnode As IQuaneVelProjectNode = CType(xml_projectCollection.Item(b), IQuaneVelProjectNode)
            ' A hidden node produces no entry, but its children were added as separate items and
            ' are still printed.
            If childnode.Visible = True Then

                output = m_strPrintTemplate
                output = ResolveString(output, "$(NODENAME)", AnsiToHtml(childnode.Caption))
                output = ResolveString(output, "$(TAG)", AnsiToHtml(childnode.Tagname))
                output = ResolveString(output, "$(ADDRESS)", AnsiToHtml(childnode.Address))


                ' The channel column shows the caption of the first parent only.
                If Not childnode.Parents Is Nothing And childnode.Parents.Count > 0 Then
                    output = ResolveString(output, "$(CHANNEL)", AnsiToHtml(childnode.Parents(0).Caption))
                Else
                    output = ResolveString(output, "$(CHANNEL)", "")
                End If

                If Not childnode.CatalogueObject Is Nothing Then
                    output = ResolveString(output, "$(VENDOR)", AnsiToHtml(childnode.CatalogueObject.Vendor))
                Else
                    output = ResolveString(output, "$(VENDOR)", "")
                End If

                'get Fullpath
                '***********************************************************************************************************************************************
                Dim pc As IQuaneVelProjectNode = childnode
                Dim fullPath As String = ""
                Dim depth As Integer = 0

                While Not pc Is Nothing
                    If pc.Visible = True Then
                        depth += 1
                        If fullPath <> "" Then
                            fullPath = "/" + fullPath
                        End If
                        fullPath = pc.Caption + fullPath
                    End If
                    If pc.Parents.Count > 0 Then
                        pc = pc.Parents(0)
                    Else
                        pc = Nothing
                    End If
                End While
                
                fullPath = "HOST PC" + "/" + fullPath
                  
                output = ResolveString(output, "$(FULLPATH)", AnsiToHtml(fullPath))
                If Not childnode.CatalogueObject Is Nothing Then
                    output = ResolveString(output, "$(DEVICETYPE)", AnsiToHtml(childnode.CatalogueObject.Name))
                Else
                    output = ResolveString(output, "$(DEVICETYPE)", "")
                End If
                output = ResolveString(output, "$(GENERATED)", AnsiToHtml(childnode.CreationDate.ToString))
                output = ResolveString(output, "$(LASTCHANGED)", AnsiToHtml(childnode.ChangeDate.ToString))
                output = ResolveString(output, "$(COMMENT)", AnsiToHtml(childnode.Comment))
                Try
                    ' The file name uses the collection index, so each entry gets its own temp
                    ' file within one call. FileMode.Create overwrites files left by earlier
                    ' calls. If the node has no catalogue object or icon, the exception is caught
                    ' and the icon path is left blank.
                    Dim destination As String = Path.GetTempPath & "QuaneVelSTYLE_Icon" & b & ".ico"
                    Using fs As New FileStream(destination, FileMode.Create)
                        childnode.CatalogueObject.Icon.Save(fs)
                    End Using

                    iconPath = NextString(destination, "file://")

                    ' Falls back to the plain destination path when NextString yields nothing.
                    ' Slashes are then turned into backslashes.
                    If iconPath = "" Then iconPath = destination

                    iconPath = iconPath.Replace("/", "\")
                    output = ResolveString(output, "$(ICONPATH)", AnsiToHtml(iconPath))
                Catch ex As Exception
                    output = ResolveString(output, "$(ICONPATH)", "")
                End Try

                'END Fullpath
                '************************************************************************************************************************************************

                output = ResolveString(output, "$(NODEDEPTH)", AnsiToHtml(CStr(depth)))


                ' When this text is non-empty, it is wrapped in the driver-type template and
                ' placed after a line break. Otherwise the placeholder is cleared so it does not
                ' show in the output.
                Dim dtmobject As String = ""
                If dtmobject <> "" Then

                    dtmobject = ResolveString(m_strDocumentationDrivertypeTemplate, "$(DTMDOCUMENTATION)", dtmobject)
                    output = ResolveString(output, "$(DTMPRINTDATA)", vbNewLine + dtmobject)

                Else
                    output = ResolveString(output, "$(DTMPRINTDATA)", "")
                End If

                strPrintNodes += output
            End If
        Next

        Dim strProject As String
        ' A named project becomes a quoted name with a trailing space, ready for the title's %s
        ' slot. An unnamed project leaves that slot empty.
        If clsShared.PWBO.Project.Name = "" Then
            strProject = ""
        Else
            strProject = "'" & AnsiToHtml(StripPath(clsShared.PWBO.Project.Name)) & "' "
        End If


        strDocumentation = ResolveString(m_strDocumentationTemplate, "$(DTMDOCNODES)", strPrintNodes)
        ' The title comes from the "Print" language section, with the German default text used
        ' when no entry is found.
        strDocumentation = ResolveString(strDocumentation, "$(QuaneVelDocumentation)", FillString(clsShared.MainLanguage.GetString("Print", "QuaneVelDocumentation", "QuaneVel Projekt %sÜbersicht"), strProject))

        Return strDocumentation

    End Function

End Class
