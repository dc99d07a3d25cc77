' Keeps record tallies in string-keyed integer dictionaries and shows them in a ListView. One
' dictionary holds five rank counters, Rank0 to Rank4, and another holds six creation-age and six
' change-age counters. The Setup routines must fill a dictionary before the Add, Subtract or
' Set...Metrics routines use it, because every lookup goes through the indexer and a missing key
' throws. The age routines rebuild their cut-off dates from the current clock on every call and
' put each date in the first band whose cut-off it reaches. Every public routine catches its own
' exceptions and reports them through ErrorListMgnt instead of throwing to the caller.
Option Explicit On
Imports LibraryGlobal

Module ModuleStatistic
    ''' <summary>
    ''' Source label passed with every log entry and put in front of every error message raised in
    ''' this module.
    ''' </summary>
    Const InfoLabel As String = "StatisticMgnt"

    ''' <summary>
    ''' Writes an information entry to the event log only when forceIt is True, which is the
    ''' default. A failure to log becomes an error-list entry instead of reaching the caller.
    ''' </summary>
    Private Sub logIt(ByVal theInformation As String, Optional ByVal forceIt As Boolean = True)
        Try
            If forceIt Then LogEventManagement.WriteTheLog(theInformation, InfoLabel, , , EventLogEntryType.Information)

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- unable to log information: " & theInformation & "|" & ex.Message, , , True, True)
        End Try
    End Sub


    ''' <summary>
    ''' Fills the rank dictionary with Rank4 down to Rank0, all zero. Because the parameter is
    ''' ByRef, passing Nothing makes the new dictionary visible to the caller. Dictionary.Add throws
    ''' on a duplicate key, so calling this twice on the same dictionary fails at Rank4, adds
    ''' nothing, and only logs an error; clear the dictionary first if it must be reset.
    ''' </summary>
    Public Sub SetupStatisticRankList(ByRef theStatistics As Generic.Dictionary(Of String, Integer))
        Try

            If theStatistics Is Nothing Then theStatistics = New Generic.Dictionary(Of String, Integer)
            If theStatistics IsNot Nothing Then
                theStatistics.Add("Rank" & 4, 0)
                theStatistics.Add("Rank" & 3, 0)
                theStatistics.Add("Rank" & 2, 0)
                theStatistics.Add("Rank" & 1, 0)
                theStatistics.Add("Rank" & 0, 0)
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- unable to setup statistics rank list.|" & ex.Message, , , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the five rank counts into ListView group index 1, one row per rank, with the label in
    ''' column 0 and the count in SubItems(1). An existing row only has its count text replaced, so
    ''' repeated calls refresh the view; a missing row is appended. Nothing happens unless the list
    ''' has at least two groups. A rank key absent from theStat raises KeyNotFoundException, which
    ''' is caught and logged, and rows already written stay in place.
    ''' </summary>
    Public Sub SetRankMetrics(LangageName As String, ByRef theList As System.Windows.Forms.ListView, theStat As Dictionary(Of String, Integer))
        Try

            If theList IsNot Nothing And theStat IsNot Nothing Then
                Dim Pos As Integer = -1
                Dim TheMsg As String = Nothing
                If theList.Groups.Count > 1 Then
                    ' Ranks 4 down to 1 share form message 48 followed by the rank number, so on
                    ' first fill the rows come in the order 4, 3, 2, 1. Rank 0 has its own label,
                    ' message 49, and is written last.
                    For A As Integer = 4 To 1 Step -1
                        TheMsg = LanguageMgnt.currentLanguage.GetFormMessage(LangageName, 48) & " " & A
                        ' The search is limited to group 1 by its name, and a negative position
                        ' means the label is not there yet.
                        Pos = ListViewMgnt.SearchListVPositionValue(theList, TheMsg, 1, True, True, , , theList.Groups(1).Name)
                        If Pos < 0 Then
                            With theList.Items.Add(TheMsg)
                                .SubItems.Add(theStat("Rank" & A).ToString)
                                .Group = theList.Groups(1)
                            End With
                        Else
                            ' A matching row must already have a SubItems(1) for this update to
                            ' work; rows added by this routine always get exactly one sub-item
                            ' after the label.
                            theList.Items(Pos).SubItems(1).Text = theStat("Rank" & A).ToString
                        End If
                    Next
                    TheMsg = LanguageMgnt.currentLanguage.GetFormMessage(LangageName, 49)
                    Pos = ListViewMgnt.SearchListVPositionValue(theList, TheMsg, 1, True, True, , , theList.Groups(1).Name)
                    If Pos < 0 Then
                        With theList.Items.Add(TheMsg)
                            .SubItems.Add(theStat("Rank" & 0).ToString)
                            .Group = theList.Groups(1)
                        End With
                    Else
                        theList.Items(Pos).SubItems(1).Text = theStat("Rank" & 0).ToString
                    End If
                End If

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- unable to setup statistics rank list.|" & ex.Message, , , True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the creation-age counts into group index 2 and the change-age counts into group index
    ''' 3, using the same six labels (form messages 50 to 55) in both. Each search is scoped to one
    ''' group's name, so the identical labels in the two groups never match each other. Created rows
    ''' need more than two groups and changed rows more than three, so a list with exactly three
    ''' groups shows only the created rows.
    ''' </summary>
    Public Sub SetDateMetrics(LangageName As String, ByRef theList As System.Windows.Forms.ListView, theStat As Dictionary(Of String, Integer))
        Try

            If theList IsNot Nothing And theStat IsNot Nothing Then
                Dim Pos As Integer = -1
                Dim TheMsg As String = Nothing
                If theList.Groups.Count > 2 Then
                    For A As Integer = 1 To 6
                        ' 49 + A maps band A = 1..6 to messages 50..55; for example band 3 uses
                        ' message 52.
                        TheMsg = LanguageMgnt.GetFormMessage(LangageName, 49 + A)
                        Pos = ListViewMgnt.SearchListVPositionValue(theList, TheMsg, 1, True, True, , , theList.Groups(2).Name)
                        If Pos < 0 Then
                            With theList.Items.Add(TheMsg)
                                .SubItems.Add(theStat("created" & A).ToString)
                                .Group = theList.Groups(2)

                            End With
                        Else
                            theList.Items(Pos).SubItems(1).Text = theStat("created" & A).ToString
                        End If

                    Next
                    If theList.Groups.Count > 3 Then
                        For A As Integer = 1 To 6
                            ' Same labels as group 2; only the group name and the changed keys
                            ' differ.
                            TheMsg = LanguageMgnt.GetFormMessage(LangageName, 49 + A)
                            Pos = ListViewMgnt.SearchListVPositionValue(theList, TheMsg, 1, True, True, , , theList.Groups(3).Name)
                            If Pos < 0 Then
                                With theList.Items.Add(TheMsg)
                                    .SubItems.Add(theStat("changed" & A).ToString)
                                    .Group = theList.Groups(3)
                                End With
                            Else
                                theList.Items(Pos).SubItems(1).Text = theStat("changed" & A).ToString
                            End If

                        Next
                    End If

                End If

            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- unable to setup statistics date list.|" & ex.Message, , , True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Increments the counter for one rank and returns True; a counter found negative restarts at
    ''' 1. A rank outside 0 to 4 changes nothing but still returns True, so True does not prove that
    ''' a counter moved. False means the dictionary was Nothing or the key was missing, and in the
    ''' second case the exception is logged.
    ''' </summary>
    Public Function AddRankToStatistic(ByRef theStatistics As Generic.Dictionary(Of String, Integer), theRank As Integer) As Boolean
        Dim Response As Boolean = False
        Try
            If theStatistics Is Nothing Then Return False
            ' For example, rank 2 with Rank2 = 5 becomes 6, and with Rank2 = -3 it becomes 1.
            If theRank >= 0 And theRank <= 4 Then theStatistics("Rank" & theRank) = If(theStatistics("Rank" & theRank) < 0, 1, theStatistics("Rank" & theRank) + 1)
            Response = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- unable to add statistics rank list.|" & ex.Message, , , True, True)
        End Try
        Return Response
    End Function
    ''' <summary>
    ''' Decrements one rank counter without going below zero: 3 becomes 2, and 0 or any negative
    ''' value becomes 0. The return value follows the same rules as AddRankToStatistic.
    ''' </summary>
    Public Function SubtractRankToStatistic(ByRef theStatistics As Generic.Dictionary(Of String, Integer), theRank As Integer) As Boolean
        Dim Response As Boolean = False
        Try
            If theStatistics Is Nothing Then Return False
            If theRank >= 0 And theRank <= 4 Then theStatistics("Rank" & theRank) = If(theStatistics("Rank" & theRank) <= 0, 0, theStatistics("Rank" & theRank) - 1)
            Response = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- unable to substract statistics rank list.|" & ex.Message, , , True, True)
        End Try
        Return Response
    End Function
    ''' <summary>
    ''' Fills the age dictionary with twelve zero counters, created1 to created6 and changed1 to
    ''' changed6. Suffix 1 is the most recent band and 6 the oldest, as AddDateToStatistics judges
    ''' them. Like SetupStatisticRankList, it creates the dictionary when given Nothing and adds
    ''' nothing if created1 already exists.
    ''' </summary>
    Public Sub SetupStatisticDateList(ByRef theStatistics As Generic.Dictionary(Of String, Integer))
        Try
            If theStatistics Is Nothing Then theStatistics = New Generic.Dictionary(Of String, Integer)
            If theStatistics IsNot Nothing Then
                theStatistics.Add("created" & 1, 0)
                theStatistics.Add("created" & 2, 0)
                theStatistics.Add("created" & 3, 0)
                theStatistics.Add("created" & 4, 0)
                theStatistics.Add("created" & 5, 0)
                theStatistics.Add("created" & 6, 0)
                theStatistics.Add("changed" & 1, 0)
                theStatistics.Add("changed" & 2, 0)
                theStatistics.Add("changed" & 3, 0)
                theStatistics.Add("changed" & 4, 0)
                theStatistics.Add("changed" & 5, 0)
                theStatistics.Add("changed" & 6, 0)
            End If
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- unable to setup statistics date list.|" & ex.Message, , , True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Puts a record into one creation band and one change band by comparing each date with
    ''' cut-offs counted back from today: about eight days, one month, three months, six months and
    ''' one year. The cut-offs are tried from newest to oldest, and the first one the date is on or
    ''' after wins, so one created counter and one changed counter are incremented. A date older
    ''' than every cut-off lands in band 6. The created half runs first, so if the changed half
    ''' throws, the created increment has already happened even though False is returned.
    ''' </summary>
    Public Function AddDateToStatistics(ByRef theStatistics As Generic.Dictionary(Of String, Integer), Created As Date, Changed As Date) As Boolean
        Dim Response As Boolean = False
        ' Progress marker: the steps set it to ever longer codes, so the error message shows which
        ' cut-off was being built or tested when an exception happened.
        Dim IdxDateToIncrement As Integer = 0
        ' The day, month and year are declared before the Try so the Catch can put the last
        ' cut-off's parts into its message.
        Dim theDayBegin As Integer = Now.Day
        Dim theMonthBegin As Integer = Now.Month
        Dim theYearBegin As Integer = Now.Year
        Try
            If theStatistics Is Nothing Then Return False
            Dim theDate As Date = Now
            'created use
            IdxDateToIncrement = 3
            ' Eight-day cut-off. When today's day is 8 or less, the cut-off moves to the previous
            ' month at day 31 minus today's day: day 5 of month 3 gives day 26 of month 2, and day
            ' 3 of month 1 wraps to day 28 of month 12 of the previous year. Otherwise it is eight
            ' days earlier in the same month, so day 20 gives day 12.
            If (theDayBegin - 8) <= 0 Then
                theMonthBegin -= 1
                theDayBegin = 31 - theDayBegin
                If (theMonthBegin <= 0) Then
                    ' Equivalent to 12 plus the month. With the offsets used in this routine the
                    ' month is never below -5, so the result falls between 7 and 12; month 0
                    ' becomes 12.
                    theMonthBegin = 12 - (theMonthBegin * -1)
                    theYearBegin -= 1
                End If
            Else
                theDayBegin -= 8
            End If

            ' Keeps New Date from throwing: a day above 28 becomes 28 in month 2, and a day above
            ' 30 becomes 30 in every month, so a 31st never reaches the constructor.
            If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
            If theDayBegin > 30 Then theDayBegin = 30

            IdxDateToIncrement = 4
            theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
            ' CompareTo gives zero or less when the midnight cut-off is not later than Created, so
            ' a record created at any time on the cut-off day still counts for this band.
            If (theDate.CompareTo(Created) <= 0) Then
                'created from 8 days
                IdxDateToIncrement = 40
                theStatistics("created" & 1) = If(theStatistics("created" & 1) < 0, 1, theStatistics("created" & 1) + 1)
            Else
                ' One-month cut-off: the same day number in the previous month, with month 0
                ' wrapping to month 12 of the previous year. Day 31 of month 5 becomes day 30 of
                ' month 4, and day 30 of month 3 becomes day 28 of month 2.
                theDayBegin = Now.Day
                theMonthBegin = Now.Month - 1
                theYearBegin = Now.Year
                If (theMonthBegin <= 0) Then
                    theMonthBegin = 12 - (theMonthBegin * -1)
                    theYearBegin -= 1
                End If
                If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                If theDayBegin > 30 Then theDayBegin = 30

                IdxDateToIncrement = 41
                theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                If theDate.CompareTo(Created) <= 0 Then
                    'created from 1 month
                    IdxDateToIncrement = 410
                    theStatistics("created" & 2) = If(theStatistics("created" & 2) < 0, 1, theStatistics("created" & 2) + 1)
                Else
                    ' The three-month cut-off reuses the day already clamped for the one-month
                    ' cut-off, and only the February limit is applied again, so a day cut to 28 or
                    ' 30 earlier stays cut. Day 15 of month 2 gives day 15 of month 11 of the
                    ' previous year.
                    theMonthBegin = Now.Month - 3
                    theYearBegin = Now.Year
                    If (theMonthBegin <= 0) Then
                        theMonthBegin = 12 - (theMonthBegin * -1)
                        theYearBegin -= 1
                    End If
                    If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                    IdxDateToIncrement = 411
                    theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                    If theDate.CompareTo(Created) <= 0 Then
                        'created from 3 month
                        IdxDateToIncrement = 4110
                        theStatistics("created" & 3) = If(theStatistics("created" & 3) < 0, 1, theStatistics("created" & 3) + 1)
                    Else
                        ' Six-month cut-off with the same carried day; for example month 3 gives
                        ' month 9 of the previous year.
                        theMonthBegin = Now.Month - 6
                        theYearBegin = Now.Year
                        If (theMonthBegin <= 0) Then
                            theMonthBegin = 12 - (theMonthBegin * -1)
                            theYearBegin -= 1
                        End If
                        If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                        IdxDateToIncrement = 4111
                        theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                        If theDate.CompareTo(Created) <= 0 Then
                            'created from 6 month
                            IdxDateToIncrement = 41110
                            theStatistics("created" & 4) = If(theStatistics("created" & 4) < 0, 1, theStatistics("created" & 4) + 1)
                        Else
                            ' One-year cut-off: the same month in the previous year. A Created
                            ' earlier than this falls into created6, the catch-all oldest band.
                            theMonthBegin = Now.Month
                            theYearBegin = Now.Year - 1
                            If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                            IdxDateToIncrement = 41111
                            theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                            If theDate.CompareTo(Created) <= 0 Then
                                'created from the good year
                                theStatistics("created" & 5) = If(theStatistics("created" & 5) < 0, 1, theStatistics("created" & 5) + 1)

                            Else
                                'created before the good year
                                theStatistics("created" & 6) = If(theStatistics("created" & 6) < 0, 1, theStatistics("created" & 6) + 1)

                            End If

                        End If
                    End If
                End If
            End If
            'changed use
            IdxDateToIncrement = 5
            ' The changed half rebuilds the same five cut-offs from today's date and tests Changed
            ' against them, so both dates are sorted into bands on the same scale.
            theDayBegin = Now.Day
            theMonthBegin = Now.Month
            theYearBegin = Now.Year
            If (theDayBegin - 8) <= 0 Then
                theMonthBegin -= 1
                theDayBegin = 31 - theDayBegin
                If (theMonthBegin <= 0) Then
                    theMonthBegin = 12 - (theMonthBegin * -1)
                    theYearBegin -= 1
                End If
            Else
                theDayBegin -= 8
            End If

            If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
            If theDayBegin > 30 Then theDayBegin = 30

            IdxDateToIncrement = 6
            theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
            If (theDate.CompareTo(Changed) <= 0) Then
                'changed from 8 days
                IdxDateToIncrement = 60
                theStatistics("changed" & 1) = If(theStatistics("changed" & 1) < 0, 1, theStatistics("changed" & 1) + 1)
            Else
                theDayBegin = Now.Day
                theMonthBegin = Now.Month - 1
                theYearBegin = Now.Year
                If (theMonthBegin <= 0) Then
                    theMonthBegin = 12 - (theMonthBegin * -1)
                    theYearBegin -= 1
                End If
                ' The 30 limit comes before the February limit here; both orders give the same
                ' day.
                If theDayBegin > 30 Then theDayBegin = 30
                If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                IdxDateToIncrement = 61
                theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                If theDate.CompareTo(Changed) <= 0 Then
                    'changed from 1 month
                    IdxDateToIncrement = 610
                    theStatistics("changed" & 2) = If(theStatistics("changed" & 2) < 0, 1, theStatistics("changed" & 2) + 1)
                Else
                    theMonthBegin = Now.Month - 3
                    theYearBegin = Now.Year
                    If (theMonthBegin <= 0) Then
                        theMonthBegin = 12 - (theMonthBegin * -1)
                        theYearBegin -= 1
                    End If
                    If theDayBegin > 30 Then theDayBegin = 30
                    If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                    IdxDateToIncrement = 611
                    theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                    If theDate.CompareTo(Changed) <= 0 Then
                        'changed from 3 month
                        IdxDateToIncrement = 6110
                        theStatistics("changed" & 3) = If(theStatistics("changed" & 3) < 0, 1, theStatistics("changed" & 3) + 1)
                    Else
                        theMonthBegin = Now.Month - 6
                        theYearBegin = Now.Year
                        If (theMonthBegin <= 0) Then
                            theMonthBegin = 12 - (theMonthBegin * -1)
                            theYearBegin -= 1
                        End If
                        If theDayBegin > 30 Then theDayBegin = 30
                        If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                        IdxDateToIncrement = 6111
                        theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                        If theDate.CompareTo(Changed) <= 0 Then
                            'changed from 6 month
                            IdxDateToIncrement = 61110
                            theStatistics("changed" & 4) = If(theStatistics("changed" & 4) < 0, 1, theStatistics("changed" & 4) + 1)
                        Else
                            theMonthBegin = Now.Month
                            theYearBegin = Now.Year - 1
                            If theDayBegin > 30 Then theDayBegin = 30
                            If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                            IdxDateToIncrement = 61111
                            theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                            If theDate.CompareTo(Changed) <= 0 Then
                                'changed from the good year
                                IdxDateToIncrement = 611110
                                theStatistics("changed" & 5) = If(theStatistics("changed" & 5) < 0, 1, theStatistics("changed" & 5) + 1)

                            Else
                                'changed before the good year
                                IdxDateToIncrement = 611111
                                theStatistics("changed" & 6) = If(theStatistics("changed" & 6) < 0, 1, theStatistics("changed" & 6) + 1)

                            End If

                        End If
                    End If
                End If
            End If
            ' Set only after both halves have finished.
            Response = True
        Catch ex As Exception
            ' The message carries the progress marker and the last cut-off's year, month and day,
            ' which locate the failing step.
            ErrorListMgnt.AddError(InfoLabel & "- unable to add date statistics from record: " & IdxDateToIncrement & " - " & theYearBegin & "/" & theMonthBegin & "/" & theDayBegin & "|" & ex.Message, , , True, True)
        End Try
        Return Response
    End Function
    ''' <summary>
    ''' Undoes AddDateToStatistics. It picks the bands with the same cut-off rules and decrements
    ''' the chosen created and changed counters, never below zero. Bands are worked out from the
    ''' clock at call time and are not stored, so a record leaves the band its dates fall in now. If
    ''' time has passed since it was added, that can be an older band than the one it was added to.
    ''' </summary>
    Public Function SubstractDateToStatistics(ByRef theStatistics As Generic.Dictionary(Of String, Integer), Created As Date, Changed As Date) As Boolean
        Dim Response As Boolean = False
        Try
            If theStatistics Is Nothing Then Return False
            Dim theDate As Date = Now
            Dim theDayBegin As Integer = Now.Day
            Dim theMonthBegin As Integer = Now.Month
            Dim theYearBegin As Integer = Now.Year
            If (theDayBegin - 8) <= 0 Then
                theMonthBegin -= 1
                theDayBegin = 31 - theDayBegin
                If (theMonthBegin <= 0) Then
                    theMonthBegin = 12 - (theMonthBegin * -1)
                    theYearBegin -= 1
                End If
            Else
                theDayBegin -= 8
            End If
            If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
            If theDayBegin > 30 Then theDayBegin = 30

            theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
            ' The decrement stops at zero: a counter of 0 or less becomes 0, otherwise it drops by
            ' one.
            If theDate.CompareTo(Created) <= 0 Then
                'created from 8 days
                theStatistics("created" & 1) = If(theStatistics("created" & 1) <= 0, 0, theStatistics("created" & 1) - 1)
            Else
                theDayBegin = Now.Day
                theMonthBegin = Now.Month - 1
                theYearBegin = Now.Year
                If (theMonthBegin <= 0) Then
                    theMonthBegin = 12 - (theMonthBegin * -1)
                    theYearBegin -= 1
                End If
                If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                If theDayBegin > 30 Then theDayBegin = 30
                theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                If theDate.CompareTo(Created) <= 0 Then
                    'created from 1 month
                    theStatistics("created" & 2) = If(theStatistics("created" & 2) <= 0, 0, theStatistics("created" & 2) - 1)
                Else
                    ' As in the add routine, the day carried over from the one-month step is
                    ' reused for the three-month, six-month and one-year cut-offs.
                    theMonthBegin = Now.Month - 3
                    theYearBegin = Now.Year
                    If (theMonthBegin <= 0) Then
                        theMonthBegin = 12 - (theMonthBegin * -1)
                        theYearBegin -= 1
                    End If
                    If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                    theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                    If theDate.CompareTo(Created) <= 0 Then
                        'created from 3 month
                        theStatistics("created" & 3) = If(theStatistics("created" & 3) <= 0, 0, theStatistics("created" & 3) - 1)
                    Else
                        theMonthBegin = Now.Month - 6
                        theYearBegin = Now.Year
                        If (theMonthBegin <= 0) Then
                            theMonthBegin = 12 - (theMonthBegin * -1)
                            theYearBegin -= 1
                        End If
                        If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                        theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                        If theDate.CompareTo(Created) <= 0 Then
                            theStatistics("created" & 4) = If(theStatistics("created" & 4) <= 0, 0, theStatistics("created" & 4) - 1)
                        Else
                            ' One-year cut-off: the same month in the previous year. Anything
                            ' older is taken from created6.
                            theMonthBegin = Now.Month()
                            theYearBegin = Now.Year - 1
                            If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                            theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                            If theDate.CompareTo(Created) <= 0 Then
                                theStatistics("created" & 5) = If(theStatistics("created" & 5) <= 0, 0, theStatistics("created" & 5) - 1)

                            Else
                                theStatistics("created" & 6) = If(theStatistics("created" & 6) <= 0, 0, theStatistics("created" & 6) - 1)

                            End If
                        End If
                    End If
                End If
            End If
            'changed !!
            theDate = Now
            ' The changed half starts again from today's date, regardless of the cut-off the
            ' created half left behind.
            theDayBegin = Now.Day
            theMonthBegin = Now.Month
            theYearBegin = Now.Year
            If (theDayBegin - 8) <= 0 Then
                theMonthBegin -= 1
                theDayBegin = 31 - theDayBegin
                If (theMonthBegin <= 0) Then
                    theMonthBegin = 12 - (theMonthBegin * -1)
                    theYearBegin -= 1
                End If
            Else
                theDayBegin -= 8
            End If
            If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
            If theDayBegin > 30 Then theDayBegin = 30

            theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
            If theDate.CompareTo(Changed) <= 0 Then
                'changed from 8 days
                theStatistics("changed" & 1) = If(theStatistics("changed" & 1) <= 0, 0, theStatistics("changed" & 1) - 1)
            Else
                theDayBegin = Now.Day
                theMonthBegin = Now.Month - 1
                theYearBegin = Now.Year
                If (theMonthBegin <= 0) Then
                    theMonthBegin = 12 - (theMonthBegin * -1)
                    theYearBegin -= 1
                End If
                If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                If theDayBegin > 30 Then theDayBegin = 30

                theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                If theDate.CompareTo(Changed) <= 0 Then
                    'changed from 1 month
                    theStatistics("changed" & 2) = If(theStatistics("changed" & 2) <= 0, 0, theStatistics("changed" & 2) - 1)
                Else
                    theMonthBegin = Now.Month - 3
                    theYearBegin = Now.Year
                    If (theMonthBegin <= 0) Then
                        theMonthBegin = 12 - (theMonthBegin * -1)
                        theYearBegin -= 1
                    End If
                    If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                    theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                    If theDate.CompareTo(Changed) <= 0 Then
                        'changed from 3 month
                        theStatistics("changed" & 3) = If(theStatistics("changed" & 3) <= 0, 0, theStatistics("changed" & 3) - 1)
                    Else
                        theMonthBegin = Now.Month - 6
                        theYearBegin = Now.Year
                        If (theMonthBegin <= 0) Then
                            theMonthBegin = 12 - (theMonthBegin * -1)
                            theYearBegin -= 1
                        End If
                        If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                        theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                        If theDate.CompareTo(Changed) <= 0 Then
                            theStatistics("changed" & 4) = If(theStatistics("changed" & 4) <= 0, 0, theStatistics("changed" & 4) - 1)
                        Else
                            ' One-year cut-off for Changed. Older dates are taken from changed6.
                            theMonthBegin = Now.Month
                            theYearBegin = Now.Year - 1
                            If theDayBegin > 28 And theMonthBegin = 2 Then theDayBegin = 28
                            theDate = New Date(theYearBegin, theMonthBegin, theDayBegin)
                            If theDate.CompareTo(Changed) <= 0 Then
                                theStatistics("changed" & 5) = If(theStatistics("changed" & 5) <= 0, 0, theStatistics("changed" & 5) - 1)
                            Else
                                theStatistics("changed" & 6) = If(theStatistics("changed" & 6) <= 0, 0, theStatistics("changed" & 6) - 1)
                            End If
                        End If
                    End If
                End If
            End If
            ' True only when both the created and the changed decrements have run.
            Response = True
        Catch ex As Exception
            ErrorListMgnt.AddError(InfoLabel & "- unable to substract date statistics from record.|" & ex.Message, , , True, True)
        End Try
        Return Response
    End Function
End Module
