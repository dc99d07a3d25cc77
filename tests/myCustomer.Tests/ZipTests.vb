''' <summary>
''' The postal code jobs (jobs.md G01-G06), run from the program's start on a book that each test
''' makes, through the main window's, the cards' and the zip dialog's own handlers.
''' </summary>
Public Class ZipTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Harness.Finish()
    End Sub

    ''' <summary>The entries of a zip file: "zip;city;region;country" each.</summary>
    Private Shared Function Entries(theFile As String) As List(Of String)
        Dim theXml As New Xml.XmlDocument
        theXml.Load(theFile)
        Return theXml.SelectNodes("//ziplist/zipdata").Cast(Of Xml.XmlNode).
            Select(Function(n) String.Join(";", {"zipcode", "city", "region", "country"}.Select(Function(f) n.SelectSingleNode(f)?.Attributes("tag")?.Value))).ToList()
    End Function

    <Fact>
    Public Sub G01_TheZipDatabaseIsShownChangedAndSaved()
        Harness.Start()
        Dim theBook As String = Harness.NewBook()
        Dim theMain As AddressBookForm = Harness.ShowMain(theBook)
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             d.DataGridZipCod.Rows.Add("07200", "Aubenas", "Ardeche", "France")
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        Dim theFile As String = theBook & "Zipcode.xml"
        Assert.True(File.Exists(theFile), File.ReadAllText(theBook & "AddressBook.xml"))
        Assert.Equal({"07200;AUBENAS;ARDECHE;FRANCE"}, Entries(theFile))
    End Sub

    <Fact>
    Public Sub G04_TheZipDialogSearchesMapsChangesInBulkAndKeepsItsOptions()
        Harness.Start()
        Dim theMain As AddressBookForm = Harness.ShowMain(Harness.NewBook())
        ZipOptsDialogs.RecordOpened()
        Dim theFound As New List(Of Integer)
        Dim theLegend As String = Nothing
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             d.DataGridZipCod.Rows.Add("07200", "Aubenas", "Ardeche", "France")
                                             d.DataGridZipCod.Rows.Add("26000", "Valence", "Drome", "France")
                                             d.DataGridZipCod.Rows.Add("1000", "Bruxelles", "Brabant", "Belgique")
                                             ZipOptsDialogs.AnswerText("valence")
                                             ZipOptsDialogs.AnswerOk()
                                             d.ToolZipCodSearch.PerformClick()
                                             theFound.AddRange(d.DataGridZipCod.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index))
                                             d.ToolZipCodMapGoogle.PerformClick()
                                             d.ToolZipCodMapRequest.PerformClick()
                                             d.DataGridZipCod.Rows(0).Selected = True
                                             ZipOptsDialogs.AnswerText("Rhone-Alpes")
                                             d.ToolZipCodMultiChangeRegion.PerformClick()
                                             d.OptionMenuUpCaseCity.PerformClick()
                                             d.ToolZipCodDisplayColumnCountry.PerformClick()
                                             d.RadioButtonRegion.Checked = True
                                             theLegend = d.ChartDataZip.Legends(0).Title.Replace(d.RadioButtonRegion.Text, "Region")
                                             d.OK_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()

        Assert.Equal({1}, theFound)
        Assert.Equal("Number of selected rows according to the search process: 1", ZipOptsDialogs.Messages.Single())
        Assert.Equal({"https://www.google.com/maps?q=VALENCE,+26000,+France,+",
                      "https://www.mapquest.fr/mq/maps/mapAddress.do?cboCountry=FR&txtCity=VALENCE&txtPostcode=26000"}, ZipOptsDialogs.Opened().OrderBy(Function(u) u.Length))
        Assert.Equal("Region = 2", theLegend)
        ' The city keeps its case from now on; the bulk change is in upper case, as the region option is.
        Assert.Equal({"07200;Aubenas;RHONE-ALPES;FRANCE", "26000;Valence;RHONE-ALPES;FRANCE", "1000;Bruxelles;BRABANT;BELGIQUE"},
                     Entries(Harness.MainDir & "Book" & Path.DirectorySeparatorChar & "Zipcode.xml"))
        ' The dialog opens again with the options kept: the city option off, the country column hidden.
        Harness.Answer(Of ZipCodeDialog)(Sub(d)
                                             theFound.Clear()
                                             If d.OptionMenuUpCaseCity.Checked Then theFound.Add(1)
                                             If d.DataGridZipCod.Columns(3).Visible Then theFound.Add(3)
                                             theFound.Add(d.DataGridZipCod.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
        theMain.BaseMenuItemZipCod.PerformClick()
        Assert.Equal({3}, theFound)
    End Sub

End Class

''' <summary>
''' Answers of the zip, options and import/export tests to the library's stock windows (question,
''' text, message), to the file windows of Mono, and a stand-in xdg-open that records what the
''' program opens.
''' </summary>
Friend Module ZipOptsDialogs

    ''' <summary>Texts of the stock messages answered with AnswerOk, in order.</summary>
    Friend ReadOnly Messages As New List(Of String)
    Private openedLog As String

    Private Function IsStock(f As Form) As Boolean
        Return f.GetType().Name = "DialogWindow"
    End Function

    ''' <summary>Answers the next stock question with the button theButton (Yes_Button, No_Button...).</summary>
    Friend Sub AnswerButton(theButton As String)
        Harness.Answer(Of Form)(Sub(f) Harness.Click(f, theButton), AddressOf IsStock)
    End Sub

    ''' <summary>Answers the next stock text window with theText and OK.</summary>
    Friend Sub AnswerText(theText As String)
        Harness.Answer(Of Form)(Sub(f)
                                    Harness.Find(Of TextBox)(f, "TextValue").Text = theText
                                    Harness.Click(f, "OK_Button")
                                End Sub, AddressOf IsStock)
    End Sub

    ''' <summary>Answers the next stock message with OK, its text kept in Messages.</summary>
    Friend Sub AnswerOk()
        Harness.Answer(Of Form)(Sub(f)
                                    Messages.Add(String.Join(" ", f.Controls.Find("LabelMessage", True).Select(Function(c) c.Text)))
                                    Harness.Click(f, "OK_Button")
                                End Sub, AddressOf IsStock)
    End Sub

    ''' <summary>Answers the next file window (open or save) with thePath.</summary>
    Friend Sub AnswerFile(thePath As String)
        Harness.Answer(Of Form)(Sub(f)
                                    f.Controls.OfType(Of ComboBox)().First().Text = thePath
                                    f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                                End Sub, Function(f) f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm")
    End Sub

    ''' <summary>
    ''' Puts a stand-in xdg-open first on the PATH: it records its arguments, one call a line, and
    ''' opens nothing.
    ''' </summary>
    Friend Sub RecordOpened()
        Messages.Clear()
        Dim theDir As String = Harness.MainDir & "bin"
        Directory.CreateDirectory(theDir)
        openedLog = Harness.MainDir & "opened.txt"
        File.WriteAllText(theDir & "/xdg-open", "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & openedLog & "'" & vbLf)
        Process.Start("chmod", "+x """ & theDir & "/xdg-open""").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", theDir & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>What the stand-in xdg-open was given since RecordOpened.</summary>
    Friend Function Opened() As List(Of String)
        For i As Integer = 1 To 30
            If File.Exists(openedLog) Then Exit For
            Harness.Pump(100)
        Next
        Return If(File.Exists(openedLog), File.ReadAllLines(openedLog).ToList(), New List(Of String))
    End Function

End Module
