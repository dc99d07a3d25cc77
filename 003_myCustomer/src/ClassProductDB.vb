Imports LibraryGlobal

Partial Public Module ClassProductMgnt
    ''' <summary>
    ''' The product store: products under /Root/Products, column choices under
    ''' /Root/Preferences/Product/&lt;country&gt;, and counters under /Root/Metrics.
    ''' </summary>
    Public Class ClassProductDB : Inherits XmlDataMgnt.XmlMgnt

        Public ProductList As SortedDictionary(Of String, ClassProductView) = Nothing
        ''' <summary>
        ''' Counters keyed by field name. SetUpStatistics rebuilds the dictionary with each key at
        ''' zero. The two AddStatistics overloads raise entries and SubstractStatistics lowers them.
        ''' XmlSaveStats copies it under /Root/Metrics, and DisplayMetrics hands this same
        ''' dictionary to the metrics dialog.
        ''' </summary>
        Public theCounters As Dictionary(Of String, Integer) = Nothing

        ''' <summary>
        ''' Holds the Rank and Category tables that BuildMetricTables creates, with one Label and
        ''' count row per distinct value. SetUpStatistics clears and replaces this DataSet, so a
        ''' reference taken earlier points to an emptied DataSet after each UpdateStats.
        ''' </summary>
        Public Property theMetrics As Data.DataSet = Nothing
        ''' <summary>
        ''' Stays Nothing until the parameterless GetTable creates it. UpdateTable edits its rows in
        ''' place, and each later GetTable call rebuilds its tables from scratch through BuildTable.
        ''' </summary>
        Public Property DisplayTableProcess As Data.DataSet = Nothing
        Public Property isChanged As Boolean = False

        ''' <summary>
        ''' Runs the whole load sequence: base setup, file name resolution, a default root for a
        ''' missing file, the load, attribute checks with an immediate save, and finally a full
        ''' statistics rebuild. Each failure is logged through ErrorListMgnt and the constructor
        ''' does not throw, so callers get an object even when the file could not be read.
        ''' </summary>
        Public Sub New(Optional theFile As String = Nothing,
                       Optional theFolder As String = Nothing,
                       Optional uncryptValue As String = Nothing,
                       Optional traceActivity As Boolean = False,
                       Optional updateMsg As Boolean = False,
                       Optional readOnlyMode As Boolean = False)
            ' The base is built with fixed arguments. The file name, password and labels are
            ' assigned afterwards, and the file is read only by the explicit LoadTheFile call
            ' further down.
            MyBase.New(False, False, Nothing)
            Try
                ' Loading starts off and saving on. The editing methods switch both off and
                ' restore them when done.
                AutoFileLoading = False
                AutoFileSaving = True

                logActivity = traceActivity
                isReadOnlyAccess = readOnlyMode

                ' InfoLabel is both the class key for the language labels and the prefix of every
                ' error message this class writes.
                InfoLabel = XmlProduct
                theXmlFile = theFile

                ' The password is stored before loading, so Save, which passes PasswordValue,
                ' writes with the same value that was given here.
                SetPassword(uncryptValue)
                SetDefaultLabels(XmlProduct, updateMsg)

                ' Len returns 0 for Nothing as well as for an empty string, so both mean no file
                ' was given. The folder or documents path and "Product.xml" are joined by plain
                ' concatenation, so any separator must come from CheckPath or GetDocumentsPath.
                If Len(theXmlFile) <= 0 Then
                    ' With no file given, the file is Product.xml in theFolder after CheckPath, or
                    ' in the documents path.
                    theXmlFile = If(Len(theFolder) > 0, CheckPath(theFolder), GetDocumentsPath) & "Product.xml"
                End If
                If Not (IO.File.Exists(theXmlFile)) Then
                    ' A file that does not exist yet gets a default root before loading.
                    Call CreateDefaultRoot(, Id.ToString)
                End If
                ' A failed load is not logged here. The attribute checks are skipped and the code
                ' goes on to UpdateStats.
                If LoadTheFile(theXmlFile, uncryptValue) Then
                    logIt("Product Database from: " & theXmlFile, False)
                    ' Or, not OrElse, so both checks always run. The file is saved again when
                    ' either returns True.
                    If CheckAttributeID() Or CheckAttributesDate() Then
                        ' This save runs right after loading, before UpdateStats. It passes the
                        ' constructor's password argument directly.
                        Call SaveIt(True, uncryptValue)
                    End If
                End If

                ' Counters are built even when loading failed.
                Call UpdateStats()

            Catch ex As Exception
                ' An exception stops the sequence at the failing step. Fields set before that step
                ' keep their values.
                ErrorListMgnt.AddError(InfoLabel & "- new object: " & theFile & "|" & ex.Message, False, False, True, True)
            End Try
        End Sub

        ''' <summary>
        ''' Returns True after a successful write and also in read-only mode. It returns False only
        ''' when SaveIt fails or an exception is caught.
        ''' </summary>
        Public Function Save(Optional uncryptValue As String = Nothing) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                ' A non-empty value replaces the stored password for this save and later ones.
                If Len(uncryptValue) > 0 Then SetPassword(uncryptValue)
                ' In read-only mode nothing is written, and the call still returns True.
                If Not isReadOnlyAccess Then
                    ' A missing /Root/Products node only skips the count refresh. The save still
                    ' runs.
                    Dim theNode As Xml.XmlNode = GetNode(XmlProductPath)
                    ' The count attribute on /Root/Products is refreshed from the number of
                    ' children just before each save.
                    If Not (theNode Is Nothing) Then SetAttribute(XmlDataMgnt.CheckXmlPath(XmlProductPath), "count", theNode.ChildNodes.Count.ToString)

                    ' PasswordValue is whatever SetPassword last stored, either in the constructor
                    ' or from this method's argument.
                    If Not (SaveIt(True, PasswordValue)) Then
                        logIt("Unable to save Product database content to" & If(Len(PasswordValue) > 0, " encrypted ", " ") & "file.", False)
                        ' Leaving the Try here keeps FunctionResult False.
                        Exit Try
                    End If
                End If
                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- saving Product data operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Registers French and English labels. Messages 10 to 16 are the default category names.
        ''' </summary>
        Private Function SetDefaultLabels(Optional theInfoLabel As String = XmlProduct, Optional updateMsg As Boolean = False) As Boolean
            ' The same message numbers are registered for both country keys, so a number must name
            ' the same thing in French and English. Without a current language object nothing is
            ' registered and False is returned.
            Dim FunctionResult As Boolean = False
            Try
                If LanguageMgnt.currentLanguage Is Nothing Then Exit Try
                ' "France" and "English" are the country keys under which the texts are stored.
                ' Each call below passes the current key unchanged.
                Dim theCountry As String = "France"
                LanguageMgnt.currentLanguage.SetClassTitle(InfoLabel, "Produit & Service", theCountry, True, True)

                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 1, "Editions des Catégories", theCountry, True, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 2, "Désignation", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 10, "Fourniture", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 11, "Logiciel", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 12, "Matériel", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 13, "Service", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 14, "Transport", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 15, "Alimentation", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 16, "Hébergement", theCountry, False, True)

                ' The title and messages 1, 2 and 10 to 16 are registered again under the second
                ' country key.
                theCountry = "English"
                LanguageMgnt.currentLanguage.SetClassTitle(InfoLabel, "Product & Service", theCountry, True, True)

                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 1, "Categories editor", theCountry, True, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 2, "Designation", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 10, "Store", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 11, "Software", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 12, "Hardware", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 13, "Service", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 14, "Transport", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 15, "Food", theCountry, False, True)
                LanguageMgnt.currentLanguage.SetClassMessage(InfoLabel, 16, "Accommodation", theCountry, False, True)
                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- setting default Product-Service class labels operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Returns True when at least one product is counted. It returns False when the counters
        ''' are missing or the product count is zero or less.
        ''' </summary>
        Public Function isEmpty() As Boolean
            ' The result is True when the store holds products, so callers read True as "has
            ' content". The counters are rebuilt on demand when they have never been built.
            Dim FunctionResult As Boolean = False
            Try
                ' This lazy rebuild goes through UpdateStats, which reads every product node, so
                ' the first call can take time on a large store.
                If theCounters Is Nothing Then
                    Call UpdateStats()
                End If
                If theCounters Is Nothing Then Exit Try

                ' The value read is the Products total, which UpdateStats takes from the child
                ' count. A missing key throws KeyNotFoundException, the Catch logs it, and the
                ' result stays False.
                If theCounters(XmlProducts) <= 0 Then Exit Try

                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- checking is empty database opertaion failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Resets the metric DataSet and sets every counter key to zero. AddStatistics and
        ''' SubstractStatistics index these keys directly, so any key used there must be added here.
        ''' </summary>
        Private Sub SetUpStatistics()
            ' The order matters. The metric DataSet is rebuilt first, then the fixed keys are
            ' added, and only then are the rank and date helpers given the dictionary.
            Try
                logIt("Initializing of Product metrics and counters...", False)

                ' Creating table metric
                If Not (theMetrics Is Nothing) Then
                    ' Clear empties the old DataSet in place before it is dropped, so a dialog or
                    ' caller still holding it sees no rows.
                    theMetrics.Clear()
                    theMetrics = Nothing
                End If

                ' theMetrics is assigned before BuildMetricTables runs. It therefore exists even
                ' if the table build fails, because that helper catches its own errors.
                theMetrics = New Data.DataSet
                Call BuildMetricTables(theMetrics)

                ' Dictionary.Add throws on a duplicate key, so the dictionary must be empty before
                ' the keys below are added. This block ensures that whether it was Nothing or
                ' already filled.
                If theCounters Is Nothing Then
                    theCounters = New Dictionary(Of String, Integer)
                End If
                If theCounters.Count > 0 Then
                    theCounters.Clear()
                End If
                ' Products is the total, while each other key counts records that have a value in
                ' that field. Example: three products, two of them with a Reference, give Products
                ' 3 and Reference 2.
                theCounters.Add(XmlProducts, 0)

                theCounters.Add("Reference", 0)
                theCounters.Add("Price", 0)
                theCounters.Add("Tax", 0)
                theCounters.Add("Description", 0)
                theCounters.Add("Code", 0)
                theCounters.Add("Tags", 0)

                ' Personal and Reminder count records whose flag is True. Web and Notes count
                ' records with non-blank text.
                theCounters.Add("Personal", 0)
                theCounters.Add("Reminder", 0)
                theCounters.Add("Web", 0)
                theCounters.Add("Notes", 0)

                ' Both helpers work on the same dictionary that the rank and date updates in
                ' AddStatistics and SubstractStatistics later pass along, so they must run on
                ' every reset.
                SetupStatisticRankList(theCounters)
                SetupStatisticDateList(theCounters)
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to set up statistics list." & "|" & ex.Message, False, False, True, True)
            End Try
        End Sub

        ''' <summary>
        ''' Counts one stored node into the counters. The Products total is not touched here,
        ''' because UpdateStats sets it from the child count.
        ''' </summary>
        Private Function AddStatistics(ByVal theProduct As Xml.XmlNode) As Boolean
            ' Reads one Product element the way it is stored: child elements for text and numbers,
            ' attributes for dates and flags. The counters are set up only when missing or empty.
            ' A filled dictionary is added to rather than reset, so counting the same node twice
            ' counts it twice.
            Dim FunctionResult As Boolean = False
            Try
                ' Both checks lead to SetUpStatistics, which also replaces theMetrics. When this
                ' fires, the metric tables are reset together with the counters.
                If theCounters Is Nothing Then
                    SetUpStatistics()
                End If
                If theCounters.Count <= 0 Then
                    SetUpStatistics()
                End If

                If Not (theProduct Is Nothing) Then
                    Dim theSubNode As Xml.XmlNode = Nothing
                    Dim theAttNode As Xml.XmlAttribute = Nothing

                    'Check strings metrics
                    Dim theStats() As String = {"Reference", "Description", "Code", "Tags"}
                    ' A field counts when its element exists and holds non-blank text. A value of
                    ' only spaces is blank after Trim and is not counted.
                    For Each theStat In theStats
                        theSubNode = theProduct.SelectSingleNode(theStat)
                        ' The AndAlso short-circuits on a missing node before Len or the key
                        ' lookup run.
                        If Not (theSubNode Is Nothing) AndAlso Len(Trim(theSubNode.InnerText)) > 0 And theCounters.Keys.Contains(theStat) Then
                            ' The key check in the condition keeps this indexer from throwing when
                            ' a key is absent from the dictionary.
                            theCounters(theStat) += 1
                        End If
                    Next

                    'Check decimal metrics
                    theStats = {"Price", "Tax"}
                    ' Example, in a culture with a period as decimal mark: "12.50" gives 1250 and
                    ' counts, "0" and "-3" do not, and "0.004" gives 0.4 and still counts.
                    For Each theStat In theStats
                        theSubNode = theProduct.SelectSingleNode(theStat)
                        ' Price holds the unit price text, not the line total. Any positive value
                        ' counts.
                        If Not (theSubNode Is Nothing) AndAlso IsNumeric(theSubNode.InnerText) And theCounters.Keys.Contains(theStat) Then
                            ' IsNumeric and CDec follow the current culture. Text written under
                            ' another decimal convention may fail IsNumeric and is then not
                            ' counted.
                            If CDec(theSubNode.InnerText) * 100 > 0 Then
                                theCounters(theStat) += 1
                            End If
                        End If
                    Next

                    'Check big string metrics
                    theStats = {"Web", "Notes"}
                    ' The rule is the same as for the short strings above: the element must exist
                    ' and hold non-blank text.
                    For Each theStat In theStats
                        theSubNode = theProduct.SelectSingleNode(theStat)
                        If Not (theSubNode Is Nothing) AndAlso Len(Trim(theSubNode.InnerText)) > 0 And theCounters.Keys.Contains(theStat) Then
                            theCounters(theStat) += 1
                        End If
                    Next

                    ' Check rank
                    theSubNode = theProduct.SelectSingleNode("Rank")
                    ' The counter uses CInt, which rounds, while the table label keeps the raw
                    ' text. Example: "3" goes to rank 3 and label "3", but "3.0" goes to rank 3
                    ' and to its own label "3.0".
                    If Not (theSubNode Is Nothing) AndAlso IsNumeric(theSubNode.InnerText) Then
                        AddRankToStatistic(theCounters, CInt(theSubNode.InnerText))
                        IncreaseTableMetrics(theMetrics, "Rank", theSubNode.InnerText, True)
                    End If

                    ' Check dates
                    Dim dateCreated As Date = Now
                    Dim dateChanged As Date = Now
                    ' A missing or unreadable date is counted as the current time.
                    theAttNode = CType(theProduct.Attributes.GetNamedItem("created"), Xml.XmlAttribute)
                    ' IsDate and CDate follow the current culture. A date written under another
                    ' culture setting may fail IsDate and fall back to Now.
                    If Not (theAttNode Is Nothing) AndAlso IsDate(theAttNode.InnerText) Then
                        dateCreated = CDate(theAttNode.InnerText)
                    End If
                    theAttNode = CType(theProduct.Attributes.GetNamedItem("changed"), Xml.XmlAttribute)
                    If Not (theAttNode Is Nothing) AndAlso IsDate(theAttNode.InnerText) Then
                        dateChanged = CDate(theAttNode.InnerText)
                    End If
                    ' Both dates go in together. SubstractDateToStatistics takes the same pair
                    ' when the record is removed, so the two calls must stay in step.
                    AddDateToStatistics(theCounters, dateCreated, dateChanged)

                    ' Check personal record
                    theAttNode = CType(theProduct.Attributes.GetNamedItem("Personal"), Xml.XmlAttribute)
                    ' And binds tighter than AndAlso, so CBool runs only when the attribute exists
                    ' and the counter key is present.
                    If Not (theAttNode Is Nothing) And theCounters.Keys.Contains("Personal") AndAlso CBool(theAttNode.InnerText) Then
                        theCounters("Personal") += 1
                    End If

                    theAttNode = CType(theProduct.Attributes.GetNamedItem("Reminder"), Xml.XmlAttribute)
                    If Not (theAttNode Is Nothing) And theCounters.Keys.Contains("Reminder") AndAlso CBool(theAttNode.InnerText) And theCounters.Keys.Contains("Reminder") Then
                        theCounters("Reminder") += 1
                    End If

                    ' Only the first Category element under Categories goes into the Category
                    ' table.
                    theSubNode = theProduct.SelectSingleNode("Categories")
                    If Not (theSubNode Is Nothing) Then
                        ' Check category
                        theSubNode = theSubNode.SelectSingleNode("Category")
                        If Not (theSubNode Is Nothing) Then
                            ' The label is the element's inner text as stored, without trimming.
                            IncreaseTableMetrics(theMetrics, "Category", theSubNode.InnerText, True)
                        End If
                    End If

                    ' The result is True only when a node was given. A Nothing node leaves the
                    ' counters unchanged and returns False.
                    FunctionResult = True
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to add Product statistics from record." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Counts an object into the counters. A negative counter restarts at 1 instead of counting
        ''' up from it.
        ''' </summary>
        Private Function AddStatistics(ByVal theProduct As ClassProductView) As Boolean
            ' Used for objects pushed through Import. Unlike the node overload, it also raises the
            ' Products total, and it reads the object's properties instead of XML text.
            Dim FunctionResult As Boolean = False
            Try
                If theCounters Is Nothing Then
                    SetUpStatistics()
                End If
                If theCounters.Count <= 0 Then
                    SetUpStatistics()
                End If

                If Not (theProduct Is Nothing) Then
                    ' Example: Products 5 becomes 6, while 0 or any negative value becomes 1.
                    theCounters.Item(XmlProducts) = If(theCounters.Item(XmlProducts) <= 0, 1, theCounters.Item(XmlProducts) + 1)

                    ' Trim makes text of only spaces count as empty. Len of Nothing is 0, so a
                    ' missing value is not counted either.
                    If Len(Trim(theProduct.Reference)) > 0 Then
                        theCounters.Item("Reference") = If(theCounters.Item("Reference") < 0, 1, theCounters.Item("Reference") + 1)
                    End If

                    If Len(Trim(theProduct.Description)) > 0 Then
                        theCounters.Item("Description") = If(theCounters.Item("Description") < 0, 1, theCounters.Item("Description") + 1)
                    End If

                    If Len(Trim(theProduct.Code)) > 0 Then
                        theCounters.Item("Code") = If(theCounters.Item("Code") < 0, 1, theCounters.Item("Code") + 1)
                    End If

                    If Len(Trim(theProduct.Tags)) > 0 Then
                        theCounters.Item("Tags") = If(theCounters.Item("Tags") < 0, 1, theCounters.Item("Tags") + 1)
                    End If

                    ' The multiply-by-100 test is the same as in the node overload. Example:
                    ' UnitPrice 0.01 gives 1 and counts, while 0 does not.
                    If theProduct.UnitPrice * 100 > 0 Then
                        theCounters.Item("Price") = If(theCounters.Item("Price") < 0, 1, theCounters.Item("Price") + 1)
                    End If
                    If theProduct.Tax * 100 > 0 Then
                        theCounters.Item("Tax") = If(theCounters.Item("Tax") < 0, 1, theCounters.Item("Tax") + 1)
                    End If

                    If theProduct.Personal Then
                        theCounters.Item("Personal") = If(theCounters.Item("Personal") < 0, 1, theCounters.Item("Personal") + 1)
                    End If

                    If theProduct.Reminder Then
                        theCounters.Item("Reminder") = If(theCounters.Item("Reminder") < 0, 1, theCounters.Item("Reminder") + 1)
                    End If

                    'Check Web utiliy
                    If Len(Trim(theProduct.Web)) > 0 Then
                        theCounters.Item("Web") = If(theCounters.Item("Web") < 0, 1, theCounters.Item("Web") + 1)
                    End If

                    'Check Notes utiliy
                    If Len(Trim(theProduct.Notes)) > 0 Then
                        theCounters.Item("Notes") = If(theCounters.Item("Notes") < 0, 1, theCounters.Item("Notes") + 1)
                    End If

                    ' Rank and dates go through the shared helpers, as in the node overload. Both
                    ' overloads must stay in step with SubtractRankToStatistic and
                    ' SubstractDateToStatistics.
                    AddRankToStatistic(theCounters, theProduct.Rank)
                    AddDateToStatistics(theCounters, theProduct.Created, theProduct.Changed)

                    ' The label is Rank.ToString. For a node whose Rank text is a plain integer,
                    ' the node overload uses the same label, so both paths land in the same row.
                    IncreaseTableMetrics(theMetrics, "Rank", theProduct.Rank.ToString, True)
                    ' Only the object's main Category is counted, in line with the single Category
                    ' element that the node overload takes.
                    If Not (theProduct.theCategory Is Nothing) Then IncreaseTableMetrics(theMetrics, "Category", theProduct.theCategory.Category, True)

                    FunctionResult = True
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to add Product statistics from record." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Adds back the statistics of the product as stored in XML.
        ''' </summary>
        Private Sub RestoreStatistics(ByVal idProduct As Long)
            ' Called after a record's old values were subtracted and its update failed, so the
            ' counters return to the stored state. A fresh object is filled from the stored node.
            ' If that record can no longer be read, nothing is added back and the counters stay
            ' lowered.
            Dim storedProduct As New ClassProductView(logActivity,,, 0, 0, "Service")
            If storedProduct.SetFromXml(Me, idProduct) Then AddStatistics(storedProduct)
        End Sub

        ''' <summary>
        ''' Removes an object's contribution, and no counter drops below zero. Callers pass the
        ''' object as it was stored, before it is edited or deleted, so the values match what
        ''' AddStatistics counted.
        ''' </summary>
        Private Sub SubstractStatistics(ByVal theProduct As ClassProductView)
            ' Takes away exactly what the object overload of AddStatistics added for the same
            ' field values. The rank and date helpers are called with the same values as in
            ' AddStatistics, so both sides match.
            Try
                ' When the dictionary is Nothing, it is set up with each key at zero, and the
                ' subtraction below then only clamps at zero. An existing but empty dictionary
                ' makes the method leave at once.
                If theCounters Is Nothing Then
                    SetUpStatistics()
                End If
                If theCounters.Count <= 0 Then Exit Sub

                If Not (theProduct Is Nothing) Then
                    logIt("Removing Product statistics: " & theProduct.Name, False)
                    ' Example: Products 4 becomes 3, and Products 0 stays 0.
                    theCounters.Item(XmlProducts) = If(theCounters.Item(XmlProducts) <= 0, 0, theCounters.Item(XmlProducts) - 1)

                    If Len(theProduct.Reference) > 0 Then
                        theCounters.Item("Reference") = If(theCounters.Item("Reference") <= 0, 0, theCounters.Item("Reference") - 1)
                    End If

                    If Len(theProduct.Description) > 0 Then
                        theCounters.Item("Description") = If(theCounters.Item("Description") <= 0, 0, theCounters.Item("Description") - 1)
                    End If

                    If Len(theProduct.Code) > 0 Then
                        theCounters.Item("Code") = If(theCounters.Item("Code") <= 0, 0, theCounters.Item("Code") - 1)
                    End If

                    If Len(theProduct.Tags) > 0 Then
                        theCounters.Item("Tags") = If(theCounters.Item("Tags") <= 0, 0, theCounters.Item("Tags") - 1)
                    End If

                    ' This is the same price test as in AddStatistics, so a product counted there
                    ' is uncounted here.
                    If theProduct.UnitPrice * 100 > 0 Then
                        theCounters.Item("Price") = If(theCounters.Item("Price") <= 0, 0, theCounters.Item("Price") - 1)
                    End If
                    If theProduct.Tax * 100 > 0 Then
                        theCounters.Item("Tax") = If(theCounters.Item("Tax") <= 0, 0, theCounters.Item("Tax") - 1)
                    End If

                    If theProduct.Personal Then
                        theCounters.Item("Personal") = If(theCounters.Item("Personal") <= 0, 0, theCounters.Item("Personal") - 1)
                    End If

                    If theProduct.Reminder Then
                        theCounters.Item("Reminder") = If(theCounters.Item("Reminder") <= 0, 0, theCounters.Item("Reminder") - 1)
                    End If

                    'Check Web utiliy
                    If Len(Trim(theProduct.Web)) > 0 Then
                        theCounters.Item("Web") = If(theCounters.Item("Web") <= 0, 0, theCounters.Item("Web") - 1)
                    End If

                    'Check Notes utiliy
                    If Len(Trim(theProduct.Notes)) > 0 Then
                        theCounters.Item("Notes") = If(theCounters.Item("Notes") <= 0, 0, theCounters.Item("Notes") - 1)
                    End If

                    ' The rank helper and the Rank table are both lowered by the object's Rank
                    ' value, the same label that AddStatistics raised.
                    SubtractRankToStatistic(theCounters, theProduct.Rank)
                    DecreaseTableMetrics(theMetrics, "Rank", theProduct.Rank.ToString)

                    SubstractDateToStatistics(theCounters, theProduct.Created, theProduct.Changed)

                    ' The category label is trimmed before the table lookup.
                    If Not (theProduct.theCategory Is Nothing) Then DecreaseTableMetrics(theMetrics, "Category", Trim(theProduct.theCategory.Category))
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to substract Product statistics from record." & "|" & ex.Message, False, False, True, True)
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds every counter and metric from the XML, then writes the counters under
        ''' /Root/Metrics. Returns False when there is no /Root/Products node.
        ''' </summary>
        Public Function UpdateStats() As Boolean
            ' The counters are rebuilt from scratch, so counts kept in memory since the last
            ' rebuild are replaced by what the XML holds now. The counters are then written into
            ' the in-memory document. XmlSaveStats switches automatic saving off, so the file
            ' receives them on the next Save.
            Dim FunctionResult As Boolean = False
            Try
                If theCounters Is Nothing Then
                    theCounters = New Dictionary(Of String, Integer)
                End If
                If theCounters Is Nothing Then
                    Exit Try
                End If
                If theCounters.Count > 0 Then
                    theCounters.Clear()
                End If
                ' SetUpStatistics refills the dictionary and also replaces theMetrics, so the Rank
                ' and Category tables start empty before the loop.
                SetUpStatistics()

                ' Check Product records
                Dim theNode As Xml.XmlNode = GetNode(XmlProductPath)
                If Not (theNode Is Nothing) Then
                    ' The total comes from the child count, since the node overload of
                    ' AddStatistics does not count products itself.
                    theCounters.Item(XmlProducts) = theNode.ChildNodes.Count
                    ' Each child goes through the node overload, which updates fields, rank, dates
                    ' and categories but not the Products total set just above.
                    For Each theProduct As Xml.XmlNode In theNode.ChildNodes
                        Call AddStatistics(theProduct)
                    Next
                    ' The result is True only when the counters were written. With no Products
                    ' node the counters are left at zero and False is returned.
                    FunctionResult = XmlSaveStats()
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to update Product statistics." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Creates /Root/Metrics when missing and stores the counters under it as a list named
        ''' Products. Automatic loading and saving are off during the write.
        ''' </summary>
        Public Function XmlSaveStats() As Boolean
            Dim FunctionResult As Boolean = False

            ' The current automatic settings are captured before being switched off, and the
            ' Finally restores them even when the write throws.
            Dim currentAutoLoadStact As Boolean = AutoFileLoading
            Dim currentAutoSaveStact As Boolean = AutoFileSaving
            Try
                AutoFileLoading = False
                AutoFileSaving = False

                ' /Root/Metrics is created on the first call. Later calls push into the existing
                ' node.
                If Not isPathExist("/Root/Metrics") Then
                    CreateNode("/Root/", "Metrics")
                End If

                ' XmlReadStats reads from "/Root/Metrics/" & XmlProducts, so the parent path and
                ' the list name here must stay the same as in that method.
                FunctionResult = XmlPushDictionaryList(GetNode("/Root/"), "/Root/Metrics", theCounters, XmlProducts)
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to save statistic values: " & XmlProducts & "|" & ex.Message, False, False, True, True)
            Finally
                AutoFileLoading = currentAutoLoadStact
                AutoFileSaving = currentAutoSaveStact
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' XmlSaveStats runs at the end of UpdateStats. The list read here therefore holds the
        ''' counts of that rebuild unless XmlSaveStats was called again later.
        ''' </summary>
        Public Function XmlReadStats() As Boolean
            Dim FunctionResult As Boolean = False
            Try
                FunctionResult = XmlSetDictionaryList(GetNode("/Root/Metrics/" & XmlProducts), theCounters)
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to read statistic values: " & XmlProducts & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Each metric table has a Label and a count column, both strings. An existing table with
        ''' the same name is replaced.
        ''' </summary>
        Private Function BuildMetricTables(ByRef theDataSet As Data.DataSet) As Boolean
            ' The table names must match the names that IncreaseTableMetrics and
            ' DecreaseTableMetrics receive in this class, "Rank" and "Category".
            Dim FunctionResult As Boolean = False
            Try
                If theDataSet Is Nothing Then Exit Try

                Dim theMetricTables() As String = {"Rank", "Category"}
                For Each theTableName In theMetricTables
                    ' Removing an existing table first lets the method run on a DataSet that
                    ' already has these tables without a duplicate name error.
                    If theDataSet.Tables.Contains(theTableName) Then
                        theDataSet.Tables.Remove(theTableName)
                    End If
                    Dim theExternalTable As New Data.DataTable(theTableName)
                    If Not (theExternalTable Is Nothing) Then
                        theExternalTable.Columns.Add("Label", System.Type.GetType("System.String"))
                        theExternalTable.Columns.Add("count", System.Type.GetType("System.String"))
                        theDataSet.Tables.Add(theExternalTable)
                        ' AcceptChanges marks the schema as committed after each table is added.
                        theDataSet.AcceptChanges()
                    End If
                Next

                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- building Product metrics tables operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Needs theMetrics, which SetUpStatistics builds. Without it the dialog is not opened.
        ''' </summary>
        Public Sub DisplayMetrics()
            ' The dialog is modal and receives theMetrics and theCounters themselves. It shows
            ' their values as they are at this call.
            Dim theWindow As ProductMetricDialog = Nothing
            Try
                If theMetrics Is Nothing Then
                    logIt("Unable to display metric Product dialog. Metrics content is empty.", False)
                    Exit Sub
                End If
                theWindow = New ProductMetricDialog(theMetrics, theCounters, logActivity, False)
                If theWindow Is Nothing Then
                    logIt("Unable to allocate metric Product dialog.", False)
                    Exit Sub
                End If
                ' ShowDialog blocks until the dialog closes. The Finally then disposes it on every
                ' path, including an exception thrown while building it.
                theWindow.ShowDialog()

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- displaying Product metrics dialog operation failed." & "|" & ex.Message, False, False, True, True)
            Finally
                theWindow?.Dispose()
                theWindow = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Relations and constraints are cleared first, since a DataSet will not remove a table
        ''' that a relation still uses. Tables are cleared only when a Products table exists.
        ''' </summary>
        Private Sub InitTable(ByRef theDataSet As Data.DataSet)
            ' Called at the start of BuildTable, so each rebuild starts without the previous
            ' Products table, Customs table and relation.
            Try
                If theDataSet Is Nothing Then Exit Sub

                ' The Customs constraints are dropped on their own, because this step runs even
                ' when no Products table exists.
                If theDataSet.Tables.Contains("Customs") Then
                    theDataSet.Tables.Item("Customs").Constraints.Clear()
                End If
                ' When Products exists, the relations go first, then its constraints, then every
                ' table in the DataSet, including tables unrelated to products.
                If theDataSet.Tables.Contains(XmlProducts) Then
                    theDataSet.Relations.Clear()
                    theDataSet.Tables.Item(XmlProducts).Constraints.Clear()
                    theDataSet.Tables.Clear()
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- initializing Product tables operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
        End Sub

        ''' <summary>
        ''' Builds an empty Products table keyed on id and a Customs table tied to it by the
        ''' "customID" relation.
        ''' </summary>
        Private Function BuildTable(ByRef theDataSet As Data.DataSet,
                                    ByRef ProductsTable As Data.DataTable,
                                    ByRef customsTable As Data.DataTable,
                                    Optional addCaptionColumn As Boolean = False,
                                    Optional CategoryList As List(Of String) = Nothing,
                                        Optional buildSmallTable As Boolean = False) As Boolean
            ' Each call wipes the DataSet through InitTable and adds two fresh tables. Every
            ' column is typed as string, so dates, flags and ranks written by SetTableFrom are
            ' stored as text. The ByRef table arguments come back pointing at the new tables.
            Dim FunctionResult As Boolean = False
            Try
                If theDataSet Is Nothing Then Exit Try

                ' Clearing first avoids duplicate table name errors when the same DataSet is
                ' reused, as DisplayTableProcess is.
                Call InitTable(theDataSet)
                ' A VB array declared with (2) has three slots, 0 to 2. Only slot 0 is filled,
                ' with the id column.
                Dim thePrimaryKeyCols(2) As Data.DataColumn
                Dim contactPrimKey As Data.DataColumn = Nothing
                Dim curColumn As Data.DataColumn = Nothing

                ProductsTable = New Data.DataTable(XmlProducts)
                If ProductsTable Is Nothing Then Exit Try
                theDataSet.Tables.Add(ProductsTable)

                contactPrimKey = ProductsTable.Columns.Add("id", System.Type.GetType("System.String"))
                ' Captions come from the language labels only when addCaptionColumn is True.
                ' Otherwise each column's caption stays its name.
                If addCaptionColumn Then contactPrimKey.Caption = ("id").ToUpper
                ' A second row with the same id throws, so each product can appear only once in
                ' the table.
                ProductsTable.Columns.Item("id").Unique = True

                curColumn = ProductsTable.Columns.Add("Name", System.Type.GetType("System.String"))
                ' The caption numbers point into the "AddressBook" and "Contact" label sets, so
                ' renumbering those labels changes these headers.
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 75)

                curColumn = ProductsTable.Columns.Add("Reference", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 66)

                curColumn = ProductsTable.Columns.Add("Code", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 76)

                curColumn = ProductsTable.Columns.Add("Price", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 77)

                curColumn = ProductsTable.Columns.Add("Tax", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 70)

                curColumn = ProductsTable.Columns.Add("Description", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("AddressBook", 78)

                curColumn = ProductsTable.Columns.Add("Notes", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 11)

                curColumn = ProductsTable.Columns.Add("Rank", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 13)
                curColumn = ProductsTable.Columns.Add("created", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 27)
                curColumn = ProductsTable.Columns.Add("changed", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 15)
                curColumn = ProductsTable.Columns.Add("Personal", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 28)
                curColumn = ProductsTable.Columns.Add("Reminder", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 29)

                curColumn = ProductsTable.Columns.Add("Category", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 30)
                ' The Categories column exists only when no CategoryList filter is given.
                ' SetTableFrom fills it only in that case.
                If CategoryList Is Nothing Then
                    curColumn = ProductsTable.Columns.Add("Categories", System.Type.GetType("System.String"))
                    ' Categories takes the same caption label as Category.
                    If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 30)
                End If
                curColumn = ProductsTable.Columns.Add("Tags", System.Type.GetType("System.String"))
                If addCaptionColumn Then curColumn.Caption = LanguageMgnt.GetClassLabel("Contact", 47)

                thePrimaryKeyCols(0) = contactPrimKey
                ProductsTable.PrimaryKey = thePrimaryKeyCols

                ' Customs starts with only the id column that links it to Products.
                customsTable = New Data.DataTable("Customs")
                If customsTable Is Nothing Then Exit Try
                theDataSet.Tables.Add(customsTable)
                ' Create Customs table
                Dim CustomKey As Data.DataColumn = customsTable.Columns.Add("id", System.Type.GetType("System.String"))
                If addCaptionColumn Then CustomKey.Caption = ("id").ToUpper

                ' Adding the relation puts a foreign-key constraint on Customs.id. A product row
                ' must therefore be in the table before its custom rows are added.
                Dim onCustomsRelation As New Data.DataRelation("customID", contactPrimKey, CustomKey)
                If Not (onCustomsRelation Is Nothing) Then
                    ' With Nested False, Customs rows are not written as children of Products rows
                    ' when the DataSet is saved as XML.
                    onCustomsRelation.Nested = False
                    theDataSet.Relations.Add(onCustomsRelation)
                End If

                ' AcceptChanges commits the empty schema, so the new tables start with no pending
                ' changes.
                theDataSet.AcceptChanges()
                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to build Product tables." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Writes one product node into a row. With updateRowFromId, the existing row with that id
        ''' is reused. When no such row exists, nothing is written and False is returned.
        ''' </summary>
        Private Function SetTableFrom(ByRef ProductsTable As Data.DataTable, ByRef customsTable As Data.DataTable,
                                      ByVal currentID As String, ByVal productChild As Xml.XmlNode,
                                      Optional upCaseCustom As Boolean = True,
                                      Optional theCategory As ClassCategoryMgnt.ClassCategory = Nothing,
                                      Optional CategoryList As List(Of String) = Nothing,
                                      Optional updateRowFromId As Boolean = False) As Boolean
            ' Shared by GetTable, UpdateTable and FormatedSearch. In add mode a new row is created
            ' and added. In update mode the first row whose id text equals currentID is reused.
            ' Any exception, such as a second row breaking the unique id column, is logged and
            ' returns False without stopping the caller's loop.
            Dim FunctionResult As Boolean = False
            Try
                If productChild Is Nothing Then Exit Try
                If ProductsTable Is Nothing Then Exit Try

                Dim theRow As Data.DataRow = Nothing
                Dim theAttr As Xml.XmlAttribute = Nothing
                Dim theSubNode As Xml.XmlNode = Nothing

                ' This is a linear scan over the rows. The table's primary key is not used for the
                ' lookup.
                If updateRowFromId Then
                    For Each aRow As Data.DataRow In ProductsTable.Rows
                        ' The stored id is the text of CLng(currentID), so the match is on the
                        ' normalized number. Example: a row added for "007" holds "7", and a later
                        ' update with currentID "007" finds no row and returns False.
                        If aRow.Item("id").ToString = currentID Then
                            theRow = aRow
                            Exit For
                        End If
                    Next
                End If

                ' NewRow only creates the row. It joins the table further down, after the dates
                ' and flags are set.
                If Not (updateRowFromId) Then theRow = ProductsTable.NewRow

                If Not (theRow Is Nothing) Then
                    ' The id column holds strings, so the number is stored as its text. A
                    ' non-numeric id throws, and the row is skipped.
                    theRow.Item("id") = CLng(currentID)

                    ' A missing or unreadable date shows the current time. Personal and Reminder
                    ' default to False.
                    For Each theAttrName In {"created", "changed"}
                        theRow.Item(theAttrName) = Now
                        theAttr = CType(productChild.Attributes.GetNamedItem(theAttrName), Xml.XmlAttribute)
                        If Not (theAttr Is Nothing) AndAlso IsDate(theAttr.InnerText) Then
                            theRow.Item(theAttrName) = CDate(theAttr.InnerText)
                        End If
                    Next
                    For Each theAttrName In {"Personal", "Reminder"}
                        ' The default False is stored as its string form. A present attribute
                        ' overrides it with its raw text, which is not parsed, so "1" stays "1".
                        theRow.Item(theAttrName) = False
                        theAttr = CType(productChild.Attributes.GetNamedItem(theAttrName), Xml.XmlAttribute)
                        If Not (theAttr Is Nothing) Then
                            theRow.Item(theAttrName) = theAttr.InnerText
                        End If
                    Next

                    ' The row is added before the custom rows are written, so the customID
                    ' constraint finds its parent.
                    If Not updateRowFromId Then
                        ProductsTable.Rows.Add(theRow)
                    End If

                    For Each theNodeName In {"Name", "Reference", "Code", "Price", "Tax",
                                             "Description", "Notes", "Tags"}
                        ' Fields are cleared first, so an updated row loses values removed from
                        ' the XML.
                        theRow.Item(theNodeName) = Nothing
                        theSubNode = productChild.SelectSingleNode(theNodeName)
                        If Not (theSubNode Is Nothing) Then
                            ' Values are trimmed, so leading or trailing spaces in the XML do not
                            ' reach the table.
                            theRow.Item(theNodeName) = Trim(theSubNode.InnerText)
                        End If
                    Next

                    ' Rank defaults to 0 when it is missing or not numeric. CInt rounds a decimal
                    ' text, so "2.6" is stored as 3.
                    theRow.Item("Rank") = 0
                    theSubNode = productChild.SelectSingleNode("Rank")
                    If Not (theSubNode Is Nothing) AndAlso IsNumeric(theSubNode.InnerText) Then
                        theRow.Item("Rank") = CInt(theSubNode.InnerText)
                    End If

                    ' Category is cleared before the optional fill, so an updated row does not
                    ' keep an old category when theCategory is Nothing.
                    theRow.Item("Category") = Nothing
                    If Not (theCategory Is Nothing) Then
                        theRow.Item("Category") = theCategory.Category
                        ' Both conditions are needed. The column exists only when BuildTable had
                        ' no CategoryList, and this call must have none either.
                        If ProductsTable.Columns.Contains("Categories") AndAlso CategoryList Is Nothing Then
                            theRow.Item("Categories") = ListMgnt.ListToString(theCategory.CategorySelected, "|")
                        End If
                    End If
                    ' Custom rows are written last, after the product row is in the table. They
                    ' receive the same update flag as the product row.
                    Call AddressBookGeneric.SetTableCustoms(customsTable, productChild, theRow, upCaseCustom, updateRowFromId)
                    FunctionResult = True
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to set the Product Node to Table." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Fills theDataSet from the XML. A product passes when no CategoryList is given or the
        ''' list contains its selected categories. Private records are skipped when addPrivateRecord
        ''' is False. Returns True when at least one row was written.
        ''' </summary>
        Public Overloads Function GetTable(ByRef theDataSet As Data.DataSet,
                                           Optional upCaseCustom As Boolean = True,
                                           Optional addCaptionColumn As Boolean = False,
                                           Optional CategoryList As List(Of String) = Nothing,
                                           Optional addPrivateRecord As Boolean = True,
                                           Optional buildSmallTable As Boolean = False,
                                           Optional onlyThisRecord As String = Nothing,
                                           Optional displayProgress As Boolean = True) As Boolean
            ' Rebuilds both tables on each call, then walks the Products children in document
            ' order. The filters run in this order: category list, private flag, id attribute,
            ' then onlyThisRecord. With onlyThisRecord set, the scan stops at the first matching
            ' id.
            Dim FunctionResult As Boolean = False
            Dim ProductsTable As Data.DataTable = Nothing
            Dim customsTable As Data.DataTable = Nothing

            Try
                If theDataSet Is Nothing Then Exit Try
                ' BuildTable also clears whatever the DataSet held before, so afterwards the
                ' caller's DataSet holds only this result.
                If Not BuildTable(theDataSet, ProductsTable, customsTable, addCaptionColumn, CategoryList, buildSmallTable) Then Exit Try

                ' Open current Xml database Products
                Dim theNode As Xml.XmlNode = GetNode(XmlProductPath)
                If Not (theNode Is Nothing) Then
                    ' One category object is reused for every node. SetFromXmlNode refills it per
                    ' product before the filter and SetTableFrom read it.
                    Dim theCategory As ClassCategoryMgnt.ClassCategory = New ClassCategoryMgnt.ClassCategory(logActivity, "Service")
                    Dim theAttr As Xml.XmlAttribute = Nothing
                    Dim theProductId As String = Nothing
                    Dim nodeCounter As Integer = 0
                    ' Double = Nothing and Integer = Nothing both start at 0 in VB.
                    Dim nodeProgress As Double = Nothing
                    Dim totalNodeCount As Integer = theNode.ChildNodes.Count
                    Dim nodeProgessMsg As String = Nothing
                    ' Progress is shown only for a full run, not when a single record is wanted.
                    If Len(onlyThisRecord) <= 0 And displayProgress Then
                        ' The progress bar is sized to the full child count before the loop
                        ' starts.
                        Call BusyMgnt.InitProgressBar(totalNodeCount, True, False, False)
                        ' The message prefix is built once. Only the percentage changes from node
                        ' to node.
                        nodeProgessMsg = LanguageMgnt.GetClassTitle(XmlProduct) & " = #" & CStr(totalNodeCount) & ". " &
                            LanguageMgnt.GetClassLabel("AddressBook", 8) & " "
                    End If

                    ' The progress counter moves before any filtering. Skipped nodes still advance
                    ' it, so the percentage tracks nodes read, not rows written.
                    For Each productChild As Xml.XmlNode In theNode.ChildNodes
                        If Len(onlyThisRecord) <= 0 And displayProgress Then
                            If totalNodeCount > 0 Then
                                nodeCounter += 1
                                ' Example: node 37 of 150 gives Round(24.67) = 25%.
                                nodeProgress = Math.Round(((nodeCounter) / totalNodeCount) * 100, 0)
                                BusyMgnt.Busy(nodeProgessMsg & nodeProgress & "%", True, False)
                            End If
                        End If

                        If Not (theCategory Is Nothing) Then
                            If Not (theCategory.SetFromXmlNode(Me, productChild)) Then
                                logIt("Unable to set product categories from Xml: " & onlyThisRecord, False)
                            End If
                        End If

                        If CategoryList Is Nothing OrElse CategoryList.Count <= 0 OrElse
                            (Not (theCategory Is Nothing) AndAlso ListMgnt.ListContainsList(CategoryList, theCategory.CategorySelected)) Then

                            If Not (addPrivateRecord) Then
                                theAttr = CType(productChild.Attributes.GetNamedItem("Personal"), Xml.XmlAttribute)
                                ' CBool accepts "True", "False" and numeric text. Any other text
                                ' throws, the Catch below ends the whole scan, and the method
                                ' returns True if rows were already written.
                                If Not (theAttr Is Nothing) AndAlso CBool(theAttr.InnerText) Then
                                    Continue For
                                End If
                            End If

                            'Check all records
                            theAttr = CType(productChild.Attributes.GetNamedItem("id"), Xml.XmlAttribute)
                            If Not (theAttr Is Nothing) Then
                                theProductId = theAttr.InnerText
                                ' With onlyThisRecord set, only the matching id is written and the
                                ' loop stops there.
                                If Len(onlyThisRecord) <= 0 OrElse theProductId = onlyThisRecord Then
                                    ' The return value is ignored. A node that fails, such as a
                                    ' second node with the same id, is logged inside SetTableFrom
                                    ' and the scan continues.
                                    Call SetTableFrom(ProductsTable, customsTable, theProductId, productChild, upCaseCustom, theCategory, CategoryList)
                                    If Len(onlyThisRecord) > 0 AndAlso theProductId = onlyThisRecord Then
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' The product counter is reset to the real child count, whatever the filter
                    ' kept.
                    If Not (theCounters Is Nothing) Then theCounters(XmlProducts) = theNode.ChildNodes.Count
                End If

                ' Empty tables give False even when the XML was read without error, for example
                ' when every product was filtered out.
                If ProductsTable.Rows.Count > 0 Then FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to set Product tables." & "|" & ex.Message, False, False, True, True)
                ' Rows written before an exception still count as a successful result.
                If ProductsTable.Rows.Count > 0 Then
                    FunctionResult = True
                    Exit Try
                End If
            End Try

            Return FunctionResult
        End Function

        ''' <summary>
        ''' Same as the overload above, but fills DisplayTableProcess, which is created on first use
        ''' and reused across calls.
        ''' </summary>
        Public Overloads Function GetTable(Optional upCaseCustom As Boolean = True,
                                           Optional addCaptionColumn As Boolean = False,
                                           Optional CategoryList As List(Of String) = Nothing,
                                           Optional addPrivateRecord As Boolean = True,
                                           Optional buildSmallTable As Boolean = False,
                                           Optional onlyThisRecord As String = Nothing) As Boolean
            ' Lets callers work with the shared DisplayTableProcess. The call below uses the
            ' default displayProgress True, so progress shows for full runs.
            Dim FunctionResult As Boolean = False

            Try
                ' The DataSet is created once. Later calls pass the same DataSet, which GetTable
                ' clears and refills.
                If DisplayTableProcess Is Nothing Then
                    DisplayTableProcess = New Data.DataSet
                End If
                If DisplayTableProcess Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- unable to allocate object Product tables.", False, False, True, True)
                    Exit Try
                End If

                FunctionResult = GetTable(DisplayTableProcess, upCaseCustom, addCaptionColumn, CategoryList, addPrivateRecord, buildSmallTable, onlyThisRecord)

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to set object Product tables." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Updates one row of DisplayTableProcess in place from the XML. Without an existing
        ''' DataSet, the full table is built instead. A record no longer in the XML returns False,
        ''' and its row stays.
        ''' </summary>
        Public Function UpdateTable(ByVal onlyThisRecord As String, Optional upCaseCustom As Boolean = False, Optional CategoryList As List(Of String) = Nothing) As Boolean
            ' Used after a single record changes, so the whole table need not be rebuilt. The
            ' CategoryList argument only decides whether the Categories column is filled. It does
            ' not filter the record out.
            Dim FunctionResult As Boolean = False
            Try
                If DisplayTableProcess Is Nothing Then
                    ' With no DataSet yet, a full build runs with upCaseCustom True and the other
                    ' defaults. The CategoryList and upCaseCustom of this call are not applied to
                    ' it.
                    FunctionResult = GetTable(True)
                    Exit Try
                End If

                ' The node is looked up by its id attribute under /Root/Products.
                Dim theNode As Xml.XmlNode = FindElement(XmlProductPath, XmlProduct, "id", onlyThisRecord)

                If Not (theNode Is Nothing) Then
                    Dim theCategory As ClassCategoryMgnt.ClassCategory = New ClassCategoryMgnt.ClassCategory(logActivity, "Service")
                    If Not (theCategory Is Nothing) Then
                        If Not (theCategory.SetFromXmlNode(Me, theNode)) Then
                            logIt("Unable to collect product categories from Xml: " & onlyThisRecord, False)
                        End If
                    End If

                    ' Tables.Item returns Nothing for a missing table name. In that case
                    ' SetTableFrom returns False without writing.
                    Dim ProductsTable As Data.DataTable = DisplayTableProcess.Tables.Item(XmlProducts)
                    Dim customsTable As Data.DataTable = DisplayTableProcess.Tables.Item("Customs")

                    FunctionResult = SetTableFrom(ProductsTable, customsTable, onlyThisRecord, theNode, upCaseCustom, theCategory, CategoryList, True)
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- updating Product tables from object operation failed: " & onlyThisRecord & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Search hits can be any node inside a product. GetParentNode climbs to the enclosing
        ''' Product before its row is built. A product hit more than once fails the unique id on the
        ''' later attempts and still appears once. Returns Nothing for a missing or empty result.
        ''' </summary>
        Public Function FormatedSearch(ByVal searchResult As List(Of Xml.XmlNode)) As Data.DataSet
            ' Each call makes a new DataSet, so the results of earlier searches are not touched.
            ' Rows get captions and a Categories column but no category values, because
            ' SetTableFrom is called here without a category object.
            Dim FunctionResult As Data.DataSet = Nothing
            Try
                If searchResult Is Nothing Then
                    logIt("No search result.", False)
                    Exit Try
                End If
                If searchResult.Count <= 0 Then
                    logIt("Empty search result.", False)
                    Exit Try
                End If

                Dim ProductsTable As Data.DataTable = Nothing
                Dim customsTable As Data.DataTable = Nothing

                Dim CategoryTableOnly As Data.DataSet = New Data.DataSet
                If CategoryTableOnly Is Nothing Then
                    logIt("Unable to allocate table to collect search result.", False)
                    Exit Try
                End If

                ' addCaptionColumn is True and no CategoryList is passed, so the Categories column
                ' exists but stays empty.
                If Not BuildTable(CategoryTableOnly, ProductsTable, customsTable, True) Then
                    logIt("Unable to build table to store search result.", False)
                    Exit Try
                End If

                Dim theAttr As Xml.XmlAttribute = Nothing
                Dim theNode As Xml.XmlNode = Nothing

                For Each elem As Xml.XmlNode In searchResult
                    If Not (elem Is Nothing) Then
                        ' GetParentNode climbs from the hit to the enclosing XmlProduct element. A
                        ' hit for which it returns Nothing is skipped.
                        theNode = GetParentNode(elem, XmlProduct)
                        If Not (theNode Is Nothing) Then
                            theAttr = CType(theNode.Attributes.GetNamedItem("id"), Xml.XmlAttribute)
                            If Not (theAttr Is Nothing) Then
                                SetTableFrom(ProductsTable, customsTable, theAttr.InnerText, theNode)
                            End If
                        End If
                    End If
                Next

                ' The DataSet is returned even when no row could be written, so callers must check
                ' the row count and not only for Nothing.
                FunctionResult = CategoryTableOnly
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- formated found Product data operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' The search dialog covers the whole document from /Root/. FormatedSearch then keeps only
        ''' hits that lie inside a product with an id.
        ''' </summary>
        Public Overloads Function DisplaySearch(Optional ByVal addedLabel As String = Nothing) As Data.DataSet
            Dim FunctionResult As Data.DataSet = Nothing
            Try
                FunctionResult = FormatedSearch(SearchDialog("/Root/", addedLabel))
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- searching formated Product data from Dialog operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Spaces around the search value are trimmed, and the upperCase flag is passed to
        ''' SearchInPath inverted. The result has the same shape as DisplaySearch.
        ''' </summary>
        Public Overloads Function Search(ByVal theValue As String,
             Optional ByVal upperCase As Boolean = True,
             Optional ByVal wholeText As Boolean = False,
             Optional ByVal thePath As String = "/Root/",
             Optional ByVal stopOnFirst As Boolean = True) As Data.DataSet
            Dim FunctionResult As Data.DataSet = Nothing
            Try
                FunctionResult = FormatedSearch(SearchInPath(Trim(theValue), False, Not (upperCase), wholeText, thePath, stopOnFirst))
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- searching Product data operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Returns True when theId is already in use. Callers react to True by calling GenerateId.
        ''' </summary>
        Private Function CheckUniqueId(ByVal theId As Long) As Boolean
            ' Each call rebuilds the id list from the XML. Ids pushed moments earlier, such as in
            ' the same import loop, are therefore seen.
            Dim FunctionResult As Boolean = False
            Try
                FunctionResult = CheckUniqueId(theId, GetXmlIds)
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- checking unique Product ID operation failed: " & CStr(theId) & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' A Nothing list throws, and the Catch returns False.
        ''' </summary>
        Public Function CheckUniqueId(ByVal theId As Long, ByVal theIdList As Dictionary(Of String, String)) As Boolean
            Dim FunctionResult As Boolean = False
            Try
                ' The ids are dictionary values, not keys, so ContainsValue scans them all. The
                ' comparison is on exact text: theId 42 matches "42" but not "042".
                FunctionResult = theIdList.ContainsValue(theId.ToString)

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- checking unique Product ID from list operation failed: " & CStr(theId) & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Collects the id attribute of each product under /Root/Products into one dictionary for
        ''' CheckUniqueId.
        ''' </summary>
        Private Function GetXmlIds() As Dictionary(Of String, String)
            Dim FunctionResult As Dictionary(Of String, String) = Nothing
            Try
                ' The dictionary returned by GetXmlColumns is used as the starting object, and
                ' GetAttributeList adds the id values into it.
                FunctionResult = GetXmlColumns("Columns")
                If Not (GetAttributeList(XmlProductPath, FunctionResult, "id")) Then
                    logIt("Unable to get recorded Product Id list from Xml database.", False)
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to get Id list from data file." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Returns a copy of the product's category, or Nothing when the product cannot be loaded
        ''' or has no category.
        ''' </summary>
        Public Function GetCategroriesFromXml(ByVal idProduct As Long) As ClassCategoryMgnt.ClassCategory
            ' Loads the product into a temporary object and copies its category into a new object.
            ' The caller can change the result without touching the loaded product.
            Dim FunctionResult As ClassCategoryMgnt.ClassCategory = Nothing
            Dim theObject As ClassProductView = Nothing
            Try
                theObject = New ClassProductView(logActivity,,, 0, 0, "Service")
                If theObject Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Product object." & "|" & CStr(idProduct), False, False, True, True)
                    Exit Try
                End If

                If Not (theObject.SetFromXml(Me, idProduct)) Then
                    logIt("Unable to access object from Xml Product values with this Id: " & CStr(idProduct), False)
                    Exit Try
                End If

                If Not (theObject.theCategory Is Nothing) Then
                    FunctionResult = New ClassCategoryMgnt.ClassCategory(logActivity, "Service")
                    If FunctionResult Is Nothing Then
                        logIt("Unable to allocate category object.", False)
                        Exit Try
                    End If
                    ' A failed copy is only logged. The new category object is still returned.
                    If Not (FunctionResult.CopyFrom(theObject.theCategory, True, False)) Then
                        logIt("Unable to copy category object content from Product: " & CStr(idProduct), False)
                    End If
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- getting Product categories list operation failed: " & CStr(idProduct) & "|" & ex.Message, False, False, True, True)
            Finally
                theObject = Nothing
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' A file that is not plain XML needs a password: the one given, or one asked for when
        ''' askConfirmation is True. Without one, or with an empty answer, Nothing is returned.
        ''' </summary>
        Public Function OpenXmlNodesFile(ByVal theFile As String, Optional askConfirmation As Boolean = False, Optional filePassword As String = Nothing) As XmlDataMgnt.XmlMgnt
            ' Opens another file as a separate XmlMgnt store for importing; this store's document
            ' is not touched. A plain XML file opens with whatever password was passed, possibly
            ' none.
            Dim FunctionResult As XmlDataMgnt.XmlMgnt = Nothing
            Try
                ' A missing file returns Nothing before any password handling.
                If Not IO.File.Exists(theFile) Then Exit Try

                Dim theXmlPassword As String = filePassword
                ' Both tests are evaluated with And. A password given by the caller skips the
                ' prompt, even for a file that is not plain XML.
                If Not XmlDataMgnt.IsXmlFile(theFile) And Len(theXmlPassword) <= 0 Then
                    If askConfirmation Then
                        logIt("Asking password to read the crypted Product file...", False)
                        ' Message 73 is the prompt text.
                        theXmlPassword = DialogText(LanguageMgnt.GetMessage(73),
                            Application.ProductName)
                        If Len(theXmlPassword) <= 0 Then
                            logIt("Password is empty. Unable to open and import the Product file: " & theFile, False)
                            Exit Try
                        End If

                        BusyMgnt.Busy("Import: " & theFile, False, False)
                        logIt("Openning the Product file with a password: " & theFile, False)

                    Else
                        ErrorListMgnt.AddError("Unable to open and import the Product file without password." & "|" & theFile, False, False, True, True)
                        Exit Try
                    End If
                End If
                ' The password is the one passed or typed. For a plain XML file it may be Nothing.
                FunctionResult = New XmlDataMgnt.XmlMgnt(theFile, False, , "Root", logActivity, theXmlPassword, False, , True)
                If FunctionResult Is Nothing Then
                    ErrorListMgnt.AddError("Unable to allocate new Xml object to import Product file content." & "|" & theFile, False, False, True, True)
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- opening Xml Product Nodes from file operation failed: " & ex.Message & "|" & theFile, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Copies every Product node from another store into this one. Unreadable nodes are
        ''' skipped. An id already used here is replaced before the push, so no existing record is
        ''' overwritten. This method does not call Save. Returns True when at least one node was
        ''' imported.
        ''' </summary>
        Public Overloads Function ImportXmlNodes(ByVal importNodes As XmlDataMgnt.XmlMgnt, Optional askConfirmation As Boolean = False) As Boolean
            ' Each node is loaded into a fresh object from the other store and pushed here through
            ' Import, which also updates the statistics. The loop goes on after a node fails.
            Dim FunctionResult As Boolean = False
            Dim theRootNodes As Xml.XmlNode = Nothing
            Dim ProductNode As Xml.XmlNode = Nothing
            Dim theProduct As ClassProductView = Nothing
            Dim importCounter As Integer = Nothing
            Try
                If importNodes Is Nothing Then
                    logIt("Unable to import Product content from null Xml object.", False)
                    Exit Try
                End If

                Dim thePath As String = XmlProductPath
                ' The import file must use the same Products path as this store. Other content in
                ' it is ignored.
                If Not importNodes.isPathExist(thePath) Then
                    logIt("Unable to load from file without Xml Product path: " & thePath, False)
                    Exit Try
                End If

                ' The confirmation prompt below shows this node's child count before anything is
                ' imported.
                theRootNodes = importNodes.GetNode(thePath)
                If theRootNodes Is Nothing Then
                    logIt("Unable to open the Xml root Product node from path: " & thePath, False)
                    Exit Try
                End If

                ' Ask confirmation before to proceed
                If askConfirmation Then
                    ' Only Yes proceeds. No and Cancel both abort.
                    If DialogYesNo(LanguageMgnt.GetClassLabel("AddressBook", 5) & vbCrLf & vbCrLf &
                    LanguageMgnt.GetClassLabel("AddressBook", 6) & theRootNodes.ChildNodes.Count, Nothing, MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
                        Exit Try
                    End If
                End If

                importCounter = 0
                For Each ProductNode In theRootNodes.ChildNodes
                    theProduct = New ClassProductView(logActivity,,, 0, 0, "Service")
                    If Not (theProduct Is Nothing) Then
                        ' The node is read through importNodes, so lookups made during
                        ' SetFromXmlNode refer to the source document.
                        If Not theProduct.SetFromXmlNode(importNodes, ProductNode) Then
                            logIt("Unable to initialize Product View from XmlNode.", False)
                            theProduct = Nothing
                            Continue For
                        End If

                        ' The ids are read again on each pass. Two nodes with the same id in the
                        ' import file are both kept: the second one gets a new Id from GenerateId.
                        If CheckUniqueId(theProduct.Id) Then
                            logIt("Product Id is not unique: " & CStr(theProduct.Id), False)
                            theProduct.GenerateId()
                        End If

                        ' After the id check no stored node shares this Id, so the delete step
                        ' inside PushToXml removes nothing.
                        If Me.Import(theProduct) Then
                            importCounter += 1
                            logIt("Successful of Product values setting from file: " & CStr(theProduct.Id), False)
                        End If
                    End If
                    theProduct = Nothing
                Next

                If importCounter > 0 Then
                    If askConfirmation Then
                        ' The count shown is the number of successful imports, which can be lower
                        ' than the count in the prompt.
                        DialogMessage(LanguageMgnt.GetClassLabel("AddressBook", 3) & CStr(importCounter))
                    End If
                    FunctionResult = True
                Else
                    logIt("Ending of import Product process: #" & CStr(importCounter), False)
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- importing Xml Product Nodes operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Opens the file, hands the store to the other overload, then drops the reference. The
        ''' imported data stays in memory until Save is called.
        ''' </summary>
        Public Overloads Function ImportXmlNodes(ByVal theFile As String, Optional askConfirmation As Boolean = False, Optional filePassword As String = Nothing) As Boolean
            Dim FunctionResult As Boolean = False
            Dim importNodes As XmlDataMgnt.XmlMgnt = Nothing
            Try
                importNodes = OpenXmlNodesFile(theFile, askConfirmation, filePassword)
                If importNodes Is Nothing Then
                    logIt("Unable to open Xml file to import Product content: " & theFile, False)
                    Exit Try
                End If

                FunctionResult = ImportXmlNodes(importNodes, askConfirmation)

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- importing Xml Product Nodes from file operation failed." & "|" & ex.Message, False, False, True, True)
            Finally
                If Not (importNodes Is Nothing) Then importNodes = Nothing
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Writes the listed products to a new file. Unknown ids are logged and skipped, so the
        ''' result is True even when none were found. It is False only for an empty argument or when
        ''' the root cannot be created.
        ''' </summary>
        Public Function SaveXmlNodes(ByVal idList As Collection, ByVal theFile As String) As Boolean
            ' Copies product nodes from this store into a new file. That file holds only the
            ' listed nodes under /Root/Products.
            Dim FunctionResult As Boolean = False
            Dim theXml As XmlDataMgnt.XmlMgnt = Nothing
            Try
                ' Or evaluates both sides, but Len(theFile) does not depend on idList, so a
                ' Nothing idList still leaves at this line.
                If idList Is Nothing Or Len(theFile) <= 0 Then Exit Try
                If idList.Count <= 0 Then Exit Try

                ' The destination is a new XmlMgnt on theFile. Nothing from this store is written
                ' to it unless CreateRoot succeeds.
                theXml = New XmlDataMgnt.XmlMgnt(theFile, False, , "Root", False, , False, , True)
                If theXml Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- allocating new Xml file destinatation operation failed." & "|" & theFile, False, False, True, True)
                    Exit Try
                End If

                ' Create new root
                If theXml.CreateRoot("Xml Product Nodes - " & Application.ProductName & " " & Application.ProductVersion) Then
                    Dim currentAutoLoadStact As Boolean = theXml.AutoFileLoading
                    Dim currentAutoSaveStact As Boolean = theXml.AutoFileSaving
                    ' Automatic loading and saving of the destination are off during the copy
                    ' loop, as in XmlSaveStats.
                    theXml.AutoFileLoading = False
                    theXml.AutoFileSaving = False
                    ' Create nodes supports if needed
                    theXml.isPathExist(XmlProductPath, True)
                    ' The path check above creates /Root/Products in the new file, so this node
                    ' exists for the copies.
                    Dim theProductsNode As Xml.XmlNode = theXml.GetNode(XmlProductPath)
                    ' For Each converts each Collection item to String, so ids stored as numbers
                    ' also work.
                    For Each idItem As String In idList
                        ' The source node is looked up in this store, not in the new file.
                        Dim ProductNode As Xml.XmlNode = FindElement(XmlProductPath, XmlProduct, "id", idItem)
                        If Not (ProductNode Is Nothing) Then
                            If Not theXml.CopyNode(XmlProductPath, ProductNode, theProductsNode) Then
                                logIt("Unable to add found Node to new destination: " & idItem, False)
                            End If
                        Else
                            logIt("Unable to find Node to new destination: " & idItem, False)
                        End If
                    Next
                    ' The caller's settings are back in place before the explicit SaveIt.
                    theXml.AutoFileLoading = currentAutoLoadStact
                    theXml.AutoFileSaving = currentAutoSaveStact

                    ' Save it
                    theXml.SaveIt(True)
                    FunctionResult = True
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- getting node list operation failed." & "|" & ex.Message, False, False, True, True)
            Finally
                If Not (theXml Is Nothing) Then theXml = Nothing
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' On a failed load, the fresh default object is still returned, not Nothing.
        ''' </summary>
        Public Function GetProduct(ByVal idProduct As Long) As ClassProductView
            ' The result is a ClassProductView unless an exception occurs. Callers must check its
            ' Id or fields to tell a found product from defaults.
            Dim FunctionResult As ClassProductView = Nothing
            Try
                FunctionResult = New ClassProductView(logActivity,,, 0, 0, "Service")
                If FunctionResult Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Product object. Getting it cancelled: " & CStr(idProduct), False, False, True, True)
                    Exit Try
                End If

                If Not (FunctionResult.SetFromXml(Me, idProduct)) Then
                    logIt("Getting cancelled. Unable to set object from Xml Product values with this Id: " & CStr(idProduct), False)
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- getting Product node operation failed: " & CStr(idProduct) & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Statistics are taken from the stored values before the node is removed. With dontSaveDB
        ''' True, the change stays in memory and True is returned without saving.
        ''' </summary>
        Public Function DeleteProduct(ByVal idProduct As Long, Optional ByVal dontSaveDB As Boolean = False) As Boolean
            Dim FunctionResult As Boolean = False
            Dim theCurrentProduct As ClassProductView = Nothing
            Try
                theCurrentProduct = New ClassProductView(logActivity,,, 0, 0, "Service")
                If theCurrentProduct Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Product object. Deletion cancelled.", False, False, True, True)
                    Exit Try
                End If

                ' An id that cannot be loaded returns False, and nothing is deleted or uncounted.
                If Not (theCurrentProduct.SetFromXml(Me, idProduct)) Then
                    logIt("Deletion cancelled. Unable to set object from Xml Product values with this Id: " & CStr(idProduct), False)
                    Exit Try
                End If

                ' Counters are lowered only after the node is actually gone, so a failed delete
                ' leaves them matching the XML.
                If theCurrentProduct.DeleteXmlNode(Me) Then
                    SubstractStatistics(theCurrentProduct)
                    If dontSaveDB Then
                        FunctionResult = True
                        Exit Try
                    End If
                    ' The result is that of Save, which is True in read-only mode even though
                    ' nothing is written.
                    FunctionResult = Save()
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- deleting Product operation failed: " & CStr(idProduct) & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' theDir is joined to the file names by plain concatenation, so it must end with a path
        ''' separator. When theLogoFile is given, the old logo file is deleted and the image is
        ''' extracted again from the written node file.
        ''' </summary>
        Public Function DisplayXml(ByVal idProduct As Long, ByVal theDir As String, Optional ByVal theXMLfile As String = "ProductNode.xml",
                                   Optional ByVal theLogoFile As String = Nothing, Optional displayPrivate As Boolean = True) As Boolean
            ' Writes one product to theDir & theXMLfile. Only when a logo name is given does it
            ' reopen that file to process it further. A non-positive id or an empty directory or
            ' file name returns False.
            Dim FunctionResult As Boolean = False
            Dim theCurrentProduct As ClassProductView = Nothing
            Try
                If idProduct <= 0 Then Exit Try
                If Len(theDir) <= 0 Then Exit Try
                If Len(theXMLfile) <= 0 Then Exit Try

                theCurrentProduct = New ClassProductView(logActivity,,, 0, 0, "Service")
                If theCurrentProduct Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Product object to push it to Xml file." & "|" & theXMLfile, True, False, True, True)
                    Exit Try
                End If

                ' displayPrivate is passed through, so WriteXmlNodeToFile decides whether a
                ' private record is written.
                If Not (theCurrentProduct.WriteXmlNodeToFile(Me, idProduct, theDir & theXMLfile, , displayPrivate)) Then
                    ' A private record held back with displayPrivate False is not logged as an
                    ' error.
                    If displayPrivate Then ErrorListMgnt.AddError(InfoLabel & "- unable to write object from Xml Product values with this Id." & "|" & CStr(idProduct), False, False, True, True)
                    Exit Try
                End If

                If Len(theLogoFile) > 0 Then
                    If IO.File.Exists(theDir & theLogoFile) Then
                        ' The old image file is removed first, so a product without an image does
                        ' not leave an earlier image file in place.
                        IO.File.Delete(theDir & theLogoFile)
                    End If
                    ' The node file just written is reopened as its own XmlMgnt, separate from
                    ' this store.
                    Dim rootXml As New XmlDataMgnt.XmlMgnt(theDir & theXMLfile, False, , "Root", False, , False, , True)
                    If rootXml Is Nothing Then
                        logIt("Unable to create Xml Product file: " & theDir & theXMLfile, False)
                    Else
                        ' In the node file the product element is the document element, so paths
                        ' start at "/" & XmlProduct instead of at /Root/Products.
                        Dim thePath As String = "/" & XmlProduct & "/"
                        rootXml.ChangeNotes(thePath)
                        ' A False return from SaveLogo is only logged. The web, custom and link
                        ' steps still run.
                        If Not rootXml.SaveLogo(thePath, theDir & theLogoFile) Then
                            logIt("No Product Image in Xml data", False)
                        End If
                        rootXml.CheckWeb(thePath)
                        rootXml.CheckCustom(thePath, "Customs")
                        If Not ExternalLinkMgnt.CheckXmlExternalLinks(rootXml, thePath) Then
                            logIt("No Product external links in Xml data: " & thePath, False)
                        End If
                    End If

                End If

                ' True once the node file is written. The logo and link steps only log when they
                ' fail.
                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- writing Xml object operation failed: " & CStr(idProduct) & "|" & ex.Message, False, False, True, True)
            Finally
                theCurrentProduct = Nothing
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Rebuilds the grid columns from the stored column choices. Returns False when none are
        ''' stored or they cannot be read.
        ''' </summary>
        Public Function UpdateColumnsTable(ByRef theGrid As DataGridView) As Boolean
            ' Clears rows and columns first, then adds one column per stored choice, in the order
            ' the dictionary yields its keys.
            Dim FunctionResult As Boolean = False
            Try
                If theGrid Is Nothing Then
                    Exit Try
                End If
                If theGrid.RowCount > 0 Then
                    theGrid.Rows.Clear()
                End If
                If theGrid.ColumnCount > 0 Then theGrid.Columns.Clear()

                ' GetXmlColumns returns Nothing without a current language. The For Each then
                ' throws, the Catch logs it, and False is returned.
                Dim theCol As Dictionary(Of String, String) = GetXmlColumns("Columns")
                For Each theElement In theCol.Keys
                    Call GridViewMgnt.AddColumn(theGrid, theCol.Item(theElement).ToString)
                Next

                If theGrid.ColumnCount > 0 Then
                    FunctionResult = True
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to update Product columns grid view." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Column choices live under
        ''' /Root/Preferences/Product/&lt;currentCountry&gt;/&lt;branchPath&gt;. Returns Nothing
        ''' without a current language.
        ''' </summary>
        Private Function GetXmlColumns(Optional branchPath As String = "Columns") As Dictionary(Of String, String)
            ' With True, isPathExist is asked to create a missing branch, so the first call for a
            ' country gives an empty dictionary. Keys are the element names, and values are the
            ' column names.
            Dim FunctionResult As Dictionary(Of String, String) = Nothing

            Try
                If LanguageMgnt.currentLanguage Is Nothing Then
                    logIt("Unable to process columns getting, current language is null: " & branchPath, False)
                    ' Exit Function skips the Return below and returns Nothing.
                    Exit Function
                End If
                ' Example: with currentCountry "English" and the default branch, the path is
                ' XmlPrefsProductPath & "/English/Columns".
                Dim xmlBranchPath As String = XmlPrefsProductPath & "/" & LanguageMgnt.currentLanguage.currentCountry & "/" & branchPath
                If isPathExist(xmlBranchPath, True) >= 0 Then
                    FunctionResult = New Dictionary(Of String, String)
                    If Not (GetValueList(xmlBranchPath, FunctionResult)) Then
                        logIt("Unable to get recorded Product columns from Xml: " & LanguageMgnt.currentLanguage.currentCountry & "/" & branchPath, False)
                    End If
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to get columns list from data file: " & LanguageMgnt.currentLanguage.currentCountry & "/" & branchPath & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' The branch is deleted and rewritten with only the checked names, numbered in dictionary
        ''' order. Example: Name True, Code False, Tax True gives Column1 = Name and Column2 = Tax,
        ''' so the numbers shift when a column is unchecked.
        ''' </summary>
        Private Function SetXmlColumns(ByVal theColumns As Dictionary(Of String, Boolean), Optional branchPath As String = "Columns") As Boolean
            ' The choices are stored per country, so each language keeps its own column set.
            Dim FunctionResult As Boolean = False

            Try
                If LanguageMgnt.currentLanguage Is Nothing Then
                    logIt("Unable to process columns setting, current language is null: " & branchPath, False)
                    Exit Function
                End If
                Dim theColumnCount As Integer = 0
                Dim xmlBranchPath As String = XmlPrefsProductPath & "/" & LanguageMgnt.currentLanguage.currentCountry & "/" & branchPath
                ' The old branch is removed only when it exists. The AddElement calls below
                ' recreate it with the new entries.
                If isPathExist(xmlBranchPath, False) > 0 Then
                    ' The branch element is removed from under the country node, taking all of its
                    ' ColumnN entries with it.
                    DeleteElement(XmlPrefsProductPath & "/" & LanguageMgnt.currentLanguage.currentCountry, branchPath)
                End If

                For Each theCol In theColumns.Keys
                    If theColumns.Item(theCol) Then
                        theColumnCount += 1
                        AddElement(xmlBranchPath, "Column" & theColumnCount, theCol, True)
                    End If
                Next
                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to get columns list from data file: " & LanguageMgnt.currentLanguage.currentCountry & "/" & branchPath & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Defaults are listed first, then every stored column is added or forced to checked. The
        ''' selection is saved when the dialog returns zero or more.
        ''' </summary>
        Public Function DisplayColumns(Optional theDefaultCol As Dictionary(Of String, Boolean) = Nothing,
                                       Optional branchPath As String = "Columns",
                                       Optional theTitleInfo As String = Nothing) As Boolean
            ' Builds the checklist from the caller's defaults plus the stored choices, shows it,
            ' and stores the result. The result is True only when the dialog returns zero or more
            ' and the write succeeds.
            Dim FunctionResult As Boolean = False

            Try
                Dim theColList As New Dictionary(Of String, Boolean)
                If theColList Is Nothing Then
                    logIt("Unable to allocate memory to display Product columns selection: " & branchPath, False)
                    Exit Function
                End If

                If Not (theDefaultCol Is Nothing) Then
                    For Each theCol In theDefaultCol.Keys
                        ' Defaults keep their given check state unless a stored choice names the
                        ' same column.
                        theColList.Add(theCol, theDefaultCol.Item(theCol))
                    Next
                End If

                Dim xmlColList As Dictionary(Of String, String) = GetXmlColumns(branchPath)
                If Not (xmlColList Is Nothing) Then
                    For Each theCol In xmlColList.Keys
                        ' Stored entries are matched on their value, the column name, not on their
                        ' ColumnN key.
                        If Not theColList.ContainsKey(xmlColList(theCol).ToString) Then
                            theColList.Add(xmlColList(theCol).ToString, True)
                        Else
                            theColList.Item(xmlColList(theCol).ToString) = True
                        End If
                    Next
                End If

                ' The dialog works on theColList, which is then written as it stands. A negative
                ' result leaves the stored choices unchanged.
                If DialogCheckList(theColList, theTitleInfo) >= 0 Then

                    Call BusyMgnt.Busy(Nothing, False, False)
                    FunctionResult = SetXmlColumns(theColList, branchPath)
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- unable to display Product columns list: " & branchPath & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Opens the product dialog in the given mode. Returns the product Id as text after a
        ''' successful add, duplicate or change. A delete, a cancel or a failure returns Nothing.
        ''' With displayWindow False, the dialog is not shown and the accepted branch runs on the
        ''' values pushed into it.
        ''' </summary>
        Public Overloads Function Display(Optional ByVal idProduct As Long = Nothing,
                                          Optional ByRef theMainDB As AddressBookManager = Nothing,
                                          Optional ByVal displayType As VbGUImgnt.displayDialogType =
                                          VbGUImgnt.displayDialogType.addDialog,
                                          Optional displayWindow As Boolean = True,
                                          Optional backgroundColor As String = Nothing,
                                          Optional acceptNewCategories As Boolean = True) As String
            ' The view mode has no branch after the dialog, so it returns Nothing and saves
            ' nothing. idProduct defaults to 0 through Nothing and is not read in add mode.
            Dim FunctionResult As String = Nothing
            Dim theWindow As ProductDialog = Nothing
            Dim theProductView As ClassProductView = Nothing

            Try
                logIt("Displaying Product interface: " & CInt(displayType), False)

                ' theMainDB is handed to the dialog. The other constructor arguments are fixed.
                theWindow = New ProductDialog(theMainDB,
                                                       logActivity,
                                                       False,
                                                       Nothing)
                If theWindow Is Nothing Then
                    ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new form to display Product/Service Editor|" & displayType.ToString, True, False, True, True)
                    Exit Try
                End If
                theWindow.acceptNewCategories = acceptNewCategories

                Select Case displayType
                    ' Duplicate reads the source product but leaves the store unchanged until the
                    ' add branch below pushes the copy.
                    Case VbGUImgnt.displayDialogType.duplicateDialog
                        logIt("Duplicating Product card.", False)
                        theProductView = New ClassProductView(logActivity,,, 0, 0, "Service")
                        If theProductView Is Nothing Then
                            ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Product object to duplicate it.|" & displayType.ToString, True, False, True, True)
                            Exit Try
                        End If
                        ' The fresh object's own Id is passed as setId, so the copy takes that Id,
                        ' when it is above zero, instead of the source's. A collision is resolved
                        ' by GenerateId before saving.
                        If Not (theProductView.SetFromXml(Me, idProduct,, theProductView.Id)) Then
                            logIt("Unable to access object from Xml Product values with this Id: " & CStr(idProduct), False)
                            Exit Try
                        End If

                        ' The copy is marked with an asterisk and gets a new creation date.
                        theProductView.Name &= "*"
                        theProductView.Created = Now

                        ' The button labels come from message ids, so the OK button names the
                        ' action it performs.
                        theWindow.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.duplicatedButton)
                    Case VbGUImgnt.displayDialogType.viewDialog
                        theProductView = New ClassProductView(logActivity,,, 0, 0, "Service")
                        If theProductView Is Nothing Then
                            ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Product object to view it.|" & displayType.ToString, True, False, True, True)
                            Exit Try
                        End If
                        If Not (theProductView.SetFromXml(Me, idProduct)) Then
                            logIt("Unable to view object from Xml Product values with this Id: " & CStr(idProduct), False)
                            Exit Try
                        End If

                        ' With OK hidden, viewing ends through Cancel, and nothing is written
                        ' afterwards.
                        theWindow.OK_Button.Visible = False
                        theWindow.Cancel_Button.Text = LanguageMgnt.GetMessage(userMessageID.okButton)
                    ' Delete loads the product, so the dialog shows what will be removed and
                    ' SubstractStatistics later receives the stored values.
                    Case VbGUImgnt.displayDialogType.deleteDialog
                        theProductView = New ClassProductView(logActivity,,, 0, 0, "Service")
                        If theProductView Is Nothing Then
                            ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Product object to delete it.|" & displayType.ToString, True, False, True, True)
                            Exit Try
                        End If
                        If Not (theProductView.SetFromXml(Me, idProduct)) Then
                            logIt("Unable to set object from Xml Product values with this Id: " & CStr(idProduct), False)
                            Exit Try
                        End If

                        theWindow.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.deleteButton)
                    ' The loaded object is shown in the dialog and later used for
                    ' SubstractStatistics, so it must hold the stored values when the dialog
                    ' opens.
                    Case VbGUImgnt.displayDialogType.changeDialog
                        theProductView = New ClassProductView(logActivity,,, 0, 0, "Service")
                        If theProductView Is Nothing Then
                            ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Product object to change it.|" & displayType.ToString, True, False, True, True)
                            Exit Try
                        End If
                        If Not (theProductView.SetFromXml(Me, idProduct)) Then
                            logIt("Unable to set object from Xml Product values with this Id: " & CStr(idProduct), False)
                            Exit Try
                        End If

                        theWindow.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.changeButton)
                    Case VbGUImgnt.displayDialogType.addDialog
                        ' There is no SetFromXml here. A new product starts from the constructor
                        ' defaults.
                        theProductView = New ClassProductView(logActivity,,, 0, 0, "Service")
                        If theProductView Is Nothing Then
                            ErrorListMgnt.AddError(InfoLabel & "- unable to allocate new Product object.|" & displayType.ToString, True, False, True, True)
                            Exit Try
                        End If
                        theWindow.OK_Button.Text = LanguageMgnt.GetMessage(userMessageID.newButton)

                        ' A new product starts with every stored column marked as a custom value
                        ' to show.
                        theWindow.customValueList = New Dictionary(Of String, Boolean)
                        ' Stored values are column names, and each becomes a key set to True.
                        Dim xmlColList As Dictionary(Of String, String) = GetXmlColumns("Columns")
                        If Not (xmlColList Is Nothing) AndAlso Not (theWindow.customValueList Is Nothing) Then
                            logIt("Updating columns selection list with custom values.", False)
                            For Each theCol In xmlColList.Values
                                If Not theWindow.customValueList.ContainsKey(theCol) Then
                                    theWindow.customValueList.Add(theCol, True)
                                Else
                                    theWindow.customValueList.Item(theCol) = True
                                End If
                            Next
                        End If
                End Select

                ' A displayType outside these five cases leaves theProductView Nothing. This call
                ' then throws and the Catch returns Nothing.
                If Not theProductView.PushToWindow(theWindow) Then
                    ErrorListMgnt.AddError("Push Product to Window dialog." & "|" & "Unable to update Window dialog from Product values.", True, False, True, True)
                    Exit Try
                End If

                If displayWindow Then theWindow.ShowDialog()
                ' Or evaluates both sides. With displayWindow False the dialog result does not
                ' matter and the accepted branch always runs.
                If theWindow.DialogResult = DialogResult.OK Or Not (displayWindow) Then
                    Select Case displayType
                        Case VbGUImgnt.displayDialogType.changeDialog
                            If theProductView Is Nothing Then Exit Try

                            logIt("Changing Product card.", False)

                            ' The old values are subtracted before SetFromWindow overwrites them.
                            ' Import then adds the new ones, and PushToXml replaces the node that
                            ' has the same Id.
                            SubstractStatistics(theProductView)
                            If theProductView.SetFromWindow(theWindow) Then
                                If Not (theWindow.customValueList Is Nothing) Then
                                    logIt("Exist custom values: use it to update columns view.", False)
                                    ' The choices made in the dialog replace the stored column set
                                    ' before the product is pushed.
                                    SetXmlColumns(theWindow.customValueList)
                                End If
                                ' Import replaces the stored node that has the same Id and adds
                                ' the new values to the counters.
                                If Not (Import(theProductView)) Then
                                    RestoreStatistics(idProduct)
                                    Exit Try
                                End If
                                logIt("Successful of Product card setting from Winow interface.", False)
                                ' The result of Save is not checked, and the Id is returned
                                ' whatever it reports.
                                Call Save()
                                FunctionResult = theProductView.Id.ToString
                            Else
                                ErrorListMgnt.AddError("Set Product from Window dialog." & "|" & "Unable to update Product values from Window dialog", True, False, True, True)
                                RestoreStatistics(idProduct)
                            End If

                        Case VbGUImgnt.displayDialogType.deleteDialog
                            If theProductView Is Nothing Then Exit Try

                            logIt("Deleting product/service card.", False)
                            ' A failed delete leaves both the XML and the counters as they were.
                            If Not (theProductView.DeleteXmlNode(Me)) Then
                                Exit Try
                            End If
                            ' Counters are lowered from the object as loaded before the dialog.
                            ' The delete path never calls SetFromWindow, so those are the stored
                            ' values.
                            SubstractStatistics(theProductView)
                            ' The deleted record's Id is not returned, so this mode always returns
                            ' Nothing.
                            Call Save()

                        Case VbGUImgnt.displayDialogType.addDialog, VbGUImgnt.displayDialogType.duplicateDialog
                            If Not (theProductView Is Nothing) Then
                                logIt("Adding product/service card.", False)

                                If theProductView.SetFromWindow(theWindow) Then

                                    If Not (theWindow.customValueList Is Nothing) Then
                                        logIt("Exist custom values: use it to update columns view.", False)
                                        SetXmlColumns(theWindow.customValueList)
                                    End If

                                    ' Ids are checked only for add and duplicate. A change keeps
                                    ' its Id so the stored node is replaced.
                                    If CheckUniqueId(theProductView.Id) Then
                                        logIt("Product Id is not unique: " & CStr(theProductView.Id), False)
                                        ' GenerateId gives the object a new Id. The returned
                                        ' string is that new Id, not the one shown in the dialog.
                                        theProductView.GenerateId()
                                    End If

                                    ' Import adds statistics only when the push succeeds, so a
                                    ' failed push leaves the counters unchanged.
                                    If Me.Import(theProductView) Then
                                        logIt("Successful of Product card setting from Winow interface.", False)
                                        Call Save()
                                        FunctionResult = theProductView.Id.ToString
                                    End If
                                End If
                            End If
                    End Select
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- displaying product/service window operation failed: " & displayType.ToString & "|" & ex.Message, False, False, True, True)
            Finally
                ' The window is disposed on every path, including early exits from the Try.
                theWindow?.Dispose()
                theWindow = Nothing
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Each row becomes a new product, and rows without a Name are skipped. The store is saved
        ''' once after all rows. True is returned unless an exception occurs.
        ''' </summary>
        Public Function Import(theTable As DataGridView) As Boolean
            ' Each row is read through ClassProductView.Import and pushed with the default replace
            ' mode. No CheckUniqueId runs here, so a new object whose Id equals a stored one
            ' replaces that node.
            Dim FunctionResult As Boolean = False
            Dim theProduct As ClassProductView = Nothing

            Try
                If theTable Is Nothing Then Exit Try

                Dim rowsCount As Integer = 0
                Dim totalRows As Integer = theTable.Rows.Count
                For Each contactRow As DataGridViewRow In theTable.Rows
                    If totalRows > 0 Then
                        rowsCount += 1
                        ' Example: row 3 of 8 gives Math.Round(37.5, 0), which is 38, so "38%
                        ' import..." is shown.
                        BusyMgnt.Busy(CStr(Math.Round(((rowsCount) / totalRows) * 100, 0)) & "% import...", False, False)
                    End If

                    theProduct = New ClassProductView(logActivity,,, 0, 0, "Service")
                    If theProduct Is Nothing Then
                        ErrorListMgnt.AddError(InfoLabel & "- importing data operation failed. Unable to allocate new Product object: " & contactRow.Index, True, False, True, True)
                    Else
                        If theProduct.Import(contactRow) Then

                            ' A failed push is only logged, and the loop continues with the next
                            ' row.
                            If Not (Me.Import(theProduct)) Then
                                logIt("Unsuccessful of imported Product data to XML file: " & contactRow.Index, False)
                            End If
                        End If
                    End If
                    theProduct = Nothing
                Next
                ' A single Save covers every imported row.
                BusyMgnt.Busy(LanguageMgnt.GetMessage(58), False, False)
                Call Save()
                FunctionResult = True
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- importing Product data from Grid operation failed." & "|" & ex.Message, False, False, True, True)
            Finally
                theProduct = Nothing
            End Try
            Return FunctionResult
        End Function

        ''' <summary>
        ''' Statistics are added only when the push succeeds. With the default dontDeletePrevious
        ''' False, a stored node with the same Id is replaced.
        ''' </summary>
        Public Function Import(theProduct As ClassProductView, Optional dontDeletePrevious As Boolean = False) As Boolean
            ' The object overload of AddStatistics runs, so the Products total rises along with
            ' the field counters. When a node is replaced, the old values are not subtracted here.
            ' The change branch of Display does that before calling.
            Dim FunctionResult As Boolean = False
            Try
                If theProduct Is Nothing Then Exit Try

                ' With dontDeletePrevious True, PushToXml is told not to delete a stored node that
                ' has the same Id.
                FunctionResult = theProduct.PushToXml(Me, dontDeletePrevious)
                If FunctionResult Then
                    If Not AddStatistics(theProduct) Then
                        logIt("Error on updating Product statistic of imported data.", False)
                    End If
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(InfoLabel & "- importing values from Product object operation failed." & "|" & ex.Message, False, False, True, True)
            End Try
            Return FunctionResult
        End Function

    End Class

End Module
