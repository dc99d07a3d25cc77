' Event handlers for the address book properties form. The directory label keeps its tooltip in
' step with its text. Two buttons open a ClassCategory dialog to choose product categories, and
' TextProductCategory is both the source and the destination of that choice, stored as
' ";"-separated text. Other handlers open the project web page, reset the history status list view
' to defaults and edit a status on double click. Each handler catches its own exceptions and
' reports them through AddError as TypeOfLog.Error, so a failure is logged and the form stays
' open.
Imports LibraryGlobal.ClassCategoryMgnt
Imports LibraryGlobal.ListMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.ListViewMgnt
Imports LibraryGlobal.HistoryView
Imports LibraryGlobal.LogEventManagement
Imports System.ComponentModel

Partial Public Class AddressBookProperties
    Inherits System.Windows.Forms.Form

    ' --- Label Directory Data ---
    ''' <summary>
    ''' Tooltip of ToolTipLanguage on changing LabelDirectoryData text.
    ''' </summary>
    Private Sub LabelDirectoryData_TextChanged(sender As Object, e As EventArgs) Handles LabelDirectoryData.TextChanged

        ' Copying the label text into the tooltip lets the full directory path be read on hover
        ' even when the label cuts it off.
        Try

            ' update tooltip in dialog
            ToolTipLanguage.SetToolTip(LabelDirectoryData, LabelDirectoryData.Text)

        Catch ex As Exception
            AddError("CTMpropertiesDlg- changing default database directory operation failed.|" _
                     & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ' --- Product categories ---
    ''' <summary>
    ''' Select default product categories.
    ''' </summary>
    Private Sub ButtonUpdateProductCategory_Click(sender As Object, e As EventArgs) Handles ButtonUpdateProductCategory.Click

        Try

            Dim objProductCategoryDlg As New ClassCategory(logActivity, "Service")

            If IsNothing(objProductCategoryDlg) = False Then

                Dim ProductCategoryList As List(Of String) = Nothing
                ' Entries typed in the text box take priority over the defaults. For example,
                ' "A;B" offers just A and B. An empty box offers AddressBookMgnt's default product
                ' categories.
                If Len(TextProductCategory.Text) > 0 Then
                    ProductCategoryList = StringToList(TextProductCategory.Text, ";", True)

                    ' A Nothing result from parsing stops the handler before the dialog opens, and
                    ' the text box keeps its current contents.
                    If IsNothing(ProductCategoryList) Then
                        AddError("CTMpropertiesDlg- allocating category list operation failed.",
                                     True, False, True, True, TypeOfLog.Error)
                        Exit Sub
                    End If
                Else
                    ProductCategoryList = AddressBookMgnt.GetDefaultProductCategories()
                End If

                ' The text box is rewritten only when DisplaySelected returns True. The chosen
                ' categories are joined with ";", so cancelling leaves the earlier text in place.
                If objProductCategoryDlg.DisplaySelected(ProductCategoryList, LabelProductCategory.Text, Nothing) Then
                    TextProductCategory.Text = ListToString(objProductCategoryDlg.CategorySelected, ";")
                End If

            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- updating Product Categories operation failed.|" _
                     & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Checks product categories.
    ''' </summary>
    Private Sub ButtonLinkProductCategory_Click(sender As Object, e As EventArgs) Handles ButtonLinkProductCategory.Click

        Try

            Dim objProductCategoryDlg As New ClassCategory(logActivity, "Service")
            If IsNothing(objProductCategoryDlg) = False Then

                ' Unlike the update button, this list always starts from the defaults, and any
                ' typed entries are combined into it through ListToList. The dialog therefore
                ' offers the defaults even when the box already holds custom categories.
                Dim ProductCategoryList As List(Of String) = AddressBookMgnt.GetDefaultProductCategories()

                If Len(TextProductCategory.Text) > 0 Then
                    ProductCategoryList = ListToList(ProductCategoryList, StringToList(TextProductCategory.Text, ";", True), True, False)

                    ' If ListToList returns Nothing, the handler stops before the dialog and the
                    ' text box is left unchanged.
                    If IsNothing(ProductCategoryList) Then
                        AddError("CTMpropertiesDlg- allocating and adding category list operation failed.",
                                 True, False, True, True, TypeOfLog.Error)
                        Exit Sub
                    End If

                End If

                If objProductCategoryDlg.DisplaySelected(ProductCategoryList, LabelProductCategory.Text, Nothing) Then
                    TextProductCategory.Text = ListToString(objProductCategoryDlg.CategorySelected, ";")
                End If

            End If

        Catch ex As Exception
            AddError("CTMpropertiesDlg- adding default Product Categories operation failed.|" _
                     & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Launches software web site with external browser.
    ''' </summary>
    Private Sub LabelShareware_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LabelShareware.LinkClicked

        ' Setting LinkVisited changes the link colour before the browser opens. The address is
        ' built from the ProjectURL message text with a fixed scheme and path around it.
        Try

            ' Link Logging
            logIt("Launching of software web site with external default browser.")

            ' Change the color of the link text by setting LinkVisited
            LabelShareware.LinkVisited = True

            ' Open web browser with project URL
            LibraryGlobal.AppMgnt.OpenWithDefaultHandler("https://" & GetMessage(eMsg.ProjectURL, Nothing) & "/ContactManager/")

        Catch ex As Exception
            AddError("CTMpropertiesDlg- clicking software web site operation failed.|" _
                     & ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Populates listview with default contact history status values.
    ''' </summary>
    Private Sub ButtonHistoryStatusInit_Click(sender As Object, e As EventArgs) Handles ButtonHistoryStatusInit.Click

        ' The list view is cleared first, so the defaults replace the current statuses instead of
        ' being appended to them. Each default is added with its own text as its first subitem, so
        ' both columns start out with the same value.
        Try

            ' Clearing Listview
            ListViewHistoryStatus.Items.Clear()

            ' Allocate default status to Listview
            For Each item As String In GetDefaultHistoryStatus()

                ' Add in ListView Box in setup file
                ListViewHistoryStatus.Items.Add(item).SubItems.Add(item)

            Next

        Catch ex As Exception
            AddError("CTMpropertiesDlg- setting to default status list operation failed.|" &
                           ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

    Private Sub ListViewHistoryStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewHistoryStatus.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' On double clicking a history status in listview enables editing.
    ''' </summary>
    Private Sub ListViewHistoryStatus_DoubleClick(sender As Object, e As EventArgs) Handles ListViewHistoryStatus.DoubleClick

        Try

            ' A double click with nothing selected does nothing. Without this guard, Item(0) below
            ' would throw.
            If ListViewHistoryStatus.SelectedItems.Count <= 0 Then Exit Sub

            Dim item As ListViewItem = ListViewHistoryStatus.SelectedItems.Item(0)
            ' Only the first selected item is edited, with column indexes 0 and 1 and its current
            ' text passed to EditListViewItem. When the edit returns True, the tooltip is updated
            ' to the item's new text so it does not show the old value.
            If EditListViewItem(item, 0, 1, ListViewHistoryStatus.SelectedItems.Item(0).Text, True, False) Then
                ListViewHistoryStatus.SelectedItems.Item(0).ToolTipText = ListViewHistoryStatus.SelectedItems.Item(0).Text
            End If

        Catch ex As Exception
            ' An exception raised while editing is logged, and the item keeps whatever state it
            ' had reached.
            AddError("CTMpropertiesDlg- changing status value operation failed.|" &
                                ex.Message, True, False, True, True, TypeOfLog.Error)
        End Try

    End Sub

End Class
