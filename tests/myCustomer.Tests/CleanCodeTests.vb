''' <summary>
''' The last pass over the team's code: a custom field chosen as a column of a list shows each
''' record's own value (the grids' row filling), here on the Companies page.
''' </summary>
Public Class CleanCodeTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    <Fact>
    Public Sub CustomFieldColumnShowsEachCompanysValue()
        Harness.Start()
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        For Each theCompany As String() In {({"Acme", "Retail"}), ({"Beta", "Bank"})}
            Harness.Answer(Of CompanyDialog)(Sub(d)
                                                 d.TextCompany.Text = theCompany(0)
                                                 d.DataGridCustom.Rows.Add("Sector", theCompany(1))
                                                 ' The field becomes a column of the list.
                                                 CardsHelp.ReplyChecks(New Dictionary(Of String, Boolean) From {{"Sector", True}})
                                                 d.ButtonCustomDefaultValue.PerformClick()
                                                 d.OK_Button.PerformClick()
                                             End Sub)
            theMain.ToolCompanyAdd.PerformClick()
        Next
        ' Each row shows its company's value, not the field's name.
        Assert.Equal({"Bank", "Retail"}, theMain.DataGridCompany.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Sector").Value)).OrderBy(Function(s) s))
    End Sub

End Class
