' Wraps request and reply calls to the application server in blocking shared functions, and holds
' the fixed-width record classes those calls send and parse. Most calls build a positional
' criteria string, often through a parameter class's ToString, and wait until the shared
' _IsProcessing flag is clear before claiming it. They then attach their handler and HandleTimeout
' to _SCB, send a command through the socket proxy, and pump Application.DoEvents until the
' handler or HandleTimeout clears the flag. Calls that set CACHE_RECORDS listen on
' NotifyReceiveComplete and read _SCB.Records; the NO_CACHING ones listen on NotifyProcessCommand
' and read strInfo. Results and flags are Shared, so only one call is in flight at a time, and the
' next call of the same kind overwrites a result.
Option Explicit On
Option Strict On
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

''' <summary>
''' The class is not inheritable and its constructor is private, so it is never instantiated. Every
''' member is Shared or a nested type, and its state lasts for the whole process.
''' </summary>
Public NotInheritable Class GlobalServerCalls

    ''' <summary>
    ''' Four calls wait on this flag before they wait on _IsProcessing: program option, vendor,
    ''' vendor additional addresses and DIYRPOXD. Their handlers clear it first thing, and
    ''' HandleTimeout clears it too.
    ''' </summary>
    Private Shared _IsSearching As Boolean
    Private Shared _getSoftwareDateResult As DateTime
    Private Shared _GetVendorRecordResult As VendorRecord
    Private Shared _GetProgamOptionRecordResult As ProgramOptionRecord
    Private Shared _ServerResponse As Boolean
    Private Shared intFieldErr, intAcctStat As Integer
    Private Shared strRetAcct As String
    Private Shared _getResolvedAcctClassFromPseudoCodeResult As String
    Private Shared _GetDIYRPOXDResult As DIYRPOXDSettings
    Private Shared _booCallSuccessful As Boolean
    Private Shared _getCSSFOptionRecordResult As CSSFOptionRecord
    ''' <summary>
    ''' GetAttachments creates a new object here before sending, and ProcessGetAttachments fills it
    ''' in place. The caller gets this same object back.
    ''' </summary>
    Private Shared attachements As AttachmentData
    ''' <summary>
    ''' The calls that take no socket argument set this to EntryPoint._MySocketProxy. In
    ''' GetAttachments, a ByRef parameter of the same name hides this field.
    ''' </summary>
    Private Shared mySocket As TELTANORSocketProxy
    ''' <summary>
    ''' Each list call sets this to -1, so the first increment in its handler writes element 0.
    ''' </summary>
    Private Shared numOfRecsReturned As Integer
    ''' <summary>
    ''' This is one dictionary for the whole process. GetVendorAddtlAddressRecords clears it and
    ''' returns it at each call, so a reference a caller kept from an earlier call changes with the
    ''' next one.
    ''' </summary>
    Private Shared _GetVendorAddtlAddressRecordsResult As New Dictionary(Of String, VendorAddtlAddressRecord)
    ''' <summary>
    ''' The hold* fields keep the ByRef argument of the call in flight. Its handler cannot see that
    ''' argument and fills it through these fields, and each call sets its own field before sending.
    ''' </summary>
    Private Shared holdLocationRecs As LocationData
    Private Shared holdPDFRecs As PDFData
    Private Shared holdFAData As FAData
    Private Shared holdPOCopyData As POCOPYData
    Private Shared holdPOUNCopyData As POUNCOPYData
    Private Shared holdControlNumberData As ControlNumberData
    Private Shared _Districts As Databases.GLDSYS.DISTRICT()
    Private Shared _DistrictRec As Databases.GLDSYS.DISTRICT
    Private Shared _booValidAcctClass As Boolean = False
    Private Shared _FundsVerificationStatus As String = ""
    ''' <summary>
    ''' These two are reset by the location, PDF list, PDF download, FAO, copy, uncopy and
    ''' control-number calls. hadDBError is what those calls turn into their Boolean result.
    ''' </summary>
    Private Shared holdDBError As String = ""
    Private Shared hadDBError As Boolean = False
    ''' <summary>
    ''' Marks that the next record ProcessRetrievePDF receives is the file header, not file data.
    ''' </summary>
    Private Shared FirstReturn As Boolean = False
    Private Shared numOfReturns As Integer
    Private Shared prevPercent As Integer
    Private Shared holdRetreiveData As RetrievePDFData
    ''' <summary>
    ''' Each RetrievePDF call replaces this with a new form before showing it.
    ''' </summary>
    Private Shared _frmProgress As New frmProgress
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Class that represent attachment information set.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class AttachmentData
        ''' <summary>
        ''' These hold district, year and requisition number as the server returned them: 3, 4 and 6
        ''' characters sliced by ProcessGetAttachments.
        ''' </summary>
        Private _DistrictNumber, _FiscalYear, _ReqNumber As String
        Private _ReqHasAttachment As Boolean
        Private _ReqAttachmentPath As String
        ''' <summary>
        ''' Holds the two 60-character halves of a comment of up to 120 characters.
        ''' SetReqAttachmentComment fills both; the PO array works the same way.
        ''' </summary>
        Private _ReqAttachmentComment(1) As String

        Private _PONumber As String
        Private _POHasAttachment As Boolean
        Private _POAttachmentPath As String
        Private _POAttachmentComment(1) As String
        ''' <summary>
        ''' Every field starts blank or False. GetAttachments returns this state when the server
        ''' sends no usable record.
        ''' </summary>
        Public Sub New()
            _DistrictNumber = ""
            _FiscalYear = ""
            _ReqNumber = ""
            _ReqHasAttachment = False
            _ReqAttachmentPath = ""
            _ReqAttachmentComment(0) = ""
            _ReqAttachmentComment(1) = ""

            _PONumber = ""
            _POHasAttachment = False
            _POAttachmentPath = ""
            _POAttachmentComment(0) = ""
            _POAttachmentComment(1) = ""
        End Sub
        Friend Property DistrictNumber() As String
            Get
                Return _DistrictNumber
            End Get
            Set(ByVal value As String)
                _DistrictNumber = value
            End Set
        End Property

        Friend Property FiscalYear() As String
            Get
                Return _FiscalYear
            End Get
            Set(ByVal value As String)
                _FiscalYear = value
            End Set
        End Property

        Friend Property ReqNumber() As String
            Get
                Return _ReqNumber
            End Get
            Set(ByVal value As String)
                _ReqNumber = value
            End Set
        End Property

        Friend Property ReqHasAttachment() As Boolean
            Get
                Return _ReqHasAttachment
            End Get
            Set(ByVal value As Boolean)
                _ReqHasAttachment = value
            End Set
        End Property

        Friend Property ReqAttachmentPath() As String
            Get
                Return _ReqAttachmentPath
            End Get
            Set(ByVal value As String)
                _ReqAttachmentPath = value
            End Set
        End Property

        Friend ReadOnly Property ReqAttachmentComment() As String()
            Get
                ' Returns both halves only when the second half has non-blank text; otherwise it
                ' returns a new one-element array with just the first half. In the two-element
                ' case the internal array itself is returned, so changing an element changes the
                ' stored comment. For example, a 45-character comment yields one element.
                If _ReqAttachmentComment(1).Trim <> "" Then
                    Return _ReqAttachmentComment
                Else
                    Return New String() {_ReqAttachmentComment(0)}
                End If

            End Get
        End Property

        Friend Property PONumber() As String
            Get
                Return _PONumber
            End Get
            Set(ByVal value As String)
                _PONumber = value
            End Set
        End Property

        Friend Property POHasAttachment() As Boolean
            Get
                Return _POHasAttachment
            End Get
            Set(ByVal value As Boolean)
                _POHasAttachment = value
            End Set
        End Property

        Friend Property POAttachmentPath() As String
            Get
                Return _POAttachmentPath
            End Get
            Set(ByVal value As String)
                _POAttachmentPath = value
            End Set
        End Property

        Friend ReadOnly Property POAttachmentComment() As String()
            Get
                If _POAttachmentComment(1).Trim <> "" Then
                    Return _POAttachmentComment
                Else
                    Return New String() {_POAttachmentComment(0)}
                End If

            End Get
        End Property
        Friend Sub SetReqAttachmentComment(ByVal comment As String)
            ' After padding to 120, characters 1-60 become the first half and 61-120 the second,
            ' each trimmed. For example, a 75-character comment puts 1-60 first and 61-75 second.
            ' PadRight never shortens, so characters past 120 are dropped. A Nothing argument
            ' throws at PadRight.
            comment = comment.PadRight(120, " "c)
            _ReqAttachmentComment(0) = Mid(comment, 1, 60).Trim
            _ReqAttachmentComment(1) = Mid(comment, 61, 60).Trim
        End Sub
        Friend Sub SetPOAttachmentComment(ByVal comment As String)
            ' Same split as SetReqAttachmentComment, into the PO comment halves.
            comment = comment.PadRight(120, " "c)
            _POAttachmentComment(0) = Mid(comment, 1, 60).Trim
            _POAttachmentComment(1) = Mid(comment, 61, 60).Trim
        End Sub
    End Class
    ' Get Program Option Record

    Public Class ProgramOptionRecord

        ''' <summary>
        ''' The record layout depends on EntryPoint._MySocketProxy.ServerDataType, which FromString
        ''' and SIZE read at each use. A string must therefore be parsed while the proxy reports the
        ''' data type the server used.
        ''' </summary>
        Private _value As Databases.GLDSYS.PROGRAM_OPTION

        Public Sub New()
            _value = New Databases.GLDSYS.PROGRAM_OPTION(Nothing)
        End Sub

        Public Sub New(ByVal theString As String)
            Me.New()
            FromString(theString)
        End Sub

        Public ReadOnly Property Value() As Databases.GLDSYS.PROGRAM_OPTION
            Get
                Return _value
            End Get
        End Property

        ''' <summary>
        ''' SIZE is computed at each access rather than stored, so it follows the current
        ''' ServerDataType. ProcessGetProgOptionRecord uses it to split the cached reply.
        ''' </summary>
        Public Shared ReadOnly Property SIZE() As Integer
            Get
                Return Databases.GLDSYS.PROGRAM_OPTION.GetSize(EntryPoint._MySocketProxy.ServerDataType)
            End Get
        End Property

        Public Sub FromString(ByVal theString As String)
            ' The parsed record is the return value of FromString and replaces _value whole;
            ' nothing from the previous content is merged.
            _value = _value.FromString(theString, EntryPoint._MySocketProxy.ServerDataType)
        End Sub
    End Class

    Public Class GetProgOptionRecordParms

        Private _district As String
        Private _program As String

        Public Shared ReadOnly SIZE As Integer = 8

        Public Sub New(ByVal dist As String,
            ByVal program As String)
            _district = dist
            _program = program
        End Sub

        Public Overrides Function ToString() As String
            ' Builds the criteria from the district, asked for as a 2-wide field with '0' fill,
            ' and the program, a 6-wide field with space fill. The widths add up to SIZE, and SIZE
            ' only presets the builder's capacity.
            Dim stringBuilder As New System.Text.StringBuilder(SIZE)
            stringBuilder.Append(CoreRoutines.GetFixedLengthString(District, 2, "0"c, False))
            stringBuilder.Append(CoreRoutines.GetFixedLengthString(Program, 6, " "c, True))
            Return stringBuilder.ToString
        End Function

        Public ReadOnly Property District() As String
            Get
                Return _district
            End Get
        End Property

        Public ReadOnly Property Program() As String
            Get
                Return _program
            End Get
        End Property
    End Class


    'get vendor record
    Public Class VendorRecord

        Private _value As Databases.GLDSYS.VENDOR

        Public Sub New()
            _value = New Databases.GLDSYS.VENDOR(Nothing)
        End Sub

        Public Sub New(ByVal theString As String)
            Me.New()
            FromString(theString)
        End Sub

        Public ReadOnly Property Record() As Databases.GLDSYS.VENDOR
            Get
                Return _value
            End Get
        End Property

        Public Shared ReadOnly Property SIZE() As Integer
            Get
                Return Databases.GLDSYS.VENDOR.GetSize(EntryPoint._MySocketProxy.ServerDataType)
            End Get
        End Property

        Public Sub FromString(ByVal theString As String)
            _value = _value.FromString(theString, EntryPoint._MySocketProxy.ServerDataType)
        End Sub
    End Class

    Public Class GetVendorRecordParms

        Private _district As String
        Private _vendorNumber As String

        Public Shared ReadOnly SIZE As Integer = 8

        Public Sub New(ByVal dist As String,
            ByVal ipVendorNumber As String)
            _district = dist
            _vendorNumber = ipVendorNumber
        End Sub

        Public Overrides Function ToString() As String
            ' Unlike the program parameters, the vendor number is asked for with '0' fill and the
            ' same last flag as the district, giving a 2 + 6 character criteria.
            Dim stringBuilder As New System.Text.StringBuilder(SIZE)
            stringBuilder.Append(CoreRoutines.GetFixedLengthString(District, 2, "0"c, False))
            stringBuilder.Append(CoreRoutines.GetFixedLengthString(VendorNumber, 6, "0"c, False))
            Return stringBuilder.ToString
        End Function

        Public ReadOnly Property District() As String
            Get
                Return _district
            End Get
        End Property

        Public ReadOnly Property VendorNumber() As String
            Get
                Return _vendorNumber
            End Get
        End Property
    End Class

    Public Class VendorAddtlAddressRecord
        Private _diNo As String
        Private _vendorNumber As String
        Private _vendorAddressNumber As String
        Private _vendorName As String
        Private _vendorAddress1 As String
        Private _vendorAddress2 As String
        Private _vendorAddress3 As String
        Private _vendorCity As String
        Private _vendorState As String
        Private _vendorZIP As String
        Private _comment As String
        Private _type As String
        Private _parmData As String
        Private _auditDate As Date
        Private _auditID As String
        Private _auditTime As String
        ''' <summary>
        ''' 282 is where the last field read by FromString ends: audit time at offset 274, 8
        ''' characters long.
        ''' </summary>
        Public Shared ReadOnly SIZE As Integer = 282

        Public Sub New()
        End Sub

        Public Shared Function FromString(ByVal theString As String) As VendorAddtlAddressRecord
            ' A blank or short record gives Nothing instead of a partly filled object, and text
            ' past offset 282 is ignored. ProcessGetVendorAddtlAddressRecords copes with Nothing
            ' because reading the key then throws and is caught.
            If theString = String.Empty Then Return Nothing
            If theString.Length < SIZE Then Return Nothing

            Dim _record As New VendorAddtlAddressRecord
            With _record
                ' Zero-based Substring offsets laid end to end: 0-1 district, 2-7 vendor, 8-9
                ' address number, then name and three address lines of 30 each, city 18, state 2,
                ' ZIP 10, comment 50, type 2, parameter data 50, audit date 8, audit ID 4. Fields
                ' keep their padding; only FormattedAddress trims them.
                ._diNo = theString.Substring(0, 2)
                ._vendorNumber = theString.Substring(2, 6)
                ._vendorAddressNumber = theString.Substring(8, 2)
                ._vendorName = theString.Substring(10, 30)
                ._vendorAddress1 = theString.Substring(40, 30)
                ._vendorAddress2 = theString.Substring(70, 30)
                ._vendorAddress3 = theString.Substring(100, 30)
                ._vendorCity = theString.Substring(130, 18)
                ._vendorState = theString.Substring(148, 2)
                ._vendorZIP = theString.Substring(150, 10)
                ._comment = theString.Substring(160, 50)
                ._type = theString.Substring(210, 2)
                ._parmData = theString.Substring(212, 50)
                ._auditDate = getDateFromCCYYMMDDString(theString.Substring(262, 8))
                ._auditID = theString.Substring(270, 4)
                Dim _auditTimeInt As Integer
                ' TryParse's result is not checked, so a non-numeric time leaves _auditTimeInt at
                ' 0, and that 0 is what gets formatted.
                Integer.TryParse(theString.Substring(274, 8), _auditTimeInt)
                ._auditTime = HPTimetoStrMulti(_auditTimeInt, "HH:mm:ss")
            End With
            Return _record
        End Function

        Public ReadOnly Property FormattedAddress() As String
            Get
                'Format Address Block on Single lines
                Dim _formattedAddress As New System.Text.StringBuilder
                ' The name always gets its own line, and each address line is added only when
                ' non-blank. City, state and ZIP share the last line as "City, ST ZIP". For
                ' example, city "TOWN", blank state and ZIP "12345": "TOWN, " is appended, the
                ' trailing comma and space are removed, one space is added, and the line ends
                ' "TOWN 12345".
                With _formattedAddress
                    .AppendLine(Trim(VendorName))
                    If String.IsNullOrEmpty(Trim(VendorAddress1)) = False Then .AppendLine(VendorAddress1.Trim)
                    If String.IsNullOrEmpty(Trim(VendorAddress2)) = False Then .AppendLine(VendorAddress2.Trim)
                    If String.IsNullOrEmpty(Trim(VendorAddress3)) = False Then .AppendLine(VendorAddress3.Trim)
                    If String.IsNullOrEmpty(Trim(VendorCity)) = False Then
                        .Append(VendorCity.Trim)
                        .Append(", ")
                    End If
                    If String.IsNullOrEmpty(Trim(VendorState)) = False Then
                        .Append(VendorState.Trim)
                        .Append(" ")
                    Else
                        'Remove Comma
                        Try
                            ' Remove throws when the builder holds fewer than two characters; the
                            ' empty Catch lets the rest of the address be built.
                            .Remove(.Length - 2, 2)
                            .Append(" ")
                        Catch ex As Exception
                        End Try
                    End If

                    If String.IsNullOrEmpty(Trim(VendorZIP)) = False Then
                        .Append(VendorZIP.Trim)
                    End If
                End With
                Return _formattedAddress.ToString
            End Get
        End Property
        Public ReadOnly Property AuditDate() As Date
            Get
                Return _auditDate
            End Get
        End Property
        Public ReadOnly Property AuditID() As String
            Get
                Return _auditID
            End Get
        End Property
        Public ReadOnly Property AuditTime() As String
            Get
                Return _auditTime
            End Get
        End Property

        Public ReadOnly Property [Comment]() As String
            Get
                Return Me._comment
            End Get
        End Property
        Public ReadOnly Property DiNo() As String
            Get
                Return Me._diNo
            End Get
        End Property
        Public ReadOnly Property ParmData() As String
            Get
                Return Me._parmData
            End Get
        End Property
        Public ReadOnly Property Type() As String
            Get
                Return Me._type
            End Get
        End Property

        Public ReadOnly Property VendorAddress1() As String
            Get
                Return Me._vendorAddress1
            End Get
        End Property

        Public ReadOnly Property VendorAddress2() As String
            Get
                Return Me._vendorAddress2
            End Get
        End Property

        Public ReadOnly Property VendorAddress3() As String
            Get
                Return Me._vendorAddress3
            End Get
        End Property

        Public ReadOnly Property VendorAddressNumber() As String
            Get
                Return Me._vendorAddressNumber
            End Get
        End Property

        Public ReadOnly Property VendorCity() As String
            Get
                Return Me._vendorCity
            End Get
        End Property

        Public ReadOnly Property VendorName() As String
            Get
                Return Me._vendorName
            End Get
        End Property

        Public ReadOnly Property VendorNumber() As String
            Get
                Return Me._vendorNumber
            End Get
        End Property

        Public ReadOnly Property VendorState() As String
            Get
                Return Me._vendorState
            End Get
        End Property
        Public ReadOnly Property VendorZIP() As String
            Get
                Return Me._vendorZIP
            End Get
        End Property
    End Class

    Public Class GetVendorAddtlAddressRecordParms

        Private _district As String
        Private _vendorNumber As String
        Private _vendorAddressNumber As String

        Public Shared ReadOnly SIZE As Integer = 8

        Public Sub New(ByVal ipDist As String,
            ByVal ipVendorNumber As String,
            ByVal ipVendorAddressNumber As String)
            _district = ipDist
            _vendorNumber = ipVendorNumber
            _vendorAddressNumber = ipVendorAddressNumber
        End Sub

        ''' <summary>
        ''' Produces 10 characters: district 2 and vendor 6 with '0' fill, then the address number
        ''' as a 2-wide '0'-filled field. If the address number is blank or Nothing (Trim turns
        ''' Nothing into an empty string), two spaces go there instead. SIZE only sets the builder's
        ''' starting capacity and does not cut the result.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim stringBuilder As New System.Text.StringBuilder(SIZE)
            With stringBuilder
                .Append(CoreRoutines.GetFixedLengthString(District, 2, "0"c, False))
                .Append(CoreRoutines.GetFixedLengthString(VendorNumber, 6, "0"c, False))
                If String.IsNullOrEmpty(Trim(VendorAddressNumber)) = False Then
                    .Append(CoreRoutines.GetFixedLengthString(VendorAddressNumber, 2, "0"c, False))
                Else
                    .Append(Space(2))
                End If

            End With

            Return stringBuilder.ToString
        End Function

        Public ReadOnly Property District() As String
            Get
                Return _district
            End Get
        End Property
        Public ReadOnly Property VendorAddressNumber() As String
            Get
                Return _vendorAddressNumber
            End Get
        End Property
        Public ReadOnly Property VendorNumber() As String
            Get
                Return _vendorNumber
            End Get
        End Property
    End Class

    Public Class DIYRPOXDSettings
        ''' <summary>
        ''' All flags start True and both years blank. When GetDIYRPOXDRecord receives no record,
        ''' FromString never runs and callers see these defaults.
        ''' </summary>
        Private _ActiveFlag As Boolean = True
        Private _ReqActiveFlag As Boolean = True
        Private _AddEnabledFlag As Boolean = True
        Private _UpdateEnabledFlag As Boolean = True
        Private _QueueMangEnabledFlag As Boolean = True
        Private _CurrentYear As String = ""
        Private _ToggleYear As String = ""
        Private _AddErrorFlag As String
        Private _ChangeErrorFlag As String
        Private _QueueMangErrorFlag As String
        Private _WarningMsg As String


        Public Sub New()
        End Sub


        Public ReadOnly Property ReqMaintEnabled() As Boolean
            Get
                Return _ReqActiveFlag
            End Get
        End Property
        Public ReadOnly Property CanAddReq() As Boolean
            Get
                Return _AddEnabledFlag
            End Get
        End Property
        ''' <summary>
        ''' Returns the raw character from position 3, or "H" when position 2 is not "Y". It is
        ''' Nothing until FromString runs.
        ''' </summary>
        Public ReadOnly Property CanAddReqErrorType() As String
            Get
                Return _AddErrorFlag
            End Get

        End Property
        Public ReadOnly Property CanUpdateRec() As Boolean
            Get
                Return _UpdateEnabledFlag
            End Get
        End Property
        Public ReadOnly Property CanUpdateReqErrorType() As String
            Get
                Return _ChangeErrorFlag
            End Get
        End Property

        Public ReadOnly Property QueueManagmentEnabled() As Boolean
            Get
                Return _QueueMangEnabledFlag
            End Get
        End Property
        Public ReadOnly Property QueueMangErrorType() As String
            Get
                Return _QueueMangErrorFlag
            End Get

        End Property


        Public ReadOnly Property WarningMessage() As String
            Get
                Return _WarningMsg
            End Get

        End Property
        Public ReadOnly Property ToggleYearsEnabled() As Boolean
            Get
                ' True only when both years are non-blank after trimming. A record of 7 characters
                ' or fewer leaves the toggle year empty, so this is then False.
                If _CurrentYear.Trim <> "" And _ToggleYear.Trim <> "" Then Return True
                Return False
            End Get

        End Property
        Public ReadOnly Property CurrentYear() As String
            Get
                Return _CurrentYear
            End Get

        End Property
        Public ReadOnly Property ToggleYear() As String
            Get
                Return _ToggleYear
            End Get

        End Property
        ''' <summary>
        ''' Reads one-character flags by 1-based position: 1 active, 2 requisition maintenance, 3
        ''' add, 4 update, 5 queue management. The current year follows at 6-7, the toggle year at
        ''' 8-9 and a 20-character warning at 10-29. A flag is True only for "Y". A record shorter
        ''' than a position yields an empty Mid result, so that flag becomes False.
        ''' </summary>
        Public Sub FromString(ByVal theString As String)

            Try
                If Mid(theString, 1, 1) = "Y" Then
                    _ActiveFlag = True
                Else
                    _ActiveFlag = False
                End If
            Catch ex As Exception
                _ActiveFlag = False
            End Try
            Try
                If Mid(theString, 3, 1) = "Y" Then
                    _AddEnabledFlag = True
                Else
                    _AddEnabledFlag = False
                End If
                ' The error type keeps the raw character: "Y" when adding is allowed, otherwise
                ' whatever the server sent.
                _AddErrorFlag = Mid(theString, 3, 1)
            Catch ex As Exception
                _AddEnabledFlag = False
            End Try
            Try
                If Mid(theString, 4, 1) = "Y" Then
                    _UpdateEnabledFlag = True
                Else
                    _UpdateEnabledFlag = False
                End If
                _ChangeErrorFlag = Mid(theString, 4, 1)
            Catch ex As Exception
                _UpdateEnabledFlag = False
            End Try

            ' Reading position 2 after positions 3 and 4 matters. When position 2 is not "Y", it
            ' forces add and update off and sets both error types to "H", overriding positions 3
            ' and 4. For example, "YNYYY" gives CanAddReq False with error type "H", while "YYYNY"
            ' gives CanAddReq True with "Y" and CanUpdateRec False with "N".
            Try
                If Mid(theString, 2, 1) = "Y" Then
                    _ReqActiveFlag = True
                Else
                    _ReqActiveFlag = False
                    _AddEnabledFlag = False
                    _UpdateEnabledFlag = False
                    _ChangeErrorFlag = "H"
                    _AddErrorFlag = "H"
                End If
            Catch ex As Exception
                _ReqActiveFlag = False
                _AddEnabledFlag = False
                _UpdateEnabledFlag = False
                _ChangeErrorFlag = "H"
                _AddErrorFlag = "H"
            End Try
            Try
                If Mid(theString, 5, 1) = "Y" Then
                    _QueueMangEnabledFlag = True
                Else
                    _QueueMangEnabledFlag = False
                End If
                _QueueMangErrorFlag = Mid(theString, 5, 1)
            Catch ex As Exception
                _QueueMangEnabledFlag = False
            End Try
            Try
                _CurrentYear = Mid(theString, 6, 2)
            Catch ex As Exception
                _CurrentYear = ""
            End Try
            Try
                _ToggleYear = Mid(theString, 8, 2)
            Catch ex As Exception
                _ToggleYear = ""
            End Try
            ' This line sits outside any Try. Mid returns a shorter or empty string when the
            ' record ends before position 29.
            _WarningMsg = Mid(theString, 10, 20)

        End Sub
    End Class
    Public Class CSSFOptionRecord

        Private _value As Databases.GLDSYS.CSSF_OPTION

        Public Sub New()
            _value = New Databases.GLDSYS.CSSF_OPTION(Nothing)
        End Sub

        Public Sub New(ByVal theString As String)
            Me.New()
            FromString(theString)
        End Sub

        Public Shared ReadOnly Property SIZE() As Integer
            Get
                ' Same pattern as ProgramOptionRecord.SIZE, over the CSSF_OPTION layout for the
                ' current ServerDataType.
                Return Databases.GLDSYS.CSSF_OPTION.GetSize(EntryPoint._MySocketProxy.ServerDataType)
            End Get
        End Property

        Public Sub FromString(ByVal theString As String)
            _value = _value.FromString(theString, EntryPoint._MySocketProxy.ServerDataType)
        End Sub


        Public ReadOnly Property Value() As Databases.GLDSYS.CSSF_OPTION
            Get
                Return _value
            End Get
        End Property

    End Class
    Public Class LocationData
        ''' <summary>
        ''' ProcessGetLocationRecord fills this with one entry per record of a status 03 reply. When
        ''' no records arrive it stays as the caller passed it.
        ''' </summary>
        Public Records() As LocationRecord = Nothing
        Public DBError As String = ""
        Public District As String = ""
        Public LocNumber As String = ""
        Private holdDist As String = ""

        ''' <summary>
        ''' GetLocationRecord copies District into this after each call.
        ''' </summary>
        Public Property CurrentDist() As String
            Get
                Return holdDist
            End Get
            Set(ByVal value As String)
                holdDist = value
            End Set
        End Property


        ''' <summary>
        ''' Builds the 27-character criteria: district zero-padded to 3 at position 1 and location
        ''' number space-padded to 4 at position 4; positions 8-27 stay blank. For example, District
        ''' "5" and LocNumber "12" give "005", "12" plus two spaces, then 20 spaces. The Mid
        ''' statement never changes the string's length, so longer values are cut to their field
        ''' width.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim tempString As String = ""

            ' Create and clear the record string
            tempString = tempString.PadRight(27, CChar(" "))

            ' Add search term to record
            Mid(tempString, 1, 3) = District.PadLeft(3, "0"c)
            Mid(tempString, 4, 4) = LocNumber.PadRight(4, CChar(" "))
            Return tempString

        End Function
        Public Class LocationRecord
            Public District As String
            Public No As String
            Public Name As String
            Public Abbreviation As String
            Public Display As String
            Public Description As String

            Public Sub New()
            End Sub

            ''' <summary>
            ''' 1-based fields: district 1-3, number 4-7, name 8-37, abbreviation 38-45. Description
            ''' and Display combine the untrimmed number with the trimmed name: number "0012" and
            ''' name "CENTRAL OFFICE" give "0012 - CENTRAL OFFICE" and "CENTRAL OFFICE (0012)".
            ''' </summary>
            Public Sub FromString(ByVal holdValue As String)
                Try
                    District = Mid(holdValue, 1, 3)
                    No = Mid(holdValue, 4, 4)
                    Name = Mid(holdValue, 8, 30)
                    Abbreviation = Mid(holdValue, 38, 8)
                    Description = No & " - " & Name.Trim
                    Display = Name.Trim & " (" & No & ")"
                Catch ex As Exception
                End Try
            End Sub

        End Class
    End Class
    Public Class PDFData
        Public Records() As PDFReturnData = Nothing
        Public DBError As String = ""
        Public District As String = ""
        Public PONumber As String = ""
        Public POYear As String = ""
        Public RecType As String = ""

        ''' <summary>
        ''' Builds the 34-character criteria: district zero-padded to 3 at 1, PO number zero-padded
        ''' to 6 at 4, year at 10-13 and record type at 14; the rest stays blank. For example,
        ''' District "5" and PONumber "123" fill positions 1-9 with "005000123". An empty RecType
        ''' leaves position 14 a space, because the Mid statement replaces no more characters than
        ''' the value has.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim tempString As String = ""

            ' Create and clear the record string
            tempString = tempString.PadRight(34, CChar(" "))

            ' Add search term to record
            Mid(tempString, 1, 3) = District.PadLeft(3, "0"c)
            Mid(tempString, 4, 6) = PONumber.PadLeft(6, "0"c)
            Mid(tempString, 10, 4) = POYear
            Mid(tempString, 14, 1) = RecType

            Return tempString

        End Function
        Public Class PDFReturnData
            Public Key As String
            Public FY As String
            Public DocID As String
            Public DocDate As String
            Public DocDesc As String
            Public FileType As String
            Public UploadDate As String
            Public TimesViewed As String
            Public UserID As String
            Public LastViewDate As String
            Public LastViewTime As String
            Public PageCount As String

            Public Sub New()
            End Sub

            ''' <summary>
            ''' 1-based layout: key 1-9, fiscal year 10-13, document ID 14-22, document date 23-32,
            ''' description 33-92, file type 93-96, upload date 97-106, times viewed 107-110, user
            ''' 111-140, last view date 141-150, last view time 151-155, page count 159-162.
            ''' Positions 156-158 are not read, and values keep their padding.
            ''' </summary>
            Public Sub FromString(ByVal holdValue As String)
                Try
                    Key = Mid(holdValue, 1, 9)
                    FY = Mid(holdValue, 10, 4)
                    DocID = Mid(holdValue, 14, 9)
                    DocDate = Mid(holdValue, 23, 10)
                    DocDesc = Mid(holdValue, 33, 60)
                    FileType = Mid(holdValue, 93, 4)
                    UploadDate = Mid(holdValue, 97, 10)
                    TimesViewed = Mid(holdValue, 107, 4)
                    UserID = Mid(holdValue, 111, 30)
                    LastViewDate = Mid(holdValue, 141, 10)
                    LastViewTime = Mid(holdValue, 151, 5)
                    PageCount = Mid(holdValue, 159, 4)
                Catch ex As Exception
                End Try
            End Sub
        End Class
    End Class

    Private Class PDFRecComparer
        Implements IComparer(Of Object)

        ''' <summary>
        ''' Orders PDF entries by DocID read as an integer, so "12" sorts after "3", where a string
        ''' comparison would put it first. A DocID that does not convert, a Nothing entry or an
        ''' object of another type counts as 0. Any other exception makes the outer Catch report the
        ''' pair as equal.
        ''' </summary>
        Public Function Compare(ByVal x As Object,
                                ByVal y As Object) As Integer Implements System.Collections.Generic.IComparer(Of Object).Compare
            Try
                Dim iX As Integer = 0
                Dim iY As Integer = 0

                ' Check for null values

                Try
                    iX = CType(CType(x, PDFData.PDFReturnData).DocID, Integer)
                Catch
                End Try

                Try
                    iY = CType(CType(y, PDFData.PDFReturnData).DocID, Integer)
                Catch
                End Try


                If IsNothing(iX) And IsNothing(iY) Then Return 0
                If IsNothing(iX) Then Return -1
                If IsNothing(iY) Then Return 1

                ' Compare values
                If iX < iY Then
                    Return -1
                ElseIf iX = iY Then
                    Return 0
                Else
                    Return 1
                End If

            Catch ex As Exception

                Return 0

            End Try

        End Function
    End Class

    Public Class RetrievePDFData
        Public District As String = ""
        Public DocID As String = ""
        Public Year As String = ""
        Public DocKey As String = ""
        Public DocType As String = ""

        ''' <summary>
        ''' AddHeaderInformation sets these from the first record of a download. holdFileSize is the
        ''' expected total that PercentComplete divides by.
        ''' </summary>
        Private holdFileType As String = ""
        Private holdFileSize As Integer = 0
        Private holdFileSizeLoaded As Integer = 0
        ''' <summary>
        ''' Holds the data records in arrival order; FileAsString joins them unchanged.
        ''' </summary>
        Private holdRecords() As String = Nothing

        ''' <summary>
        ''' Uses the file type taken from the header, so before the first record arrives the name
        ''' ends in a bare ".".
        ''' </summary>
        Public Function FileName() As String
            Return DocID & "." & holdFileType
        End Function

        Public Function FileAsString() As String
            If IsNothing(holdRecords) Then Return ""
            Dim sTemp As New System.Text.StringBuilder
            For i As Integer = 0 To UBound(holdRecords)
                sTemp.Append(holdRecords(i))
            Next i
            Return sTemp.ToString
        End Function
        ''' <summary>
        ''' Grows the array by one element per record, and ReDim Preserve copies it each time. The
        ''' order of calls is the order of the file.
        ''' </summary>
        Public Sub AddFileString(ByVal pData As String)
            Try
                If IsNothing(holdRecords) Then
                    ReDim holdRecords(0)
                    holdRecords(0) = pData
                Else
                    Dim holdU As Integer = UBound(holdRecords) + 1
                    ReDim Preserve holdRecords(holdU)
                    holdRecords(holdU) = pData
                End If
            Catch
            End Try
        End Sub
        ''' <summary>
        ''' The header record holds the file type at 1-4 (trimmed, with PDFX replaced) and the total
        ''' file size as a number at 5-17. A size that does not convert leaves holdFileSize at its
        ''' earlier value, which is 0 on a new object.
        ''' </summary>
        Public Sub AddHeaderInformation(ByVal pData As String)
            Try
                holdFileType = Mid(pData, 1, 4).Trim
                If holdFileType = "PDFX" Then holdFileType = "PDF "
                Try
                    holdFileSize = CType(Mid(pData, 5, 13).Trim, Integer)
                Catch
                End Try
            Catch
            End Try
        End Sub
        ''' <summary>
        ''' Adds the record size to a running total and returns total / size * 100, plus 0.5,
        ''' converted to Integer. For example, size 3000 and one 1000-character record give 33.33 +
        ''' 0.5 = 33.83, returned as 34. CType rounds halves to even: 25.5 becomes 26 and 24.5
        ''' becomes 24. With size 0 the division gives Infinity or NaN, the conversion throws, and 0
        ''' is returned.
        ''' </summary>
        Public Function PercentComplete(ByVal pRecSize As Integer) As Integer
            Try
                holdFileSizeLoaded += pRecSize
                Return CType((holdFileSizeLoaded / holdFileSize * 100.0) + 0.5, Integer)
            Catch
                Return 0
            End Try

        End Function
        ''' <summary>
        ''' Builds the 46-character criteria: district zero-padded to 3 at 1, DocID 9 at 4, year 4
        ''' at 13, DocKey 9 at 17, DocType 1 at 26, blanks after. A Nothing field makes PadRight
        ''' throw, and the Catch returns the string filled up to that point.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim tempString As String = ""

            ' Create and clear the record string
            Try
                tempString = tempString.PadRight(46, CChar(" "))

                ' Add search term to record
                Mid(tempString, 1, 3) = District.PadLeft(3, "0"c)
                Mid(tempString, 4, 9) = DocID.PadRight(9, CChar(" "))
                Mid(tempString, 13, 4) = Year
                Mid(tempString, 17, 9) = DocKey.PadRight(9, CChar(" "))
                Mid(tempString, 26, 1) = DocType.PadRight(1, CChar(" "))
            Catch
            End Try

            Return tempString

        End Function
        Public Sub New()
        End Sub
    End Class


    Public Class FAData
        Public Records() As FAObjectRanges = Nothing
        Public DBError As String = ""
        Public District As String = ""
        Public FiscalYear As String

        ''' <summary>
        ''' Builds the 27-character criteria with district at 1-3 and fiscal year at 4-7; positions
        ''' 8-27 stay blank.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim tempString As String = ""

            ' Create and clear the record string
            tempString = tempString.PadRight(27, CChar(" "))

            ' Add search term to record
            Mid(tempString, 1, 3) = District.PadLeft(3, "0"c)
            Mid(tempString, 4, 4) = FiscalYear
            Return tempString

        End Function
        Public Class FAObjectRanges
            Public FromValue As Integer
            Public ToValue As Integer

            Public Sub New()
            End Sub

            ''' <summary>
            ''' Reads two 8-digit integers at 1-8 and 9-16; "0000100000001999" gives 1000 to 1999.
            ''' If the first does not convert, the second is never read and both keep their earlier
            ''' values, 0 on a new object.
            ''' </summary>
            Public Sub FromString(ByVal holdValue As String)
                Try
                    FromValue = CType(Mid(holdValue, 1, 8), Integer)
                    ToValue = CType(Mid(holdValue, 9, 8), Integer)
                Catch ex As Exception
                End Try
            End Sub

        End Class
    End Class
    ' CanCopy

    Public Class POCOPYData
        ''' <summary>
        ''' Validate sends "N" and Update sends "Y" at position 14 of the criteria. FromString
        ''' parses only replies to Validate.
        ''' </summary>
        Public Enum CopyMode
            Validate
            Update
        End Enum

        Public DBError As String = ""
        Public District As String = ""
        Public FiscalYear As String = ""
        Public PONumber As String = ""
        Public CallingMode As CopyMode = CopyMode.Validate
        Public CallingReqNumber As String = "000000"
        Public ValidationSuccessful As Boolean = False
        Public Records() As AccountBuffer = Nothing
        Public ReturnedReqNumber As String = ""

        Public Class AccountBuffer
            Public AcctClass, EncumberdAmount, CurrentBalance As String
            Public Sub New()
            End Sub
        End Class

        ''' <summary>
        ''' Reads CallingMode and writes Records through the shared holdPOCopyData, but writes
        ''' ValidationSuccessful and ReturnedReqNumber to Me. CanCopyPO stores this same instance in
        ''' holdPOCopyData, and any other caller needs that field to point at this object. In Update
        ''' mode the reply is ignored.
        ''' </summary>
        Public Sub FromString(ByVal holdData As String)
            Select Case holdPOCopyData.CallingMode
                Case CopyMode.Validate
                    If Mid(holdData, 1, 1) = "Y" Then
                        ValidationSuccessful = True
                    Else
                        ValidationSuccessful = False
                    End If
                    ' 1-based layout: position 1 is "Y" or not, 2-3 the number of account buffers,
                    ' 4-9 the returned requisition number, with buffers from position 71.
                    ReturnedReqNumber = Mid(holdData, 4, 6)
                    Dim totalAcctBuffers As Integer = 0
                    Try
                        totalAcctBuffers = CType(Mid(holdData, 2, 2), Integer)
                    Catch ex As Exception
                    End Try
                    ' Each buffer is 70 characters: account class 50, encumbered amount 10,
                    ' current balance 10. For example, a count of "02" reads buffer 0 from 71-140
                    ' and buffer 1 from 141-210. A count that is not a number stays 0, and Records
                    ' keeps what it held.
                    If totalAcctBuffers > 0 Then
                        Dim curPos As Integer = 71
                        Dim curIndex As Integer = -1
                        For i As Integer = 1 To totalAcctBuffers
                            curIndex += 1
                            ' Resizing up from index 0 rebuilds Records on each message, so after
                            ' the loop it holds exactly this message's buffers.
                            ReDim Preserve holdPOCopyData.Records(curIndex)
                            holdPOCopyData.Records(curIndex) = New AccountBuffer
                            holdPOCopyData.Records(curIndex).AcctClass = Mid(holdData, curPos, 50)
                            holdPOCopyData.Records(curIndex).EncumberdAmount = Mid(holdData, curPos + 50, 10)
                            holdPOCopyData.Records(curIndex).CurrentBalance = Mid(holdData, curPos + 60, 10)
                            curPos += 70
                        Next i
                    End If
                Case Else
            End Select
        End Sub

        ''' <summary>
        ''' Builds the 40-character criteria: district 3 at 1, fiscal year 4 at 4, PO number 6 at 8,
        ''' "Y" for Update or "N" for Validate at 14, and the calling requisition number 6 at 15.
        ''' The PO number is not padded, so a shorter value leaves blanks after it.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim tempString As String = ""

            ' Create and clear the record string
            tempString = tempString.PadRight(40, CChar(" "))

            ' Add search term to record
            Mid(tempString, 1, 3) = District.PadLeft(3, "0"c)
            Mid(tempString, 4, 4) = FiscalYear
            Mid(tempString, 8, 6) = PONumber
            If CallingMode = CopyMode.Update Then
                Mid(tempString, 14, 1) = "Y"
            Else
                Mid(tempString, 14, 1) = "N"
            End If
            Mid(tempString, 15, 6) = CallingReqNumber

            Return tempString

        End Function


    End Class
    Public Class POUNCOPYData
        Public Enum CopyMode
            Validate
            Update
        End Enum

        Public DBError As String = ""
        Public District As String = ""
        Public FiscalYear As String = ""
        Public PONumber As String = ""
        Public CallingMode As CopyMode = CopyMode.Validate
        Public ValidationSuccessful As Boolean = False
        Public Records() As AccountBuffer = Nothing

        Public Class AccountBuffer
            Public AcctClass, EncumberdAmount, CurrentBalance As String
            Public Sub New()
            End Sub
        End Class

        ''' <summary>
        ''' Same parse as POCOPYData.FromString, minus the returned requisition number. It works
        ''' through holdPOUNCopyData, which CanUnCopyPO points at this object.
        ''' </summary>
        Public Sub FromString(ByVal holdData As String)
            Select Case holdPOUNCopyData.CallingMode
                Case CopyMode.Validate
                    If Mid(holdData, 1, 1) = "Y" Then
                        ValidationSuccessful = True
                    Else
                        ValidationSuccessful = False
                    End If
                    Dim totalAcctBuffers As Integer = 0
                    Try
                        totalAcctBuffers = CType(Mid(holdData, 2, 2), Integer)
                    Catch ex As Exception
                    End Try
                    If totalAcctBuffers > 0 Then
                        Dim curPos As Integer = 71
                        Dim curIndex As Integer = -1
                        For i As Integer = 1 To totalAcctBuffers
                            curIndex += 1
                            ReDim Preserve holdPOUNCopyData.Records(curIndex)
                            holdPOUNCopyData.Records(curIndex) = New AccountBuffer
                            holdPOUNCopyData.Records(curIndex).AcctClass = Mid(holdData, curPos, 50)
                            holdPOUNCopyData.Records(curIndex).EncumberdAmount = Mid(holdData, curPos + 50, 10)
                            holdPOUNCopyData.Records(curIndex).CurrentBalance = Mid(holdData, curPos + 60, 10)
                            curPos += 70
                        Next i
                    End If
                Case Else
            End Select
        End Sub

        ''' <summary>
        ''' Builds a 34-character criteria that matches POCOPYData's first 14 positions, without the
        ''' calling requisition number.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim tempString As String = ""

            ' Create and clear the record string
            tempString = tempString.PadRight(34, CChar(" "))

            ' Add search term to record
            Mid(tempString, 1, 3) = District.PadLeft(3, "0"c)
            Mid(tempString, 4, 4) = FiscalYear
            Mid(tempString, 8, 6) = PONumber
            If CallingMode = CopyMode.Update Then
                Mid(tempString, 14, 1) = "Y"
            Else
                Mid(tempString, 14, 1) = "N"
            End If

            Return tempString

        End Function


    End Class
    Public Class ControlNumberData
        Public DBError As String = ""
        Public ControlNumber As String = ""
        Public RequistionNumber As String = ""
        Public ValidationSuccessful As Boolean = False
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Builds an in-use message in DBError when the reply's position 1 is "Y" and either this
        ''' object has no requisition number or the requisition at 9-14 differs from it. It also
        ''' sets the shared hadDBError, which makes ValidControlNumber return False. Layout:
        ''' district 2-4, year 5-8, requisition 9-14, PO 15-20. For example, requisition "000123"
        ''' and a "Y" reply naming "000123" give no message; the same reply for "000999" does.
        ''' </summary>
        Public Sub FromString(ByVal holdData As String)
            ' Cleared first so a message from an earlier reply does not carry over.
            DBError = ""
            Try
                If RequistionNumber.Trim = "" Then
                    If Mid(holdData, 1, 1) = "Y" Then
                        DBError &= "Control # " & ControlNumber.PadRight(10, " "c)
                        DBError &= " is in use by Dist: " & Mid(holdData, 2, 3)
                        DBError &= " Yr: " & Mid(holdData, 5, 4)
                        DBError &= " Req#: " & Mid(holdData, 9, 6)
                        DBError &= " PO#: " & Mid(holdData, 15, 6)
                        hadDBError = True
                    End If
                ElseIf Mid(holdData, 1, 1) = "Y" Then
                    If RequistionNumber <> Mid(holdData, 9, 6) Then
                        DBError &= "Control # " & ControlNumber.PadRight(10, " "c)
                        DBError &= " is in use by Dist: " & Mid(holdData, 2, 3)
                        DBError &= " Yr: " & Mid(holdData, 5, 4)
                        DBError &= " Req#: " & Mid(holdData, 9, 6)
                        DBError &= " PO#: " & Mid(holdData, 15, 6)
                        hadDBError = True
                    End If
                End If

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Builds the 30-character criteria holding only the control number, space-padded to 10 at
        ''' positions 1-10.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim tempString As String = ""

            ' Create and clear the record string
            tempString = tempString.PadRight(30, CChar(" "))

            ' Add search term to record
            Mid(tempString, 1, 10) = ControlNumber.PadRight(10, CChar(" "))

            Return tempString

        End Function
    End Class


#Region "Begin Server Calls"

    ''' <summary>
    ''' Fetches the attachment record for a requisition and optional PO. The returned AttachmentData
    ''' has blank fields when nothing usable comes back. The ByRef mySocket argument is overwritten
    ''' with EntryPoint._MySocketProxy, and that proxy is the socket actually used.
    ''' </summary>
    Friend Shared Function GetAttachments(ByRef mySocket As TELTANORSocketProxy,
                                                ByVal District As String,
                                                ByVal FiscalYear As String,
                                                ByVal ReqNo As String,
                                                ByVal PONo As String
                                               ) As AttachmentData
        'Initialize the socket and server call back
        Dim CriteriaStr As String = ""
        ' Builds the 39-character criteria: district zero-padded to 3 at 1, four-digit fiscal year
        ' at 4, requisition 6 at 8, PO number 6 at 14. A two-character year is widened by
        ' GetFourDigitYear first.
        CriteriaStr = CriteriaStr.PadRight(39, " "c)
        Mid(CriteriaStr, 1, 3) = District.PadLeft(3, "0"c)
        If FiscalYear.Length = 2 Then
            Mid(CriteriaStr, 4, 4) = GetFourDigitYear(FiscalYear)
        Else
            Mid(CriteriaStr, 4, 4) = FiscalYear
        End If

        Mid(CriteriaStr, 8, 6) = ReqNo
        ' A PO of "000000" leaves positions 14-19 blank instead of sending the zeros.
        If PONo = "000000" Then
        Else
            Mid(CriteriaStr, 14, 6) = PONo
        End If
        ' Waits out any call still in flight, keeping window messages flowing; that call's handler
        ' or HandleTimeout clears the flag.
        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While
        ' Claims the shared flag before touching _SCB, so no other call here reconfigures it until
        ' the handler or HandleTimeout releases it.
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetAttachments
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New ServerTaskInfo("GLD",
                                            "GLPXCM",
                                            "GENERAL"
                                           )
        Dim myCmdInfo As ServerCommandInfo = (New ServerCommandInfo(mySocket.TaskInfo,
                "07",
                "01",
                "00",
                "N",
                CriteriaStr
               ))
        ' Created before sending so the handler has an object to fill. If the reply is not usable,
        ' this blank object is returned.
        attachements = New AttachmentData
        With mySocket
            .CommandInfo = myCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        ' Ends when ProcessGetAttachments sees command 07 option 01, or when HandleTimeout runs.
        While _IsProcessing
            Application.DoEvents()
        End While


        Try
            ' Detached after the wait so later replies for other calls do not reach this handler.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetAttachments
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try

        Return attachements
    End Function

    ''' <summary>
    ''' Acts only on command 07 option 01; other notifications are ignored and leave the caller
    ''' waiting. The cached reply is split by the record size in strRec_Size, and only a status 03
    ''' reply with exactly one record fills the object.
    ''' </summary>
    Private Shared Sub ProcessGetAttachments(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim strRecs() As String
        Dim strIndexRecs() As String


        If MH.strCmd = "07" And MH.strOption = "01" Then
            ' Gets Data
            strRecs = _SCB.Records
            ' An empty cache ends the wait with the AttachmentData still blank.
            If strRecs(LBound(strRecs)) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If

            ' Splits the records into the array
            strIndexRecs = SplitRecords(strRecs, CInt(MH.strRec_Size))

            ' Store retrieved data in the properties

            Try
                Select Case MH.strStatus

                    Case "03"

                        ' Checks to make sure the records was loaded
                        If strIndexRecs.Length = 1 Then
                            With attachements
                                ' 1-based layout: district 1-3, year 4-7, requisition 8-13,
                                ' requisition flag 14, path 15-114, comment 115-234, PO 235-240,
                                ' PO flag 241, PO path 242-341, PO comment 342-461. Paths keep
                                ' their padding; the Set methods split and trim the comments.
                                .DistrictNumber = Mid(strIndexRecs(0), 1, 3)
                                .FiscalYear = Mid(strIndexRecs(0), 4, 4)
                                .ReqNumber = Mid(strIndexRecs(0), 8, 6)
                                If Mid(strIndexRecs(0), 14, 1) = "Y" Then
                                    .ReqHasAttachment = True
                                Else
                                    .ReqHasAttachment = False
                                End If
                                .ReqAttachmentPath = Mid(strIndexRecs(0), 15, 100)
                                .SetReqAttachmentComment(Mid(strIndexRecs(0), 115, 120))
                                .PONumber = Mid(strIndexRecs(0), 235, 6)
                                If Mid(strIndexRecs(0), 241, 1) = "Y" Then
                                    .POHasAttachment = True
                                Else
                                    .POHasAttachment = False
                                End If
                                .POAttachmentPath = Mid(strIndexRecs(0), 242, 100)
                                .SetPOAttachmentComment(Mid(strIndexRecs(0), 342, 120))
                            End With
                        End If
                    ' Statuses 04 and 05 leave the object blank; the wait still ends below.
                    Case "04"
                    Case "05"
                End Select
            Catch ' Bypasses errors
            End Try

            ' Sits after the Try, so a parse error still ends the caller's wait.
            _IsProcessing = False
        End If
    End Sub

    ' Get Program Option Record
    Friend Shared Function GetProgamOptionRecord(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetProgOptionRecordParms) As ProgramOptionRecord

        ' Unlike GetAttachments, this call sends through the caller's SearchSocket and passes the
        ' task info directly instead of storing it on the socket.
        Dim Criteria As String = Spec.ToString

        'Initialize the socket and server call back
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetProgOptionRecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' 2. setup searching info
        _IsSearching = True
        ' Cleared before sending, so a call that gets no records, or times out, returns Nothing.
        _GetProgamOptionRecordResult = Nothing

        Dim ti As ServerTaskInfo =
          New ServerTaskInfo("GLD",
                             "GLD",
                             "GENERAL")

        SearchSocket.SendCommand(ti,
                New ServerCommandInfo(ti, "09", "04", "00", "N", Criteria))

        ' Waits for return message then moves on.
        While _IsSearching
            System.Windows.Forms.Application.DoEvents()
        End While

        ' The caller returns only after both waits: the handler clears _IsSearching as it starts,
        ' and clears _IsProcessing only after it has stored the record or found none.
        While _IsProcessing
            Application.DoEvents()
        End While

        Return _GetProgamOptionRecordResult
    End Function
    '  Gets Actual Program Option Server Record
    Private Shared Sub ProcessGetProgOptionRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        ' Takes the first receive-complete notification without checking strCmd. It detaches
        ' itself and HandleTimeout so it runs once, then parses the first cached record using
        ' ProgramOptionRecord.SIZE.
        Dim strRecs() As String
        Dim strIndexRecs() As String

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetProgOptionRecord
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try

        ' Kept set while parsing: the DoEvents below pumps messages, and any call started from
        ' them waits at its own loop instead of reconfiguring _SCB.
        _IsProcessing = True


        ' Changes _Is_Searching to false, so the seach message loop can end
        _IsSearching = False

        ' Gets Data
        strRecs = _SCB.Records
        ' With no records cached, the result stays Nothing.
        If strRecs(LBound(strRecs)) Is Nothing Then
            _IsProcessing = False
            Exit Sub
        End If

        ' Splits the records into the array
        strIndexRecs = SplitRecords(strRecs, ProgramOptionRecord.SIZE)

        ' Store retrieved data in the properties
        System.Windows.Forms.Application.DoEvents()

        ' Only the first split record is used; any further records are ignored.
        _GetProgamOptionRecordResult = New ProgramOptionRecord(strIndexRecs(0))

        _IsProcessing = False

    End Sub

    ' Get Vendor Record
    Friend Shared Function GetVendorRecord(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetVendorRecordParms) As VendorRecord
        ' A non-numeric district, an empty one included, returns Nothing at once and clears the
        ' shared result, without waiting or sending.
        If IsNumeric(Spec.District) = False Then
            _GetVendorRecordResult = Nothing
            Return _GetVendorRecordResult
        End If

        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While
        _IsProcessing = True
        Dim Criteria As String = Spec.ToString
        'Initialize the socket and server call back
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorRecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' 2. setup searching info
        _IsSearching = True
        _GetVendorRecordResult = Nothing

        Dim ti As ServerTaskInfo =
          New ServerTaskInfo("GLD",
                             "GLD",
                             "GENERAL")

        ' Sends command 50 option 21 with the 8-character vendor criteria; ProcessGetVendorRecord
        ' parses the reply using VendorRecord.SIZE.
        SearchSocket.SendCommand(ti,
                New ServerCommandInfo(ti, "50", "21", "00", "N", Criteria))

        ' Waits for return message then moves on.
        While _IsSearching
            System.Windows.Forms.Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        Return _GetVendorRecordResult

    End Function
    '  Gets Actual Vendor Server Record
    Private Shared Sub ProcessGetVendorRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        ' Same steps as ProcessGetProgOptionRecord: detach, keep the flag set, take the first
        ' cached record, and parse it with VendorRecord.SIZE.
        Dim strRecs() As String
        Dim strIndexRecs() As String

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorRecord
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try

        _IsProcessing = True

        ' Changes _Is_Searching to false, so the seach message loop can end
        _IsSearching = False

        ' Gets Data
        strRecs = _SCB.Records
        If strRecs(LBound(strRecs)) Is Nothing Then
            _IsProcessing = False
            Exit Sub
        End If

        ' Splits the records into the array
        strIndexRecs = SplitRecords(strRecs, VendorRecord.SIZE)

        ' Store retrieved data in the properties
        System.Windows.Forms.Application.DoEvents()

        ' Only the first split record becomes the result.
        _GetVendorRecordResult = New VendorRecord(strIndexRecs(0))

        _IsProcessing = False

    End Sub

    ' Get VendorAddtlAddress Record
    Protected Friend Shared Function GetVendorAddtlAddressRecords(ByRef SearchSocket As TELTANORSocketProxy, ByVal Spec As GetVendorAddtlAddressRecordParms) As Dictionary(Of String, VendorAddtlAddressRecord)
        ' 1. setup searching criteria

        While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        End While
        ' The flag is claimed before the criteria are built; Spec.ToString yields the 10-character
        ' vendor and address criteria.
        _IsProcessing = True
        Dim Criteria As String = Spec.ToString

        'Initialize the socket and server call back
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorAddtlAddressRecords
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' 2. setup searching info
        _IsSearching = True
        ' Clears the shared dictionary in place instead of creating a new one, which also empties
        ' results callers kept from earlier calls.
        _GetVendorAddtlAddressRecordsResult.Clear()

        Dim ti As ServerTaskInfo =
          New ServerTaskInfo("GLD",
                             "GLD",
                             "GENERAL")

        SearchSocket.SendCommand(ti,
                New ServerCommandInfo(ti, "50", "04", "00", "N", Criteria))

        ' Waits for return message then moves on.
        While _IsSearching
            System.Windows.Forms.Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        ' Returns the shared dictionary itself, keyed by the two-character address number as
        ' received, padding included.
        Return _GetVendorAddtlAddressRecordsResult

    End Function
    '  Gets Actual VendorAddtlAddress Server Record
    Private Shared Sub ProcessGetVendorAddtlAddressRecords(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strRecs() As String
        Dim strIndexRecs() As String

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorAddtlAddressRecords
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try

        _IsProcessing = True

        ' Changes _Is_Searching to false, so the seach message loop can end
        _IsSearching = False

        ' Gets Data
        strRecs = _SCB.Records
        If strRecs(LBound(strRecs)) Is Nothing Then
            _IsProcessing = False
            Exit Sub
        End If

        ' Splits the records into the array
        strIndexRecs = SplitRecords(strRecs, VendorAddtlAddressRecord.SIZE)

        ' Store retrieved data in the properties
        System.Windows.Forms.Application.DoEvents()
        Try
            ' Parses each split record. A short record gives Nothing, and reading its address
            ' number throws and is skipped. A duplicate key is also skipped, keeping the first
            ' record with that number. For example, records numbered "01", "02", "01" give two
            ' entries, and the first "01" is the one kept.
            For i As Integer = 0 To strIndexRecs.Length - 1
                Dim _record As VendorAddtlAddressRecord = VendorAddtlAddressRecord.FromString(strIndexRecs(i))
                Try
                    _GetVendorAddtlAddressRecordsResult.Add(_record.VendorAddressNumber, _record)
                Catch ex As Exception
                    'Already exists or not loaded, just skip it.
                End Try
            Next
        Catch ex As Exception
        End Try
        _IsProcessing = False
    End Sub
    'use pseudo code
    Public Shared Function GetResolvedAcctClassFromPseudoCode(ByRef SearchSocket As TELTANORSocketProxy, ByVal dist As String, ByVal Fullfy As String, ByVal pseudoCode As String) As String

        While _IsProcessing
            Application.DoEvents()
        End While
        ' Criteria: district as a 2-wide '0'-filled field, then characters 3-4 of what getFullYear
        ' returns, then the pseudo code as a 12-wide space-filled field.
        Dim Criteria As String = CoreRoutines.GetFixedLengthString(dist, 2, "0"c, False) & getFullYear(Fullfy).Substring(2, 2) & CoreRoutines.GetFixedLengthString(pseudoCode, 12, " "c, True)
        'Initialize the socket and server call back
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        ' Unlike most calls here, this one does not suppress status display.
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetResolvedAcctClassFromPseudoCode
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _getResolvedAcctClassFromPseudoCodeResult = Nothing
        ' Claimed only after the handlers are attached. No DoEvents runs between the wait above
        ' and this line, so no other call can take the flag in between.
        _IsProcessing = True
        Dim ti As ServerTaskInfo =
          New ServerTaskInfo("GLD",
                             "GLD",
                             "GENERAL")

        SearchSocket.SendCommand(ti,
                                 New ServerCommandInfo(ti, "18", "03", "00", "N", Criteria))

        ' Ends on any command 18 option 03 notification or on a timeout. Only a status 03 reply of
        ' at least 28 characters sets a result.
        While _IsProcessing
            Application.DoEvents()
        End While

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetResolvedAcctClassFromPseudoCode
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        ' Nothing when the server sent no answer, an end (status 03) without the account, or a
        ' reply that was too short.
        Return _getResolvedAcctClassFromPseudoCodeResult


    End Function

    Private Shared Sub ProcessGetResolvedAcctClassFromPseudoCode(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        If MH.strCmd = "18" And MH.strOption = "03" Then
            ' Detaches itself once the matching reply arrives; the caller detaches HandleTimeout
            ' after the wait.
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetResolvedAcctClassFromPseudoCode
            If MH.strStatus = "03" Then
                ' The length check comes before both Substring starts; which one is used depends
                ' only on whether ServerDataType is "QDBI". For example, an 80-character reply
                ' gives the trimmed text from index 27 on QDBI and from index 24 otherwise.
                If Not String.IsNullOrEmpty(strInfo) AndAlso strInfo.Length >= 28 Then
                    If EntryPoint._MySocketProxy.ServerDataType = "QDBI" Then
                        '4 byte + account class for 50
                        _getResolvedAcctClassFromPseudoCodeResult = Trim(strInfo.Substring(27))
                    Else
                        ' 1 byte + account class for 50
                        _getResolvedAcctClassFromPseudoCodeResult = Trim(strInfo.Substring(24))

                    End If
                End If
            End If
            ' Any status for this command ends the wait, so statuses other than 03 return Nothing.
            _IsProcessing = False
        End If

    End Sub


    Friend Shared Function GetDIYRPOXDRecord(ByVal District As String,
                        ByVal FiscalYear As String,
                        ByRef SearchSocket As TELTANORSocketProxy) As DIYRPOXDSettings
        ' 1. setup searching criteria
        Dim CriteriaStr As String = ""
        ' Builds the 8-character criteria: district zero-padded to 3 and a four-digit year at 4-7;
        ' position 8 stays blank.
        CriteriaStr = CriteriaStr.PadRight(8, " "c)
        Mid(CriteriaStr, 1, 3) = District.PadLeft(3, "0"c)
        Mid(CriteriaStr, 4, 4) = GetFourDigitYear(FiscalYear)
        ' Created before the wait so the caller always gets an object. When no record arrives, or
        ' on a timeout, the all-True defaults are what is returned.
        _GetDIYRPOXDResult = New DIYRPOXDSettings

        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        'Initialize the socket and server call back
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        ' 2. setup searching info
        _IsSearching = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDIYRPOXDRecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' Uses task "GL01" / "GLPXCM" and the caller's socket; ProcessGetDIYRPOXDRecord reads the
        ' reply.
        Dim ti As ServerTaskInfo = New ServerTaskInfo("GL01", "GLPXCM", "GENERAL")
        SearchSocket.SendCommand(ti,
                New ServerCommandInfo(ti, "12", "03", "00", "N", CriteriaStr))

        ' Waits for return message then moves on.
        While _IsSearching
            System.Windows.Forms.Application.DoEvents()
        End While

        While _IsProcessing
            Application.DoEvents()
        End While

        Return _GetDIYRPOXDResult

    End Function

    Private Shared Sub ProcessGetDIYRPOXDRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strRecs() As String


        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDIYRPOXDRecord
        Catch ex As Exception

        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception

        End Try

        _IsProcessing = True

        ' Changes _Is_Searching to false, so the seach message loop can end
        _IsSearching = False

        ' Gets Data
        strRecs = _SCB.Records
        If strRecs(LBound(strRecs)) Is Nothing Then
            _IsProcessing = False
            Exit Sub
        End If

        ' Parses the first cached string whole, without SplitRecords; FromString reads only
        ' positions 1-29 of it.
        _GetDIYRPOXDResult.FromString(strRecs(0))

        _IsProcessing = False

    End Sub

    Public Shared Function GetCSSFOptionRecord(ByRef SearchSocket As TELTANORSocketProxy) As CSSFOptionRecord
        ' 1. setup searching criteria
        Static _alreadyRetrieved As Boolean = False
        ' Static flag: after the first call, every later call returns the stored result without
        ' contacting the server. That includes Nothing if the first call got no record or timed
        ' out. The flag is set before sending, so a call made while the first is still waiting
        ' also returns at once, with Nothing.
        If _alreadyRetrieved Then Return _getCSSFOptionRecordResult
        _alreadyRetrieved = True
        ' No criteria are sent.
        Dim Criteria As String = ""


        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        'Initialize the socket and server call back
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        ' 2. setup searching info

        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetCSSFOptionRecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _getCSSFOptionRecordResult = Nothing

        Dim ti As ServerTaskInfo =
          New ServerTaskInfo("GLD",
                             "AP",
                             "GENERAL")

        ' Sends command 10 option 03 under task "GLD" / "AP". Only _IsProcessing is awaited; this
        ' call has no searching phase.
        SearchSocket.SendCommand(ti,
                New ServerCommandInfo(ti, "10", "03", "00", "N", Criteria))

        ' Waits for return message then moves on.


        While _IsProcessing
            Application.DoEvents()
        End While

        Return _getCSSFOptionRecordResult
    End Function

    Private Shared Sub ProcessGetCSSFOptionRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strRecs() As String
        Dim strIndexRecs() As String
        ' Acts only on command 10 option 03 and detaches both handlers when it arrives. Status 03
        ' parses the first record using CSSFOptionRecord.SIZE. The Finally clears _IsProcessing
        ' for every status, including after the Exit Sub on an empty cache and after a parse
        ' error.
        If MH.strCmd = "10" And MH.strOption = "03" Then
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetCSSFOptionRecord
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
            Try


                Select Case MH.strStatus
                    Case "03"

                        ' Gets Data
                        strRecs = _SCB.Records
                        If strRecs(LBound(strRecs)) Is Nothing Then
                            _IsProcessing = False
                            Exit Sub
                        End If

                        ' Splits the records into the array
                        strIndexRecs = SplitRecords(strRecs, CSSFOptionRecord.SIZE)
                        _getCSSFOptionRecordResult = New CSSFOptionRecord(strIndexRecs(0))
                        _IsProcessing = False
                    Case "04"
                        _IsProcessing = False
                End Select
            Catch
            Finally
                _IsProcessing = False
            End Try

        End If

    End Sub


    Public Shared Function CanSwitchProfile(ByRef SearchSocket As TELTANORSocketProxy, ByVal ProfileRequested As Integer) As Boolean

        ' The profile number is sent as plain decimal text with no padding: 3 goes out as "3".
        Dim Criteria As String = ProfileRequested.ToString
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        ' With no caching, each message arrives through NotifyProcessCommand and the handler reads
        ' strInfo directly.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessCanSwitchProfile
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        ' Starts False, so a timeout or a reply with no status 02 returns False.
        _booCallSuccessful = False

        Dim ti As ServerTaskInfo =
          New ServerTaskInfo("GL01",
                             "GLPXCM",
                             "GENERAL")

        SearchSocket.SendCommand(ti,
                New ServerCommandInfo(ti, "12", "04", "00", "N", Criteria))

        While _IsProcessing
            Application.DoEvents()
        End While

        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCanSwitchProfile
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try
        Return _booCallSuccessful
    End Function

    Private Shared Sub ProcessCanSwitchProfile(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        If MH.strCmd = "12" And MH.strOption = "04" Then

            ' Statuses 01 and 02 keep the caller waiting. Status 02 also records success and
            ' stores strInfo as the switched profile in _USERSEC_GUIPURCH.SwitchProfiles and
            ' _SelectedProfile. Status 03 ends the wait and keeps the result of any earlier 02.
            ' Status 04 and unknown statuses show strInfo to the user and return False.
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                Case "02"
                    _IsProcessing = True
                    _booCallSuccessful = True
                    _USERSEC_GUIPURCH.SwitchProfiles = strInfo
                    _SelectedProfile = strInfo
                Case "03"
                    _IsProcessing = False
                Case "04"
                    _IsProcessing = False
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Switch Profiles")
                    _booCallSuccessful = False
                Case Else
                    _IsProcessing = False
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Switch Profiles")
                    _booCallSuccessful = False
            End Select


        End If

    End Sub
    ' Funds Verification
    Public Shared Function FundsVerification(ByRef SearchSocket As TELTANORSocketProxy, ByVal pYear As String, ByVal pDistrict As String, ByVal pAmount As String, ByVal pAccount As String, ByVal pCallingProgram As String, ByVal pBudgetCheckOpt As String) As String
        ' Returned unchanged when no status 03 reply is handled, so a blank result means no
        ' verification status came back.
        _FundsVerificationStatus = "" 'MUST BE BLANK'
        Dim ipAcctClass As New TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl
        ' A local account-class editing control is used only to normalise the account text.
        ' SetUpAccountLookup prepares it, and its ClipText is what goes into the criteria.
        SetUpAccountLookup(ipAcctClass, False)
        Dim ipAmountOfFunds As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl

        Dim CriteriaStr As String = ""
        ' Builds the 82-character criteria: district 3 at 1, century at 4-5, two-digit year at
        ' 6-7, account 50 at 8, amount 16 at 58, budget-check option at 74, calling program 8 at
        ' 75. Everything sits in one Try. A failure, such as a non-numeric year at the century
        ' test, leaves the later positions blank, and the request is still sent.
        Try

            CriteriaStr = CriteriaStr.PadRight(82, " "c)
            Mid(CriteriaStr, 1, 3) = pDistrict.PadLeft(3, "0"c)
            ' Century pivot on the two-digit year: above 50 takes "19", and 50 or below takes
            ' "20". So "51" gets 19 and "50" gets 20.
            If CType(pYear, Double) > 50 Then
                Mid(CriteriaStr, 4, 2) = "19" 'YEAR'
            Else
                Mid(CriteriaStr, 4, 2) = "20" 'YEAR'
            End If
            Mid(CriteriaStr, 6, 2) = pYear
            ipAcctClass.Text = pAccount
            pAccount = ipAcctClass.ClipText
            Mid(CriteriaStr, 8, 50) = pAccount.PadRight(50, " "c)
            ipAmountOfFunds.DisplayZeroWhenEmpty = False
            ipAmountOfFunds.DisplayDollarSign = False
            ipAmountOfFunds.DisplayCommas = True
            ipAmountOfFunds.MoneyPrecision = 2
            ipAmountOfFunds.AllowNegativeNumbers = True
            ipAmountOfFunds.Text = pAmount
            ' The money control is set to two decimals with negatives allowed. Its
            ' UnformattedValue is zero-filled on the left to 16 characters.
            Mid(CriteriaStr, 58, 16) = ipAmountOfFunds.UnformattedValue.PadLeft(16, "0"c)
            Mid(CriteriaStr, 74, 1) = pBudgetCheckOpt 'Funds CheckOption'
            Mid(CriteriaStr, 75, 8) = pCallingProgram
        Catch
        End Try

        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessFundsVerification
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        _booCallSuccessful = False

        Dim ti As ServerTaskInfo =
          New ServerTaskInfo("GLD",
                             "GLD",
                             "GENERAL")

        'verify funds

        SearchSocket.SendCommand(ti,
                  New ServerCommandInfo(ti, "32", "03", "00", "N", CriteriaStr))


        While _IsProcessing
            Application.DoEvents()
        End While

        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessFundsVerification
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try
        Return _FundsVerificationStatus
    End Function

    Private Shared Sub ProcessFundsVerification(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        If MH.strCmd = "32" And MH.strOption = "03" Then

            ' Statuses 01 and 02 keep waiting. Status 03 takes the two-character verification
            ' status from positions 68-69 of strInfo and ends the wait. Status 04 and unknown
            ' statuses show strInfo in a message box and leave the status blank.
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                Case "02"
                    _IsProcessing = True
                    Exit Sub
                Case "03"
                    _FundsVerificationStatus = Mid(strInfo, 68, 2)
                    _IsProcessing = False
                Case "04"
                    _IsProcessing = False
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Funds Verification")
                    _booCallSuccessful = False
                Case Else
                    _IsProcessing = False
                    MsgBox(strInfo, MsgBoxStyle.OkOnly, "Funds Verification")
                    _booCallSuccessful = False
            End Select

        End If

    End Sub

    ' 1. Get Location Record
    Friend Shared Function GetLocationRecord(ByRef holdData As LocationData) As Boolean

        ' The handler fills holdLocationRecs, which is this same LocationData object, so Records
        ' reach the caller's object directly.
        holdLocationRecs = holdData
        holdDBError = ""
        hadDBError = False
        ' Set to -1 so the handler's first increment writes index 0.
        numOfRecsReturned = -1

        ' Initialize the socket and server call back
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetLocationRecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New ServerTaskInfo("GLD",
                                        "GLPXCM",
                                        "GENERAL"
                                       )
        Dim myCmdInfo As ServerCommandInfo = (New ServerCommandInfo(mySocket.TaskInfo,
                                                                        "13",
                                                                        "06",
                                                                        "00",
                                                                        "N",
                                                                        holdData.ToString
                                                                       ))

        With mySocket
            .CommandInfo = myCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        While _IsProcessing
            Application.DoEvents()
        End While

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetLocationRecord
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        ' Records which district the returned Records were fetched for.
        holdData.CurrentDist = holdData.District
        holdData = holdLocationRecs
        ' Returns True when an error status came back; CanCopyPO and the calls like it return True
        ' on success instead.
        Return hadDBError
    End Function
    Private Shared Sub ProcessGetLocationRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strRecs() As String
        Dim strIndexRecs() As String

        If MH.strCmd = "13" And MH.strOption = "06" Then
            ' Gets Data
            strRecs = _SCB.Records
            If strRecs(LBound(strRecs)) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If

            ' Splits the records into the array
            strIndexRecs = SplitRecords(strRecs, CInt(MH.strRec_Size))
            ' Store retrieved data in the properties
            Try
                Select Case MH.strStatus

                    Case "03"
                        ' Store retrieved data in the properties

                        Dim sizePerRecord As Integer = CInt(MH.strRec_Size)
                        ' Status 03 sizes Records to the number of split records and fills them in
                        ' order, with numOfRecsReturned running in step with i from 0. For
                        ' example, a reply of three records of strRec_Size each gives Records(0)
                        ' to Records(2).
                        ReDim holdLocationRecs.Records(UBound(strIndexRecs))
                        For i As Integer = 0 To UBound(strIndexRecs)
                            numOfRecsReturned += 1
                            holdLocationRecs.Records(numOfRecsReturned) = New LocationData.LocationRecord
                            holdLocationRecs.Records(numOfRecsReturned).FromString(strIndexRecs(numOfRecsReturned))
                        Next i
                    ' Statuses 04, 05 and any other store strInfo as the error and set hadDBError,
                    ' which GetLocationRecord returns. Records stays as the caller passed it.
                    Case "04"
                        hadDBError = True
                        holdDBError = strInfo
                    Case "05"
                        hadDBError = True
                        holdDBError = strInfo
                    Case Else
                        hadDBError = True
                        holdDBError = strInfo
                End Select
            Catch ' Bypasses errors
            End Try

            _IsProcessing = False
        End If
    End Sub

    ' 2. Get District Records
    Friend Shared Function GetDistrictRecords() As Databases.GLDSYS.DISTRICT()
        ' Starts as a one-element array holding DISTRICT's default value. The caller gets exactly
        ' that on no reply, status 04, status 05, a parse error or a timeout.
        ReDim _Districts(0)
        Dim criteriaString As String = ""
        ' Initialize the socket and server call back
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDistrictRecords
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        Dim ti As ServerTaskInfo = New ServerTaskInfo("GLD", "GLD", "GENERAL")
        mySocket.SendCommand(ti,
                                  New ServerCommandInfo(ti, "04", "01", "00", "N", criteriaString))


        While _IsProcessing
            Application.DoEvents()
        End While
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDistrictRecords
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        Return _Districts
    End Function
    Private Shared Sub ProcessGetDistrictRecords(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        Dim strRecs() As String
        Dim strIndexRecs() As String


        If MH.strCmd = "04" And MH.strOption = "01" Then

            ' Gets Data
            strRecs = _SCB.Records
            If strRecs(LBound(strRecs)) Is Nothing Then
                ReDim _Districts(0)
                _IsProcessing = False
                Exit Sub
            End If

            ' Splits the records into the array
            strIndexRecs = SplitRecords(strRecs, CInt(MH.strRec_Size))

            ' Store retrieved data in the properties

            Try
                Select Case MH.strStatus

                    Case "03"

                        ' Each split record is cut to the DISTRICT size for the current
                        ' ServerDataType before parsing, so characters past that size in a
                        ' strRec_Size record are ignored.
                        Dim recSize As Integer = Databases.GLDSYS.DISTRICT.GetSize(EntryPoint._MySocketProxy.ServerDataType)
                        ' Resized to exactly one element per record, replacing the placeholder.
                        ReDim _Districts(UBound(strIndexRecs))
                        For i As Integer = 0 To UBound(strIndexRecs)
                            Dim retVal As Databases.GLDSYS.DISTRICT
                            retVal = New Databases.GLDSYS.DISTRICT
                            retVal = retVal.FromString(Mid(strIndexRecs(i), 1, recSize), EntryPoint._MySocketProxy.ServerDataType)
                            _Districts(i) = retVal
                        Next i
                    Case "04"
                        ReDim _Districts(0)
                    Case "05"
                    Case Else
                End Select
            Catch ex As Exception
                ReDim _Districts(0)
            End Try
            _IsProcessing = False
        End If
    End Sub
    ' 2. Get District Record
    Friend Shared Function GetDistrictRecord(ByVal District As String, ByVal Year As String) As Databases.GLDSYS.DISTRICT

        ' 1. setup searching criteria
        _DistrictRec = New Databases.GLDSYS.DISTRICT

        Dim CriteriaStr As String = ""
        Try

            ' Builds the 7-character criteria: district zero-padded to 3 and a four-digit year at
            ' 4-7. If GetFourDigitYear fails, the Try leaves the year blank and the call still
            ' goes out.
            CriteriaStr = CriteriaStr.PadRight(7, " "c)
            Mid(CriteriaStr, 1, 3) = District.PadLeft(3, "0"c)
            Mid(CriteriaStr, 4, 4) = GetFourDigitYear(Year)
        Catch
        End Try
        ' Initialize the socket and server call back
        While _IsProcessing
            Application.DoEvents()
        End While

        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True

        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDistrictRecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy

        Dim ti As ServerTaskInfo = New ServerTaskInfo("GLD",
                                      "GLD",
                                      "GENERAL")

        mySocket.SendCommand(ti,
                          New ServerCommandInfo(ti,
                                                "04",
                                                "06",
                                                "00",
                                                "N",
                                                CriteriaStr
                                               ))

        While _IsProcessing
            Application.DoEvents()
        End While


        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDistrictRecord
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        Return _DistrictRec

    End Function

    Private Shared Sub ProcessGetDistrictRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strRecs() As String
        Dim strIndexRecs() As String


        If MH.strCmd = "04" And MH.strOption = "06" Then
            ' Gets Data
            strRecs = _SCB.Records
            If strRecs(LBound(strRecs)) Is Nothing Then
                _DistrictRec = New Databases.GLDSYS.DISTRICT
                _IsProcessing = False
                Exit Sub
            End If

            ' Splits the records into the array
            strIndexRecs = SplitRecords(strRecs, CInt(MH.strRec_Size))

            ' Store retrieved data in the properties

            Try
                Select Case MH.strStatus

                    Case "03"

                        Dim recSize As Integer = Databases.GLDSYS.DISTRICT.GetSize(EntryPoint._MySocketProxy.ServerDataType)
                        ' Parses every record but keeps only the last: a two-record reply returns
                        ' the second.
                        For i As Integer = 0 To UBound(strIndexRecs)
                            Dim retVal As Databases.GLDSYS.DISTRICT
                            retVal = New Databases.GLDSYS.DISTRICT
                            retVal = retVal.FromString(Mid(strIndexRecs(i), 1, recSize), EntryPoint._MySocketProxy.ServerDataType)
                            _DistrictRec = retVal
                        Next i
                    ' Status 04, a parse error or an empty cache reset the result to a new
                    ' DISTRICT. Status 05 keeps the new DISTRICT the caller created before
                    ' sending.
                    Case "04"
                        _DistrictRec = New Databases.GLDSYS.DISTRICT
                    Case "05"
                    Case Else
                End Select
            Catch ex As Exception
                _DistrictRec = New Databases.GLDSYS.DISTRICT
            End Try
            _IsProcessing = False
        End If

    End Sub
    ' 3. Get PDF Record
    Friend Shared Function GetPDFRecord(ByRef holdData As PDFData) As Boolean

        ' holdPDFRecs is the caller's object: the handler fills its Records, and the sort below
        ' reorders them in place.
        holdPDFRecs = holdData
        holdDBError = ""
        hadDBError = False
        numOfRecsReturned = -1

        ' Initialize the socket and server call back
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPDFRecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New ServerTaskInfo("GLD",
                                        "GLPXCM",
                                        "GENERAL"
                                       )
        Dim myCmdInfo As ServerCommandInfo = (New ServerCommandInfo(mySocket.TaskInfo,
                                                                        "08",
                                                                        "01",
                                                                        "00",
                                                                        "N",
                                                                        holdData.ToString
                                                                       ))
        With mySocket
            .CommandInfo = myCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        While _IsProcessing
            Application.DoEvents()
        End While
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPDFRecord
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        Try
            ' Sorts by numeric DocID after the wait. With no records, Array.Sort throws on
            ' Nothing, and the Catch leaves Records as Nothing.
            Dim c As New PDFRecComparer
            Array.Sort(holdPDFRecs.Records, c)
        Catch ex As Exception

        End Try

        holdData = holdPDFRecs
        ' True means an error status was returned.
        Return hadDBError
    End Function
    Private Shared Sub ProcessGetPDFRecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strRecs() As String
        Dim strIndexRecs() As String

        If MH.strCmd = "08" And MH.strOption = "01" Then
            ' Gets Data
            strRecs = _SCB.Records
            If strRecs(LBound(strRecs)) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If

            ' Splits the records into the array
            strIndexRecs = SplitRecords(strRecs, CInt(MH.strRec_Size))
            ' Store retrieved data in the properties
            Try
                Select Case MH.strStatus

                    Case "03"
                        ' Store retrieved data in the properties

                        Dim sizePerRecord As Integer = CInt(MH.strRec_Size)
                        ' Status 03 fills Records in reply order, one PDFReturnData per split
                        ' record; other statuses store strInfo as the error.
                        ReDim holdPDFRecs.Records(UBound(strIndexRecs))
                        For i As Integer = 0 To UBound(strIndexRecs)
                            numOfRecsReturned += 1
                            holdPDFRecs.Records(numOfRecsReturned) = New PDFData.PDFReturnData
                            holdPDFRecs.Records(numOfRecsReturned).FromString(strIndexRecs(numOfRecsReturned))
                        Next i
                    Case "04"
                        hadDBError = True
                        holdDBError = strInfo
                    Case "05"
                        hadDBError = True
                        holdDBError = strInfo
                    Case Else
                        hadDBError = True
                        holdDBError = strInfo
                End Select
            Catch ' Bypasses errors
            End Try

            _IsProcessing = False
        End If
    End Sub

    Friend Shared Function RetrievePDF(ByRef holdData As RetrievePDFData, ByRef CurrentForm As Form) As Boolean

        holdDBError = ""
        hadDBError = False
        ' holdRetreiveData points at the caller's object, and the handler appends the header and
        ' file data to it. After the call, FileAsString holds the downloaded content.
        holdRetreiveData = holdData
        numOfReturns = 0
        prevPercent = 0
        ' Makes the first record received the header, which sets file type and size.
        FirstReturn = True
        ' Each download gets a new progress form, centred on the calling form and closed after the
        ' wait.
        _frmProgress = Nothing
        _frmProgress = New frmProgress
        _frmProgress.SetFormCaption("Downloading File")
        _frmProgress.Show()
        _frmProgress.CenterForm(CurrentForm)
        _frmProgress.UpdateStatusPercent(0)

        Dim CriteriaString As String = holdData.ToString
        ' Initialize the socket and server call back
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        ' With no caching, each data message arrives through NotifyProcessCommand and is consumed
        ' at once from strInfo.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = False
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessRetrievePDF
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New ServerTaskInfo("GLD",
                                        "GLPXCM",
                                        "GENERAL"
                                       )
        Dim myCmdInfo As ServerCommandInfo = (New ServerCommandInfo(mySocket.TaskInfo,
                                                                        "08",
                                                                        "02",
                                                                        "00",
                                                                        "N",
                                                                        CriteriaString
                                                                       ))
        With mySocket
            .CommandInfo = myCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        While _IsProcessing
            Application.DoEvents()
        End While
        _frmProgress.CloseForm()

        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessRetrievePDF
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        ' True on success, the opposite sense to GetPDFRecord.
        Return Not hadDBError
    End Function
    Private Shared Sub ProcessRetrievePDF(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        If MH.strCmd = "08" And MH.strOption = "02" Then
            ' Gets Data
            Dim sizePerRecord As Integer = CInt(MH.strRec_Size)
            Dim totalRecsReturned As Integer = CInt(MH.strNum_Recs)

            Select Case MH.strStatus

                Case "01"
                    _IsProcessing = True
                Case "02"
                    Try
                        _IsProcessing = True
                        ' A status 02 message carries strNum_Recs records of strRec_Size
                        ' characters each, cut from strInfo in order. For example, size 512 with 3
                        ' records reads from positions 1, 513 and 1025.
                        Dim curPos As Integer = 1
                        For i As Integer = 1 To totalRecsReturned
                            If FirstReturn Then
                                holdRetreiveData.AddHeaderInformation(Mid(strInfo, curPos, sizePerRecord))
                                FirstReturn = False
                            Else
                                holdRetreiveData.AddFileString(Mid(strInfo, curPos, sizePerRecord))
                            End If
                            ' The header record also adds its size to the running total, so
                            ' progress counts it as well.
                            _frmProgress.UpdateStatusPercent(holdRetreiveData.PercentComplete(sizePerRecord))

                            numOfReturns += 1
                            ' Reset on every record, so data arriving later clears an error
                            ' recorded earlier.
                            hadDBError = False
                            curPos += sizePerRecord
                        Next i
                    Catch
                    End Try

                ' Status 03 ends the download; status 04 and other statuses end it with strInfo as
                ' the error.
                Case "03"
                    _IsProcessing = False
                Case "04"
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False
                Case Else
                    hadDBError = True
                    holdDBError = strInfo
                    _IsProcessing = False
            End Select


        End If

    End Sub
    ' DONT REMOVE
    ' 3. Get FAO Record
    Friend Shared Function GetFAORecord(ByRef holdData As FAData) As Boolean

        ' Same pattern as GetLocationRecord: the handler fills the caller's FAData through
        ' holdFAData with one range per record. The return value is True when an error status came
        ' back.
        holdFAData = holdData
        holdDBError = ""
        hadDBError = False
        numOfRecsReturned = -1

        ' Initialize the socket and server call back
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetFAORecord
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New ServerTaskInfo("GLD",
                                        "GLPXCM",
                                        "GENERAL"
                                       )
        Dim myCmdInfo As ServerCommandInfo = (New ServerCommandInfo(mySocket.TaskInfo,
                                                                        "12",
                                                                        "06",
                                                                        "00",
                                                                        "N",
                                                                        holdData.ToString
                                                                       ))

        With mySocket
            .CommandInfo = myCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        While _IsProcessing
            Application.DoEvents()
        End While

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetFAORecord
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        holdData = holdFAData
        Return hadDBError
    End Function
    Private Shared Sub ProcessGetFAORecord(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Dim strRecs() As String
        Dim strIndexRecs() As String

        If MH.strCmd = "12" And MH.strOption = "06" Then
            ' Gets Data
            strRecs = _SCB.Records
            If strRecs(LBound(strRecs)) Is Nothing Then
                _IsProcessing = False
                Exit Sub
            End If

            ' Splits the records into the array
            strIndexRecs = SplitRecords(strRecs, CInt(MH.strRec_Size))
            ' Store retrieved data in the properties
            Try
                Select Case MH.strStatus

                    Case "03"
                        ' Store retrieved data in the properties

                        Dim sizePerRecord As Integer = CInt(MH.strRec_Size)
                        ' Status 03 fills one FAObjectRanges per split record, in reply order.
                        ReDim holdFAData.Records(UBound(strIndexRecs))
                        For i As Integer = 0 To UBound(strIndexRecs)
                            numOfRecsReturned += 1
                            holdFAData.Records(numOfRecsReturned) = New FAData.FAObjectRanges
                            holdFAData.Records(numOfRecsReturned).FromString(strIndexRecs(numOfRecsReturned))
                        Next i
                    Case "04"
                        hadDBError = True
                        holdDBError = strInfo
                    Case "05"
                        hadDBError = True
                        holdDBError = strInfo
                    Case Else
                        hadDBError = True
                        holdDBError = strInfo
                End Select
            Catch ' Bypasses errors
            End Try

            _IsProcessing = False
        End If
    End Sub

    ' CanCopy
    Friend Shared Function CanCopyPO(ByRef holdData As POCOPYData) As Boolean
        ' Must refer to the caller's object before sending, because POCOPYData.FromString writes
        ' Records through this shared field.
        holdPOCopyData = holdData
        holdDBError = ""
        hadDBError = False
        numOfRecsReturned = -1
        ' Initialize the socket and server call back
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        ' With no caching, each status 02 message is parsed from strInfo as it arrives.
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessCanCopyPO
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New ServerTaskInfo("GLD",
                                        "GLPXCM",
                                        "GENERAL"
                                       )
        Dim myCmdInfo As ServerCommandInfo = (New ServerCommandInfo(mySocket.TaskInfo,
                                                                        "04",
                                                                        "21",
                                                                        "00",
                                                                        "N",
                                                                        holdData.ToString
                                                                       ))
        With mySocket
            .CommandInfo = myCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        While _IsProcessing
            Application.DoEvents()
        End While
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCanCopyPO
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        holdData = holdPOCopyData
        ' True when no error status came back. The server's answer itself is in the caller's
        ' object, in ValidationSuccessful and Records.
        Return Not hadDBError
    End Function

    Private Shared Sub ProcessCanCopyPO(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)


        If MH.strCmd = "04" And MH.strOption = "21" Then

            ' Statuses 01 and 02 keep the wait going, and 02 also parses strInfo into the copy
            ' data. Status 03 ends the wait. Status 04 and unknown statuses end it with strInfo
            ' stored in DBError and hadDBError set.
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                Case "02"
                    _IsProcessing = True
                    _booCallSuccessful = True
                    holdPOCopyData.FromString(strInfo)
                Case "03"
                    _IsProcessing = False
                Case "04"
                    _IsProcessing = False
                    hadDBError = True
                    holdPOCopyData.DBError = strInfo
                Case Else
                    _IsProcessing = False
                    hadDBError = True
                    holdPOCopyData.DBError = strInfo
            End Select


        End If

    End Sub

    ' Uncopy
    Friend Shared Function CanUnCopyPO(ByRef holdData As POUNCOPYData) As Boolean
        ' Same flow as CanCopyPO, using command 04 option 22 and POUNCOPYData.
        holdPOUNCopyData = holdData
        holdDBError = ""
        hadDBError = False
        numOfRecsReturned = -1
        ' Initialize the socket and server call back
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessCanUnCopyPO
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New ServerTaskInfo("GLD",
                                        "GLPXCM",
                                        "GENERAL"
                                       )
        Dim myCmdInfo As ServerCommandInfo = (New ServerCommandInfo(mySocket.TaskInfo,
                                                                        "04",
                                                                        "22",
                                                                        "00",
                                                                        "N",
                                                                        holdData.ToString
                                                                       ))
        With mySocket
            .CommandInfo = myCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        While _IsProcessing
            Application.DoEvents()
        End While
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCanUnCopyPO
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        holdData = holdPOUNCopyData
        Return Not hadDBError
    End Function
    Private Shared Sub ProcessCanUnCopyPO(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        If MH.strCmd = "04" And MH.strOption = "22" Then

            ' Same status handling as ProcessCanCopyPO, writing into holdPOUNCopyData.
            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                Case "02"
                    _IsProcessing = True
                    _booCallSuccessful = True
                    holdPOUNCopyData.FromString(strInfo)
                Case "03"
                    _IsProcessing = False
                Case "04"
                    _IsProcessing = False
                    hadDBError = True
                    holdPOUNCopyData.DBError = strInfo
                Case Else
                    _IsProcessing = False
                    hadDBError = True
                    holdPOUNCopyData.DBError = strInfo
            End Select


        End If

    End Sub
    ' Control Number
    Friend Shared Function ValidControlNumber(ByRef holdData As ControlNumberData) As Boolean
        ' Same flow as CanCopyPO, using command 12 option 50. Besides error statuses,
        ' ControlNumberData.FromString sets hadDBError when the control number is in use, so the
        ' result is False in that case too.
        holdControlNumberData = holdData
        holdDBError = ""
        hadDBError = False
        numOfRecsReturned = -1
        ' Initialize the socket and server call back
        While _IsProcessing
            Application.DoEvents()
        End While
        _IsProcessing = True
        _SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        _SCB.ResetRecords()
        _SCB.SuppressStatus = True
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessValidControlNumber
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        mySocket = EntryPoint._MySocketProxy
        mySocket.TaskInfo = New ServerTaskInfo("GLD",
                                        "GLPXCM",
                                        "GENERAL"
                                       )
        Dim myCmdInfo As ServerCommandInfo = (New ServerCommandInfo(mySocket.TaskInfo,
                                                                        "12",
                                                                        "50",
                                                                        "00",
                                                                        "N",
                                                                        holdData.ToString
                                                                       ))
        With mySocket
            .CommandInfo = myCmdInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With
        While _IsProcessing
            Application.DoEvents()
        End While
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessValidControlNumber
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        holdData = holdControlNumberData
        Return Not hadDBError
    End Function
    Private Shared Sub ProcessValidControlNumber(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        If MH.strCmd = "12" And MH.strOption = "50" Then

            Select Case MH.strStatus
                Case "01"
                    _IsProcessing = True
                Case "02"
                    _IsProcessing = True
                    _booCallSuccessful = True
                    holdControlNumberData.FromString(strInfo)
                Case "03"
                    _IsProcessing = False
                Case "04"
                    _IsProcessing = False
                    hadDBError = True
                    ' An error status replaces any in-use message FromString built with strInfo.
                    holdControlNumberData.DBError = strInfo
                Case Else
                    _IsProcessing = False
                    hadDBError = True
                    holdControlNumberData.DBError = strInfo
            End Select


        End If

    End Sub

#End Region
    ' If the connectin drops lets get back to a known state.'
    Private Shared Sub HandleTimeout(ByVal sender As Object)
        ' One handler serves every call, so this detaches all of them. Removing a handler that is
        ' not attached changes nothing. Clearing _IsSearching and _IsProcessing ends the active wait
        ' loops, and the caller then gets whatever its result field held before sending.
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetAttachments
        Catch
        End Try

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetProgOptionRecord
        Catch
        End Try

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDistrictRecords
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDistrictRecord
        Catch
        End Try

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetLocationRecord
        Catch
        End Try

        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetPDFRecord
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetFAORecord
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCanCopyPO
        Catch
        End Try

        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCanUnCopyPO
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessValidControlNumber
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessRetrievePDF
        Catch
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetResolvedAcctClassFromPseudoCode
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessCanSwitchProfile
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyProcessCommand, AddressOf ProcessFundsVerification
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorRecord
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetDIYRPOXDRecord
        Catch ex As Exception
        End Try
        Try
            RemoveHandler _SCB.NotifyReceiveComplete, AddressOf ProcessGetVendorAddtlAddressRecords
        Catch ex As Exception
        End Try


        Try
            ' Also detaches itself; each call attaches it again before sending.
            RemoveHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        Catch
        End Try

        _ServerResponse = False
        _IsSearching = False
        _IsProcessing = False
    End Sub
End Class
