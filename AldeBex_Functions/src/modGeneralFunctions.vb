''' <summary>
''' Formats date values as fixed-pattern text and appends diagnostic entries to a per-day XML log.
''' WriteErrorLogFileXml stamps each entry with TranslateDateTime, loads or creates that day's
''' document, adds the entry under the root and saves. It then removes the log file dated seven days
''' earlier.
''' </summary>
Public Module modGeneralFunctions

    Public Function TranslateDateTime(ByVal objValue As Object) As String
        'date time conversion to yyyy-MM-dd HH:mm:ss, the text every caller splits or parses back with CDate
        If IsDBNull(objValue) OrElse IsNothing(objValue) OrElse objValue.ToString = String.Empty Then
            ' Null, DBNull and values whose text is empty all return an empty string instead of
            ' reaching CDate, which would throw.
            Return String.Empty
        End If
        ' Invariant culture keeps the separators independent of regional settings, and HH is
        ' 24-hour, so 2:07 PM gives "14:07".
        Return CDate(objValue).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Sub WriteErrorLogFileXml(ByVal strSection As String, ByVal strSource As String, ByVal strParameter As String, ByVal strConnectionString As String, ByVal strQuery As String, ByVal strValue As String, ByVal strError As String)
        ' One XML log per day in PdfReport\, one element per entry named after its section, which
        ' System_Diagnosis reads back as a DataSet (one table per section).
        Dim strFileName As String = Application.StartupPath & "\PdfReport\ErrorLog_" & DateTime.Now.ToString("yyyyMMdd") & ".xml"
        ' Any failure in this block, including creating, loading or saving, is swallowed, so
        ' logging never raises an error to the caller.
        Try
            If Not Directory.Exists(Application.StartupPath & "\PdfReport\") Then
                Directory.CreateDirectory(Application.StartupPath & "\PdfReport\")
            End If
            Dim objXmlDocument As System.Xml.Linq.XDocument
            If File.Exists(strFileName) Then
                ' A malformed existing file makes Load throw, so the entry is dropped.
                objXmlDocument = System.Xml.Linq.XDocument.Load(strFileName)
            Else
                objXmlDocument = New System.Xml.Linq.XDocument(New System.Xml.Linq.XElement("ErrorLog"))
            End If

            ' EncodeLocalName escapes characters not allowed in an XML name, so a section with
            ' spaces still yields a valid element.
            Dim objElement As New System.Xml.Linq.XElement(System.Xml.XmlConvert.EncodeLocalName(strSection))
            objElement.Add(New System.Xml.Linq.XElement("LogDateTime", TranslateDateTime(Now)))
            objElement.Add(New System.Xml.Linq.XElement("Source", strSource))
            objElement.Add(New System.Xml.Linq.XElement("Parameter", strParameter))
            objElement.Add(New System.Xml.Linq.XElement("ConnectionString", strConnectionString))
            objElement.Add(New System.Xml.Linq.XElement("Query", strQuery))
            objElement.Add(New System.Xml.Linq.XElement("Value", strValue))
            objElement.Add(New System.Xml.Linq.XElement("Error", strError))
            objXmlDocument.Root.Add(objElement)
            objXmlDocument.Save(strFileName)

            ' Find the error log file before Week....
            If File.Exists(Application.StartupPath & "\PdfReport\ErrorLog_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml") Then
                ' Only the file dated exactly seven days back is deleted, so older files are left
                ' in place.
                File.Delete(Application.StartupPath & "\PdfReport\ErrorLog_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml")
            End If
        Catch ex As Exception

        End Try
    End Sub

End Module
