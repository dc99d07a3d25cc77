''' <summary>
''' The layouts of the main window, the contact card and the company card: each is built from the
''' program's start and shows each of its pages, with the page's grids on screen, without an error.
''' </summary>
Public Class LayoutTests
    Inherits ProgramTest

    ' thePage is the page shown, and each grid of it is shown whole inside its window.
    Private Shared Sub Shows(theWindow As Form, thePage As TabPage, ParamArray theGrids As DataGridView())
        ' Pending messages are processed so the tab switch and layout are done before any bounds
        ' are read.
        Harness.Pump(50)
        ' The page's parent must be a TabControl; DirectCast throws otherwise.
        Assert.Same(thePage, DirectCast(thePage.Parent, TabControl).SelectedTab)
        Assert.True(thePage.Visible, thePage.Name)
        ' Screen coordinates put the window and grids nested in panels into one system for the
        ' comparison below.
        Dim theArea As System.Drawing.Rectangle = theWindow.RectangleToScreen(theWindow.ClientRectangle)
        For Each theGrid As DataGridView In theGrids
            ' The size floors catch a grid that docking has squeezed to nearly nothing; the
            ' message names page and grid.
            Assert.True(theGrid.Visible AndAlso theGrid.Width > 100 AndAlso theGrid.Height > 40, thePage.Name & "/" & theGrid.Name)
            ' Contains requires the whole grid rectangle inside the client area, so a grid clipped
            ' on any side fails.
            Assert.True(theArea.Contains(theGrid.RectangleToScreen(theGrid.ClientRectangle)), thePage.Name & "/" & theGrid.Name & " off the window")
        Next
    End Sub

    <Fact>
    Public Sub TheMainWindowShowsItsFivePages()
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        ' KeyPreview lets the form see keys before its controls do.
        Assert.Same(theMain.MenuApplication, theMain.MainMenuStrip)
        Assert.True(theMain.KeyPreview)
        ' Each tuple is tool button, page and grid, read back below as Item1 to Item3.
        Dim thePages = {(theMain.ToolButtonContact, theMain.TabPageContact, theMain.DataGridContact),
                        (theMain.ToolButtonCompany, theMain.TabPageCompany, theMain.DataGridCompany),
                        (theMain.ToolButtonInvoice, theMain.TabPageInvoice, theMain.DataGridInvoice),
                        (theMain.ToolButtonProspect, theMain.TabPageProspect, theMain.DataGridProspect),
                        (theMain.ToolButtonProduct, theMain.TabPageProduct, theMain.DataGridProduct)}
        ' Reversed, the walk runs from Product to Contact and ends on the contact page.
        For Each thePage In thePages.Reverse()
            thePage.Item1.PerformClick()
            Shows(theMain, thePage.Item2, thePage.Item3)
        Next
    End Sub

    ' Companies' Email, on its tool bar's second row, opens its menu from its arrow, pressed through the
    ' bar's own mouse handling.
    <Fact>
    Public Sub ASplitButtonOnTheToolBarsSecondRowOpensItsMenuFromItsArrow()
        Dim theBook As String = Harness.NewBook()
        Harness.AddCompanies(theBook, "Acme")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.ToolButtonCompany.PerformClick()
        Harness.Pump(50)
        Dim theButton As ToolStripSplitButton = theMain.ToolCompanyEmail
        ' Bounds are relative to the tool bar, so a Top of at least one button height means the
        ' button sits below the first row.
        Assert.True(theButton.Bounds.Top >= theButton.Height, "not on the second row")
        ' Three pixels in from the right edge, at mid-height, is the split button's arrow; with
        ' Right 200, Top 25 and Height 24 the point is (197, 37), in the bar's coordinates.
        Dim theArrow As New MouseEventArgs(MouseButtons.Left, 1, theButton.Bounds.Right - 3, theButton.Bounds.Top + theButton.Height \ 2, 0)
        ' The move comes first so the bar knows which item is under the pointer; down and up then
        ' make the click.
        For Each theEvent As String In {"OnMouseMove", "OnMouseDown", "OnMouseUp"}
            Harness.Run(theMain.ToolCompany, theEvent, theArrow)
        Next
        Assert.True(theButton.DropDown.Visible, "the menu is not open")
        ' Closed so the open drop-down does not outlive the test.
        theButton.DropDown.Close()
    End Sub

    <Fact>
    Public Sub TheContactCardShowsItsPagesToAddAndToChange()
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        ' The first pass adds MARTIN; the second changes that record to DURAND.
        For Each theName As String In {"MARTIN", "DURAND"}
            ' The answer is registered before the tool button opens the dialog modally; it then
            ' runs on the dialog once it is shown.
            Harness.Answer(Of ContactDialog)(Sub(d)
                                                 d.ButtonDetails.PerformClick()
                                                 ' Each page button switches the tab, which Shows
                                                 ' checks with the page's grids.
                                                 Shows(d, d.TabDetail, d.DataGridColleague, d.DataGridCustom)
                                                 d.ButtonHistory.PerformClick()
                                                 Shows(d, d.TabHistory, d.DataGridHistory)
                                                 d.ButtonLink.PerformClick()
                                                 Shows(d, d.TabLink, d.DataGridLink)
                                                 d.ButtonInvoice.PerformClick()
                                                 Shows(d, d.TabInvoice, d.DataGridInvoice)
                                                 d.ButtonIdentity.PerformClick()
                                                 Shows(d, d.TabIdentity, d.DataGridEmail, d.DataGridPhone)
                                                 d.TextLastname.Text = theName
                                                 d.OK_Button.PerformClick()
                                             End Sub)
            ' Change acts on the record added in the first pass, the only one in the new book.
            If theName = "MARTIN" Then theMain.ToolContactAdd.PerformClick() Else theMain.ToolContactChange.PerformClick()
        Next
        ' A single row proves the change replaced the record rather than adding one; cell 0 holds
        ' the last name.
        Assert.Equal("DURAND", theMain.DataGridContact.Rows.Cast(Of DataGridViewRow).Single().Cells(0).Value)
    End Sub

    <Fact>
    Public Sub TheCompanyCardShowsItsPagesToAddAndToChange()
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        theMain.ToolButtonCompany.PerformClick()
        For Each theName As String In {"Acme", "Acme Ltd"}
            ' The same add-then-change walk as for contacts, on the company page selected above.
            Harness.Answer(Of CompanyDialog)(Sub(d)
                                                 d.ButtonDetails.PerformClick()
                                                 Shows(d, d.TabDetail, d.DataGridColleague, d.DataGridCustom)
                                                 d.ButtonHistory.PerformClick()
                                                 Shows(d, d.TabHistory, d.DataGridHistory)
                                                 d.ButtonInvoice.PerformClick()
                                                 Shows(d, d.TabInvoice, d.DataGridInvoice)
                                                 d.ButtonIdentity.PerformClick()
                                                 Shows(d, d.TabIdentity, d.DataGridPhone)
                                                 d.TextCompany.Text = theName
                                                 d.OK_Button.PerformClick()
                                             End Sub)
            If theName = "Acme" Then theMain.ToolCompanyAdd.PerformClick() Else theMain.ToolCompanyChange.PerformClick()
        Next
        ' Every cell is searched, so the test does not depend on which column shows the name.
        Assert.Contains(theMain.DataGridCompany.Rows.Cast(Of DataGridViewRow).Single().Cells.Cast(Of DataGridViewCell), Function(c) "Acme Ltd".Equals(c.Value))
    End Sub

    ' The invoice card's and the product card's command bars, docked left, stack Cancel at the bottom, OK
    ' above it and the separator above OK, each in its own place, so a click on OK validates; the product
    ' card's name and reference boxes are wide enough to type in.
    <Fact>
    Public Sub TheInvoiceAndProductCardsShowOKAboveCancelAndTheProductsNameBox()
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        ' In a left-docked bar, Bottom <= Top means one item lies wholly above another; the
        ' message shows all three bounds if the order is wrong.
        Dim OKAboveCancel As Action(Of ToolStripItem, ToolStripItem, ToolStripItem) =
            Sub(theOK, theCancel, theSeparator) Assert.True(theOK.Bounds.Bottom <= theCancel.Bounds.Top AndAlso theSeparator.Bounds.Bottom <= theOK.Bounds.Top,
                                                            theSeparator.Bounds.ToString & " " & theOK.Bounds.ToString & " " & theCancel.Bounds.ToString)
        theMain.ToolButtonInvoice.PerformClick()
        Harness.Answer(Of InvoiceDialog)(Sub(d)
                                             OKAboveCancel(d.OK_Button, d.Cancel_Button, d.ToolBarCommandSeparator)
                                             ' Cancel closes the dialog without saving, leaving
                                             ' the book unchanged.
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        ' The click opens the dialog that the answer registered above handles.
        theMain.ToolInvoiceAdd.PerformClick()
        theMain.ToolButtonProduct.PerformClick()
        Harness.Answer(Of ProductDialog)(Sub(d)
                                             OKAboveCancel(d.OK_Button, d.Cancel_Button, d.ToolBarCommandSeparator)
                                             ' Minimum widths of 120 for the name and 90 for the
                                             ' reference; the message shows both bounds.
                                             Assert.True(d.TextProduct.Width >= 120 AndAlso d.TextReference.Width >= 90, "no room to type the name " & d.TextProduct.Bounds.ToString & " " & d.TextReference.Bounds.ToString)
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.ToolProductAdd.PerformClick()
    End Sub

    ' The network client's command bar, docked left, keeps Fermer and Aide apart, so a click on Aide opens the
    ' help page; the phone campaign's name box is wide enough to type in.
    <Fact>
    Public Sub TheNetworkClientShowsHelpApartFromCloseAndTheCampaignsNameBox()
        Dim theBook As String = Harness.NewBook()
        ' The book holds one contact, so the campaign below has a record to select.
        Harness.AddContacts(theBook, "07200;Aubenas;Ardeche;France")
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        theMain.BaseMenuItemSearchNetwork.PerformClick()
        ' Using closes the client before the campaign dialog is opened.
        Using theClient As AddressBookClient = Application.OpenForms.OfType(Of AddressBookClient).Single
            Harness.Pump(50)
            ' Any overlap of the two bounds would put Fermer and Aide in the same place.
            Assert.False(theClient.ToolMainCommandExit.Bounds.IntersectsWith(theClient.ButtonHelp.Bounds), theClient.ToolMainCommandExit.Bounds.ToString & " " & theClient.ButtonHelp.Bounds.ToString)
        End Using
        ' The campaign is built on the selected contacts.
        theMain.DataGridContact.SelectAll()
        Harness.Answer(Of AddressBookCampaign)(Sub(d)
                                                   Assert.True(d.TextCampaignName.Width >= 190, "no room to type the name " & d.TextCampaignName.Bounds.ToString)
                                                   d.OK_Button.PerformClick()
                                               End Sub)
        theMain.ToolContactPhoneCampaign.PerformClick()
    End Sub

End Class
