' Holds the purchasing client's process-wide state and the helper routines its forms share. The
' globals at the top are filled elsewhere and read by the helpers: security records, user
' settings, the current district record, fiscal-year dates, the most-recently-used account and
' pseudo-code lists, and the master-file tables. The fiscal-year routines and GetDefaultDate read
' APPDateCurFY, and the account-control setup routines read a DISTRICT record. CurrentDistRecord
' (set by ChangeCurrentDistrict) and APPDateCurFY must therefore be loaded before
' SetUpAccountLookup or GetDefaultDate is called. Option Strict Off lets several helpers rely on
' implicit conversions, such as comparing String years to Integer fields.
Option Strict Off
Option Explicit On
Imports TELTANORSystem.Databases.GPPSYS
Imports TELTANORSystem.Databases.GLDSYS

Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.GUI.Libraries.POReqLookup

''' <summary>
''' Module members are shared, so every field here is one copy for the whole process, and every form
''' sees the changes that any other form makes.
''' </summary>
Module modGlobal

    Friend _IsProcessing As Boolean

#Region "Global Security Flag"
    Friend __GlobalSecurityFlag As String
#End Region

#Region "Current District and Fiscal Year"
    ''' <summary>
    ''' Read by IsDateInFiscalYear, FiscalYearBegDate, FiscalYearEndDate and GetDefaultDate. When
    ''' its begin or end date still holds the placeholder values those routines test for, they fall
    ''' back to the July 1 to June 30 default.
    ''' </summary>
    Friend APPDateCurFY As AppDatesType
#End Region

#Region "User Security Codes"
    Friend _USERSEC_POXMISC As UserSecurityManager.USERSEC_POXMISC
    Friend _USERSEC_GLNOTEPO As UserSecurityManager.USERSEC_GLNOTEPO
    Friend _USERSEC_GLNOTERQ As UserSecurityManager.USERSEC_GLNOTERQ
    Friend _USERSEC_GLNOTEPM As UserSecurityManager.USERSEC_GLNOTEPM
    ''' <summary>
    ''' Its Buffer text, trimmed, is shown on the status strip by StatusStripDisplayLine.
    ''' </summary>
    Friend _USERSEC_GUIPURCH As UserSecurityManager.USERSEC_GUIPURCH
    Friend _USERSEC_PXENCM As UserSecurityManager.USERSEC_PXENCM
    Friend _USERSEC_PXENCD As UserSecurityManager.USERSEC_PXENCD
    Friend _USERSEC_ATTACH As UserSecurityManager.USERSEC_ATTACH
    Friend _USERSEC_GUIPPNM1 As UserSecurityManager.USERSEC_GUIPPNM1
    Friend _USERSEC_GUIPPNM2 As UserSecurityManager.USERSEC_GUIPPNM2
    Friend _USERSEC_GUIPPNM3 As UserSecurityManager.USERSEC_GUIPPNM3
    Friend _USERSEC_PXSITE As UserSecurityManager.USERSEC_PXSITE


#End Region

#Region "Global Comment Colors"
    Friend NotesBackColor As Drawing.Color
    Friend NotesFontColor As Drawing.Color
    Friend AttachBackColor As Drawing.Color
    Friend AttachFontColor As Drawing.Color
    Friend NandABackColor As Drawing.Color
    Friend NandAFontColor As Drawing.Color

#End Region

#Region "User Settings"
    Friend ViewQueueGrid As String
    Friend DefaultStartUpScreen As String
    ''' <summary>
    ''' Upper bound on __mruAccounts; each add trims the list back to this count from the end. If it
    ''' is zero, the newly inserted account is removed again immediately.
    ''' </summary>
    Friend NumberOfAccts As Integer
    ''' <summary>
    ''' Upper bound on __mruPseudo, applied the same way as NumberOfAccts.
    ''' </summary>
    Friend NumberOfCodes As Integer
    Friend LoadPseudoAtTop As Boolean
    ''' <summary>
    ''' Decides whether favorites come before or after the recent entries in the merged arrays built
    ''' by ArraysForAccounts and ArraysForPseudo; both of those functions read this flag.
    ''' </summary>
    Friend LoadAccountAtTop As Boolean
    Friend UseQSSPDFReader As Boolean
    Friend QueueSEColumn As Boolean
    Friend QueueReqColumn As Boolean
    Friend QueueVenColumn As Boolean
    Friend QueueDescColumn As Boolean
    Friend QueueAmtColumn As Boolean
    Friend QueueDateAddColumn As Boolean
    Friend QueueDelByColumn As Boolean
    Friend QueueSubtByColumn As Boolean
    Friend QueueSiteColumn As Boolean
    Friend QueueCommColumn As Boolean
    Friend QueuePOColumn As Boolean
    Friend QueueAppNoteColumn As Boolean
    Friend QueueRQNoteColumn As Boolean
    Friend QueueATColumn As Boolean
    Friend QueueNameColumn As Boolean
    Friend QueueSpecNotesColumn As Boolean
    Friend QueueDateQueuedColumn As Boolean
    Friend QueuePOTypeColumn As Boolean
    Friend POQuickPeakSettings As String
#End Region

    Friend _POSearchResults() As TELTANORSystem.GUI.Libraries.POReqLookup.Structures.SearchLayout
    Friend _ReqSearchResults() As TELTANORSystem.GUI.Libraries.POReqLookup.Structures.SearchLayout
    Friend _booCommentUpdated As Boolean

    Friend strGridOutput As String = ""
    ''' <summary>
    ''' Starts as Nothing. ChangeCurrentDistrict replaces it only when a record with a non-empty
    ''' number comes back. SetUpAccountLookup and GetDefaultDate read its members directly, so they
    ''' need it loaded first.
    ''' </summary>
    Friend CurrentDistRecord As TELTANORSystem.Databases.GLDSYS.DISTRICT = Nothing
    ''' <summary>
    ''' Set to True by ChangeCurrentDistrict on success. Nothing in this module sets it back to
    ''' False, so after one success it stays True even if a later lookup fails.
    ''' </summary>
    Friend _booDistrictFound As Boolean = False
    Friend booUpdateOnReturn As Boolean = False
    Friend booPONeedsReread As Boolean = False

#Region "Global Routing Flags"
    Friend booRoutingEnabled As Boolean = False
    Friend booRoutingSuperuser As Boolean = False
#End Region

    Friend strSuperuserQueue As String = ""
    Friend booQueueLegend As Boolean = True
    Friend booChangeLogDisplay As String = "Y"
    Friend booItemWasCommitted As Boolean = False
    Friend booRequisitionDeleted As Boolean = False
    Friend booNeedToRefreshQueue As Boolean = False


#Region "Search for PO Results Variables"
    ''' <summary>
    ''' Row layout for search results; every value is kept as display text, and only the two
    ''' presence flags are Booleans.
    ''' </summary>
    Friend Structure LWResults
        Dim ReqNumber As String
        Dim VendorName As String
        Dim TotalReqAmount As String
        Dim WaitDate As String
        Dim WaitQueue As String
        Dim QueueOwner As String
        Dim SiteCode As String
        Dim POType As String
        Dim District As String
        Dim FY As String
        Dim PONumber As String
        'Flags
        Dim RQNotesPresent As Boolean
        Dim AttachmentPresent As Boolean
    End Structure

    Friend _LWSearchResults() As LWResults = Nothing

    ''' <summary>
    ''' Row layout for queue entries. Amounts and dates are held as text, while the referral, note,
    ''' attachment and account-approval indicators are Booleans.
    ''' </summary>
    Friend Structure QueueLayout
        Dim ReqNumber As String
        Dim ReqDescription As String
        Dim DateAdded As String
        Dim Series As String
        Dim QueueKey As String
        Dim QueueSeqNo As String
        Dim RoutingSeqSuf As String
        Dim ReferredFlag As String
        Dim VendorName As String
        Dim Amount As String
        Dim SubmittedUser As String
        Dim SubmittedGroup As String
        Dim NotesPresent As String
        Dim POAssignFlag As String
        Dim DeliveryDate As String
        Dim SiteCode As String
        Dim Commodity As String
        Dim ReferedBackMode As Boolean
        Dim HasRQNote As Boolean
        Dim AttachmentPresent As Boolean
        Dim ReqWithoutAccts As Boolean
        Dim CanApproveWOAccts As Boolean
        Dim RQARDate As String
        Dim POType As String
        Dim RFU As String
    End Structure
    Friend _QueueResults() As QueueLayout = Nothing

    Friend Structure QueueLegend
        Dim SequenceNumber As String
        Dim Name As String
        Dim Owner As String
        Dim AbsentFlag As String
        Dim DateAbsentsEnds As String
        Dim RFU As String
    End Structure
    Friend _QueueLegend() As QueueLegend = Nothing
    Friend _ResultsFound As Boolean = False
#End Region

    Friend Structure AccountClassInfo
        Dim POAcctLine As String
        Dim AcctNumber As String
        Dim Amount As String
        Dim Status As String
        Dim OverrideFlag As String
    End Structure

    ''' <summary>
    ''' Shown after "Profile:" in StatusStripDisplayLine; an empty value leaves that label followed
    ''' by nothing.
    ''' </summary>
    Friend _SelectedProfile As String = ""
    Friend _SetPONumber As String = ""
    Friend _booPONumEntered As Boolean = False
    Friend _booNoteAdded As Boolean = False

    Friend _POQuickViewInfo As New POQuickViewSettings

#Region "Routing Letter Inputs"
    Friend _PassPONumber As String = ""
    Friend _AutoNumberPO As Boolean = False
#End Region

#Region "POApproval - YesNoAll Combos"
    Friend _booCancelled As Boolean = False
#End Region

    ''' <summary>
    ''' The explicit 0 and 1 values fix how the members map to stored integers.
    ''' </summary>
    Friend Enum ColorMode
        WindowsColors = 0
        BasicColors = 1
    End Enum

#Region "Force PO Copy Edit"
    Friend _HoldCONumber As String = ""
    Friend booCopyEditFirst As Boolean = False
    Friend HoldCopyReq As Requisition = Nothing
#End Region

    Friend _GenericPassString As String = ""

#Region "Bulk Approval"
    ''' <summary>
    ''' Array of POApprovalData (declared further down); it stays Nothing until something fills it.
    ''' </summary>
    Friend _ApprovedPOs() As POApprovalData = Nothing
#End Region
    Friend _booRereadQueue As Boolean
    Friend _SiteRecords As New GlobalServerCalls.LocationData

    Friend Structure POApprovalData
        Dim ReqNum As String
        Dim PONum As String
        Dim AppDate As Date
    End Structure

#Region "Custom Delimited"
    ''' <summary>
    ''' Most-recently-used lists. Index 0 is the newest entry, an entry appears at most once, and
    ''' the Add routines below cap the length. Entries are never added here while they are in the
    ''' matching favorites list.
    ''' </summary>
    Friend __mruAccounts As New List(Of String)
    Friend __mruPseudo As New List(Of String)

    ''' <summary>
    ''' Favorites. The Add routines only read these lists, to keep favorites out of the MRU lists.
    ''' ArraysForAccounts and ArraysForPseudo merge them with the MRU lists.
    ''' </summary>
    Friend __FavoriteAccounts As New List(Of String)
    Friend __FavoritePseudo As New List(Of String)
#End Region

#Region "Purchasing Setup"


    Friend Structure POQuickViewData
        Dim Type As String
        Dim SubType As String
        Dim SpecialSubType As String
        Dim LineNumber As String
        Dim Text As String
    End Structure

    ''' <summary>
    ''' fy_no is an Integer, but the fiscal-year routines compare it with String year arguments;
    ''' Option Strict Off converts between the two.
    ''' </summary>
    Friend Structure AppDatesType
        Dim fy_no As Integer
        Dim App_date As Date
        Dim fy_date_beg As Date
        Dim fy_date_end As Date
    End Structure

    Friend _POTypeDictionary As New Dictionary(Of String, TELTANORSystem.TELTANORNetBase.IMasterfileRetriever)
    Friend _BuyerCodeDictionary As New Dictionary(Of String, TELTANORSystem.TELTANORNetBase.IMasterfileRetriever)

#End Region

    Friend _FieldMasterDictionary As New Dictionary(Of String, TELTANORSystem.TELTANORNetBase.IMasterfileRetriever)

#Region "Master Files"
    Friend DIYRPOXDSecurity As New GlobalServerCalls.DIYRPOXDSettings
    ''' <summary>
    ''' Field initializers run in declaration order, so the dataset already exists when the
    ''' following lines add their tables. Each DataTable field then refers to a table owned by this
    ''' dataset.
    ''' </summary>
    Friend _dsMasterFiles As New DataSet("MasterFiles")
    Friend _dtM_PO_Type As DataTable = _dsMasterFiles.Tables.Add("M_PO_Type")
    Friend _dtM_Buyer_Master As DataTable = _dsMasterFiles.Tables.Add("M_Buyer_Master")
    Friend _dtLocation As DataTable = _dsMasterFiles.Tables.Add("Location")
    Friend _dtM_Field_Master As DataTable = _dsMasterFiles.Tables.Add("M_Field_Master")
    Friend _dtMessages As DataTable = _dsMasterFiles.Tables.Add("Messages")
    Friend booM_PO_Type As Boolean = False
    Friend booM_Buyer_Master As Boolean = False
    Friend booM_Field_Master As Boolean = False
#End Region

    ''' <summary>
    ''' Builds the status-strip text in two steps. If reading the security buffer throws, the
    ''' profile part built in the first step is still returned without the GUIPURCH part.
    ''' </summary>
    Friend Function StatusStripDisplayLine() As String
        Dim strDisplayLine As String
        strDisplayLine = ""
        Try
            strDisplayLine = "Profile: " & _SelectedProfile
            strDisplayLine = strDisplayLine & " GUIPURCH: " & Trim(_USERSEC_GUIPURCH.Buffer)
        Catch ex As Exception

        End Try
        Return strDisplayLine
    End Function

    ''' <summary>
    ''' Selects the first list item whose tag text equals the given tag's text. It returns without
    ''' change when the combo is Nothing, is empty, or no tag is given. When nothing matches, index
    ''' 0 is selected, so the combo always ends on some item.
    ''' </summary>
    Friend Sub SelectByListItemTag(ByVal theCombo As TELTANORSystem.GUI.Controls.TELTANORComboBox, ByVal theListItemTag As Object)
        If theCombo Is Nothing Then
            Return
        End If
        If theCombo.ListCount = 0 Then
            Return
        End If
        If theListItemTag Is Nothing Then
            Return
        End If
        Dim indexToSelect As Integer = 0
        For index As Integer = 0 To theCombo.ListCount - 1
            ' Tags are compared through ToString, so a numeric tag 5 matches a string tag "5".
            If theCombo.ListItemTag(index).ToString = theListItemTag.ToString Then
                indexToSelect = index
                Exit For
            End If
        Next
        Try
            ' Any error while setting the index is swallowed, leaving the previous selection in
            ' place.
            theCombo.SelectedIndex = indexToSelect
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The first character picks the century. For "49", Val("4") is 4, which is below 5, so the
    ''' result is "2049". For "87", Val("8") is 8, so the result is "1987". The input is only
    ''' prefixed, never padded, so it must already be two characters.
    ''' </summary>
    Friend Function GetFourDigitYear(ByVal Year As String) As String
        ' This function converts 2 digit year to 4 digit year

        If Val(Mid(Year, 1, 1)) < 5 Then
            GetFourDigitYear = "20" & Year
        Else
            GetFourDigitYear = "19" & Year
        End If
    End Function

    ''' <summary>
    ''' Normalizes a district and a year to two-digit, zero-padded strings through the ByRef
    ''' outputs, and returns True only when both fit. Both outputs are cleared first, so callers see
    ''' empty strings on any failure. An exception falls through to the function's default return,
    ''' which is False.
    ''' </summary>
    Friend Function GetDiYr2digits(ByVal diIN As String, ByVal yrIN As String, ByRef diOUT As String, ByRef yrOUT As String) As Boolean
        'require district and year to already be safe strings.
        'false if could not get desired result.

        Try
            diOUT = ""
            yrOUT = ""
            Dim intDi As Integer
            ' Non-numeric text fails here. For example, diIN "5" parses to 5 and later becomes
            ' "05".
            If Not Integer.TryParse(diIN, intDi) Then
                Return False
            End If
            Dim intYr As Integer
            If Not Integer.TryParse(yrIN, intYr) Then
                Return False
            End If

            ' A district must lie between 0 and 99 inclusive; three-digit districts are rejected
            ' rather than cut down.
            If intDi < 0 OrElse intDi > 99 Then
                Return False
            End If

            ' A four-digit year is reduced to its last two digits. For 2024, Mid("2024", 3, 2) is
            ' "24". Values from 100 to 999, and values of 10000 or more, return False.
            If intYr < 0 OrElse intYr > 99 Then
                'is it 4 digits?

                If intYr >= 1000 AndAlso intYr < 10000 Then
                    Integer.TryParse(Mid(CStr(intYr), 3, 2), intYr)
                Else
                    Return False
                End If

            End If


            ' Both values are left-padded with '0' to width 2, so district 7 with year 3 gives
            ' "07" and "03".
            diOUT = TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(intDi, 2, "0"c, False)
            yrOUT = TELTANORSystem.TELTANORNetBase.CoreRoutines.GetFixedLengthString(intYr, 2, "0"c, False)

            Return True

        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' IIf returns Object; the implicit conversion to String is allowed because Option Strict is
    ''' Off.
    ''' </summary>
    Friend Function BooleanToHPYesNo(ByVal theBoolean As Boolean) As String
        Return IIf(theBoolean, "Y", "N")
    End Function
    ''' <summary>
    ''' Finds pickers anywhere on the form, but only exact TELTANORDateTimePicker2 instances.
    ''' Derived types are skipped.
    ''' </summary>
    Friend Sub ChangeDatePickerStyle(ByVal theForm As Form, ByVal theStyle As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle)
        ' Gets a fresh, flattened list of all controls on the form, nested ones included, from
        ' getAllControlsOnForm.
        Dim controlList As ArrayList = getAllControlsOnForm(theForm)
        If controlList Is Nothing Then
            Return
        End If
        For Each aControl As Control In controlList
            ' The exact-type test means a class derived from TELTANORDateTimePicker2 keeps its
            ' style.
            If aControl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2) Then
                CType(aControl, TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2).Style = theStyle
            End If
        Next
    End Sub

    ''' <summary>
    ''' Thin wrapper that passes the form on to ClearDatesOnForm.
    ''' </summary>
    Friend Sub ClearDates(ByVal theForm As Form)
        ClearDatesOnForm(theForm)
    End Sub

    ''' <summary>
    ''' Blanks every exact TELTANORDateTimePicker2 anywhere on the form, including pickers nested
    ''' inside containers.
    ''' </summary>
    Public Sub ClearDatesOnForm(ByRef theForm As Form)
        'get all date pickers.
        Dim al As ArrayList = getAllControlsOnForm(theForm)
        For Each ctl As Control In al
            If ctl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2) Then
                Dim aDatePicker As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2 = ctl

                ' A picker holding today's date is first moved to tomorrow, so it never holds
                ' today's date at the moment ClearDate runs.
                If aDatePicker.Value = Date.Today Then 'if its todays date, add a day
                    'add one day
                    Dim dateToSet As Date = DateAdd(DateInterval.Day, 1, Date.Today)
                    aDatePicker.Value = dateToSet
                End If
                aDatePicker.ClearDate()
                aDatePicker = Nothing


            End If
        Next

    End Sub

    ''' <summary>
    ''' Puts a stored date into a picker. Any of the zero-date markers recognised by isZeroDate
    ''' produce a blank picker; any other date is shown as is.
    ''' </summary>
    Public Sub SetDateControl(ByRef theControl As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2, ByRef theDate As Date)
        'used to set dates onto the control

        If isZeroDate(theDate) Then
            ' A real value is set before ClearDate so that the picker has a valid date underneath
            ' its blank display.
            theControl.Value = Date.Now 'set it to something random
            theControl.ClearDate()
            Return
        End If

        ' For today's date the picker is moved to tomorrow first and then back to today, so the
        ' final assignment is a change of value rather than a repeat of the same one.
        If theDate = Date.Today Then
            Dim dateToSet As Date = DateAdd(DateInterval.Day, 1, theDate)
            theControl.Value = dateToSet
        End If
        theControl.Value = theDate


    End Sub

    ''' <summary>
    ''' Builds an audit stamp of the form ID-MM/dd/yyyy-hh:mm:ss. Any conversion error leaves the
    ''' empty string that was set first.
    ''' </summary>
    Friend Function CreateAuditInfo(ByVal strID As String, ByVal strDate As Date, ByVal strTime As Integer) As String

        CreateAuditInfo = ""
        Try
            ' The time is padded to eight digits and its first six are split into pairs. For
            ' example, 14302512 becomes "14:30:25", while 93015 becomes "00093015" and therefore
            ' "00:09:30".
            CreateAuditInfo = strID.Trim() & "-" & getMMDDYYYYDateFromDate(strDate) & "-" & GetTimeFormatted(CStr(strTime).PadLeft(8, "0"c))
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Inserts dashes after the third and fifth characters: "123456789" becomes "123-45-6789".
    ''' Shorter input gives shorter pieces, so "1234" becomes "123-4-". Extra characters beyond the
    ''' ninth are dropped.
    ''' </summary>
    Friend Function FormatSSN(ByVal ssn As String) As String
        If ssn Is Nothing Then
            Return Nothing
        End If
        Dim sb As New System.Text.StringBuilder
        sb.Append(Mid(ssn, 1, 3))
        sb.Append("-")
        sb.Append(Mid(ssn, 4, 2))
        sb.Append("-")
        sb.Append(Mid(ssn, 6, 4))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Only FEMALE and MALE map to letters; any other value returns Nothing. GenderInfoToHPSex
    ''' differs by returning a single space instead.
    ''' </summary>
    Friend Function GenderInfoToString(ByVal GI As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO) As String
        Select Case GI
            Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO.FEMALE
                Return "F"
            Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO.MALE
                Return "M"
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Same mapping as GenderInfoToString, but any other value becomes a single space, so the
    ''' result always has length 1.
    ''' </summary>
    Public Function GenderInfoToHPSex(ByVal GI As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO) As String
        'used in the database layer.
        Select Case GI
            Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO.FEMALE
                Return "F"
            Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO.MALE
                Return "M"
            Case Else
                Return Space(1)
        End Select
    End Function

    ''' <summary>
    ''' Collects, depth-first, every control under the container, containers included. Each
    ''' container is added before its children.
    ''' </summary>
    Public Function getAllControlsOnContainer(ByVal container As Control, ByVal reset As Boolean) As ArrayList
        ' The Static list lives across calls. The recursive calls pass reset False, so they append
        ' to that same list, and only the outer call (reset True) starts a new one. A list
        ' returned earlier is not emptied by a later reset, because reset assigns a new object.
        Static list As ArrayList = New ArrayList()
        If reset Then
            list = New ArrayList()
        End If
        For Each aControl As Control In container.Controls
            ' Both branches add the control itself; only a control with children is then descended
            ' into.
            If aControl.Controls.Count = 0 Then
                list.Add(aControl)
            Else
                list.Add(aControl)
                getAllControlsOnContainer(aControl, False)
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' Always resets, so the result holds only this form's controls and nothing from an earlier
    ''' call.
    ''' </summary>
    Public Function getAllControlsOnForm(ByVal theForm As Form) As ArrayList
        Return getAllControlsOnContainer(theForm, True)
    End Function

    ''' <summary>
    ''' Looks only at controls whose exact type is MenuStrip, and gathers the menu entries under
    ''' each one's top-level items.
    ''' </summary>
    Public Function getAllMenuItemsOnForm(ByVal theForm As Form) As ArrayList
        Dim controlList As ArrayList = getAllControlsOnForm(theForm)

        Dim itemList As New ArrayList
        For Each aControl As Control In controlList
            If aControl.GetType Is GetType(MenuStrip) Then
                itemList.AddRange(GetAllMenuItemsOnMenuStrip(aControl, True))
            End If
        Next
        'Return the item list.
        Return itemList

    End Function

    ''' <summary>
    ''' For each top-level item, gathers its descendants into this list. The top-level items
    ''' themselves are not added.
    ''' </summary>
    Public Function GetAllMenuItemsOnMenuStrip(ByVal theMenuStrip As MenuStrip, ByVal reset As Boolean) As ArrayList
        Static itemList As ArrayList = New ArrayList()
        If reset Then
            itemList = New ArrayList()
        End If
        For Each item As ToolStripItem In theMenuStrip.Items
            ' Each top-level item is walked with reset True, so it returns its own fresh list,
            ' which is copied into itemList.
            itemList.AddRange(GetAllMenuItemsOnToolStripItem(item, True))
        Next
        Return itemList

    End Function


    ''' <summary>
    ''' Collects every ToolStripMenuItem below the given item, depth-first, with each parent placed
    ''' before its children. The given item itself is not included. As in getAllControlsOnContainer,
    ''' the nested calls pass False and append to the shared Static list.
    ''' </summary>
    Public Function GetAllMenuItemsOnToolStripItem(ByVal theToolStripItem As ToolStripItem, ByVal reset As Boolean) As ArrayList
        Static itemList As ArrayList = New ArrayList()
        If reset Then
            itemList = New ArrayList()
        End If

        ' Relies on Option Strict Off to treat the incoming ToolStripItem as a ToolStripMenuItem.
        Dim mnuItem As ToolStripMenuItem = theToolStripItem

        ' Separators and other non-menu entries fail the TryCast below and are skipped.
        For Each subItem As ToolStripItem In mnuItem.DropDownItems
            Dim item As ToolStripMenuItem = TryCast(subItem, ToolStripMenuItem)
            If item IsNot Nothing Then
                If item.DropDownItems.Count = 0 Then
                    itemList.Add(item)
                Else
                    itemList.Add(item)
                    GetAllMenuItemsOnToolStripItem(item, False)
                End If
            End If

        Next

        Return itemList
    End Function

    ''' <summary>
    ''' Nothing, empty, or fewer than eight characters returns TELTANORDateTimePicker2.ZERO_DATE.
    ''' Longer input is cut to its first eight characters and read as yyyyMMdd.
    ''' </summary>
    Friend Function getDateFromCCYYMMDDString(ByVal theString As String) As Date
        If theString Is Nothing Then
            Return TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
        End If
        If String.IsNullOrEmpty(theString) Then
            Return TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
        End If
        If theString.Length < 8 Then
            Return TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
        End If
        ' Characters after the eighth, such as a time suffix, are ignored.
        theString = theString.Substring(0, 8)
        Dim returnDate As Date
        Try
            ' If the parts are not numbers, or form an impossible date, the exception is swallowed
            ' and the default Date value is returned instead of ZERO_DATE. isZeroDate treats both
            ' as zero dates.
            returnDate = New Date(CInt(theString.Substring(0, 4)), CInt(theString.Substring(4, 2)), CInt(theString.Substring(6, 2)))
        Catch ex As Exception

        End Try
        Return returnDate

    End Function

    ''' <summary>
    ''' Rearranges the first eight characters from yyyyMMdd order to MM/dd/yyyy order. Nothing,
    ''' empty, all-blank, or short input returns "".
    ''' </summary>
    Friend Function getFormattedDateFromCCYYMMDDString(ByVal theString As String) As String
        If theString Is Nothing Then
            Return ""
        End If
        If String.IsNullOrEmpty(theString) Then
            Return ""
        End If
        If theString.Trim = "" Then
            Return ""
        End If
        If theString.Length < 8 Then
            Return ""
        End If
        theString = theString.Substring(0, 8)
        Dim returnString As String = ""
        ' No digit check is made: "ABCDEFGH" becomes "EF/GH/ABCD".
        Try
            'mm/dd/yyyy
            returnString = theString.Substring(4, 2) & "/" & theString.Substring(6, 2) & "/" & theString.Substring(0, 4)
        Catch ex As Exception

        End Try
        Return returnString
    End Function

    ''' <summary>
    ''' Any date at or before ZERO_DATE, including Date.MinValue, is written as eight zeros.
    ''' Otherwise the result is a yyyyMMdd string.
    ''' </summary>
    Friend Function getCCYYMMDDStringFromDate(ByVal theDate As Date) As String
        If theDate <= TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE Then
            Return New String("0"c, 8)
        End If
        Return theDate.ToString("yyyyMMdd")
    End Function

    ''' <summary>
    ''' Formats text as a fixed-width number. With decimals it uses money style; without decimals it
    ''' uses a zero-padded integer. Returns Nothing for a negative decimal count, a non-positive
    ''' width, more decimals than the width allows, or any formatting error. Text that does not
    ''' parse is treated as 0.
    ''' </summary>
    Friend Function GetFormattedNumericValue(ByVal theValue As String, ByVal noOfDecimals As Integer, ByVal maxLength As Integer) As String
        If noOfDecimals < 0 Then
            Return Nothing
        End If
        If maxLength <= 0 Then
            Return Nothing
        End If
        If noOfDecimals > maxLength Then
            Return Nothing
        End If
        Try
            Dim numValue As Double
            Dim intValue As Integer
            Dim formatString As String
            Dim returnString As String
            numValue = 0
            intValue = 0
            formatString = vbNullString
            returnString = vbNullString
            ' For example, ("12.5", 2, 5) gives "12.50". With ("1234.5", 2, 6) the text is
            ' "1234.50", which has seven characters, so the truncation below keeps "234.50".
            If noOfDecimals > 0 Then
                'for MONEY
                Double.TryParse(theValue, numValue)
                formatString = "0." & New String("0"c, noOfDecimals)
                returnString = Format(numValue, formatString)
            Else
                'for LONG
                Integer.TryParse(theValue, intValue)
                ' The format holds maxLength zeros, so ("42", 0, 5) gives "00042". Text that fails
                ' Integer parsing, including values too large for Integer, becomes "00000".
                formatString = New String("0"c, maxLength)
                returnString = Format(intValue, formatString)

            End If
            ' Overlong results keep their rightmost maxLength characters, so leading digits are
            ' dropped. ("123456", 0, 5) returns "23456".
            If returnString.Length > maxLength Then
                Dim firstChar As Integer = returnString.Length - maxLength
                returnString = returnString.Substring(firstChar)

            End If

            Return returnString
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Delegates to CoreRoutines.getFullYear and turns any exception into Nothing.
    ''' </summary>
    Friend Function getFullYear(ByVal value As String) As String
        Try
            Return Global.TELTANORSystem.TELTANORNetBase.CoreRoutines.getFullYear(value)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns a blank string if theDate is 12/31/1899
    ''' </summary>
    ''' <param name="theDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function getMMDDYYYYDateFromDate(ByVal theDate As Date) As String

        ' Only an exact match with that date gives ten spaces. Ten characters is the same width as
        ' an MM/dd/yyyy result, so fixed-width layouts stay aligned.
        If theDate.CompareTo(CDate("12/31/1899")) = 0 Then
            Return Space(10)
        End If
        Return theDate.ToString("MM/dd/yyyy")

    End Function

    ''' <summary>
    ''' Returns the names of the STATES enumeration, ordered by their underlying values.
    ''' </summary>
    Public Function GetStateCodes() As String()
        Dim names() As String = [Enum].GetNames(GetType(TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.STATES))
        Return names
    End Function

    ''' <summary>
    ''' Takes the first six characters of the string as pairs: "143025" gives "14:30:25". Characters
    ''' beyond the sixth are ignored, and a shorter string gives shorter pieces.
    ''' </summary>
    Friend Function GetTimeFormatted(ByVal strTime As String) As String

        ' Returns a formatted time as hh:mm:ss

        GetTimeFormatted = ""
        Try
            GetTimeFormatted = Mid(strTime, 1, 2) & ":" & Mid(strTime, 3, 2) & ":" & Mid(strTime, 5, 2)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Matches M, MALE, F or FEMALE in any letter case. Anything else, including Nothing or padded
    ''' text such as "M ", gives UNKNOWN.
    ''' </summary>
    Public Function HPSexToGenderInfo(ByVal HPSex As String) As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO
        Dim theReturnValue As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO.UNKNOWN
        If HPSex Is Nothing Then
            Return theReturnValue
        End If
        Dim theString As String = UCase(HPSex)
        If (theString = "M") Or (theString = "MALE") Then
            theReturnValue = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO.MALE
        ElseIf (theString = "F") Or (theString = "FEMALE") Then
            theReturnValue = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO.FEMALE
        End If
        Return theReturnValue
    End Function

    ''' <summary>
    ''' Given a time value returns it in user defined format
    ''' can accept the following codes to define format:
    ''' hh = two digit hour (00-23)
    ''' mm = two digit minute (00-59)
    ''' ss = two digit seconds (00-59)   Default
    ''' ms = two digit hundredth's of seconds
    ''' </summary>
    ''' <param name="iTime"></param>
    ''' <param name="sFormat"></param>
    ''' <returns>Defined time format</returns>
    ''' <remarks></remarks>
    Public Function HPTimetoStrMulti(ByVal iTime As Integer, Optional ByVal sFormat As String = "HH:mm:ss") As String

        ' The integer is read as HHMMSSss after left-padding to eight digits. With format
        ' "hh:mm:ss:ms", 14302512 gives "14:30:25:12". Codes may repeat or come in any order,
        ' because each one is looked up separately.
        Dim sTime As String
        Dim sb As New System.Text.StringBuilder()
        Try
            ' A format with no colon returns an empty string, which is different from the
            ' "12:00:00" fallback used for the other failures.
            If Not sFormat.Contains(":") Then
                Return ""
            End If
            ' Lower-casing makes the default "HH:mm:ss" match the lower-case codes checked below.
            Dim times() As String = sFormat.ToLower.Split(":"c)
            Dim validTimeCodes() As String = {"hh", "mm", "ss", "ms"}
            Dim isGoodHpTime As Boolean = True
            Dim timeElements As New SortedList(Of String, String)

            Dim properSess As String = iTime.ToString
            properSess = properSess.PadLeft(8, "0"c)
            'make sure that the passed time fromat has all proper values in it.
            For Each s As String In times
                ' One unknown code, such as "xx" in "hh:xx", makes the whole format invalid.
                If Array.IndexOf(validTimeCodes, s) < 0 Then
                    isGoodHpTime = False
                End If
            Next

            If isGoodHpTime = False Then
                Return "12:00:00"
            End If
            'Is it an all zero time value?
            If properSess = "00000000" Then
                ' Zero time is shown as "12:00:00" rather than "00:00:00".
                Return "12:00:00"
            End If

            ' Fixed positions: characters 1-2 hour, 3-4 minute, 5-6 second, 7-8 hundredths. An
            ' integer with more than eight digits is not padded, so these positions shift.
            timeElements.Add("hh", Mid(properSess, 1, 2))
            timeElements.Add("mm", Mid(properSess, 3, 2))
            timeElements.Add("ss", Mid(properSess, 5, 2))
            timeElements.Add("ms", Mid(properSess, 7, 2))
            ' Each requested code is followed by a colon, and the trailing colon is trimmed
            ' afterwards.
            For Each t As String In times
                sb.Append(timeElements.Item(t))
                sb.Append(":"c)
            Next
            sTime = sb.ToString.TrimEnd(":"c)

        Catch ex As Exception
            ' Any unexpected error, such as a Nothing format string, also yields "12:00:00".
            sTime = "12:00:00"
        End Try

        Return sTime
    End Function

    ''' <summary>
    ''' Accepts Y, YES, T or TRUE in any letter case. No trimming is done, so "Y " and Nothing both
    ''' give False.
    ''' </summary>
    Public Function HPYesNoToBoolean(ByVal YesNo As String) As Boolean
        If YesNo Is Nothing Then
            Return False
        End If
        Dim theString As String = UCase(YesNo)
        If (theString = "Y") Or (theString = "YES") Or (theString = "T") Or (theString = "TRUE") Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A date counts as zero when it equals any of three markers: that fixed date, Date.MinValue,
    ''' or TELTANORDateTimePicker2.ZERO_DATE.
    ''' </summary>
    Public Function isZeroDate(ByVal myDate As Date) As Boolean
        'Used in the database layer.
        'Checks for a null (00000000) date.

        Dim bln1 As Boolean = False

        ' Comparisons are exact, so the same day with a non-midnight time is not a zero date.
        If myDate = #12/31/1899# Or myDate = Date.MinValue Or myDate = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE Then
            bln1 = True
        Else
            bln1 = False
        End If

        Return bln1

    End Function


    ''' <summary>
    ''' Text that is not a recognisable date counts as zero, including Nothing and "". Parsed dates
    ''' go through the Date overload.
    ''' </summary>
    Public Function isZeroDate(ByVal myString As String) As Boolean
        Dim dDate1 As Date
        Try
            If IsDate(myString) Then
                dDate1 = CDate(myString)
            Else
                Return True
            End If
        Catch ex As Exception
            Return True
        End Try

        Return isZeroDate(dDate1)

    End Function

    ''' <summary>
    ''' Replaces the combo's contents with a blank entry followed by every state name, and selects
    ''' the blank entry. Each name is used as both the display text and the tag.
    ''' </summary>
    Public Sub LoadStatesInCombo(ByVal theCombo As TELTANORSystem.GUI.Controls.TELTANORComboBox)
        Dim names() As String = GetStateCodes()
        With theCombo
            .Clear()
            ' The blank first entry is index 0, which SelectItemByTag falls back to for an empty
            ' tag.
            .AddItem("", CType("", Object))
            For Each name As String In names
                .AddItem(name, name)
            Next
            .SelectedIndex = 0
        End With

    End Sub

    ''' <summary>
    ''' Converts to a number and back, which drops leading zeros: "007" becomes "7" and "0" stays
    ''' "0". Non-numeric or out-of-range text returns Nothing.
    ''' </summary>
    Friend Function ProcessSiteNumber(ByVal value As String) As String

        ' Accepts a 1 to 3 character string.

        Try
            ProcessSiteNumber = Format(CInt(value), "#0")
        Catch ex As Exception
            ProcessSiteNumber = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Nothing, non-numeric text, and values outside the Integer range all return 0, so callers
    ''' cannot tell those apart from a real "0".
    ''' </summary>
    Public Function SafeString2Integer(ByVal str As String) As Integer
        If str Is Nothing Then
            Return 0
        End If
        Dim i As Integer = 0
        If Not Integer.TryParse(str, i) Then
            i = 0
        End If
        Return i
    End Function

    ''' <summary>
    ''' Selects the list item whose tag equals theTag exactly, with case and padding counting.
    ''' Nothing or blank tags select index 0. Unlike SelectByListItemTag, a missing match leaves the
    ''' current selection unchanged.
    ''' </summary>
    Friend Sub SelectItemByTag(ByRef theCombo As TELTANORSystem.GUI.Controls.TELTANORComboBox, ByVal theTag As String)
        ' Nothing and all-blank tags are handled alike. The Return sits inside the Try, so it is
        ' reached only if setting index 0 succeeds.
        If theTag Is Nothing Then
            Try
                theCombo.SelectedIndex = 0
                Return
            Catch ex As Exception

            End Try
        ElseIf Trim(theTag).Length = 0 Then
            Try
                theCombo.SelectedIndex = 0
                Return
            Catch ex As Exception

            End Try
        End If
        'iterate throught the combo box's list items and set selected index to the proper item.
        Dim tag As String = Nothing
        Dim index As Integer = 0
        Try
            ' index counts items in enumeration order, so it matches the position that
            ' SelectedIndex expects.
            For Each item As TELTANORSystem.GUI.Controls.SharedClasses.TELTANORListItem In theCombo.Items
                Try
                    tag = item.ListItemTag
                Catch ex As Exception

                End Try
                Try
                    ' The first match wins, so duplicate tags always select the earlier item.
                    If tag = theTag Then
                        theCombo.SelectedIndex = index
                        Exit For
                    End If
                Catch ex As Exception

                End Try
                index = index + 1
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Forwards the message to the shared status-strip manager for this form.
    ''' </summary>
    Public Sub SetFormDisplayStatus(ByVal theForm As Form, ByVal theMessage As String)
        TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager.setStatusMessage(theForm, theMessage)
    End Sub

    ''' <summary>
    ''' Makes only the direct children of the group box read-only, and only the four exact control
    ''' types named. Nested containers, and subclasses of these types, are left as they are.
    ''' </summary>
    Friend Sub SetGroupToReadOnly(ByVal theGroupBox As GroupBox)
        For Each ctrl As Control In theGroupBox.Controls
            'Disable control
            If ctrl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORComboBox) Then
                CType(ctrl, TELTANORSystem.GUI.Controls.TELTANORComboBox).Editable = False
            ElseIf ctrl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2) Then
                CType(ctrl, TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2).Editable = False
            ElseIf ctrl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORTextBox) Then
                CType(ctrl, TELTANORSystem.GUI.Controls.TELTANORTextBox).Editable = False
            ElseIf ctrl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl) Then
                CType(ctrl, TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl).Editable = False

            End If

        Next ctrl

    End Sub

    ''' <summary>
    ''' The reverse of SetGroupToReadOnly, with the same limits: direct children and exact types
    ''' only.
    ''' </summary>
    Friend Sub SetGroupToEditable(ByVal theGroupBox As GroupBox)
        For Each ctrl As Control In theGroupBox.Controls
            'Enable control
            If ctrl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORComboBox) Then
                CType(ctrl, TELTANORSystem.GUI.Controls.TELTANORComboBox).Editable = True
            ElseIf ctrl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2) Then
                CType(ctrl, TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2).Editable = True
            ElseIf ctrl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORTextBox) Then
                CType(ctrl, TELTANORSystem.GUI.Controls.TELTANORTextBox).Editable = True
            ElseIf ctrl.GetType Is GetType(TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl) Then
                CType(ctrl, TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl).Editable = True

            End If

        Next ctrl

    End Sub

    ''' <summary>
    ''' Cuts each buffer into RecordLen-sized slots and collects every slot whose first character is
    ''' not a space, numbering the records across all buffers. Returns Nothing if no record is
    ''' found.
    ''' </summary>
    Public Function SplitRecords(ByVal RecordBuffers() As String, ByVal RecordLen As Integer) As String()
        ' This function breaks multi-record buffer returned from a range read and
        ' assigns each record to an element in a string array - molrec.

        Dim CtrRec As Integer
        Dim NtrRec As Integer
        Dim molrec() As String
        molrec = Nothing
        ' CtrRec is not reset here, so records from later buffers are appended after those from
        ' earlier buffers.
        For r As Integer = LBound(RecordBuffers) To UBound(RecordBuffers)
            NtrRec = 1
            ' The slot count is Length / RecordLen rounded by CInt. A 30-character buffer with
            ' RecordLen 10 gives three slots.
            For c As Integer = 0 To CInt(RecordBuffers(r).Length / RecordLen) - 1
                ' NtrRec only advances when a record is taken. Once a slot starts with a space,
                ' every remaining pass checks that same slot, so collection from this buffer ends
                ' at the first blank slot. For "AAAAAAAAAA" followed by "BBBBBBBBBB" and ten
                ' spaces, the result is two records.
                If RecordBuffers(r).Substring(NtrRec - 1, 1) <> Space(1) Then
                    CtrRec = CtrRec + 1
                    ' The array grows by one element per record while keeping earlier entries.
                    ReDim Preserve molrec(CtrRec - 1)
                    molrec(CtrRec - 1) = Mid(RecordBuffers(r), NtrRec, RecordLen)
                    NtrRec = NtrRec + RecordLen
                End If
            Next
        Next
        Return molrec
    End Function

    ''' <summary>
    ''' Splits text into chunks of theSize characters; only the last chunk may be shorter. Nothing
    ''' returns Nothing. A size of 0, or a size at least the text length, returns the whole text as
    ''' a single element.
    ''' </summary>
    Friend Function SplitStringIntoFixedSizeStringArray(ByVal theString As String, ByVal theSize As Integer) As String()
        If theString Is Nothing Then
            Return Nothing
        End If
        If theSize = 0 Then
            Return {theString}
        End If
        If theSize >= theString.Length Then
            Return {theString}
        End If
        'must be more than 1.
        Dim linesNeeded As Integer = Math.Ceiling(theString.Length / theSize)
        ' For example, "ABCDEFG" with size 3 needs Ceiling(7 / 3) = 3 chunks: "ABC", "DEF", "G".
        Dim lenOfString As Integer = theString.Length
        Dim arrayOfStrings As String() = Nothing
        ReDim arrayOfStrings(linesNeeded - 1)
        'work the array.
        Dim currPos As Integer = 0
        For index As Integer = 0 To linesNeeded - 1
            ' When fewer than theSize characters are left, the rest of the string is taken
            ' instead, which avoids an out-of-range Substring on the final chunk.
            If lenOfString - currPos >= theSize Then
                arrayOfStrings(index) = theString.Substring(currPos, theSize)
            Else
                arrayOfStrings(index) = theString.Substring(currPos)

            End If

            currPos = currPos + theSize
        Next index
        'return the array.
        Return arrayOfStrings


    End Function

    ''' <summary>
    ''' Only "W" (trimmed, any case) gives WRITE. Everything else, including Nothing, empty, "R" and
    ''' unknown text, gives READ.
    ''' </summary>
    Friend Function StringToDataFormMode(ByVal theString As String) As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
        If theString Is Nothing Then
            Return TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.READ
        End If
        If String.IsNullOrEmpty(theString) Then
            Return TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.READ
        End If
        If UCase(Trim(theString)) = "R" Then
            Return TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.READ
        End If
        If UCase(Trim(theString)) = "W" Then
            Return TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.WRITE
        End If
        Return TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.READ
    End Function

    ''' <summary>
    ''' A strict counterpart of HPSexToGenderInfo: only upper-case "M" or "F" match, with no
    ''' trimming or full words, so "m" gives UNKNOWN.
    ''' </summary>
    Friend Function StringToGenderInfo(ByVal GI As String) As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO
        If GI = "M" Then
            Return TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO.MALE
        ElseIf GI = "F" Then
            Return TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO.FEMALE
        Else
            Return TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.GENDERINFO.UNKNOWN
        End If

    End Function

    ''' <summary>
    ''' Wraps the three parts, unchanged, in a PHONENUMBER placed inside a new PHONEINFO; no other
    ''' PHONEINFO members are set.
    ''' </summary>
    Friend Function StringToPhoneInfo(ByVal pAreaCode As String, ByVal pNumber As String, ByVal pExtension As String) As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.PHONEINFO
        Return New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.PHONEINFO With {.Number = New TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.PHONENUMBER With {.AreaCode = pAreaCode, .Number = pNumber, .Extension = pExtension}}

    End Function

    ''' <summary>
    ''' Reverses FormatSSN by taking characters 1-3, 5-6 and 8-11 and skipping the dash positions:
    ''' "123-45-6789" becomes "123456789". The positions are fixed, so undashed input loses
    ''' characters 4 and 7.
    ''' </summary>
    Friend Function UnformatSSN(ByVal formattedValue As String) As String
        If formattedValue Is Nothing Then
            Return Nothing
        End If
        Dim sb As New System.Text.StringBuilder()
        Dim returnString As String = Nothing
        Try
            ' Mid does not throw on short input; it returns what is there, so "123-4" gives
            ' "1234".
            With sb
                .Append(Mid(formattedValue, 1, 3))
                .Append(Mid(formattedValue, 5, 2))
                .Append(Mid(formattedValue, 8, 4))
            End With
            returnString = sb.ToString
        Catch ex As Exception
            returnString = Nothing
        End Try
        Return returnString
    End Function

    ''' <summary>
    ''' Prepares an account control for lookup entry, using the layout of CurrentDistRecord, so that
    ''' record must be loaded first. Every field is filled with '?' placeholders, and Setup is
    ''' called last, after all field settings.
    ''' </summary>
    Friend Sub SetUpAccountLookup(ByVal theCombo As TELTANORSystem.GUI.Controls.TELTANORAccountClass, ByVal booTopCombo As Boolean)


        theCombo.AllowQuestionMark = True
        theCombo.AllowLookUp = False
        theCombo.AllowDropList = False

        theCombo.ClearAcctInfo()

        ' Only the top combo gets the district's account title, used both as its title and its
        ' label text.
        If booTopCombo Then
            theCombo.AcctTitle = CurrentDistRecord.AcctTitle
            theCombo.AssociateLabelText = CurrentDistRecord.AcctTitle

        End If
        ' Field lengths, delimiters and types are copied by index from the district record.
        theCombo.FldCount = CurrentDistRecord.AcNoFields

        For ctr As Integer = 0 To CurrentDistRecord.AcNoFields
            theCombo.FldLen(ctr) = CurrentDistRecord.AcFieldLen(ctr)
            theCombo.FldDelimiter(ctr) = CType(CurrentDistRecord.AcFieldDelim(ctr), Char)
            theCombo.FldDefaultFillChar(ctr) = "?"c
            ' A field typed "A" (any case) is alphanumeric; every other type code is treated as
            ' numeric.
            If UCase(CurrentDistRecord.AcFieldType(ctr)) = "A" Then
                theCombo.FldNumeric(ctr) = False
            Else
                theCombo.FldNumeric(ctr) = True
            End If
        Next ctr

        Dim strLoadedAcct As String = ""
        ' Builds a placeholder of AcctclassLen question marks; a length of 10 gives "??????????".
        strLoadedAcct = strLoadedAcct.PadRight(CurrentDistRecord.AcctclassLen, "?"c)
        theCombo.FldPresetAllFields = strLoadedAcct

        ' Setup runs after every field property is set.
        theCombo.Setup()


    End Sub

    ''' <summary>
    ''' Configures an account control for data entry from the given district record. Fields are
    ''' filled with spaces and each one is preset to "0". Any exception is swallowed, which can
    ''' leave the control partly configured. AddAccountToAccountClassCombo and
    ''' AddAccountToGridAccountList use it to normalise account text.
    ''' </summary>
    Friend Sub SetUpAccountDataEntry(ByRef actin As TELTANORSystem.GUI.Controls.TELTANORAccountClass, ByVal Districtin As TELTANORSystem.Databases.GLDSYS.DISTRICT)
        ' This generic subroutine assumes that the data in the district record will be
        ' the same as the data required to configure the account control. A control array
        ' containing the required attributes may be used in future iterations.
        ' This subroutine handles an acttin based control only.


        ' enclosed in "Try" to get by GDOC
        Try
            ' Clears previous field settings before the new district layout is applied.
            actin.ClearAcctInfo()

            actin.AllowQuestionMark = True
            actin.AllowLookUp = False
            actin.AllowDropList = False
            actin.FldCount = Districtin.AcNoFields

            ' Covers exactly AcNoFields fields, indices 0 to AcNoFields - 1.
            For ctr As Integer = 0 To Districtin.AcNoFields - 1
                actin.FldLen(ctr) = Districtin.AcFieldLen(ctr)
                actin.FldDelimiter(ctr) = CType(Districtin.AcFieldDelim(ctr), Char)
                ' The If below sets FldNumeric again, so that later test ("A" in any case means
                ' not numeric) decides the final value.
                actin.FldNumeric(ctr) = IIf(Districtin.AcFieldType(ctr) = "N", True, False)
                actin.FldDefaultFillChar(ctr) = " "c
                If UCase(Districtin.AcFieldType(ctr)) = "A" Then
                    actin.FldNumeric(ctr) = False
                Else
                    actin.FldNumeric(ctr) = True
                End If
                ' Each field starts with "0" as its preset.
                actin.FldPreset(ctr) = "0"
            Next
            actin.AcctTitle = Districtin.AcctTitle
            ' Combines the district number and UserYear, each zero-padded to two digits. District
            ' 5 in year 24 gives "AccountEntryList0524". A non-numeric value makes CInt throw, and
            ' the rest of the setup is then skipped.
            actin.DataName = "AccountEntryList" & String.Format("{0:00}", CInt(Districtin.No)) & String.Format("{0:00}", CInt(UserYear))
            actin.Setup()
            ' The district record is attached after Setup.
            actin.CurrGLDSYSDistrict = Districtin

            ' The district's account preset becomes the control's starting text.
            actin.ClipText = Districtin.AcctPreset

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Configures the grid's shared account control from a district record, then loads the
    ''' district's account preset as its text.
    ''' </summary>
    Friend Sub SetupGridAcct(ByRef GridIn As TELTANORSystem.GUI.Controls.TELTANORGridNET, ByVal Districtin As TELTANORSystem.Databases.GLDSYS.DISTRICT)
        ' This generic subroutine assumes that the data in the district record will be
        ' the same as the data required to configure the account control. A control array
        ' containing the required attributes may be used in future iterations.
        ' This subroutine handles a grid-based account control.

        GridIn.GlobalAccountClass.ClearAcctInfo()

        ' These flags match the data-entry setup: question mark allowed, no lookup, no drop list.
        GridIn.GlobalAccountClass.AllowQuestionMark = True
        GridIn.GlobalAccountClass.AllowLookUp = False
        GridIn.GlobalAccountClass.AllowDropList = False

        GridIn.GlobalAccountClass.FldCount = Districtin.AcNoFields
        For ctr As Integer = 0 To Districtin.AcNoFields


            GridIn.GlobalAccountClass.FldLen(ctr) = Districtin.AcFieldLen(ctr)
            GridIn.GlobalAccountClass.FldDelimiter(ctr) = CType(Districtin.AcFieldDelim(ctr), Char)
            GridIn.GlobalAccountClass.FldDefaultFillChar(ctr) = "?"c
            If UCase(Districtin.AcFieldType(ctr)) = "A" Then
                GridIn.GlobalAccountClass.FldNumeric(ctr) = False
            Else
                GridIn.GlobalAccountClass.FldNumeric(ctr) = True
            End If
        Next
        ' The first preset is all spaces, of length AcctclassLen, and is used while Setup runs.
        ' After Setup it is replaced by the district preset.
        Dim strLoadedAcct As String = ""
        strLoadedAcct = strLoadedAcct.PadRight(Districtin.AcctclassLen, " "c)
        GridIn.GlobalAccountClass.FldPresetAllFields = strLoadedAcct
        GridIn.GlobalAccountClass.Setup()
        GridIn.GlobalGLDSYSDistrict = Districtin

        ' ClipText is the Batch UserPreset aka Account Preset
        ' same value as in the DISTRICT record variable is set
        ' by the retrieval of the DISTRICT record at startup.

        ' UI Code to set the account control display in the grid is here:

        GridIn.GlobalAccountClass.FldPresetAllFields = Districtin.AcctPreset
        Try
            ' The preset is padded with spaces to the full account length: AcctclassLen 12 with
            ' preset "1000" gives "1000" followed by eight spaces. A Nothing preset is skipped by
            ' the Catch.
            strLoadedAcct = Districtin.AcctPreset.PadRight(Districtin.AcctclassLen, " "c)
            GridIn.GlobalAccountClass.ClipText = strLoadedAcct
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Extracts the object field from an account string using the district layout: ObjectLoc is a
    ''' 1-based field number, and AcFieldStart is a 1-based character position. A blank account
    ''' returns Nothing, and so does a layout that does not fit the string.
    ''' </summary>
    Friend Function GetObjectPartOfAccountClass(ByVal theAccountClassNumber As String, ByVal theDist As TELTANORSystem.Databases.GLDSYS.DISTRICT) As String
        If String.IsNullOrEmpty(theAccountClassNumber.Trim) Then
            Return Nothing
        End If
        Dim returnObject As String = Nothing
        Try
            ' For example, ObjectLoc 3 reads AcFieldStart(2) = 8 and AcFieldLen(2) = 4, so
            ' characters 8 to 11 are returned.
            Dim objLoc As Integer = theDist.ObjectLoc
            Dim objStartPos As Integer = theDist.AcFieldStart(objLoc - 1)
            Dim objLength As Integer = theDist.AcFieldLen(objLoc - 1)
            returnObject = theAccountClassNumber.Substring(objStartPos - 1, objLength)

        Catch ex As Exception

        End Try
        Return returnObject
    End Function

    ''' <summary>
    ''' Tests whether d lies in the fiscal year named by year, inclusive at both ends. A blank or
    ''' non-numeric year returns False.
    ''' </summary>
    Public Function IsDateInFiscalYear(ByVal year As String, ByVal d As Date) As Boolean
        If String.IsNullOrEmpty(Trim(year)) Then
            Return False
        End If
        If Not IsNumeric(year) Then
            Return False
        End If
        ' getFullYear gives the ending calendar year. If it gives 2024, the default span runs from
        ' July 1 of 2023 through June 30 of 2024.
        Dim endYear As Integer = getFullYear(year)
        Dim begYear As Integer = endYear - 1
        ' Both bounds fall at midnight, so a time later on the last day falls outside the range.
        Dim startDate As Date = New Date(begYear, 7, 1)
        Dim lastDate As Date = New Date(endYear, 6, 30)
        ' Only the current fiscal year can use the stored dates in APPDateCurFY instead of the
        ' July to June default.
        If APPDateCurFY.fy_no = year Then
            'if it is the current fiscal year.
            If APPDateCurFY.fy_date_beg = CDate("07/01/1901") Then
                'if the first date is this then use default it
                startDate = New Date(begYear, 7, 1)
                lastDate = New Date(endYear, 6, 30)

            Else
                ' The stored beginning and ending dates replace the defaults unless the beginning
                ' still holds the placeholder tested above.
                startDate = APPDateCurFY.fy_date_beg
                lastDate = APPDateCurFY.fy_date_end
            End If


        End If

        'returns true if date is within the fiscal year.
        Dim isGood As Boolean = (d >= startDate) And (d <= lastDate)
        ' True only when d is on or after the start and on or before the end.
        Return isGood
    End Function

    ''' <summary>
    ''' Start of the given fiscal year: July 1 of the year before, or the stored begin date for the
    ''' current fiscal year. On any error the function returns the default Date value.
    ''' </summary>
    Public Function FiscalYearBegDate(ByVal year As String) As Date
        Try
            ' A year of 2024 from getFullYear gives begYear 2023.
            Dim begYear As Integer = CInt(getFullYear(year)) - 1
            Dim startDate As Date = New Date(begYear, 7, 1)
            ' Uses the stored begin date unless it equals the placeholder, in which case the
            ' computed July 1 is kept.
            If APPDateCurFY.fy_no = year Then
                'if it is the current fiscal year.
                If APPDateCurFY.fy_date_beg = CDate("07/01/1901") Then
                    'if the first date is this then use default it
                    startDate = New Date(begYear, 7, 1)
                Else
                    startDate = APPDateCurFY.fy_date_beg
                End If
            End If
            Return startDate
        Catch exception As Exception
        End Try
    End Function

    ''' <summary>
    ''' End of the given fiscal year: June 30 of the full year, or the stored end date for the
    ''' current fiscal year. On any error the default Date value is returned.
    ''' </summary>
    Public Function FiscalYearEndDate(ByVal year As String) As Date
        Try
            Dim endYear As Integer = getFullYear(year)
            Dim lastDate As Date = New Date(endYear, 6, 30)
            ' The end date is checked against its own placeholder, separately from the begin-date
            ' check.
            If APPDateCurFY.fy_no = year Then
                'if it is the current fiscal year.
                If APPDateCurFY.fy_date_end = CDate("06/30/1902") Then
                    'if the last date is this then use default it
                    lastDate = New Date(endYear, 6, 30)
                Else
                    lastDate = APPDateCurFY.fy_date_end
                End If
            End If
            Return lastDate
        Catch exception As Exception
        End Try
    End Function

    ''' <summary>
    ''' Fetches the district record for UserDiNo and the given year. It replaces CurrentDistRecord
    ''' only when the result has a number, so a failed lookup keeps the previous district.
    ''' </summary>
    Public Sub ChangeCurrentDistrict(ByVal year As String)
        'called when the user selects a new district.
        Dim currDistRecord As DISTRICT = GlobalServerCalls.GetDistrictRecord(UserDiNo, year)
        ' Sets the flag only on success; a failed lookup neither replaces the record nor clears
        ' the flag.
        If Not IsNothing(currDistRecord.No) Then
            CurrentDistRecord = currDistRecord
            _booDistrictFound = True
        End If
    End Sub

    ''' <summary>
    ''' Comparison callback for date columns. Each cell's text is parsed as a date, and text that
    ''' cannot be parsed becomes ZERO_DATE, so such cells compare equal to each other.
    ''' </summary>
    Public Function GridSortDates(ByVal itemA As Object, ByVal itemB As Object) As Integer
        'used when sorting a grid by date.
        Dim dateA As Date = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
        Try
            ' A Nothing cell throws at ToString, and the Catch keeps ZERO_DATE.
            dateA = String2Date(itemA.ToString)
        Catch ex As Exception

        End Try


        Dim dateB As Date = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
        Try
            dateB = String2Date(itemB.ToString)
        Catch ex As Exception

        End Try
        ' Returns a negative number, zero, or a positive number, as Date.Compare does.
        Return Date.Compare(dateA, dateB)


    End Function

    ''' <summary>
    ''' Parses with CDate and falls back to ZERO_DATE on any failure.
    ''' </summary>
    Private Function String2Date(ByVal holddate As String) As Date
        Dim daDate As Date = TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2.ZERO_DATE
        Try
            daDate = CDate(holddate)
        Catch ex As Exception

        End Try

        Return daDate

    End Function

    ''' <summary>
    ''' Chooses the default date for a new purchase order. It compares the fiscal year of the
    ''' application date with the selected district year. An earlier fiscal year gives the first day
    ''' of the selected year, a later one gives the last day, and the same year gives the
    ''' application date itself.
    ''' </summary>
    Friend Function GetDefaultDate() As Date
        'gets the logic for default dates for new purchase orders.

        'first gets the requested month.
        Dim myMonth As Integer = CInt(APPDateCurFY.App_date.ToString("MM"))
        ' The two-digit calendar year is moved forward by one when the application month comes
        ' after the fiscal-year end month. With a June year end, a September application date in
        ' calendar 23 counts as fiscal 24.
        Dim myTwoDigitYear As Integer = CInt(APPDateCurFY.App_date.ToString("yy"))
        If myMonth > CInt(APPDateCurFY.fy_date_end.ToString("MM")) Then
            'if the current month is greater then add a year.
            myTwoDigitYear = myTwoDigitYear + 1

        End If

        ' CurrentDistRecord must already be loaded, because YrNo is read directly.
        Dim cdDiYear As Integer = CInt(CurrentDistRecord.YrNo)
        Dim tdDIFUL As Integer = CInt(GetFourDigitYear(myTwoDigitYear.ToString))
        Dim cdDiFul As Integer = CInt(GetFourDigitYear(cdDiYear.ToString))

        Dim ReturnDate As Date
        ' Both years go through GetFourDigitYear before they are compared. For example, 24 becomes
        ' 2024.
        If tdDIFUL < cdDiFul Then
            'if the component section is after today's date then default to the beginning of the selected year.
            ReturnDate = FiscalYearBegDate(cdDiYear.ToString)

        ElseIf tdDIFUL > cdDiFul Then
            'If today's date is after the component section date then default to the last day in the selected year.
            ReturnDate = FiscalYearEndDate(cdDiYear.ToString)
        Else
            'return todays date
            ReturnDate = APPDateCurFY.App_date

        End If
        Return ReturnDate

    End Function


    ''' <summary>
    ''' Builds a dropdown label in the form "description (pages)". The record's DocDate is appended
    ''' only when the records in the set do not all share one date.
    ''' </summary>
    Friend Function BuildPDFDropdownDescription(ByRef pPDFReturnData As GlobalServerCalls.PDFData, ByVal pRecPtr As Integer) As String
        Dim strReturn As String = ""

        Dim booDifDates As Boolean = False
        Try
            Dim strDate As String = ""
            ' Stops at the first record whose date differs from the first non-blank date seen.
            ' Records before that first non-blank date are not compared.
            For i As Integer = 0 To UBound(pPDFReturnData.Records)
                If strDate.Trim = "" Then
                    strDate = pPDFReturnData.Records(i).DocDate
                ElseIf strDate <> pPDFReturnData.Records(i).DocDate Then
                    booDifDates = True
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

        Try
            ' If pRecPtr is out of range, the Catch leaves the returned text empty, or with
            ' whatever had been built so far.
            strReturn = pPDFReturnData.Records(pRecPtr).DocDesc.Trim
            strReturn = strReturn & " ("


            Dim intPageCount As Integer = 0
            Try
                ' A page count that cannot be converted is shown as 0.
                intPageCount = CInt(pPDFReturnData.Records(pRecPtr).PageCount)
            Catch ex As Exception

            End Try
            strReturn = strReturn & intPageCount.ToString
            strReturn = strReturn & ")"

            ' For example, "Invoice (3)" becomes "Invoice (3) " followed by the record's DocDate
            ' when dates differ across the records.
            If booDifDates Then
                strReturn = strReturn & " " & pPDFReturnData.Records(pRecPtr).DocDate
            End If

        Catch ex As Exception

        End Try

        Return strReturn

    End Function

    ''' <summary>
    ''' Empties only the recent-accounts list; favorites stay.
    ''' </summary>
    Friend Sub ClearAccounts()
        __mruAccounts.Clear()
    End Sub

    ''' <summary>
    ''' Empties only the recent pseudo-code list; favorites stay.
    ''' </summary>
    Friend Sub ClearPseudo()
        __mruPseudo.Clear()
    End Sub

    ''' <summary>
    ''' Moves an account to the front of the recent list, then gives the combo the updated recent
    ''' lists. Blank accounts are ignored. Favorites are never added to the recent list, and the
    ''' list is trimmed to NumberOfAccts.
    ''' </summary>
    Friend Sub AddAccountToAccountClassCombo(ByRef qac As TELTANORSystem.GUI.Controls.TELTANORAccountClass, ByVal acct As String, ByRef DistRecord As TELTANORSystem.Databases.GLDSYS.DISTRICT)
        If Trim(acct) = "" Then
            Return
        End If
        'check to see if this acctount class exists in the array.
        Try
            ' A temporary control set up for DistRecord rewrites the account text in the
            ' district's layout, so equivalent entries compare as equal strings.
            Dim newAcct As New TELTANORSystem.GUI.Controls.TELTANORAccountClass
            SetUpAccountDataEntry(newAcct, DistRecord)
            newAcct.SetAccountText = acct
            Dim textToCheck As String = newAcct.GetAccountText()


            Try
                ' Favorites are left out, so one account never appears in both lists.
                If Not __FavoriteAccounts.Contains(textToCheck) Then
                    If __mruAccounts.Contains(textToCheck) Then
                        __mruAccounts.Remove(textToCheck)
                    End If
                    ' Removing any old copy before inserting at index 0 keeps each account once,
                    ' with the newest first.
                    __mruAccounts.Insert(0, textToCheck)

                    ' Drops the oldest entries from the end until the list fits the limit.
                    While __mruAccounts.Count > NumberOfAccts
                        Try
                            __mruAccounts.RemoveAt(__mruAccounts.Count - 1)
                        Catch ex As Exception

                        End Try

                    End While
                End If

            Catch ex As Exception

            End Try

            With qac
                ' Each array is pushed only when its list has entries. An empty list leaves the
                ' array the combo already holds, and favorites are not included here.
                If Not IsNothing(__mruPseudo) Then
                    If __mruPseudo.Count > 0 Then
                        .ArrayForPsuedoCodes = __mruPseudo.ToArray
                    End If
                End If
                If Not IsNothing(__mruAccounts) Then
                    If __mruAccounts.Count > 0 Then
                        .ArrayForAccounts = __mruAccounts.ToArray
                    End If
                End If
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The pseudo-code version of AddAccountToAccountClassCombo. Codes are compared as typed,
    ''' without layout normalisation, and the list is capped at NumberOfCodes.
    ''' </summary>
    Friend Sub AddPseudoToAccountClassCombo(ByRef qac As TELTANORSystem.GUI.Controls.TELTANORAccountClass, ByVal code As String)
        If Trim(code) = "" Then
            Return
        End If
        Try

            Try
                ' Same move-to-front rule: favorites are skipped, any existing copy is removed,
                ' the code is inserted at index 0, and the list is trimmed from the end.
                If Not __FavoritePseudo.Contains(code) Then
                    If __mruPseudo.Contains(code) Then
                        __mruPseudo.Remove(code)
                    End If
                    __mruPseudo.Insert(0, code)

                    While __mruPseudo.Count > NumberOfCodes
                        Try
                            __mruPseudo.RemoveAt(__mruPseudo.Count - 1)
                        Catch ex As Exception

                        End Try

                    End While
                End If

                ' Only non-empty recent lists are pushed to the combo.
                With qac
                    If Not IsNothing(__mruPseudo) Then
                        If __mruPseudo.Count > 0 Then
                            .ArrayForPsuedoCodes = __mruPseudo.ToArray
                        End If
                    End If
                    If Not IsNothing(__mruAccounts) Then
                        If __mruAccounts.Count > 0 Then
                            .ArrayForAccounts = __mruAccounts.ToArray
                        End If
                    End If
                End With

            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Updates the shared recent-accounts list exactly as AddAccountToAccountClassCombo does, but
    ''' pushes nothing to any control.
    ''' </summary>
    Friend Sub AddAccountToGridAccountList(ByVal acct As String, ByRef DistRecord As TELTANORSystem.Databases.GLDSYS.DISTRICT)
        'used when selecting a new account from lookup, or when selecting an existing account from the combobox.
        Try
            If Trim(acct) = "" Then
                Return
            End If
            Dim newAcct As New TELTANORSystem.GUI.Controls.TELTANORAccountClass
            SetUpAccountDataEntry(newAcct, DistRecord)
            newAcct.SetAccountText = acct
            Try
                ' The text is normalised through the temporary control each time it is read, so
                ' every comparison uses the district layout.
                If Not __FavoriteAccounts.Contains(newAcct.GetAccountText()) Then
                    If __mruAccounts.Contains(newAcct.GetAccountText()) Then
                        __mruAccounts.Remove(newAcct.GetAccountText())
                    End If
                    __mruAccounts.Insert(0, newAcct.GetAccountText())

                    While __mruAccounts.Count > NumberOfAccts
                        Try
                            __mruAccounts.RemoveAt(__mruAccounts.Count - 1)
                        Catch ex As Exception

                        End Try

                    End While
                End If

            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Updates the shared recent pseudo-code list without touching any control, using the same
    ''' rules as AddPseudoToAccountClassCombo.
    ''' </summary>
    Friend Sub AddPseudoToGridAccountList(ByVal code As String)

        Try
            If Trim(code) = "" Then
                Return
            End If
            Try
                ' Favorites are skipped, duplicates are moved to the front, and the list is cut to
                ' NumberOfCodes.
                If Not __FavoritePseudo.Contains(code) Then
                    If __mruPseudo.Contains(code) Then
                        __mruPseudo.Remove(code)
                    End If
                    __mruPseudo.Insert(0, code)

                    While __mruPseudo.Count > NumberOfCodes
                        Try
                            __mruPseudo.RemoveAt(__mruPseudo.Count - 1)
                        Catch ex As Exception

                        End Try

                    End While
                End If

            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Loads a control with the merged favorites and recent entries. The Add routines push only the
    ''' recent lists.
    ''' </summary>
    Friend Sub InitialLoadOfAccountClass(ByRef qac As TELTANORSystem.GUI.Controls.TELTANORAccountClass)
        Try
            With qac
                .ArrayForPsuedoCodes = ArraysForPseudo()
                .ArrayForAccounts = ArraysForAccounts()
            End With
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Merges favorite and recent accounts into one array. LoadAccountAtTop decides which group
    ''' comes first. Because the Add routines keep favorites out of the recent list, the merged
    ''' array holds no duplicates from that source.
    ''' </summary>
    Private Function ArraysForAccounts() As String()
        Dim _customList As New List(Of String)
        ' True puts favorites first; False puts recent entries first.
        If LoadAccountAtTop Then

            Try
                _customList.AddRange(__FavoriteAccounts.ToArray)
            Catch ex As Exception

            End Try
            Try

                _customList.AddRange(__mruAccounts.ToArray)
            Catch ex As Exception

            End Try

        Else

            Try

                _customList.AddRange(__mruAccounts.ToArray)
            Catch ex As Exception

            End Try

            Try
                _customList.AddRange(__FavoriteAccounts.ToArray)
            Catch ex As Exception

            End Try

        End If

        Return _customList.ToArray

    End Function

    ''' <summary>
    ''' Merges favorite and recent pseudo codes into one array, ordered by the LoadAccountAtTop
    ''' setting.
    ''' </summary>
    Private Function ArraysForPseudo() As String()
        Dim _customList As New List(Of String)
        ' True puts favorites first, as in ArraysForAccounts.
        If LoadAccountAtTop Then

            Try
                _customList.AddRange(__FavoritePseudo.ToArray)
            Catch ex As Exception

            End Try
            Try

                _customList.AddRange(__mruPseudo.ToArray)
            Catch ex As Exception

            End Try

        Else

            Try

                _customList.AddRange(__mruPseudo.ToArray)
            Catch ex As Exception

            End Try

            Try
                _customList.AddRange(__FavoritePseudo.ToArray)
            Catch ex As Exception

            End Try

        End If

        Return _customList.ToArray

    End Function

    ''' <summary>
    ''' Maps the size code to a regular Courier New font. "2" gives 12 points, "3" gives 15.75
    ''' points, and "1" or any other value gives 8.25 points.
    ''' </summary>
    Friend Function GetCommentFontSize(ByVal DescSize As String) As System.Drawing.Font

        ' The comparison is an exact string match, so " 2" or "02" fall into Case Else.
        Select Case DescSize
            Case "1"  'Small font - 1000 x 12 
                Return New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Case "2" 'Medium font - 1300 x 12 
                Return New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Case "3"  'Large font - 1500 x 10
                Return New System.Drawing.Font("Courier New", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Case Else 'Small font - 1000 x 12 
                Return New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End Select
    End Function

    ''' <summary>
    ''' Gives the comment box size for a line length and a size code. The height is always 167, and
    ''' the width grows with both.
    ''' </summary>
    Friend Function GetCommentSize(ByVal Length As Integer, ByVal DescSize As String) As System.Drawing.Size
        ' When the server data type is "MPE" after trimming, the length is ignored and the
        ' 36-character widths are used.
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
            If DescSize = "1" Then
                Return New Drawing.Size(277, 167)
            ElseIf DescSize = "2" Then
                Return New Drawing.Size(391, 167)
            Else
                Return New Drawing.Size(495, 167)
            End If
        End If
        ' Lengths 36 to 59 each have their own widths. For example, length 40 gives widths 304,
        ' 430 or 546 for size codes "1", "2" and "3". Lengths below 36 or above 59 get the widest
        ' values. Any size code other than "1" or "2" uses the third width.
        Select Case Length
            Case 36
                If DescSize = "1" Then
                    Return New Drawing.Size(277, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(391, 167)
                Else
                    Return New Drawing.Size(495, 167)
                End If
            Case 37
                If DescSize = "1" Then
                    Return New Drawing.Size(283, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(397, 167)
                Else
                    Return New Drawing.Size(507, 167)
                End If
            Case 38
                If DescSize = "1" Then
                    Return New Drawing.Size(290, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(405, 167)
                Else
                    Return New Drawing.Size(520, 167)
                End If
            Case 39
                If DescSize = "1" Then
                    Return New Drawing.Size(297, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(420, 167)
                Else
                    Return New Drawing.Size(533, 167)
                End If
            Case 40
                If DescSize = "1" Then
                    Return New Drawing.Size(304, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(430, 167)
                Else
                    Return New Drawing.Size(546, 167)
                End If
            Case 41
                If DescSize = "1" Then
                    Return New Drawing.Size(311, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(437, 167)
                Else
                    Return New Drawing.Size(559, 167)
                End If
            Case 42
                If DescSize = "1" Then
                    Return New Drawing.Size(318, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(445, 167)
                Else
                    Return New Drawing.Size(572, 167)
                End If
            Case 43
                If DescSize = "1" Then
                    Return New Drawing.Size(325, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(455, 167)
                Else
                    Return New Drawing.Size(585, 167)
                End If
            Case 44
                If DescSize = "1" Then
                    Return New Drawing.Size(332, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(465, 167)
                Else
                    Return New Drawing.Size(599, 167)
                End If
            Case 45
                If DescSize = "1" Then
                    Return New Drawing.Size(339, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(475, 167)
                Else
                    Return New Drawing.Size(612, 167)
                End If
            Case 46
                If DescSize = "1" Then
                    Return New Drawing.Size(346, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(485, 167)
                Else
                    Return New Drawing.Size(630, 167)
                End If
            Case 47
                If DescSize = "1" Then
                    Return New Drawing.Size(353, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(495, 167)
                Else
                    Return New Drawing.Size(645, 167)
                End If
            Case 48
                If DescSize = "1" Then
                    Return New Drawing.Size(360, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(505, 167)
                Else
                    Return New Drawing.Size(659, 167)
                End If
            Case 49
                If DescSize = "1" Then
                    Return New Drawing.Size(367, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(515, 167)
                Else
                    Return New Drawing.Size(672, 167)
                End If
            Case 50
                If DescSize = "1" Then
                    Return New Drawing.Size(374, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(525, 167)
                Else
                    Return New Drawing.Size(680, 167)
                End If
            Case 51
                If DescSize = "1" Then
                    Return New Drawing.Size(381, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(535, 167)
                Else
                    Return New Drawing.Size(693, 167)
                End If
            Case 52
                If DescSize = "1" Then
                    Return New Drawing.Size(388, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(545, 167)
                Else
                    Return New Drawing.Size(706, 167)
                End If
            Case 53
                If DescSize = "1" Then
                    Return New Drawing.Size(395, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(555, 167)
                Else
                    Return New Drawing.Size(719, 167)
                End If
            Case 54
                If DescSize = "1" Then
                    Return New Drawing.Size(402, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(565, 167)
                Else
                    Return New Drawing.Size(728, 167)
                End If
            Case 55
                If DescSize = "1" Then
                    Return New Drawing.Size(409, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(575, 167)
                Else
                    Return New Drawing.Size(741, 167)
                End If
            Case 56
                If DescSize = "1" Then
                    Return New Drawing.Size(416, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(585, 167)
                Else
                    Return New Drawing.Size(754, 167)
                End If
            Case 57
                If DescSize = "1" Then
                    Return New Drawing.Size(423, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(595, 167)
                Else
                    Return New Drawing.Size(767, 167)
                End If
            Case 58
                If DescSize = "1" Then
                    Return New Drawing.Size(430, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(605, 167)
                Else
                    Return New Drawing.Size(780, 167)
                End If
            Case 59
                If DescSize = "1" Then
                    Return New Drawing.Size(437, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(615, 167)
                Else
                    Return New Drawing.Size(793, 167)
                End If
            ' Catches every length outside 36 to 59, short ones included, and gives them the
            ' largest sizes.
            Case Else
                If DescSize = "1" Then
                    Return New Drawing.Size(446, 167)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Size(631, 167)
                Else
                    Return New Drawing.Size(811, 167)
                End If
        End Select
    End Function

    ''' <summary>
    ''' Gives the position of the lines-remaining text for a line length and a size code. The X
    ''' value moves right as the length grows, and Y is 115, or 90 for MPE servers.
    ''' </summary>
    Friend Function GetLinesRemainingLocation(ByVal Length As Integer, ByVal DescSize As String) As System.Drawing.Point

        ' On "MPE" the length is ignored and the position is 25 pixels higher.
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
            If DescSize = "1" Then
                Return New Drawing.Point(498, 90)
            ElseIf DescSize = "2" Then
                Return New Drawing.Point(521, 90)
            Else
                Return New Drawing.Point(573, 90)
            End If
        End If
        ' For size "1", X moves by 2 for each extra character, so length 36 gives 498 and length
        ' 40 gives 506. Lengths outside 36 to 59 fall to Case Else.
        Select Case Length
            Case 36
                If DescSize = "1" Then
                    Return New Drawing.Point(498, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(521, 115)
                Else
                    Return New Drawing.Point(573, 115)
                End If
            Case 37
                If DescSize = "1" Then
                    Return New Drawing.Point(500, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(526, 115)
                Else
                    Return New Drawing.Point(579, 115)
                End If
            Case 38
                If DescSize = "1" Then
                    Return New Drawing.Point(502, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(531, 115)
                Else
                    Return New Drawing.Point(585, 115)
                End If
            Case 39
                If DescSize = "1" Then
                    Return New Drawing.Point(504, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(536, 115)
                Else
                    Return New Drawing.Point(591, 115)
                End If
            Case 40
                If DescSize = "1" Then
                    Return New Drawing.Point(506, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(541, 115)
                Else
                    Return New Drawing.Point(597, 115)
                End If
            Case 41
                If DescSize = "1" Then
                    Return New Drawing.Point(508, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(546, 115)
                Else
                    Return New Drawing.Point(603, 115)
                End If
            Case 42
                If DescSize = "1" Then
                    Return New Drawing.Point(510, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(551, 115)
                Else
                    Return New Drawing.Point(609, 115)
                End If
            Case 43
                If DescSize = "1" Then
                    Return New Drawing.Point(512, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(556, 115)
                Else
                    Return New Drawing.Point(615, 115)
                End If
            Case 44
                If DescSize = "1" Then
                    Return New Drawing.Point(514, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(561, 115)
                Else
                    Return New Drawing.Point(621, 115)
                End If
            Case 45
                If DescSize = "1" Then
                    Return New Drawing.Point(516, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(566, 115)
                Else
                    Return New Drawing.Point(627, 115)
                End If
            Case 46
                If DescSize = "1" Then
                    Return New Drawing.Point(518, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(571, 115)
                Else
                    Return New Drawing.Point(633, 115)
                End If
            Case 47
                If DescSize = "1" Then
                    Return New Drawing.Point(520, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(576, 115)
                Else
                    Return New Drawing.Point(639, 115)
                End If
            Case 48
                If DescSize = "1" Then
                    Return New Drawing.Point(522, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(581, 115)
                Else
                    Return New Drawing.Point(645, 115)
                End If
            Case 49
                If DescSize = "1" Then
                    Return New Drawing.Point(524, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(586, 115)
                Else
                    Return New Drawing.Point(651, 115)
                End If
            Case 50
                If DescSize = "1" Then
                    Return New Drawing.Point(526, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(591, 115)
                Else
                    Return New Drawing.Point(657, 115)
                End If
            Case 51
                If DescSize = "1" Then
                    Return New Drawing.Point(528, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(596, 115)
                Else
                    Return New Drawing.Point(663, 115)
                End If
            Case 52
                If DescSize = "1" Then
                    Return New Drawing.Point(530, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(601, 115)
                Else
                    Return New Drawing.Point(669, 115)
                End If
            Case 53
                If DescSize = "1" Then
                    Return New Drawing.Point(532, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(606, 115)
                Else
                    Return New Drawing.Point(675, 115)
                End If
            Case 54
                If DescSize = "1" Then
                    Return New Drawing.Point(534, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(611, 115)
                Else
                    Return New Drawing.Point(681, 115)
                End If
            Case 55
                If DescSize = "1" Then
                    Return New Drawing.Point(536, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(616, 115)
                Else
                    Return New Drawing.Point(687, 115)
                End If
            Case 56
                If DescSize = "1" Then
                    Return New Drawing.Point(538, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(621, 115)
                Else
                    Return New Drawing.Point(693, 115)
                End If
            Case 57
                If DescSize = "1" Then
                    Return New Drawing.Point(540, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(626, 115)
                Else
                    Return New Drawing.Point(699, 115)
                End If
            Case 58
                If DescSize = "1" Then
                    Return New Drawing.Point(542, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(631, 115)
                Else
                    Return New Drawing.Point(705, 115)
                End If
            Case 59
                If DescSize = "1" Then
                    Return New Drawing.Point(544, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(636, 115)
                Else
                    Return New Drawing.Point(711, 115)
                End If
            Case Else
                If DescSize = "1" Then
                    Return New Drawing.Point(549, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(637, 115)
                Else
                    Return New Drawing.Point(728, 115)
                End If
        End Select
    End Function

    ''' <summary>
    ''' Gives the description label's position. As the line length grows, the X value moves left,
    ''' which matches the wider box from GetCommentSize. Y is 115, or 90 for MPE servers.
    ''' </summary>
    Friend Function GetDescLabelLocation(ByVal Length As Integer, ByVal DescSize As String) As System.Drawing.Point

        ' On "MPE" the length is ignored.
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
            If DescSize = "1" Then
                Return New Drawing.Point(317, 90)
            ElseIf DescSize = "2" Then
                Return New Drawing.Point(223, 90)
            Else
                Return New Drawing.Point(171, 90)
            End If
        End If
        ' For size "2", X drops by 5 per character, so length 36 gives 226 and length 40 gives
        ' 206. Lengths outside 36 to 59 fall to Case Else.
        Select Case Length
            Case 36
                If DescSize = "1" Then
                    Return New Drawing.Point(317, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(226, 115)
                Else
                    Return New Drawing.Point(174, 115)
                End If
            Case 37
                If DescSize = "1" Then
                    Return New Drawing.Point(312, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(221, 115)
                Else
                    Return New Drawing.Point(167, 115)
                End If
            Case 38
                If DescSize = "1" Then
                    Return New Drawing.Point(307, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(216, 115)
                Else
                    Return New Drawing.Point(160, 115)
                End If
            Case 39
                If DescSize = "1" Then
                    Return New Drawing.Point(302, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(211, 115)
                Else
                    Return New Drawing.Point(153, 115)
                End If
            Case 40
                If DescSize = "1" Then
                    Return New Drawing.Point(297, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(206, 115)
                Else
                    Return New Drawing.Point(146, 115)
                End If
            Case 41
                If DescSize = "1" Then
                    Return New Drawing.Point(292, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(201, 115)
                Else
                    Return New Drawing.Point(139, 115)
                End If
            Case 42
                If DescSize = "1" Then
                    Return New Drawing.Point(287, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(196, 115)
                Else
                    Return New Drawing.Point(132, 115)
                End If
            Case 43
                If DescSize = "1" Then
                    Return New Drawing.Point(282, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(191, 115)
                Else
                    Return New Drawing.Point(125, 115)
                End If
            Case 44
                If DescSize = "1" Then
                    Return New Drawing.Point(277, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(186, 115)
                Else
                    Return New Drawing.Point(118, 115)
                End If
            Case 45
                If DescSize = "1" Then
                    Return New Drawing.Point(272, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(181, 115)
                Else
                    Return New Drawing.Point(111, 115)
                End If
            Case 46
                If DescSize = "1" Then
                    Return New Drawing.Point(267, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(176, 115)
                Else
                    Return New Drawing.Point(104, 115)
                End If
            Case 47
                If DescSize = "1" Then
                    Return New Drawing.Point(262, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(171, 115)
                Else
                    Return New Drawing.Point(97, 115)
                End If
            Case 48
                If DescSize = "1" Then
                    Return New Drawing.Point(257, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(166, 115)
                Else
                    Return New Drawing.Point(90, 115)
                End If
            Case 49
                If DescSize = "1" Then
                    Return New Drawing.Point(252, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(161, 115)
                Else
                    Return New Drawing.Point(83, 115)
                End If
            Case 50
                If DescSize = "1" Then
                    Return New Drawing.Point(247, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(156, 115)
                Else
                    Return New Drawing.Point(76, 115)
                End If
            Case 51
                If DescSize = "1" Then
                    Return New Drawing.Point(242, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(151, 115)
                Else
                    Return New Drawing.Point(69, 115)
                End If
            Case 52
                If DescSize = "1" Then
                    Return New Drawing.Point(237, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(146, 115)
                Else
                    Return New Drawing.Point(62, 115)
                End If
            Case 53
                If DescSize = "1" Then
                    Return New Drawing.Point(232, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(141, 115)
                Else
                    Return New Drawing.Point(55, 115)
                End If
            Case 54
                If DescSize = "1" Then
                    Return New Drawing.Point(227, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(136, 115)
                Else
                    Return New Drawing.Point(48, 115)
                End If
            Case 55
                If DescSize = "1" Then
                    Return New Drawing.Point(222, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(131, 115)
                Else
                    Return New Drawing.Point(41, 115)
                End If
            Case 56
                If DescSize = "1" Then
                    Return New Drawing.Point(217, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(126, 115)
                Else
                    Return New Drawing.Point(34, 115)
                End If
            Case 57
                If DescSize = "1" Then
                    Return New Drawing.Point(212, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(121, 115)
                Else
                    Return New Drawing.Point(27, 115)
                End If
            Case 58
                If DescSize = "1" Then
                    Return New Drawing.Point(207, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(116, 115)
                Else
                    Return New Drawing.Point(20, 115)
                End If
            Case 59
                If DescSize = "1" Then
                    Return New Drawing.Point(202, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(111, 115)
                Else
                    Return New Drawing.Point(13, 115)
                End If
            Case Else
                If DescSize = "1" Then
                    Return New Drawing.Point(200, 115)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(109, 115)
                Else
                    Return New Drawing.Point(13, 115)
                End If
        End Select
    End Function

    ''' <summary>
    ''' Gives the description box's position. Its X matches GetDescLabelLocation for the same
    ''' inputs, and its Y is 16 pixels below the label, or 17 on MPE servers.
    ''' </summary>
    Friend Function GetDescriptionLocation(ByVal Length As Integer, ByVal DescSize As String) As System.Drawing.Point

        ' On "MPE" the length is ignored, and Y is 107 instead of 131.
        If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then
            If DescSize = "1" Then
                Return New Drawing.Point(317, 107)
            ElseIf DescSize = "2" Then
                Return New Drawing.Point(223, 107)
            Else
                Return New Drawing.Point(171, 107)
            End If
        End If
        ' Length 40 with size "2" gives (206, 131), directly below the label at (206, 115).
        Select Case Length
            Case 36
                If DescSize = "1" Then
                    Return New Drawing.Point(317, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(226, 131)
                Else
                    Return New Drawing.Point(174, 131)
                End If
            Case 37
                If DescSize = "1" Then
                    Return New Drawing.Point(312, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(221, 131)
                Else
                    Return New Drawing.Point(167, 131)
                End If
            Case 38
                If DescSize = "1" Then
                    Return New Drawing.Point(307, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(216, 131)
                Else
                    Return New Drawing.Point(160, 131)
                End If
            Case 39
                If DescSize = "1" Then
                    Return New Drawing.Point(302, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(211, 131)
                Else
                    Return New Drawing.Point(153, 131)
                End If
            Case 40
                If DescSize = "1" Then
                    Return New Drawing.Point(297, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(206, 131)
                Else
                    Return New Drawing.Point(146, 131)
                End If
            Case 41
                If DescSize = "1" Then
                    Return New Drawing.Point(292, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(201, 131)
                Else
                    Return New Drawing.Point(139, 131)
                End If
            Case 42
                If DescSize = "1" Then
                    Return New Drawing.Point(287, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(196, 131)
                Else
                    Return New Drawing.Point(132, 131)
                End If
            Case 43
                If DescSize = "1" Then
                    Return New Drawing.Point(282, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(191, 131)
                Else
                    Return New Drawing.Point(125, 131)
                End If
            Case 44
                If DescSize = "1" Then
                    Return New Drawing.Point(277, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(186, 131)
                Else
                    Return New Drawing.Point(118, 131)
                End If
            Case 45
                If DescSize = "1" Then
                    Return New Drawing.Point(272, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(181, 131)
                Else
                    Return New Drawing.Point(111, 131)
                End If
            Case 46
                If DescSize = "1" Then
                    Return New Drawing.Point(267, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(176, 131)
                Else
                    Return New Drawing.Point(104, 131)
                End If
            Case 47
                If DescSize = "1" Then
                    Return New Drawing.Point(262, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(171, 131)
                Else
                    Return New Drawing.Point(97, 131)
                End If
            Case 48
                If DescSize = "1" Then
                    Return New Drawing.Point(257, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(166, 131)
                Else
                    Return New Drawing.Point(90, 131)
                End If
            Case 49
                If DescSize = "1" Then
                    Return New Drawing.Point(252, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(161, 131)
                Else
                    Return New Drawing.Point(83, 131)
                End If
            Case 50
                If DescSize = "1" Then
                    Return New Drawing.Point(247, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(156, 131)
                Else
                    Return New Drawing.Point(76, 131)
                End If
            Case 51
                If DescSize = "1" Then
                    Return New Drawing.Point(242, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(151, 131)
                Else
                    Return New Drawing.Point(69, 131)
                End If
            Case 52
                If DescSize = "1" Then
                    Return New Drawing.Point(237, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(146, 131)
                Else
                    Return New Drawing.Point(62, 131)
                End If
            Case 53
                If DescSize = "1" Then
                    Return New Drawing.Point(232, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(141, 131)
                Else
                    Return New Drawing.Point(55, 131)
                End If
            Case 54
                If DescSize = "1" Then
                    Return New Drawing.Point(227, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(136, 131)
                Else
                    Return New Drawing.Point(48, 131)
                End If
            Case 55
                If DescSize = "1" Then
                    Return New Drawing.Point(222, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(131, 131)
                Else
                    Return New Drawing.Point(41, 131)
                End If
            Case 56
                If DescSize = "1" Then
                    Return New Drawing.Point(217, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(126, 131)
                Else
                    Return New Drawing.Point(34, 131)
                End If
            Case 57
                If DescSize = "1" Then
                    Return New Drawing.Point(212, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(121, 131)
                Else
                    Return New Drawing.Point(27, 131)
                End If
            Case 58
                If DescSize = "1" Then
                    Return New Drawing.Point(207, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(116, 131)
                Else
                    Return New Drawing.Point(20, 131)
                End If
            Case 59
                If DescSize = "1" Then
                    Return New Drawing.Point(202, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(111, 131)
                Else
                    Return New Drawing.Point(13, 131)
                End If
            Case Else
                If DescSize = "1" Then
                    Return New Drawing.Point(200, 131)
                ElseIf DescSize = "2" Then
                    Return New Drawing.Point(109, 131)
                Else
                    Return New Drawing.Point(13, 131)
                End If
        End Select

    End Function


End Module
