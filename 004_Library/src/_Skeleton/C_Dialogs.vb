' Scaffold (group C, dialogs and UI helpers): placeholder declarations only, replaced as a whole by the real code.

Namespace LibraryGlobal

    ''' <summary>Stock dialogs.</summary>
    Public Module DialogMgnt

        ''' <summary>Kinds of long messages.</summary>
        Public Enum DialogTypes
            Information = 0
            Warning = 1
            [Error] = 2
        End Enum

        ''' <summary>Last value searched.</summary>
        Public Property SearchValueStored As String

        ''' <summary>Asks a yes/no question.</summary>
        Public Function DialogTrueFalse(theMessage As String, Optional theTitle As String = Nothing) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Shows a message.</summary>
        Public Sub DialogMessage(theMessage As String, Optional theTitle As String = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Shows a long message.</summary>
        Public Function DialogMessageLong(theMessage As String, theTitle As String, theStyle As Integer, traceActivity As Boolean) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks a question with the given buttons.</summary>
        Public Function DialogYesNo(theMessage As String, Optional theTitle As String = Nothing, Optional theStyle As MsgBoxStyle = MsgBoxStyle.YesNo) As MsgBoxResult
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks a text.</summary>
        Public Function DialogText(theMessage As String, theTitle As String, Optional defaultValue As String = Nothing, Optional isPassword As Boolean = False,
                                   Optional theLabel As String = Nothing, Optional acceptEmpty As Boolean = True, Optional multiLine As Boolean = False,
                                   Optional traceActivity As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks a text; False when cancelled.</summary>
        Public Function DialogTextResult(ByRef theValue As String, theMessage As String, Optional theTitle As String = Nothing, Optional isPassword As Boolean = False,
                                         Optional theLabel As String = Nothing, Optional defaultValue As String = Nothing) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks to check items of a list.</summary>
        Public Function DialogCheckList(theList As Dictionary(Of String, Boolean), Optional theTitle As String = Nothing, Optional theLabel As String = Nothing,
                                        Optional sortIt As Boolean = False, Optional singleChoice As Boolean = False, Optional allowEmpty As Boolean = True,
                                        Optional acceptNew As Boolean = False, Optional theOwner As Object = Nothing, Optional defaultValue As String = Nothing,
                                        Optional helpLink As String = Nothing) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks to check items of a collection.</summary>
        Public Function DialogCheckList(theList As Collection, Optional theTitle As String = Nothing, Optional theLabel As String = Nothing,
                                        Optional sortIt As Boolean = False, Optional singleChoice As Boolean = False, Optional allowEmpty As Boolean = True,
                                        Optional acceptNew As Boolean = False, Optional theOwner As Object = Nothing, Optional defaultValue As String = Nothing,
                                        Optional helpLink As String = Nothing) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks to choose one item.</summary>
        Public Function DialogChoice(theMessage As String, theList As Collection, Optional theTitle As String = Nothing, Optional theOwner As Object = Nothing, Optional defaultIndex As Integer = 0) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks to choose a text of a list.</summary>
        Public Function DialogList(theMessage As String, theList As Collection, theTitle As String, defaultValue As String, theStyle As ComboBoxStyle) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks a file to open.</summary>
        Public Function DialogFileOpen(theFilter As String, theExtension As String, Optional theFile As String = Nothing, Optional theTitle As String = Nothing,
                                       Optional theDirectory As String = Nothing, Optional multiSelect As Boolean = False, Optional checkExists As Boolean = False,
                                       Optional restoreDirectory As Boolean = False, Optional traceActivity As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks a file to save.</summary>
        Public Function DialogFileSave(theFilter As String, theExtension As String, theFile As String, Optional theTitle As String = Nothing,
                                       Optional theDirectory As String = Nothing, Optional traceActivity As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks a folder.</summary>
        Public Function DialogFolderSelect(theDescription As String, Optional theRoot As Environment.SpecialFolder = Environment.SpecialFolder.MyDocuments,
                                           Optional selectedPath As String = Nothing, Optional showNewFolder As Boolean = True, Optional traceActivity As Boolean = False) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks a colour.</summary>
        Public Sub DialogColorSelection(ByRef theColor As Color, traceActivity As Boolean)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Asks a date.</summary>
        Public Function DialogDateSelection(ByRef theDate As Date, theMode As Integer, theTitle As String, traceActivity As Boolean, theOwner As Object) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks a whole number.</summary>
        Public Function DialogValue(ByRef theValue As Long, theLabel As String, theTitle As String, defaultValue As Long, minValue As Long, maxValue As Long) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks a decimal number.</summary>
        Public Function DialogValue(ByRef theValue As Decimal, theLabel As String, theTitle As String, defaultValue As Decimal, theUnit As String, minValue As Decimal, maxValue As Decimal) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Inserts a file's text into a text box.</summary>
        Public Sub InsertNotesFromFile(theTextBox As TextBox)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Inserts the date into a text box.</summary>
        Public Sub InsertNotesFromDate(theTextBox As TextBox)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Asks an XML search.</summary>
        Public Function SearchXmlDialog(ByRef andMode As Boolean, ByRef orMode As Boolean, containsMode As Boolean, theField As String, onlyThisField As Boolean) As String
            Throw New NotImplementedException()
        End Function

    End Module

    ''' <summary>Busy indicator.</summary>
    Public Module BusyMgnt

        ''' <summary>Shows a busy message.</summary>
        Public Sub Busy(Optional theMessage As String = Nothing, Optional displayIt As Boolean = False, Optional traceActivity As Boolean = False, Optional theProgressBar As ToolStripProgressBar = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Shows a busy message in a label.</summary>
        Public Sub Busy(theLabel As ToolStripLabel, Optional theMessage As String = Nothing, Optional displayIt As Boolean = False, Optional theProgressBar As ToolStripProgressBar = Nothing)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Ends the busy state.</summary>
        Public Sub NotBusy(Optional displayIt As Boolean = False, Optional traceActivity As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Ends the busy state of a label.</summary>
        Public Sub NotBusy(theLabel As ToolStripLabel, displayIt As Boolean)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Ends the busy state of a label with a message.</summary>
        Public Sub NotBusy(theLabel As ToolStripLabel, Optional theMessage As String = Nothing, Optional displayIt As Boolean = False, Optional traceActivity As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Starts the progress bar.</summary>
        Public Sub InitProgressBar(theMaximum As Integer, Optional displayIt As Boolean = False, Optional marquee As Boolean = False, Optional traceActivity As Boolean = False)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Progress window.</summary>
        Public Class DialogBusy
            Inherits Form
            ''' <summary>The progress bar.</summary>
            Public Property theProgressBar As New ProgressBar
            ''' <summary>The message.</summary>
            Public Property LabelInfoMsg As New Label
            ''' <summary>New window.</summary>
            Public Sub New(traceActivity As Boolean)
                Throw New NotImplementedException()
            End Sub
        End Class

    End Module

    ''' <summary>WinForms control helpers.</summary>
    Public Module VbGUImgnt

        ''' <summary>Mode of a record dialog (aliases share a value).</summary>
        Public Enum displayDialogType
            addDialog = 0
            Add = 0
            Adding = 0
            ADD_CARD = 0
            [NEW] = 0
            displayNew = 0
            dlgAdd = 0
            EditAdd = 0
            changeDialog = 1
            CHANGE = 1
            modify = 1
            Modifying = 1
            EDIT_CARD = 1
            displayChange = 1
            dlgEdit = 1
            viewDialog = 2
            DISPLAY = 2
            VIEW_CARD = 2
            displayView = 2
            modal = 2
            deleteDialog = 3
            DELETE = 3
            DELETE_CARD = 3
            displayDelete = 3
            duplicateDialog = 4
            Duplicate = 4
            DUPLICATE_CARD = 4
            displayDuplicate = 4
        End Enum

        ''' <summary>Selects or adds a value in a combo.</summary>
        Public Function ComboBoxCheckValue(theCombo As ToolStripComboBox, theValue As String, Optional addIt As Boolean = False, Optional clearIt As Boolean = False) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Selects or adds a value in a combo.</summary>
        Public Function ComboBoxCheckValue(theCombo As ComboBox, theValue As String, Optional addIt As Boolean = False, Optional clearIt As Boolean = False) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Items of a combo.</summary>
        Public Function GetCollFromCombo(theCombo As ToolStripComboBox) As Collection
            Throw New NotImplementedException()
        End Function

        ''' <summary>Items of a list box.</summary>
        Public Function GetCollFromListBox(theList As ListBox) As Collection
            Throw New NotImplementedException()
        End Function

        ''' <summary>Fills a list box.</summary>
        Public Sub SetListBoxFromColl(theList As ListBox, theItems As Collection, selectedValue As String)
            Throw New NotImplementedException()
        End Sub

        ''' <summary>Selects or adds a value in a list box.</summary>
        Public Function ListBoxCheckValue(theList As ListBox, theValue As String) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Index of a value in a combo.</summary>
        Public Function GetPositionValue(theCombo As ToolStripComboBox, theValue As String) As Integer
            Throw New NotImplementedException()
        End Function

        ''' <summary>Filters the keys of a decimal text box.</summary>
        Public Function IsDecimalTextBoxKeyPress(sender As Object, e As KeyPressEventArgs) As Boolean
            Throw New NotImplementedException()
        End Function

    End Module

    ''' <summary>CSV import dialog.</summary>
    Public Module ImportMgnt
        ''' <summary>CSV import window.</summary>
        Public Class ImportCSVMgnt
            Inherits Form
            ''' <summary>New window.</summary>
            Public Sub New(theColumns As Dictionary(Of Integer, String), traceActivity As Boolean)
                Throw New NotImplementedException()
            End Sub
            ''' <summary>Shows the window and fills the grid.</summary>
            Public Function Display(theGrid As DataGridView, theOwner As Object, theColumns As Collection, helpLink As String, theTitle As String) As Boolean
                Throw New NotImplementedException()
            End Function
        End Class
    End Module

    ''' <summary>Export options dialog.</summary>
    Public Module ExportMgnt
        ''' <summary>Export options window.</summary>
        Public Class ExportDailogChoice
            Inherits Form
            ''' <summary>Target file.</summary>
            Public Property FileExport As String
            ''' <summary>Write a header line.</summary>
            Public Property addHeader As Boolean
            ''' <summary>Open the file after the export.</summary>
            Public Property autoOpen As Boolean
            ''' <summary>Categories to export.</summary>
            Public Property CategoriesList As List(Of String)
            ''' <summary>CSV separator.</summary>
            Public Property CSVexport As String
            ''' <summary>Tab separated.</summary>
            Public Property TSVexport As Boolean
            ''' <summary>New window.</summary>
            Public Sub New(traceActivity As Boolean)
                Throw New NotImplementedException()
            End Sub
            ''' <summary>Shows the window.</summary>
            Public Function Display(theCategories As List(Of String), theTitle As String, theOwner As Object) As Boolean
                Throw New NotImplementedException()
            End Function
        End Class
    End Module

    ''' <summary>Picture box helpers.</summary>
    Public Module GraphicsMgnt

        ''' <summary>Shows an image of bytes.</summary>
        Public Function SetImageFromByte(thePicture As PictureBox, theData As Byte()) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Asks a picture file and shows its thumbnail.</summary>
        Public Function LoadThumbnailFromFile(thePicture As PictureBox, traceActivity As Boolean, theOwner As Object) As Boolean
            Throw New NotImplementedException()
        End Function

        ''' <summary>Loads a logo file.</summary>
        Public Class ThumbnailOfFile
            ''' <summary>New loader.</summary>
            Public Sub New(theOwner As Object, traceActivity As Boolean)
                Throw New NotImplementedException()
            End Sub
            ''' <summary>Asks a logo file and shows it.</summary>
            Public Function LoadLogoFromFile(thePicture As PictureBox, theTitle As String) As Boolean
                Throw New NotImplementedException()
            End Function
        End Class

    End Module

    ''' <summary>Image conversions.</summary>
    Public Module PictureMgnt
        ''' <summary>Image and Base64 conversions.</summary>
        Public Class ImageConvert
            ''' <summary>Base64 of a file.</summary>
            Public Function FileToBase64String(theFile As String) As String
                Throw New NotImplementedException()
            End Function
            ''' <summary>Image of a Base64 text.</summary>
            Public Function ImageFromBase64String(theValue As String) As Image
                Throw New NotImplementedException()
            End Function
        End Class
    End Module

End Namespace

Namespace ControlTabLess

    ''' <summary>Tab control without visible tab headers.</summary>
    Public Class TabLessControl
        Inherits TabControl
    End Class

End Namespace
