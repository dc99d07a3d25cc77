Namespace LibraryGlobal

    ''' <summary>Conversions and comparisons of lists of texts, collections and dictionaries.</summary>
    Public Module ListMgnt

        ''' <summary>Items of a list (or any sequence) joined by theSeparator; empty for Nothing.</summary>
        Public Function ListToString(theList As IEnumerable, theSeparator As String) As String
            If theList Is Nothing Then Return ""
            Return String.Join(theSeparator, theList.Cast(Of Object).Select(Function(o) If(o Is Nothing, "", o.ToString)))
        End Function

        ''' <summary>Parts of theValue cut at theSeparator, trimmed; without the empty ones when removeEmpty.</summary>
        Public Function StringToList(theValue As String, Optional theSeparator As String = "|", Optional removeEmpty As Boolean = False) As List(Of String)
            If Len(theValue) <= 0 Then Return New List(Of String)
            Dim theParts As IEnumerable(Of String) = theValue.Split({theSeparator}, StringSplitOptions.None).Select(Function(s) s.Trim)
            If removeEmpty Then theParts = theParts.Where(Function(s) s.Length > 0)
            Return theParts.ToList
        End Function

        ''' <summary>True when theList holds one of the items of theOther (case ignored).</summary>
        Public Function ListContainsList(theList As List(Of String), theOther As List(Of String)) As Boolean
            If theList Is Nothing OrElse theOther Is Nothing Then Return False
            Return theOther.Any(Function(o) theList.Contains(o, StringComparer.CurrentCultureIgnoreCase))
        End Function

        ''' <summary>True when the array holds theValue (trimmed, case ignored).</summary>
        Public Function ListContainsString(theList As String(), ByRef theValue As String) As Boolean
            If theList Is Nothing OrElse theValue Is Nothing Then Return False
            Dim theText As String = theValue.Trim
            Return theList.Any(Function(s) String.Equals(If(s, "").Trim, theText, StringComparison.CurrentCultureIgnoreCase))
        End Function

        ''' <summary>
        ''' Adds the items of a list to a collection, keyed by themselves and valued with theSuffix added (e.g. "]#[False"), skipping
        ''' the keys already there; the collection is emptied first when clearIt, the items sorted when sortIt.
        ''' </summary>
        Public Sub ListToCollection(theList As List(Of String), theCollection As Collection, clearIt As Boolean, Optional sortIt As Boolean = False, Optional theSuffix As String = Nothing)
            If theCollection Is Nothing Then Exit Sub
            If clearIt Then theCollection.Clear()
            If theList Is Nothing Then Exit Sub
            For Each theItem As String In If(sortIt, theList.OrderBy(Function(s) s, StringComparer.CurrentCultureIgnoreCase), theList)
                If Len(theItem) > 0 AndAlso Not theCollection.Contains(theItem) Then theCollection.Add(theItem & theSuffix, theItem)
            Next
        End Sub

        ''' <summary>
        ''' Writes a dictionary to a text file, one line an entry: the name, then the parts of the value (cut at "]|["), theSuffix added to the
        ''' last part (e.g. "%"); a header line first when addHeader; the file opened afterwards when openIt.
        ''' </summary>
        Public Sub ExportDictionaryLng(theList As Dictionary(Of String, String), theFile As String, Optional theSeparator As String = ";",
                                       Optional addHeader As Boolean = False, Optional openIt As Boolean = False, Optional theSuffix As String = Nothing)
            Try
                If theList Is Nothing OrElse Len(theFile) <= 0 Then Exit Sub
                Dim theLines As New List(Of String)
                Dim theParts As Integer = If(theList.Count > 0, theList.Values.Max(Function(v) Split(If(v, ""), "]|[").Length), 1)
                If addHeader Then
                    Dim theHeader As New List(Of String) From {DialogMgnt.GuiLabel(25, "Label")}
                    For i As Integer = 1 To theParts
                        theHeader.Add(If(i = theParts AndAlso Len(theSuffix) > 0, theSuffix, DialogMgnt.GuiLabel(26, "Value")))
                    Next
                    theLines.Add(String.Join(theSeparator, theHeader))
                End If
                For Each theEntry As KeyValuePair(Of String, String) In theList
                    Dim theValues() As String = Split(If(theEntry.Value, ""), "]|[")
                    theValues(theValues.Length - 1) &= theSuffix
                    theLines.Add(theEntry.Key & theSeparator & String.Join(theSeparator, theValues))
                Next
                File.WriteAllLines(theFile, theLines, New Text.UTF8Encoding(True))
                If openIt AndAlso DialogMgnt.CanShowDialog() Then AppMgnt.OpenWithDefaultHandler(theFile)
            Catch ex As Exception
                ErrorListMgnt.AddError("ListMgnt- exporting values to file operation failed: " & theFile & "|" & ex.Message)
            End Try
        End Sub

        ''' <summary>Items of theOther missing from theList (case ignored); an empty list when none, Nothing only without theOther.</summary>
        Public Function ListDiffList(theList As List(Of String), theOther As List(Of String)) As List(Of String)
            If theOther Is Nothing Then Return Nothing
            If theList Is Nothing Then theList = New List(Of String)
            Return theOther.Where(Function(o) Len(o) > 0 AndAlso Not theList.Contains(o, StringComparer.CurrentCultureIgnoreCase)).Distinct(StringComparer.CurrentCultureIgnoreCase).ToList
        End Function

        ''' <summary>The items of theList followed by those of theOther, without repeats when removeDouble, sorted when sortIt.</summary>
        Public Function ListToList(theList As List(Of String), theOther As List(Of String), removeDouble As Boolean, sortIt As Boolean) As List(Of String)
            Dim theItems As IEnumerable(Of String) = If(theList, New List(Of String)).Concat(If(theOther, New List(Of String)))
            If removeDouble Then theItems = theItems.Distinct(StringComparer.CurrentCultureIgnoreCase)
            If sortIt Then theItems = theItems.OrderBy(Function(s) s, StringComparer.CurrentCultureIgnoreCase)
            Return theItems.ToList
        End Function

    End Module

End Namespace
