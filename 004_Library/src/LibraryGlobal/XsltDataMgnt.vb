Namespace LibraryGlobal

    ''' <summary>
    ''' XSLT transformations (a record's card: its XML file through an XSL file to HTML).
    ''' </summary>
    Public Module XsltDataMgnt

        ''' <summary>
        ''' The result of the XSL file theXslFile applied to the XML file theXmlFile (relative
        ''' references of the XSL file are read beside it); Nothing on failure.
        ''' </summary>
        Public Function GetFromXSLTfile(ByVal theXmlFile As String, ByVal theXslFile As String) As String
            Try
                Dim theTransform As New Xsl.XslCompiledTransform()
                theTransform.Load(theXslFile, New Xsl.XsltSettings(True, False), New XmlUrlResolver())
                Using reader As XmlReader = XmlReader.Create(theXmlFile, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore, .XmlResolver = Nothing}),
                      output As New StringWriter()
                    theTransform.Transform(reader, Nothing, output)
                    Return output.ToString
                End Using
            Catch ex As Exception
                AddError("XsltDataMgnt- transforming Xml file operation failed: " & theXmlFile & "|" & theXslFile & " " & ex.Message, False, False, True, True, TypeOfLog.File)
            End Try
            Return Nothing
        End Function

    End Module

End Namespace
