' Produces printable documentation by loading XSL stylesheet text, filling in localized captions
' and running an XSLT transformation over print XML. LoadXslFile reads a stylesheet through
' LoadXmlFile and replaces $(…) placeholders using the caption dictionary that the constructor
' builds. TransformPrintDoc takes stylesheet text and print XML. It either switches to a
' stylesheet embedded in the XML or writes registry print settings into the stylesheet's xsl:param
' elements, then hands both to the shared TransformXml. The code relies on the clsShared statics
' being set beforehand: QuaneVelSystemInformation for template and registry paths, and
' MainLanguage for captions.
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Text
Imports System.IO

Friend Class clsXsl

	''' <summary>
	''' One caption entry: placeholder is matched as $(placeholder) in stylesheet text, and deftext
	''' is the default passed to the language lookup.
	''' </summary>
	Private Structure XslDictEntry
		Dim placeholder As String '<-- placeholder
		Dim deftext As String	'<-- default text
	End Structure
	''' <summary>
	''' Indices 0 to 100 exist, but index 0 is never filled, so at most 100 entries fit before the
	''' constructor would run past the array bound.
	''' </summary>
	Private XslDict(100) As XslDictEntry
	''' <summary>
	''' Holds the index of the last filled entry rather than a count. The constructor starts at 1,
	''' increments only between entries and ends at 27, and LoadXslFile loops 1 To this value.
	''' </summary>
	Private XslDictCount As Long = 1

	''' <summary>
	''' Returns the whole file as a string, or an empty string when the file does not exist or any
	''' read step throws, so callers cannot tell a missing file from an empty one.
	''' </summary>
	Public Function LoadXmlFile(ByVal File As String, Optional ByVal notfoundiserror As Boolean = False, Optional ByVal usetemplatepath As Boolean = True) As String
		Try
			Dim fNr As Integer
			Dim xslstream As String = ""
			' The template path is joined by plain concatenation, so it must already end with a
			' separator for File to resolve inside it.
			If usetemplatepath Then
				File = clsShared.QuaneVelSystemInformation.XMLTemplatePath & File
			End If
			If PWUtil5.clsFile.FileExist(File) Then
				'' Datei einlesen
				fNr = FreeFile()
				' Binary mode with a string sized to the file length lets FileGet fill the string
				' with the raw file contents; the handle from FreeFile avoids clashing with other
				' open file numbers.
				FileOpen(fNr, File, OpenMode.Binary, OpenAccess.Read)
				xslstream = Space(CInt(LOF(fNr)))
				FileGet(fNr, xslstream)
				FileClose(fNr)
			End If
			Return xslstream
		Catch
			Return ""
		End Try

	End Function

	''' <summary>
	''' Reads File as given, bypassing the template path, then substitutes $(DTMNAME) and each
	''' dictionary placeholder in order; a missing file yields an empty string that passes through
	''' unchanged.
	''' </summary>
	Public Function LoadXslFile(ByVal File As String, ByVal name As String, Optional ByVal notfoundiserror As Boolean = True) As String

		' Datei einlesen
		Dim xslstream As String = LoadXmlFile(File, notfoundiserror, False)

		'Trick Name einfügen
		xslstream = PWUtil5.clsStringUtil.ResolveString(xslstream, "$(DTMNAME)", PWUtil5.clsStringUtil.AnsiToHtml(name))

		' dictionary default
		For i As Long = 1 To XslDictCount
			' Each $(placeholder) gets the Print-section string for that key from MainLanguage,
			' with deftext as the default, passed through AnsiToHtml. For example, $(Unit) gets
			' the language text for Unit with Einheit as the default. MainLanguage must be set,
			' because a Nothing reference throws here and this method has no handler.
			xslstream = PWUtil5.clsStringUtil.ResolveString(xslstream, "$(" & XslDict(i).placeholder & ")", PWUtil5.clsStringUtil.AnsiToHtml(clsShared.MainLanguage.GetString("Print", XslDict(i).placeholder, XslDict(i).deftext)))
		Next

		Return xslstream

	End Function

	' transform XML
	Public Function TransformPrintDoc(ByVal printXML As String, ByVal stylestream As String, Optional ByVal fdtstyle As Boolean = True, Optional ByRef ownstylesheet As Boolean = False) As String

		' Stays empty when anything below throws, so the caller receives an empty string instead
		' of an exception.
		Dim FdtResponse As String = ""
		Try
			PWUtil5.PWDebug.TraceIn()
			' Registry root for every print setting read below; QuaneVelSystemInformation must be
			' set, or the handler catches a null reference.
			Dim regsect As String = clsShared.QuaneVelSystemInformation.LocalMachineRegistryPath
			Dim desc As PWUtil5.clsXml = Nothing
			' Reset first so that the ByRef flag tells the caller, even on failure, whether an
			' embedded stylesheet was used.
			ownstylesheet = False

			If fdtstyle Then
				Dim itm As XmlNode = Nothing
				desc = New PWUtil5.clsXml
				' The processing instruction is removed from printXML itself, so the stripped text
				' is also what gets transformed later.
				printXML = printXML.Replace("<?xml:stylesheet type=""text/xsl"" href=""DTMDocumentationStyle.xsl""?>", "")
				desc.XmlStream = printXML
				' If the print XML carries a non-empty DTMStyleForCompleteDocument element, its
				' inner XML replaces the passed stylesheet and no registry settings are applied.
				itm = desc.SelectSingleNode("x:FDT/x:DTMStyleForCompleteDocument")

				If Not itm Is Nothing Then
					If Not String.IsNullOrEmpty(itm.InnerXml) Then
						stylestream = itm.InnerXml
						ownstylesheet = True
					End If
				End If
			End If

			' eigenes StyleSheet , Einstellungen übernehmen
			If Not ownstylesheet Then
				' Settings are written into the stylesheet's top-level xsl:param elements. The
				' root must be xsl:stylesheet and every lookup below must find its parameter,
				' otherwise a Nothing node throws and the result ends up empty.
				Dim itm As XmlNode = Nothing
				Dim el As XmlNode = Nothing
				desc = New PWUtil5.clsXml
				desc.XmlStream = stylestream
				itm = desc.SelectSingleNode("/xsl:stylesheet")

				' Print  PrintGridLines  PrintAttrNames  PrintDepthIndent  PrintUnit PrintDeviceDescr
				' parParsView		"ParsView"
				el = itm.SelectSingleNode("./xsl:param[@name = ""parParsView""]", desc.NamespaceManager)
				' Registry values replace the parameter's content, and the last GetSettingExt
				' argument is the default value, for example table for the view here and 1 for
				' grid lines below.
				el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintParsView", "table")			' Box, Table 
				' parGridLines		"GridLines"
				el = itm.SelectSingleNode("./xsl:param[@name = ""parGridLines""]", desc.NamespaceManager)
				el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintGridLines", "1")

				' Parameters are split by mode: FDT style also sets parDeviceDescr and
				' parParGroupTitle, while the other style sets parDepthIndent with default 20. A
				' stylesheet therefore needs the parameters of its own mode plus the four shared
				' ones.
				If fdtstyle Then
					el = itm.SelectSingleNode("./xsl:param[@name = ""parDeviceDescr""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintDeviceDescr", "1")
				End If
				' parGraphics		"Graphics"
				el = itm.SelectSingleNode("./xsl:param[@name = ""parGraphics""]", desc.NamespaceManager)
				el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintGraphics", "1")
				' parParGroupTitle		""
				If fdtstyle Then
					el = itm.SelectSingleNode("./xsl:param[@name = ""parParGroupTitle""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintParGroupTitle", "1")
				End If
				' parAttrNames		"AttrNames"
				el = itm.SelectSingleNode("./xsl:param[@name = ""parAttrNames""]", desc.NamespaceManager)
				el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintAttrNames", "1")
				' parDepthIndent		""
				If Not fdtstyle Then
					el = itm.SelectSingleNode("./xsl:param[@name = ""parDepthIndent""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintDepthIndent", "20")
				End If

				' FDT style adds unit, status, range, description and unit-list switches. The
				' other branch sets device and bookkeeping fields, where Device, Generated,
				' LastChanged and Comment default to 0 instead of 1.
				If fdtstyle Then
					' FDT Style
					' parUnit			"Unit"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parUnit""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintUnit", "1")
					' parStatus		"Status"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parStatus""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintStatus", "1")
					' parRanges			"Ranges"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parRanges""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintRanges", "1")
					' parDescription		"Description"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parDescription""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintDescription", "1")
					' parUnitList			"UnitList"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parUnitList""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintUnitList", "1")
				Else
					' Doc Style
					' parDeviceTag	"DeviceTag"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parDeviceTag""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintDeviceTag", "1")
					' parAddress		"Address"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parAddress""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintAddress", "1")
					' parChannel		"Channel"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parChannel""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintChannel", "1")
					' parDeviceType	"DeviceType"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parDeviceType""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintDeviceType", "1")
					' parDevice		"Device"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parDevice""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintDevice", "0")
					' parManufacturer 	"Manufacturer"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parManufacturer""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintManufacturer", "1")
					'  parGenerated		"Generated"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parGenerated""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintGenerated", "0")
					' parLastChanged		"LastChanged" 
					el = itm.SelectSingleNode("./xsl:param[@name = ""parLastChanged""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintLastChanged", "0")
					' parComment		"Comment"
					el = itm.SelectSingleNode("./xsl:param[@name = ""parComment""]", desc.NamespaceManager)
					el.InnerText = PWUtil5.clsRegistry.GetSettingExt(regsect, "Settings\Print", "PrintComment", "0")
				End If

				' The edited DOM is serialized back to text because TransformXml takes the
				' stylesheet as a string.
				stylestream = desc.DocumentElement.OuterXml	' XML
			End If

			' The error text from TransformXml is discarded here, so a failed transformation shows
			' only as an empty result.
			FdtResponse = TransformXml(stylestream, printXML, "")
			PWUtil5.PWDebug.TraceOut(Nothing)
		Catch ex As Exception
			' Exceptions are reported through PWDebug and not rethrown; TraceOut is skipped on
			' this path.
			PWUtil5.PWDebug.ShowException(ex)
		End Try

		Return FdtResponse

	End Function

	''' <summary>
	''' Loads the stylesheet and the source XML from strings, runs the transformation without
	''' arguments and returns the output text; on failure it returns an empty string and puts the
	''' exception message into errortext.
	''' </summary>
	Private Shared Function TransformXml(ByVal xslstream As String, ByVal srcxml As String, ByRef errortext As String) As String

		Dim result As String = ""

		' Cleared first so that a stale message in the caller's variable never survives a
		' successful or skipped run.
		errortext = ""

		' An empty stylesheet is not an error: the result is simply empty and errortext stays
		' empty.
		If xslstream <> "" Then
			Try
				Dim translate As New XslCompiledTransform()
				Dim srctextreader As TextReader
				Dim doc As XPathDocument
				Dim wrt As TextWriter
				Dim sb As StringBuilder

				srctextreader = New StringReader(srcxml)
				Dim srcreader As New XmlTextReader(srctextreader)
				' With no resolver, external resources referenced by the source XML are not
				' resolved while the XPathDocument is built.
				srcreader.XmlResolver = Nothing
				doc = New XPathDocument(srcreader)
				sb = New StringBuilder()
				wrt = New StringWriter(sb)

				Dim xslreader As New XmlTextReader(New StringReader(xslstream))
				' The stylesheet reader gets the same treatment before the stylesheet is compiled.
				xslreader.XmlResolver = Nothing
				translate.Load(xslreader)
				' No argument list is passed, so xsl:param values come only from the stylesheet
				' text, which is why TransformPrintDoc writes them in beforehand.
				translate.Transform(doc, Nothing, wrt)
				result = sb.ToString()	' Result
				PWUtil5.PWDebug.ShowData(0, " Transformed Response <" & result & ">")
			Catch ex As Exception
				' Any load or transform failure leaves result empty, and the message is returned
				' through errortext and traced.
				errortext = ex.Message
				PWUtil5.PWDebug.ShowData(0, " Transform exception <" & ex.Message & ">")
			End Try
		End If

		Return result

	End Function


	''' <summary>
	''' Fills the caption dictionary from index 1: each entry is written at the current index, and
	''' XslDictCount is advanced only before the next one, so it ends pointing at the last entry.
	''' </summary>
	Public Sub New()

		' default dictionary
		With XslDict(XslDictCount)
			.placeholder = "DeviceDescription" : .deftext = "Geräte Beschreibung"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			' This entry has an empty placeholder and default, so the loop in LoadXslFile also
			' resolves the literal $() for it.
			.placeholder = "" : .deftext = ""
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Manufacturer" : .deftext = "Hersteller"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Device" : .deftext = "Gerät"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Description" : .deftext = "Beschreibung"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "ProjectPath" : .deftext = "Projekt Pfad"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Unit" : .deftext = "Einheit"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Range" : .deftext = "Bereich"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "LowerValue" : .deftext = "Untere Grenze"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "UpperValue" : .deftext = "Obere Grenze"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Version" : .deftext = "Version"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Classification" : .deftext = "Klassifikation"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "DeviceParameters" : .deftext = "Geräte-Parameter"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Name" : .deftext = "Name"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Value" : .deftext = "Wert"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "State" : .deftext = "Status"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "UnitList" : .deftext = "Einheit-Liste"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Tag" : .deftext = "Tag"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Address" : .deftext = "Adresse"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Channel" : .deftext = "Kanal"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "DeviceTag" : .deftext = "Geräte Tag"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "DeviceType" : .deftext = "Geräte Typ (DTM)"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			' Device appears twice, at indices 4 and 23, and both pass through the loop in
			' LoadXslFile with the same key and default.
			.placeholder = "Device" : .deftext = "Gerät"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Generated" : .deftext = "Erfasst"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "LastChanged" : .deftext = "Letzte Änderung"
		End With
		XslDictCount += 1
		With XslDict(XslDictCount)
			.placeholder = "Comment" : .deftext = "Kommentar"
		End With
		XslDictCount += 1
		' Last entry, index 27; no increment follows, so XslDictCount stays equal to this index.
		' New entries need one increment before each and must stay within the array's 100 usable
		' slots.
		With XslDict(XslDictCount)
			.placeholder = "DevSpecData" : .deftext = "Geräte-spezifische Daten"
		End With

	End Sub



End Class
