' Sets up an invoice template dialog whose text boxes hold a column and a row for each invoice
' field, each with a checkbox, plus a template file and a destination file. The constructor
' initialises the designer controls and loads the window labels. It then restores the controls
' from the application preferences through OpenTemplateValues and applies the defaults the caller
' passed in. configurationMode picks the mode: False selects direct export, which reads
' preferences under other keys and can end construction early. Messages go through logIt, which
' writes only when logActivity is set; failures go to AddError and are never rethrown.
Imports LibraryGlobal.FileSystemLib
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.PreferencesMgnt
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.LanguageMgnt

Partial Public Class InvoiceTemplate
    Inherits System.Windows.Forms.Form

#Region "Private constant"
#End Region
#Region "Private variables"
    ''' <summary>
    ''' Backs logActivity; it is False until the constructor copies traceActivity into it.
    ''' </summary>
    Private _logActivity As Boolean = False
    ''' <summary>
    ''' Backs directExport; True means the form was built with configurationMode set to False.
    ''' </summary>
    Private _directExport As Boolean = False
    ''' <summary>
    ''' File name appended to the destination directory in direct export mode. It is a variable
    ''' despite its prefix. It is joined with no separator, so a usable path needs defaultMainDir to
    ''' end with one.
    ''' </summary>
    Private cDefaultExcelDestinationFile As String = "MSExcelExport.xlsx"
#End Region
#Region "Private property"
    ''' <summary>
    ''' Public, although it sits in the private region; logIt reads it, so setting it later also
    ''' turns logging on or off for later calls.
    ''' </summary>
    Public Property logActivity() As Boolean
        Get
            Return _logActivity
        End Get
        Set(ByVal value As Boolean)
            _logActivity = value
        End Set
    End Property
    ''' <summary>
    ''' Read by OpenTemplateValues to choose which preference keys hold the template and destination
    ''' paths, so it must be set before that call.
    ''' </summary>
    Private Property directExport As Boolean
        Get
            Return _directExport
        End Get
        Set(ByVal value As Boolean)
            _directExport = value
        End Set
    End Property

#End Region
#Region "Constructor"
    ''' <summary>
    ''' Order matters. Logging and mode flags are set first, labels are loaded, then saved
    ''' preferences fill the controls, and only then do caller defaults apply, and only to fields
    ''' still empty. A saved value therefore wins over defaultXslTemplate or defaultDirDestination.
    ''' </summary>
    Public Sub New(Optional configurationMode As Boolean = True, Optional traceActivity As Boolean = False,
                   Optional forceLabels As Boolean = False,
        Optional defaultXslTemplate As String = Nothing,
        Optional defaultValueTemplate As String = Nothing,
        Optional defaultDirDestination As String = Nothing)

        ' This call is required by the Windows Form Designer.
        Try
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.

            logActivity = traceActivity
            ' Must precede OpenTemplateValues and the direct export check below, because both
            ' branch on this flag.
            directExport = Not configurationMode

            ' logActivity is already set here, so these messages obey traceActivity.
            If forceLabels Then
                logIt(String.Concat("Force loading Labels from Form: ", Me.Name))
                If Not GetObjectForm(Me, components, Nothing, True, False) Then
                    LogIt(String.Concat("Unable to force current Form's labels loading: ", Me.Name))
                End If
            End If

            ' Loaded on every construction, whatever forceLabels says; a failure is only logged
            ' and setup goes on.
            If Not ReadLabelWindow(Me, components, Nothing, True, False) Then   'Load dialog once only
                logIt("Unable to read labels' List dialog")
            End If

            ' Passing Nothing for the template file makes every control's current text the
            ' fallback when no preference is stored.
            OpenTemplateValues(theAppPrefs, Nothing)

            ' And evaluates both sides, and Len of Nothing is 0, so a missing defaultXslTemplate
            ' skips this block. It also runs only when the preferences left the template box
            ' empty. The return value of SetTemplateValuesFile is ignored, so the box is filled
            ' even if loading fails.
            If Len(defaultXslTemplate) > 0 And Len(TextTemplateFile.Text) <= 0 Then 'en deliquant de l'avoir sélectionner
                SetTemplateValuesFile(defaultValueTemplate, defaultXslTemplate)
                TextTemplateFile.Text = defaultXslTemplate
            End If

            ' The early exit happens only when a stored value template path names an existing file
            ' and loading it succeeds. Otherwise control falls through to the destination
            ' defaults, as in configuration mode.
            If directExport Then 'if export direct on loading without confirmation ...
                ' The key is the LabelFileTemplate control's name and the fallback is its caption
                ' text. The result is treated as a file path, so the exists check guards against a
                ' caption or stale path being loaded.
                Dim cDefaultValueTemplateFile = theAppPrefs.GetOption(LabelFileTemplate.Name, LabelFileTemplate.Text, InfoLabel)
                If System.IO.File.Exists(cDefaultValueTemplateFile) Then
                    ' Nothing is passed as the second argument here, unlike the call above, where
                    ' the caller's template was given.
                    If SetTemplateValuesFile(cDefaultValueTemplateFile, Nothing) Then
                        ' Leaving here skips the destination default block below, so in this case
                        ' defaultDirDestination is never applied.
                        Exit Sub ' Job is done!
                    End If
                End If
            End If

            ' Len of Nothing is 0, so no destination default is applied when the caller omits it.
            If Len(defaultDirDestination) > 0 Then
                ' The checked path is stored and reused just below for the destination text.
                defaultMainDir = CheckPath(defaultDirDestination, False, Nothing)
                ' Only an empty destination is replaced, so one restored from preferences is kept.
                If Len(TextDestinationFile.Text) <= 0 Then
                    If directExport Then
                        ' Direct export needs a full file path, so the default file name is
                        ' appended. For example, a directory ending in a separator plus the
                        ' field's name gives that directory's MSExcelExport.xlsx.
                        TextDestinationFile.Text = defaultMainDir + cDefaultExcelDestinationFile
                    Else
                        ' In configuration mode only the directory is proposed; the user picks the
                        ' file.
                        TextDestinationFile.Text = defaultMainDir
                    End If
                End If
            End If

        Catch ex As Exception
            ' The exception is not rethrown, so the form still exists. Steps after the failing one
            ' were skipped and their controls keep their designer or preference values.
            AddError(String.Concat("InvoiceTemplate- allocating window dialog operation failed.", "|", ex.Message), False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub
#End Region
#Region "Private routines"
    ''' <summary>
    ''' Writes an information entry through InfoLabel only when logActivity is True. A failing write
    ''' is reported through AddError with the original message attached, so logging never breaks the
    ''' caller.
    ''' </summary>
    Private Sub logIt(ByVal theInformation As String)
        Try
            ' Checked on each call, so the flag can change while the form is alive.
            If logActivity Then
                'NOT Initialize preferences values, may cause problem
                WriteTheLog(theInformation,
            InfoLabel,
            False,
            False,
            EventLogEntryType.Information,
            False)
            End If
        Catch ex As Exception
            ' The text that failed to log is kept in the error, so it is not lost.
            AddError(String.Concat("InvoiceTemplate- unable to log information: ", theInformation, "|", ex.Message), False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Copies saved preference values into every mapped control, using each control's Name as the
    ''' key and its current value as the fallback. A control with nothing stored keeps its current
    ''' value. A Nothing preferences object leaves every control untouched. An exception stops the
    ''' sequence: controls already set keep their new values and later ones keep their old values.
    ''' </summary>
    Private Sub OpenTemplateValues(ByRef thePrefs As ClassPreferences, Optional theTemplateFile As String = Nothing)
        Try
            If thePrefs Is Nothing Then
                Exit Sub
            End If
            'with directExport ButtonSelectTemplate is used to save the current xsl template
            If directExport Then
                ' Both modes use two different keys for the template and destination, so direct
                ' export and configuration mode keep separate saved paths. Here the template path
                ' is stored under the select-template button's name. A non-empty theTemplateFile
                ' replaces the current text as the fallback, not the stored value.
                TextTemplateFile.Text = thePrefs.GetOption(ButtonSelectTemplate.Name,
                                                    If(Len(theTemplateFile) > 0, theTemplateFile, TextTemplateFile.Text),
                                                    InfoLabel)
                ' In direct export mode the destination is keyed by the text box's own name, the
                ' opposite of the configuration branch below.
                TextDestinationFile.Text = thePrefs.GetOption(TextDestinationFile.Name,
                                                    TextDestinationFile.Text,
                                                    InfoLabel)
            Else
                ' In configuration mode the template is keyed by its text box name, so a value
                ' saved in direct export mode is not seen here, and the reverse.
                TextTemplateFile.Text = thePrefs.GetOption(TextTemplateFile.Name,
                                                    If(Len(theTemplateFile) > 0, theTemplateFile, TextTemplateFile.Text),
                                                    InfoLabel)
                ' The destination is keyed by the select-destination button's name in this mode.
                TextDestinationFile.Text = thePrefs.GetOption(ButtonSelectDestination.Name,
                                                    TextDestinationFile.Text,
                                                    InfoLabel)
            End If

            ' Checkbox states are read with GetOptionCheck, with the current Checked state as the
            ' fallback.
            CheckConvertToPdf.Checked = thePrefs.GetOptionCheck(CheckConvertToPdf.Name, CheckConvertToPdf.Checked, InfoLabel)

            ' From here on, each invoice field is restored as a triple of column text, row text
            ' and checkbox, all keyed by control name. Adding a field means adding its three lines
            ' here, with matching control names.
            TextColDate.Text = thePrefs.GetOption(TextColDate.Name,
                                                    TextColDate.Text,
                                                    InfoLabel)
            TextRowDate.Text = thePrefs.GetOption(TextRowDate.Name,
                                                    TextRowDate.Text,
                                                    InfoLabel)
            CheckDate.Checked = thePrefs.GetOptionCheck(CheckDate.Name, CheckDate.Checked, InfoLabel)

            TextColNotes.Text = thePrefs.GetOption(TextColNotes.Name,
                                                    TextColNotes.Text,
                                                    InfoLabel)
            TextRowNotes.Text = thePrefs.GetOption(TextRowNotes.Name,
                                                    TextRowNotes.Text,
                                                    InfoLabel)
            CheckNotes.Checked = thePrefs.GetOptionCheck(CheckNotes.Name, CheckNotes.Checked, InfoLabel)

            TextColType.Text = thePrefs.GetOption(TextColType.Name,
                                                    TextColType.Text,
                                                    InfoLabel)
            TextRowType.Text = thePrefs.GetOption(TextRowType.Name,
                                                    TextRowType.Text,
                                                    InfoLabel)
            CheckType.Checked = thePrefs.GetOptionCheck(CheckType.Name, CheckType.Checked, InfoLabel)

            TextColTitle.Text = thePrefs.GetOption(TextColTitle.Name,
                                                    TextColTitle.Text,
                                                    InfoLabel)
            TextRowTitle.Text = thePrefs.GetOption(TextRowTitle.Name,
                                                    TextRowTitle.Text,
                                                    InfoLabel)
            CheckTitle.Checked = thePrefs.GetOptionCheck(CheckTitle.Name, CheckTitle.Checked, InfoLabel)

            TextColNumber.Text = thePrefs.GetOption(TextColNumber.Name,
                                                    TextColNumber.Text,
                                                    InfoLabel)
            TextRowNumber.Text = thePrefs.GetOption(TextRowNumber.Name,
                                                    TextRowNumber.Text,
                                                    InfoLabel)
            CheckNumber.Checked = thePrefs.GetOptionCheck(CheckNumber.Name, CheckNumber.Checked, InfoLabel)

            TextColReference.Text = thePrefs.GetOption(TextColReference.Name,
                                                    TextColReference.Text,
                                                    InfoLabel)
            TextRowReference.Text = thePrefs.GetOption(TextRowReference.Name,
                                                    TextRowReference.Text,
                                                    InfoLabel)
            CheckReference.Checked = thePrefs.GetOptionCheck(CheckReference.Name, CheckReference.Checked, InfoLabel)

            TextColShipper.Text = thePrefs.GetOption(TextColShipper.Name,
                                                    TextColShipper.Text,
                                                    InfoLabel)
            TextRowShipper.Text = thePrefs.GetOption(TextRowShipper.Name,
                                                    TextRowShipper.Text,
                                                    InfoLabel)
            CheckShipper.Checked = thePrefs.GetOptionCheck(CheckShipper.Name, CheckShipper.Checked, InfoLabel)

            TextColRecipient.Text = thePrefs.GetOption(TextColRecipient.Name,
                                                    TextColRecipient.Text,
                                                    InfoLabel)
            TextRowRecipient.Text = thePrefs.GetOption(TextRowRecipient.Name,
                                                    TextRowRecipient.Text,
                                                    InfoLabel)
            CheckRecipient.Checked = thePrefs.GetOptionCheck(CheckRecipient.Name, CheckRecipient.Checked, InfoLabel)

            TextColDelivry.Text = thePrefs.GetOption(TextColDelivry.Name,
                                                    TextColDelivry.Text,
                                                    InfoLabel)
            TextRowDelivry.Text = thePrefs.GetOption(TextRowDelivry.Name,
                                                    TextRowDelivry.Text,
                                                    InfoLabel)
            CheckDelivry.Checked = thePrefs.GetOptionCheck(CheckDelivry.Name, CheckDelivry.Checked, InfoLabel)

            ' Product line fields store only a column and a checkbox. Their rows come from the
            ' product start and end rows restored further down.
            TextColProductRef.Text = thePrefs.GetOption(TextColProductRef.Name,
                                                    TextColProductRef.Text,
                                                    InfoLabel)
            CheckColProductRef.Checked = thePrefs.GetOptionCheck(CheckColProductRef.Name, CheckColProductRef.Checked, InfoLabel)

            TextColProductCode.Text = thePrefs.GetOption(TextColProductCode.Name,
                                                    TextColProductCode.Text,
                                                    InfoLabel)
            CheckColProductCode.Checked = thePrefs.GetOptionCheck(CheckColProductCode.Name, CheckColProductCode.Checked, InfoLabel)

            TextColProductDesignation.Text = thePrefs.GetOption(TextColProductDesignation.Name,
                                                    TextColProductDesignation.Text,
                                                    InfoLabel)
            CheckColProductDesignation.Checked = thePrefs.GetOptionCheck(CheckColProductDesignation.Name, CheckColProductDesignation.Checked, InfoLabel)

            TextColProductPrice.Text = thePrefs.GetOption(TextColProductPrice.Name,
                                                    TextColProductPrice.Text,
                                                    InfoLabel)
            CheckColProductPrice.Checked = thePrefs.GetOptionCheck(CheckColProductPrice.Name, CheckColProductPrice.Checked, InfoLabel)

            TextColProductQuantity.Text = thePrefs.GetOption(TextColProductQuantity.Name,
                                                    TextColProductQuantity.Text,
                                                    InfoLabel)
            CheckColProductQuantity.Checked = thePrefs.GetOptionCheck(CheckColProductQuantity.Name, CheckColProductQuantity.Checked, InfoLabel)

            TextColProductDiscount.Text = thePrefs.GetOption(TextColProductDiscount.Name,
                                                    TextColProductDiscount.Text,
                                                    InfoLabel)
            CheckColProductDiscount.Checked = thePrefs.GetOptionCheck(CheckColProductDiscount.Name, CheckColProductDiscount.Checked, InfoLabel)

            TextColProductTax.Text = thePrefs.GetOption(TextColProductTax.Name,
                                                    TextColProductTax.Text,
                                                    InfoLabel)
            CheckColProductTax.Checked = thePrefs.GetOptionCheck(CheckColProductTax.Name, CheckColProductTax.Checked, InfoLabel)
            TextColProductDescription.Text = thePrefs.GetOption(TextColProductDescription.Name,
                                                    TextColProductDescription.Text,
                                                    InfoLabel)
            CheckColProductDescription.Checked = thePrefs.GetOptionCheck(CheckColProductDescription.Name, CheckColProductDescription.Checked, InfoLabel)

            ' The start and end rows bound the product lines and each has its own checkbox, but
            ' there is no column for them.
            TextRowProductStart.Text = thePrefs.GetOption(TextRowProductStart.Name,
                                                    TextRowProductStart.Text,
                                                    InfoLabel)
            CheckStartProduct.Checked = thePrefs.GetOptionCheck(CheckStartProduct.Name, CheckStartProduct.Checked, InfoLabel)

            TextRowProductEnd.Text = thePrefs.GetOption(TextRowProductEnd.Name,
                                                    TextRowProductEnd.Text,
                                                    InfoLabel)
            CheckEndProduct.Checked = thePrefs.GetOptionCheck(CheckEndProduct.Name, CheckEndProduct.Checked, InfoLabel)

            ' The three VAT entries follow the same triple pattern, each under its own numbered
            ' control names.
            TextColVAT1.Text = thePrefs.GetOption(TextColVAT1.Name,
                                                    TextColVAT1.Text,
                                                    InfoLabel)
            TextRowVAT1.Text = thePrefs.GetOption(TextRowVAT1.Name,
                                                    TextRowVAT1.Text,
                                                    InfoLabel)
            CheckVAT1.Checked = thePrefs.GetOptionCheck(CheckVAT1.Name, CheckVAT1.Checked, InfoLabel)
            TextColVAT2.Text = thePrefs.GetOption(TextColVAT2.Name,
                                                    TextColVAT2.Text,
                                                    InfoLabel)
            TextRowVAT2.Text = thePrefs.GetOption(TextRowVAT2.Name,
                                                    TextRowVAT2.Text,
                                                    InfoLabel)
            CheckVAT2.Checked = thePrefs.GetOptionCheck(CheckVAT2.Name, CheckVAT2.Checked, InfoLabel)
            TextColVAT3.Text = thePrefs.GetOption(TextColVAT3.Name,
                                                    TextColVAT3.Text,
                                                    InfoLabel)
            TextRowVAT3.Text = thePrefs.GetOption(TextRowVAT3.Name,
                                                    TextRowVAT3.Text,
                                                    InfoLabel)
            CheckVAT3.Checked = thePrefs.GetOptionCheck(CheckVAT3.Name, CheckVAT3.Checked, InfoLabel)

            ' The remaining totals fields (insurance, delivery cost, delivery tax, cost, deposit)
            ' use the same column, row and checkbox triple.
            TextColInsurrance.Text = thePrefs.GetOption(TextColInsurrance.Name,
                                                     TextColInsurrance.Text,
                                                     InfoLabel)
            TextRowInsurrance.Text = thePrefs.GetOption(TextRowInsurrance.Name,
                                                     TextRowInsurrance.Text,
                                                     InfoLabel)
            CheckInsurrance.Checked = thePrefs.GetOptionCheck(CheckInsurrance.Name, CheckInsurrance.Checked, InfoLabel)

            TextColDelivryCost.Text = thePrefs.GetOption(TextColDelivryCost.Name,
                                                     TextColDelivryCost.Text,
                                                     InfoLabel)
            TextRowDelivryCost.Text = thePrefs.GetOption(TextRowDelivryCost.Name,
                                                     TextRowDelivryCost.Text,
                                                     InfoLabel)
            CheckDelivryCost.Checked = thePrefs.GetOptionCheck(CheckDelivryCost.Name, CheckDelivryCost.Checked, InfoLabel)

            TextColDelivryTax.Text = thePrefs.GetOption(TextColDelivryTax.Name,
                                     TextColDelivryTax.Text,
                                     InfoLabel)
            TextRowDelivryTax.Text = thePrefs.GetOption(TextRowDelivryTax.Name,
                                                     TextRowDelivryTax.Text,
                                                     InfoLabel)
            CheckDelivryTax.Checked = thePrefs.GetOptionCheck(CheckDelivryTax.Name, CheckDelivryTax.Checked, InfoLabel)

            TextColCost.Text = thePrefs.GetOption(TextColCost.Name,
                                                     TextColCost.Text,
                                                     InfoLabel)
            TextRowCost.Text = thePrefs.GetOption(TextRowCost.Name,
                                                     TextRowCost.Text,
                                                     InfoLabel)
            CheckCost.Checked = thePrefs.GetOptionCheck(CheckCost.Name, CheckCost.Checked, InfoLabel)

            TextColDeposit.Text = thePrefs.GetOption(TextColDeposit.Name,
                                                     TextColDeposit.Text,
                                                     InfoLabel)
            TextRowDeposit.Text = thePrefs.GetOption(TextRowDeposit.Name,
                                                     TextRowDeposit.Text,
                                                     InfoLabel)
            CheckDeposit.Checked = thePrefs.GetOptionCheck(CheckDeposit.Name, CheckDeposit.Checked, InfoLabel)


        Catch ex As Exception
            ' The error reports only that loading failed, not which control it stopped at; the
            ' constructor carries on after this returns.
            AddError(String.Concat("InvoiceTemplate- loading Template values operation failed.", "|", ex.Message), False, False, True, True, TypeOfLog.Error)
        End Try
    End Sub
#End Region
End Class
