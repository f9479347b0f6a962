' Holds one requisition and its linked purchase order in memory and presents the header fields as
' formatted strings and flags for a data-entry form. Record buffers sit in fields, and most
' getters read the shared header record, padding numeric codes to fixed widths and falling back to
' a blank or zero-filled value when a read throws. User security structures and the budget posting
' mode are shared by every instance and are set once, in the shared constructor, before any
' instance is used. Status flags come from single-character codes on the header. RQNumberExist
' reuses RequisitionRecord under an internal-check flag and reads the validity result that call
' leaves in _booValidAddRQ.
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Databases.GLDSYS.TableId
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures
Imports System.Data.SqlClient
Imports QSSNETPOReqLookup.POReqLookup
Imports TELTANORSystem.GUI.Controls

Partial Public Class Requisition
	Implements ICloneable

    ''' <summary>
    ''' Header record read by most properties below; it is created with the "Initialize" argument so
    ''' that getters have an object to read from the start.
    ''' </summary>
    Protected _POReqHeader As New TELTANORSystem.Databases.GLDSYS.PO_REQ_HEADER("Initialize")
    Protected _GLPLRecord As New TELTANORSystem.Databases.GLDSYS.PO_REQ_ADDTL("Initialize")
    Protected _ReqMessRecord() As TELTANORSystem.Databases.GLDSYS.PO_REQ_MSG
    Private _MiscRecord As POReqExtension
    Protected _RQERecord() As TELTANORSystem.Databases.GLDSYS.D_REQ_ENC
    Private _OriginalRQERecord() As TELTANORSystem.Databases.GLDSYS.D_REQ_ENC
    Protected _POHeaderRec As New TELTANORSystem.Databases.GLDSYS.PO_HEADER("Initialize")
    Protected _PODRecord() As TELTANORSystem.Databases.GLDSYS.PO_DETAIL
    Private _OriginalPODRecord() As TELTANORSystem.Databases.GLDSYS.PO_DETAIL
    Protected _DLXRecord() As TELTANORSystem.Databases.GLDSYS.PO_REQ_ITEM
    Protected _IDXRecord() As TELTANORSystem.Databases.GLDSYS.PO_REQ_DESC
    Protected _XDXRecord() As TELTANORSystem.Databases.GLDSYS.PO_REQ_ACCT
    Protected _XDXPRecord() As TELTANORSystem.Databases.GLDSYS.PO_REQ_ACCT

    ''' <summary>
    ''' Starts True, so an instance requires accounts unless other members of the class clear the
    ''' flag.
    ''' </summary>
    Private _MustHaveAccounts As Boolean = True
    Private _IsADraft As Boolean = False
    Private _CovertMoney As New TELTANORSystem.GUI.Controls.TELTANORMoneyTextBoxControl

    Private _intMessRecord As Integer = 0
    Private _intREQRecord As Integer = 0
    Private _intPODRecord As Integer = 0
    Private _intDLXRecord As Integer = 0
    Private _intIDXRecord As Integer = 0
    Private _intXDXRecord As Integer = 0
    Private _intXDXPRecord As Integer = 0
    Private _holdAccounts As AccountClassLayout() = Nothing
    Private _AccountBalances As BudgetBalLayout() = Nothing
    Private _RecordPointer As Integer
    Private _dtDescription As New DataTable
    Private _dtXDXRecord As New DataTable
    Private _displayvendor As String = ""
    ''' <summary>
    ''' Shared fields have one copy for every Requisition in the process; the shared constructor
    ''' fills them, so a change affects all instances at once.
    ''' </summary>
    Private Shared _USERSEC_GUIPURCH As UserSecurityManager.USERSEC_GUIPURCH
    Private Shared _USERSEC_PXENCM As UserSecurityManager.USERSEC_PXENCM
    Private Shared _USERSEC_APYPMT As UserSecurityManager.USERSEC_APYPMT
    Private Shared _USERSEC_POCO As UserSecurityManager.USERSEC_POCO
    Private Shared _PostMode As BudgetCheckMode
    Private _CanUpdate As Boolean = False
    Private _CanChangeRounting As Boolean = False
    Private _ErrorSettingUpRecs As Boolean = False
    Private _CheckUpdateError As String = ""
    Private _intRecordCall As Integer
    Private _MySocket As TELTANORSocketProxy

    ''' <summary>
    ''' Runs once, before the first use of the class: it initializes the four security structures
    ''' and then sets the budget checking mode from the user year current at that moment, so a later
    ''' change of year does not reach _PostMode.
    ''' </summary>
    Shared Sub New()
        _USERSEC_GUIPURCH.Initialize()
        _USERSEC_APYPMT.Initialize()
        _USERSEC_PXENCM.Initialize()
        _USERSEC_POCO.Initialize()
        SetBudgetCheckingFlag(TELTANORClass.UserYear)
    End Sub

    ''' <summary>
    ''' Each new instance starts as not a copy; MakingCopy reports this flag.
    ''' </summary>
    Public Sub New()
        _MakingCopy = False
    End Sub

    Friend ReadOnly Property MakingCopy As Boolean
        Get
            Return _MakingCopy
        End Get
    End Property

    Public ReadOnly Property CanChangeRounting() As Boolean
        Get
            Return _CanChangeRounting
        End Get
    End Property

    Public ReadOnly Property PostMode As BudgetCheckMode
        Get
            Return _PostMode
        End Get
    End Property

    Public ReadOnly Property MustHaveAccounts() As Boolean
        Get
            Return _MustHaveAccounts
        End Get
    End Property

    ''' <summary>
    ''' A requisition counts as a draft if either the instance flag is set or the first character of
    ''' the header's Rfu3 field is "D"; both tests are made, and either one is enough.
    ''' </summary>
    Public ReadOnly Property IsADraft() As Boolean
        Get
            Dim boodraft As Boolean = False

            If _IsADraft Then boodraft = True

            If Mid(_POReqHeader.Rfu3, 1, 1) = "D" Then
                boodraft = True
            End If

            Return boodraft
        End Get
    End Property

    ''' <summary>
    ''' Cancelled means RemoteReqStatus is exactly "X"; any exception reading the header is reported
    ''' as not cancelled.
    ''' </summary>
    Public ReadOnly Property IsCancelledReq() As Boolean
        Get
            Try
                If _POReqHeader.RemoteReqStatus = "X" Then Return True
                Return False
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

#Region "Update Condition Properties"
    Private _UpdateSuccesful As Boolean = False
    Private _AddSuccesful As Boolean = False
    Private _Mode As DATA_FORM_MODE
    Private _InternalRQCheck As Boolean = False
    Private _booValidAddRQ As Boolean = False

    'These are to follow when creating the record
    Private _booAddedItemNotCommited() As String  'Will let me Know what objects are not commited to the Database yet.
    ''' <summary>
    ''' Only the string "Y" yields True. An index outside the array, or reading before the array
    ''' exists, throws inside the Try and is reported as False rather than as an error.
    ''' </summary>
    Default Public ReadOnly Property AddedItemNotCommited(ByVal intItemPointer As Integer) As Boolean
        Get
            Try
                If _booAddedItemNotCommited(intItemPointer) = "Y" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Stores any string at the given index; a write to an index outside the array is silently
    ''' dropped by the empty Catch, so the value is lost with no signal to the caller.
    ''' </summary>
    Public WriteOnly Property SetAddedItemNotCommited(ByVal intItemPointer As Integer) As String
        Set(ByVal value As String)
            Try
                _booAddedItemNotCommited(intItemPointer) = value
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Each action below has a Can… flag and a matching message field; the …Error properties
    ''' further down return these messages, which start as "".
    ''' </summary>
    Private _CanDoAdd As Boolean = False
    Private _CheckAddError As String = ""
    Private _CanResetPrint As Boolean = False
    Private _ResetPrintError As String = ""
    Private _CanSignoffToPurch As Boolean = False
    Private _SignoffToPurchError As String = ""
    Private _CanTransferBack As Boolean = False
    Private _TransferBackError As String = ""
    Private _CanCancelReq As Boolean = False
    Private _CancelReqError As String = ""
    Private _CanHoldReq As Boolean = False
    Private _HoldReqError As String = ""
    Private _CanReturnReq As Boolean = False
    Private _ReturnReqError As String = ""
    Private _CanDeleteReq As Boolean = False
    Private _DeleteReqError As String = ""
    Private _CanPerformBA As Boolean = False
    Private _BoardActionError As String = ""
    Private _CanPerformBudget As Boolean = False
    Private _BudgetActionError As String = ""
    Private _CanHoldUnapprove As Boolean = False
    Private _HoldUnapproveError As String = ""
    Private _CanAssignPO As Boolean = False
    Private _AssignPOError As String = ""
    Private _AssignedPONum As String = ""

    Private _booAddReqAutoNum As Boolean = False
    Private _booAddPOAutoNum As Boolean = False
    Private _strAddPONum As String = ""
    Private _strAddRQNum As String = ""


#End Region
#Region "Budget Checking Variables"
    ''' <summary>
    ''' Marks whether budget checking has been initialized for this instance; it starts False for
    ''' every new object.
    ''' </summary>
    Private _booBugetCheckingInit As Boolean = False

    'This is an informational message stating the funds verification status
    'This will only be valid if the "Mode" is of "Add", "SignoffToPurch" or "TransferBack"
    '"None" or "negativelines" may be returned when the intReturnCode = 1 or 2.  If it is 3, then all
    'information on the message will be in the "error handler" when it is thrown.
    'NOTE: THIS IS NOT USED FOR BOARD ACTION, BUDGET ACTION OR HOLD/UNAPPROVE THEY USE THE INFORMATIONAL VARIABLES BELOW.
    Private _FundsVerificationStatus As String = ""
    Private _booWarningGiven As Boolean = False
    Private _intOriginalItemCount As Integer = 1

    Private _booVerifyMode As Boolean = False

#End Region

#Region "Board and Budget Action Variables"

    ''' <summary>
    ''' Board, budget and purchasing action values are kept apart from _FundsVerificationStatus, as
    ''' the comment above that field states.
    ''' </summary>
    Private _BoardActionFlag As String = ""
    Private _BoardActionDate As Date = Nothing
    Private _BoardAgendaItem As String = ""
    Private _BoardApprovalUser As String = ""
    Private _BoardHasMessage As Boolean = False
    Private _BoardMessage As String = ""

    Private _BudgetActionFlag As String = ""
    Private _BudgetActionDate As Date = Nothing
    Private _BudgetActionReason As String = ""
    Private _BudgetApprovalUser As String = ""
    Private _BudgetHasMessage As Boolean = False
    Private _BudgetMessage As String = ""

    Private _PurchasingActionFlag As String = ""
    Private _PurchasingDate As Date = Nothing
    Private _PurchasingReason As String = ""
    Private _PurchasingUser As String = ""
    Private _PurchasingHasMessage As Boolean = False
    Private _PurchasingMessage As String = ""
    Private _booAddInProgress As Boolean = False
    Private _StoresData As StoresInfo   ' for handling stores data
    ''' <summary>
    ''' Year and district kept for PO-only use; the Year and District properties fall back to them
    ''' when the header has no reference year or district.
    ''' </summary>
    Private _OriginalCallYear As String = ""
    Private _OriginalCallDist As String = ""
    Private _HoldLinkToStores As LinkInfo   ' Hold for definition of link between repair Profile and Actual Stored Numbers
    Private _MakingCopy As Boolean = False

#End Region

    ''' <summary>
    ''' Chooses the date to show: when DateChged is a zero date the requisition was never changed,
    ''' so DateAdded is paired with the audit id and time; otherwise DateChged is used. A blank
    ''' audit id gives "Not available", and any exception, such as trimming a Nothing id, gives "".
    ''' </summary>
    Public ReadOnly Property AuditInfo() As String
        Get
            Try
                If _POReqHeader.AuditId.Trim = "" Then
                    Return "Not available"
                End If

                If isZeroDate(_POReqHeader.DateChged) Then
                    Return CreateAuditInfo(_POReqHeader.AuditId, _POReqHeader.DateAdded, _POReqHeader.AuditTime)
                End If

                Return CreateAuditInfo(_POReqHeader.AuditId, _POReqHeader.DateChged, _POReqHeader.AuditTime)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public Property AddAutoNumberedReq() As Boolean
        Get
            Return _booAddReqAutoNum
        End Get
        Set(ByVal value As Boolean)
            _booAddReqAutoNum = value
        End Set
    End Property

    Public Property AddAutoNumberedPO() As Boolean
        Get
            Return _booAddPOAutoNum
        End Get
        Set(ByVal value As Boolean)
            _booAddPOAutoNum = value
        End Set
    End Property

    ''' <summary>
    ''' Probes for an existing requisition by running RequisitionRecord with _InternalRQCheck raised
    ''' only around that call, then inverts the outcome: True (the number exists) whenever
    ''' _booValidAddRQ was left False, and False when the number was judged valid to add.
    ''' </summary>
    Public ReadOnly Property RQNumberExist(ByVal District As String, ByVal Year As String, ByVal strRQNum As String, Optional ByVal PONumber As String = "000000") As Boolean
        Get
            _InternalRQCheck = True
            RequisitionRecord(District, Year, strRQNum, PONumber)
            _InternalRQCheck = False

            If _booValidAddRQ Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Property Mode() As DATA_FORM_MODE
        Get
            Return _Mode
        End Get
        Set(ByVal value As DATA_FORM_MODE)
            _Mode = value
        End Set
    End Property

    Public ReadOnly Property UpdateSuccessful() As Boolean
        Get
            Return _UpdateSuccesful
        End Get
    End Property

    Public ReadOnly Property AddSuccessful() As Boolean
        Get
            Return _AddSuccesful
        End Get
    End Property

    Public Property DisplayVendorString() As String
        Get
            Return _displayvendor
        End Get
        Set(ByVal value As String)
            _displayvendor = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the message from the last update check; it stays "" until another member of the
    ''' class sets it.
    ''' </summary>
    Public ReadOnly Property CheckUpdateError() As String
        Get
            Try
                Return _CheckUpdateError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property CheckAddError() As String
        Get
            Try
                Return _CheckAddError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property ResetPrintError() As String
        Get
            Try
                Return _ResetPrintError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property SignoffToPurchError() As String
        Get
            Try
                Return _SignoffToPurchError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property TransferBackError() As String
        Get
            Try
                Return _TransferBackError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property CancelRequisitionError() As String
        Get
            Try
                Return _CancelReqError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property DeleteRequisitionError() As String
        Get
            Try
                Return _DeleteReqError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property BoardActionUpdateError() As String
        Get
            Try
                Return _BoardActionError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property BudgetActionUpdateError() As String
        Get
            Try
                Return _BudgetActionError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property HoldUnapproveError() As String
        Get
            Try
                Return _HoldUnapproveError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property AssignPONumberError() As String
        Get
            Try
                Return _AssignPOError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property HoldForReviewError() As String
        Get
            Try
                Return _HoldReqError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property ReturnToOriginatorError() As String
        Get
            Try
                Return _ReturnReqError
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property AssignedPONumber() As String
        Get
            Try
                Return _AssignedPONum
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public Property AddedRQNumber() As String
        Get
            Return _strAddRQNum
        End Get
        Set(ByVal value As String)
            _strAddRQNum = value
        End Set
    End Property

    Public Property AddedPONumber() As String
        Get
            Return _strAddPONum
        End Get
        Set(ByVal value As String)
            _strAddPONum = value
        End Set
    End Property

    ''' <summary>
    ''' The PO-only fallback applies only when the header has no reference district, the requisition
    ''' number is "000000" or blank, and the user's security allows PO-only; then _OriginalCallDist
    ''' is returned. Otherwise the district is padded to two digits, so "5" becomes "05". If the
    ''' district is Nothing but the fallback does not apply, PadLeft throws and "" is returned.
    ''' </summary>
    Public ReadOnly Property District() As String
        Get
            Try
                If IsNothing(_POReqHeader.PoRefDist) AndAlso (ReqNumber = "000000" Or ReqNumber.Trim = "") AndAlso _USERSEC_POCO.AllowPOOnly Then
                    Return _OriginalCallDist
                End If

                Return _POReqHeader.PoRefDist.PadLeft(2, "0"c)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' In Add mode the PO number is always blank. Otherwise a remote requisition shows blank, a
    ''' site with PO numbers hidden shows "******" while isZeroDate holds for DatePrinted, and any
    ''' other shows PoNo. With routing enabled a real number overrides all of these: PoNo "001234"
    ''' on a remote requisition first yields "" and then "001234", while PoNo "000000" leaves the
    ''' earlier result.
    ''' </summary>
    Public Property PONumber() As String
        Get
            Try
                Dim strPONum As String

                If Mode = DATA_FORM_MODE.Add Then
                    strPONum = ""
                Else
                    If IsRemoteRequisition Then
                        strPONum = ""
                    ElseIf _USERSEC_GUIPURCH.LogonSitePOInvisible And isZeroDate(DatePrinted) Then
                        strPONum = "******"
                    Else
                        strPONum = _POReqHeader.PoNo
                    End If

                    If booRoutingEnabled And _POReqHeader.PoNo <> "000000" Then
                        strPONum = _POReqHeader.PoNo
                    End If
                End If

                ' Guards against a header PoNo of Nothing so callers always receive a string.
                If strPONum Is Nothing Then
                    strPONum = ""
                End If

                Return strPONum
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            ' Pads to six digits, so "123" is stored as "000123"; this setter has no Try, so
            ' assigning Nothing throws to the caller.
            _POReqHeader.PoNo = value.PadLeft(6, "0"c)
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored PoNo with none of the mode, remote or masking rules that PONumber
    ''' applies; a Nothing PoNo gives "000000".
    ''' </summary>
    Public ReadOnly Property MDPONumber() As String
        Get
            Try
                If IsNothing(_POReqHeader.PoNo) Then
                    Return "000000"
                End If

                Return _POReqHeader.PoNo
            Catch ex As Exception
                Return "000000"
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Pads the stored number to six digits, so "42" reads as "000042"; a Nothing PrNo reads as "",
    ''' which the District and Year fallbacks treat the same as "000000".
    ''' </summary>
    Public Property ReqNumber() As String
        Get
            Try
                If IsNothing(_POReqHeader.PrNo) Then
                    Return ""
                End If

                Return _POReqHeader.PrNo.PadLeft(6, "0"c)
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            _POReqHeader.PrNo = value.PadLeft(6, "0"c)
        End Set
    End Property

    ''' <summary>
    ''' Narrower than IsRemoteReq: Status must be "R" and RemoteReqStatus must differ from "R". With
    ''' both set to "R", IsRemoteReq is True while this property is False.
    ''' </summary>
    Public ReadOnly Property IsRemoteRequisition() As Boolean
        Get
            Try
                If _POReqHeader.Status = "R" And _POReqHeader.RemoteReqStatus <> "R" Then
                    Return True
                End If

                Return False
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' True for any header Status of "R", whatever RemoteReqStatus holds.
    ''' </summary>
    Public ReadOnly Property IsRemoteReq() As Boolean
        Get
            Try
                If _POReqHeader.Status = "R" Then
                    Return True
                End If

                Return False
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    Public ReadOnly Property IsVoidedRequisition() As Boolean
        Get
            Try
                If _POReqHeader.Status = "V" Then
                    Return True
                End If

                Return False
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Unlike District, the PO-only fallback to _OriginalCallYear is tested only inside the Nothing
    ''' branch; a Nothing year that does not qualify returns "" directly, and a present year is
    ''' padded to two digits, so "7" reads as "07".
    ''' </summary>
    Public ReadOnly Property Year() As String
        Get
            Try
                If IsNothing(_POReqHeader.PrRefYear) Then
                    If (ReqNumber = "000000" Or ReqNumber.Trim = "") AndAlso _USERSEC_POCO.AllowPOOnly Then
                        Return _OriginalCallYear
                    End If

                    Return ""
                End If

                Return _POReqHeader.PrRefYear.PadLeft(2, "0"c)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Reads the confirming message code padded to two digits, so 3 reads as "03"; any failure
    ''' reads as "00".
    ''' </summary>
    Public Property ConfirmingMessage() As String
        Get
            Try
                Return _POReqHeader.ConfMsg.ToString.PadLeft(2, "0"c)
            Catch ex As Exception
                Return "00"
            End Try
        End Get
        Set(ByVal value As String)
            _POReqHeader.ConfMsg = value
        End Set
    End Property

    Public ReadOnly Property ChangeOrder() As String
        Get
            Try
                Return _POReqHeader.CoNo
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' A change order of blank or "00" shows "N/A". A vendor change order that is not blank, "00"
    ''' or "000" is appended after a slash; a three-character value keeps only its last two
    ''' characters, so CoNo "02" with VeCoNo "005" shows "02/05". If an exception occurs, the text
    ''' built so far is kept, or "N/A" when nothing was built.
    ''' </summary>
    Public ReadOnly Property DisplayChangeOrder() As String
        Get
            Dim strChangeOrder As String = ""

            Try
                If _POReqHeader.CoNo.Trim = "" Or _POReqHeader.CoNo = "00" Then
                    strChangeOrder = "N/A"
                Else
                    strChangeOrder = _POReqHeader.CoNo
                End If

                If _POReqHeader.VeCoNo.Trim <> "" AndAlso _POReqHeader.VeCoNo.Trim <> "00" AndAlso _POReqHeader.VeCoNo.Trim <> "000" Then
                    If _POReqHeader.VeCoNo.Length = 3 Then
                        strChangeOrder = strChangeOrder & "/" & Mid(_POReqHeader.VeCoNo, 2, 2)
                    Else
                        strChangeOrder = strChangeOrder & "/" & _POReqHeader.VeCoNo.Trim
                    End If
                End If
            Catch ex As Exception
                If strChangeOrder.Trim = "" Then
                    strChangeOrder = "N/A"
                End If
            End Try

            Return strChangeOrder
        End Get
    End Property

    ''' <summary>
    ''' A paid date is shown only when the PO header has a number and a non-zero paid date; the date
    ''' is formatted by getMMDDYYYYDateFromDate, and any failure gives "".
    ''' </summary>
    Public ReadOnly Property DatePaid() As String
        Get
            Try
                If String.IsNullOrEmpty(_POHeaderRec.PohxNo) Then
                    Return ""
                End If

                If isZeroDate(_POHeaderRec.PohxDatePaid) Then
                    Return ""
                End If

                Return getMMDDYYYYDateFromDate(_POHeaderRec.PohxDatePaid)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public Property BoardDescription() As String
        Get
            Try
                Return _POReqHeader.BoardDesc
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            _POReqHeader.BoardDesc = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a number and shown padded to four digits, so 12 reads as "0012". The setter
    ''' converts with CInt, which rounds a decimal string such as "7.6" to 8; text that cannot be
    ''' converted, such as "ab", stores 0.
    ''' </summary>
    Public Property ShippingAddress() As String
        Get
            Try
                Return _POReqHeader.ShipAddress.ToString.PadLeft(4, "0"c)
            Catch ex As Exception
                Return "0000"
            End Try
        End Get
        Set(ByVal value As String)
            Try
                _POReqHeader.ShipAddress = CInt(value)
            Catch ex As Exception
                _POReqHeader.ShipAddress = 0
            End Try
        End Set
    End Property

    ''' <summary>
    ''' A zero print date shows "N/A"; PONumber passes this result to isZeroDate when deciding
    ''' whether to mask the number.
    ''' </summary>
    Public ReadOnly Property DatePrinted() As String
        Get
            Try
                If isZeroDate(_POReqHeader.DatePrinted) Then
                    Return "N/A"
                End If

                Return getMMDDYYYYDateFromDate(_POReqHeader.DatePrinted)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same storage and padding rules as ShippingAddress: read as four digits, with a value that
    ''' will not convert stored as 0.
    ''' </summary>
    Public Property Site() As String
        Get
            Try
                Return _POReqHeader.Site.ToString.PadLeft(4, "0"c)
            Catch ex As Exception
                Return "0000"
            End Try
        End Get
        Set(ByVal value As String)
            Try
                _POReqHeader.Site = CInt(value)
            Catch ex As Exception
                _POReqHeader.Site = 0
            End Try
        End Set
    End Property

End Class
