' Handles the Display and Help menu items of the address book form. Each Display item pairs two
' handlers. Its Click handler flips the item's own Checked state and saves it through
' PreferencesMgnt. Flipping Checked raises its CheckStateChanged handler, which applies the state
' either to the split containers of the tab selected in TabDatabase or to a form-wide bar. Because
' the layout work sits in CheckStateChanged, any code that sets Checked changes the layout without
' saving a preference. Help items open pages or dialogs through AddressBookGeneric, AppMgnt and
' EmailMgnt, and every handler reports exceptions from its Try block to ErrorListMgnt instead of
' letting them escape.
Imports System.Drawing.Imaging
Imports System.Net.Mail
Imports System.Windows.Forms.DataVisualization.Charting
Imports LibraryGlobal
Imports Thought.vCards
Imports vb = Microsoft.VisualBasic

Partial Public Class AddressBookForm
    Inherits Form

#Region "Main Display Option Event Handler"

    ''' <summary>
    ''' Applies the graph overview state to the selected tab: checked expands Panel2 of that tab's
    ''' metric split container, unchecked collapses it. It runs on every change of Checked,
    ''' including the toggles made in DisplayMenuGraphOverview_Click. Saving is left to that Click
    ''' handler, which calls SaveDisplayMetricsPrefs afterwards.
    ''' </summary>
    Private Sub DisplayMenuGraphOverview_CheckStateChanged(sender As Object, e As EventArgs) Handles DisplayMenuGraphOverview.CheckStateChanged
        Try
            ' With no pages there is nothing to lay out, so it returns before SelectedTab is read.
            If TabDatabase.TabPages.Count <= 0 Then Return
            ' When no tab is selected, the page at index 1 is selected first, so that the Select
            ' Case below has a name to match.
            If TabDatabase.SelectedTab Is Nothing Then TabDatabase.SelectedTab = TabDatabase.TabPages(1)

            ' Tabs are matched by Name, so a selected page whose name equals none of the five
            ' pages leaves the layout unchanged.
            Select Case TabDatabase.SelectedTab.Name
                Case TabPageContact.Name
                    Select Case DisplayMenuGraphOverview.Checked
                        Case True : SplitContainerContactMetric.Panel2Collapsed = False
                        Case False : SplitContainerContactMetric.Panel2Collapsed = True
                    End Select
                    ' Called only after the collapse state is set, so it runs against the new
                    ' layout of the contact tab.
                    SetIconContactSplit()

                Case TabPageCompany.Name
                    Select Case DisplayMenuGraphOverview.Checked
                        Case True : SplitContainerCompanyMetric.Panel2Collapsed = False
                        Case False : SplitContainerCompanyMetric.Panel2Collapsed = True
                    End Select
                    SetIconCompanySplit()

                Case TabPageInvoice.Name
                    Select Case DisplayMenuGraphOverview.Checked
                        Case True : SplitContainerInvoiceMetric.Panel2Collapsed = False
                        Case False : SplitContainerInvoiceMetric.Panel2Collapsed = True
                    End Select
                    SetIconInvoiceSplit()

                Case TabPageProspect.Name
                    Select Case DisplayMenuGraphOverview.Checked
                        Case True : SplitContainerProspectMetric.Panel2Collapsed = False
                        Case False : SplitContainerProspectMetric.Panel2Collapsed = True
                    End Select
                    SetIconProspectSplit()

                Case TabPageProduct.Name
                    Select Case DisplayMenuGraphOverview.Checked
                        Case True : SplitContainerProductMetric.Panel2Collapsed = False
                        Case False : SplitContainerProductMetric.Panel2Collapsed = True
                    End Select
                    SetIconProductSplit()

            End Select

        Catch ex As Exception
            ' The log entry holds the selected tab's name, or an empty string when no tab is
            ' selected, then "|" and the exception message.
            ErrorListMgnt.AddError("AddressBookDlg- setting Check graph overview operation failed: " & If(TabDatabase.SelectedTab IsNot Nothing, TabDatabase.SelectedTab.Name, "") & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the graph overview in one of two modes, chosen by whether Panel1 of the selected
    ''' tab's metric split container is visible. In both modes, the change to Checked raises
    ''' CheckStateChanged, which expands or collapses the metric Panel2 before this method
    ''' continues. The new state is then saved once for whichever tab was handled.
    ''' </summary>
    Private Sub DisplayMenuGraphOverview_Click(sender As Object, e As EventArgs) Handles DisplayMenuGraphOverview.Click
        Try
            If TabDatabase.TabPages.Count <= 0 Then Return
            If TabDatabase.SelectedTab Is Nothing Then TabDatabase.SelectedTab = TabDatabase.TabPages(1)

            Select Case TabDatabase.SelectedTab.Name
                Case TabPageContact.Name
                    ' Panel1 of the metric split is visible. The outer split's Panel1 is forced
                    ' open and Checked is inverted. If the metrics list item is unchecked, the
                    ' metric Panel1 is then collapsed. Example: graph checked and list unchecked
                    ' gives Checked False, then Panel2 collapse, then a request to collapse
                    ' Panel1.
                    If SplitContainerContactMetric.Panel1Collapsed = False Then
                        'Maximized metric panel
                        SplitContainerContact.Panel1Collapsed = False
                        DisplayMenuGraphOverview.Checked = Not DisplayMenuGraphOverview.Checked
                        If DisplayMenuMetricsList.Checked = False Then SplitContainerContactMetric.Panel1Collapsed = True
                    Else
                        'Minimized metric panel
                        SplitContainerContact.Panel1Collapsed = Not SplitContainerContact.Panel1Collapsed
                        ' Panel1 of the metric split is collapsed. The outer Panel1 is toggled and
                        ' Checked is set to its visibility. Example: a collapsed outer Panel1
                        ' opens, Checked becomes True, and CheckStateChanged expands the metric
                        ' Panel2. If Checked already had that value, no CheckStateChanged event is
                        ' raised.
                        DisplayMenuGraphOverview.Checked = Not SplitContainerContact.Panel1Collapsed
                    End If

                ' Same two-mode rule as the contact tab, applied to the company split containers.
                Case TabPageCompany.Name
                    If SplitContainerCompanyMetric.Panel1Collapsed = False Then
                        'Maximized metric panel
                        SplitContainerCompany.Panel1Collapsed = False
                        DisplayMenuGraphOverview.Checked = Not DisplayMenuGraphOverview.Checked
                        If DisplayMenuMetricsList.Checked = False Then SplitContainerCompanyMetric.Panel1Collapsed = True
                    Else
                        'Minimized metric panel
                        SplitContainerCompany.Panel1Collapsed = Not SplitContainerCompany.Panel1Collapsed
                        DisplayMenuGraphOverview.Checked = Not SplitContainerCompany.Panel1Collapsed
                    End If

                ' Same two-mode rule, applied to the invoice split containers.
                Case TabPageInvoice.Name
                    If SplitContainerInvoiceMetric.Panel1Collapsed = False Then
                        'Maximized metric panel
                        SplitContainerInvoice.Panel1Collapsed = False
                        DisplayMenuGraphOverview.Checked = Not DisplayMenuGraphOverview.Checked
                        If DisplayMenuMetricsList.Checked = False Then SplitContainerInvoiceMetric.Panel1Collapsed = True
                    Else
                        'Minimized metric panel
                        SplitContainerInvoice.Panel1Collapsed = Not SplitContainerInvoice.Panel1Collapsed
                        DisplayMenuGraphOverview.Checked = Not SplitContainerInvoice.Panel1Collapsed
                    End If

                ' Same two-mode rule, applied to the prospect split containers.
                Case TabPageProspect.Name
                    If SplitContainerProspectMetric.Panel1Collapsed = False Then
                        'Maximized metric panel
                        SplitContainerProspect.Panel1Collapsed = False
                        DisplayMenuGraphOverview.Checked = Not DisplayMenuGraphOverview.Checked
                        If DisplayMenuMetricsList.Checked = False Then SplitContainerProspectMetric.Panel1Collapsed = True
                    Else
                        'Minimized metric panel
                        SplitContainerProspect.Panel1Collapsed = Not SplitContainerProspect.Panel1Collapsed
                        DisplayMenuGraphOverview.Checked = Not SplitContainerProspect.Panel1Collapsed
                    End If

                ' Same two-mode rule, applied to the product split containers.
                Case TabPageProduct.Name
                    If SplitContainerProductMetric.Panel1Collapsed = False Then
                        'Maximized metric panel
                        SplitContainerProduct.Panel1Collapsed = False
                        DisplayMenuGraphOverview.Checked = Not DisplayMenuGraphOverview.Checked
                        If DisplayMenuMetricsList.Checked = False Then SplitContainerProductMetric.Panel1Collapsed = True
                    Else
                        'Minimized metric panel
                        SplitContainerProduct.Panel1Collapsed = Not SplitContainerProduct.Panel1Collapsed
                        DisplayMenuGraphOverview.Checked = Not SplitContainerProduct.Panel1Collapsed
                    End If
            End Select
            ' Runs after the Select Case, including when no tab name matched. It is skipped by the
            ' early Return on an empty tab control.
            SaveDisplayMetricsPrefs()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- hiding graph overview operation failed: " & If(TabDatabase.SelectedTab IsNot Nothing, TabDatabase.SelectedTab.Name, "") & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides Panel1 of the selected tab's table split container to match the category list
    ''' item. The tab's category tool button image is switched in the same pass: SplitCategoryOff
    ''' while checked, SplitCategoryOn while unchecked.
    ''' </summary>
    Private Sub DisplayMenuCategoryContentList_CheckStateChanged(sender As Object, e As EventArgs) Handles DisplayMenuCategoryContentList.CheckStateChanged
        Try
            If TabDatabase.TabPages.Count <= 0 Then Return
            If TabDatabase.SelectedTab Is Nothing Then TabDatabase.SelectedTab = TabDatabase.TabPages(1)

            Select Case TabDatabase.SelectedTab.Name
                Case TabPageContact.Name
                    ' The image choice is the inverse of the collapse state set just below, so
                    ' both must change together if either is edited.
                    ToolContactSplitCategory.Image = If(DisplayMenuCategoryContentList.Checked = True, My.Resources.SplitCategoryOff, My.Resources.SplitCategoryOn)
                    Select Case DisplayMenuCategoryContentList.Checked
                        Case True : SplitContainerContactTable.Panel1Collapsed = False
                        Case False : SplitContainerContactTable.Panel1Collapsed = True
                    End Select

                Case TabPageCompany.Name
                    ToolCompanySplitCategory.Image = If(DisplayMenuCategoryContentList.Checked = True, My.Resources.SplitCategoryOff, My.Resources.SplitCategoryOn)
                    Select Case DisplayMenuCategoryContentList.Checked
                        Case True : SplitContainerCompanyTable.Panel1Collapsed = False
                        Case False : SplitContainerCompanyTable.Panel1Collapsed = True
                    End Select

                Case TabPageInvoice.Name
                    ToolInvoiceSplitCategory.Image = If(DisplayMenuCategoryContentList.Checked = True, My.Resources.SplitCategoryOff, My.Resources.SplitCategoryOn)
                    Select Case DisplayMenuCategoryContentList.Checked
                        Case True : SplitContainerInvoiceTable.Panel1Collapsed = False
                        Case False : SplitContainerInvoiceTable.Panel1Collapsed = True
                    End Select

                Case TabPageProspect.Name
                    ToolProspectSplitCategory.Image = If(DisplayMenuCategoryContentList.Checked = True, My.Resources.SplitCategoryOff, My.Resources.SplitCategoryOn)
                    Select Case DisplayMenuCategoryContentList.Checked
                        Case True : SplitContainerProspectTable.Panel1Collapsed = False
                        Case False : SplitContainerProspectTable.Panel1Collapsed = True
                    End Select

                Case TabPageProduct.Name
                    ToolProductSplitCategory.Image = If(DisplayMenuCategoryContentList.Checked = True, My.Resources.SplitCategoryOff, My.Resources.SplitCategoryOn)
                    Select Case DisplayMenuCategoryContentList.Checked
                        Case True : SplitContainerProductTable.Panel1Collapsed = False
                        Case False : SplitContainerProductTable.Panel1Collapsed = True
                    End Select

            End Select

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Check categories list operation failed: " & If(TabDatabase.SelectedTab IsNot Nothing, TabDatabase.SelectedTab.Name, "") & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the category list for the selected tab, enables that tab's unselect-category tool
    ''' button to match, and saves the state. Toggling Checked raises CheckStateChanged, so the
    ''' panel and icon change before the tool button and the preference are updated.
    ''' </summary>
    Private Sub DisplayMenuCategoryContentList_Click(sender As Object, e As EventArgs) Handles DisplayMenuCategoryContentList.Click
        Try
            ' Busy is set and LOADING_DATABASE is raised before the early-return checks. The
            ' Finally block clears both even when the method returns because there are no tab
            ' pages.
            BusyMgnt.Busy()
            LOADING_DATABASE = True

            If TabDatabase.TabPages.Count <= 0 Then Return
            If TabDatabase.SelectedTab Is Nothing Then TabDatabase.SelectedTab = TabDatabase.TabPages(1)
            ' This assignment raises CheckStateChanged, which changes the layout while
            ' LOADING_DATABASE is still True.
            DisplayMenuCategoryContentList.Checked = Not DisplayMenuCategoryContentList.Checked

            Select Case TabDatabase.SelectedTab.Name
                ' The unselect-category button can be used only while the category list of that
                ' tab is shown.
                Case TabPageContact.Name : ToolContactOptionUnselectCategory.Enabled = DisplayMenuCategoryContentList.Checked
                Case TabPageCompany.Name : ToolCompanyOptionUnselectCategory.Enabled = DisplayMenuCategoryContentList.Checked
                Case TabPageInvoice.Name : ToolInvoiceOptionUnselectCategory.Enabled = DisplayMenuCategoryContentList.Checked
                Case TabPageProspect.Name : ToolProspectOptionUnselectCategory.Enabled = DisplayMenuCategoryContentList.Checked
                Case TabPageProduct.Name : ToolProductOptionUnselectCategory.Enabled = DisplayMenuCategoryContentList.Checked
            End Select

            ' The key joins the item's Name and the tab's Name, so each tab keeps its own
            ' category-list setting under the "Category" group.
            PreferencesMgnt.SetPreferences(DisplayMenuCategoryContentList.Name & TabDatabase.SelectedTab.Name, DisplayMenuCategoryContentList.Checked, "Category")

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting categories view operation failed: " & If(TabDatabase.SelectedTab IsNot Nothing, TabDatabase.SelectedTab.Name, "") & "|" & ex.Message)

        Finally
            LOADING_DATABASE = False
            BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides Panel2 of the selected tab's data split container to match the content
    ''' selection item: checked expands it, unchecked collapses it. It runs whenever Checked
    ''' changes, including the toggle in DisplayMenuCategoryContentSelection_Click.
    ''' </summary>
    Private Sub DisplayMenuCategoryContentSelection_CheckStateChanged(sender As Object, e As EventArgs) Handles DisplayMenuCategoryContentSelection.CheckStateChanged
        Try
            If TabDatabase.TabPages.Count <= 0 Then Return
            If TabDatabase.SelectedTab Is Nothing Then TabDatabase.SelectedTab = TabDatabase.TabPages(1)

            Select Case TabDatabase.SelectedTab.Name
                Case TabPageContact.Name
                    Select Case DisplayMenuCategoryContentSelection.Checked
                        Case True : SplitContainerContactData.Panel2Collapsed = False
                        Case False : SplitContainerContactData.Panel2Collapsed = True
                    End Select

                Case TabPageCompany.Name
                    Select Case DisplayMenuCategoryContentSelection.Checked
                        Case True : SplitContainerCompanyData.Panel2Collapsed = False
                        Case False : SplitContainerCompanyData.Panel2Collapsed = True
                    End Select

                Case TabPageInvoice.Name
                    Select Case DisplayMenuCategoryContentSelection.Checked
                        Case True : SplitContainerInvoiceData.Panel2Collapsed = False
                        Case False : SplitContainerInvoiceData.Panel2Collapsed = True
                    End Select

                Case TabPageProspect.Name
                    Select Case DisplayMenuCategoryContentSelection.Checked
                        Case True
                        Case False
                    End Select

                Case TabPageProduct.Name
                    Select Case DisplayMenuCategoryContentSelection.Checked
                        Case True : SplitContainerProductData.Panel2Collapsed = False
                        Case False : SplitContainerProductData.Panel2Collapsed = True
                    End Select

            End Select

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting Check content view operation failed: " & If(TabDatabase.SelectedTab IsNot Nothing, TabDatabase.SelectedTab.Name, "") & "|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the content selection item, which through CheckStateChanged updates the selected
    ''' tab's data split container. It then saves the new state for that tab.
    ''' </summary>
    Private Sub DisplayMenuCategoryContentSelection_Click(sender As Object, e As EventArgs) Handles DisplayMenuCategoryContentSelection.Click
        Try
            ' Busy is set before the early-return checks, and the Finally block still calls
            ' NotBusy on Return.
            BusyMgnt.Busy()

            If TabDatabase.TabPages.Count <= 0 Then Return
            If TabDatabase.SelectedTab Is Nothing Then TabDatabase.SelectedTab = TabDatabase.TabPages(1)
            ' Inverting Checked raises CheckStateChanged, so the layout is already updated when
            ' the preference is written.
            DisplayMenuCategoryContentSelection.Checked = Not DisplayMenuCategoryContentSelection.Checked

            ' All five branches save the same way: the key is the item's Name followed by the
            ' tab's Name, under the "Content" group. A selected tab that matches none of the pages
            ' saves nothing.
            Select Case TabDatabase.SelectedTab.Name
                Case TabPageContact.Name : PreferencesMgnt.SetPreferences(DisplayMenuCategoryContentSelection.Name & TabDatabase.SelectedTab.Name, DisplayMenuCategoryContentSelection.Checked, "Content")
                Case TabPageCompany.Name : PreferencesMgnt.SetPreferences(DisplayMenuCategoryContentSelection.Name & TabDatabase.SelectedTab.Name, DisplayMenuCategoryContentSelection.Checked, "Content")
                Case TabPageInvoice.Name : PreferencesMgnt.SetPreferences(DisplayMenuCategoryContentSelection.Name & TabDatabase.SelectedTab.Name, DisplayMenuCategoryContentSelection.Checked, "Content")
                Case TabPageProspect.Name : PreferencesMgnt.SetPreferences(DisplayMenuCategoryContentSelection.Name & TabDatabase.SelectedTab.Name, DisplayMenuCategoryContentSelection.Checked, "Content")
                Case TabPageProduct.Name : PreferencesMgnt.SetPreferences(DisplayMenuCategoryContentSelection.Name & TabDatabase.SelectedTab.Name, DisplayMenuCategoryContentSelection.Checked, "Content")
            End Select

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- setting content view operation failed: " & If(TabDatabase.SelectedTab IsNot Nothing, TabDatabase.SelectedTab.Name, "") & "|" & ex.Message)

        Finally
            BusyMgnt.NotBusy()
        End Try
    End Sub

    ''' <summary>
    ''' The application icon bar's visibility follows the item's Checked state, so both the Click
    ''' toggle and any other code that sets Checked show or hide it.
    ''' </summary>
    Private Sub DisplayMenuIconBar_CheckStateChanged(sender As Object, e As EventArgs) Handles DisplayMenuIconBar.CheckStateChanged
        Try
            ButtonListApplication.Visible = DisplayMenuIconBar.Checked

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- state view changed main icon bar operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Inverting Checked raises CheckStateChanged, which applies the visibility. The preference key
    ''' is the item's Name alone, under "Global", so a single setting covers every tab.
    ''' </summary>
    Private Sub DisplayMenuIconBar_Click(sender As Object, e As EventArgs) Handles DisplayMenuIconBar.Click
        Try
            DisplayMenuIconBar.Checked = Not DisplayMenuIconBar.Checked
            PreferencesMgnt.SetPreferences(DisplayMenuIconBar.Name, DisplayMenuIconBar.Checked, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying main icon bar operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The status bar's visibility follows the item's Checked state whenever it changes.
    ''' </summary>
    Private Sub DisplayMenuStatusBar_CheckStateChanged(sender As Object, e As EventArgs) Handles DisplayMenuStatusBar.CheckStateChanged
        Try
            StatusApplication.Visible = DisplayMenuStatusBar.Checked

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- state view changed main status bar operation failed.|" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle-then-save pattern as the icon bar, keyed by the item's Name under "Global", so
    ''' one setting covers every tab.
    ''' </summary>
    Private Sub DisplayMenuStatusBar_Click(sender As Object, e As EventArgs) Handles DisplayMenuStatusBar.Click
        Try
            DisplayMenuStatusBar.Checked = Not DisplayMenuStatusBar.Checked
            PreferencesMgnt.SetPreferences(DisplayMenuStatusBar.Name, DisplayMenuStatusBar.Checked, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- displaying main status bar operation failed.|" & ex.Message)
        End Try
    End Sub

#End Region

#Region "Help Event Handler Main"

    ''' <summary>
    ''' StopTimer is set to True outside the Try, so it is in force before the release check starts.
    ''' The Finally block resets it to False even if DisplayCheckRelease throws. LogActivity is
    ''' passed through unchanged.
    ''' </summary>
    Private Sub HelpMenuItemInternetVersion_Click(sender As Object, e As EventArgs) Handles HelpMenuItemInternetVersion.Click
        StopTimer = True
        Try
            AddressBookGeneric.DisplayCheckRelease(LogActivity)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening version web page operation failed.|" & ex.Message)

        Finally
            StopTimer = False
        End Try
    End Sub

    Private Sub HelpMenuItemInternetWeb_Click(sender As Object, e As EventArgs) Handles HelpMenuItemInternetWeb.Click
        Try
            AddressBookGeneric.DisplayHelp()

        Catch ex As Exception
            ' Unlike the Display menu handlers, the Help page handlers pass True as a second
            ' argument to AddError.
            ErrorListMgnt.AddError("AddressBookDlg- opening program web page operation failed.|" & ex.Message, True)
        End Try
    End Sub

    Private Sub HelpMenuItemInternetBlog_Click(sender As Object, e As EventArgs) Handles HelpMenuItemInternetBlog.Click
        Try
            AppMgnt.DisplayBlog()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening blog page operation failed.|" & ex.Message, True)
        End Try
    End Sub

    Private Sub HelpMenuItemInternetYouTube_Click(sender As Object, e As EventArgs) Handles HelpMenuItemInternetYouTube.Click
        Try
            AppMgnt.DisplayYoutube()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening Youtube page operation failed.|" & ex.Message, True)
        End Try
    End Sub

    Private Sub HelpMenuItemInternetTwitter_Click(sender As Object, e As EventArgs) Handles HelpMenuItemInternetTwitter.Click
        Try
            AppMgnt.DisplayTwitter()

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening Twitter page operation failed.|" & ex.Message, True)
        End Try
    End Sub

    Private Sub HelpMenuItemInternetBuy_Click(sender As Object, e As EventArgs) Handles HelpMenuItemInternetBuy.Click
        Try
            If LanguageMgnt.isFrenchLanguage() = False Then
                AppMgnt.OpenWithDefaultHandler("https://" & LanguageMgnt.GetMessage(100) & "/ContactManager/version-EN.html#price")
            Else
                AppMgnt.OpenWithDefaultHandler("https://" & LanguageMgnt.GetMessage(100) & "/ContactManager/version.html#price")
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- opening buying web page operation failed.|" & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same StopTimer pattern as the release check: raised before DisplaySendOpinion runs and reset
    ''' in Finally, whether the dialog call succeeds or throws.
    ''' </summary>
    Private Sub HelpMenuOpinion_Click(sender As Object, e As EventArgs) Handles HelpMenuOpinion.Click
        StopTimer = True
        Try
            EmailMgnt.DisplaySendOpinion(LogActivity)

        Catch ex As Exception
            ErrorListMgnt.AddError("AddressBookDlg- display opinion dialog operation failed.|" & ex.Message)

        Finally
            StopTimer = False
        End Try
    End Sub

#End Region

End Class
