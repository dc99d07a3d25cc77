' Scaffold: empty layouts, replaced by the real InitializeComponent of each form's Designer file.

Partial Public Class AddressBookForm
    Private Sub InitializeComponent()
    End Sub
End Class

Partial Public Class ContactDialog
    Private Sub InitializeComponent()
    End Sub
End Class

Partial Public Class CompanyDialog
    Private Sub InitializeComponent()
    End Sub
End Class
