''' <summary>
''' Record parts (categories, links, history) written to and read from a record's XML node as the
''' view classes do, and the licence refusing every key.
''' </summary>
Public Class RecordsTests

    ''' <summary>
    ''' Answer drives the category window: the Sub fills and confirms the window that
    ''' DisplaySelected opens, and the Function's result comes back as isDone. The list starts with
    ''' Client and Supplier. VIP is added and Client is ticked. The selection is then expected to
    ''' hold both of them, with Client as the main category.
    ''' </summary>
    <Fact>
    Public Sub CategoryAddedInItsDialogIsSelectedAndKeptInTheRecordNode()
        ' The second argument, Service, is the category the object falls back to: the end of this
        ' test shows it returning when a record node has no categories.
        Dim theCategory As New LibraryGlobal.ClassCategoryMgnt.ClassCategory(False, "Service")
        Dim isDone As Boolean = Answer(Sub(theForm)
                                               Find(Of TextBox)(theForm, "TextNewCategory").Text = "VIP"
                                               Click(theForm, "ButtonAddCategory")
                                               Dim theList As CheckedListBox = Find(Of CheckedListBox)(theForm, "ListCategory")
                                               ' Only Client is ticked by hand. The assertion on
                                               ' CategorySelected shows VIP is selected as well, so
                                               ' a category added with ButtonAddCategory joins the
                                               ' selection by itself.
                                               theList.SetItemChecked(theList.Items.IndexOf("Client"), True)
                                               Click(theForm, "OK_Button")
                                           End Sub,
                                           Function() theCategory.DisplaySelected(New List(Of String) From {"Client", "Supplier"}, "Contact categories", Nothing))
        Assert.True(isDone)
        Assert.Equal({"Client", "VIP"}, theCategory.CategorySelected)
        Assert.Equal("Client", theCategory.Category)

        ' The card's combo: its items are the selection, its text the main category.
        Dim theCombo As New ComboBox
        ' PushSelectedToStripCombo fills the combo and puts the main category, Client, in its
        ' text. Typing VIP and calling SetSelectedFromStripCombo makes VIP the main category. That
        ' is why the XML written next starts with VIP.
        Assert.True(theCategory.PushSelectedToStripCombo(theCombo))
        Assert.Equal("Client", theCombo.Text)
        theCombo.Text = "VIP"
        Assert.True(theCategory.SetSelectedFromStripCombo(theCombo))
        Assert.Equal("VIP", theCategory.Category)

        ' Written under the record node, main category first, then read back from the node.
        Dim theDoc As New Xml.XmlDocument
        Dim theNode As Xml.XmlNode = theDoc.CreateElement("Contact")
        ' The first argument is Nothing and the path names the record element. Still, the nodes
        ' land directly under theNode as Categories/Category. The main category is written first,
        ' so the order is VIP then Client, not the order of the selection.
        Assert.True(theCategory.PushToXml(Nothing, "Contacts/Contact", theNode))
        Assert.Equal({"VIP", "Client"}, theNode.SelectNodes("Categories/Category").Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
        Dim theRead As New LibraryGlobal.ClassCategoryMgnt.ClassCategory(False, "Service")
        ' A second object with the same fallback reads the node. The first Category element
        ' becomes Category, and all of them, in file order, become CategorySelected.
        Assert.True(theRead.SetFromXmlNode(Nothing, theNode))
        Assert.Equal("VIP", theRead.Category)
        Assert.Equal({"VIP", "Client"}, theRead.CategorySelected)

        ' One object is refilled for every record: a record without categories gets the default back.
        Dim theEmpty As Xml.XmlNode = theDoc.CreateElement("Contact")
        ' theRead still holds the previous record's two categories. Reading an empty Contact node
        ' must clear the selection and restore Service as the main category, or one record's
        ' categories would carry over into the next.
        Assert.True(theRead.SetFromXmlNode(Nothing, theEmpty))
        Assert.Empty(theRead.CategorySelected)
        Assert.Equal("Service", theRead.Category)
        ' An empty selection writes no Categories element at all under the node.
        Assert.True(theRead.PushToXml(Nothing, "Contacts/Contact", theEmpty))
        Assert.Null(theEmpty.SelectSingleNode("Categories"))
    End Sub

    <Fact>
    Public Sub LinkAndHistoryEntryAreStoredInTheRecordNodeAndReadBack()
        Dim theDoc As New Xml.XmlDocument
        Dim theNode As Xml.XmlNode = theDoc.CreateElement("Company")

        Dim theLinks As New LibraryGlobal.ExternalLinkMgnt.ClassExternalLinkList(False)
        ' AddLinkValue returns True for a filled value. It returns False for a value made only of
        ' a space, so a single link is written and later read back.
        Assert.True(theLinks.AddLinkValue("Site", "www.example.org", LibraryGlobal.ExternalLinkMgnt.ExternalType.web))
        Assert.False(theLinks.AddLinkValue("Empty", " ", LibraryGlobal.ExternalLinkMgnt.ExternalType.web))
        Dim theHistories As New LibraryGlobal.HistoryView.ClassHistoryList(False)
        ' Every field is set, including a time of day on the date, so the read-back below can
        ' compare each one, hours and minutes included.
        Dim theEntry As New LibraryGlobal.HistoryView.ClassHistoryView(False) With {
            .Status = LibraryGlobal.HistoryView.HistoryStatus.InfoPhone, .StatusLabel = "Phone call",
            .Information = "Campaign : 00:05:12", .aDate = New Date(2024, 3, 5, 14, 30, 0)}
        Assert.True(theHistories.Add(theEntry))
        ' The two lists get different path forms, one from /Root and one relative. Both write
        ' under theNode: the links as ExternalLinks/Link with LinkLabel and Data children, and the
        ' history under Historical, which is read back below.
        Assert.True(theLinks.PushToXml(Nothing, "/Root/Companies/Company", theNode, False))
        Assert.True(theHistories.PushToXml(Nothing, "Companies/Company", theNode, False))

        ' The names the program's own table code reads (CompanyMgnt: ExternalLinks, LinkLabel, Data).
        Assert.Equal("www.example.org", theNode.SelectSingleNode("ExternalLinks/Link/Data").InnerText)
        Assert.Equal("Site", theNode.SelectSingleNode("ExternalLinks/Link/LinkLabel").InnerText)

        Dim theReadLinks As New LibraryGlobal.ExternalLinkMgnt.ClassExternalLinkList(False)
        Assert.True(theReadLinks.SetFromXmlNode(theNode.SelectSingleNode("ExternalLinks")))
        Dim theLink As LibraryGlobal.ExternalLinkMgnt.ClassExternalLink = theReadLinks.LinkList.Values.Single()
        ' The link was added as ExternalType.web and reads back as ExternalType.Website.
        Assert.Equal(LibraryGlobal.ExternalLinkMgnt.ExternalType.Website, theLink.Type)
        Assert.Equal("Site", theLink.Label)
        Assert.Equal("www.example.org", theLink.Data)

        ' The list is indexed by entry Id, so theEntry.Id finds the copy read from the Historical
        ' node.
        Dim theReadHistories As New LibraryGlobal.HistoryView.ClassHistoryList(False, False)
        Assert.True(theReadHistories.SetFromXmlNode(theNode.SelectSingleNode("Historical"), True))
        Dim theRead As LibraryGlobal.HistoryView.ClassHistoryView = theReadHistories.HistoryList(theEntry.Id)
        Assert.Equal(LibraryGlobal.HistoryView.HistoryStatus.InfoPhone, theRead.Status)
        Assert.Equal("Phone call", theRead.StatusLabel)
        Assert.Equal("Campaign : 00:05:12", theRead.Information)
        ' The date survives the XML round trip unchanged, time of day included.
        Assert.Equal(theEntry.aDate, theRead.aDate)

        ' An entry whose id is held is added under a new id (merging a company's history into a contact's).
        Assert.True(theReadHistories.Add(theEntry))
        ' Adding theEntry again, whose Id is already a key of HistoryList, neither fails nor
        ' replaces: the list grows to two. Adding theLink again to the read link list likewise
        ' gives two links.
        Assert.Equal(2, theReadHistories.HistoryList.Count)
        theReadLinks.Add(theLink)
        Assert.Equal(2, theReadLinks.LinkList.Count)
    End Sub

    <Fact>
    Public Sub CardGridsGiveBackTheHistoryAndTheLinks()
        ' The status texts are in the order the list converts through. PushToGrid and
        ' SetHistoryListFromGrid both take this collection to turn HistoryStatus into the combo
        ' text and back. The last item, Phone call, is the one InfoPhone shows as.
        Dim theStatusList As New Collection From {"Untracked", "New", "Current", "Out of date", "Deprecated", "Obsolete", "Phone call"}
        Dim theHistories As New LibraryGlobal.HistoryView.ClassHistoryList(False)
        theHistories.Add(New LibraryGlobal.HistoryView.ClassHistoryView(False) With {.Status = LibraryGlobal.HistoryView.HistoryStatus.InfoPhone, .Information = "Called"})
        ' The grid is built with the column names the card uses. The status combo is cell index 2,
        ' and its items are the same status texts, so the pushed value and the edited one are both
        ' in its list.
        Dim theGrid As New DataGridView
        theGrid.Columns.Add("HistoryID", "Id")
        theGrid.Columns.Add("ColActionDate", "Date")
        Dim theColumn As New DataGridViewComboBoxColumn With {.Name = "ColActionStatus"}
        theColumn.Items.AddRange(theStatusList.Cast(Of Object).ToArray())
        theGrid.Columns.Add(theColumn)
        theGrid.Columns.Add("ColActionInfo", "Information")
        theHistories.PushToGrid(theGrid, theStatusList)
        Assert.Equal("Phone call", theGrid.Rows(0).Cells(2).Value)
        ' Only the combo text is changed. Reading the grid back turns Obsolete into
        ' HistoryStatus.Obsolete, while the untouched Information text is kept.
        theGrid.Rows(0).Cells(2).Value = "Obsolete"
        Assert.True(theHistories.SetHistoryListFromGrid(theGrid, theStatusList))
        Dim theEntry As LibraryGlobal.HistoryView.ClassHistoryView = theHistories.HistoryList.Values.Single()
        Assert.Equal(LibraryGlobal.HistoryView.HistoryStatus.Obsolete, theEntry.Status)
        Assert.Equal("Called", theEntry.Information)

        ' A link row keeps its label (not a grid column) when it comes back to the list.
        Dim theLinks As New LibraryGlobal.ExternalLinkMgnt.ClassExternalLinkList(False)
        ' The file link is added as ExternalType.ItFile. After the grid round trip its Type reads
        ' ExternalType.File.
        theLinks.AddLinkValue("Report", "/tmp/report.odt", LibraryGlobal.ExternalLinkMgnt.ExternalType.ItFile)
        Dim theLinkGrid As New DataGridView
        For Each theName As String In {"LinkId", "LinkDate", "LinkType", "LinkCategory", "Link", "LinkParameters", "LinkNotes"}
            theLinkGrid.Columns.Add(theName, theName)
        Next
        ' GetRow gives one row's values for the seven columns named above. Parameters is cell
        ' index 5 (LinkParameters), the only cell edited.
        theLinkGrid.Rows.Add(theLinks.LinkList.Values.Single().GetRow)
        theLinkGrid.Rows(0).Cells(5).Value = "--read-only"
        ' The grid has no label column, yet Report is still the label after SetLinkListFromGrid,
        ' and the Parameters cell's new text is taken in.
        Assert.True(theLinks.SetLinkListFromGrid(theLinkGrid))
        Dim theLink As LibraryGlobal.ExternalLinkMgnt.ClassExternalLink = theLinks.LinkList.Values.Single()
        Assert.Equal(LibraryGlobal.ExternalLinkMgnt.ExternalType.File, theLink.Type)
        Assert.Equal("Report", theLink.Label)
        Assert.Equal("--read-only", theLink.Parameters)
    End Sub

    <Fact>
    Public Sub EveryLicenceKeyIsRefusedAndTheFreeEditionStays()
        ' A folder with a GUID in its name (format N, no dashes) keeps the key files of runs
        ' apart. The Finally block removes it with its content even when an assertion fails.
        Dim theFolder As String = Path.Combine(Path.GetTempPath(), "records-licence-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(theFolder)
        Try
            ' A licence made without any key is the free edition: IsNone is set, Id is 0 and the
            ' edition label starts with Shareware.
            Dim theLicence As New LibraryGlobal.LicenceKeyManagement.ClassLicence(False)
            Assert.True(theLicence.IsNone)
            Assert.Equal("0", theLicence.Id.ToString)
            Assert.StartsWith("Shareware", theLicence.GetLabelEdition())

            ' The key-entry window keeps what was entered; SaveKeys writes it.
            Dim isEntered As Boolean = Answer(Sub(theForm)
                                                      Find(Of TextBox)(theForm, "TextLabel1").Text = "Ann Smith"
                                                      Find(Of TextBox)(theForm, "TextKey1").Text = "ABCD-1234"
                                                      Find(Of TextBox)(theForm, "TextKey2").Text = "EFGH-5678"
                                                      Click(theForm, "OK_Button")
                                                  End Sub,
                                                  Function() theLicence.GetDialog(AddUser:=True, AddDemo:=True, CancelAdvert:=True, RemoveDurationProtection:=False,
                                                                                  VersionMention:=Nothing, BuyAdress:=Nothing))
            Assert.True(isEntered)
            Dim theKeyFile As String = Path.Combine(theFolder, "Licence.lic")
            ' SaveKeys writes what the window took in to the given path, and the entered key
            ' appears in the file as text.
            Assert.True(theLicence.SaveKeys(theKeyFile))
            Assert.Contains("ABCD-1234", File.ReadAllText(theKeyFile))

            ' No file, key or signature validates.
            File.WriteAllText(Path.Combine(theFolder, "Other.lic"), "<Licence><Key1>X</Key1><Signature>00</Signature></Licence>")
            Dim theCurrent As New LibraryGlobal.LicenceKeyManagement.ClassLicence(False)
            ' Three cases are tried: the file SaveKeys wrote, the hand-written one and a path with
            ' no file. OpenKeys returns False for each. CheckLicence for a module then fails too,
            ' and IsNone stays set.
            For Each theFile As String In {theKeyFile, Path.Combine(theFolder, "Other.lic"), Path.Combine(theFolder, "Missing.lic")}
                Assert.False(theCurrent.OpenKeys(theFile))
            Next
            Assert.False(theCurrent.CheckLicence("Contacts"))
            Assert.True(theCurrent.IsNone)

            ' The Help menu's edition test changes the edition in memory only: still the free edition.
            theCurrent.AppEditionIndex = LibraryGlobal.LicenceKeyManagement.EditionIndex.ContactAddressLogo
            Assert.True(theCurrent.IsNone)
            Assert.StartsWith("Shareware", theCurrent.GetLabelEdition())
            Assert.Equal(2, theCurrent.GetLabelEditionListPremium.Count)

            ' The contact server's own licence (ContactServerMgnt.OpenNetRequestDB: the Server edition,
            ' no key) passes the edition filters.
            Dim theServer As New LibraryGlobal.LicenceKeyManagement.ClassLicence With {.IsNone = False, .AppEditionIndex = LibraryGlobal.LicenceKeyManagement.EditionIndex.Server}
            Assert.True(theServer.IsProfessional AndAlso theServer.IsEnterprise)
        Finally
            Directory.Delete(theFolder, True)
        End Try
    End Sub

End Class
