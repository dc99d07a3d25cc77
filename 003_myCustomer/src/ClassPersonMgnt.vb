Imports System.Collections.Generic
Imports System.Linq
Imports System.Text
Imports System.Xml
Imports System.IO
Imports LibraryGlobal
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryGlobal.StringMgnt
Imports LibraryGlobal.LanguageMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.ExternalLinkMgnt
Imports LibraryGlobal.HistoryView

''' <summary>
''' Models address-book contacts. ClassPersonView holds a person with addresses, phones, emails,
''' celebrations and custom fields, built from ClassStreetView, ClassPhoneView and ClassEmailView,
''' and ClassProfessionalView holds job data with colleagues. Records load from the native XML
''' layout through SetFromXml and SetFromXmlNode, or from a second layout through the
''' SetFromXmlNodeV2 methods and AddressBookMgnt helpers. PushToXml writes the native layout back
''' through XmlMgnt. The whole-record XML methods switch XmlMgnt auto loading and saving off and
''' restore them in Finally. Errors are logged and returned as False or Nothing instead of being
''' thrown.
''' </summary>
Public Module ClassPersonMgnt

    'Used to load / save Xml file
    Private Const XmlContacts As String = "Contacts"
    ''' <summary>
    ''' XmlContact is both the XML element name of a person and the infoLabel of ClassPersonView, so
    ''' it is also the key its language labels live under, such as the label 20 used for the v2
    ''' amount field. Renaming it changes the stored layout and the label lookups together.
    ''' </summary>
    Public Const XmlContact As String = "Contact"
    Public Const XmlContactDialog As String = "ContactDialog"
    Public Const XmlMale As String = "Male"
    Public Const XmlFemale As String = "Female"
    ''' <summary>
    ''' Names the flag that marks an address as the default one. It is an attribute on each Address
    ''' element in XML, a Boolean column in ClassStreetView.SetDataRow and a child node in its
    ''' TreeNode view.
    ''' </summary>
    Public Const XmlDefaultAttr As String = "default"
    Public Const XMLpersonal As String = "Personal"
    Public Const XMLreminder As String = "Reminder"
    Public Const XMLgender As String = "Gender"
    Public Const XmlSuffixeName As String = "Suffixename"
    Public Const XmlFirstName As String = "Firstname"
    Public Const XmlSecondName As String = "Secondname"
    Public Const XmlSurName As String = "Surname"
    Public Const XmlLastName As String = "Lastname"
    Public Const XmlNationality As String = "Nationality"
    Public Const XmlNationalities As String = "Nationalities"
    Public Const XmlCelebrations As String = "Celebrations"
    Public Const XmlCelebration As String = "Celebration"
    Public Const XmlCelebrationReason As String = "CelebrationReason"
    ''' <summary>
    ''' The address item names do four jobs at once: XML child element names, DataTable column
    ''' names, English street labels, and the selector strings GetStreetValueKey switches on.
    ''' Changing a value changes every one of these uses.
    ''' </summary>
    Public Const XmlStreetItem As String = "Street"
    Public Const XmlZipItem As String = "Zipcode"
    Public Const XmlCityItem As String = "City"
    Public Const XmlStatItem As String = "State"
    Public Const XmlCtryItem As String = "Country"
    ''' <summary>
    ''' Besides naming the extra address element, this text is registered as English email label 5
    ''' and English street label 11.
    ''' </summary>
    Public Const XmlOtherItem As String = "Other"
    Public Const XmlPhones As String = "Phones"
    Public Const XmlPhoneMobile As String = "PhoneMobile"
    Public Const XmlPhoneOffice As String = "PhoneOffice"
    ''' <summary>
    ''' Names the child element that holds a phone, email or celebration type in XML and the type
    ''' column in phone DataRows. It is also registered as phone label 20 in both languages.
    ''' </summary>
    Public Const XmlType As String = "Type"
    Public Const XmlProfessionals As String = "Professionals"
    Public Const XmlProfessional As String = "Professional"
    Public Const XmlJobTitle As String = "JobTitle"
    Public Const XmlColleagues As String = "Colleagues"
    Public Const XmlColleague As String = "Colleague"
    ''' <summary>
    ''' XmlProfessional doubles as ClassProfessionalView's infoLabel and as the Professional element
    ''' name, and it is the English professional title and email label 19.
    ''' </summary>
    Public Const XmlOrders As String = "Orders"

    ''' <summary>
    ''' The compiler assigns None 0, User 0, Female 1, Male 2, Alien 3, Animal 4 and Pet 4, so None
    ''' equals User and Animal equals Pet. ClassPersonView.Gender is an Integer, so these numbers
    ''' are what XML stores and reads back.
    ''' </summary>
    Public Enum GenderType As Integer
        None
        User = 0
        Female = 1
        Male
        Alien
        Animal
        Pet = 4
    End Enum

    ' Celebration date type
    Public Enum CelebrationType As Integer
        ''' <summary>
        ''' The values are Birthday 1, Mariage 2, Deadth 3 and Celebration 5, and no member has 0,
        ''' which GetCelebration treats as no type. PushToXml stores these numbers in each
        ''' celebration's Type element, and SetFromXmlNode turns them back into dictionary keys.
        ''' </summary>
        Birthday = 1
        Mariage
        Deadth
        Celebration = 5
    End Enum

    ''' <summary>
    ''' A single phone entry, with the number in aPhone and a free-text kind in aType. Its language
    ''' key is "Phone", under which every construction registers 22 numbered labels per language.
    ''' ClassPersonView.GetHeader collects those labels, and GetDefaultPhone favours the type whose
    ''' upper-cased text is PRINCIPAL.
    ''' </summary>
    Public Class ClassPhoneView : Inherits ClassLogIt

        Public Property aPhone As String = Nothing
        Public Property aType As String = Nothing
        'Home - Work - WorkFax - Home Fax - Mobile - Pager

        Public Sub New(Optional traceActivity As Boolean = False, Optional updateMsg As Boolean = False)

            Try
                ' logActivity and infoLabel come from the base class. infoLabel has to be set
                ' before SetDefaultLabels, because it is the key every label is registered under
                ' and the prefix of every error text.
                logActivity = traceActivity
                infoLabel = "Phone"

                'labels default (first use)
                SetDefaultLabels(updateMsg)
            Catch ex As Exception
                ' Failure is only recorded. The caller still gets the object, with aPhone and
                ' aType left as Nothing.
                ErrorListMgnt.AddError(infoLabel & "- building Phone object operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try
        End Sub

        ''' <summary>
        ''' Registers the French ("France") and English title and numbered message texts for this
        ''' class through currentLanguage, passing updateMsg through unchanged. It runs on every
        ''' construction, including once per phone while ClassPersonView.SetFromXmlNode loads a
        ''' contact, so repeated registration is the normal case. When currentLanguage is Nothing it
        ''' registers nothing and returns False, a result the constructor ignores.
        ''' </summary>
        Private Function SetDefaultLabels(Optional ByVal updateMsg As Boolean = False) As Boolean
            Dim retn As Boolean = False
            ' "France" is the key the two GetHeader methods read labels under. Changing it here
            ' without changing them makes their French lookups find nothing.
            Const DefaultLanguage As String = "France"
            Const EngLanguage As String = "English"

            Try

                'default language init
                If currentLanguage IsNot Nothing Then

                    'French
                    If Not currentLanguage.SetClassTitle(infoLabel, "Téléphone", DefaultLanguage, True, updateMsg) Then ErrorListMgnt.AddError(infoLabel & "- unable to set default class title.|" & CStr(updateMsg), False, False, True, True, TypeOfLog.[Error])
                    ' Message numbers are lookup keys for other code, which asks for a class and
                    ' an index, so renumbering a line changes what those callers get. Index 10
                    ' here, "Principal", is the text GetDefaultPhone matches after upper-casing.
                    currentLanguage.SetClassMessage(infoLabel, 1, "Tél. domicile", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 2, "Tél. mobile", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 3, "Tél. bureau", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 4, "Tél. poste", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 5, "Téléphone", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 6, "Fax", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 7, "Autre tél.", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 8, "MSN", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 9, "Pager", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 10, "Principal", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 11, "Skype", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 12, "Video", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 13, "Boite Vocale", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 14, "Voiture", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 15, "RNIS", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 16, "BBS", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 17, "Viber", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 18, "Tél. principal", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 19, "Société", DefaultLanguage, True, updateMsg)
                    ' Index 20 takes its text from the XmlType constant in both languages, so it
                    ' reads "Type" unless that constant changes.
                    currentLanguage.SetClassMessage(infoLabel, 20, XmlType, DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 21, "Numéro", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 22, "Assistant(e)", DefaultLanguage, True, updateMsg)
                    'English
                    If Not currentLanguage.SetClassTitle(infoLabel, "Phone", EngLanguage, True, updateMsg) Then ErrorListMgnt.AddError(infoLabel & "- unable to set default class title.|" & CStr(updateMsg), False, False, True, True, TypeOfLog.[Error])
                    ' The English block reuses the same indexes 1 to 22, so index n names the same
                    ' entry in both languages. English 10 is "Main", which does not upper-case to
                    ' the PRINCIPAL text GetDefaultPhone looks for.
                    currentLanguage.SetClassMessage(infoLabel, 1, "Home phone", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 2, "Mobile", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 3, "Office phone", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 4, "Extension", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 5, "Telephone", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 6, "Fax", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 7, "Other phone", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 8, "MSN", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 9, "Pager", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 10, "Main", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 11, "Skype", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 12, "Video", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 13, "Voice Mail", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 14, "Car", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 15, "ISDN", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 16, "BBS", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 17, "Viber", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 18, "Main phone", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 19, "Company", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 20, XmlType, EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 21, "Number", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 22, "Assistant", EngLanguage, True, updateMsg)

                    ' Set only after every registration ran. An exception in any call skips the
                    ' remaining calls and leaves the result False.
                    retn = True
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- setting default phone class labels operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Copies the phone into an existing DataRow, first adding string columns "Phone" and
        ''' "Type" to its table when they are missing. The columns are added to the whole table, so
        ''' every other row gains them too. Returns False for a Nothing row or on any exception.
        ''' </summary>
        Public Function SetDataRow(ByRef theRow As DataRow) As Boolean
            Dim retn As Boolean = False

            Try

                If theRow IsNot Nothing Then

                    With theRow.Table

                        ' Type.GetType("System.String") resolves to the String type, so both
                        ' columns take text.
                        If Not .Columns.Contains("Phone") Then .Columns.Add("Phone", Type.GetType("System.String"))
                        If Not .Columns.Contains(XmlType) Then .Columns.Add(XmlType, Type.GetType("System.String"))

                        theRow("Phone") = aPhone
                        theRow(XmlType) = aType
                    End With

                    retn = True
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError("Phone- Row convert failed|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Builds a WinForms TreeNode whose Text and Tag are "Phone", with two children, "value"
        ''' and "Type", that carry the data in their Tag rather than their Text. If an exception
        ''' occurs after the node is created, the partly filled node is still returned.
        ''' </summary>
        Public Function GetXmlNode() As TreeNode
            Dim theNode As TreeNode = Nothing, nodeValue As TreeNode

            Try

                theNode = New TreeNode

                If theNode IsNot Nothing Then

                    theNode.Text = "Phone"
                    theNode.Tag = theNode.Text

                    nodeValue = theNode.Nodes.Add("value")
                    If nodeValue IsNot Nothing Then nodeValue.Tag = aPhone

                    nodeValue = theNode.Nodes.Add(XmlType)
                    If nodeValue IsNot Nothing Then nodeValue.Tag = aType
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError("Phone- Xml convert failed|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return theNode
        End Function

    End Class

    ''' <summary>
    ''' A single email or messaging account, with the address in anEmail and its kind in aType. It
    ''' registers 32 labels under the key "Email". ClassPersonView.SetFromXmlNodeV2 reads label 3,
    ''' the text "Email" in both languages, as the prefix of generated types such as "Email #1".
    ''' </summary>
    Public Class ClassEmailView : Inherits ClassLogIt

        Public Property anEmail As String = Nothing
        Public Property aType As String = Nothing
        ' Email system type

        Public Sub New(Optional traceActivity As Boolean = False, Optional updateMsg As Boolean = False)

            Try

                logActivity = traceActivity
                ' The same key decides which label set SetDefaultLabels fills and which set
                ' ClassPersonView.GetHeader reads in its email pass.
                infoLabel = "Email"

                'labels default (first use)
                SetDefaultLabels(updateMsg)

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- new object|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try
        End Sub

        ''' <summary>
        ''' Uses the phone class's scheme: a French block and then an English block, each with a
        ''' title and 32 numbered messages. Several English texts come from module constants (5 from
        ''' XmlOtherItem, 17 from XMLpersonal, 19 from XmlProfessional), so editing those constants
        ''' changes these labels as well.
        ''' </summary>
        Private Function SetDefaultLabels(Optional ByVal updateMsg As Boolean = False) As Boolean
            Dim retn As Boolean = False
            Const DefaultLanguage As String = "France"
            Const EngLanguage As String = "English"

            Try

                'default language init
                If currentLanguage IsNot Nothing Then
                    'French
                    If Not currentLanguage.SetClassTitle(infoLabel, "Email", DefaultLanguage, True, updateMsg) Then ErrorListMgnt.AddError(infoLabel & "- unable to set default class title.|" & CStr(updateMsg), False, False, True, True, TypeOfLog.[Error])
                    ' Indexes are shared by the two language blocks, so index n names the same
                    ' entry in French and English. French 18, "Principal", is the type
                    ' GetDefaultEmail prefers.
                    currentLanguage.SetClassMessage(infoLabel, 1, "Email #1", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 2, "Email #2", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 3, "Email", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 4, "AIM", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 5, "Autre", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 6, "BBM", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 7, "Blog", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 8, "Blogger", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 9, "Facebook", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 10, "Google", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 11, "Google+", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 12, "Google Talk", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 13, "ICQ", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 14, "Jabber", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 15, "MSN", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 16, "Outlook", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 17, "Personnel", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 18, "Principal", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 19, "Professionnel", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 20, "QQ", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 21, "Skype", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 22, "Yahoo", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 23, "Yahoo! Messenger", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 24, "Twitter", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 25, "Linkedin", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 26, "Chat App", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 27, "Vidéo App", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 28, "Messenger App", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 29, "Talk App", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 30, "WhatsApp", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 31, "Instagram", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 32, "IM+", DefaultLanguage, True, updateMsg)

                    'English
                    If Not currentLanguage.SetClassTitle(infoLabel, "Email", EngLanguage, True, updateMsg) Then ErrorListMgnt.AddError(infoLabel & "- unable to set default class title.|" & CStr(updateMsg), False, False, True, True, TypeOfLog.[Error])
                    currentLanguage.SetClassMessage(infoLabel, 1, "Email #1", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 2, "Email #2", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 3, "Email", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 4, "AIM", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 5, XmlOtherItem, EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 6, "BBM", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 7, "Blog", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 8, "Blogger", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 9, "Facebook", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 10, "Google", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 11, "Google+", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 12, "Google Talk", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 13, "ICQ", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 14, "Jabber", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 15, "MSN", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 16, "Outlook", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 17, XMLpersonal, EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 18, "Main", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 19, XmlProfessional, EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 20, "QQ", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 21, "Skype", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 22, "Yahoo", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 23, "Yahoo! Messenger", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 24, "Twitter", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 25, "Linkedin", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 26, "Chat App", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 27, "Video App", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 28, "Messenger App", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 29, "Talk App", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 30, "WhatsApp", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 31, "Instagram", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 32, "IM+", EngLanguage, True, updateMsg)

                    ' Reached only when currentLanguage exists and no call threw. Constructors
                    ' ignore the result.
                    retn = True
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- setting default email class labels operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Same TreeNode shape as the phone view, but the type child is spelled "type" in lower
        ''' case instead of XmlType's "Type". Code that looks children up by text has to use each
        ''' class's own spelling.
        ''' </summary>
        Public Function GetXmlNode() As TreeNode
            Dim theNode As TreeNode = Nothing, nodeValue As TreeNode

            Try

                theNode = New TreeNode

                If theNode IsNot Nothing Then

                    theNode.Text = "Email"
                    theNode.Tag = theNode.Text

                    nodeValue = theNode.Nodes.Add("value")
                    If nodeValue IsNot Nothing Then nodeValue.Tag = anEmail

                    nodeValue = theNode.Nodes.Add("type")
                    If nodeValue IsNot Nothing Then nodeValue.Tag = aType
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError("Email- Xml convert failed|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return theNode
        End Function

    End Class

    ''' <summary>
    ''' A single postal address. It has no key of its own: the owning ClassPersonView.Streets
    ''' dictionary provides the key, PushToXml writes it as the key attribute, and
    ''' ClassPersonView.SetFromXmlNode reads it back. defaultStreet marks the address that
    ''' GetDefaultAddress and GetDefaultStreetValue select.
    ''' </summary>
    Public Class ClassStreetView : Inherits ClassLogIt

        Public Property defaultStreet As Boolean = False
        Public Property Street As String = Nothing
        Public Property Zipcode As String = Nothing
        Public Property City As String = Nothing
        Public Property State As String = Nothing
        Public Property Country As String = Nothing
        ''' <summary>
        ''' Free text outside the five standard fields. SetDataRow writes it only on request, and
        ''' GetStreetValueKey has no selector that returns it.
        ''' </summary>
        Public Property otherDetails As String = Nothing

        Public Sub New(Optional traceActivity As Boolean = False, Optional updateMsg As Boolean = False)

            Try

                logActivity = traceActivity
                ' infoLabel uses the XmlStreetItem constant, so the label key, the XML element and
                ' the column name share one spelling.
                infoLabel = XmlStreetItem

                'labels default (first use)
                SetDefaultLabels(updateMsg)
            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- new object|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try
        End Sub

        ''' <summary>
        ''' Registers 11 labels per language under the Street key. Indexes 1 to 5 follow the field
        ''' order street, zip code, city, state and country, and 6 to 11 name kinds such as Home,
        ''' Work and Delivery. The return value is False when currentLanguage is Nothing or a call
        ''' throws.
        ''' </summary>
        Private Function SetDefaultLabels(Optional ByVal updateMsg As Boolean = False) As Boolean
            Dim retn As Boolean = False
            Const DefaultLanguage As String = "France"
            Const EngLanguage As String = "English"

            Try

                'default language init
                If currentLanguage IsNot Nothing Then
                    'French
                    If Not currentLanguage.SetClassTitle(infoLabel, "Rue", DefaultLanguage, True, updateMsg) Then ErrorListMgnt.AddError(infoLabel & "- unable to set default class title.|" & CStr(updateMsg), False, False, True, True, TypeOfLog.[Error])
                    currentLanguage.SetClassMessage(infoLabel, 1, "Rue", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 2, "Code postal", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 3, "Ville", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 4, "Région", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 5, "Pays", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 6, "Principale", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 7, "Domicile", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 8, "Bureau", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 9, "Livraison", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 10, "Internationale", DefaultLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 11, "Autre", DefaultLanguage, True, updateMsg)

                    'English
                    If Not currentLanguage.SetClassTitle(infoLabel, XmlStreetItem, EngLanguage, True, updateMsg) Then ErrorListMgnt.AddError(infoLabel & "- unable to set default class title.|" & CStr(updateMsg), False, False, True, True, TypeOfLog.[Error])
                    ' English texts 1, 2, 3, 5 and 11 come from the module constants, so they
                    ' match the XML element names exactly.
                    currentLanguage.SetClassMessage(infoLabel, 1, XmlStreetItem, EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 2, XmlZipItem, EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 3, XmlCityItem, EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 4, "State/Region", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 5, XmlCtryItem, EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 6, "Default", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 7, "Home", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 8, "Work", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 9, "Delivery", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 10, "International", EngLanguage, True, updateMsg)
                    currentLanguage.SetClassMessage(infoLabel, 11, XmlOtherItem, EngLanguage, True, updateMsg)

                    retn = True
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- setting default street class labels operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Copies the address into a DataRow and adds a Boolean default column and five string
        ''' columns to the table when they are absent. The Other column is created and filled only
        ''' when includeOtherDetail is True, so a table that never asks for it never gets that
        ''' column. Returns False for a Nothing row or on any exception.
        ''' </summary>
        Public Function SetDataRow(ByRef theRow As DataRow, Optional ByVal includeOtherDetail As Boolean = False) As Boolean
            Dim retn As Boolean = False

            Try

                If theRow IsNot Nothing Then

                    With theRow.Table
                        'Check columns
                        If Not .Columns.Contains(XmlDefaultAttr) Then .Columns.Add(XmlDefaultAttr, Type.GetType("System.Boolean"))
                        If Not .Columns.Contains(XmlStreetItem) Then .Columns.Add(XmlStreetItem, Type.GetType("System.String"))
                        If Not .Columns.Contains(XmlZipItem) Then .Columns.Add(XmlZipItem, Type.GetType("System.String"))
                        If Not .Columns.Contains(XmlCityItem) Then .Columns.Add(XmlCityItem, Type.GetType("System.String"))
                        If Not .Columns.Contains(XmlStatItem) Then .Columns.Add(XmlStatItem, Type.GetType("System.String"))
                        If Not .Columns.Contains(XmlCtryItem) Then .Columns.Add(XmlCtryItem, Type.GetType("System.String"))

                        ' Both the column check and the value assignment sit inside this branch,
                        ' so calling with False leaves any existing Other value in the row
                        ' untouched.
                        If includeOtherDetail Then
                            If Not .Columns.Contains(XmlOtherItem) Then .Columns.Add(XmlOtherItem, Type.GetType("System.String"))
                            'Set values
                            theRow(XmlOtherItem) = otherDetails
                        End If

                        ' defaultStreet goes into the Boolean column; the other five fields go
                        ' into string columns.
                        theRow(XmlDefaultAttr) = defaultStreet
                        theRow(XmlStreetItem) = Street
                        theRow(XmlZipItem) = Zipcode
                        theRow(XmlCityItem) = City
                        theRow(XmlStatItem) = State
                        theRow(XmlCtryItem) = Country
                    End With

                    retn = True
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- Row convert operation failed|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' TreeNode view with Text and Tag "Address" and one child per field, including default and
        ''' Other, each holding its value in Tag. defaultStreet is stored as a Boolean and the other
        ''' fields as strings.
        ''' </summary>
        Public Function GetXmlNode() As TreeNode
            Dim theNode As TreeNode = Nothing, nodeElement As TreeNode

            Try

                theNode = New TreeNode

                If theNode IsNot Nothing Then

                    theNode.Text = "Address"
                    theNode.Tag = theNode.Text

                    nodeElement = theNode.Nodes.Add(XmlDefaultAttr)
                    If nodeElement IsNot Nothing Then nodeElement.Tag = defaultStreet

                    nodeElement = theNode.Nodes.Add(XmlStreetItem)
                    If nodeElement IsNot Nothing Then nodeElement.Tag = Street

                    nodeElement = theNode.Nodes.Add(XmlZipItem)
                    If nodeElement IsNot Nothing Then nodeElement.Tag = Zipcode

                    nodeElement = theNode.Nodes.Add(XmlCityItem)
                    If nodeElement IsNot Nothing Then nodeElement.Tag = City

                    nodeElement = theNode.Nodes.Add(XmlStatItem)
                    If nodeElement IsNot Nothing Then nodeElement.Tag = State

                    nodeElement = theNode.Nodes.Add(XmlCtryItem)
                    If nodeElement IsNot Nothing Then nodeElement.Tag = Country

                    nodeElement = theNode.Nodes.Add(XmlOtherItem)
                    If nodeElement IsNot Nothing Then nodeElement.Tag = otherDetails
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- Xml convert failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return theNode
        End Function

        ''' <summary>
        ''' Copies every field into aStreet. Because the parameter is ByRef, passing Nothing makes
        ''' the method create a new ClassStreetView and store it in the caller's variable, and that
        ''' constructor registers the Street labels again. Returns False only when an exception
        ''' occurs.
        ''' </summary>
        Public Function copyTo(ByRef aStreet As ClassStreetView) As Boolean
            Dim retn As Boolean = False

            Try

                If aStreet Is Nothing Then aStreet = New ClassStreetView(logActivity, False)

                aStreet.defaultStreet = defaultStreet
                aStreet.Street = Street
                aStreet.City = City
                aStreet.Zipcode = Zipcode
                aStreet.State = State
                aStreet.Country = Country
                aStreet.otherDetails = otherDetails

                retn = True
            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- copy of object operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Appends one Address element under mainNode, which is the Addresses element the caller
        ''' already created and attached. theNodePath &amp; "/Addresses" is the path handed to
        ''' CreateNode. The dictionary key becomes the key attribute and defaultStreet becomes the
        ''' default attribute as "True" or "False", which ClassPersonView.SetFromXmlNode reads back
        ''' with CBool. Returns False for missing inputs, an empty key, or a failed create or
        ''' append.
        ''' </summary>
        Public Function PushToXml(ByRef theXml As XmlMgnt, ByRef mainNode As XmlNode, ByVal theNodePath As String, ByVal theAttr As String) As Boolean
            Dim retn As Boolean = False

            Try

                ' Or evaluates every operand, and Len of Nothing is 0, so a Nothing path counts as
                ' empty instead of throwing.
                If theXml Is Nothing Or mainNode Is Nothing Or Len(theNodePath) <= 0 Then Return False
                ' An empty key is refused and logged. The address is skipped, and the caller's
                ' loop carries on with the next one.
                If Len(theAttr) <= 0 Then
                    logIt("Unable to add Street node with empty key Attribute: " & theNodePath, False, False, EventLogEntryType.Information)
                    Return False
                End If

                Dim streetListNode As XmlNode = theXml.CreateNode(theNodePath & "/Addresses", "Address", Nothing, Nothing)

                If streetListNode Is Nothing Then
                    logIt("Unable to add node: " & theNodePath & "/Addresses/Address", False, False, EventLogEntryType.Information)
                    Return False
                End If

                theXml.SetAttribute(streetListNode, theXml.CreateAttribute("key", theAttr))
                ' Boolean.ToString writes "True" or "False", the text CBool accepts on reload.
                theXml.SetAttribute(streetListNode, theXml.CreateAttribute(XmlDefaultAttr, defaultStreet.ToString))

                ' A field is written only when it has a length above 0, so Nothing and empty
                ' strings are both left out and come back as Nothing when the contact is reloaded.
                If Len(Street) > 0 Then theXml.AddElement(streetListNode, XmlStreetItem, Street, Nothing, "id")
                If Len(Zipcode) > 0 Then theXml.AddElement(streetListNode, XmlZipItem, Zipcode, Nothing, "id")
                If Len(City) > 0 Then theXml.AddElement(streetListNode, XmlCityItem, City, Nothing, "id")
                If Len(State) > 0 Then theXml.AddElement(streetListNode, XmlStatItem, State, Nothing, "id")
                If Len(Country) > 0 Then theXml.AddElement(streetListNode, XmlCtryItem, Country, Nothing, "id")
                If Len(otherDetails) > 0 Then theXml.AddElement(streetListNode, XmlOtherItem, otherDetails, Nothing, "id")

                ' An AppendChild result of Nothing counts as failure. The error is reported, False
                ' is returned, and the created element stays detached.
                If mainNode.AppendChild(streetListNode) Is Nothing Then
                    ErrorListMgnt.AddError(infoLabel & "- unable to add child node.|Address", False, False, True, True, TypeOfLog.[Error])
                    Return False
                End If

                retn = True

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- pushing object to Xml operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

    End Class

    ''' <summary>
    ''' Job data for a contact: a title, a numeric company id with its display name, and
    ''' RelationShip, which maps colleague ids to names. It loads from the native Professional
    ''' element through SetFromXml and SetFromXmlNode, or from the v2 layout through
    ''' SetFromXmlNodeV2. PushToXml writes the shape that SetFromXmlNode reads.
    ''' </summary>
    Public Class ClassProfessionalView : Inherits ClassLogIt

        Public Property jobTitle As String = Nothing
        ''' <summary>
        ''' A Long initialised with Nothing starts at 0, and PushToXml still writes that 0 as the
        ''' Company id attribute.
        ''' </summary>
        Public Property Company As Long = Nothing
        Public Property CompanyName As String = Nothing
        ''' <summary>
        ''' Maps colleague id to name. It stays Nothing until a Colleagues element is read, and
        ''' PushToXml writes no Colleagues element while it is Nothing or empty.
        ''' </summary>
        Public Property RelationShip As Dictionary(Of Long, String) = Nothing

        ''' <summary>
        ''' dontSetDefaultLabels True skips label registration, which is useful when many objects
        ''' are built in a row. GetHeader registers the labels on demand if none exist.
        ''' </summary>
        Public Sub New(Optional ByVal traceActivity As Boolean = False, Optional ByVal updateMsg As Boolean = False, Optional ByVal dontSetDefaultLabels As Boolean = False)

            ' --- initialize ---
            Try

                logActivity = traceActivity
                infoLabel = XmlProfessional

                'labels default (first use)
                If dontSetDefaultLabels = False Then SetDefaultLabels(updateMsg)

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- New object operation failed|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try
        End Sub

        ''' <summary>
        ''' Builds the object from a Professional element. A failed load is only logged, so the
        ''' object keeps whatever SetFromXmlNode had assigned before it stopped and defaults
        ''' everywhere else.
        ''' </summary>
        Public Sub New(ByVal theNode As XmlNode, Optional ByVal traceActivity As Boolean = False, Optional ByVal updateMsg As Boolean = False, Optional ByVal dontSetDefaultLabels As Boolean = False)

            ' --- initialize ---
            Try

                logActivity = traceActivity
                infoLabel = XmlProfessional

                'labels default (first use)
                If dontSetDefaultLabels = False Then SetDefaultLabels(updateMsg)

                If SetFromXmlNode(theNode) Then
                Else
                    logIt("Unable to initialize new object", False, False, EventLogEntryType.Information)
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- new view from Xml Node|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try
        End Sub

        ''' <summary>
        ''' Registers only a title and one message per language, index 1 for the job title.
        ''' GetHeader's loop bound depends on that single index.
        ''' </summary>
        Private Function SetDefaultLabels(Optional ByVal updateMsg As Boolean = False) As Boolean
            Dim retn As Boolean = False
            Const DefaultLanguage As String = "France"
            Const EngLanguage As String = "English"

            Try

                'default language init
                If currentLanguage IsNot Nothing Then
                    'French
                    If Not currentLanguage.SetClassTitle(infoLabel, "Professionnel", DefaultLanguage, True, updateMsg) Then ErrorListMgnt.AddError(infoLabel & "- unable to set default class title.|" & CStr(updateMsg), False, False, True, True, TypeOfLog.[Error])
                    currentLanguage.SetClassMessage(infoLabel, 1, "Fonction", DefaultLanguage, True, updateMsg)

                    'English
                    If Not currentLanguage.SetClassTitle(infoLabel, XmlProfessional, EngLanguage, True, updateMsg) Then ErrorListMgnt.AddError(infoLabel & "- unable to set default class title.|" & CStr(updateMsg), False, False, True, True, TypeOfLog.[Error])
                    currentLanguage.SetClassMessage(infoLabel, 1, "Job title", EngLanguage, True, updateMsg)

                    retn = True
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- setting default professional class labels operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Adds import header entries to theList, creating the list when it is Nothing. The French
        ''' job-title label comes first, then whatever ClassCompanyView.GetHeader adds. Keys are the
        ''' label passed through ReplaceExtraChar with "_", values are the raw label, and an
        ''' existing key is never overwritten. When no French Professional labels exist yet,
        ''' SetDefaultLabels runs first. The result is the company call's result, so it stays False
        ''' when currentLanguage is Nothing.
        ''' </summary>
        Public Function GetHeader(ByRef theList As SortedDictionary(Of String, String)) As Boolean
            Dim retn As Boolean = False

            Try

                'default language init
                If currentLanguage IsNot Nothing Then

                    'list init
                    If theList Is Nothing Then theList = New SortedDictionary(Of String, String)

                    'default labels set up (first use)
                    If LanguageMgnt.GetClassLabelCount(infoLabel, "France", False) <= 0 Then SetDefaultLabels(False)

                    'get labels
                    If theList IsNot Nothing Then
                        Dim theKey As String = String.Empty

                        ' The bound of 1 matches the single message registered in
                        ' SetDefaultLabels. A label added there under index 2 would not be read
                        ' until this bound is raised.
                        For x = 1 To 1
                            theKey = ReplaceExtraChar(LanguageMgnt.GetClassLabel(infoLabel, x, "France", False), "_")
                            If Not theList.ContainsKey(theKey) Then theList.Add(theKey, LanguageMgnt.GetClassLabel(infoLabel, x, "France", False))
                        Next

                        'company...
                        Dim theCompany As ClassCompanyView = New ClassCompanyView(logActivity)

                        ' The company view is built only to delegate its header labels, receives
                        ' logActivity, and is dropped right afterwards.
                        If theCompany IsNot Nothing Then

                            retn = theCompany.GetHeader(theList)

                        End If

                        theCompany = Nothing
                    End If
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- getting contact professional import header list operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' TreeNode view named Professional with JobTitle, Company (the id as text) and CompanyName
        ''' children. For each colleague, a "key" child holds the id in Tag and a "value" child
        ''' nested under that key holds the name, so names sit one level below their ids.
        ''' </summary>
        Public Function GetXmlNode() As TreeNode
            Dim theNode As TreeNode = Nothing, nodeElement As TreeNode = Nothing, subsub As TreeNode = Nothing

            Try

                theNode = New TreeNode

                If theNode IsNot Nothing Then

                    theNode.Text = XmlProfessional
                    theNode.Tag = theNode.Text

                    nodeElement = theNode.Nodes.Add(XmlJobTitle)
                    If nodeElement IsNot Nothing Then nodeElement.Tag = jobTitle

                    nodeElement = theNode.Nodes.Add("Company")
                    If nodeElement IsNot Nothing Then nodeElement.Tag = Company.ToString

                    nodeElement = theNode.Nodes.Add("CompanyName")
                    If nodeElement IsNot Nothing Then nodeElement.Tag = CompanyName

                    If RelationShip IsNot Nothing Then
                        nodeElement = theNode.Nodes.Add(XmlColleagues)
                        If nodeElement IsNot Nothing Then
                            nodeElement.Tag = nodeElement.Text
                            ' --- List Items ---
                            For Each kvp In RelationShip.Keys

                                subsub = nodeElement.Nodes.Add("key")
                                If subsub IsNot Nothing Then
                                    subsub.Tag = kvp

                                    ' subsub is reassigned to the new child, so the value node
                                    ' hangs under its key node and not under Colleagues.
                                    subsub = subsub.Nodes.Add("value")
                                    If subsub IsNot Nothing Then subsub.Tag = RelationShip.Item(kvp)
                                End If
                            Next
                        End If
                    End If
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- Xml convert failed|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return theNode
        End Function

        ''' <summary>
        ''' Loads from the single node at /Root/theRoot, by default /Root/Professional, and only
        ''' when that node's id attribute equals idPro; sibling elements are not searched. With
        ''' idPro 7, a node whose id is 7 loads, while id 8 or a missing id attribute returns False.
        ''' A positive setId then replaces the Id read from the node.
        ''' </summary>
        Public Function SetFromXml(ByRef theXml As XmlMgnt, ByVal idPro As Long, Optional ByVal theRoot As String = "Professional", Optional ByVal setId As Long = 0, Optional uncryptKey As String = Nothing) As Boolean
            Dim retn As Boolean = False

            If theXml Is Nothing Then Return retn
            If idPro <= 0 Then Return retn

            ' The current flags are saved before Try, so Finally restores them whether the method
            ' returns normally or through the Catch.
            Dim autoLoad As Boolean = theXml.AutoFileLoading, autoSave As Boolean = theXml.AutoFileSaving

            Try

                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False

                Dim thePath As String = "/Root/" & theRoot

                Dim theNode As XmlNode = theXml.GetNode(thePath)

                If theNode IsNot Nothing Then
                    Dim theA As XmlAttribute = DirectCast(theNode.Attributes.GetNamedItem("id"), XmlAttribute)

                    ' CLng throws on a non-numeric id. The Catch then logs it and the method
                    ' returns False.
                    If theA IsNot Nothing AndAlso CLng(theA.InnerText) = idPro Then
                        If SetFromXmlNode(theNode) Then
                            If setId > 0 Then Id = setId
                            retn = True
                        End If
                    End If
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- data setting from id failed: " & idPro & "|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            Finally
                theXml.AutoFileLoading = autoLoad
                theXml.AutoFileSaving = autoSave
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Fills the object from a native Professional element. The id attribute is required:
        ''' without it an error is recorded and nothing else is read. Missing JobTitle or Company
        ''' elements leave the current values. A Company element gives its id attribute and, when
        ''' non-empty, its text. Any CLng failure ends the load with False.
        ''' </summary>
        Public Function SetFromXmlNode(ByVal theNode As XmlNode) As Boolean
            Dim retn As Boolean = False

            Try

                If theNode Is Nothing Then Return retn

                Dim theA As XmlAttribute = DirectCast(theNode.Attributes.GetNamedItem("id"), XmlAttribute)
                If theA IsNot Nothing Then
                    Id = CLng(theA.InnerText)
                Else
                    ErrorListMgnt.AddError(infoLabel & "- unable to load node with empty: id|" & theNode.Name, False, False, True, True, TypeOfLog.[Error])
                    Return retn
                End If

                If theNode.SelectSingleNode(XmlJobTitle) IsNot Nothing Then jobTitle = theNode.SelectSingleNode(XmlJobTitle).InnerText

                If theNode.SelectSingleNode("Company") IsNot Nothing Then

                    theA = DirectCast(theNode.SelectSingleNode("Company").Attributes.GetNamedItem("id"), XmlAttribute)
                    If theA IsNot Nothing Then Company = CLng(theA.InnerText)

                    ' An empty Company text keeps the previous CompanyName instead of clearing it.
                    If Len(theNode.SelectSingleNode("Company").InnerText) > 0 Then CompanyName = theNode.SelectSingleNode("Company").InnerText
                End If

                If theNode.SelectSingleNode(XmlColleagues) IsNot Nothing Then

                    Dim setId As Long = 0

                    ' RelationShip is replaced by a fresh dictionary only when a Colleagues
                    ' element exists. Colleague children without an id attribute are ignored, and
                    ' a repeated id keeps its first name.
                    RelationShip = New Dictionary(Of Long, String)

                    For Each subNode As XmlNode In theNode.SelectSingleNode(XmlColleagues).ChildNodes

                        theA = DirectCast(subNode.Attributes.GetNamedItem("id"), XmlAttribute)

                        If theA IsNot Nothing Then

                            setId = CLng(theA.InnerText)

                            If Not RelationShip.ContainsKey(setId) Then RelationShip.Add(setId, subNode.InnerText)

                        End If

                    Next
                End If

                ' HashValue is assigned only on the success path, after every field has been read.
                HashValue = Me.GetHashCode.ToString

                retn = True

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- setting Person object from Xml Node failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Reads the v2 layout: job and company parts come from the main_info child and colleagues
        ''' from AddressBookMgnt.SetRelationShipV2. The id attribute is read only when getId is
        ''' True, and a missing id is merely logged. CompanyName joins company, company_service and
        ''' company_dept with backslashes and skips empty parts, so company A, an empty service and
        ''' dept D give "A\D".
        ''' </summary>
        Public Function SetFromXmlNodeV2(ByVal theNode As XmlNode, Optional ByVal getId As Boolean = False) As Boolean
            Dim retn As Boolean = False

            Try

                If theNode Is Nothing Then Return retn

                Dim theA As XmlAttribute

                If getId Then
                    theA = DirectCast(theNode.Attributes.GetNamedItem("id"), XmlAttribute)
                    If theA IsNot Nothing Then
                        Id = CLng(theA.InnerText)
                    Else
                        logIt("Unable to load v2 node with empty ID: id - " & theNode.Name, False, False, EventLogEntryType.Information)
                    End If
                End If

                Dim mainNode As XmlNode = theNode.SelectSingleNode("main_info")
                If mainNode IsNot Nothing Then
                    If mainNode.SelectSingleNode("job") IsNot Nothing Then jobTitle = mainNode.SelectSingleNode("job").InnerText.Trim

                    ' When there is no company element, CompanyName keeps its earlier value and
                    ' any service or department text is appended to it.
                    If mainNode.SelectSingleNode("company") IsNot Nothing Then CompanyName = mainNode.SelectSingleNode("company").InnerText.Trim
                    If mainNode.SelectSingleNode("company_service") IsNot Nothing AndAlso Len(mainNode.SelectSingleNode("company_service").InnerText.Trim) > 0 Then CompanyName = (If(Len(CompanyName) > 0, CompanyName & "\", "")) & mainNode.SelectSingleNode("company_service").InnerText.Trim
                    If mainNode.SelectSingleNode("company_dept") IsNot Nothing AndAlso Len(mainNode.SelectSingleNode("company_dept").InnerText.Trim) > 0 Then CompanyName = (If(Len(CompanyName) > 0, CompanyName & "\", "")) & mainNode.SelectSingleNode("company_dept").InnerText.Trim
                End If

                'check RelationShip
                AddressBookMgnt.SetRelationShipV2(theNode, RelationShip)

                HashValue = Me.GetHashCode.ToString

                retn = True

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- setting Person object from Xml Node failed|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Deletes the Professional element whose id attribute equals this object's Id under
        ''' /Root/theRoot. True means the Professional path check succeeded, whether or not
        ''' DeleteElement removed anything, since that outcome is only logged. False means the path
        ''' check failed or an exception occurred. addIt goes to isPathExist in the add-flag
        ''' position.
        ''' </summary>
        Public Function DeleteXmlNode(ByRef theXml As XmlMgnt, Optional ByVal theRoot As String = "Professionals", Optional ByVal addIt As Boolean = False, Optional uncryptKey As String = Nothing) As Boolean
            Dim retn As Boolean = False

            If theXml Is Nothing Then Return retn

            Dim autoLoad As Boolean = theXml.AutoFileLoading, autoSave As Boolean = theXml.AutoFileSaving

            Try

                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False

                Dim thePath As String

                thePath = "/Root/" & theRoot

                ' A positive count from isPathExist is taken as the Professional path being
                ' present.
                If theXml.isPathExist(thePath & "/Professional", addIt, Nothing, -1) > 0 Then
                    If theXml.DeleteElement(thePath, XmlProfessional, "id", Id.ToString) Then
                        logIt("Xml person node is deleted: " & Id.ToString, False, False, EventLogEntryType.Information)
                    Else
                        logIt("Xml person node is not deleted: " & Id.ToString, False, False, EventLogEntryType.Information)
                    End If

                    retn = True
                Else
                    logIt("Unable to delete Xml data (" & addIt & "), path does not exist: " & thePath, False, False, EventLogEntryType.Information)
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- deleting Xml Professional data operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            Finally
                theXml.AutoFileLoading = autoLoad
                theXml.AutoFileSaving = autoSave
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Writes this object as a Professional element: an id attribute, an optional JobTitle, a
        ''' Company child with the id as an attribute and the name as text, and a Colleagues list of
        ''' Colleague children with an id attribute and name text. Without mainNode the element is
        ''' added at /Root/theRoot through AddNode. With mainNode it is appended there, and no
        ''' deletion or path check happens. With dontDeletePrevious False and no mainNode, the
        ''' element with the same Id is deleted first.
        ''' </summary>
        Public Function PushToXml(ByRef theXml As XmlMgnt, Optional ByVal theRoot As String = "Professionals", Optional ByVal mainNode As XmlNode = Nothing, Optional ByVal uncryptKey As String = Nothing, Optional ByVal dontDeletePrevious As Boolean = True) As Boolean
            Dim retn As Boolean = False

            If theXml Is Nothing Then Return retn

            Dim autoLoad As Boolean = theXml.AutoFileLoading, autoSave As Boolean = theXml.AutoFileSaving

            Try

                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False

                Dim thePath As String = "/Root/" & theRoot, subNode As XmlNode

                Dim proNode As XmlNode = Nothing

                ' And evaluates both sides. The deletion and path-preparation branches apply only
                ' when no mainNode is given.
                If mainNode Is Nothing And dontDeletePrevious = False Then

                    ' A False from DeleteXmlNode stops the push before anything is written.
                    If DeleteXmlNode(theXml, theRoot, False, Nothing) Then
                        'continue all if ok
                    Else
                        ErrorListMgnt.AddError(infoLabel & "- unable to push values to Xml database.|Existing path or  deleting operation failed.", False, False, True, True, TypeOfLog.[Error])
                        Return retn
                    End If
                ElseIf mainNode Is Nothing Then
                    ' With deletion turned off, the Professional path is checked with the add flag
                    ' set and the parent path supplied. The result is not examined.
                    theXml.isPathExist(thePath & "/Professional", True, thePath, -1)
                End If

                proNode = theXml.CreateNode(thePath, XmlProfessional, Nothing, Nothing)

                If proNode Is Nothing Then
                    ErrorListMgnt.AddError(infoLabel & "- unable to add node.|" & thePath & "/Professional", False, False, True, True, TypeOfLog.[Error])
                    Return retn
                End If

                ' From here on thePath names the Professional element itself, the parent path
                ' CreateNode receives for its children.
                thePath &= "/Professional"

                theXml.SetAttribute(proNode, theXml.CreateAttribute("id", Id.ToString))

                If Len(jobTitle) > 0 Then theXml.AddElement(proNode, XmlJobTitle, jobTitle, Nothing, "id")

                subNode = theXml.CreateNode(thePath, "Company", Nothing, Nothing)

                If subNode IsNot Nothing Then

                    If proNode.AppendChild(subNode) Is Nothing Then
                        ErrorListMgnt.AddError(infoLabel & "- unable to add Xml sub nodes.|Company", False, False, True, True, TypeOfLog.[Error])
                    Else
                        ' The id and name are set only after AppendChild succeeds. A failed append
                        ' is reported, the company data is dropped, and the push continues.
                        theXml.SetAttribute(subNode, theXml.CreateAttribute("id", Company.ToString))
                        If Len(CompanyName) > 0 Then subNode.InnerText = CompanyName
                    End If
                End If

                'Push Colleagues in separate child nodes
                If RelationShip IsNot Nothing AndAlso RelationShip.Keys.Count > 0 Then
                    subNode = theXml.CreateNode(thePath, XmlColleagues, Nothing, Nothing)

                    If subNode IsNot Nothing Then

                        If proNode.AppendChild(subNode) Is Nothing Then
                            ErrorListMgnt.AddError(infoLabel & "- unable to add Xml sub nodes.|Colleagues", False, False, True, True, TypeOfLog.[Error])
                        Else
                            Dim colleague As XmlNode = Nothing

                            ' One Colleague element per dictionary entry, in enumeration order. An
                            ' entry with an empty name gets only its id attribute.
                            For Each theKeyId In RelationShip.Keys
                                colleague = theXml.CreateNode(thePath & "/Colleagues", XmlColleague, Nothing, Nothing)

                                If colleague IsNot Nothing Then

                                    If subNode.AppendChild(colleague) Is Nothing Then
                                        ErrorListMgnt.AddError(infoLabel & "- unable to add Xml child sub nodes: " & theKeyId & "|Colleague", False, False, True, True, TypeOfLog.[Error])
                                    Else
                                        theXml.SetAttribute(colleague, theXml.CreateAttribute("id", theKeyId.ToString))
                                        If Len(RelationShip.Item(theKeyId)) > 0 Then colleague.InnerText = RelationShip.Item(theKeyId)
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If

                ' Without mainNode, AddNode's result becomes the return value. With mainNode,
                ' success means the append worked.
                If mainNode Is Nothing Then
                    retn = theXml.AddNode("/Root/" & theRoot, proNode)
                Else

                    If mainNode.AppendChild(proNode) Is Nothing Then
                        ErrorListMgnt.AddError(infoLabel & "- unable to add sub node.|" & thePath, False, False, True, True, TypeOfLog.[Error])
                    Else
                        retn = True
                    End If
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- pushing data to Xml Doc failed|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            Finally
                theXml.AutoFileLoading = autoLoad
                theXml.AutoFileSaving = autoSave
            End Try

            Return retn
        End Function

    End Class

    ''' <summary>
    ''' A contact person. Its collections stay Nothing until they are loaded or set. Streets is
    ''' keyed by caller-chosen address keys, Phones and Emails by sequence numbers, Celebration by
    ''' CelebrationType with one date each, and customDetail maps a label to a value. Unlike the
    ''' street, phone and email views, no constructor here registers default labels.
    ''' </summary>
    Public Class ClassPersonView : Inherits ClassLogIt

        'Personal view
        Public Property Personal As Boolean = False
        Public Property Reminder As Boolean = False
        ''' <summary>
        ''' Declared as Integer rather than GenderType, so any number found in XML is accepted. None
        ''' and User both mean 0.
        ''' </summary>
        Public Property Gender As Integer = GenderType.None
        Public Property Title As String = Nothing
        Public Property suffixeName As String = Nothing
        Public Property firstName As String = Nothing
        Public Property secondFirstName As String = Nothing
        Public Property surName As String = Nothing
        Public Property lastName As String = Nothing
        ''' <summary>
        ''' Holds one date per CelebrationType. While loading, a second date of the same type is
        ''' refused with a log entry.
        ''' </summary>
        Public Property Celebration As Dictionary(Of CelebrationType, Date) = Nothing
        Public Property CelebrationReason As String = Nothing
        Public Property Nationality As String = Nothing
        ''' <summary>
        ''' A SortedSet keeps the names unique and in sorted order, and PushToXml writes them in
        ''' that order.
        ''' </summary>
        Public Property Nationalities As SortedSet(Of String) = Nothing
        'Address and phone
        Public Property Streets As Dictionary(Of String, ClassStreetView) = Nothing
        ''' <summary>
        ''' Keys are sequence numbers assigned on load, starting at 1 in SetFromXmlNode. PushToXml
        ''' does not write them, so they are renumbered on every reload.
        ''' </summary>
        Public Property Phones As Dictionary(Of Integer, ClassPhoneView) = Nothing
        'Emailing and Internet
        Public Property Emails As Dictionary(Of Integer, ClassEmailView) = Nothing
        Public Property acceptEmailing As Boolean = False
        ''' <summary>
        ''' Free label-to-value pairs. SetFromXmlNodeV2 fills them through SetCustom without
        ''' replacing existing labels, and PushToXml writes each pair as a Custom element with Label
        ''' and Data.
        ''' </summary>
        Public Property customDetail As Dictionary(Of String, String) = Nothing
        Public Property Notes As String = Nothing
        Public Property Web As String = Nothing
        ''' <summary>
        ''' Initialised from Nothing, so it starts at 0. PushToXml always writes a Rank element,
        ''' even for 0.
        ''' </summary>
        Public Property Rank As Integer = Nothing
        ''' <summary>
        ''' Raw image bytes, stored in XML as base64 text in a Logo element.
        ''' </summary>
        Public Property Photo As Byte() = Nothing
        'View infos
        Public Property Tags As String = Nothing
        ''' <summary>
        ''' Partner id, starting at 0. PushToXml saves it only when PartnerName is non-empty, and
        ''' SetFromXmlNode reads it from the Partner element's id attribute.
        ''' </summary>
        Public Property Partner As Long = Nothing
        Public Property PartnerName As String = Nothing
        Public Property externalLinks As ClassExternalLinkList = Nothing

        Public Sub New(Optional traceActivity As Boolean = False)

            Try
                logActivity = traceActivity
                ' Sets only the label key and the error prefix. GetHeader therefore depends on
                ' Contact labels that have been registered elsewhere.
                infoLabel = XmlContact

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- allocating New object operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try
        End Sub

        Public Sub New(ByVal theId As Long, Optional traceActivity As Boolean = False)

            Try
                logActivity = traceActivity
                infoLabel = XmlContact
                ' Only the id is set here. All other fields keep their defaults until a load or an
                ' assignment.
                Id = theId

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- allocating New object operation failed: " & theId & "|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try
        End Sub

        Public Sub New(ByRef theXml As XmlMgnt, ByVal theNode As XmlNode, Optional traceActivity As Boolean = False)

            Try
                logActivity = traceActivity
                infoLabel = XmlContact

                ' A failed load is only logged. The object keeps the fields assigned before the
                ' failure.
                If SetFromXmlNode(theXml, theNode) Then
                Else
                    logIt("Unable to initialize new object.", False, False, EventLogEntryType.Information)
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- allocating New object from Xml Node operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try
        End Sub

        ''' <summary>
        ''' Fills theList with import header entries from the French labels of the Contact, Phone
        ''' and Email classes, in that order, creating the list if needed. Keys are the label passed
        ''' through ReplaceExtraChar with "_", values are the label itself, empty labels are
        ''' skipped, and the first class to produce a key wins. For example, French "MSN" is phone
        ''' label 8 and email label 15, so its entry comes from the phone pass. Returns True even
        ''' when no labels were found.
        ''' </summary>
        Public Function GetHeader(ByRef theList As SortedDictionary(Of String, String)) As Boolean
            Dim retn As Boolean = False
            Dim theLabel As String = String.Empty

            Try

                'list init
                If theList Is Nothing Then theList = New SortedDictionary(Of String, String)

                'get labels
                If theList IsNot Nothing Then
                    Dim theKey As String = String.Empty, labelCount As Integer = 0

                    'Dim names... replaced from logs labels
                    labelCount = LanguageMgnt.GetClassLabelCount(infoLabel, "France", False)
                    ' Indexes 1 to the reported count are read, so a label numbered above that
                    ' count is never collected.
                    If labelCount > 0 Then

                        For x = 1 To labelCount
                            theLabel = LanguageMgnt.GetClassLabel(infoLabel, x, "France", False)

                            If Len(theLabel) > 0 Then
                                'Found big space in string key, then I replace with small sub i.e. E simple 8859 1
                                theKey = ReplaceExtraChar(theLabel, "_")
                                If Not theList.ContainsKey(theKey) Then theList.Add(theKey, LanguageMgnt.GetClassLabel(infoLabel, x, "France", False))
                            End If
                        Next
                    End If

                    'phone
                    labelCount = LanguageMgnt.GetClassLabelCount("Phone", "France", False)
                    ' This pass reads whatever Phone labels are registered. Constructing a
                    ' ClassPhoneView is what registers the defaults shown in this module.
                    If labelCount > 0 Then

                        For x = 1 To labelCount
                            theLabel = LanguageMgnt.GetClassLabel("Phone", x, "France", False)

                            If Len(theLabel) > 0 Then
                                'Found big space in string key, then I replace with small sub i.e. E simple 8859 1
                                theKey = ReplaceExtraChar(theLabel, "_")
                                If Not theList.ContainsKey(theKey) Then theList.Add(theKey, LanguageMgnt.GetClassLabel("Phone", x, "France", False))
                            End If
                        Next
                    End If

                    'email
                    labelCount = LanguageMgnt.GetClassLabelCount("Email", "France", False)
                    If labelCount > 0 Then

                        For x = 1 To labelCount
                            theLabel = LanguageMgnt.GetClassLabel("Email", x, "France", False)

                            If Len(theLabel) > 0 Then
                                'Found big space in string key, then I replace with small sub i.e. E simple 8859 1
                                theKey = ReplaceExtraChar(theLabel, "_")
                                If Not theList.ContainsKey(theKey) Then theList.Add(theKey, LanguageMgnt.GetClassLabel("Email", x, "France", False))
                            End If
                        Next
                    End If

                    retn = True
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- getting contact import header list operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Returns the address keys, in the dictionary's enumeration order, as a VB Collection.
        ''' Returns an empty collection when Streets is empty and Nothing when Streets is Nothing.
        ''' </summary>
        Public Function GetAddressList() As Collection
            Dim retn As Collection = Nothing

            Try

                If Streets IsNot Nothing Then

                    retn = New Collection

                    If retn IsNot Nothing Then

                        For Each theKey In Streets.Keys
                            retn.Add(theKey)
                        Next

                    End If
                End If
            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- getting address list from Contact DB operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Returns the key of the first address marked defaultStreet. When none is marked, it
        ''' returns the last key enumerated, and Nothing when Streets is Nothing or empty. With keys
        ''' Home, Work (default) and Other the result is Work; with no default it is Other.
        ''' </summary>
        Public Function GetDefaultAddress() As String
            Dim retn As String = Nothing

            Try

                If Streets Is Nothing Then Return retn

                ' GetAddressList is called only as a non-Nothing test, and the collection it
                ' builds is discarded.
                If GetAddressList() IsNot Nothing Then
                    For Each theKey In Streets.Keys
                        retn = theKey
                        If Streets(theKey).defaultStreet = True Then
                            retn = theKey
                            Exit For
                        End If
                    Next
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- getting default address from Contact DB operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Deep-copies Streets into theNewStreet, creating it when it is Nothing, by giving each
        ''' key a fresh ClassStreetView filled through copyTo. If a key already exists in
        ''' theNewStreet, Dictionary.Add throws: the copy stops part way and returns False, with the
        ''' earlier keys already copied. Returns False when Streets is Nothing.
        ''' </summary>
        Public Function CopyStreetTo(ByRef theNewStreet As Dictionary(Of String, ClassStreetView)) As Boolean
            Dim retn As Boolean = False

            Try

                If Streets Is Nothing Then Return retn

                If theNewStreet Is Nothing Then theNewStreet = New Dictionary(Of String, ClassStreetView)

                For Each theKey In Streets.Keys
                    theNewStreet.Add(theKey, New ClassStreetView(logActivity, False))
                    Streets(theKey).copyTo(theNewStreet.Item(theKey))
                Next

                retn = True

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- streets list copy operation failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Returns one field of the named address. theValue has to be the Street, Zipcode, City,
        ''' State or Country constant, compared case-sensitively. Any other selector, including
        ''' Other, or an unknown key returns Nothing.
        ''' </summary>
        Public Function GetStreetValueKey(ByVal theAddressKey As String, ByVal theValue As String) As String
            Dim retn As String = Nothing

            Try

                If Streets IsNot Nothing AndAlso Streets.ContainsKey(theAddressKey) Then

                    Select Case theValue

                        Case XmlStreetItem
                            retn = Streets(theAddressKey).Street

                        Case XmlZipItem
                            retn = Streets(theAddressKey).Zipcode

                        Case XmlCityItem
                            retn = Streets(theAddressKey).City

                        Case XmlStatItem
                            retn = Streets(theAddressKey).State

                        Case XmlCtryItem
                            retn = Streets(theAddressKey).Country

                    End Select
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- getting street value address from key operation failed: " & theAddressKey & "|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Looks the field up in the named address, or in the default address when that key is not
        ''' in Streets. An empty key or a Nothing Streets returns Nothing without trying the
        ''' default. errorStep records the last stage reached, for the error message.
        ''' </summary>
        Public Function GetStreetValue(ByVal theAddressKey As String, ByVal theValue As String) As String
            Dim retn As String = Nothing
            Dim errorStep As Integer = 0

            Try

                errorStep = 5
                ' And evaluates both sides, and Len of a Nothing key is 0, so that case cannot
                ' throw here.
                If Streets IsNot Nothing And Len(theAddressKey) > 0 Then

                    errorStep = 10
                    If Not Streets.ContainsKey(theAddressKey) Then
                        errorStep = 20
                        retn = GetDefaultStreetValue(theValue)
                    Else
                        errorStep = 30
                        retn = GetStreetValueKey(theAddressKey, theValue)
                    End If
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- getting street value address operation failed: " & theValue & " - " & errorStep & "|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Returns the requested field of the first address marked defaultStreet. Unlike
        ''' GetDefaultAddress there is no fallback, so with no marked address the result is Nothing.
        ''' </summary>
        Public Function GetDefaultStreetValue(ByVal theValue As String) As String
            Dim retn As String = Nothing

            Try

                If Streets Is Nothing Then Return retn

                Dim theAdd As String = Nothing

                For Each theAddKey In Streets.Keys

                    theAdd = theAddKey
                    If Streets.Item(theAddKey).defaultStreet Then

                        retn = GetStreetValueKey(theAdd, theValue)

                        Exit For
                    End If
                Next

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- unable to get default value: " & theValue & "|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        Public Function GetDefaultCity() As String
            Dim retn As String = Nothing

            Try

                retn = GetDefaultStreetValue(XmlCityItem)

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- unable to get default city: Country|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Picks a phone number by type. An exact type match returns immediately. Otherwise the
        ''' fallback starts as the first phone seen and is replaced by any later phone whose type
        ''' upper-cases to PRINCIPAL, so the last such phone wins. With Mobile 111 and Principal
        ''' 222, asking for Fax gives 222. With theLabel Nothing, VB string equality treats Nothing
        ''' and "" alike, so the first phone with an empty or missing type matches. Returns Nothing
        ''' when there are no phones.
        ''' </summary>
        Public Function GetDefaultPhone(Optional ByVal theLabel As String = Nothing) As String
            Dim retn As String = Nothing

            Try

                If Phones IsNot Nothing AndAlso Phones.Count > 0 Then

                    Dim thePhone As String = Nothing

                    For Each theKey In Phones.Keys

                        If Phones.Item(theKey).aType = theLabel Then
                            retn = Phones.Item(theKey).aPhone
                            Return retn
                        ElseIf thePhone = Nothing OrElse UCase(Phones.Item(theKey).aType) = "PRINCIPAL" Then
                            thePhone = Phones.Item(theKey).aPhone
                        End If

                    Next

                    If retn = Nothing Then retn = thePhone
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- getting the contact phone operation failed: " & theLabel & "|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Makes the same choice as GetDefaultPhone, with one difference: a match only ends the
        ''' loop, and retn = Nothing is tested afterwards. So a matched email that is empty or
        ''' Nothing is replaced by the fallback.
        ''' </summary>
        Public Function GetDefaultEmail(Optional ByVal theLabel As String = Nothing) As String
            Dim retn As String = Nothing

            Try

                If Emails IsNot Nothing AndAlso Emails.Count > 0 Then

                    Dim theEmail As String = Nothing

                    For Each theKey In Emails.Keys
                        If Emails.Item(theKey).aType = theLabel Then
                            retn = Emails.Item(theKey).anEmail
                            Exit For
                        ElseIf theEmail = Nothing OrElse UCase(Emails.Item(theKey).aType) = "PRINCIPAL" Then
                            theEmail = Emails.Item(theKey).anEmail
                        End If
                    Next

                    If retn = Nothing Then retn = theEmail
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- unable to get default email value: " & theLabel & "|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Returns the date stored for dateType as Date.ToString, so the text follows the current
        ''' culture and includes the time. Returns Nothing for type 0, a type that is not present,
        ''' or when there are no celebrations.
        ''' </summary>
        Public Function GetCelebration(ByVal dateType As CelebrationType) As String
            Dim retn As String = Nothing

            Try

                If Celebration Is Nothing Or dateType = 0 Then Return retn

                If Celebration.ContainsKey(dateType) Then
                    retn = Celebration.Item(dateType).ToString
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- unable to get celebration date value: " & CInt(dateType) & "|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Returns a new dictionary with the same pairs, so adding or removing entries in the
        ''' result does not change customDetail. Returns Nothing when customDetail is Nothing.
        ''' </summary>
        Public Function GetCustomValues() As Dictionary(Of String, String)
            Dim retn As Dictionary(Of String, String) = Nothing

            Try

                If customDetail IsNot Nothing Then

                    retn = New Dictionary(Of String, String)

                    For Each theKey In customDetail.Keys
                        retn.Add(theKey, customDetail.Item(theKey))
                    Next

                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- unable to get customs list.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Stores theContent under the label theType, creating customDetail on first use. It
        ''' refuses an empty theType, an existing label when replaceIfExist is False, and blank
        ''' content when acceptNulContent is False. In every refused case it returns False and
        ''' leaves the dictionary as it was.
        ''' </summary>
        Private Function SetCustom(ByVal theContent As String, ByVal theType As String, Optional ByVal replaceIfExist As Boolean = True, Optional ByVal acceptNulContent As Boolean = True) As Boolean
            Dim retn As Boolean = False

            Try
                ' With acceptNulContent True, AndAlso skips Trim, so Nothing content is accepted
                ' and stored. With False, Nothing content reaches Trim and throws, and the Catch
                ' turns that into False.
                If acceptNulContent = False AndAlso Len(theContent.Trim) <= 0 Then Return retn

                If customDetail Is Nothing Then customDetail = New Dictionary(Of String, String)

                If customDetail IsNot Nothing And Len(theType) > 0 Then

                    If Not customDetail.ContainsKey(theType) Then

                        customDetail.Add(theType, theContent)

                    Else
                        If replaceIfExist = False Then Return retn
                        customDetail.Item(theType) = theContent
                    End If

                    retn = True

                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- setting custom field operation failed: " & theType & "|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Removes the Contact element whose id attribute equals Id under /Root/theRoot. It returns
        ''' True whenever the Contact path check succeeds, even if DeleteElement reports that
        ''' nothing was deleted, and PushToXml relies on that True to continue. addIt goes to
        ''' isPathExist in the add-flag position.
        ''' </summary>
        Public Function DeleteXmlNode(ByRef theXml As XmlMgnt, Optional ByVal theRoot As String = "Contacts", Optional ByVal addIt As Boolean = False, Optional uncryptKey As String = Nothing) As Boolean
            Dim retn As Boolean = False

            If theXml Is Nothing Then Return retn

            Dim autoLoad As Boolean = theXml.AutoFileLoading, autoSave As Boolean = theXml.AutoFileSaving

            Try

                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False

                Dim thePath As String

                thePath = "/Root/" & theRoot

                If theXml.isPathExist(thePath & "/Contact", addIt, Nothing, -1) > 0 Then
                    If theXml.DeleteElement(thePath, XmlContact, "id", Id.ToString) Then
                        logIt("Xml person node is deleted: " & Id.ToString, False, False, EventLogEntryType.Information)
                    Else
                        logIt("Xml person node is not deleted: " & Id.ToString, False, False, EventLogEntryType.Information)
                    End If

                    retn = True
                Else
                    logIt("Unable to delete Xml person (" & addIt & "), path does not exist: " & thePath, False, False, EventLogEntryType.Information)
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- data deleting to Xml Doc failed.|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            Finally
                theXml.AutoFileLoading = autoLoad
                theXml.AutoFileSaving = autoSave
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Finds the Contact element with id idContact under /Root/theRoot through FindElement and
        ''' loads it with SetFromXmlNode. The root path is checked with the add flag set, and the
        ''' Contact path without it. A failed check or a lookup that yields no node returns False. A
        ''' positive setId replaces the loaded Id, so loading id 12 with setId 40 leaves Id at 40.
        ''' </summary>
        Public Function SetFromXml(ByRef theXml As XmlMgnt, ByVal uncryptKey As String, ByVal idContact As Long, Optional ByVal theRoot As String = "Contacts", Optional ByVal setId As Long = 0) As Boolean
            Dim retn As Boolean = False

            If theXml Is Nothing Then Return retn

            Dim autoLoad As Boolean = theXml.AutoFileLoading, autoSave As Boolean = theXml.AutoFileSaving

            Try
                If theXml Is Nothing Then Return retn
                If idContact <= 0 Then Return retn
                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False
                Dim thePath As String = "/Root/" & theRoot

                ' For the root, any result of 0 or more passes. The Contact check below requires a
                ' positive result.
                If theXml.isPathExist(thePath, True, Nothing, -1) >= 0 Then

                    If theXml.isPathExist(thePath & "/Contact", False, Nothing, -1) > 0 Then

                        If SetFromXmlNode(theXml, theXml.FindElement(thePath, XmlContact, "id", idContact.ToString)) Then
                            If setId > 0 Then Id = setId
                            retn = True
                        End If

                    End If
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- data seting from id failed: " & idContact & "|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            Finally
                theXml.AutoFileLoading = autoLoad
                theXml.AutoFileSaving = autoSave
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Fills the object from a native Contact element, the layout PushToXml writes. The id
        ''' attribute is required; every other part is optional and leaves the current value when
        ''' absent. Addresses, Phones and Emails are rebuilt from scratch when their element exists,
        ''' while Celebrations merge into the existing dictionary. Text is trimmed except for Tags
        ''' and CelebrationReason. An exception, such as bad base64 in Logo, aborts the rest and
        ''' returns False, keeping the fields read so far.
        ''' </summary>
        Public Function SetFromXmlNode(ByRef theXml As XmlMgnt, ByVal theNode As XmlNode) As Boolean
            Dim retn As Boolean = False

            Try

                If theNode Is Nothing Then Return retn

                Dim theA As XmlAttribute = Nothing, [theN] As XmlNode = Nothing

                'load attributes
                theA = DirectCast(theNode.Attributes.GetNamedItem("id"), XmlAttribute)
                If theA IsNot Nothing Then
                    Id = CLng(theA.InnerText)
                Else
                    ErrorListMgnt.AddError(infoLabel & "- unable to load contact node with empty: id|" & theNode.Name, False, False, True, True, TypeOfLog.[Error])
                    Return retn
                End If

                ' --- created date
                theA = DirectCast(theNode.Attributes.GetNamedItem("created"), XmlAttribute)
                ' CDate parses in the current culture, matching PushToXml's Date.ToString. A value
                ' that is not a date leaves the field unchanged.
                If theA IsNot Nothing AndAlso IsDate(theA.InnerText) Then Created = CDate(theA.InnerText)

                ' --- changed date
                theA = DirectCast(theNode.Attributes.GetNamedItem("changed"), XmlAttribute)
                If theA IsNot Nothing AndAlso IsDate(theA.InnerText) Then Changed = CDate(theA.InnerText)

                theA = DirectCast(theNode.Attributes.GetNamedItem(XMLpersonal), XmlAttribute)
                ' CBool accepts the "True" or "False" text PushToXml writes. Other non-boolean
                ' text throws and fails the load.
                If theA IsNot Nothing Then Personal = CBool(theA.InnerText)

                theA = DirectCast(theNode.Attributes.GetNamedItem(XMLreminder), XmlAttribute)
                If theA IsNot Nothing Then Reminder = CBool(theA.InnerText)

                theA = DirectCast(theNode.Attributes.GetNamedItem(XMLgender), XmlAttribute)
                ' Gender is stored as a number. Non-numeric text is ignored and the current value
                ' stays.
                If theA IsNot Nothing AndAlso IsNumeric(theA.InnerText) Then Gender = CInt(theA.InnerText)

                'load all value
                [theN] = theNode.SelectSingleNode("Title")
                If [theN] IsNot Nothing Then Title = [theN].InnerText.Trim

                [theN] = theNode.SelectSingleNode(XmlSuffixeName)
                If [theN] IsNot Nothing Then suffixeName = [theN].InnerText.Trim

                [theN] = theNode.SelectSingleNode(XmlFirstName)
                If [theN] IsNot Nothing Then firstName = [theN].InnerText.Trim

                [theN] = theNode.SelectSingleNode(XmlSecondName)
                If [theN] IsNot Nothing Then secondFirstName = [theN].InnerText.Trim

                [theN] = theNode.SelectSingleNode(XmlSurName)
                If [theN] IsNot Nothing Then surName = [theN].InnerText.Trim

                [theN] = theNode.SelectSingleNode(XmlLastName)
                If [theN] IsNot Nothing Then lastName = [theN].InnerText.Trim

                [theN] = theNode.SelectSingleNode(XmlNationality)
                If [theN] IsNot Nothing Then Nationality = [theN].InnerText.Trim

                [theN] = theNode.SelectSingleNode(XmlNationalities)
                ' The set is cleared and refilled only when Nationalities has child elements, so
                ' an empty element leaves the previous set. Empty child texts are skipped.
                If [theN] IsNot Nothing AndAlso [theN].HasChildNodes Then
                    If Nationalities Is Nothing Then Nationalities = New SortedSet(Of String)
                    If Nationalities IsNot Nothing Then
                        Nationalities.Clear()

                        For Each subNode As XmlNode In [theN].ChildNodes
                            If Len(subNode.InnerText) > 0 And Not Nationalities.Contains(subNode.InnerText) Then Nationalities.Add(subNode.InnerText)
                        Next
                    End If
                End If

                [theN] = theNode.SelectSingleNode("Notes")
                If [theN] IsNot Nothing Then Notes = [theN].InnerText.Trim

                [theN] = theNode.SelectSingleNode("Rank")
                ' A non-numeric Rank is ignored and the current value stays.
                If [theN] IsNot Nothing AndAlso IsNumeric([theN].InnerText) Then Rank = CInt([theN].InnerText)

                'Logo Data
                [theN] = theNode.SelectSingleNode("Logo")
                If [theN] IsNot Nothing Then
                    ' FromBase64String throws on text that is not base64, and that ends the load
                    ' through the Catch.
                    Photo = System.Convert.FromBase64String([theN].InnerText)
                End If

                'Addresses
                [theN] = theNode.SelectSingleNode("Addresses")
                ' Whenever an Addresses element is present, Streets is replaced rather than
                ' merged.
                If [theN] IsNot Nothing Then
                    Dim theNewStreet As ClassStreetView = Nothing, theSubNode As XmlNode = Nothing
                    Dim theKey As String

                    'Init
                    Streets = New Dictionary(Of String, ClassStreetView)
                    For Each subNode As XmlNode In [theN].ChildNodes

                        'init
                        theNewStreet = New ClassStreetView(logActivity, False)

                        ' Each address constructs a street view, which registers the Street labels
                        ' again with updateMsg False.
                        If theNewStreet IsNot Nothing Then
                            'get individual values
                            theSubNode = subNode.SelectSingleNode(XmlStreetItem)
                            If theSubNode IsNot Nothing Then theNewStreet.Street = theSubNode.InnerText.Trim
                            theSubNode = subNode.SelectSingleNode(XmlZipItem)
                            If theSubNode IsNot Nothing Then theNewStreet.Zipcode = theSubNode.InnerText.Trim
                            theSubNode = subNode.SelectSingleNode(XmlCityItem)
                            If theSubNode IsNot Nothing Then theNewStreet.City = theSubNode.InnerText.Trim
                            theSubNode = subNode.SelectSingleNode(XmlStatItem)
                            If theSubNode IsNot Nothing Then theNewStreet.State = theSubNode.InnerText.Trim
                            theSubNode = subNode.SelectSingleNode(XmlCtryItem)
                            If theSubNode IsNot Nothing Then theNewStreet.Country = theSubNode.InnerText.Trim
                            theSubNode = subNode.SelectSingleNode(XmlOtherItem)
                            If theSubNode IsNot Nothing Then theNewStreet.otherDetails = theSubNode.InnerText.Trim

                            ' Reads the "True" or "False" text ClassStreetView.PushToXml writes.
                            If subNode.Attributes.GetNamedItem(XmlDefaultAttr) IsNot Nothing Then theNewStreet.defaultStreet = CBool(subNode.Attributes.GetNamedItem(XmlDefaultAttr).InnerText)

                            'set the new key or use default
                            theKey = "Unknown"
                            ' An address without a key attribute is filed under "Unknown", so a
                            ' second keyless address is a duplicate. A duplicate keeps the first
                            ' address and only logs the others.
                            If subNode.Attributes.GetNamedItem("key") IsNot Nothing Then theKey = subNode.Attributes.GetNamedItem("key").InnerText.Trim
                            'add if possible
                            If Not Streets.ContainsKey(theKey) Then Streets.Add(theKey, theNewStreet) Else logIt("Unable to add address in object list with duplicate key: " & theKey, False, False, EventLogEntryType.Information)
                        End If

                        theNewStreet = Nothing

                    Next
                End If

                [theN] = theNode.SelectSingleNode(XmlPhones)
                If [theN] IsNot Nothing Then
                    Dim theKey As Integer = 1
                    Dim thePhone As ClassPhoneView = Nothing, theSubNode As XmlNode = Nothing

                    'Init
                    Phones = New Dictionary(Of Integer, ClassPhoneView)

                    ' Keys count from 1 in document order, so three Phone children get keys 1, 2
                    ' and 3.
                    For Each subNode As XmlNode In [theN].ChildNodes

                        'init
                        thePhone = New ClassPhoneView(logActivity, False)

                        If thePhone IsNot Nothing Then
                            'get individual values
                            theSubNode = subNode.SelectSingleNode("Data")
                            ' Each Phone child keeps the number in Data and the kind in Type,
                            ' matching what PushToXml writes.
                            If theSubNode IsNot Nothing Then thePhone.aPhone = theSubNode.InnerText.Trim
                            theSubNode = subNode.SelectSingleNode(XmlType)
                            If theSubNode IsNot Nothing Then thePhone.aType = theSubNode.InnerText.Trim

                            'add if possible
                            If Not Phones.ContainsKey(theKey) Then
                                Phones.Add(theKey, thePhone)
                                theKey += 1
                            Else
                                logIt("Unable to add phone in object list with duplicate key: " & theKey, False, False, EventLogEntryType.Information)
                            End If
                        End If

                        thePhone = Nothing
                    Next
                End If

                [theN] = theNode.SelectSingleNode("Emails")
                If [theN] IsNot Nothing Then
                    ' The Emailing attribute on the Emails element carries acceptEmailing. A
                    ' missing attribute leaves the current value.
                    theA = DirectCast([theN].Attributes.GetNamedItem("Emailing"), XmlAttribute)
                    If theA IsNot Nothing Then acceptEmailing = CBool(theA.InnerText)

                    Dim theKey As Integer = 1
                    Dim theEmail As ClassEmailView = Nothing, theSubNode As XmlNode = Nothing

                    'init
                    Emails = New Dictionary(Of Integer, ClassEmailView)

                    ' Emails are numbered from 1 in document order, like phones, with Data and
                    ' Type children giving the address and its kind.
                    If Emails IsNot Nothing Then
                        For Each subNode As XmlNode In [theN].ChildNodes

                            'init
                            theEmail = New ClassEmailView(logActivity, False)

                            If theEmail IsNot Nothing Then
                                'get individual values
                                theSubNode = subNode.SelectSingleNode("Data")
                                If theSubNode IsNot Nothing Then theEmail.anEmail = theSubNode.InnerText.Trim
                                theSubNode = subNode.SelectSingleNode(XmlType)
                                If theSubNode IsNot Nothing Then theEmail.aType = theSubNode.InnerText.Trim

                                'add if possible
                                If Not Emails.ContainsKey(theKey) Then
                                    Emails.Add(theKey, theEmail)
                                    theKey += 1
                                Else
                                    logIt("Unable to add email in object list with duplicate key: " & theKey, False, False, EventLogEntryType.Information)
                                End If
                            End If

                            theEmail = Nothing
                        Next
                    End If
                End If

                [theN] = theNode.SelectSingleNode("Tags")
                If [theN] IsNot Nothing Then
                    ' Tags is kept untrimmed, exactly as stored.
                    Tags = [theN].InnerText
                End If

                [theN] = theNode.SelectSingleNode(XmlCelebrations)
                If [theN] IsNot Nothing Then
                    ' theDate and theDateType are declared outside the loop. A Celebration child
                    ' without a parsable Data or without a Type reuses the previous child's value,
                    ' or the defaults (the zero date and type 0) for the first child.
                    Dim theSubNode As XmlNode = Nothing, theDateType As CelebrationType, theDate As Date

                    'Init
                    If Celebration Is Nothing Then Celebration = New Dictionary(Of CelebrationType, Date)

                    ' Celebrations merge into an existing dictionary. A type already present keeps
                    ' its earlier date, and the new one is logged as a duplicate.
                    If Celebration IsNot Nothing Then
                        For Each subNode As XmlNode In [theN].ChildNodes

                            theSubNode = subNode.SelectSingleNode("Data")
                            If theSubNode IsNot Nothing AndAlso IsDate(theSubNode.InnerText) Then theDate = CDate(theSubNode.InnerText)

                            theSubNode = subNode.SelectSingleNode(XmlType)
                            ' CInt of non-numeric Type text throws and ends the whole load through
                            ' the Catch.
                            If theSubNode IsNot Nothing Then theDateType = CInt(theSubNode.InnerText)

                            'add if possible
                            If Not Celebration.ContainsKey(theDateType) Then
                                Celebration.Add(theDateType, theDate)
                            Else
                                logIt("Unable to add celebration in object list with duplicate key: " & CInt(theDateType), False, False, EventLogEntryType.Information)
                            End If
                        Next
                    End If
                End If

                [theN] = theNode.SelectSingleNode(XmlCelebrationReason)
                If [theN] IsNot Nothing Then
                    CelebrationReason = [theN].InnerText
                End If

                [theN] = theNode.SelectSingleNode("Web")
                If [theN] IsNot Nothing Then
                    Web = [theN].InnerText.Trim
                    If Not StrIn(Web, "://", False, 10) And Len(Web) > 0 Then Web = "https://" & Web
                End If

                'init with values
                [theN] = theNode.SelectSingleNode("Partner")
                If [theN] IsNot Nothing Then
                    PartnerName = [theN].InnerText.Trim
                    ' The partner id comes from the Partner element's id attribute and the name
                    ' from its text. Without the attribute, Partner keeps its current value.
                    theA = DirectCast([theN].Attributes.GetNamedItem("id"), XmlAttribute)
                    If theA IsNot Nothing Then Partner = CLng(theA.InnerText)
                End If

                ' SelectSingleNode gives Nothing when there is no Customs element, and that
                ' Nothing is passed on as is. A False result is only logged.
                If Not theXml.XmlSetDictionaryList(theNode.SelectSingleNode("Customs"), customDetail) Then
                    logIt("Unable to load Xml customs list.", False, False, EventLogEntryType.Information)
                End If

                [theN] = theNode.SelectSingleNode("ExternalLinks")
                If [theN] IsNot Nothing Then
                    ' An existing externalLinks list is reused and loaded into, not replaced.
                    If externalLinks Is Nothing Then externalLinks = New ClassExternalLinkList(logActivity)
                    If externalLinks IsNot Nothing AndAlso Not externalLinks.SetFromXmlNode([theN]) Then
                        logIt("Unable to load Contact external links from Xml object: ExternalLinks", False, False, EventLogEntryType.Information)
                    End If
                End If

                ' HashValue is assigned only here, after every field has been read without an
                ' exception.
                HashValue = Me.GetHashCode.ToString

                retn = True

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- setting Person object from Xml Node failed|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Reads the v2 contact layout and fills the existing object without clearing it. Flags
        ''' come from theNode's attributes; names, dates, titles, birthday and addresses from
        ''' main_info; emails and web from internet_info; and the note, customs and prospect_info
        ''' follow. Phones, multimedia, external links and history actions go through
        ''' AddressBookMgnt helpers whose results are not examined. When lastNameIsNecessary is True
        ''' and no last name results, it returns False right after the names.
        ''' </summary>
        Public Function SetFromXmlNodeV2(ByVal theNode As XmlNode, ByRef Histories As ClassHistoryList, Optional ByVal lastNameIsNecessary As Boolean = True) As Boolean
            Dim retn As Boolean = False

            Try

                If theNode Is Nothing Then Return retn

                ' theCustom starts as Nothing, and the customs section below runs only when it is
                ' non-Nothing after SetPropertiesV2 receives it along with the parent element.
                Dim thePrefix As XmlNode = theNode.ParentNode

                Dim theCustom As SortedList(Of Integer, String) = Nothing, theA As XmlAttribute = Nothing

                'set values
                AddressBookMgnt.SetPropertiesV2(thePrefix, theCustom)

                theA = DirectCast(theNode.Attributes.GetNamedItem("inter_category"), XmlAttribute)
                ' These flags are numeric in this layout. Only the value 1 sets True, any other
                ' number sets False, and non-numeric text leaves the flag unchanged.
                If theA IsNot Nothing AndAlso IsNumeric(theA.InnerText) Then Reminder = CInt(theA.InnerText) = 1

                theA = DirectCast(theNode.Attributes.GetNamedItem("private"), XmlAttribute)
                If theA IsNot Nothing AndAlso IsNumeric(theA.InnerText) Then Personal = CInt(theA.InnerText) = 1

                theA = DirectCast(theNode.Attributes.GetNamedItem("amount"), XmlAttribute)
                ' A numeric amount attribute becomes a custom value labelled with Contact label
                ' 20. It never overwrites an existing entry, and blank text is refused.
                If theA IsNot Nothing AndAlso IsNumeric(theA.InnerText) Then If Not SetCustom(theA.InnerText.Trim, LanguageMgnt.GetClassLabel(XmlContact, 20, Nothing, False), False, False) Then logIt("Unable to add Amount field in object list with duplicate key.", False, False, EventLogEntryType.Information)

                'Geting additionnal value into main node and prefix
                thePrefix = theNode.SelectSingleNode("main_info")
                If thePrefix IsNot Nothing Then

                    Dim theSubNode As XmlNode = Nothing, theDate As String

                    'Date Created
                    theSubNode = thePrefix.SelectSingleNode("date_created")
                    If theSubNode IsNot Nothing AndAlso IsDate(theSubNode.InnerText) Then Created = CDate(theSubNode.InnerText)
                    'Date changed
                    theSubNode = thePrefix.SelectSingleNode("date_changed")
                    If theSubNode IsNot Nothing AndAlso IsDate(theSubNode.InnerText) Then Changed = CDate(theSubNode.InnerText)
                    theSubNode = thePrefix.SelectSingleNode("secretary")
                    ' The secretary text goes into PartnerName. Partner, the id, is not touched.
                    If theSubNode IsNot Nothing Then PartnerName = theSubNode.InnerText

                    'title
                    theSubNode = thePrefix.SelectSingleNode("title")
                    If theSubNode IsNot Nothing Then
                        theA = DirectCast(theSubNode.Attributes.GetNamedItem("id"), XmlAttribute)
                        ' When the title element has an id attribute, that attribute is used as
                        ' the title instead of the element text.
                        If theA IsNot Nothing Then Title = theA.InnerText Else Title = theSubNode.InnerText

                        'adjust values to fix Xml convert issue
                        If IsNumeric(Title) Then

                            ' Numeric titles are codes that map to ContactDialog form messages.
                            ' Codes 2, 5, 6, 7, 8, 12, 14, 16 and 18 also set Male, and 3, 4, 9,
                            ' 10, 13, 15, 17 and 19 set Female. Code 1 clears the title, 11 sets a
                            ' title only, and any other number stays in Title as its numeric text.
                            Select Case CInt(Title)

                                Case 1
                                    Title = Nothing
                                Case 2, 8
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 11, Nothing, False)
                                    Gender = GenderType.Male
                                Case 3, 9
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 18, Nothing, False)
                                    Gender = GenderType.Female
                                Case 4, 10
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 16, Nothing, False)
                                    Gender = GenderType.Female
                                Case 11
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 12, Nothing, False)
                                Case 5
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 10, Nothing, False)
                                    Gender = GenderType.Male
                                Case 6
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 20, Nothing, False)
                                    Gender = GenderType.Male
                                Case 7
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 13, Nothing, False)
                                    Gender = GenderType.Male

                                ' Codes 12 to 19 join two form messages with a space, the first
                                ' depending on gender and the second on the code pair.
                                Case 12
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 11, Nothing, False) & " " & LanguageMgnt.GetFormMessage("ContactDialog", 21, Nothing, False)
                                    Gender = GenderType.Male
                                Case 13
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 21, Nothing, False)
                                    Gender = GenderType.Female
                                Case 14
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 11, Nothing, False) & " " & LanguageMgnt.GetFormMessage("ContactDialog", 33, Nothing, False)
                                    Gender = GenderType.Male
                                Case 15
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 18, Nothing, False) & " " & LanguageMgnt.GetFormMessage("ContactDialog", 33, Nothing, False)
                                    Gender = GenderType.Female
                                Case 16
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 11, Nothing, False) & " " & LanguageMgnt.GetFormMessage("ContactDialog", 34, Nothing, False)
                                    Gender = GenderType.Male
                                Case 17
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 18, Nothing, False) & " " & LanguageMgnt.GetFormMessage("ContactDialog", 34, Nothing, False)
                                    Gender = GenderType.Female
                                Case 18
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 11, Nothing, False) & " " & LanguageMgnt.GetFormMessage("ContactDialog", 35, Nothing, False)
                                    Gender = GenderType.Male
                                Case 19
                                    Title = LanguageMgnt.GetFormMessage("ContactDialog", 18, Nothing, False) & " " & LanguageMgnt.GetFormMessage("ContactDialog", 35, Nothing, False)
                                    Gender = GenderType.Female

                                Case Else

                            End Select

                        Else
                            ' Exact, case-sensitive matches on non-numeric titles. On a match both
                            ' the title and Gender change.
                            If Title = "Melle" Then Title = "Mlle" : Gender = GenderType.Female
                            If Title = "Docteur" Then Title = "Dr." : Gender = GenderType.Male
                        End If

                    End If

                    'first name
                    theSubNode = thePrefix.SelectSingleNode("firstname")
                    If theSubNode IsNot Nothing Then firstName = theSubNode.InnerText
                    ' The check that follows stops the load with False when the trimmed last name
                    ' is empty and lastNameIsNecessary is True. Without a lastname element,
                    ' lastName keeps any earlier value for that check. It runs before birthday,
                    ' addresses, phones, emails and customs are read.
                    theSubNode = thePrefix.SelectSingleNode("lastname")
                    If theSubNode IsNot Nothing Then lastName = theSubNode.InnerText

                    'Cancel if no lastName
                    If Len(Trim(lastName)) <= 0 And lastNameIsNecessary Then Return retn

                    'other fields...
                    theSubNode = thePrefix.SelectSingleNode("surname")
                    If theSubNode IsNot Nothing Then surName = theSubNode.InnerText
                    theSubNode = thePrefix.SelectSingleNode("nationality")
                    If theSubNode IsNot Nothing Then Nationality = theSubNode.InnerText

                    'Birthday
                    theSubNode = thePrefix.SelectSingleNode("birthday")
                    If theSubNode IsNot Nothing Then
                        theDate = theSubNode.InnerText

                        theA = DirectCast(theSubNode.Attributes.GetNamedItem("remindit"), XmlAttribute)
                        ' The birthday becomes a Birthday celebration only when the remindit
                        ' attribute upper-cases to VRAI and the text parses as a date; otherwise
                        ' it is dropped. An existing Birthday entry is kept, and the new date is
                        ' only logged.
                        If theA IsNot Nothing AndAlso theA.InnerText.ToUpper = "VRAI" And IsDate(theDate) Then

                            'init
                            If Celebration Is Nothing Then Celebration = New Dictionary(Of CelebrationType, Date)

                            If Celebration IsNot Nothing Then

                                If Not Celebration.ContainsKey(CelebrationType.Birthday) Then
                                    Celebration.Add(CelebrationType.Birthday, CDate(theDate))
                                Else
                                    logIt("Unable to add v2 Birthday celebration in object list with duplicate key: " & theDate, False, False, EventLogEntryType.Information)
                                End If
                            End If
                        End If
                    End If

                    ' Addresses in this layout are read from main_info by the helper, so without a
                    ' main_info element no addresses are read.
                    AddressBookMgnt.SetAddressesV2(thePrefix, Streets, logActivity)
                End If

                'search for contact phone(s)
                AddressBookMgnt.SetPhonesV2(theNode, Phones, logActivity)

                thePrefix = theNode.SelectSingleNode("internet_info")
                If thePrefix IsNot Nothing Then

                    Dim theSubNode As XmlNode = thePrefix.SelectSingleNode("email_list")

                    If theSubNode IsNot Nothing Then

                        If Emails Is Nothing Then Emails = New Dictionary(Of Integer, ClassEmailView)

                        If Emails IsNot Nothing Then
                            ' Emails are appended to any existing entries. The key is Emails.Count
                            ' before each add, while the type counts from 1 using Email label 3,
                            ' so two non-blank entries get keys 0 and 1 with types "Email #1" and
                            ' "Email #2". Blank entries are skipped and use no number.
                            Dim theEmail As ClassEmailView = Nothing, theKey As Integer = 0, theEmailType As String = LanguageMgnt.GetClassLabel("Email", 3, Nothing, False)

                            For Each subNode As XmlNode In theSubNode.ChildNodes

                                If Len(Trim(subNode.InnerText)) > 0 Then
                                    theEmail = New ClassEmailView(logActivity, False)

                                    If theEmail IsNot Nothing Then

                                        theKey = theKey + 1
                                        theEmail.anEmail = subNode.InnerText
                                        theEmail.aType = theEmailType & " #" & theKey
                                        Emails.Add(Emails.Count, theEmail)

                                    End If
                                End If
                            Next

                            ' acceptEmailing becomes True whenever an email_list element exists,
                            ' even an empty one.
                            acceptEmailing = True

                        End If
                    End If

                    ' The helper receives Web and externalLinks for the web entries of
                    ' internet_info. It runs only when internet_info exists.
                    AddressBookMgnt.SetWebListV2(thePrefix, Web, externalLinks, logActivity)
                End If

                'Add 2.0 import Logo note
                AddressBookMgnt.SetMultimediaV2(theNode, externalLinks, Photo, logActivity)

                ' ++++ Note ++
                thePrefix = theNode.SelectSingleNode("note")
                If thePrefix IsNot Nothing Then
                    Notes = thePrefix.InnerText

                    'Get note on file then replace values
                    If Left(Notes, Len("]|[")) = "]|[" Then

                        ' A note that starts with "]|[" holds a file reference. Split yields an
                        ' empty first part, and the text after the first marker becomes theNote.
                        ' So "]|[note.rtf" with no such file leaves Notes as "note.rtf".
                        Dim theValue() As String = Split(Notes, "]|[")
                        Dim theNote As String = theValue(1)

                        If File.Exists(theNote) Then
                            Dim theRichEdit As RichTextBox = New RichTextBox

                            If theRichEdit IsNot Nothing Then

                                ' LoadFile reads the file as RTF. A file that is not valid RTF
                                ' throws, which fails the whole v2 load through the Catch.
                                theRichEdit.LoadFile(theNote)
                                ' The RichTextBox text ends lines with LF alone, so each LF is
                                ' turned into CR LF.
                                Notes = Replace(theRichEdit.Text, vbLf, vbCrLf)

                            End If

                            theRichEdit = Nothing
                        Else
                            Notes = theNote
                        End If
                    End If
                End If

                'Customs v2
                thePrefix = theNode.SelectSingleNode("customs")
                ' Each child with a numeric id attribute becomes a custom value, labelled from
                ' theCustom, or "Unknown" when the id is not listed; children without a numeric id
                ' are skipped. SetCustom does not replace here, so when two unlisted ids both map
                ' to "Unknown", only the first is kept and the second is logged.
                If thePrefix IsNot Nothing And theCustom IsNot Nothing Then

                    For Each subNode As XmlNode In thePrefix.ChildNodes

                        theA = DirectCast(subNode.Attributes.GetNamedItem("id"), XmlAttribute)
                        Dim theLabel As String = "Unknown", theCustomValue As String = Nothing

                        If theA IsNot Nothing AndAlso IsNumeric(theA.InnerText) Then

                            If theCustom.ContainsKey(CInt(theA.InnerText)) Then theLabel = theCustom.Item(CInt(theA.InnerText))
                            theCustomValue = subNode.InnerText

                            'set custom value
                            If Not SetCustom(theCustomValue, theLabel, False) Then logIt("Unable to add specific custom field in object list with duplicate key: " & theLabel, False, False, EventLogEntryType.Information)

                        End If

                    Next
                End If

                'Others sub pro info
                thePrefix = theNode.SelectSingleNode("prospect_info")

                If thePrefix IsNot Nothing Then

                    Dim theLabel As String = "Unknown", theCustomValue As String = Nothing

                    ' Each non-blank child becomes a custom value whose label is the Company class
                    ' label chosen by the element name, or "Unknown". action_list goes to
                    ' SetHistoricV2 instead, and alarm may become a celebration.
                    For Each subNode As XmlNode In thePrefix.ChildNodes

                        If Len(Trim(subNode.InnerText)) > 0 Then

                            'Default
                            Select Case subNode.Name
                                Case "alarm"
                                    theLabel = LanguageMgnt.GetClassLabel("Company", 42, Nothing, False)
                                    theCustomValue = subNode.InnerText

                                    theA = DirectCast(subNode.Attributes.GetNamedItem("remindit"), XmlAttribute)

                                    ' For alarm, a remindit of 1 together with a parsable date
                                    ' makes the value the Celebration-type date, with its label as
                                    ' CelebrationReason, and it is not stored as a custom value.
                                    ' If remindit is present but either condition fails, the entry
                                    ' is dropped. Without remindit, or when a Celebration date
                                    ' already exists, it falls through and is stored as a custom
                                    ' value.
                                    If theA IsNot Nothing Then
                                        If Val(theA.InnerText) = 1 And IsDate(theCustomValue) Then
                                            ' --- init ---
                                            If Celebration Is Nothing Then Celebration = New Dictionary(Of CelebrationType, Date)
                                            If Celebration IsNot Nothing Then

                                                If Not Celebration.ContainsKey(CelebrationType.Celebration) Then
                                                    Celebration.Add(CelebrationType.Celebration, CDate(theCustomValue))
                                                    CelebrationReason = theLabel
                                                    Continue For
                                                Else
                                                    logIt("Unable to add v2 other celebration in object list with duplicate key: " & theCustomValue, False, False, EventLogEntryType.Information)
                                                End If
                                            End If
                                        Else
                                            Continue For
                                        End If
                                    End If

                                Case "customer_id"
                                    theLabel = LanguageMgnt.GetClassLabel("Company", 43, Nothing, False)
                                    theCustomValue = subNode.InnerText

                                Case "folder"
                                    theLabel = LanguageMgnt.GetClassLabel("Company", 44, Nothing, False)
                                    theCustomValue = subNode.InnerText

                                Case "activity"
                                    theLabel = LanguageMgnt.GetClassLabel("Company", 30, Nothing, False)
                                    theCustomValue = subNode.InnerText

                                Case "service"
                                    theLabel = LanguageMgnt.GetClassLabel("Company", 45, Nothing, False)
                                    theCustomValue = subNode.InnerText

                                Case "condition"
                                    theLabel = LanguageMgnt.GetClassLabel("Company", 46, Nothing, False)
                                    theCustomValue = subNode.InnerText

                                Case "type"
                                    theLabel = LanguageMgnt.GetClassLabel("Company", 47, Nothing, False)
                                    theCustomValue = subNode.InnerText

                                Case "deliver"
                                    theLabel = LanguageMgnt.GetClassLabel("Company", 48, Nothing, False)
                                    theCustomValue = subNode.InnerText

                                Case "action_list"
                                    ' Histories is ByRef, so the helper works on the caller's
                                    ' list. No custom value is stored for this node.
                                    AddressBookMgnt.SetHistoricV2(subNode, Histories, logActivity)
                                    Continue For

                                ' Unknown element names all share the "Unknown" label, so only the
                                ' first such value survives the no-replace SetCustom.
                                Case Else
                                    theLabel = "Unknown"
                                    theCustomValue = subNode.InnerText
                            End Select

                            'set custom value, not a celebration
                            If Not SetCustom(theCustomValue, theLabel, False) Then logIt("Unable to add custom field in object list with duplicate key: " & theLabel, False, False, EventLogEntryType.Information)

                        End If

                    Next
                End If

                ' retn becomes True without looking at the results of this or the earlier helpers.
                AddressBookMgnt.SetExternalLinksV2(theNode, externalLinks, logActivity)

                retn = True

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- setting v2 Person object from Xml Node failed|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Writes the whole contact as one Contact element, in the layout SetFromXmlNode reads.
        ''' Collections that are Nothing are omitted and empty strings are skipped, but Rank is
        ''' always written. The reader looks each part up by name, so element order does not matter
        ''' to it. Placement follows ClassProfessionalView.PushToXml: AddNode at /Root/theRoot
        ''' without mainNode, AppendChild otherwise, and deletion by Id first when
        ''' dontDeletePrevious is False and no mainNode is given.
        ''' </summary>
        Public Function PushToXml(ByRef theXml As XmlMgnt, Optional ByVal theRoot As String = "Contacts", Optional ByVal mainNode As XmlNode = Nothing, Optional ByVal uncryptKey As String = Nothing, Optional ByVal dontDeletePrevious As Boolean = True) As Boolean
            Dim retn As Boolean = False

            If theXml Is Nothing Then Return retn

            Dim autoLoad As Boolean = theXml.AutoFileLoading, autoSave As Boolean = theXml.AutoFileSaving

            Try

                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False

                Dim thePath As String = "/Root/" & theRoot
                Dim personNode As XmlNode = Nothing
                Dim subNode As XmlNode = Nothing

                If mainNode Is Nothing And dontDeletePrevious = False Then

                    ' A False from DeleteXmlNode stops the push before any element is created.
                    If DeleteXmlNode(theXml, theRoot, False, Nothing) Then
                        'continue all if ok
                    Else
                        ErrorListMgnt.AddError(infoLabel & "- unable to push values to Xml database.|Path already exist or delete operation failed.", False, False, True, True, TypeOfLog.[Error])
                        Return retn
                    End If
                ElseIf mainNode Is Nothing Then
                    ' With deletion turned off, the Contact path is checked with the add flag set
                    ' and the parent path supplied. The result is not examined.
                    theXml.isPathExist(thePath & "/Contact", True, thePath, -1)
                End If

                'order -> Personal; reminder; namelist...; Street; phones; Emails; other info; telephone, iternet, notes, Web
                'add person
                personNode = theXml.CreateNode(thePath, XmlContact, Nothing, Nothing)

                If personNode Is Nothing Then
                    ErrorListMgnt.AddError(infoLabel & "- unable to add Person node.|" & thePath & "/Contact", False, False, True, True, TypeOfLog.[Error])
                    Return retn
                End If

                ' From here on thePath names the Contact element, the parent path every child
                ' CreateNode call receives.
                thePath &= "/Contact"

                theXml.SetAttribute(personNode, theXml.CreateAttribute("id", Id.ToString))
                ' Dates and booleans are written with ToString, and SetFromXmlNode parses them
                ' back with CDate and CBool. Date round trips therefore depend on the current
                ' culture on both sides.
                theXml.SetAttribute(personNode, theXml.CreateAttribute("created", Created.ToString))
                theXml.SetAttribute(personNode, theXml.CreateAttribute("changed", Changed.ToString))
                theXml.SetAttribute(personNode, theXml.CreateAttribute(XMLpersonal, Personal.ToString))
                theXml.SetAttribute(personNode, theXml.CreateAttribute(XMLreminder, Reminder.ToString))
                ' Gender is an Integer, so its number is written, and the reader expects that
                ' number.
                theXml.SetAttribute(personNode, theXml.CreateAttribute(XMLgender, Gender.ToString))

                'Personal info
                If Len(Title) > 0 Then theXml.AddElement(personNode, "Title", Title, Nothing, "id")

                If Len(suffixeName) > 0 Then theXml.AddElement(personNode, XmlSuffixeName, suffixeName, Nothing, "id")
                If Len(firstName) > 0 Then theXml.AddElement(personNode, XmlFirstName, firstName, Nothing, "id")
                If Len(secondFirstName) > 0 Then theXml.AddElement(personNode, XmlSecondName, secondFirstName, Nothing, "id")
                If Len(surName) > 0 Then theXml.AddElement(personNode, XmlSurName, surName, Nothing, "id")
                If Len(lastName) > 0 Then theXml.AddElement(personNode, XmlLastName, lastName, Nothing, "id")

                If Len(Nationality) > 0 Then theXml.AddElement(personNode, XmlNationality, Nationality, Nothing, "id")
                ' A non-Nothing set writes a Nationalities element even when it is empty. Only
                ' non-empty names become Nationality children.
                If Nationalities IsNot Nothing Then

                    subNode = theXml.CreateNode(thePath, XmlNationalities, Nothing, Nothing)

                    If subNode IsNot Nothing Then

                        If personNode.AppendChild(subNode) Is Nothing Then
                            ErrorListMgnt.AddError(infoLabel & "- unable to add Xml sub nodes nationality.|Nationalities", False, False, True, True, TypeOfLog.[Error])
                        Else
                            For Each theNationality In Nationalities
                                If Len(theNationality) > 0 Then theXml.AddElement(subNode, XmlNationality, theNationality, Nothing, "id")
                            Next
                        End If
                    Else
                        ErrorListMgnt.AddError(infoLabel & "- unable to allocate nationality node.|Nationalities", False, False, True, True, TypeOfLog.[Error])
                    End If
                End If

                'Notes and rank (replace by color)
                If Len(Notes) > 0 Then theXml.AddElement(personNode, "Notes", Notes, Nothing, "id")
                ' Rank is written unconditionally, 0 included.
                theXml.AddElement(personNode, "Rank", CStr(Rank), Nothing, "id")

                ' Photo is written as one base64 string covering every byte, the form
                ' FromBase64String reads back.
                If Photo IsNot Nothing Then theXml.AddElement(personNode, "Logo", System.Convert.ToBase64String(Photo, 0, Photo.Length), Nothing, "id")
                ' Partner is passed together with the "id" attribute name, matching the id
                ' attribute SetFromXmlNode reads from the Partner element. A Partner id without a
                ' name is not saved.
                If Len(PartnerName) > 0 Then theXml.AddElement(personNode, "Partner", PartnerName, Partner.ToString, "id")

                'push addresses (street)
                If Streets IsNot Nothing Then
                    subNode = theXml.CreateNode(thePath, "Addresses", Nothing, Nothing)

                    If subNode IsNot Nothing Then

                        If personNode.AppendChild(subNode) Is Nothing Then
                            ErrorListMgnt.AddError(infoLabel & "- unable to add Xml sub nodes street.|Addresses", False, False, True, True, TypeOfLog.[Error])
                        Else
                            ' Each street writes itself under the Addresses element with its
                            ' dictionary key. A street that fails, for example one with an empty
                            ' key, is logged and skipped, and the others continue.
                            For Each theAddValueKey In Streets.Keys

                                If Streets(theAddValueKey).PushToXml(theXml, subNode, thePath, theAddValueKey) = False Then
                                    logIt(infoLabel & "- unable to add address content node.|" & thePath & "/Addresses/Address", False, False, EventLogEntryType.Information)
                                End If
                            Next
                        End If
                    Else
                        ErrorListMgnt.AddError(infoLabel & "- unable to allocate addresses node.|Addresses", False, False, True, True, TypeOfLog.[Error])
                    End If
                End If

                'tags
                If Len(Tags) > 0 Then theXml.AddElement(personNode, "Tags", Tags, Nothing, "id")

                'celebration
                If Celebration IsNot Nothing Then

                    subNode = theXml.CreateNode(thePath, XmlCelebrations, Nothing, Nothing)

                    If subNode IsNot Nothing Then

                        If personNode.AppendChild(subNode) Is Nothing Then
                            ErrorListMgnt.AddError(infoLabel & "- unable to add celebration sub nodes.|" & XmlCelebrations, False, False, True, True, TypeOfLog.[Error])
                        Else
                            Dim theCelebration As XmlNode = Nothing

                            For Each typeCelebration In Celebration.Keys

                                theCelebration = theXml.CreateNode(thePath & "/Celebrations", XmlCelebration, Nothing, Nothing)

                                If theCelebration IsNot Nothing Then
                                    ' Each celebration records its enum name in the value
                                    ' attribute, the date text in Data and the numeric type in
                                    ' Type. The reader uses only Data and Type.
                                    theXml.SetAttribute(theCelebration, theXml.CreateAttribute("value", typeCelebration.ToString))
                                    theXml.AddElement(theCelebration, "Data", Celebration.Item(typeCelebration).ToString, Nothing, "id")
                                    theXml.AddElement(theCelebration, XmlType, CStr(CInt(typeCelebration)), Nothing, "id")
                                Else
                                    ErrorListMgnt.AddError(infoLabel & "- unable to add a celebration node.|" & thePath & "/Celebrations/Celebration", False, False, True, True, TypeOfLog.[Error])
                                End If

                                If subNode.AppendChild(theCelebration) Is Nothing Then ErrorListMgnt.AddError(infoLabel & "- unable to add celebration child nodes.|" & XmlCelebration, False, False, True, True, TypeOfLog.[Error])
                            Next
                        End If
                    End If
                End If
                'reason
                If Len(CelebrationReason) > 0 Then theXml.AddElement(personNode, XmlCelebrationReason, CelebrationReason, Nothing, "id")

                'webs
                If Len(Web) > 0 Then
                    ' The same https prefix rule as on load, applied to the property itself, so
                    ' saving can change the object's Web value.
                    If Not StrIn(Web, "://", False, 10) Then Web = "https://" & Web
                    theXml.AddElement(personNode, "Web", Web, Nothing, "id")
                End If

                'push Emails
                If Emails IsNot Nothing Then

                    subNode = theXml.CreateNode(thePath, "Emails", Nothing, Nothing)

                    If subNode IsNot Nothing Then

                        ' The Emailing attribute goes on the Emails element, where SetFromXmlNode
                        ' reads acceptEmailing back.
                        theXml.SetAttribute(subNode, theXml.CreateAttribute("Emailing", acceptEmailing.ToString))

                        If personNode.AppendChild(subNode) Is Nothing Then
                            ErrorListMgnt.AddError(infoLabel & "- unable to add emails sub node.|Emails", False, False, True, True, TypeOfLog.[Error])
                        Else
                            Dim theEmail As ClassEmailView = Nothing, theEmailNode As XmlNode = Nothing

                            ' No keys are written; each Email holds only Data and Type, so a
                            ' reload renumbers them from 1.
                            For Each theKey In Emails.Keys

                                theEmailNode = theXml.CreateNode(thePath & "/Emails", "Email", Nothing, Nothing)
                                theEmail = Emails.Item(theKey)

                                If theEmailNode IsNot Nothing Then
                                    theXml.AddElement(theEmailNode, "Data", theEmail.anEmail, Nothing, "id")
                                    theXml.AddElement(theEmailNode, XmlType, theEmail.aType, Nothing, "id")
                                Else
                                    ErrorListMgnt.AddError(infoLabel & "- unable to add email node.|" & thePath & "/Emails/Email", False, False, True, True, TypeOfLog.[Error])
                                End If

                                If subNode.AppendChild(theEmailNode) Is Nothing Then ErrorListMgnt.AddError(infoLabel & "- unable to add email child nodes.|Email", False, False, True, True, TypeOfLog.[Error])
                            Next

                        End If
                    End If
                End If

                'push phone
                If Phones IsNot Nothing Then

                    subNode = theXml.CreateNode(thePath, XmlPhones, Nothing, Nothing)

                    If subNode IsNot Nothing Then

                        If personNode.AppendChild(subNode) Is Nothing Then
                            ErrorListMgnt.AddError(infoLabel & "- unable to add phone sub node.|" & XmlPhones, False, False, True, True, TypeOfLog.[Error])
                        Else
                            Dim thePhone As XmlNode = Nothing

                            ' Phone elements follow the email shape, Data and Type with no key, so
                            ' phone keys are renumbered on reload as well.
                            For Each theKey In Phones.Keys

                                thePhone = theXml.CreateNode(thePath & "/Phones", "Phone", Nothing, Nothing)

                                If thePhone IsNot Nothing Then
                                    theXml.AddElement(thePhone, "Data", Phones.Item(theKey).aPhone, Nothing, "id")
                                    theXml.AddElement(thePhone, XmlType, Phones.Item(theKey).aType, Nothing, "id")
                                Else
                                    ErrorListMgnt.AddError(infoLabel & "- unable to add phone node.|" & thePath & "/Phones/Phone", False, False, True, True, TypeOfLog.[Error])
                                End If

                                If subNode.AppendChild(thePhone) Is Nothing Then ErrorListMgnt.AddError(infoLabel & "- unable to add phone child nodes.|Phone", False, False, True, True, TypeOfLog.[Error])
                            Next

                        End If
                    End If
                End If

                '   Customs -> complementary informations
                If customDetail IsNot Nothing Then

                    subNode = theXml.CreateNode(thePath, "Customs", Nothing, Nothing)

                    If subNode IsNot Nothing Then

                        If personNode.AppendChild(subNode) Is Nothing Then
                            ErrorListMgnt.AddError(infoLabel & "- unable to add customs sub node.|Customs", False, False, True, True, TypeOfLog.[Error])
                        Else

                            Dim theCustom As XmlNode = Nothing

                            ' Each custom pair becomes a Custom element with Label and Data
                            ' children.
                            For Each theKey In customDetail.Keys

                                theCustom = theXml.CreateNode(thePath & "/Customs", "Custom", Nothing, Nothing)

                                If theCustom IsNot Nothing Then
                                    theXml.AddElement(theCustom, "Label", theKey, Nothing, "id")
                                    theXml.AddElement(theCustom, "Data", customDetail.Item(theKey), Nothing, "id")
                                Else
                                    ErrorListMgnt.AddError(infoLabel & "- unable to add custom node.|" & thePath & "/Customs/Custom", False, False, True, True, TypeOfLog.[Error])
                                End If

                                If subNode.AppendChild(theCustom) Is Nothing Then ErrorListMgnt.AddError(infoLabel & "- unable to add custom child node.|Custom", False, False, True, True, TypeOfLog.[Error])
                            Next

                        End If
                    Else
                        ErrorListMgnt.AddError(infoLabel & "- unable to allocate customs node.|Customs", False, False, True, True, TypeOfLog.[Error])
                    End If
                End If

                ' External links write themselves under the Contact element. A failure is logged
                ' but does not fail the push.
                If externalLinks IsNot Nothing AndAlso Not externalLinks.PushToXml(theXml, thePath, personNode, logActivity) Then
                    logIt("Unable to save contact External links list.", False, False, EventLogEntryType.Information)
                End If

                If mainNode Is Nothing Then
                    retn = theXml.AddNode("/Root/" & theRoot, personNode)
                Else

                    If mainNode.AppendChild(personNode) Is Nothing Then
                        ErrorListMgnt.AddError(infoLabel & "- unable to add sub node.|" & thePath, False, False, True, True, TypeOfLog.[Error])
                    Else
                        retn = True
                    End If
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- pushing data to Xml Doc failed|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            Finally
                theXml.AutoFileLoading = autoLoad
                theXml.AutoFileSaving = autoSave
            End Try

            Return retn
        End Function

        ''' <summary>
        ''' Writes the stored Contact element with id idContact under /Root/theRoot to theFile
        ''' through WriteNodeToFile; the object's own fields play no part. Returns False for a
        ''' Nothing XmlMgnt, id 0, an empty file name or a missing Contact path, and otherwise
        ''' whatever WriteNodeToFile returns. Auto loading and saving are off during the call and
        ''' restored afterwards.
        ''' </summary>
        Public Function WriteXmlNodeToFile(ByRef theXml As XmlMgnt, ByVal idContact As ULong, ByVal theFile As String, ByVal uncryptKey As String, Optional ByVal theRoot As String = "Contacts") As Boolean
            Dim retn As Boolean = False

            If theXml Is Nothing Or idContact <= 0 Then Return retn
            If Len(theFile) <= 0 Then Return retn

            Dim autoLoad As Boolean = theXml.AutoFileLoading, autoSave As Boolean = theXml.AutoFileSaving

            Try

                theXml.AutoFileLoading = False
                theXml.AutoFileSaving = False

                Dim thePath As String = "/Root/" & theRoot

                ' The root check passes the add flag and accepts 0 or more. The Contact check does
                ' not pass it and needs a positive count.
                If theXml.isPathExist(thePath, True, Nothing, -1) >= 0 Then

                    logIt("Xml node exist: " & thePath, False, False, EventLogEntryType.Information)

                    If theXml.isPathExist(thePath & "/Contact", False, Nothing, -1) > 0 Then

                        logIt("Xml contact node exist: " & XmlContact, False, False, EventLogEntryType.Information)

                        retn = WriteNodeToFile(theXml.FindElement(thePath, XmlContact, "id", idContact.ToString), theFile)

                    End If
                End If

            Catch ex As Exception
                ErrorListMgnt.AddError(infoLabel & "- writing Xml node to file failed: " & idContact & "|" & ex.Message, False, False, True, True, TypeOfLog.[Error])
            Finally
                theXml.AutoFileLoading = autoLoad
                theXml.AutoFileSaving = autoSave
            End Try

            Return retn
        End Function

    End Class


End Module
