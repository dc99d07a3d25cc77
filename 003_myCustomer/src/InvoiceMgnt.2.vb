' Exports one invoice record from an XML store to its own file, optionally reducing its addresses
' and grid to a simpler form, and manages the invoice XML database. The database class loads or
' creates the file at construction, saves it with a refreshed record count, and registers French
' and English labels under shared message numbers. It can also test invoice ids, copy a chosen set
' of invoice nodes into a new XML file, and pull the category out of a stored invoice. Both the
' single-record export and the multi-record export turn the store's AutoFileLoading and
' AutoFileSaving flags off while they work and set them back to their earlier values afterwards.
Imports System.IO
Imports System.Linq
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Color
Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Runtime.CompilerServices

Imports LibraryGlobal
Imports LibraryGlobal.AddressMgnt
Imports LibraryGlobal.PeopleMgnt
Imports LibraryGlobal.AppMgnt
Imports LibraryGlobal.ClassCompany
Imports LibraryGlobal.DataBaseMgnt
Imports LibraryGlobal.DictionaryMgnt
Imports LibraryGlobal.DocumentMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.FileSystemLib
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.ListViewMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.ScreenMgnt
Imports LibraryGlobal.ScreenMgnt.ClassScreenOption
Imports LibraryGlobal.ToolMgnt
Imports LibraryGlobal.ClassCategoryMgnt
Imports LibraryGlobal.ClassBasicRecordInfo
Imports LibraryGlobal.DateMgnt
Imports LibraryGlobal.XmlDataMgnt

Imports LibraryHTTP.HTTPMgnt

Imports LibraryOfficeConverter.DocumentConvert


Partial Module InvoiceMgnt

    Partial Class ClassInvoiceView
        Inherits ClassLogIt

#Region "Write data"
        ''' <summary>
        ''' Finds the invoice whose "id" attribute equals idBill under /Root/theRoot, deep-clones
        ''' it, optionally simplifies the clone, and writes the clone to theFile. Returns False when
        ''' any lookup fails, when a private record is refused, or when writing fails; otherwise it
        ''' returns what WriteNodeToFile reports.
        ''' </summary>
        Public Overloads Function WriteXmlNodeToFile(ByRef theXml As XmlMgnt, idBill As Long, theFile As String, Optional theRoot As String = "Invoices", Optional simplyOutput As Boolean = False, Optional displayPrivate As Boolean = True) As Boolean
            Dim exportResult As Boolean = False

            ' These early exits come before the flags are saved, so they change nothing and return
            ' the default False. Or evaluates both operands, so idBill is still tested when theXml
            ' is Nothing.
            If theXml Is Nothing Or idBill <= 0 Then Exit Function
            If Len(theFile) <= 0 Then Exit Function

            ' The current flag values are kept so that the Finally block can put them back on
            ' every path out of the Try, including the Exit Function and Exit Try branches below.
            Dim initAutoFileLoading As Boolean = theXml.AutoFileLoading
            Dim initAutoFileSaving As Boolean = theXml.AutoFileSaving

            Try
                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False
                logIt("Values setting Load & Save to false: " & theXml.AutoFileLoading & "-" & theXml.AutoFileSaving)

                Dim theXmlPath As String = "/Root/" & theRoot

                ' The main path is treated as missing only for a negative result. The invoice
                ' sub-path below needs a strictly positive result, so a result of zero passes here
                ' but stops there.
                If theXml.isPathExist(theXmlPath) < 0 Then
                    Exit Function
                Else
                    logIt("Xml main node exist: " & theXmlPath)
                End If

                Dim theSubPath As String = theXmlPath & "/" & XmlInvoice

                If theXml.isPathExist(theSubPath, False, Nothing, -1) <= 0 Then
                    Exit Function
                Else
                    logIt("Xml Invoice node exist: " & XmlInvoice)
                End If

                ' Matches on the string form of idBill. For example, idBill 42 looks for an
                ' invoice element whose id attribute is "42".
                Dim theXmlNode As XmlNode = theXml.FindElement(theXmlPath, XmlInvoice, "id", idBill.ToString)

                If theXmlNode IsNot Nothing Then
                    logIt("Xml Invoice node is found: " & idBill.ToString)
                Else
                    theXmlNode = Nothing
                    Exit Function
                End If

                ' A Personal attribute blocks the export only when its text converts to True and
                ' displayPrivate is False. A record with no such attribute is always exported.
                ' Text that CBool cannot convert raises an exception, which goes to the Catch
                ' block and makes the method return False.
                Dim thePersonal As XmlAttribute = theXmlNode.Attributes.GetNamedItem("Personal")
                If thePersonal IsNot Nothing Then
                    If CBool(thePersonal.InnerText) And displayPrivate = False Then
                        logIt("Xml Invoice node witing is stopped. Private record is not authorized.")
                        ' Leaving through Exit Try keeps exportResult at False and still runs the
                        ' Finally block that restores the flags.
                        Exit Try
                    End If
                End If

                ' A deep clone is detached from the loaded document, so the simplification steps
                ' below change only the exported copy and never the stored record.
                Dim theOutputNode As XmlNode = theXmlNode.CloneNode(True)

                If simplyOutput Then
                    ' Searches only for a direct child named Addresses. When there is none, the
                    ' address simplification is skipped but the grid is still simplified.
                    Dim theAddressNode As XmlNode = theOutputNode.SelectSingleNode("Addresses")

                    If theAddressNode IsNot Nothing Then
                        SetSimplifiedAddress(theXml, theAddressNode, XmlShipper)
                        SetSimplifiedAddress(theXml, theAddressNode, XmlRecipient)
                        SetSimplifiedAddress(theXml, theAddressNode, XmlDelivry)
                    End If

                    SetSimplifiedGrid(theXml, theOutputNode, "Grid")
                End If

                ' The method's result is WriteNodeToFile's result, because it is the only place
                ' where exportResult is set.
                exportResult = WriteNodeToFile(theOutputNode, theFile)

            Catch ex As Exception
                ' On an exception the error is recorded with the invoice id, exportResult stays
                ' False, and the flags are still restored.
                addError(InfoLabel & "- writing Xml node to file failed: " & idBill & "|" & ex.Message)
            Finally
                theXml.AutoFileLoading = initAutoFileLoading
                theXml.AutoFileSaving = initAutoFileSaving
                logIt("Xml values setting Load & Save to default: " & theXml.AutoFileLoading & "-" & theXml.AutoFileSaving)
            End Try

            Return exportResult

        End Function

#End Region

    End Class

    Partial Public Class ClassInvoiceDB
        Inherits XmlMgnt

#Region "Properties"

        ''' <summary>
        ''' Invoice views kept in a SortedDictionary, so enumerating it returns them in the order of
        ''' their string keys.
        ''' </summary>
        Public InvoiceList As SortedDictionary(Of String, ClassInvoiceView) = Nothing
        Public theCounters As Dictionary(Of String, Integer) = Nothing

        Public Property theMetrics As DataSet = Nothing
        Public Property DisplayTableProcess As DataSet = Nothing


        ''' <summary>
        ''' Public change flag. Nothing in the methods shown here reads it or sets it.
        ''' </summary>
        Public Property isChanged As Boolean = False

#End Region

#Region "New &  Save"

        ''' <summary>
        ''' Sets up the store before loading: loading is manual and saving is automatic. It resolves
        ''' the file path, creates a default root when the file is missing, loads and decrypts the
        ''' file, saves at once if the attribute checks report true, and always finishes by
        ''' refreshing the statistics. Any exception is recorded and leaves a partly set-up object.
        ''' </summary>
        Public Sub New(Optional theFile As String = Nothing, Optional theFolder As String = Nothing, Optional uncryptValue As String = Nothing, Optional traceActivity As Boolean = False, Optional updateMsg As Boolean = False, Optional readOnlyMode As Boolean = False)
            MyBase.New

            Try

                AutoFileLoading = False
                AutoFileSaving = True

                logActivity = traceActivity
                isReadOnlyAccess = readOnlyMode
                InfoLabel = XmlInvoice

                ' Check values
                theXmlFile = theFile
                ' The password is set before the file is loaded, so it is available when the file
                ' is read.
                SetPassword(uncryptValue)

                ' Labels are registered before the file is loaded, so they exist even when loading
                ' fails.
                SetDefaultLabels(XmlInvoiceDB, updateMsg)

                If Len(theXmlFile) <= 0 Then
                    ' With no file name, the path is the checked folder, or the documents path
                    ' when no folder is given, followed by "Invoice.xml". For example, with
                    ' theFile and theFolder both empty, the result is GetDocumentsPath &
                    ' "Invoice.xml".
                    theXmlFile = If(Len(theFolder) > 0, CheckPath(theFolder, Nothing), GetDocumentsPath) & "Invoice.xml"
                End If

                ' For a new file, a default root is built in memory under the companies path,
                ' stamped with this object's Id. LoadTheFile then runs against that path.
                If Not File.Exists(theXmlFile) Then
                    CreateDefaultRoot(XmlRootSep & XmlCompanies, Id.ToString)
                End If

                ' Load DB
                If LoadTheFile(theXmlFile, uncryptValue) Then
                    logIt("Invoice Database from: " & theXmlFile)

                    ' Or, unlike OrElse, always runs both checks, so the id and date attributes
                    ' are both examined. A single save follows when either check returns True.
                    If CheckAttributeID("/Root/") Or CheckAttributesDate("/Root/") Then
                        SaveIt(True, uncryptValue)
                    End If

                End If

                ' Update metrics
                UpdateStats()

            Catch ex As Exception
                addError(InfoLabel & "- new object: " & theFile & "|" & ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Refreshes the count attribute on the invoice container, then saves with the current
        ''' password and an Id_ prefix. Read-only mode skips the write but still returns True. A
        ''' failed SaveIt or an exception returns False.
        ''' </summary>
        Public Function Save(Optional uncryptValue As String = Nothing) As Boolean
            Dim resultValue = False

            Try

                ' An empty argument keeps the password that is already set. Only a non-empty value
                ' replaces it.
                If Len(uncryptValue) > 0 Then SetPassword(uncryptValue)

                If Not isReadOnlyAccess Then

                    Dim theXmlNode As XmlNode = GetNode(XmlInvoicePath)
                    ' The count attribute is set to the number of direct child nodes, so a
                    ' container holding three invoice elements gets the value "3" before the
                    ' write.
                    If theXmlNode IsNot Nothing Then SetAttribute(theXmlNode, XmlCount, theXmlNode.ChildNodes.Count.ToString)
                    If Not SaveIt(True, PasswordValue, prefix:=Id.ToString & "_") Then
                        logIt("Unable to save Invoice database content to" & If(Len(PasswordValue) > 0, " encrypted ", " ") & "file.")
                        Exit Try
                    End If

                End If

                resultValue = True

            Catch ex As Exception
                addError(InfoLabel & "- saving Invoice data operation failed." & "|" & ex.Message)
            End Try

            Return resultValue

        End Function

#End Region

#Region "Default lists"

        ''' <summary>
        ''' French and English use the same message numbers, so a label added for one language needs
        ''' the same number in the other. Numbers 16, 26, 27 and 29 are not set here.
        ''' </summary>
        Private Function SetDefaultLabels(Optional theInfoLabel As String = "Invoice", Optional updateMsg As Boolean = False) As Boolean
            Dim resultValue = False

            Try

                If currentLanguage IsNot Nothing Then

                    Dim theLanguage As String = "France"

                    If Not currentLanguage.SetClassTitle(theInfoLabel, "Facturation", theLanguage, True, updateMsg) Then
                        addError(theInfoLabel & "- unable to set default class title: " & updateMsg & "|Invoice")
                    End If

                    currentLanguage.SetClassMessage(theInfoLabel, 1, "Référence commande", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 2, "Affaire suivie par", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 3, "Date de livraison", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 4, "Valable jusqu'au", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 5, "FAB", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 6, "N° Pro Forma", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 7, "Transaction Paypal n°", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 8, "Mode de paiement", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 9, "TVA non applicable, article 293B du CGI", theLanguage, True, updateMsg)


                    currentLanguage.SetClassMessage(theInfoLabel, InvoiceTypeLanguageIndex, "Devis", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 11, "Facture", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 12, "Reçu", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 13, "Commande", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 14, "Livraison", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 15, "L'adresse a été mise à jour depuis la fiche modifiée.", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 17, "Réf. Client", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 18, "Compte", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 19, "Facturation", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, InvoiceStatusLanguageIndex, "Indéfini", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 21, "En cours", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 22, "Reporté", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 23, "Terminé", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 24, "Gratuit", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 25, "Impayé", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 28, "Voulez-vous créer une facture de cette fiche ? Elle est d'abord enregistrée.", theLanguage, True, updateMsg)

                    currentLanguage.SetClassMessage(theInfoLabel, 30, "Service Professionel", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 31, "Test & Démonstration", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 32, "Industrie", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 33, "Banque & Finance", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 34, "Secteur Public & Militaire", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 35, "Media & Audiovisuel", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 36, "Santé", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 37, "Partenaire & Intégrateur", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 38, "Assurance", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 39, "Distribution", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 40, "Pharma & Science de la Vie", theLanguage, True, updateMsg)

                    InvoiceMgnt.ClassInvoiceIdCategory(CategoryLevel.Category) = 30
                    InvoiceMgnt.ClassInvoiceIdCategory(CategoryLevel.Specialty) = 40

                    theLanguage = "English"

                    If Not currentLanguage.SetClassTitle(theInfoLabel, XmlInvoice, theLanguage, True, updateMsg) Then
                        addError(theInfoLabel & "- unable to set default class title: " & updateMsg & "|Invoice")
                    End If

                    currentLanguage.SetClassMessage(theInfoLabel, 1, "Order Reference", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 2, "Folowed by", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 3, "Delivry date", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 4, "Valid until", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 5, "FAB", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 6, "Pro Forma Number", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 7, "Paypal transaction n°", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 8, "Payment type", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 9, "Tax code", theLanguage, True, updateMsg)

                    currentLanguage.SetClassMessage(theInfoLabel, InvoiceTypeLanguageIndex, XmlQuote, theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 11, XmlInvoice, theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 12, XmlReceipt, theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 13, XmlOrder, theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 14, XmlDelivry, theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 15, "The address was refreshed from the changed card.", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 17, "Customer ID", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 18, "Account", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 19, "Billing", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, InvoiceStatusLanguageIndex, XmlUndefined, theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 21, XmlWorking, theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 22, XmlDiffered, theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 23, XmlFinished, theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 24, XmlFreecharge, theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 25, "Outstanding", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 28, "Do you want to make an invoice from this card? It is saved first.", theLanguage, True, updateMsg)

                    currentLanguage.SetClassMessage(theInfoLabel, 30, "Professional Service", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 31, "Test & Demonstration", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 32, "Industry", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 33, "Bank & Finance", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 34, "Governement & Military", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 35, "Media & Entertaiment", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 36, "Health", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 37, "Partner & Resseler", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 38, "Insurance", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 39, "Retail", theLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(theInfoLabel, 40, "Pharma & Life Science", theLanguage, True, updateMsg)

                    resultValue = True
                End If

            Catch ex As Exception
                addError(InfoLabel & "- setting default invoice class labels operation failed." & "|" & ex.Message)
            End Try

            Return resultValue

        End Function

#End Region

#Region "Check NODE"

        ''' <summary>
        ''' Gets the current id list from the file and checks it with the public overload. The
        ''' result is True when the id is already present among the stored ids.
        ''' </summary>
        Private Function CheckUniqueId(theId As Long) As Boolean
            Dim resultValue As Boolean = False

            Try
                resultValue = CheckUniqueId(theId, GetXmlIds)
            Catch ex As Exception
                addError(InfoLabel & "- checking unique invoice ID operation failed: " & theId & "|" & ex.Message)
            End Try

            Return resultValue

        End Function

        Public Function CheckUniqueId(theId As Long, theIdList As Dictionary(Of String, String)) As Boolean
            Dim resultValue As Boolean = False

            Try
                ' Compares against the dictionary's values, not its keys, using the id's string
                ' form. A Nothing list raises an exception, which is logged and returns False.
                resultValue = theIdList.ContainsValue(theId.ToString)
            Catch ex As Exception
                addError(InfoLabel & "- checking unique invoice ID from list operation failed: " & theId & "|" & ex.Message)
            End Try

            Return resultValue

        End Function

#End Region

#Region "Get NODE"

        ''' <summary>
        ''' Starts from the "Columns" dictionary and adds the id attribute of each invoice under the
        ''' invoice path. When GetAttributeList fails, the list built so far is still returned, not
        ''' Nothing.
        ''' </summary>
        Private Function GetXmlIds() As Dictionary(Of String, String)
            Dim theIdList As Dictionary(Of String, String) = Nothing

            Try

                theIdList = GetXmlColumns("Columns")

                If Not GetAttributeList(XmlInvoicePath, theIdList, "id") Then
                    logIt("Unable to get recorded Invoice Id list from Xml database.")
                    Exit Try
                End If

            Catch ex As Exception
                addError(InfoLabel & "- unable to get Id list from data file." & "|" & ex.Message)
            End Try

            Return theIdList

        End Function


        ''' <summary>
        ''' Builds a new XML file that holds copies of the invoices whose ids are in idList, then
        ''' writes it to theFile. Returns True once the root is created and the save has been
        ''' called. Ids that are not found, or whose copy fails, are only logged and do not change
        ''' the result.
        ''' </summary>
        Public Function SaveXmlNodes(idList As Collection, theFile As String) As Boolean

            Dim resultValue As Boolean = False
            Dim theXml As XmlMgnt = Nothing
            Dim theSourceNode As XmlNode

            Try
                ' Or evaluates both operands. An empty or Nothing list, or an empty file name,
                ' exits with False before any file object is created.
                If idList Is Nothing Or Len(theFile) <= 0 Then Exit Try
                If idList.Count <= 0 Then Exit Try

                theXml = New XmlMgnt(theFile, False, Nothing, "Root", False, Nothing, False, Nothing, True)
                If theXml Is Nothing Then
                    logIt("Unable to allocate new Xml object to export to: " & theFile)
                    Exit Try
                End If

                ' The root title includes the application's product name and version, and the root
                ' is stamped with this database's Id. If CreateRoot fails, nothing is copied and
                ' the result stays False.
                If theXml.CreateRoot("Xml Invoice Nodes - " & Application.ProductName & " " & Application.ProductVersion, , Id.ToString) Then
                    Dim theInitAutoFileLoading As Boolean = theXml.AutoFileLoading
                    Dim theInitAutoFileSaving As Boolean = theXml.AutoFileSaving

                    ' The new store's flags are turned off for the whole copy loop and restored
                    ' just before the single explicit SaveIt call.
                    theXml.AutoFileLoading = False
                    theXml.AutoFileSaving = False
                    ' The return value is ignored. The destination node is fetched right after
                    ' this call and is used as the target for every copy.
                    theXml.isPathExist(XmlInvoicePath)

                    Dim theDestinationNode As XmlNode = theXml.GetNode(XmlInvoicePath)

                    ' Each Collection item is converted to String for the loop variable. Each id
                    ' is then looked up in this database, not in the new file.
                    For Each theId As String In idList
                        theSourceNode = FindElement(XmlInvoicePath, XmlInvoice, "id", theId)
                        If theSourceNode IsNot Nothing Then
                            If Not theXml.CopyNode(XmlInvoicePath, theSourceNode, theDestinationNode) Then
                                logIt("Unable to add found Node to new destination: " & theId)
                            End If
                        Else
                            logIt("Unable to find Node to new destination: " & theId)
                        End If
                    Next

                    theXml.AutoFileLoading = theInitAutoFileLoading
                    theXml.AutoFileSaving = theInitAutoFileSaving
                    ' The export is written with SaveIt's default arguments, so no password is
                    ' passed here.
                    theXml.SaveIt()

                    resultValue = True
                End If

            Catch ex As Exception
                addError(InfoLabel & "- getting node list operation failed." & "|" & ex.Message)
            Finally
                ' Only drops the local reference. The Try block has already saved the file at this
                ' point.
                If theXml IsNot Nothing Then theXml = Nothing
            End Try

            Return resultValue

        End Function

#End Region

#Region "Get File"

        ''' <summary>
        ''' Loads the invoice with the given id into a temporary view and returns a new category
        ''' copied from it. Returns Nothing when the invoice cannot be loaded or has no category.
        ''' </summary>
        Public Function GetCategroriesFromXml(idInvoice As Long) As ClassCategory
            Dim theCategroyFromXml As ClassCategory = Nothing

            Dim theInvoice As ClassInvoiceView = Nothing

            Try
                theInvoice = New ClassInvoiceView(logActivity)
                If theInvoice Is Nothing Then
                    addError(InfoLabel & "- unable to allocate new Invoice object." & "|" & idInvoice)
                    Exit Try
                End If

                ' Reads from this database (Me) under the XmlInvoices container. A False result
                ' stops the method with Nothing and logs the id.
                If Not theInvoice.SetFromXml(Me, idInvoice, XmlInvoices, 0) Then
                    logIt("Unable to access object from Xml Invoice values with this Id: " & idInvoice)
                    Exit Try
                End If

                If theInvoice.theCategory IsNot Nothing Then

                    ' The new category is created with logging and XmlService before the copy is
                    ' made.
                    theCategroyFromXml = New ClassCategory(logActivity, XmlService)
                    If theCategroyFromXml Is Nothing Then
                        logIt("Unable to allocate category object.")
                        Exit Try
                    End If

                    ' A failed copy is only logged. The category object already created is still
                    ' returned, possibly without all the invoice's values.
                    If Not theCategroyFromXml.CopyFrom(theInvoice.theCategory, True, False) Then
                        logIt("Unable to copy category object content from Invoice: " & idInvoice)
                    End If

                End If

            Catch ex As Exception
                addError(InfoLabel & "- getting Invoice categories list operation failed: " & idInvoice & "|" & ex.Message)
            Finally
                ' The temporary invoice view is released on every path. Only the copied category
                ' leaves the method.
                theInvoice = Nothing
            End Try

            Return theCategroyFromXml

        End Function

#End Region


    End Class

End Module
