' Stand-in for PWUtil5, the QuaneVel frame's utility library: the members that the print module calls,
' each doing its real work.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports Microsoft.Win32

Namespace PWUtil5

    Public Class clsStringUtil

        Public Shared Function ResolveString(ByVal text As String, ByVal placeholder As String, ByVal value As String) As String
            Return text.Replace(placeholder, value)
        End Function

        ' Escapes the XML specials and writes every character above 127 as a numeric reference.
        Public Shared Function AnsiToHtml(ByVal text As String) As String
            Dim sb As New StringBuilder()
            For Each c As Char In If(text, "")
                Select Case c
                    Case "&"c : sb.Append("&amp;")
                    Case "<"c : sb.Append("&lt;")
                    Case ">"c : sb.Append("&gt;")
                    Case """"c : sb.Append("&quot;")
                    Case Else
                        If AscW(c) > 127 Then sb.Append("&#" & AscW(c) & ";") Else sb.Append(c)
                End Select
            Next
            Return sb.ToString()
        End Function

        ' Returns the part before the separator and leaves the rest in text.
        Public Shared Function NextString(ByRef text As String, ByVal separator As String) As String
            Dim pos As Integer = text.IndexOf(separator, StringComparison.Ordinal)
            Dim result As String = text
            If pos < 0 Then
                text = ""
            Else
                result = text.Substring(0, pos)
                text = text.Substring(pos + separator.Length)
            End If
            Return result
        End Function

        ' Puts the "|"-separated values into the %s places of the template in turn.
        Public Shared Function FillString(ByVal template As String, ByVal values As String) As String
            Dim pos As Integer = 0
            For Each value As String In values.Split("|"c)
                pos = template.IndexOf("%s", pos, StringComparison.Ordinal)
                If pos < 0 Then Exit For
                template = template.Substring(0, pos) & value & template.Substring(pos + 2)
                pos += value.Length
            Next
            Return template
        End Function

        Public Shared Function StripPath(ByVal path As String) As String
            Return path.Substring(path.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
        End Function

    End Class

    Public Class clsFile

        Public Shared Function FileExist(ByVal file As String) As Boolean
            Return IO.File.Exists(file)
        End Function

        ' A new unique name in the temp folder; the file itself is not created.
        Public Shared Function TempFile(ByVal prefix As String) As String
            Return Path.Combine(Path.GetTempPath(), prefix & Guid.NewGuid().ToString("N"))
        End Function

        Public Shared Function GetPath(ByVal file As String) As String
            Return Path.GetDirectoryName(file)
        End Function

        Public Shared Sub AddDirSep(ByRef dir As String)
            If Not dir.EndsWith(Path.DirectorySeparatorChar) Then dir &= Path.DirectorySeparatorChar
        End Sub

        Public Shared Function GetExtension(ByVal file As String) As String
            Return Path.GetExtension(file).TrimStart("."c)
        End Function

        Public Shared Sub ExtFileCopy(ByVal source As String, ByVal destination As String)
            IO.File.Copy(source, destination, True)
        End Sub

    End Class

    ' An XML document whose XPaths know the prefixes "xsl" (XSLT) and "x" (the document's own namespace).
    Public Class clsXml

        Private ReadOnly m_Doc As New XmlDocument()
        Private m_NamespaceManager As XmlNamespaceManager

        Public WriteOnly Property XmlStream As String
            Set(ByVal value As String)
                m_Doc.LoadXml(value)
                m_NamespaceManager = New XmlNamespaceManager(m_Doc.NameTable)
                m_NamespaceManager.AddNamespace("xsl", "http://www.w3.org/1999/XSL/Transform")
                m_NamespaceManager.AddNamespace("x", m_Doc.DocumentElement.NamespaceURI)
            End Set
        End Property

        Public ReadOnly Property NamespaceManager As XmlNamespaceManager
            Get
                Return m_NamespaceManager
            End Get
        End Property

        Public ReadOnly Property DocumentElement As XmlElement
            Get
                Return m_Doc.DocumentElement
            End Get
        End Property

        Public Function SelectSingleNode(ByVal xpath As String) As XmlNode
            Return m_Doc.SelectSingleNode(xpath, m_NamespaceManager)
        End Function

    End Class

    Public Class clsRegistry

        ' Settings live under the current user's key path\section.
        Public Shared Function GetSettingExt(ByVal path As String, ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
            Return CStr(GetRegValue(Registry.CurrentUser, path, section, key, defaultValue))
        End Function

        Public Shared Sub SaveSettingExt(ByVal path As String, ByVal section As String, ByVal key As String, ByVal value As String)
            Using regKey As RegistryKey = Registry.CurrentUser.CreateSubKey(KeyPath(path, section))
                regKey.SetValue(key, value)
            End Using
        End Sub

        Public Shared Function GetRegValue(ByVal root As RegistryKey, ByVal path As String, ByVal subkey As String, ByVal name As String, ByVal defaultValue As Object) As Object
            Using regKey As RegistryKey = root.OpenSubKey(KeyPath(path, subkey))
                If regKey Is Nothing Then Return defaultValue
                Return regKey.GetValue(name, defaultValue)
            End Using
        End Function

        ' False when the value cannot be written.
        Public Shared Function SetRegValue(ByVal root As RegistryKey, ByVal path As String, ByVal subkey As String, ByVal name As String, ByVal value As Object) As Boolean
            Try
                Using regKey As RegistryKey = root.CreateSubKey(KeyPath(path, subkey))
                    regKey.SetValue(name, value)
                End Using
                Return True
            Catch ex As Exception
                PWDebug.ShowException(ex)
                Return False
            End Try
        End Function

        Public Shared Sub DeleteRegValue(ByVal root As RegistryKey, ByVal path As String, ByVal subkey As String, ByVal name As String)
            Using regKey As RegistryKey = root.OpenSubKey(KeyPath(path, subkey), True)
                If regKey IsNot Nothing Then regKey.DeleteValue(name, False)
            End Using
        End Sub

        Private Shared Function KeyPath(ByVal path As String, ByVal subkey As String) As String
            Return path.TrimEnd("\"c) & If(subkey = "", "", "\" & subkey)
        End Function

    End Class

    ' Writes to the trace, and exceptions to the console; shows no message box.
    Public Class PWDebug

        Public Shared Sub TraceIn()
            Trace.WriteLine("in " & New StackFrame(1).GetMethod().Name)
        End Sub

        Public Shared Sub TraceOut(ByVal result As Object)
            Trace.WriteLine("out " & New StackFrame(1).GetMethod().Name)
        End Sub

        Public Shared Sub ShowData(ByVal level As Integer, ByVal text As String)
            Trace.WriteLine(text)
        End Sub

        Public Shared Sub ShowException(ByVal ex As Exception)
            Console.Error.WriteLine(ex.ToString())
        End Sub

    End Class

    ' Texts from a language file: "[section]" lines, then "key=value" lines.
    Public Class clsLanguage

        Private ReadOnly m_Texts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ' An empty file name gives a language without texts, so every caller gets its default.
        Public Sub New(ByVal file As String)
            If String.IsNullOrEmpty(file) Then Return
            Dim section As String = ""
            For Each line As String In IO.File.ReadAllLines(file, Encoding.UTF8)
                line = line.Trim()
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    section = line.Substring(1, line.Length - 2)
                ElseIf line.Contains("=") Then
                    m_Texts(section & "|" & line.Substring(0, line.IndexOf("="c)).Trim()) = line.Substring(line.IndexOf("="c) + 1)
                End If
            Next
        End Sub

        Public Function GetString(ByVal section As String, ByVal key As String, ByVal defaultText As String) As String
            Dim text As String = Nothing
            If m_Texts.TryGetValue(section & "|" & key, text) Then Return text
            Return defaultText
        End Function

    End Class

    ' Translates a form or control: its section in the language is its Name, each key a control's Name.
    Public Class clsControlLanguageHelper

        Private ReadOnly m_Language As clsLanguage
        Private ReadOnly m_Control As Control

        ' The texts are set at once and again at each Update. The third argument is Nothing at every caller.
        Public Sub New(ByVal language As clsLanguage, ByVal control As Control, ByVal reserved As Object)
            m_Language = language
            m_Control = control
            Update()
        End Sub

        Public Sub Update()
            m_Control.Text = GetString(m_Control.Name, m_Control.Text)
            UpdateChildren(m_Control)
        End Sub

        Private Sub UpdateChildren(ByVal parent As Control)
            For Each child As Control In parent.Controls
                If child.Name <> "" Then child.Text = GetString(child.Name, child.Text)
                UpdateChildren(child)
            Next
        End Sub

        Public Function GetString(ByVal key As String, ByVal defaultText As String) As String
            Return m_Language.GetString(m_Control.Name, key, defaultText)
        End Function

    End Class

    Public Class clsCheckbox

        Public Shared Function GetCheckbox(ByVal box As CheckBox, ByVal checkedValue As Integer, ByVal uncheckedValue As Integer) As Integer
            Return If(box.Checked, checkedValue, uncheckedValue)
        End Function

        Public Shared Sub SetCheckbox(ByVal box As CheckBox, ByVal value As Integer)
            box.Checked = value <> 0
        End Sub

    End Class

    Public Class clsGuid

        Public Shared Function GetGuid(ByVal withBraces As Boolean) As String
            Return Guid.NewGuid().ToString(If(withBraces, "B", "D"))
        End Function

    End Class

End Namespace
