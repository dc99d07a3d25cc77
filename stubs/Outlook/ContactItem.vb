' Stand-in for the Microsoft Outlook object model (Microsoft.Office.Interop.Outlook, outside code that
' can't be had here): a contact item of the contacts folder kept in a file (see Application.vb).

Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>
    ''' A contact of the contacts folder. Its values are kept in memory until Save writes the item
    ''' into the folder's file; the first Save gives it its entry ID and creation time.
    ''' </summary>
    Public Class ContactItem
        Private ReadOnly theFile As String

        Friend Sub New(file As String)
            theFile = file
        End Sub

        Public ReadOnly Property EntryID As String = ""
        Public ReadOnly Property CreationTime As Date = Date.Now
        Public ReadOnly Property LastModificationTime As Date = Date.Now

        ''' <summary>
        ''' Only part of Outlook's contact members is kept here; members such as FullName, Delete
        ''' and Close are absent.
        ''' </summary>
        Public Property Title As String = ""
        Public Property FirstName As String = ""
        Public Property MiddleName As String = ""
        Public Property LastName As String = ""
        Public Property NickName As String = ""
        Public Property Gender As OlGender
        Public Property Sensitivity As OlSensitivity
        Public Property Language As String = ""
        Public Property ReminderSet As Boolean
        Public Property Body As String = ""
        ''' <summary>
        ''' Nothing stands for no date in this stub; Outlook's Birthday and Anniversary are plain
        ''' Date values that hold a far-future placeholder when none is set.
        ''' </summary>
        Public Property Birthday As Date?
        Public Property Anniversary As Date?
        Public Property Categories As String = ""
        Public Property WebPage As String = ""
        Public Property PersonalHomePage As String = ""
        Public Property BusinessHomePage As String = ""
        Public Property CompanyName As String = ""
        Public Property Department As String = ""
        Public Property JobTitle As String = ""
        Public Property Profession As String = ""
        Public Property ManagerName As String = ""
        Public Property AssistantName As String = ""
        Public Property Spouse As String = ""
        Public Property Children As String = ""
        Public Property Hobby As String = ""
        Public Property ReferredBy As String = ""
        Public Property BillingInformation As String = ""
        Public Property Account As String = ""
        Public Property CustomerID As String = ""
        Public Property Email1Address As String = ""
        Public Property Email2Address As String = ""
        Public Property Email3Address As String = ""
        Public Property IMAddress As String = ""
        Public Property AssistantTelephoneNumber As String = ""
        Public Property CompanyMainTelephoneNumber As String = ""
        Public Property CarTelephoneNumber As String = ""
        Public Property BusinessTelephoneNumber As String = ""
        Public Property Business2TelephoneNumber As String = ""
        Public Property BusinessFaxNumber As String = ""
        Public Property HomeTelephoneNumber As String = ""
        Public Property Home2TelephoneNumber As String = ""
        Public Property HomeFaxNumber As String = ""
        Public Property PrimaryTelephoneNumber As String = ""
        Public Property MobileTelephoneNumber As String = ""
        Public Property OtherTelephoneNumber As String = ""
        Public Property OtherFaxNumber As String = ""
        Public Property PagerNumber As String = ""
        Public Property RadioTelephoneNumber As String = ""
        Public Property TelexNumber As String = ""
        Public Property TTYTDDTelephoneNumber As String = ""
        Public Property ISDNNumber As String = ""
        Public Property CallbackTelephoneNumber As String = ""
        Public Property BusinessAddressStreet As String = ""
        Public Property BusinessAddressPostOfficeBox As String = ""
        Public Property BusinessAddressPostalCode As String = ""
        Public Property BusinessAddressCity As String = ""
        Public Property BusinessAddressState As String = ""
        Public Property BusinessAddressCountry As String = ""
        Public Property HomeAddressStreet As String = ""
        Public Property HomeAddressPostOfficeBox As String = ""
        Public Property HomeAddressPostalCode As String = ""
        Public Property HomeAddressCity As String = ""
        Public Property HomeAddressState As String = ""
        Public Property HomeAddressCountry As String = ""
        Public Property MailingAddressStreet As String = ""
        Public Property MailingAddressPostOfficeBox As String = ""
        Public Property MailingAddressPostalCode As String = ""
        Public Property MailingAddressCity As String = ""
        Public Property MailingAddressState As String = ""
        Public Property MailingAddressCountry As String = ""
        Public Property OtherAddressStreet As String = ""
        Public Property OtherAddressPostOfficeBox As String = ""
        Public Property OtherAddressPostalCode As String = ""
        Public Property OtherAddressCity As String = ""
        Public Property OtherAddressState As String = ""
        Public Property OtherAddressCountry As String = ""

        ''' <summary>
        ''' "LastName, FirstName"; one of them alone when the other is empty.
        ''' </summary>
        Public ReadOnly Property LastNameAndFirstName As String
            Get
                Return JoinFilled(", ", LastName, FirstName)
            End Get
        End Property

        ''' <summary>
        ''' The business address as one text, empty when it has no part.
        ''' </summary>
        Public ReadOnly Property BusinessAddress As String
            Get
                ' The composed addresses can only be read in this stub; Outlook's BusinessAddress,
                ' HomeAddress, MailingAddress and OtherAddress can also be set.
                Return FullAddress(BusinessAddressStreet, BusinessAddressPostOfficeBox, BusinessAddressPostalCode, BusinessAddressCity, BusinessAddressState, BusinessAddressCountry)
            End Get
        End Property

        ''' <summary>
        ''' The home address as one text, empty when it has no part.
        ''' </summary>
        Public ReadOnly Property HomeAddress As String
            Get
                Return FullAddress(HomeAddressStreet, HomeAddressPostOfficeBox, HomeAddressPostalCode, HomeAddressCity, HomeAddressState, HomeAddressCountry)
            End Get
        End Property

        ''' <summary>
        ''' The mailing address as one text, empty when it has no part.
        ''' </summary>
        Public ReadOnly Property MailingAddress As String
            Get
                Return FullAddress(MailingAddressStreet, MailingAddressPostOfficeBox, MailingAddressPostalCode, MailingAddressCity, MailingAddressState, MailingAddressCountry)
            End Get
        End Property

        ''' <summary>
        ''' The other address as one text, empty when it has no part.
        ''' </summary>
        Public ReadOnly Property OtherAddress As String
            Get
                Return FullAddress(OtherAddressStreet, OtherAddressPostOfficeBox, OtherAddressPostalCode, OtherAddressCity, OtherAddressState, OtherAddressCountry)
            End Get
        End Property

        ''' <summary>
        ''' Writes the item into its folder's file; a new item gets its entry ID and creation time.
        ''' </summary>
        Public Sub Save()
            If Len(_EntryID) <= 0 Then
                _EntryID = Guid.NewGuid.ToString("N").ToUpperInvariant
                _CreationTime = Date.Now
            End If
            _LastModificationTime = Date.Now
            ContactStore.Save(theFile, Me)
        End Sub

        ''' <summary>
        ''' Shows the contact's filled fields in a window; modal waits until it is closed.
        ''' </summary>
        Public Sub Display(Optional modal As Boolean = False)
            ' Outlook opens its editable contact form; this window only lists the filled values as
            ' text, leaves out enum and Boolean fields, and saves no change.
            Dim theForm As New Form With {.Text = JoinFilled(" - ", LastNameAndFirstName, CompanyName), .Size = New Size(480, 520),
                                          .StartPosition = FormStartPosition.CenterScreen, .ShowInTaskbar = False}
            Dim theList As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}
            theList.Columns.Add("Field", 180)
            theList.Columns.Add("Value", 270)
            For Each theProperty As System.Reflection.PropertyInfo In GetType(ContactItem).GetProperties()
                Dim theValue As Object = theProperty.GetValue(Me)
                If theValue IsNot Nothing AndAlso Len(theValue.ToString) > 0 AndAlso Not TypeOf theValue Is [Enum] AndAlso Not TypeOf theValue Is Boolean Then
                    theList.Items.Add(theProperty.Name).SubItems.Add(theValue.ToString.Replace(vbCrLf, " / "))
                End If
            Next
            theForm.Controls.Add(theList)
            If modal Then
                theForm.ShowDialog()
                theForm.Dispose()
            Else
                theForm.Show()
            End If
        End Sub

        ''' <summary>
        ''' The item as a Contact element: ID and times as attributes, each property with a value
        ''' as a child element named after it.
        ''' </summary>
        Friend Function ToElement() As XElement
            Dim theElement As New XElement("Contact", New XAttribute("EntryID", EntryID),
                                           New XAttribute("CreationTime", CreationTime.ToString("o")),
                                           New XAttribute("LastModificationTime", LastModificationTime.ToString("o")))
            For Each theProperty As System.Reflection.PropertyInfo In GetType(ContactItem).GetProperties().Where(Function(p) p.CanWrite)
                Dim theValue As Object = theProperty.GetValue(Me)
                If TypeOf theValue Is Date Then theValue = CDate(theValue).ToString("o")
                If theValue IsNot Nothing AndAlso Len(theValue.ToString) > 0 Then theElement.Add(New XElement(theProperty.Name, theValue.ToString))
            Next
            Return theElement
        End Function

        ''' <summary>
        ''' Sets the item from a Contact element written by ToElement.
        ''' </summary>
        Friend Sub ReadFrom(element As XElement)
            _EntryID = CStr(element.Attribute("EntryID"))
            _CreationTime = Date.Parse(CStr(element.Attribute("CreationTime")), Nothing, Globalization.DateTimeStyles.RoundtripKind)
            _LastModificationTime = Date.Parse(CStr(element.Attribute("LastModificationTime")), Nothing, Globalization.DateTimeStyles.RoundtripKind)
            For Each theChild As XElement In element.Elements
                Dim theProperty As System.Reflection.PropertyInfo = GetType(ContactItem).GetProperty(theChild.Name.LocalName)
                If theProperty Is Nothing OrElse Not theProperty.CanWrite Then Continue For
                Dim theType As Type = If(Nullable.GetUnderlyingType(theProperty.PropertyType), theProperty.PropertyType)
                If theType Is GetType(Date) Then
                    theProperty.SetValue(Me, Date.Parse(theChild.Value, Nothing, Globalization.DateTimeStyles.RoundtripKind))
                ElseIf theType.IsEnum Then
                    theProperty.SetValue(Me, [Enum].Parse(theType, theChild.Value))
                Else
                    theProperty.SetValue(Me, Convert.ChangeType(theChild.Value, theType, Globalization.CultureInfo.InvariantCulture))
                End If
            Next
        End Sub

        Private Shared Function FullAddress(street As String, postOfficeBox As String, postalCode As String, city As String, state As String, country As String) As String
            Return JoinFilled(vbCrLf, street, postOfficeBox, JoinFilled(" ", postalCode, city), state, country)
        End Function

        Private Shared Function JoinFilled(separator As String, ParamArray parts As String()) As String
            Return String.Join(separator, parts.Where(Function(p) Len(p) > 0))
        End Function
    End Class

End Namespace
