Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass

''' <summary>
''' Each nested type reads one or a few named USERSEC records through ProcessRequestForUSERSEC and
''' decodes fixed columns. Structures re-read whenever Initialize is called. Classes with a Shared
''' Sub New read once, on first use, and keep the values for the rest of the run. The parsers pad
''' the buffer first and catch exceptions, so a missing or malformed record yields defaults instead
''' of an error.
''' </summary>
Public NotInheritable Class UserSecurityManager


#Region " Functions to read USERSEC records "

    ''' <summary>
    ''' True only when each of the first five characters converts with CInt. A blank string, or one
    ''' shorter than five, returns False, because Mid gives an empty piece past the end and CInt
    ''' rejects it. Characters after the fifth are not checked.
    ''' </summary>
    Private Shared Function AllBytesNumeric(ByVal holdString As String) As Boolean

        ' The argument must not be Nothing, because Trim is called on it directly before any other
        ' check.
        If holdString.Trim = "" Then Return False

        Try
            Dim holdDigit As Integer = CInt(Mid(holdString, 1, 1))
        Catch ex As Exception
            Return False
        End Try
        Try
            Dim holdDigit As Integer = CInt(Mid(holdString, 2, 1))
        Catch ex As Exception
            Return False
        End Try
        Try
            Dim holdDigit As Integer = CInt(Mid(holdString, 3, 1))
        Catch ex As Exception
            Return False
        End Try
        Try
            Dim holdDigit As Integer = CInt(Mid(holdString, 4, 1))
        Catch ex As Exception
            Return False
        End Try
        Try
            Dim holdDigit As Integer = CInt(Mid(holdString, 5, 1))
        Catch ex As Exception
            Return False
        End Try
        ' Reached only after all five single-character conversions succeed, as for "12345", or for
        ' "00000abc", whose trailing letters are never checked.
        Return True

    End Function

    ''' <summary>
    ''' Fixed layout: three low/high pairs of 8 characters in columns 0 to 47, six one-character
    ''' budget check options in 48 to 53, and the post flag in 54. Until Initialize runs, a default
    ''' instance holds Nothing in every field.
    ''' </summary>
    Friend Structure USERSEC_APYPMT
        ''' <summary>
        ''' Holds the record text padded to at least 68 characters after Initialize, and Nothing
        ''' before it. Buffer exposes it unchanged for callers that need the raw columns.
        ''' </summary>
        Private _theBuffer As String
        ''' <summary>
        ''' The six range fields hold raw eight-character slices, untrimmed, so any comparison
        ''' against them is a text comparison of the stored characters, spaces included.
        ''' </summary>
        Private _ValidAPRange1Low As String
        Private _ValidAPRange1High As String
        Private _ValidAPRange2Low As String
        Private _ValidAPRange2High As String
        Private _ValidAPRange3Low As String
        Private _ValidAPRange3High As String
        ''' <summary>
        ''' After a non-blank read each budget option is A, R or W, as produced by
        ''' GetBudgetCheckOption. Only a blank record leaves the single space from SetDefaults.
        ''' </summary>
        Private _PVPYMTBudgetCheckOpt As String
        Private _TCPYMTBudgetCheckOpt As String
        Private _POPYMTBudgetCheckOpt As String
        Private _POENCMBudgetCheckOpt As String
        Private _PXENCMBudgetCheckOpt As String
        Private _PCL010BudgetCheckOpt As String
        ''' <summary>
        ''' Ends as H, S or a space. The space comes either from SetDefaults or from GetPostFlag
        ''' rejecting the character.
        ''' </summary>
        Private _PVPYMTPostFlag As String
        ''' <summary>
        ''' SetDefaults has to come first because FromString skips a blank record entirely. Without
        ''' it, a second Initialize on the same variable would keep values from the earlier read.
        ''' </summary>
        Public Sub Initialize()
            SetDefaults()
            ' The pad to 68 keeps every offset below in range, so a short record reads its missing
            ' columns as blanks.
            _theBuffer = ProcessRequestForUSERSEC("APYPMT", 1, 70).PadRight(68)
            ' FromString receives exactly the text that Buffer later returns, so a caller can
            ' inspect the same columns the parser used.
            FromString(_theBuffer)
        End Sub
        Private Sub SetDefaults()

        _theBuffer = Nothing
        ' A single space padded to eight gives eight spaces, the same width a real range slice
        ' has.
        _ValidAPRange1Low = " ".PadRight(8)
        _ValidAPRange1High = " ".PadRight(8)
        _ValidAPRange2Low = " ".PadRight(8)
        _ValidAPRange2High = " ".PadRight(8)
        _ValidAPRange3Low = " ".PadRight(8)
        _ValidAPRange3High = " ".PadRight(8)

        ' These single-space defaults differ from what a present record produces for a blank
        ' column, which is W.
        _PVPYMTBudgetCheckOpt = " "
        _TCPYMTBudgetCheckOpt = " "
        _POPYMTBudgetCheckOpt = " "
        _POENCMBudgetCheckOpt = " "
        _PXENCMBudgetCheckOpt = " "
        _PCL010BudgetCheckOpt = " "

        _PVPYMTPostFlag = " "
        End Sub
        ''' <summary>
        ''' An all-blank record trims to an empty string, so it is handled like a missing one and
        ''' every field keeps its default.
        ''' </summary>
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then
            Try
                ' Example: a record beginning "00001000" then "00009999" yields APRange1Low
                ' "00001000" and APRange1High "00009999", each kept as eight characters.
                _ValidAPRange1Low = (theString.Substring(0, 8))
                _ValidAPRange1High = (theString.Substring(8, 8))
                _ValidAPRange2Low = (theString.Substring(16, 8))
                _ValidAPRange2High = (theString.Substring(24, 8))
                _ValidAPRange3Low = (theString.Substring(32, 8))
                _ValidAPRange3High = (theString.Substring(40, 8))
                ' A blank record keeps the single-space defaults. A record that is present maps
                ' any column other than A or R, blank included, to W, so the two cases differ.
                _PVPYMTBudgetCheckOpt = GetBudgetCheckOption(theString.Substring(48, 1))
                ' Columns 48 to 53 map in order to the PVPYMT, TCPYMT, POPYMT, POENCM, PXENCM and
                ' PCL010 options, one character each.
                _TCPYMTBudgetCheckOpt = GetBudgetCheckOption(theString.Substring(49, 1))
                _POPYMTBudgetCheckOpt = GetBudgetCheckOption(theString.Substring(50, 1))
                _POENCMBudgetCheckOpt = GetBudgetCheckOption(theString.Substring(51, 1))
                _PXENCMBudgetCheckOpt = GetBudgetCheckOption(theString.Substring(52, 1))
                _PCL010BudgetCheckOpt = GetBudgetCheckOption(theString.Substring(53, 1))
                ' Column 54 is the last one read, well inside the 68-character pad.
                _PVPYMTPostFlag = GetPostFlag(theString.Substring(54, 1))
            Catch ex As Exception
            End Try
        End If

    End Sub
        ''' <summary>
        ''' Case-insensitive: lowercase a and r are accepted.
        ''' </summary>
        Private Function GetBudgetCheckOption(ByVal value As String) As String

        ' Example: "r" returns "R", while "x" or a space returns "W", so the result is always one
        ' of A, R or W.
        If value = "A" Or value = "a" Then
            Return "A"
        ElseIf value = "R" Or value = "r" Then
            Return "R"
        Else
            Return "W"
        End If

    End Function
        ''' <summary>
        ''' H or S in either case. Anything else becomes a space.
        ''' </summary>
        Private Function GetPostFlag(ByVal value As String) As String

        ' Example: "s" returns "S" and "Q" returns a space, so the stored post flag only ever
        ' holds H, S or a space.
        If value = "H" Or value = "h" Then
            Return "H"
        ElseIf value = "S" Or value = "s" Then
            Return "S"
        Else
            Return " "
        End If

    End Function
        ''' <summary>
        ''' Nothing until Initialize runs on this variable.
        ''' </summary>
        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        ''' <summary>
        ''' Each range property returns its field exactly as stored, trailing spaces included, or
        ''' Nothing on a default instance that was never initialised.
        ''' </summary>
        Friend ReadOnly Property APRange1Low() As String
        Get
            Return _ValidAPRange1Low
        End Get
        End Property
        Friend ReadOnly Property APRange1High() As String
        Get
            Return _ValidAPRange1High
        End Get
        End Property
        Friend ReadOnly Property APRange2Low() As String
        Get
            Return _ValidAPRange2Low
        End Get
        End Property
        Friend ReadOnly Property APRange2High() As String
        Get
            Return _ValidAPRange2High
        End Get
        End Property
        Friend ReadOnly Property APRange3Low() As String
        Get
            Return _ValidAPRange3Low
        End Get
        End Property
        Friend ReadOnly Property APRange3High() As String
        Get
            Return _ValidAPRange3High
        End Get
        End Property
        ''' <summary>
        ''' Like the other five budget option properties, this returns A, R or W after a non-blank
        ''' read and a single space otherwise.
        ''' </summary>
        Friend ReadOnly Property PVPYMTBudgetCheckOpt() As String
        Get
            Return _PVPYMTBudgetCheckOpt
        End Get
        End Property
        Friend ReadOnly Property TCPYMTBudgetCheckOpt() As String
        Get
            Return _TCPYMTBudgetCheckOpt
        End Get
        End Property
        Friend ReadOnly Property POPYMTBudgetCheckOpt() As String
        Get
            Return _POPYMTBudgetCheckOpt
        End Get
        End Property
        Friend ReadOnly Property POENCMBudgetCheckOpt() As String
        Get
            Return _POENCMBudgetCheckOpt
        End Get
        End Property
        Friend ReadOnly Property PXENCMBudgetCheckOpt() As String
        Get
            Return _PXENCMBudgetCheckOpt
        End Get
        End Property
        Friend ReadOnly Property PCL010BudgetCheckOpt() As String
        Get
            Return _PCL010BudgetCheckOpt
        End Get
        End Property
        Friend ReadOnly Property PVPYMTPostFlag() As String
        Get
            Return _PVPYMTPostFlag
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Reads ATTCHRQ, ATTCHPO and ATTCHPM into the RQ, PO and PM flags. SetDefaults clears them,
    ''' so a blank record leaves its three fields Nothing. VB string comparison treats Nothing as an
    ''' empty string, so such a type reads as not viewable and view-only.
    ''' </summary>
    Friend Structure USERSEC_ATTACH
        ''' <summary>
        ''' Reused for all three reads, so after Initialize, Buffer holds only the padded ATTCHPM
        ''' text.
        ''' </summary>
        Private _theBuffer As String
        ''' <summary>
        ''' Each record type has a processing, term and delete flag. They are taken from columns 0,
        ''' 1 and 2 of that type's own record as raw single characters.
        ''' </summary>
        Private _RQProcessingFlag As String
        Private _RQTermEm As String
        Private _RQDeleteFlag As String
        Private _POProcessingFlag As String
        Private _POTermEm As String
        Private _PODeleteFlag As String
        Private _PMProcessingFlag As String
        Private _PMTermEm As String
        Private _PMDeleteFlag As String
        ''' <summary>
        ''' The three reads are independent. A blank ATTCHRQ leaves only the RQ flags at Nothing and
        ''' does not stop the PO or PM reads.
        ''' </summary>
        Public Sub Initialize()

            SetDefaults()

            _theBuffer = Nothing
            ' Padding to 72 keeps the three one-character Substrings in range for a record shorter
            ' than three characters.
            _theBuffer = ProcessRequestForUSERSEC("ATTCHRQ", 1, 70).PadRight(72)
            RQFromString(_theBuffer)

            _theBuffer = Nothing
            _theBuffer = ProcessRequestForUSERSEC("ATTCHPO", 1, 70).PadRight(72)
            POFromString(_theBuffer)

            _theBuffer = Nothing
            _theBuffer = ProcessRequestForUSERSEC("ATTCHPM", 1, 70).PadRight(72)
            PMFromString(_theBuffer)

        End Sub
        ''' <summary>
        ''' Called once per Initialize, before all three reads, so no flag survives from an earlier
        ''' call on the same variable.
        ''' </summary>
        Private Sub SetDefaults()
            _theBuffer = Nothing
            _RQProcessingFlag = Nothing
            _RQTermEm = Nothing
            _RQDeleteFlag = Nothing
            _POProcessingFlag = Nothing
            _POTermEm = Nothing
            _PODeleteFlag = Nothing
            _PMProcessingFlag = Nothing
            _PMTermEm = Nothing
            _PMDeleteFlag = Nothing
        End Sub
        ''' <summary>
        ''' The flags are kept exactly as read, with no case folding or validation. An unexpected
        ''' character simply fails the 1 and 2 tests in the properties.
        ''' </summary>
        Private Sub RQFromString(ByVal theString As String)

        Try
            If String.IsNullOrEmpty(Trim(theString)) Then Exit Sub

            ' Example: "2YN" stores processing flag 2, term flag Y and delete flag N for
            ' requisitions.
            _RQProcessingFlag = theString.Substring(0, 1)
            _RQTermEm = theString.Substring(1, 1)
            _RQDeleteFlag = theString.Substring(2, 1)
        Catch ex As Exception
        End Try

    End Sub
        ''' <summary>
        ''' Same layout and handling as RQFromString, filling the PO fields.
        ''' </summary>
        Private Sub POFromString(ByVal theString As String)

        Try
            If String.IsNullOrEmpty(Trim(theString)) Then Exit Sub

            _POProcessingFlag = theString.Substring(0, 1)
            _POTermEm = theString.Substring(1, 1)
            _PODeleteFlag = theString.Substring(2, 1)
        Catch ex As Exception
        End Try

    End Sub
        ''' <summary>
        ''' Same layout and handling as RQFromString, filling the PM fields.
        ''' </summary>
        Private Sub PMFromString(ByVal theString As String)

        Try
            If String.IsNullOrEmpty(Trim(theString)) Then Exit Sub

            _PMProcessingFlag = theString.Substring(0, 1)
            _PMTermEm = theString.Substring(1, 1)
            _PMDeleteFlag = theString.Substring(2, 1)
        Catch ex As Exception
        End Try

    End Sub

        ''' <summary>
        ''' Flag 1 allows viewing and 2 also allows changes. Attachments count as enabled when any
        ''' of the three types holds either value.
        ''' </summary>
        Friend ReadOnly Property AttachmentsEnabled() As Boolean
        Get
            ' Tests RQ, then PO, then PM, and returns on the first match. With RQ 0 and PO 1 it
            ' returns True at the PO test.
            Try
                If _RQProcessingFlag = "1" Or _RQProcessingFlag = "2" Then Return True
                If _POProcessingFlag = "1" Or _POProcessingFlag = "2" Then Return True
                If _PMProcessingFlag = "1" Or _PMProcessingFlag = "2" Then Return True
                Return False
            Catch ex As Exception
                Return False
            End Try
        End Get
        End Property
        ''' <summary>
        ''' True unless the flag is exactly 2, which includes a missing record. The PO and PM
        ''' versions below follow the same rule.
        ''' </summary>
        Friend ReadOnly Property ReqViewOnly() As Boolean
        Get
            Try
                ' So flag 1 reads as viewable and view-only, and flag 2 as viewable and editable.
                ' Any other value reads as not viewable yet still view-only.
                If _RQProcessingFlag = "2" Then Return False
                Return True
            Catch ex As Exception
                Return True
            End Try
        End Get
        End Property
        Friend ReadOnly Property POViewOnly() As Boolean
        Get
            Try
                If _POProcessingFlag = "2" Then Return False
                Return True
            Catch ex As Exception
                Return True
            End Try
        End Get
        End Property
        Friend ReadOnly Property PMViewOnly() As Boolean
        Get
            Try
                If _PMProcessingFlag = "2" Then Return False
                Return True
            Catch ex As Exception
                Return True
            End Try
        End Get
        End Property
        ''' <summary>
        ''' To tell hidden from view-only, a caller must check this together with ReqViewOnly, since
        ''' both a missing record and flag 1 give ReqViewOnly True.
        ''' </summary>
        Friend ReadOnly Property ReqVeiwable() As Boolean
        Get
            If _RQProcessingFlag = "1" Or _RQProcessingFlag = "2" Then Return True
            Return False
        End Get
        End Property
        ''' <summary>
        ''' Same test as ReqVeiwable, applied to the PO processing flag.
        ''' </summary>
        Friend ReadOnly Property POVeiwable() As Boolean
        Get
            If _POProcessingFlag = "1" Or _POProcessingFlag = "2" Then Return True
            Return False
        End Get
        End Property
        ''' <summary>
        ''' Same test as ReqVeiwable, applied to the PM processing flag.
        ''' </summary>
        Friend ReadOnly Property PMVeiwable() As Boolean
        Get
            If _PMProcessingFlag = "1" Or _PMProcessingFlag = "2" Then Return True
            Return False
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Attachment size limits are read once per run through the shared constructor. Nothing in this
    ''' class reloads them.
    ''' </summary>
    Friend Class USERSEC_ATTFS
        ''' <summary>
        ''' Shared state starts as no limit and zero bytes for each type, and changes only inside
        ''' the shared constructor.
        ''' </summary>
        Private Shared _theBuffer As String = ""
        Private Shared _RQFileSizeLimited As Boolean = False
        ''' <summary>
        ''' Sizes are stored in bytes: the records hold kilobytes, and each parser multiplies by
        ''' 1024.
        ''' </summary>
        Private Shared _RQFileSize As Integer = 0
        Private Shared _POFileSizeLimited As Boolean = False
        Private Shared _POFileSize As Integer = 0
        Private Shared _PMFileSizeLimited As Boolean = False
        Private Shared _PMFileSize As Integer = 0
        ''' <summary>
        ''' Runs once, on first use of the class. The ATTFS record is applied first as the limit for
        ''' RQ, PO and PM. Each type's own record then replaces that limit only when its value is
        ''' above zero, so this order must stay.
        ''' </summary>
        Shared Sub New()

            _theBuffer = Nothing
            ' Each read is padded to 72, far beyond the six characters the parsers take, so Mid
            ' always finds six characters.
            _theBuffer = ProcessRequestForUSERSEC("ATTFS", 1, 70).PadRight(72)
            GlobalString(_theBuffer)

            _theBuffer = Nothing
            _theBuffer = ProcessRequestForUSERSEC("ATTFSRQ", 1, 70).PadRight(72)
            RQFromString(_theBuffer)

            _theBuffer = Nothing
            _theBuffer = ProcessRequestForUSERSEC("ATTFSPO", 1, 70).PadRight(72)
            POFromString(_theBuffer)

            _theBuffer = Nothing
            _theBuffer = ProcessRequestForUSERSEC("ATTFSPM", 1, 70).PadRight(72)
            PMFromString(_theBuffer)

        End Sub
        ''' <summary>
        ''' Sets the same limit for all three types at once. The type-specific parsers that run
        ''' afterwards can only replace that limit, never clear it.
        ''' </summary>
        Private Shared Sub GlobalString(ByVal theString As String)

            Try
                If String.IsNullOrEmpty(Trim(theString)) Then Exit Sub
                Dim holdMaxSize As Integer = 0

                ' The first six characters are multiplied by 1024, so "000512" gives 524288. The
                ' largest field, 999999, gives 1023998976, which still fits in an Integer. A
                ' non-numeric field makes CInt throw, and the Catch leaves the limits unchanged.
                If IsNumeric(CInt(Mid(theString, 1, 6))) Then holdMaxSize = CInt(Mid(theString, 1, 6)) * 1024

                ' A field of "000000" converts to 0 and sets nothing, so zero means no global
                ' limit rather than a zero-byte limit.
                If holdMaxSize > 0 Then
                    _RQFileSizeLimited = True
                    _RQFileSize = holdMaxSize

                    _POFileSizeLimited = True
                    _POFileSize = holdMaxSize

                    _PMFileSizeLimited = True
                    _PMFileSize = holdMaxSize
                End If
            Catch ex As Exception
            End Try

        End Sub
        ''' <summary>
        ''' Same six-character kilobyte field as ATTFS, but applied to RQ only.
        ''' </summary>
        Private Shared Sub RQFromString(ByVal theString As String)

            Try
                If String.IsNullOrEmpty(Trim(theString)) Then Exit Sub
                Dim holdMaxSize As Integer = 0

                ' CInt throws on a non-numeric field before IsNumeric is reached, and IsNumeric of
                ' the resulting Integer is then always True. Example: "000100" gives 102400 bytes
                ' and replaces the global limit even when the global one is larger.
                If IsNumeric(CInt(Mid(theString, 1, 6))) Then holdMaxSize = CInt(Mid(theString, 1, 6)) * 1024

                ' A zero or unreadable value here leaves the limit set from ATTFS in place. The
                ' same holds for PO and PM below.
                If holdMaxSize > 0 Then
                    _RQFileSizeLimited = True
                    _RQFileSize = holdMaxSize
                End If
            Catch ex As Exception
            End Try

        End Sub
        ''' <summary>
        ''' Same parsing as RQFromString, applied to PO only.
        ''' </summary>
        Private Shared Sub POFromString(ByVal theString As String)

            Try
                If String.IsNullOrEmpty(Trim(theString)) Then Exit Sub
                Dim holdMaxSize As Integer = 0

                If IsNumeric(CInt(Mid(theString, 1, 6))) Then holdMaxSize = CInt(Mid(theString, 1, 6)) * 1024

                If holdMaxSize > 0 Then
                    _POFileSizeLimited = True
                    _POFileSize = holdMaxSize
                End If
            Catch ex As Exception
            End Try

        End Sub
        ''' <summary>
        ''' Same parsing as RQFromString, applied to PM only.
        ''' </summary>
        Private Shared Sub PMFromString(ByVal theString As String)

            Try
                If String.IsNullOrEmpty(Trim(theString)) Then Exit Sub
                Dim holdMaxSize As Integer = 0

                If IsNumeric(CInt(Mid(theString, 1, 6))) Then holdMaxSize = CInt(Mid(theString, 1, 6)) * 1024

                If holdMaxSize > 0 Then
                    _PMFileSizeLimited = True
                    _PMFileSize = holdMaxSize
                End If
            Catch ex As Exception
            End Try

        End Sub
        ''' <summary>
        ''' True once ATTFS or ATTFSRQ gave a positive size. RQFileSize stays 0 while this is False.
        ''' </summary>
        Friend Shared ReadOnly Property RQFileSizeLimited() As Boolean
        Get
            Return _RQFileSizeLimited
        End Get
        End Property
        ''' <summary>
        ''' Returned in bytes, not kilobytes.
        ''' </summary>
        Friend Shared ReadOnly Property RQFileSize() As Integer
        Get
            Return _RQFileSize
        End Get
        End Property
        Friend Shared ReadOnly Property POFileSizeLimited() As Boolean
        Get
            Return _POFileSizeLimited
        End Get
        End Property
        Friend Shared ReadOnly Property POFileSize() As Integer
        Get
            Return _POFileSize
        End Get
        End Property
        Friend Shared ReadOnly Property PMFileSizeLimited() As Boolean
        Get
            Return _PMFileSizeLimited
        End Get
        End Property
        Friend Shared ReadOnly Property PMFileSize() As Integer
        Get
            Return _PMFileSize
        End Get
        End Property
    End Class

    ''' <summary>
    ''' Because this is a structure, Initialize fills only the variable it is called on. A copy
    ''' taken earlier keeps its old values.
    ''' </summary>
    Friend Structure USERSEC_CHGFY
        ''' <summary>
        ''' Padded CHGFY text after Initialize, Nothing before.
        ''' </summary>
        Private _theBuffer As String
        Private _CanChangeYear As Boolean
        Private _RestrictedByRange As Boolean
        Private _LowRange As Integer
        Private _HighRange As Integer
        ''' <summary>
        ''' SetDefaults runs first, so a blank record, which FromString skips, still resets the year
        ''' rules on a variable that was initialised before.
        ''' </summary>
        Public Sub Initialize()

            SetDefaults()
            ' Padding to 50 keeps the six columns FromString reads in range for a short record.
            _theBuffer = ProcessRequestForUSERSEC("CHGFY", 1, 70).PadRight(50)
            FromString(_theBuffer)

        End Sub
        ''' <summary>
        ''' A blank record keeps these values: no year change, no range restriction, and bounds 0 to
        ''' 100.
        ''' </summary>
        Private Sub SetDefaults()

        _theBuffer = Nothing
        _CanChangeYear = False
        _RestrictedByRange = False
        _LowRange = 0
        _HighRange = 100

        End Sub
        ''' <summary>
        ''' Example: "YY0510" allows year changes, restricted to years 5 through 10.
        ''' </summary>
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then
            Try
                ' Only an uppercase Y counts; a lowercase y reads as no. The same applies to the
                ' next column.
                If theString.Substring(0, 1) = "Y" Then _CanChangeYear = True Else _CanChangeYear = False
                ' Column 1 is read even when column 0 is not Y, so RetrictedByRange can be True
                ' while CanChangeYear is False.
                If theString.Substring(1, 1) = "Y" Then _RestrictedByRange = True Else _RestrictedByRange = False
                Try
                    ' Two-digit bounds come from columns 2 to 5, and a failed conversion falls
                    ' back to 0 and 100. Two digits top out at 99, so a high bound of 100 comes
                    ' only from the default or a failed read.
                    _LowRange = CInt(theString.Substring(2, 2))
                Catch ex As Exception
                    _LowRange = 0
                End Try
                Try
                    _HighRange = CInt(theString.Substring(4, 2))
                Catch ex As Exception
                    _HighRange = 100
                End Try
            Catch ex As Exception
            End Try
        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property CanChangeYear() As Boolean
        Get
            Return _CanChangeYear
        End Get
        End Property
        ''' <summary>
        ''' FromString reads the bounds whether or not this flag is set, so callers decide whether
        ''' to apply them.
        ''' </summary>
        Friend ReadOnly Property RetrictedByRange() As Boolean
        Get
            Return _RestrictedByRange
        End Get
        End Property
        ''' <summary>
        ''' The two-digit value from columns 2 and 3, or 0 by default or after a failed conversion.
        ''' </summary>
        Friend ReadOnly Property LowRange() As Integer
        Get
            Return _LowRange
        End Get
        End Property
        Friend ReadOnly Property HighRange() As Integer
        Get
            Return _HighRange
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Declared without explicit values, so Disabled is 0, ViewOnly 1 and Enabled 2. These numbers
    ''' differ from the record digits that FromString maps onto them.
    ''' </summary>
    Public Enum Note_Mode
        Disabled
        ViewOnly
        Enabled
    End Enum

    ''' <summary>
    ''' Reads column 0 of GLNOTEPM into a Note_Mode. GLNOTEPO and GLNOTERQ below use the same
    ''' layout.
    ''' </summary>
    Friend Structure USERSEC_GLNOTEPM
        ''' <summary>
        ''' Padded GLNOTEPM text after Initialize, Nothing before.
        ''' </summary>
        Private _theBuffer As String
        Private _NoteMode As Note_Mode
        Public Sub Initialize()

            SetDefaults()
            ' Padding to 50 keeps the column-0 Substring in range.
            _theBuffer = ProcessRequestForUSERSEC("GLNOTEPM", 1, 70).PadRight(50)
            FromString(_theBuffer)

        End Sub
        Private Sub SetDefaults()
            _theBuffer = Nothing
            _NoteMode = Note_Mode.Disabled
        End Sub
        ''' <summary>
        ''' Example: "3" maps to Enabled, "1" to ViewOnly, and "0" or "X" to Disabled.
        ''' </summary>
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then
            Try
                ' 1 is view only, 2 or 3 is enabled, and any other character is disabled. A blank
                ' record stays disabled through SetDefaults.
                If theString.Substring(0, 1) = "1" Then
                    _NoteMode = Note_Mode.ViewOnly
                ElseIf theString.Substring(0, 1) = "2" Or theString.Substring(0, 1) = "3" Then
                    _NoteMode = Note_Mode.Enabled
                Else
                    _NoteMode = Note_Mode.Disabled
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        ''' <summary>
        ''' Disabled unless a non-blank record was read and its first character is 1, 2 or 3.
        ''' </summary>
        Friend ReadOnly Property NoteMode() As Note_Mode
        Get
            Return _NoteMode
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Same layout, defaults and mapping as USERSEC_GLNOTEPM, reading the GLNOTEPO record.
    ''' </summary>
    Friend Structure USERSEC_GLNOTEPO
        Private _theBuffer As String
        Private _NoteMode As Note_Mode
        Public Sub Initialize()

            SetDefaults()
            ' Padding to 50 keeps the column-0 Substring in range.
            _theBuffer = ProcessRequestForUSERSEC("GLNOTEPO", 1, 70).PadRight(50)
            FromString(_theBuffer)

        End Sub
        Private Sub SetDefaults()
            _theBuffer = Nothing
            _NoteMode = Note_Mode.Disabled
        End Sub
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then
            Try
                ' 1 gives ViewOnly and 2 or 3 gives Enabled. Every other character gives Disabled.
                If theString.Substring(0, 1) = "1" Then
                    _NoteMode = Note_Mode.ViewOnly
                ElseIf theString.Substring(0, 1) = "2" Or theString.Substring(0, 1) = "3" Then
                    _NoteMode = Note_Mode.Enabled
                Else
                    _NoteMode = Note_Mode.Disabled
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property NoteMode() As Note_Mode
        Get
            Return _NoteMode
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Same layout, defaults and mapping as USERSEC_GLNOTEPM, reading the GLNOTERQ record.
    ''' </summary>
    Friend Structure USERSEC_GLNOTERQ
        Private _theBuffer As String
        Private _NoteMode As Note_Mode
        Public Sub Initialize()

            SetDefaults()
            _theBuffer = ProcessRequestForUSERSEC("GLNOTERQ", 1, 70).PadRight(50)
            FromString(_theBuffer)

        End Sub
        Private Sub SetDefaults()
            _theBuffer = Nothing
            _NoteMode = Note_Mode.Disabled
        End Sub
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then
            Try
                ' 1 gives ViewOnly and 2 or 3 gives Enabled. Every other character gives Disabled.
                If theString.Substring(0, 1) = "1" Then
                    _NoteMode = Note_Mode.ViewOnly
                ElseIf theString.Substring(0, 1) = "2" Or theString.Substring(0, 1) = "3" Then
                    _NoteMode = Note_Mode.Enabled
                Else
                    _NoteMode = Note_Mode.Disabled
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property NoteMode() As Note_Mode
        Get
            Return _NoteMode
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Decodes GUIPURCH into purchasing settings: module switches, a start screen, and approval and
    ''' site option digits that the properties below turn into roles. It also holds control-number
    ''' rules and two extra five-digit profiles that SwitchProfiles can swap in. Initialize must run
    ''' first, because a default instance holds zeros, False and Nothing.
    ''' </summary>
    Friend Structure USERSEC_GUIPURCH
        Private _theBuffer As String
        Private _QueueManagementEnabled As Boolean
        Private _RequistionsEnabled As Boolean
        Private _PurchaseOrdersEnabled As Boolean
        ''' <summary>
        ''' One of R, Q or P after a read or SetDefaults.
        ''' </summary>
        Private _StartUpDefault As String
        ''' <summary>
        ''' The five option integers are what SwitchProfiles changes. Every role property below
        ''' recomputes its answer from them on each call.
        ''' </summary>
        Private _POApprovedFlag As Integer
        Private _ReqApprovalOption As Integer
        Private _BudBoardApprovalOption As Integer
        Private _POApprovalOption As Integer
        Private _SiteOption As Integer
        Private _AutoAssignPresetFlag As Integer
        Private _POAcctExtendEnabled As Boolean
        Private _POAcctChangeEnabled As Boolean
        Private _ControlNumberRequired As Boolean
        Private _ControlNumberCanBeEntered As Boolean
        Private _POInspectOnly As Boolean
        Private _POCanChangeAndExtend As Boolean
        ''' <summary>
        ''' Raw five-character slices, untrimmed. The Settings properties return them trimmed.
        ''' </summary>
        Private _Profile1Settings As String
        Private _Profile2Settings As String
        Private _Profile3Settings As String
        Private _Profile2Enabled As Boolean
        Private _Profile3Enabled As Boolean
        Private _GivePOAssingWarning As Boolean
        Private _UsePseduoCode As Boolean
        Private _EnhancedSearch As Boolean
        Private _PDFMenuMode As Integer
        Private _ControlNumberMustBeUnique As Boolean
        ''' <summary>
        ''' SetDefaults runs first, so a blank record, and any field a parse failure never reaches,
        ''' keeps a known value.
        ''' </summary>
        Public Sub Initialize()

            SetDefaults()

            ' The 60-character pad covers every column read below (the last is 30), so a short
            ' record reads as trailing blanks rather than throwing.
            _theBuffer = ProcessRequestForUSERSEC("GUIPURCH", 1, 70).PadRight(60)
            FromString(_theBuffer)

        End Sub
        ''' <summary>
        ''' Defaults: requisitions and POs on, queue management off, start screen R, PO approval and
        ''' site options 1, the other options 0, and control numbers unique.
        ''' </summary>
        Private Sub SetDefaults()

        _theBuffer = Nothing
        _QueueManagementEnabled = False
        _RequistionsEnabled = True
        _PurchaseOrdersEnabled = True
        _StartUpDefault = "R"
        _POApprovedFlag = 0
        _ReqApprovalOption = 0
        _BudBoardApprovalOption = 0
        _POApprovalOption = 1
        _SiteOption = 1
        _AutoAssignPresetFlag = 0
        _POAcctExtendEnabled = False
        _POAcctChangeEnabled = False
        _ControlNumberRequired = False
        _ControlNumberCanBeEntered = False
        _POInspectOnly = False
        _POCanChangeAndExtend = False
        _Profile2Enabled = False
        _Profile3Enabled = False
        _Profile1Settings = ""
        _Profile2Settings = ""
        _Profile3Settings = ""
        _GivePOAssingWarning = False
        _UsePseduoCode = False
        _EnhancedSearch = False
        _PDFMenuMode = 0
        _ControlNumberMustBeUnique = True

        End Sub
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then

        ' All columns share this one Try. An exception stops parsing at that column and leaves
        ' every later setting at its SetDefaults value.
        Try

        ' Queue management needs a Y. The next two columns are on unless they hold N, so a blank
        ' column leaves requisitions and POs enabled.
        If theString.Substring(0, 1) = "Y" Then _QueueManagementEnabled = True Else _QueueManagementEnabled = False
        If theString.Substring(1, 1) = "N" Then _RequistionsEnabled = False Else _RequistionsEnabled = True
        If theString.Substring(2, 1) = "N" Then _PurchaseOrdersEnabled = False Else _PurchaseOrdersEnabled = True
        ' Only Q and P are kept. Anything else, blank included, becomes R.
        If theString.Substring(3, 1) = "Q" Then
            _StartUpDefault = "Q"
        ElseIf theString.Substring(3, 1) = "P" Then
            _StartUpDefault = "P"
        Else
            _StartUpDefault = "R"
        End If

        ' Each digit has its own Try, so a bad character here does not reach the outer Catch, and
        ' parsing carries on with the next column.
        Try : _POApprovedFlag = CInt(theString.Substring(4, 1)) : Catch ex As Exception : _POApprovedFlag = 0 : End Try
        ' An out-of-range digit falls back to the same value as a failed conversion. Here 0 to 2
        ' is kept and anything else becomes 0.
        If (_POApprovedFlag < 0) Or (_POApprovedFlag > 2) Then _POApprovedFlag = 0

        ' The range is 0 to 3. A digit such as 5 becomes 0, which CannotUnapproveUser and
        ' CannotBudgetBoard treat as no rights.
        Try : _ReqApprovalOption = CInt(theString.Substring(5, 1)) : Catch ex As Exception : _ReqApprovalOption = 0 : End Try
        If (_ReqApprovalOption < 0) Or (_ReqApprovalOption > 3) Then _ReqApprovalOption = 0

        Try : _BudBoardApprovalOption = CInt(theString.Substring(6, 1)) : Catch ex As Exception : _BudBoardApprovalOption = 0 : End Try
        If (_BudBoardApprovalOption < 0) Or (_BudBoardApprovalOption > 3) Then _BudBoardApprovalOption = 0

        ' This option falls back to 1, not 0, so a blank or bad digit makes the user a
        ' non-approver through NotApprovalUser.
        Try : _POApprovalOption = CInt(theString.Substring(7, 1)) : Catch ex As Exception : _POApprovalOption = 1 : End Try
        If (_POApprovalOption < 1) Or (_POApprovalOption > 7) Then _POApprovalOption = 1

        ' Example: site digit 9 is out of range and becomes 1, a logon-site user with logon-site
        ' POs invisible.
        Try : _SiteOption = CInt(theString.Substring(8, 1)) : Catch ex As Exception : _SiteOption = 1 : End Try
        If (_SiteOption < 1) Or (_SiteOption > 7) Then _SiteOption = 1

        ' Val returns 0 for a non-digit instead of throwing, so a letter here yields 0 without
        ' reaching the Catch. The range check then keeps only 0 or 1.
        Try : _AutoAssignPresetFlag = CInt(Val(theString.Substring(9, 1))) : Catch ex As Exception : _AutoAssignPresetFlag = 0 : End Try
        If (_AutoAssignPresetFlag < 0) Or (_AutoAssignPresetFlag > 1) Then _AutoAssignPresetFlag = 0

        ' These two PO account flags need an uppercase Y. Any other character turns them off.
        If theString.Substring(10, 1) = "Y" Then _POAcctExtendEnabled = True Else _POAcctExtendEnabled = False
        If theString.Substring(11, 1) = "Y" Then _POAcctChangeEnabled = True Else _POAcctChangeEnabled = False
        ' Column 12: Y or R means required and enterable, O means enterable but optional, and
        ' anything else means neither.
        If theString.Substring(12, 1) = "Y" OrElse theString.Substring(12, 1) = "R" Then _ControlNumberRequired = True Else _ControlNumberRequired = False
        ' Example: R gives required and enterable, O gives enterable only, and N or a blank gives
        ' neither.
        If theString.Substring(12, 1) = "Y" OrElse theString.Substring(12, 1) = "R" OrElse theString.Substring(12, 1) = "O" Then _ControlNumberCanBeEntered = True Else _ControlNumberCanBeEntered = False
        ' Column 13: Y means inspect only, and M means inspect only plus change and extend.
        If theString.Substring(13, 1) = "Y" Or theString.Substring(13, 1) = "M" Then _POInspectOnly = True Else _POInspectOnly = False
        ' So M sets both POInspectOnly and POCanChangeAndExtend, while Y sets only the first.
        If theString.Substring(13, 1) = "M" Then _POCanChangeAndExtend = True Else _POCanChangeAndExtend = False

        ' Profile 1 is the same five characters, columns 4 to 8, that were just parsed into the
        ' approval and site options. Profiles 2 and 3 use the same five-character order at columns
        ' 15 to 19 and 21 to 25. The on flag of each sits in the column just before it.
        _Profile1Settings = theString.Substring(4, 5)
        ' Within the 60-character pad, so a short record gives all-blank profiles. These fail
        ' AllBytesNumeric and leave Profile2Enabled and Profile3Enabled False.
        _Profile2Settings = theString.Substring(15, 5)
        _Profile3Settings = theString.Substring(21, 5)

        ' Only an uppercase Y turns a profile flag on.
        If theString.Substring(14, 1) = "Y" Then _Profile2Enabled = True Else _Profile2Enabled = False
        If theString.Substring(20, 1) = "Y" Then _Profile3Enabled = True Else _Profile3Enabled = False

        If theString.Substring(26, 1) = "Y" Then _GivePOAssingWarning = True Else _GivePOAssingWarning = False
        ' Only P sets pseudo code. A Y here leaves it off.
        If theString.Substring(27, 1) = "P" Then _UsePseduoCode = True Else _UsePseduoCode = False
        If theString.Substring(28, 1) = "Y" Then _EnhancedSearch = True Else _EnhancedSearch = False

        ' Example: "3" enables both PDF menus, while "X" gives 0 through Val and so enables
        ' neither.
        Try : _PDFMenuMode = CInt(Val(theString.Substring(29, 1))) : Catch ex As Exception : _PDFMenuMode = 0 : End Try
        If (_PDFMenuMode < 0) Or (_PDFMenuMode > 3) Then _PDFMenuMode = 0

        ' A blank column 30 counts as U, and the default is also True, so only an explicit other
        ' character turns the uniqueness check off.
        If theString.Substring(30, 1) = "U" OrElse theString.Substring(30, 1).Trim = "" Then _ControlNumberMustBeUnique = True Else _ControlNumberMustBeUnique = False

        Catch ex As Exception
        End Try
        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property QueueManagementEnabled() As Boolean
        Get
            Return _QueueManagementEnabled
        End Get
        End Property
        Friend ReadOnly Property RequistionsEnabled() As Boolean
        Get
            Return _RequistionsEnabled
        End Get
        End Property
        Friend ReadOnly Property PurchaseOrdersEnabled() As Boolean
        Get
            Return _PurchaseOrdersEnabled
        End Get
        End Property
        ''' <summary>
        ''' Returns the single-letter code stored in _StartUpDefault.
        ''' </summary>
        Friend ReadOnly Property StartUpScreen() As String
        Get
            Return _StartUpDefault
        End Get
        End Property

        ''' <summary>
        ''' This setter has no range check, unlike FromString and SwitchProfiles. A value outside 0
        ''' to 2 makes CalculatePOApproved, ForcePOApproval and ForcePOApprovalToNo all False.
        ''' </summary>
        Friend Property SetPOApprovedFlag() As Integer
        Get
            Return _POApprovedFlag
        End Get
        Set(ByVal Value As Integer)
            _POApprovedFlag = Value
        End Set
        End Property
        ''' <summary>
        ''' For 0, 1 and 2, exactly one of CalculatePOApproved, ForcePOApproval and
        ''' ForcePOApprovalToNo is True.
        ''' </summary>
        Friend ReadOnly Property CalculatePOApproved() As Boolean
        Get
            If _POApprovedFlag = 0 Then Return True Else Return False
        End Get
        End Property
        Friend ReadOnly Property ForcePOApproval() As Boolean
        Get
            If _POApprovedFlag = 1 Then Return True Else Return False
        End Get
        End Property
        Friend ReadOnly Property ForcePOApprovalToNo() As Boolean
        Get
            If _POApprovedFlag = 2 Then Return True Else Return False
        End Get
        End Property

        Friend ReadOnly Property CannotUnapproveUser() As Boolean
        Get
            ' The requisition approval option behaves as two bits. 1 allows unapproving, 2 allows
            ' assigning PO numbers, 3 allows both and 0 neither. For values 0 to 3,
            ' CannotUnapproveUser is always the opposite of CanUnapproveUser.
            If (_ReqApprovalOption = 0) Or (_ReqApprovalOption = 2) Then Return True Else Return False
        End Get
        End Property
        Friend ReadOnly Property CanUnapproveUser() As Boolean
        Get
            If (_ReqApprovalOption = 1) Or (_ReqApprovalOption = 3) Then Return True Else Return False
        End Get
        End Property
        ''' <summary>
        ''' True for 2 or 3, independent of CanUnapproveUser. Option 3 grants both rights.
        ''' </summary>
        Friend ReadOnly Property CanAssignPONumber() As Boolean
        Get
            If (_ReqApprovalOption = 2) Or (_ReqApprovalOption = 3) Then Return True Else Return False
        End Get
        End Property

        ''' <summary>
        ''' Exactly one of the four budget/board properties below is True for each value from 0 to
        ''' 3.
        ''' </summary>
        Friend ReadOnly Property ChangeBudgetUser() As Boolean
        Get
            If _BudBoardApprovalOption = 1 Then Return True Else Return False
        End Get
        End Property
        Friend ReadOnly Property ChangeBoardUser() As Boolean
        Get
            If _BudBoardApprovalOption = 2 Then Return True Else Return False
        End Get
        End Property
        Friend ReadOnly Property ChangeBudgetBoardOK() As Boolean
        Get
            If _BudBoardApprovalOption = 3 Then Return True Else Return False
        End Get
        End Property
        ''' <summary>
        ''' Option 0 is also what an out-of-range digit becomes, so a bad column reads as no budget
        ''' or board rights.
        ''' </summary>
        Friend ReadOnly Property CannotBudgetBoard() As Boolean
        Get
            If _BudBoardApprovalOption = 0 Then Return True Else Return False
        End Get
        End Property

        Friend ReadOnly Property NotApprovalUser() As Boolean
        Get
            ' PO approval option 1 to 7: 1 and 5 are non-approvers, 2 and 6 approvers, 3
            ' inspectors, 4 and 7 clerks. Values 5, 6 and 7 also disable the odometer, so 6, for
            ' example, is an approver without odometer.
            If (_POApprovalOption = 1) Or (_POApprovalOption = 5) Then Return True Else Return False
        End Get
        End Property
        ''' <summary>
        ''' True for 2 or 6. Option 6 also sets OdometerDisabled.
        ''' </summary>
        Friend ReadOnly Property ApprovalUser() As Boolean
        Get
            If (_POApprovalOption = 2) Or (_POApprovalOption = 6) Then Return True Else Return False
        End Get
        End Property
        Friend ReadOnly Property InspectUser() As Boolean
        Get
            ' An R global flag or a False ReqMaintEnabled makes the user an inspector, whatever
            ' the PO approval option holds.
            If __GlobalSecurityFlag = "R" Then Return True
            If Not DIYRPOXDSecurity.ReqMaintEnabled Then Return True

            ' Reached only when the global flag is not R and requisition maintenance is enabled.
            ' Option 3 alone then makes the user an inspector.
            If _POApprovalOption = 3 Then Return True Else Return False
        End Get
        End Property
        ''' <summary>
        ''' True for 4 or 7. Option 7 also sets OdometerDisabled.
        ''' </summary>
        Friend ReadOnly Property ClerkUser() As Boolean
        Get
            If (_POApprovalOption = 4) Or (_POApprovalOption = 7) Then Return True Else Return False
        End Get
        End Property
        Friend ReadOnly Property OdometerDisabled() As Boolean
        Get
            If (_POApprovalOption = 5) Or (_POApprovalOption = 6) Or (_POApprovalOption = 7) Then Return True Else Return False
        End Get
        End Property

        ''' <summary>
        ''' Site option 1 to 7: 1 and 2 are logon-site users, and 1 also hides logon-site POs. 3 and
        ''' 4 are global-site users. 5, 6 and 7 are remote entry users, with 5 as clerk and 6 as
        ''' admin. 4 and 7 may also reset the print date.
        ''' </summary>
        Friend ReadOnly Property LogonSitePOInvisible() As Boolean
        Get
            If _SiteOption = 1 Then Return True Else Return False
        End Get
        End Property
        ''' <summary>
        ''' True for 1 or 2. With 1, LogonSitePOInvisible is also True.
        ''' </summary>
        Friend ReadOnly Property LogonSiteUser() As Boolean
        Get
            If (_SiteOption = 1) Or (_SiteOption = 2) Then Return True Else Return False
        End Get
        End Property
        Friend ReadOnly Property GlobalSiteUser() As Boolean
        Get
            If (_SiteOption = 3) Or (_SiteOption = 4) Then Return True Else Return False
        End Get
        End Property
        ''' <summary>
        ''' Option 4 is a global-site user and option 7 a remote entry user, so the right to reset
        ''' the print date spans both groups.
        ''' </summary>
        Friend ReadOnly Property CanResetPrintDate() As Boolean
        Get
            If (_SiteOption = 4) Or (_SiteOption = 7) Then Return True Else Return False
        End Get
        End Property
        Friend ReadOnly Property RemoteClerkUser() As Boolean
        Get
            If _SiteOption = 5 Then Return True Else Return False
        End Get
        End Property
        Friend ReadOnly Property RemoteAdminUser() As Boolean
        Get
            If _SiteOption = 6 Then Return True Else Return False
        End Get
        End Property
        ''' <summary>
        ''' Covers 5, 6 and 7. Option 7 is a remote entry user that is neither RemoteClerkUser nor
        ''' RemoteAdminUser.
        ''' </summary>
        Friend ReadOnly Property RemoteEntryUser() As Boolean
        Get
            If (_SiteOption = 5) Or (_SiteOption = 6) Or (_SiteOption = 7) Then Return True Else Return False
        End Get
        End Property

        ''' <summary>
        ''' FromString leaves only 0 or 1 here, so this is True only for a 1 in column 9.
        ''' </summary>
        Friend ReadOnly Property AutoAssignPreset() As Boolean
        Get
            If _AutoAssignPresetFlag = 1 Then Return True Else Return False
        End Get
        End Property

        Friend ReadOnly Property POAcctExtendEnabled() As Boolean
        Get
            Return _POAcctExtendEnabled
        End Get
        End Property
        Friend ReadOnly Property POAcctChangeEnabled() As Boolean
        Get
            Return _POAcctChangeEnabled
        End Get
        End Property
        ''' <summary>
        ''' Set by Y or R in column 12. Whenever it is True, ControlNumberCanBeEntered is True as
        ''' well.
        ''' </summary>
        Friend ReadOnly Property ControlNumberRequired() As Boolean
        Get
            Return _ControlNumberRequired
        End Get
        End Property
        Friend ReadOnly Property ControlNumberCanBeEntered() As Boolean
        Get
            Return _ControlNumberCanBeEntered
        End Get
        End Property
        ''' <summary>
        ''' True for U or a blank in column 30, and by default. Any other character turns it off.
        ''' </summary>
        Friend ReadOnly Property ControlNumberMustBeUnique() As Boolean
        Get
            Return _ControlNumberMustBeUnique
        End Get
        End Property

        Friend ReadOnly Property POInspectOnly() As Boolean
        Get
            ' An R global flag forces inspect-only ahead of the record. POCanChangeAndExtend below
            ' follows the same rule.
            If __GlobalSecurityFlag = "R" Then Return True
            Return _POInspectOnly
        End Get
        End Property
        Friend ReadOnly Property POCanChangeAndExtend() As Boolean
        Get
            ' The R global flag returns True even when column 13 holds Y or nothing, so under R
            ' both inspect-only properties are True together.
            If __GlobalSecurityFlag = "R" Then Return True
            Return _POCanChangeAndExtend
        End Get
        End Property

        Friend ReadOnly Property Profile2Enabled() As Boolean
        Get
            ' The Y flag alone does not enable a profile. All five of its option characters must
            ' also convert as digits, and Profile3Enabled applies the same test.
            If UserSecurityManager.AllBytesNumeric(_Profile2Settings) = False Then Return False
            ' Even with numeric settings, this returns False unless column 14 held Y.
            Return _Profile2Enabled
        End Get
        End Property
        Friend ReadOnly Property Profile3Enabled() As Boolean
        Get
            If UserSecurityManager.AllBytesNumeric(_Profile3Settings) = False Then Return False
            ' Uses columns 21 to 25 for the digit test and column 20 for the flag.
            Return _Profile3Enabled
        End Get
        End Property

        Friend ReadOnly Property GivePOAssingWarning() As Boolean
        Get
            Return _GivePOAssingWarning
        End Get
        End Property
        Friend ReadOnly Property UsePseduoCode() As Boolean
        Get
            Return _UsePseduoCode
        End Get
        End Property
        Friend ReadOnly Property EnhancedSearch() As Boolean
        Get
            Return _EnhancedSearch
        End Get
        End Property

        ''' <summary>
        ''' PDF menu mode works as two bits: 1 shows the PO menu, 2 the POCO menu, 3 both and 0
        ''' neither.
        ''' </summary>
        Friend ReadOnly Property POCOPDFMenuAvailable() As Boolean
        Get
            Try
                If (_PDFMenuMode = 2) Or (_PDFMenuMode = 3) Then Return True Else Return False
            Catch ex As Exception
                Return False
            End Try
        End Get
        End Property
        Friend ReadOnly Property POPDFMenuAvailable() As Boolean
        Get
            Try
                If (_PDFMenuMode = 1) Or (_PDFMenuMode = 3) Then Return True Else Return False
            Catch ex As Exception
                Return False
            End Try
        End Get
        End Property

        ''' <summary>
        ''' Columns 4 to 8, trimmed, in the order SwitchProfiles expects. When all five are digits,
        ''' passing this back restores the profile read from the record.
        ''' </summary>
        Friend ReadOnly Property Profile1Settings() As String
        Get
            Return _Profile1Settings.Trim
        End Get
        End Property
        ''' <summary>
        ''' Trimmed, so an all-blank slice returns an empty string. Passing that to SwitchProfiles
        ''' resets the five options to 0, 0, 0, 1 and 1.
        ''' </summary>
        Friend ReadOnly Property Profile2Settings() As String
        Get
            Return _Profile2Settings.Trim
        End Get
        End Property
        Friend ReadOnly Property Profile3Settings() As String
        Get
            Return _Profile3Settings.Trim
        End Get
        End Property
        ''' <summary>
        ''' Takes a five-character profile in the order: PO approved flag, requisition approval,
        ''' budget/board approval, PO approval, site. This is the form Profile1Settings to
        ''' Profile3Settings return. The same range checks as FromString apply, and only these five
        ''' options change. A Nothing or short value throws inside each Try, so the missing
        ''' positions fall back to 0, 0, 0, 1 and 1. Because this is a structure, the switch affects
        ''' only the variable it is assigned through.
        ''' </summary>
        Friend WriteOnly Property SwitchProfiles() As String
        Set(ByVal Value As String)

            ' Example: "10271" sets PO approved 1, requisition option 0, budget/board 2, PO
            ' approval 7 and site 1.
            Try : _POApprovedFlag = CInt(Value.Substring(0, 1)) : Catch ex As Exception : _POApprovedFlag = 0 : End Try
            If (_POApprovedFlag < 0) Or (_POApprovedFlag > 2) Then _POApprovedFlag = 0

            ' Each position is converted and range-checked on its own, so one bad character
            ' affects only its own option.
            Try : _ReqApprovalOption = CInt(Value.Substring(1, 1)) : Catch ex As Exception : _ReqApprovalOption = 0 : End Try
            If (_ReqApprovalOption < 0) Or (_ReqApprovalOption > 3) Then _ReqApprovalOption = 0

            Try : _BudBoardApprovalOption = CInt(Value.Substring(2, 1)) : Catch ex As Exception : _BudBoardApprovalOption = 0 : End Try
            If (_BudBoardApprovalOption < 0) Or (_BudBoardApprovalOption > 3) Then _BudBoardApprovalOption = 0

            ' An 8 or 9 here falls outside 1 to 7 and becomes 1, as in FromString.
            Try : _POApprovalOption = CInt(Value.Substring(3, 1)) : Catch ex As Exception : _POApprovalOption = 1 : End Try
            If (_POApprovalOption < 1) Or (_POApprovalOption > 7) Then _POApprovalOption = 1

            Try : _SiteOption = CInt(Value.Substring(4, 1)) : Catch ex As Exception : _SiteOption = 1 : End Try
            If (_SiteOption < 1) Or (_SiteOption > 7) Then _SiteOption = 1

        End Set
        End Property
    End Structure

    ''' <summary>
    ''' Profile name from GUIPPNM1, trimmed, at most 60 characters. It stays empty when the record
    ''' is blank. GUIPPNM2 and GUIPPNM3 below are laid out the same.
    ''' </summary>
    Friend Structure USERSEC_GUIPPNM1
        ''' <summary>
        ''' Padded GUIPPNM1 text after Initialize, Nothing before.
        ''' </summary>
        Private _theBuffer As String
        Private _ProfileName As String
        Public Sub Initialize()

            SetDefaults()

            ' Padding to 60 gives at least the length Substring(0, 60) needs, so a shorter record
            ' cannot throw there.
            _theBuffer = ProcessRequestForUSERSEC("GUIPPNM1", 1, 70).PadRight(60)
            FromString(_theBuffer)

        End Sub
        Private Sub SetDefaults()
        _theBuffer = Nothing
        _ProfileName = ""
        End Sub
        ''' <summary>
        ''' A record longer than 60 characters contributes only its first 60 to the name.
        ''' </summary>
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then
            Try
                If theString.Substring(0, 60) <> """ Then" Then _ProfileName = theString.Substring(0, 60).Trim
            Catch ex As Exception
            End Try
        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property ProfileName() As String
        Get
            ' Empty by default, otherwise the trimmed name. It is never Nothing once Initialize
            ' has run.
            Return _ProfileName
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Same layout and handling as USERSEC_GUIPPNM1, reading GUIPPNM2.
    ''' </summary>
    Friend Structure USERSEC_GUIPPNM2
        Private _theBuffer As String
        Private _ProfileName As String
        Public Sub Initialize()

            SetDefaults()

            _theBuffer = ProcessRequestForUSERSEC("GUIPPNM2", 1, 70).PadRight(60)
            FromString(_theBuffer)

        End Sub
        Private Sub SetDefaults()
        _theBuffer = Nothing
        _ProfileName = ""
        End Sub
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then
            Try
                If theString.Substring(0, 60) <> """ Then" Then _ProfileName = theString.Substring(0, 60).Trim
            Catch ex As Exception
            End Try
        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property ProfileName() As String
        Get
            Return _ProfileName
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Same layout and handling as USERSEC_GUIPPNM1, reading GUIPPNM3.
    ''' </summary>
    Friend Structure USERSEC_GUIPPNM3
        Private _theBuffer As String
        Private _ProfileName As String
        Public Sub Initialize()

            SetDefaults()

            _theBuffer = ProcessRequestForUSERSEC("GUIPPNM3", 1, 70).PadRight(60)
            FromString(_theBuffer)

        End Sub
        Private Sub SetDefaults()
        _theBuffer = Nothing
        _ProfileName = ""
        End Sub
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then
            Try
                If theString.Substring(0, 60) <> """ Then" Then _ProfileName = theString.Substring(0, 60).Trim
            Catch ex As Exception
            End Try
        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property ProfileName() As String
        Get
            Return _ProfileName
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Decodes the POCO record of change-order rights. Each action column gives an allowed flag and
    ''' usually a logging flag, followed by vendor rules, a single-character option and a few Y
    ''' flags. All stay False or blank until a non-blank record is read.
    ''' </summary>
    Friend Structure USERSEC_POCO
        Private _theBuffer As String
        Private _POCOEnabled As Boolean
        Private _CancelPOEnabled As Boolean
        Private _LogCancelPOEnabled As Boolean
        Private _POHeaderDataEnabled As Boolean
        Private _LogPOHeaderDataEnabled As Boolean
        Private _ChangeItemEnabled As Boolean
        Private _LogChangeItemEnabled As Boolean
        Private _AddItemEnabled As Boolean
        Private _LogAddItemEnabled As Boolean
        Private _DeleteItemEnabled As Boolean
        Private _LogDeleteItemEnabled As Boolean
        Private _ReplaceAddAcctsEnabled As Boolean
        Private _LogReplaceAddAcctsEnabled As Boolean
        Private _MergeItemEnabled As Boolean
        Private _LogMergeItemEnabled As Boolean
        Private _RAACPctPOEnabled As Boolean
        Private _LogRAACPctPOEnabled As Boolean
        Private _RAACPctItEnabled As Boolean
        Private _LogRAACPctItEnabled As Boolean
        Private _ChangeItemDescEnabled As Boolean
        Private _LogChangeItemDescEnabled As Boolean
        ''' <summary>
        ''' Set only by a 3 in column 10, the value that allows a description change without setting
        ''' its logging flag.
        ''' </summary>
        Private _NoPOCOItmChgDesc As Boolean
        Private _ProcessStores As Boolean
        Private _ViewChangeDetail As Boolean
        Private _UncancelPOEnabled As Boolean
        ''' <summary>
        ''' These three come from column 14 alone, so at most one of them is True after a read.
        ''' </summary>
        Private _CantChangeVendor As Boolean
        Private _CanChangeVendor As Boolean
        Private _ChangeVendorAddress As Boolean
        Private _ChangeDescRequired As Boolean
        Private _ReplaceAcctTrackAll As Boolean
        ''' <summary>
        ''' The only String setting. It holds whatever single character column 17 contains.
        ''' </summary>
        Private _ChangeDescInsertChar As String
        Private _ReplaceAcctDupCheck As Boolean
        Private _AllowPOOnly As Boolean
        Private _LogNetPOChange As Boolean
        Private _SplitControlOverride As Boolean
        Private _ReplaceAcctNotAloowed As Boolean
        ''' <summary>
        ''' SetDefaults runs first, so a blank record leaves every right off rather than keeping an
        ''' earlier read.
        ''' </summary>
        Public Sub Initialize()

            SetDefaults()

            ' The pad to 60 covers the last column read, 22, so a short record reads as blanks.
            _theBuffer = ProcessRequestForUSERSEC("POCO", 1, 70).PadRight(60)
            FromString(_theBuffer)

        End Sub
        ''' <summary>
        ''' Everything is off here, CantChangeVendor included. So a blank record leaves all three
        ''' vendor flags False, whereas a present record with a blank column 14 sets
        ''' CantChangeVendor.
        ''' </summary>
        Private Sub SetDefaults()

        _theBuffer = Nothing
        _POCOEnabled = False
        _CancelPOEnabled = False
        _LogCancelPOEnabled = False
        _POHeaderDataEnabled = False
        _LogPOHeaderDataEnabled = False
        _ChangeItemEnabled = False
        _LogChangeItemEnabled = False
        _AddItemEnabled = False
        _LogAddItemEnabled = False
        _DeleteItemEnabled = False
        _LogDeleteItemEnabled = False
        _ReplaceAddAcctsEnabled = False
        _LogReplaceAddAcctsEnabled = False
        _MergeItemEnabled = False
        _LogMergeItemEnabled = False
        _RAACPctPOEnabled = False
        _LogRAACPctPOEnabled = False
        _RAACPctItEnabled = False
        _LogRAACPctItEnabled = False
        _ChangeItemDescEnabled = False
        _LogChangeItemDescEnabled = False
        _NoPOCOItmChgDesc = False
        _ProcessStores = False
        _ViewChangeDetail = False
        _UncancelPOEnabled = False
        _CantChangeVendor = False
        _CanChangeVendor = False
        _ChangeVendorAddress = False
        _ChangeDescRequired = False
        _ReplaceAcctTrackAll = False
        _ChangeDescInsertChar = " "
        _ReplaceAcctDupCheck = False
        _AllowPOOnly = False
        _LogNetPOChange = False
        _SplitControlOverride = False
        _ReplaceAcctNotAloowed = False

        End Sub
        ''' <summary>
        ''' One Try covers every column. With the pad to 60 and the last read at column 22, every
        ''' Substring stays in range.
        ''' </summary>
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then

        Try

        ' Most columns use 1 for allowed and 2 for allowed and logged, so every Log flag implies
        ' its matching Enabled flag. POCOEnabled itself accepts only 1.
        If theString.Substring(0, 1) = "1" Then _POCOEnabled = True Else _POCOEnabled = False
        ' Example: "12" in columns 0 and 1 turns change orders on and makes cancel both allowed
        ' and logged. A 2 in column 0 would leave change orders off.
        If (theString.Substring(1, 1) = "1") Or (theString.Substring(1, 1) = "2") Then _CancelPOEnabled = True Else _CancelPOEnabled = False
        If theString.Substring(1, 1) = "2" Then _LogCancelPOEnabled = True Else _LogCancelPOEnabled = False
        If (theString.Substring(2, 1) = "1") Or (theString.Substring(2, 1) = "2") Then _POHeaderDataEnabled = True Else _POHeaderDataEnabled = False
        If theString.Substring(2, 1) = "2" Then _LogPOHeaderDataEnabled = True Else _LogPOHeaderDataEnabled = False
        If (theString.Substring(3, 1) = "1") Or (theString.Substring(3, 1) = "2") Then _ChangeItemEnabled = True Else _ChangeItemEnabled = False
        If theString.Substring(3, 1) = "2" Then _LogChangeItemEnabled = True Else _LogChangeItemEnabled = False
        If (theString.Substring(4, 1) = "1") Or (theString.Substring(4, 1) = "2") Then _AddItemEnabled = True Else _AddItemEnabled = False
        If theString.Substring(4, 1) = "2" Then _LogAddItemEnabled = True Else _LogAddItemEnabled = False
        If (theString.Substring(5, 1) = "1") Or (theString.Substring(5, 1) = "2") Then _DeleteItemEnabled = True Else _DeleteItemEnabled = False
        If theString.Substring(5, 1) = "2" Then _LogDeleteItemEnabled = True Else _LogDeleteItemEnabled = False
        If (theString.Substring(6, 1) = "1") Or (theString.Substring(6, 1) = "2") Then _ReplaceAddAcctsEnabled = True Else _ReplaceAddAcctsEnabled = False
        If theString.Substring(6, 1) = "2" Then _LogReplaceAddAcctsEnabled = True Else _LogReplaceAddAcctsEnabled = False
        If (theString.Substring(7, 1) = "1") Or (theString.Substring(7, 1) = "2") Then _MergeItemEnabled = True Else _MergeItemEnabled = False
        If theString.Substring(7, 1) = "2" Then _LogMergeItemEnabled = True Else _LogMergeItemEnabled = False
        If (theString.Substring(8, 1) = "1") Or (theString.Substring(8, 1) = "2") Then _RAACPctPOEnabled = True Else _RAACPctPOEnabled = False
        If theString.Substring(8, 1) = "2" Then _LogRAACPctPOEnabled = True Else _LogRAACPctPOEnabled = False
        If (theString.Substring(9, 1) = "1") Or (theString.Substring(9, 1) = "2") Then _RAACPctItEnabled = True Else _RAACPctItEnabled = False
        If theString.Substring(9, 1) = "2" Then _LogRAACPctItEnabled = True Else _LogRAACPctItEnabled = False
        ' Column 10 also accepts 3. That value allows the description change and sets
        ' NoPOCOItmChgDesc instead of logging.
        If (theString.Substring(10, 1) = "1") Or (theString.Substring(10, 1) = "2") Or (theString.Substring(10, 1) = "3") Then _ChangeItemDescEnabled = True Else _ChangeItemDescEnabled = False
        If theString.Substring(10, 1) = "2" Then _LogChangeItemDescEnabled = True Else _LogChangeItemDescEnabled = False
        If theString.Substring(10, 1) = "3" Then _NoPOCOItmChgDesc = True Else _NoPOCOItmChgDesc = False
        ' From column 11 on, the flags have no separate logging variant.
        If theString.Substring(11, 1) = "1" Then _ProcessStores = True Else _ProcessStores = False
        If theString.Substring(12, 1) = "1" Then _ViewChangeDetail = True Else _ViewChangeDetail = False
        If theString.Substring(13, 1) = "1" Then _UncancelPOEnabled = True Else _UncancelPOEnabled = False
        ' Column 14 picks one of three: 0 or blank means the vendor cannot change, 1 means it can,
        ' and 2 means the vendor address can change. Any other character leaves all three False.
        If theString.Substring(14, 1) = "0" Or theString.Substring(14, 1) = " " Then _CantChangeVendor = True Else _CantChangeVendor = False
        If theString.Substring(14, 1) = "1" Then _CanChangeVendor = True Else _CanChangeVendor = False
        If theString.Substring(14, 1) = "2" Then _ChangeVendorAddress = True Else _ChangeVendorAddress = False
        ' Columns 15, 16 and 18 to 21 are switched on by 1 alone. Any other character, blank
        ' included, leaves them off.
        If theString.Substring(15, 1) = "1" Then _ChangeDescRequired = True Else _ChangeDescRequired = False

        If theString.Substring(16, 1) = "1" Then _ReplaceAcctTrackAll = True Else _ReplaceAcctTrackAll = False

        ' Taken as is. A blank column gives a space, the same as the default.
        _ChangeDescInsertChar = theString.Substring(17, 1)
        If theString.Substring(18, 1) = "1" Then _ReplaceAcctDupCheck = True Else _ReplaceAcctDupCheck = False
        If theString.Substring(19, 1) = "1" Then _AllowPOOnly = True Else _AllowPOOnly = False
        If theString.Substring(20, 1) = "1" Then _LogNetPOChange = True Else _LogNetPOChange = False
        If theString.Substring(21, 1) = "1" Then _SplitControlOverride = True Else _SplitControlOverride = False
        ' Column 22 uses Y rather than 1, unlike the columns before it.
        If theString.Substring(22, 1) = "Y" Then _ReplaceAcctNotAloowed = True Else _ReplaceAcctNotAloowed = False

        Catch ex As Exception
        End Try

        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property POCOEnabled() As Boolean
        Get
            Return _POCOEnabled
        End Get
        End Property
        ''' <summary>
        ''' Each action's Enabled property is True for 1 or 2, and its Log partner only for 2.
        ''' </summary>
        Friend ReadOnly Property CancelPOEnabled() As Boolean
        Get
            Return _CancelPOEnabled
        End Get
        End Property
        Friend ReadOnly Property LogCancelPOEnabled() As Boolean
        Get
            Return _LogCancelPOEnabled
        End Get
        End Property
        Friend ReadOnly Property POHeaderDataEnabled() As Boolean
        Get
            Return _POHeaderDataEnabled
        End Get
        End Property
        Friend ReadOnly Property LogPOHeaderDataEnabled() As Boolean
        Get
            Return _LogPOHeaderDataEnabled
        End Get
        End Property
        Friend ReadOnly Property ChangeItemEnabled() As Boolean
        Get
            Return _ChangeItemEnabled
        End Get
        End Property
        Friend ReadOnly Property LogChangeItemEnabled() As Boolean
        Get
            Return _LogChangeItemEnabled
        End Get
        End Property
        Friend ReadOnly Property AddItemEnabled() As Boolean
        Get
            Return _AddItemEnabled
        End Get
        End Property
        Friend ReadOnly Property LogAddItemEnabled() As Boolean
        Get
            Return _LogAddItemEnabled
        End Get
        End Property
        Friend ReadOnly Property DeleteItemEnabled() As Boolean
        Get
            Return _DeleteItemEnabled
        End Get
        End Property
        Friend ReadOnly Property LogDeleteItemEnabled() As Boolean
        Get
            Return _LogDeleteItemEnabled
        End Get
        End Property
        Friend ReadOnly Property ReplaceAddAcctsEnabled() As Boolean
        Get
            Return _ReplaceAddAcctsEnabled
        End Get
        End Property
        Friend ReadOnly Property LogReplaceAddAcctsEnabled() As Boolean
        Get
            Return _LogReplaceAddAcctsEnabled
        End Get
        End Property
        Friend ReadOnly Property MergeItemEnabled() As Boolean
        Get
            Return _MergeItemEnabled
        End Get
        End Property
        Friend ReadOnly Property LogMergeItemEnabled() As Boolean
        Get
            Return _LogMergeItemEnabled
        End Get
        End Property
        Friend ReadOnly Property RAACPctPOEnabled() As Boolean
        Get
            Return _RAACPctPOEnabled
        End Get
        End Property
        Friend ReadOnly Property LogRAACPctPOEnabled() As Boolean
        Get
            Return _LogRAACPctPOEnabled
        End Get
        End Property
        Friend ReadOnly Property RAACPctItEnabled() As Boolean
        Get
            Return _RAACPctItEnabled
        End Get
        End Property
        Friend ReadOnly Property LogRAACPctItEnabled() As Boolean
        Get
            Return _LogRAACPctItEnabled
        End Get
        End Property
        ''' <summary>
        ''' True for 1, 2 or 3 in column 10, the one action column that accepts 3.
        ''' </summary>
        Friend ReadOnly Property ChangeItemDescEnabled() As Boolean
        Get
            Return _ChangeItemDescEnabled
        End Get
        End Property
        Friend ReadOnly Property LogChangeItemDescEnabled() As Boolean
        Get
            Return _LogChangeItemDescEnabled
        End Get
        End Property
        Friend ReadOnly Property NoPOCOItmChgDesc() As Boolean
        Get
            Return _NoPOCOItmChgDesc
        End Get
        End Property
        Friend ReadOnly Property ProcessStores() As Boolean
        Get
            Return _ProcessStores
        End Get
        End Property
        Friend ReadOnly Property ViewChangeDetail() As Boolean
        Get
            Return _ViewChangeDetail
        End Get
        End Property
        Friend ReadOnly Property UncancelPOEnabled() As Boolean
        Get
            Return _UncancelPOEnabled
        End Get
        End Property
        ''' <summary>
        ''' After a read, True for 0 or a blank in column 14. It stays False on a blank record,
        ''' because SetDefaults leaves it False.
        ''' </summary>
        Friend ReadOnly Property CantChangeVendor() As Boolean
        Get
            Return _CantChangeVendor
        End Get
        End Property
        Friend ReadOnly Property CanChangeVendor() As Boolean
        Get
            Return _CanChangeVendor
        End Get
        End Property
        Friend ReadOnly Property ChangeVendorAddress() As Boolean
        Get
            Return _ChangeVendorAddress
        End Get
        End Property
        Friend ReadOnly Property ChangeDescRequired() As Boolean
        Get
            Return _ChangeDescRequired
        End Get
        End Property
        Friend ReadOnly Property ReplaceAcctTrackAll() As Boolean
        Get
            Return _ReplaceAcctTrackAll
        End Get
        End Property
        ''' <summary>
        ''' A single space by default, otherwise the character from column 17, blank or not.
        ''' </summary>
        Friend ReadOnly Property ChangeDescInsertChar() As String
        Get
            Return _ChangeDescInsertChar
        End Get
        End Property
        Friend ReadOnly Property ReplaceAcctDupCheck() As Boolean
        Get
            Return _ReplaceAcctDupCheck
        End Get
        End Property
        Friend ReadOnly Property AllowPOOnly() As Boolean
        Get
            Return _AllowPOOnly
        End Get
        End Property
        Friend ReadOnly Property LogNetPOChange() As Boolean
        Get
            Return _LogNetPOChange
        End Get
        End Property
        Friend ReadOnly Property SplitControlOverride() As Boolean
        Get
            Return _SplitControlOverride
        End Get
        End Property
        Friend ReadOnly Property ReplaceAcctNotAloowed() As Boolean
        Get
            Return _ReplaceAcctNotAloowed
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Reads two display labels, for a miscellaneous date and a miscellaneous field. Each falls
    ''' back to built-in text when blank.
    ''' </summary>
    Friend Structure USERSEC_POXMISC
        Private _theBuffer As String
        Private _MiscDateLabel As String
        Private _MiscFieldLabel As String
        Public Sub Initialize()

            SetDefaults()

            ' Padding to 60 covers both eight-character labels.
            _theBuffer = ProcessRequestForUSERSEC("POXMISC", 1, 70).PadRight(60)
            FromString(_theBuffer)

        End Sub
        Private Sub SetDefaults()
        _theBuffer = Nothing
        ' These texts are returned when the record or the label column is blank.
        _MiscDateLabel = "Misc Date"
        _MiscFieldLabel = "Misc"
        End Sub
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then
            Try
                ' Each label is 8 characters and trimmed. A blank column keeps "Misc Date" or
                ' "Misc".
                If theString.Substring(0, 8).Trim <> "" Then _MiscDateLabel = theString.Substring(0, 8).Trim
                ' Example: "DUE     REF     " gives labels "DUE" and "REF".
                If theString.Substring(8, 8).Trim <> "" Then _MiscFieldLabel = theString.Substring(8, 8).Trim
            Catch ex As Exception
            End Try
        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property MiscDateLabel() As String
        Get
            Return _MiscDateLabel
        End Get
        End Property
        Friend ReadOnly Property MiscFieldLabel() As String
        Get
            Return _MiscFieldLabel
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Decodes PXENCD into Y flags that only ever switch features on, a two-character split code
    ''' and a six-character default vendor.
    ''' </summary>
    Friend Structure USERSEC_PXENCD
        Private _theBuffer As String
        Private _RemoteSiteOverride As Boolean
        Private _RemoteEntryPurchUser As Boolean
        Private _CancelIsDelete As Boolean
        Private _CopyUsesTodaysDate As Boolean
        ''' <summary>
        ''' "CP" unless columns 4 and 5 hold something.
        ''' </summary>
        Private _PresetSplitCode As String
        Private _ClearSiteOnAdd As Boolean
        Private _OverridePOOdometer As Boolean
        Private _DefaultShipTo As Boolean
        Private _AllowEntryWOAccounts As Boolean
        Private _DisableDraftMode As Boolean
        Private _ShippingTaxFlag As Boolean
        ''' <summary>
        ''' Kept as text: "999999" by default, an empty string for 000000, or the raw six
        ''' characters.
        ''' </summary>
        Private _DefaultVendor As String
        Private _QCCAllowPOStoresLink As Boolean
        Private _PresetBuyerOnCopy As Boolean
        Private _DisableAdd As Boolean
        Public Sub Initialize()

            SetDefaults()

            ' Padding to 60 covers column 20, the last one read.
            _theBuffer = ProcessRequestForUSERSEC("PXENCD", 1, 70).PadRight(60)
            FromString(_theBuffer)

        End Sub
        Private Sub SetDefaults()

        _theBuffer = Nothing
        _RemoteSiteOverride = False
        _RemoteEntryPurchUser = False
        _CancelIsDelete = False
        _CopyUsesTodaysDate = False
        _PresetSplitCode = "CP"
        _ClearSiteOnAdd = False
        _OverridePOOdometer = False
        _DefaultShipTo = False
        _AllowEntryWOAccounts = False
        _DisableDraftMode = False
        _ShippingTaxFlag = False
        _DefaultVendor = "999999"
        _QCCAllowPOStoresLink = False
        _PresetBuyerOnCopy = False
        _DisableAdd = False

        End Sub
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then
            Try
                ' Columns in this record only ever switch a flag on or replace a value, never
                ' reset one. A blank column therefore yields whatever SetDefaults left, so
                ' Initialize must keep calling SetDefaults before FromString.
                If theString.Substring(0, 1).Trim = "Y" Then _RemoteSiteOverride = True
                ' Because of Trim, a column holding a space compares as empty and so never matches
                ' Y. A lowercase y does not match either.
                If theString.Substring(1, 1).Trim = "Y" Then _RemoteEntryPurchUser = True
                If theString.Substring(2, 1).Trim = "Y" Then _CancelIsDelete = True
                If theString.Substring(3, 1).Trim = "Y" Then _CopyUsesTodaysDate = True
                ' Two-character split code, trimmed. A blank field keeps "CP".
                If theString.Substring(4, 2).Trim <> "" Then _PresetSplitCode = theString.Substring(4, 2).Trim
                If theString.Substring(6, 1).Trim = "Y" Then _ClearSiteOnAdd = True
                If theString.Substring(7, 1).Trim = "Y" Then _OverridePOOdometer = True
                If theString.Substring(8, 1).Trim = "Y" Then _DefaultShipTo = True
                If theString.Substring(9, 1).Trim = "Y" Then _AllowEntryWOAccounts = True
                If theString.Substring(10, 1).Trim = "Y" Then _DisableDraftMode = True
                If theString.Substring(11, 1).Trim = "Y" Then _ShippingTaxFlag = True


                ' A blank field keeps 999999, and 000000 clears the default to an empty string.
                ' Any other value is kept only if IsNumeric accepts it, and it is stored as the
                ' raw six characters, untrimmed.
                If theString.Substring(12, 6).Trim <> "" Then
                    If theString.Substring(12, 6).Trim = "000000" Then
                        _DefaultVendor = ""
                    Else
                        Try
                            ' This inner Try keeps a failure in the vendor field from skipping the
                            ' three flags read after it.
                            If IsNumeric(theString.Substring(12, 6)) Then _DefaultVendor = theString.Substring(12, 6)
                        Catch ex As Exception
                        End Try
                    End If
                End If

                ' Columns 18 to 20 follow the six-character vendor field.
                If theString.Substring(18, 1).Trim = "Y" Then _QCCAllowPOStoresLink = True
                If theString.Substring(19, 1).Trim = "Y" Then _PresetBuyerOnCopy = True
                If theString.Substring(20, 1).Trim = "Y" Then _DisableAdd = True
            Catch ex As Exception
            End Try
        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property RemoteSiteOverride() As Boolean
        Get
            Return _RemoteSiteOverride
        End Get
        End Property
        Friend ReadOnly Property RemoteEntryPurchUser() As Boolean
        Get
            Return _RemoteEntryPurchUser
        End Get
        End Property
        Friend ReadOnly Property CancelIsDelete() As Boolean
        Get
            Return _CancelIsDelete
        End Get
        End Property
        Friend ReadOnly Property CopyUsesTodaysDate() As Boolean
        Get
            Return _CopyUsesTodaysDate
        End Get
        End Property
        ''' <summary>
        ''' Up to two characters, trimmed. Never blank after a read, because a blank field keeps CP.
        ''' </summary>
        Friend ReadOnly Property PresetSplitCode() As String
        Get
            Return _PresetSplitCode
        End Get
        End Property
        Friend ReadOnly Property ClearSiteOnAdd() As Boolean
        Get
            Return _ClearSiteOnAdd
        End Get
        End Property
        Friend ReadOnly Property OverridePOOdometer() As Boolean
        Get
            Return _OverridePOOdometer
        End Get
        End Property
        Friend ReadOnly Property DefaultShipTo() As Boolean
        Get
            Return _DefaultShipTo
        End Get
        End Property
        Friend ReadOnly Property AllowEntryWOAccounts() As Boolean
        Get
            Return _AllowEntryWOAccounts
        End Get
        End Property
        Friend ReadOnly Property DisableDraftMode() As Boolean
        Get
            Return _DisableDraftMode
        End Get
        End Property
        Friend ReadOnly Property ShippingTaxFlag() As Boolean
        Get
            Return _ShippingTaxFlag
        End Get
        End Property
        ''' <summary>
        ''' Example: a field "001234" is returned as "001234", keeping its leading zeros because no
        ''' conversion takes place.
        ''' </summary>
        Friend ReadOnly Property DefaultVendor() As String
        Get
            Return _DefaultVendor
        End Get
        End Property
        Friend ReadOnly Property QCCAllowPOStoresLink() As Boolean
        Get
            Return _QCCAllowPOStoresLink
        End Get
        End Property
        Friend ReadOnly Property PresetBuyerOnCopy() As Boolean
        Get
            Return _PresetBuyerOnCopy
        End Get
        End Property
        Friend ReadOnly Property DisableAdd() As Boolean
        Get
            Return _DisableAdd
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Decodes PXENCM purchase-entry settings. Most fields keep raw text and replace their default
    ''' only when non-blank, while a few getters normalise the value on the way out. ValidWarhouses
    ''' checks a warehouse code against up to five slots.
    ''' </summary>
    Friend Structure USERSEC_PXENCM
        Private _theBuffer As String
        Private _GlobalUserPostFlag As String
        Private _LogonUserPostFlag As String
        Private _RemoteUserPostFlag As String
        Private _PresetBuyerCode As String
        ''' <summary>
        ''' Held as the raw character and converted only in the MaxConfrimMsgNum property.
        ''' </summary>
        Private _MaxConfrimMsgNum As String
        Private _PresetApprovalFlag As String
        Private _AlwaysCheckApproval As Boolean
        Private _SubjTaxPreset As String
        Private _ShipAddressPreset As String
        Private _RemoteCanEnterStockNo As Boolean
        Private _AutoAssignPOFlag As Boolean
        Private _DefaultConfirmMessage As String
        Private _WarehouseProcessing As Boolean
        Private _WarehousePreset As String
        ''' <summary>
        ''' Built by SetDefaults, so Initialize must run before ValidWarhouses is read. FromString
        ''' then overwrites non-blank slots in place.
        ''' </summary>
        Private _ValidWarhouses() As String
        Private _AutoNumberPO As Boolean
        Private _AutoNumberStores As Boolean
        Private _CommonOdometer As Boolean
        Private _BuyerCodeRequired As Boolean
        Private _POTypeRequired As Boolean
        Private _PresetPOType As String
        Private _SpclTextCharacter As String
        Private _NoOdometeringWhs() As String
        Private _SiteRequired As Boolean
        Private _ChkPrintCnt As String
        Private _OverrideAutoSetFA As String
        Private _FK8ExitCheck As String
        Private _UseBaseTaxonSDItems As Boolean
        Private _CommodityRequired As Boolean
        Private _DefaultUnitValue As String
        Private _ShippingRequired As Boolean
        Public Sub Initialize()

            SetDefaults()

            ' Column 59 is the last one read below, so padding to 60 is the least that keeps every
            ' Substring in range for a short record.
            _theBuffer = ProcessRequestForUSERSEC("PXENCM", 1, 70).PadRight(60)
            ' FromString gets the padded text, the same string Buffer returns.
            FromString(_theBuffer)

        End Sub
        Private Sub SetDefaults()
            _theBuffer = Nothing
            _GlobalUserPostFlag = " "
            _LogonUserPostFlag = " "
            _RemoteUserPostFlag = " "
            _PresetBuyerCode = "    "
            _MaxConfrimMsgNum = "3"
            _PresetApprovalFlag = " "
            _AlwaysCheckApproval = False
            _SubjTaxPreset = " "
            _ShipAddressPreset = "0000"
            _RemoteCanEnterStockNo = False
            _AutoAssignPOFlag = False
            _DefaultConfirmMessage = "0"
            _WarehouseProcessing = False
            _WarehousePreset = "  "
            ' New String(4) creates five elements, indexes 0 to 4, matching the five slots
            ' FromString can fill.
            _ValidWarhouses = New String(4) {}
            _ValidWarhouses(0) = "  "
            _ValidWarhouses(1) = "  "
            _ValidWarhouses(2) = "  "
            _ValidWarhouses(3) = "  "
            _ValidWarhouses(4) = "  "
            _AutoNumberPO = False
            _AutoNumberStores = False
            _CommonOdometer = False
            _BuyerCodeRequired = False
            _POTypeRequired = False
            _PresetPOType = "  "
            _SpclTextCharacter = " "
            _SiteRequired = False
            _UseBaseTaxonSDItems = False
            _CommodityRequired = False
            _DefaultUnitValue = "    "
            _ShippingRequired = False
        End Sub
        Private Sub FromString(ByVal theString As String)

            If Not String.IsNullOrEmpty(Trim(theString)) Then
                Try
                    ' As in PXENCD, a column replaces its default only when it holds something.
                    ' The value for a blank column comes from SetDefaults.
                    If theString.Substring(0, 1).Trim <> "" Then _GlobalUserPostFlag = theString.Substring(0, 1)
                    If theString.Substring(1, 1).Trim <> "" Then _LogonUserPostFlag = theString.Substring(1, 1)
                    If theString.Substring(2, 1).Trim <> "" Then _RemoteUserPostFlag = theString.Substring(2, 1)
                    ' Stored as the raw four characters, so a partly filled field such as "AB  "
                    ' keeps its trailing spaces.
                    If theString.Substring(3, 4).Trim <> "" Then _PresetBuyerCode = theString.Substring(3, 4)
                    If theString.Substring(7, 1).Trim <> "" Then _MaxConfrimMsgNum = theString.Substring(7, 1)
                    ' Only Y or N are stored. Any other character keeps the single-space default.
                    If theString.Substring(8, 1).Trim = "Y" Or theString.Substring(8, 1).Trim = "N" Then _PresetApprovalFlag = theString.Substring(8, 1)
                    If theString.Substring(9, 1).Trim = "Y" Then _AlwaysCheckApproval = True
                    If theString.Substring(10, 1).Trim <> "" Then _SubjTaxPreset = theString.Substring(10, 1)
                    ' Kept as four raw characters. ShipAddressPreset converts and zero-pads it on
                    ' the way out.
                    If theString.Substring(11, 4).Trim <> "" Then _ShipAddressPreset = theString.Substring(11, 4)
                    If theString.Substring(15, 1).Trim = "Y" Then _RemoteCanEnterStockNo = True
                    If theString.Substring(16, 1).Trim = "Y" Then _AutoAssignPOFlag = True
                    ' Any non-blank character is stored. DefaultConfirmMessage later turns a
                    ' non-digit, or a number above the maximum, into 0.
                    If theString.Substring(17, 1).Trim <> "" Then _DefaultConfirmMessage = theString.Substring(17, 1)
                    If theString.Substring(18, 1).Trim = "Y" Then _WarehouseProcessing = True
                    ' Two raw characters, untrimmed.
                    If theString.Substring(19, 2).Trim <> "" Then _WarehousePreset = theString.Substring(19, 2)
                    ' Up to five valid warehouses, two characters each, in columns 21 to 30. See
                    ' ValidWarhouses for how blank slots are treated.
                    If theString.Substring(21, 2).Trim <> "" Then _ValidWarhouses(0) = theString.Substring(21, 2)
                    If theString.Substring(23, 2).Trim <> "" Then _ValidWarhouses(1) = theString.Substring(23, 2)
                    If theString.Substring(25, 2).Trim <> "" Then _ValidWarhouses(2) = theString.Substring(25, 2)
                    If theString.Substring(27, 2).Trim <> "" Then _ValidWarhouses(3) = theString.Substring(27, 2)
                    If theString.Substring(29, 2).Trim <> "" Then _ValidWarhouses(4) = theString.Substring(29, 2)
                    If theString.Substring(31, 1).Trim = "Y" Then _AutoNumberPO = True
                    If theString.Substring(32, 1).Trim = "Y" Then _AutoNumberStores = True
                    If theString.Substring(33, 1).Trim = "Y" Then _CommonOdometer = True
                    If theString.Substring(34, 1).Trim = "Y" Then _BuyerCodeRequired = True
                    If theString.Substring(35, 1).Trim = "Y" Then _POTypeRequired = True
                    ' Two raw characters, untrimmed, and two spaces by default.
                    If theString.Substring(36, 2).Trim <> "" Then _PresetPOType = theString.Substring(36, 2)
                    If theString.Substring(38, 1).Trim <> "" Then _SpclTextCharacter = theString.Substring(38, 1)
                    ' Columns 39 to 48 and 50 to 52 are not read by this parser.
                    If theString.Substring(49, 1).Trim = "Y" Then _SiteRequired = True
                    If theString.Substring(53, 1).Trim = "Y" Then _UseBaseTaxonSDItems = True
                    If theString.Substring(54, 1).Trim = "Y" Then _CommodityRequired = True
                    ' Four raw characters from columns 55 to 58.
                    If theString.Substring(55, 4).Trim <> "" Then _DefaultUnitValue = theString.Substring(55, 4)
                    If theString.Substring(59, 1).Trim = "Y" Then _ShippingRequired = True
                Catch ex As Exception
                End Try
            End If

        End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property GlobalUserPostFlag() As String
        Get
            Return _GlobalUserPostFlag
        End Get
        End Property
        Friend ReadOnly Property LogonUserPostFlag() As String
        Get
            Return _LogonUserPostFlag
        End Get
        End Property
        Friend ReadOnly Property RemoteUserPostFlag() As String
        Get
            Return _RemoteUserPostFlag
        End Get
        End Property
        Friend ReadOnly Property PresetBuyerCode() As String
        Get
            Return _PresetBuyerCode
        End Get
        End Property
        ''' <summary>
        ''' Returns an Integer, although the field is text.
        ''' </summary>
        Friend ReadOnly Property MaxConfrimMsgNum() As Integer
        Get
            Dim holdValue As Integer = 3

            Try
                ' Falls back to 3 when the stored character is not a digit.
                holdValue = CInt(_MaxConfrimMsgNum)
            Catch ex As Exception
                holdValue = 3
            End Try

            Return holdValue
        End Get
        End Property
        Friend ReadOnly Property PresetApprovalFlag() As String
        Get
            ' Only Y or N are returned. Anything else comes back as a single space.
            Dim holdValue As String = " "

            If _PresetApprovalFlag = "Y" OrElse _PresetApprovalFlag = "N" Then
            holdValue = _PresetApprovalFlag
            End If

            Return holdValue
        End Get
        End Property
        Friend ReadOnly Property AlwaysCheckApproval() As Boolean
        Get
            Return _AlwaysCheckApproval
        End Get
        End Property
        Friend ReadOnly Property SubjTaxPreset() As String
        Get
            Dim holdValue As String = " "

        ' FromString stores any non-blank character, but only Y or N are passed out. Others read
        ' as a single space.
        If _SubjTaxPreset = "Y" Or _SubjTaxPreset = "N" Then holdValue = _SubjTaxPreset

            Return holdValue
        End Get
        End Property
        Friend ReadOnly Property ShipAddressPreset() As String
        Get
            ' The integer conversion drops any leading zeros, and PadLeft below puts them back.
            Dim holdValue As Integer

            Try
                holdValue = CInt(_ShipAddressPreset)
            Catch ex As Exception
                holdValue = 0
            End Try

            ' Normalises to four digits: "0042" returns "0042", and a non-numeric value returns
            ' "0000".
            Return holdValue.ToString.PadLeft(4, "0"c)
        End Get
        End Property
        Friend ReadOnly Property RemoteCanEnterStockNo() As Boolean
        Get
            Return _RemoteCanEnterStockNo
        End Get
        End Property
        Friend ReadOnly Property AutoAssignPOFlag() As Boolean
        Get
            Return _AutoAssignPOFlag
        End Get
        End Property
        Friend ReadOnly Property DefaultConfirmMessage() As String
        Get
            ' Example: with MaxConfrimMsgNum 3 and a stored "2", this returns "2".
            Dim holdValue As Integer

            Try
                holdValue = CInt(_DefaultConfirmMessage)
            Catch ex As Exception
                holdValue = 0
            End Try

            ' A message number above MaxConfrimMsgNum is reset to 0. With the default maximum of
            ' 3, a stored "5" returns "0", and a non-digit also returns "0".
            If holdValue > MaxConfrimMsgNum() Then holdValue = 0

            Return holdValue.ToString
        End Get
        End Property
        Friend ReadOnly Property WarehouseProcessing() As Boolean
        Get
            Return _WarehouseProcessing
        End Get
        End Property
        Friend ReadOnly Property WarehousePreset() As String
        Get
            Return _WarehousePreset
        End Get
        End Property
        ''' <summary>
        ''' The comparison is exact and untrimmed, so the argument must match the stored two
        ''' characters: "5" does not match a stored "5 ". When all five slots are blank, every
        ''' warehouse is accepted, a blank argument included. Otherwise a blank argument is
        ''' rejected.
        ''' </summary>
        Default Friend ReadOnly Property ValidWarhouses(ByVal strWarehouse As String) As Boolean
        Get
            Dim holdValue As Boolean = False

            ' A blank argument skips the search, so the fallback below is its only way to return
            ' True.
            If strWarehouse.Trim <> "" Then
                Dim x As Integer = 0

                ' The loop does not stop at a match. The result is the same, because holdValue is
                ' only ever set to True.
                For x = 0 To UBound(_ValidWarhouses)
                    If _ValidWarhouses(x) = strWarehouse Then holdValue = True
                Next
            End If

            If holdValue = False Then
                ' Runs only when no slot matched, so once at least one slot is configured, an
                ' unmatched warehouse returns False.
                If _ValidWarhouses(0).Trim = "" AndAlso _ValidWarhouses(1).Trim = "" AndAlso _ValidWarhouses(2).Trim = "" AndAlso _ValidWarhouses(3).Trim = "" AndAlso _ValidWarhouses(4).Trim = "" Then
                    holdValue = True
                End If
            End If

            Return holdValue
        End Get
        End Property
        Friend ReadOnly Property AutoNumberPO() As Boolean
        Get
            Return _AutoNumberPO
        End Get
        End Property
        Friend ReadOnly Property AutoNumberStores() As Boolean
        Get
            Return _AutoNumberStores
        End Get
        End Property
        Friend ReadOnly Property CommonOdometer() As Boolean
        Get
            Return _CommonOdometer
        End Get
        End Property
        Friend ReadOnly Property BuyerCodeRequired() As Boolean
        Get
            Return _BuyerCodeRequired
        End Get
        End Property
        Friend ReadOnly Property POTypeRequired() As Boolean
        Get
            Return _POTypeRequired
        End Get
        End Property
        Friend ReadOnly Property PresetPOType() As String
        Get
            Return _PresetPOType
        End Get
        End Property
        ''' <summary>
        ''' The public name for _SpclTextCharacter: a single space by default, otherwise the
        ''' character from column 38.
        ''' </summary>
        Friend ReadOnly Property SpecialTextCharacter() As String
        Get
            Return _SpclTextCharacter
        End Get
        End Property
        Friend ReadOnly Property SiteRequired() As Boolean
        Get
            Return _SiteRequired
        End Get
        End Property
        ''' <summary>
        ''' Reads column 53 of the record.
        ''' </summary>
        Friend ReadOnly Property DisplayBaseTaxOnSDItems() As Boolean
        Get
            Return _UseBaseTaxonSDItems
        End Get
        End Property
        Friend ReadOnly Property CommodityRequired() As Boolean
        Get
            Return _CommodityRequired
        End Get
        End Property
        Friend ReadOnly Property DefaultUnitValue() As String
        Get
            Return _DefaultUnitValue
        End Get
        End Property
        Friend ReadOnly Property ShippingRequired() As Boolean
        Get
            Return _ShippingRequired
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Read once through the shared constructor; Private New keeps the class from being
    ''' instantiated. A blank record leaves every field Nothing, which compares as empty, so all
    ''' flags read False.
    ''' </summary>
    Public Class USERSEC_PXSTORES
        ''' <summary>
        ''' Padded PXSTORES text after the shared constructor runs.
        ''' </summary>
        Private Shared _theBuffer As String
        Private Shared _DescCopyOption As String
        Private Shared _DescCopyMode As String
        Private Shared _ItemPriceOption As String
        Private Shared _DescDistrict As String
        Private Shared _DescWarehouse As String
        Private Shared _DescYear As String
        Private Shared _PriceDistrict As String
        Private Shared _PriceWarehouse As String
        Private Shared _PriceYear As String
        Private Shared _ExpandedDescDelimter As String
        Private Shared _UseMainScreenWarehouse As Boolean
        ''' <summary>
        ''' Runs once, on first use of any shared member, and is the only place these fields are
        ''' set.
        ''' </summary>
        Shared Sub New()
            _theBuffer = ProcessRequestForUSERSEC("PXSTORES", 1, 70).PadRight(72)
            FromString(_theBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal theString As String)

            If Not String.IsNullOrEmpty(Trim(theString)) Then
                Try
                    ' The option and mode columns are stored only when non-blank. A blank column
                    ' leaves Nothing, which matches none of the digits the properties test.
                    If theString.Substring(0, 1).Trim <> "" Then
                        _DescCopyOption = theString.Substring(0, 1)
                    End If
                    If theString.Substring(1, 1).Trim <> "" Then
                        _DescCopyMode = theString.Substring(1, 1)
                    End If
                    If theString.Substring(2, 1).Trim <> "" Then
                        _ItemPriceOption = theString.Substring(2, 1)
                    End If

                    ' Raw two-character fields, untrimmed. The expanded description delimiter that
                    ' follows is four characters.
                    _DescDistrict = theString.Substring(3, 2)
                    _DescWarehouse = theString.Substring(5, 2)
                    _DescYear = theString.Substring(7, 2)
                    _PriceDistrict = theString.Substring(9, 2)
                    _PriceWarehouse = theString.Substring(11, 2)
                    _PriceYear = theString.Substring(13, 2)
                    _ExpandedDescDelimter = theString.Substring(15, 4)

                    ' Only an uppercase Y, after trimming, turns this on.
                    If theString.Substring(19, 1).Trim = "Y" Then
                        _UseMainScreenWarehouse = True
                    Else
                        _UseMainScreenWarehouse = False
                    End If
                Catch ex As Exception
                End Try
            End If

        End Sub
        Friend Shared ReadOnly Property Buffer() As String
            Get
                Return _theBuffer
            End Get
        End Property
        Friend Shared ReadOnly Property StoresEnabled() As Boolean
            Get
                ' Description copy option 1 or 2 uses the short description, and 3 or 4 the
                ' extended one. Item price option 1 to 4 uses the item price. Either option being
                ' set enables stores.
                If _DescCopyOption = "1" OrElse _DescCopyOption = "2" OrElse _DescCopyOption = "3" OrElse _DescCopyOption = "4" Then Return True
                If _ItemPriceOption = "1" OrElse _ItemPriceOption = "2" OrElse _ItemPriceOption = "3" OrElse _ItemPriceOption = "4" Then Return True
                Return False
            End Get
        End Property
        ''' <summary>
        ''' True for 3 or 4. UseDescription covers 1 or 2, so at most one of the two is True.
        ''' </summary>
        Friend Shared ReadOnly Property UseExtenedDesc() As Boolean
            Get
                If _DescCopyOption = "3" OrElse _DescCopyOption = "4" Then Return True Else Return False
            End Get
        End Property
        Friend Shared ReadOnly Property UseDescription() As Boolean
            Get
                If _DescCopyOption = "1" OrElse _DescCopyOption = "2" Then Return True Else Return False
            End Get
        End Property
        ''' <summary>
        ''' Same test as the second half of StoresEnabled.
        ''' </summary>
        Friend Shared ReadOnly Property UseItemPrice() As Boolean
            Get
                If _ItemPriceOption = "1" OrElse _ItemPriceOption = "2" OrElse _ItemPriceOption = "3" OrElse _ItemPriceOption = "4" Then Return True Else Return False
            End Get
        End Property
        ''' <summary>
        ''' True for copy mode 1 only.
        ''' </summary>
        Friend Shared ReadOnly Property UseOKToCopy() As Boolean
            Get
                If _DescCopyMode = "1" Then Return True Else Return False
            End Get
        End Property
        ''' <summary>
        ''' Raw two characters, untrimmed, or Nothing when the record was blank.
        ''' </summary>
        Friend Shared ReadOnly Property PriceDistrict() As String
            Get
                Return _PriceDistrict
            End Get
        End Property
        Friend Shared ReadOnly Property PriceWarehouse() As String
            Get
                Return _PriceWarehouse
            End Get
        End Property
        Friend Shared ReadOnly Property PriceYear() As String
            Get
                Return _PriceYear
            End Get
        End Property
        ''' <summary>
        ''' False by default and after a blank record.
        ''' </summary>
        Friend Shared ReadOnly Property UseMainScreenWarehouse() As Boolean
            Get
                Return _UseMainScreenWarehouse
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Reads three requisition queue settings: a comments control letter, a reroute default, and a
    ''' flag that requires a change on refer.
    ''' </summary>
    Friend Structure USERSEC_RQRQMG
        Private _theBuffer As String
        Private _CommentsControlFlag As String
        Private _ReRerouteDefault As String
        Private _MustChangeOnRefer As Boolean
        Public Sub Initialize()

            SetDefaults()

            ' Padding to 50 covers the three columns read.
            _theBuffer = ProcessRequestForUSERSEC("RQRQMG", 1, 70).PadRight(50)
            FromString(_theBuffer)

        End Sub
        Private Sub SetDefaults()
        _theBuffer = Nothing
        ' A blank record keeps A, R and False.
        _CommentsControlFlag = "A"
        _ReRerouteDefault = "R"
        _MustChangeOnRefer = False
        End Sub
        Private Sub FromString(ByVal theString As String)

        If Not String.IsNullOrEmpty(Trim(theString)) Then
            Try
                ' Column 0 keeps B or C and turns anything else into A. In column 1 only Q
                ' overrides R, and in column 2 only Y sets the flag.
                If theString.Substring(0, 1) = "B" Then
                    _CommentsControlFlag = "B"
                ElseIf theString.Substring(0, 1) = "C" Then
                    _CommentsControlFlag = "C"
                Else
                    _CommentsControlFlag = "A"
                End If
                ' Example: "CQY" gives comments control C, reroute default Q and MustChangeOnRefer
                ' True, while "xxx" gives A, R and False.
                If theString.Substring(1, 1) = "Q" Then _ReRerouteDefault = "Q" Else _ReRerouteDefault = "R"
                If theString.Substring(2, 1) = "Y" Then _MustChangeOnRefer = True Else _MustChangeOnRefer = False
            Catch ex As Exception
            End Try
        End If

    End Sub

        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property CommentsControlFlag() As String
        Get
            Return _CommentsControlFlag
        End Get
        End Property
        Friend ReadOnly Property ReRerouteDefault() As String
        Get
            Return _ReRerouteDefault
        End Get
        End Property
        Friend ReadOnly Property MustChangeOnRefer() As Boolean
        Get
            Return _MustChangeOnRefer
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Reads up to fifteen four-character site codes from PXSITE into a compacted array. It answers
    ''' whether a site is in the array, whether only one site is, and which site is first.
    ''' </summary>
    Friend Structure USERSEC_PXSITE
        Private _theBuffer As String
        Private _SiteTableFilled As Boolean
        ''' <summary>
        ''' Nothing until at least one non-blank slot is read. Afterwards it is sized exactly to the
        ''' number of sites kept.
        ''' </summary>
        Private _SiteTable() As String
        Public Sub Initialize()

            SetDefaults()
            _theBuffer = ProcessRequestForUSERSEC("PXSITE", 1, 70).PadRight(50)
            FromString(_theBuffer)

        End Sub
        Private Sub SetDefaults()
            _theBuffer = Nothing
            _SiteTableFilled = False
            _SiteTable = Nothing
        End Sub
        ''' <summary>
        ''' Example: "0001    0003" keeps "0001" at index 0 and "0003" at index 1, dropping the
        ''' blank slot between them.
        ''' </summary>
        Private Sub FromString(ByVal theString As String)

        Try
            If theString.Trim = "" Then
                _SiteTableFilled = False
                Exit Sub
            End If

            ' Starts at -1, so the first kept slot lands at index 0.
            Dim ArrayPosition As Integer = -1
            Dim Position As Integer = 0
            Dim holdSite As String

            ' Reads four-character slots and skips blank ones, so the table is compacted. Index 0
            ' holds the first non-blank slot, not necessarily slot 0.
            For Counter As Integer = 0 To 14
                holdSite = theString.Substring(Position, 4) : Position += 4
                If holdSite.Trim = "" Then Continue For
                ArrayPosition += 1
                ' ReDim Preserve grows the array by one for each kept slot and keeps the entries
                ' already stored.
                ReDim Preserve _SiteTable(0 To ArrayPosition)
                _SiteTable(ArrayPosition) = holdSite
                _SiteTableFilled = True
            Next Counter

        Catch ex As Exception
        End Try

    End Sub
        Friend ReadOnly Property Buffer() As String
        Get
            Return _theBuffer
        End Get
        End Property
        Friend ReadOnly Property SiteTableFilled() As Boolean
        Get
            Return _SiteTableFilled
        End Get
        End Property
        ''' <summary>
        ''' Precondition: SiteTableFilled is True, because the table stays Nothing when no site was
        ''' read. The match is on the exact four characters, untrimmed.
        ''' </summary>
        Friend Function ValidSite(ByVal site As String) As Boolean
            Dim holdValue As Boolean = False
            Dim x As Integer = 0

            For x = 0 To UBound(_SiteTable)
                If _SiteTable(x) = site Then holdValue = True : Exit For
            Next

            Return holdValue
        End Function
        Friend ReadOnly Property OnlyOneSite() As Boolean
        Get
            Try
                ' Returns False when no site was read, because the length is checked only after
                ' SiteTableFilled.
                If SiteTableFilled = True AndAlso _SiteTable.Length = 1 Then Return True Else Return False
            Catch ex As Exception
            End Try
        End Get
        End Property
        ''' <summary>
        ''' Example: with a first kept slot of "0012", this returns 12.
        ''' </summary>
        Friend ReadOnly Property FirstSite() As Integer
        Get
            Try
                ' Converts the first kept slot to a number. No table, or a non-numeric slot, gives
                ' 0.
                Return CInt(_SiteTable(0))
            Catch ex As Exception
                Return 0
            End Try
        End Get
        End Property
    End Structure

    ''' <summary>
    ''' Holds nine confirmation message texts from POXCMT01 to POXCMT09. They are read once per run
    ''' and returned with their number as a prefix.
    ''' </summary>
    Public Class USERSEC_POXCMTxx
        Private Const holdID1 As String = "POXCMT01"
        Private Const holdID2 As String = "POXCMT02"
        Private Const holdID3 As String = "POXCMT03"
        Private Const holdID4 As String = "POXCMT04"
        Private Const holdID5 As String = "POXCMT05"
        Private Const holdID6 As String = "POXCMT06"
        Private Const holdID7 As String = "POXCMT07"
        Private Const holdID8 As String = "POXCMT08"
        Private Const holdID9 As String = "POXCMT09"
        ''' <summary>
        ''' Reused for each read, so after the shared constructor it holds the POXCMT09 text.
        ''' </summary>
        Shared holdBuffer As String = Nothing
        Private Shared holdMessage1 As String = ""
        Private Shared holdMessage2 As String = ""
        Private Shared holdMessage3 As String = ""
        Private Shared holdMessage4 As String = ""
        Private Shared holdMessage5 As String = ""
        Private Shared holdMessage6 As String = ""
        Private Shared holdMessage7 As String = ""
        Private Shared holdMessage8 As String = ""
        Private Shared holdMessage9 As String = ""
        ''' <summary>
        ''' Reads the nine records POXCMT01 to POXCMT09, keeping the first 60 characters of each.
        ''' </summary>
        Shared Sub New()
            ' Message 1
            holdBuffer = ProcessRequestForUSERSEC(holdID1, 1, 70).PadRight(60)
            ' Mid$ from position 1 for 60 characters takes the whole padded field when the record
            ' is no longer than 60.
            holdMessage1 = Mid$(holdBuffer, 1, 60)

            ' Message 2
            holdBuffer = ProcessRequestForUSERSEC(holdID2, 1, 70).PadRight(60)
            holdMessage2 = Mid$(holdBuffer, 1, 60)

            ' Message 3
            holdBuffer = ProcessRequestForUSERSEC(holdID3, 1, 70).PadRight(60)
            holdMessage3 = Mid$(holdBuffer, 1, 60)

            ' Message 4
            holdBuffer = ProcessRequestForUSERSEC(holdID4, 1, 70).PadRight(60)
            holdMessage4 = Mid$(holdBuffer, 1, 60)

            ' Message 5
            holdBuffer = ProcessRequestForUSERSEC(holdID5, 1, 70).PadRight(60)
            holdMessage5 = Mid$(holdBuffer, 1, 60)

            ' Message 6
            holdBuffer = ProcessRequestForUSERSEC(holdID6, 1, 70).PadRight(60)
            holdMessage6 = Mid$(holdBuffer, 1, 60)

            ' Message 7
            holdBuffer = ProcessRequestForUSERSEC(holdID7, 1, 70).PadRight(60)
            holdMessage7 = Mid$(holdBuffer, 1, 60)

            ' Message 8
            holdBuffer = ProcessRequestForUSERSEC(holdID8, 1, 70).PadRight(60)
            holdMessage8 = Mid$(holdBuffer, 1, 60)

            ' Message 9
            holdBuffer = ProcessRequestForUSERSEC(holdID9, 1, 70).PadRight(60)
            holdMessage9 = Mid$(holdBuffer, 1, 60)
        End Sub
        ''' <summary>
        ''' Private, so no instance is made. All members are Shared.
        ''' </summary>
        Private Sub New()
        End Sub
        Public Shared ReadOnly Property Message1() As String
            Get
                ' Each message gets its number as a prefix. A blank record gives the built-in text
                ' after the same prefix, so message 4 becomes "4 - Confirmation message".
                If holdMessage1.Trim = "" Then Return "1 - Confirmation received" Else Return "1 - " & holdMessage1.Trim
            End Get
        End Property
        Public Shared ReadOnly Property Message2() As String
            Get
                ' The built-in texts differ only for messages 1 to 3. Messages 4 to 9 share
                ' "Confirmation message".
                If holdMessage2.Trim = "" Then Return "2 - Confirmation of services" Else Return "2 - " & holdMessage2.Trim
            End Get
        End Property
        Public Shared ReadOnly Property Message3() As String
            Get
                If holdMessage3.Trim = "" Then Return "3 - Confirmation by telephone" Else Return "3 - " & holdMessage3.Trim
            End Get
        End Property
        Public Shared ReadOnly Property Message4() As String
            Get
                If holdMessage4.Trim = "" Then Return "4 - Confirmation message" Else Return "4 - " & holdMessage4.Trim
            End Get
        End Property
        Public Shared ReadOnly Property Message5() As String
            Get
                If holdMessage5.Trim = "" Then Return "5 - Confirmation message" Else Return "5 - " & holdMessage5.Trim
            End Get
        End Property
        Public Shared ReadOnly Property Message6() As String
            Get
                If holdMessage6.Trim = "" Then Return "6 - Confirmation message" Else Return "6 - " & holdMessage6.Trim
            End Get
        End Property
        Public Shared ReadOnly Property Message7() As String
            Get
                If holdMessage7.Trim = "" Then Return "7 - Confirmation message" Else Return "7 - " & holdMessage7.Trim
            End Get
        End Property
        Public Shared ReadOnly Property Message8() As String
            Get
                If holdMessage8.Trim = "" Then Return "8 - Confirmation message" Else Return "8 - " & holdMessage8.Trim
            End Get
        End Property
        Public Shared ReadOnly Property Message9() As String
            Get
                If holdMessage9.Trim = "" Then Return "9 - Confirmation message" Else Return "9 - " & holdMessage9.Trim
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Reads PXRQTXT once per run into ten Boolean switches for requisition text fields. Column 1
    ''' is a master switch, followed by one override column per field.
    ''' </summary>
    Public Class USERSEC_PXRQTXT
        Private Const holdID As String = "PXRQTXT"
        ''' <summary>
        ''' Holds the padded record text, which Buffer also returns.
        ''' </summary>
        Shared holdBuffer As String = Nothing
        Private Shared holdPOType As Boolean = False
        Private Shared holdDescription As Boolean = False
        Private Shared holdSubmittedBy As Boolean = False
        Private Shared holdTerms As Boolean = False
        Private Shared holdFOB As Boolean = False
        Private Shared holdProgram As Boolean = False
        Private Shared holdRoom As Boolean = False
        Private Shared holdMisc As Boolean = False
        Private Shared holdItemUnit As Boolean = False
        Private Shared holdItemDesc As Boolean = False
        Shared Sub New()
            'Message 
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            ' FromString gets the padded text, so Mid reads a space for any column past the end of
            ' a short record, and that space changes nothing.
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' Column 1 set to Y switches all ten fields on first. Columns 2 to 11 then
                    ' override one field each with Y or N, and any other character leaves that
                    ' field as set. So "YN" turns on everything except PO type, and the master
                    ' check must stay ahead of the individual ones.
                    If Mid(str, 1, 1) = "Y" Then
                        holdPOType = True
                        holdDescription = True
                        holdSubmittedBy = True
                        holdTerms = True
                        holdFOB = True
                        holdProgram = True
                        holdRoom = True
                        holdMisc = True
                        holdItemUnit = True
                        holdItemDesc = True
                    End If

                    ' Example: with column 1 blank, a Y here turns on POType alone, and the other
                    ' nine stay False.
                    If Mid(str, 2, 1) = "Y" Then holdPOType = True
                    If Mid(str, 2, 1) = "N" Then holdPOType = False

                    If Mid(str, 3, 1) = "Y" Then holdDescription = True
                    If Mid(str, 3, 1) = "N" Then holdDescription = False

                    If Mid(str, 4, 1) = "Y" Then holdSubmittedBy = True
                    If Mid(str, 4, 1) = "N" Then holdSubmittedBy = False

                    If Mid(str, 5, 1) = "Y" Then holdTerms = True
                    If Mid(str, 5, 1) = "N" Then holdTerms = False

                    If Mid(str, 6, 1) = "Y" Then holdFOB = True
                    If Mid(str, 6, 1) = "N" Then holdFOB = False

                    If Mid(str, 7, 1) = "Y" Then holdProgram = True
                    If Mid(str, 7, 1) = "N" Then holdProgram = False

                    If Mid(str, 8, 1) = "Y" Then holdRoom = True
                    If Mid(str, 8, 1) = "N" Then holdRoom = False

                    If Mid(str, 9, 1) = "Y" Then holdMisc = True
                    If Mid(str, 9, 1) = "N" Then holdMisc = False

                    If Mid(str, 10, 1) = "Y" Then holdItemUnit = True
                    If Mid(str, 10, 1) = "N" Then holdItemUnit = False

                    ' Column 11 is the last switch. Later columns are not read.
                    If Mid(str, 11, 1) = "Y" Then holdItemDesc = True
                    If Mid(str, 11, 1) = "N" Then holdItemDesc = False
                Catch ex As Exception
                End Try
            End If

        End Sub
        ''' <summary>
        ''' Returns the padded record text read by the shared constructor.
        ''' </summary>
        Public Shared Property Buffer() As String
            Get
                Return holdBuffer
            End Get
            Private Set(ByVal value As String)
                holdBuffer = value
            End Set
        End Property
        Public Shared ReadOnly Property POType() As Boolean
        Get
            Return holdPOType
        End Get
        End Property
        Public Shared ReadOnly Property Description() As Boolean
        Get
            Return holdDescription
        End Get
        End Property
        Public Shared ReadOnly Property SubmittedBy() As Boolean
        Get
            Return holdSubmittedBy
        End Get
        End Property
        Public Shared ReadOnly Property Terms() As Boolean
        Get
            Return holdTerms
        End Get
        End Property
        Public Shared ReadOnly Property FOB() As Boolean
        Get
            Return holdFOB
        End Get
        End Property
        Public Shared ReadOnly Property Program() As Boolean
        Get
            Return holdProgram
        End Get
        End Property
        Public Shared ReadOnly Property Room() As Boolean
        Get
            Return holdRoom
        End Get
        End Property
        Public Shared ReadOnly Property Misc() As Boolean
        Get
            Return holdMisc
        End Get
        End Property
        Public Shared ReadOnly Property ItemUnit() As Boolean
        Get
            Return holdItemUnit
        End Get
        End Property
        Public Shared ReadOnly Property ItemDesc() As Boolean
        Get
            Return holdItemDesc
        End Get
        End Property
    End Class

    ''' <summary>
    ''' Builds a 99-position district access map from CHGDIS0 and CHGDIS1, then grants the user's
    ''' own district. HasAccess answers from that map.
    ''' </summary>
    Public Class USERSEC_CHGDIS
        Private Const holdID0 As String = "CHGDIS0"
        Private Const holdID1 As String = "CHGDIS1"
        Shared holdBuffer As String = Nothing
        ''' <summary>
        ''' Becomes 99 spaces before the reads, one position per district number 1 to 99.
        ''' </summary>
        Private Shared holdAccess As String = ""
        Shared Sub New()
            ' Builds a 99-position map of Y flags. Positions 1 to 50 come from CHGDIS0, and 51 to
            ' 99 from the first 49 characters of CHGDIS1, so district 51 reads the first character
            ' of CHGDIS1.
            holdAccess = holdAccess.PadRight(99)

            ' Message 1
            holdBuffer = ProcessRequestForUSERSEC(holdID0, 1, 70).PadRight(60)
            ' Mid$ used as a statement overwrites characters in place without changing the length,
            ' which is why holdAccess is padded to 99 first.
            Mid$(holdAccess, 1, 50) = Mid$(holdBuffer, 1, 50)

            ' Message 2
            holdBuffer = ProcessRequestForUSERSEC(holdID1, 1, 70).PadRight(60)
            ' 49 characters fill positions 51 to 99 exactly. Any text beyond column 49 of CHGDIS1
            ' is ignored.
            Mid$(holdAccess, 51, 49) = Mid$(holdBuffer, 1, 49)

            Try
                ' The user's own district is set to Y after both records are copied, so the
                ' records cannot deny it. If UserDiNo cannot be converted, the Catch leaves the
                ' map as read.
                Mid$(holdAccess, CInt(UserDiNo), 1) = "Y"
            Catch ex As Exception
            End Try
        End Sub
        Private Sub New()
        End Sub
        Public Shared Property Buffer() As String
            Get
                Return holdBuffer
            End Get
            Private Set(ByVal value As String)
                holdBuffer = value
            End Set
        End Property
        ''' <summary>
        ''' Example: with CHGDIS0 starting "NY", district 2 returns True and district 1 False,
        ''' unless 1 is the user's own district.
        ''' </summary>
        Public Shared ReadOnly Property HasAccess(ByVal District As Integer) As Boolean
            Get
                Try
                    ' Mid throws for a district below 1, which is caught here as no access. A
                    ' district above 99 reads an empty string and also gives False.
                    If Mid(holdAccess, District, 1) = "Y" Then Return True Else Return False
                Catch ex As Exception
                    Return False
                End Try
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Reads one flag from POXDOC that allows attachment access, once per run.
    ''' </summary>
    Public Class USERSEC_POXDOC
        Private Const holdID As String = "POXDOC"
        Shared holdBuffer As String = Nothing
        Private Shared holdMessage As String = ""
        Private Shared _CanAccessAttachments As Boolean = False
        Shared Sub New()
            'Message 
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' Only an uppercase Y grants access. A lowercase y does not, unlike in RQRFIX,
                    ' ATCHDEL and ATCHSU.
                    If Mid(str, 1, 1) = "Y" Then _CanAccessAttachments = True
                Catch ex As Exception
                End Try
            End If

        End Sub
        Public Shared ReadOnly Property CanAccessAttachments() As Boolean
        Get
            Return _CanAccessAttachments
        End Get
        End Property
    End Class

    ''' <summary>
    ''' Reads one access flag from POCOPRT, once per run.
    ''' </summary>
    Public Class USERSEC_POCOPRT
        Private Const holdID As String = "POCOPRT"
        Shared holdBuffer As String = Nothing
        Private Shared holdMessage As String = ""
        Private Shared _CanAccess As Boolean = False
        Shared Sub New()
            'Message 
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' Uppercase Y only. Anything else, or a blank record, leaves access False.
                    If Mid(str, 1, 1) = "Y" Then _CanAccess = True
                Catch ex As Exception
                End Try
            End If

        End Sub
        Public Shared ReadOnly Property CanAccess() As Boolean
        Get
            Return _CanAccess
        End Get
        End Property
    End Class

    ''' <summary>
    ''' Reads the copy and uncopy flags from POCOPY, once per run.
    ''' </summary>
    Public Class USERSEC_POCOPY
        Private Const holdID As String = "POCOPY"
        Shared holdBuffer As String = Nothing
        Private Shared holdMessage As String = ""
        Private Shared _CanAccessCopy As Boolean = False
        Private Shared _CanAccessUnCopy As Boolean = False
        Shared Sub New()
            'Message 
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' Column 1 controls uncopy and column 2 controls copy.
                    If Mid(str, 1, 1) = "Y" Then _CanAccessUnCopy = True
                    ' The two columns are independent, so "NY" allows copy but not uncopy.
                    If Mid(str, 2, 1) = "Y" Then _CanAccessCopy = True
                Catch ex As Exception
                End Try
            End If

        End Sub
        ''' <summary>
        ''' False unless column 2 held an uppercase Y.
        ''' </summary>
        Public Shared ReadOnly Property CanAccessCopy() As Boolean
        Get
            Return _CanAccessCopy
        End Get
        End Property
        Public Shared ReadOnly Property CanAccessUnCopy() As Boolean
        Get
            Return _CanAccessUnCopy
        End Get
        End Property
    End Class

    ''' <summary>
    ''' Reads one switch from POXQTY that can turn fractional quantities off, once per run.
    ''' </summary>
    Public Class USERSEC_POXQTY
        Private Const holdID As String = "POXQTY"
        Shared holdBuffer As String = Nothing
        Private Shared holdMessage As String = ""
        ''' <summary>
        ''' True by default, unlike the other single-flag classes here, which start False.
        ''' </summary>
        Private Shared _UseFractionalQty As Boolean = True
        Shared Sub New()
            'Message 
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' Only W turns fractional quantities off. A blank or missing record keeps
                    ' True.
                    If Mid(str, 1, 1) = "W" Then _UseFractionalQty = False
                Catch ex As Exception
                End Try
            End If

        End Sub
        Public Shared ReadOnly Property UseFractionalQty() As Boolean
        Get
            Try
                Return _UseFractionalQty
            Catch ex As Exception
                Return True
            End Try
        End Get
        End Property
    End Class

    ''' <summary>
    ''' Reads one flag from POXLKUP that allows a blank search, once per run.
    ''' </summary>
    Public Class USERSEC_POXLKUP
        Private Const holdID As String = "POXLKUP"
        Shared holdBuffer As String = Nothing
        Private Shared holdMessage As String = ""
        Private Shared _AllowBlankSearch As Boolean = False
        Shared Sub New()
            'Message 
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' Uppercase Y only. A blank record leaves it False.
                    If Mid(str, 1, 1) = "Y" Then _AllowBlankSearch = True
                Catch ex As Exception
                End Try
            End If

        End Sub
        Public Shared ReadOnly Property AllowBlankSearch() As Boolean
        Get
            Try
                Return _AllowBlankSearch
            Catch ex As Exception
                Return False
            End Try
        End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds up to four fiscal year ranges, each with a global, logon and remote post flag.
    ''' </summary>
    Public Class USERSEC_POXBAL
        Private Const holdID As String = "POXBAL"
        Shared holdBuffer As String = Nothing
        Private Shared holdMessage As String = ""
        ''' <summary>
        ''' Nothing until the first range is read. Then it holds one element per range, up to four.
        ''' </summary>
        Private Shared Range() As Ranges = Nothing
        Shared Sub New()
            'Message 
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        ''' <summary>
        ''' Each range needs at least one numeric year to be read. The first range that fails this
        ''' test ends parsing, so any later range is ignored even if present.
        ''' </summary>
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try

                    'Range1
                    '########################################
                    If Not IsNumeric(Mid(str, 1, 4)) AndAlso Not IsNumeric(Mid(str, 6, 4)) Then Exit Sub
                    ' Range 1 layout: columns 1 to 4 hold the from-year, 6 to 9 the to-year, and
                    ' 10 to 12 the three flags.
                    ReDim Range(0)
                    ' Example: a record beginning "2020 2024YNN" gives range 1 from 2020 to 2024,
                    ' with global Y, logon N and remote N.
                    Range(0).FromYear = CInt(Mid(str, 1, 4))
                    Range(0).ToYear = CInt(Mid(str, 6, 4))
                    Range(0).GlobalUserPostFlag = Mid(str, 10, 1)
                    Range(0).LogonUserPostFlag = Mid(str, 11, 1)
                    Range(0).RemoteUserPostFlag = Mid(str, 12, 1)

                    'Range2
                    '########################################
                    If Not IsNumeric(Mid(str, 14, 4)) AndAlso Not IsNumeric(Mid(str, 19, 4)) Then Exit Sub
                    ' The test before this ReDim uses AndAlso, so only two non-numeric years end
                    ' parsing through Exit Sub. With one bad year, a CInt below throws and the
                    ' Catch ends parsing.
                    ReDim Preserve Range(1)
                    ' Range 2 takes its years from columns 14 to 17 and 19 to 22, and its flags
                    ' from 23 to 25.
                    Range(1).FromYear = CInt(Mid(str, 14, 4))
                    Range(1).ToYear = CInt(Mid(str, 19, 4))
                    Range(1).GlobalUserPostFlag = Mid(str, 23, 1)
                    Range(1).LogonUserPostFlag = Mid(str, 24, 1)
                    Range(1).RemoteUserPostFlag = Mid(str, 25, 1)

                    'Range3
                    '########################################
                    If Not IsNumeric(Mid(str, 27, 4)) AndAlso Not IsNumeric(Mid(str, 31, 4)) Then Exit Sub
                    ReDim Preserve Range(2)
                    Range(2).FromYear = CInt(Mid(str, 27, 4))
                    Range(2).ToYear = CInt(Mid(str, 32, 4))
                    Range(2).GlobalUserPostFlag = Mid(str, 36, 1)
                    Range(2).LogonUserPostFlag = Mid(str, 37, 1)
                    Range(2).RemoteUserPostFlag = Mid(str, 38, 1)

                    'Range4
                    '########################################
                    If Not IsNumeric(Mid(str, 40, 4)) AndAlso Not IsNumeric(Mid(str, 45, 4)) Then Exit Sub
                    ReDim Preserve Range(3)
                    ' Range 4 takes its years from columns 40 to 43 and 45 to 48, and its flags
                    ' from 49 to 51.
                    Range(3).FromYear = CInt(Mid(str, 40, 4))
                    Range(3).ToYear = CInt(Mid(str, 45, 4))
                    Range(3).GlobalUserPostFlag = Mid(str, 49, 1)
                    Range(3).LogonUserPostFlag = Mid(str, 50, 1)
                    Range(3).RemoteUserPostFlag = Mid(str, 51, 1)
                Catch ex As Exception
                End Try
            End If

        End Sub
        ''' <summary>
        ''' One fiscal year span with its three single-character post flags.
        ''' </summary>
        Private Structure Ranges
            Dim FromYear As Integer
            Dim ToYear As Integer
            Dim GlobalUserPostFlag As String
            Dim LogonUserPostFlag As String
            Dim RemoteUserPostFlag As String
        End Structure
        ''' <summary>
        ''' Both ends of a range are inclusive, and the first matching range wins, so overlapping
        ''' ranges resolve to the earlier one. The year passes through getFullYear before the
        ''' comparison. A non-numeric year, no ranges at all, or a year no range covers each give an
        ''' empty string. LogonUserPostFlag and RemoteUserPostFlag below use the same lookup.
        ''' </summary>
        Public Shared ReadOnly Property GlobalUserPostFlag(ByVal Year As String) As String
        Get
            Try

                If Not IsNumeric(Year) Then Return ""
                ' No ranges read, for example after a blank record, gives an empty string.
                If IsNothing(Range) Then Return ""

                Dim holdValue As String = ""
                ' If getFullYear returns text that CInt rejects, the Catch below returns an empty
                ' string.
                Dim holdYear As Integer = CInt(getFullYear(Year))
                For x As Integer = 0 To UBound(Range)
                    With Range(x)
                        ' Example: with ranges 2020 to 2024 and 2023 to 2026, year 2023 matches
                        ' the first range and returns its flag.
                        If holdYear >= .FromYear AndAlso holdYear <= .ToYear Then
                            holdValue = .GlobalUserPostFlag
                            Exit For
                        End If
                    End With
                Next

                Return holdValue

            Catch ex As Exception
                Return ""
            End Try
        End Get
        End Property
        ''' <summary>
        ''' Same lookup as GlobalUserPostFlag, returning the logon flag.
        ''' </summary>
        Public Shared ReadOnly Property LogonUserPostFlag(ByVal Year As String) As String
        Get
            Try

                If Not IsNumeric(Year) Then Return ""
                If IsNothing(Range) Then Return ""

                Dim holdValue As String = ""
                Dim holdYear As Integer = CInt(getFullYear(Year))
                For x As Integer = 0 To UBound(Range)
                    With Range(x)
                        If holdYear >= .FromYear AndAlso holdYear <= .ToYear Then
                            holdValue = .LogonUserPostFlag
                            Exit For
                        End If
                    End With
                Next

                Return holdValue

            Catch ex As Exception
                Return ""
            End Try
        End Get
        End Property
        ''' <summary>
        ''' Same lookup as GlobalUserPostFlag, returning the remote flag.
        ''' </summary>
        Public Shared ReadOnly Property RemoteUserPostFlag(ByVal Year As String) As String
        Get
            Try

                If Not IsNumeric(Year) Then Return ""
                If IsNothing(Range) Then Return ""

                Dim holdValue As String = ""
                Dim holdYear As Integer = CInt(getFullYear(Year))
                For x As Integer = 0 To UBound(Range)
                    With Range(x)
                        If holdYear >= .FromYear AndAlso holdYear <= .ToYear Then
                            holdValue = .RemoteUserPostFlag
                            Exit For
                        End If
                    End With
                Next

                Return holdValue

            Catch ex As Exception
                Return ""
            End Try
        End Get
        End Property
    End Class

    ''' <summary>
    ''' Reads one on/off switch from RQRFIX, once per run.
    ''' </summary>
    Public Class USERSEC_RQRFIX
        Private Const holdID As String = "RQRFIX"
        Shared holdBuffer As String = Nothing
        ''' <summary>
        ''' False by default and after a blank record.
        ''' </summary>
        Private Shared holdEnabled As Boolean = False
        Shared Sub New()
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' Y in either case sets the flag. ATCHDEL and ATCHSU below read their first
                    ' column the same way.
                    If Mid(str, 1, 1).ToUpper = "Y" Then holdEnabled = True
                Catch ex As Exception
                End Try
            End If

        End Sub
        ''' <summary>
        ''' Read-only, so the value from the record holds for the rest of the run.
        ''' </summary>
        Public Shared ReadOnly Property Enabled() As Boolean
        Get
            Return holdEnabled
        End Get
        End Property
    End Class

    ''' <summary>
    ''' Sets the item description length from the server type and then from PODESLEN, once per run.
    ''' The setter can change it afterwards.
    ''' </summary>
    Public Class USERSEC_PODESLEN
        Private Const holdID As String = "PODESLEN"
        Shared holdBuffer As String = Nothing
        ''' <summary>
        ''' The initializer value, kept when the server type cannot be read.
        ''' </summary>
        Private Shared holdLength As Integer = 36
        Shared Sub New()
            Try
                ' Sets the starting length from the server type: MPE gives 36 and anything else
                ' 60. If the lookup throws, the initializer's 36 stays. The record read next
                ' overrides this.
                If EntryPoint._MySocketProxy.ServerDataType.Trim = "MPE" Then holdLength = 36 Else holdLength = 60
            Catch ex As Exception
            End Try
            ' The record is read after the server type, so a numeric value here wins over the 36
            ' or 60 chosen above.
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' A blank or non-numeric field keeps the length chosen from the server type.
                    If IsNumeric(Mid(str, 1, 2)) Then
                        ' The two-digit value is clamped to 36 to 60: "20" becomes 36, "75"
                        ' becomes 60, and "48" stays 48.
                        holdLength = CInt(Mid(str, 1, 2))
                        If holdLength < 36 Then holdLength = 36
                        If holdLength > 60 Then holdLength = 60
                    End If
                Catch ex As Exception
                End Try
            End If

        End Sub
        ''' <summary>
        ''' The setter changes only the in-memory value for the rest of the run. It has no range
        ''' check.
        ''' </summary>
        Public Shared Property DescriptionLength() As Integer
        Get
            Return holdLength
        End Get
        Set(ByVal value As Integer)
            holdLength = value
        End Set
        End Property
    End Class

    ''' <summary>
    ''' Reads the logical-delete switch for attachments from ATCHDEL, once per run.
    ''' </summary>
    Public Class USERSEC_ATCHDEL
        Private Const holdID As String = "ATCHDEL"
        Shared holdBuffer As String = Nothing
        ''' <summary>
        ''' False by default and after a blank record.
        ''' </summary>
        Private Shared holdLogicalDelete As Boolean = False
        Shared Sub New()
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    If Mid(str, 1, 1).ToUpper = "Y" Then holdLogicalDelete = True
                Catch ex As Exception
                End Try
            End If

        End Sub
        Public Shared Property LogicalDelete() As Boolean
        Get
            Return holdLogicalDelete
        End Get
        Set(ByVal value As Boolean)
            ' Changes only the in-memory value for the rest of the run.
            holdLogicalDelete = value
        End Set
        End Property
    End Class

    ''' <summary>
    ''' Reads the attachment super-user switch from ATCHSU, once per run.
    ''' </summary>
    Public Class USERSEC_ATCHSU
        Private Const holdID As String = "ATCHSU"
        Shared holdBuffer As String = Nothing
        Private Shared holdSuperUser As Boolean = False
        Shared Sub New()
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    If Mid(str, 1, 1).ToUpper = "Y" Then holdSuperUser = True
                Catch ex As Exception
                End Try
            End If

        End Sub
        Public Shared Property SuperUser() As Boolean
        Get
            Return holdSuperUser
        End Get
        Set(ByVal value As Boolean)
            ' Changes only the in-memory value for the rest of the run.
            holdSuperUser = value
        End Set
        End Property
    End Class

    ''' <summary>
    ''' Reads the vendor confirmation switch from VENDCONF, once per run.
    ''' </summary>
    Public Class USERSEC_VENDCONF
        Private Const holdID As String = "VENDCONF"
        Shared holdBuffer As String = Nothing
        Private Shared holdVendConf As Boolean
        Shared Sub New()
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    ' A blank record skips this line, so the flag keeps its Boolean default of
                    ' False.
                    If Mid(str, 1, 1) = "Y" Then holdVendConf = True Else holdVendConf = False
                Catch ex As Exception
                End Try
            End If

        End Sub
        Public Shared Property Buffer() As String
            Get
                Return holdBuffer
            End Get
            Private Set(ByVal value As String)
                holdBuffer = value
            End Set
        End Property
        ''' <summary>
        ''' False unless column 1 held an uppercase Y.
        ''' </summary>
        Public Shared ReadOnly Property VendConfEnabled() As Boolean
            Get
                Return holdVendConf
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds font sizes read once from POQVLO: a base pixel size and six percentages. Each is
    ''' restored to its default when the record gives zero, a negative number or nothing usable.
    ''' </summary>
    Public Class USERSEC_POQVLO
        ''' <summary>
        ''' The width of the six fixed fields, and also the start of the optional V1V2 field.
        ''' </summary>
        Public Const SIZE As Integer = 17
        ''' <summary>
        ''' Auto-implemented shared properties with public setters, so any code may change them
        ''' after the shared constructor.
        ''' </summary>
        Public Shared Property BaseFontSizeInPx() As Integer = 15
        Public Shared Property TitleFontPct() As Integer = 115
        Public Shared Property HeaderFontPct() As Integer = 105
        Public Shared Property Section1FontPct() As Integer = 100
        Public Shared Property Section2FontPct() As Integer = 100
        Public Shared Property Section3FontPct() As Integer = 100
        Public Shared Property V1V2FontPct() As Integer = 105

        ''' <summary>
        ''' Runs once, on first use of any member. After that the shared properties keep these
        ''' values for the rest of the run unless code assigns them.
        ''' </summary>
        Shared Sub New()
            ' Parse gets the raw record, unpadded. It pads only after the blank check.
            Parse(ProcessRequestForUSERSEC("POQVLO", 1, 70))
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub Parse(ByVal str As String)

            ' A blank record keeps the initializer values: 15 px, and 115, 105, 100, 100, 100 and
            ' 105 percent.
            If String.IsNullOrEmpty(Trim(str)) Then Exit Sub
            ' From here on a failing statement is skipped and the next one runs, so one bad field
            ' does not stop the rest from being read.
            On Error Resume Next

            ' PadRight gives at least SIZE characters, so the six fixed fields (2 + 5 x 3 = 17)
            ' can be cut from a short record without running off the end. A longer record is kept
            ' whole.
            str = str.PadRight(SIZE)

            ' Layout: base font size in pixels in columns 0 to 1, then title, header and sections
            ' 1 to 3 as three-digit percentages starting at 2, 5, 8, 11 and 14.
            Dim BaseFont As String = str.Substring(0, 2).Trim()
            Dim baseFontI As Integer = BaseFontSizeInPx
            ' Int32.TryParse writes 0 to its output when the text is blank or not a number. The
            ' default copied into baseFontI just before is therefore lost on a failed parse, and
            ' only the fallback block at the end puts 15 back.
            Int32.TryParse(BaseFont, baseFontI)
            BaseFontSizeInPx = baseFontI

            ' Same pattern as the base size: trim, parse and store, with the default restored at
            ' the end if the parse gave 0.
            Dim TitleFont As String = str.Substring(2, 3).Trim()
            Dim TitleFontI As Integer = TitleFontPct
            Int32.TryParse(TitleFont, TitleFontI)
            TitleFontPct = TitleFontI

            Dim HeadFont As String = str.Substring(5, 3).Trim()
            Dim headFontI As Integer = HeaderFontPct
            Int32.TryParse(HeadFont, headFontI)
            HeaderFontPct = headFontI


            Dim S1Font As String = str.Substring(8, 3).Trim()
            Dim S1FontI As Integer = Section1FontPct
            Int32.TryParse(S1Font, S1FontI)
            Section1FontPct = S1FontI


            Dim S2Font As String = str.Substring(11, 3).Trim()
            Dim S2FontI As Integer = Section2FontPct
            Int32.TryParse(S2Font, S2FontI)
            Section2FontPct = S2FontI


            Dim S3Font As String = str.Substring(14, 3).Trim()
            Dim S3FontI As Integer = Section3FontPct
            Int32.TryParse(S3Font, S3FontI)
            Section3FontPct = S3FontI


            If str.Substring(SIZE, 3).Trim() = "" Then
                ' Example: a blank V1V2 field with a header of 110 makes V1V2 110 too.
                V1V2FontPct = HeaderFontPct
            Else
                Dim V1V2Font As String = str.Substring(SIZE, 3).Trim()
                Dim V1V2FontI As Integer = V1V2FontPct
                Int32.TryParse(V1V2Font, V1V2FontI)
                V1V2FontPct = V1V2FontI
            End If

            'defaults
            If BaseFontSizeInPx <= 0 Then BaseFontSizeInPx = 15
            ' Each percentage field ends up here after a failed TryParse or a stored 0 and gets
            ' its default back. For example, a blank title field becomes 115.
            If TitleFontPct <= 0 Then TitleFontPct = 115
            If HeaderFontPct <= 0 Then HeaderFontPct = 105
            If Section1FontPct <= 0 Then Section1FontPct = 100
            If Section2FontPct <= 0 Then Section2FontPct = 100
            If Section3FontPct <= 0 Then Section3FontPct = 100
            ' If both the header and V1V2 fields were blank, V1V2 copied the header's 0 before the
            ' header default was restored, so it returns to 105 here.
            If V1V2FontPct <= 0 Then V1V2FontPct = 105
        End Sub
    End Class

    ''' <summary>
    ''' Reads POXSETPT once into a list of fiscal year and PO type pairs, and answers whether a
    ''' given pair is locked.
    ''' </summary>
    Public Class USERSEC_POXSETPT
        Public Const holdID As String = "POXSETPT"
        ''' <summary>
        ''' Public and shared, so other code can read the padded record text.
        ''' </summary>
        Public Shared holdBuffer As String = ""
        ''' <summary>
        ''' Filled only by the shared constructor, from a single read of the record.
        ''' </summary>
        Public Shared Records As New List(Of ListLayout)
        ''' <summary>
        ''' One slot: a two-digit fiscal year and a raw two-character PO type.
        ''' </summary>
        Public Structure ListLayout
            Dim FY As Integer
            Dim POType As String
        End Structure
        Shared Sub New()
            holdBuffer = ProcessRequestForUSERSEC(holdID, 1, 70).PadRight(60)
            FromString(holdBuffer)
        End Sub
        Private Sub New()
        End Sub
        Private Shared Sub FromString(ByVal str As String)

            If Not String.IsNullOrEmpty(Trim(str)) Then
                Try
                    Dim Start As Integer = 1

                    ' Fifteen four-character slots from column 1 to 60. Each slot holds two digits
                    ' of fiscal year, then a two-character PO type, so "2401" gives FY 24 and type
                    ' "01". Blank slots are skipped.
                    For x As Integer = 1 To 15
                        ' The 60-character pad gives exactly fifteen slots, so the trailing slots
                        ' of a short record read as blank and are skipped.
                        If Not String.IsNullOrEmpty(Trim(Mid(str, Start, 4))) Then AddItemToList(Mid(str, Start, 4))
                        Start += 4
                    Next
                Catch ex As Exception
                End Try
            End If

        End Sub
        Private Shared Sub AddItemToList(ByVal rec As String)

            Try
                If rec.Trim = "" Then Exit Sub
                ' A slot is dropped if its year is not numeric or its type is blank. A duplicate
                ' is added again, which does not change the result of IsPOTypeLocked.
                If Not IsNumeric(Mid(rec, 1, 2)) Then Exit Sub
                ' Example: "24  " has a numeric year but a blank type, so it is dropped.
                If Mid(rec, 3, 2).Trim = "" Then Exit Sub

                Dim Item As New ListLayout
                Item.FY = CInt(Mid(rec, 1, 2))
                Item.POType = Mid(rec, 3, 2)

                Records.Add(Item)

            Catch ex As Exception
            End Try

        End Sub
        ''' <summary>
        ''' Returns True when any stored slot has this year and type.
        ''' </summary>
        Public Shared Function IsPOTypeLocked(ByVal FY As Integer, ByVal POType As String) As Boolean
            Try
                ' An empty list, from a blank record or one with no valid slot, locks nothing.
                If Records.Count = 0 Then Return False

                ' The match is exact on the type's two characters, untrimmed, so a one-character
                ' type must carry its trailing space.
                Dim lst As List(Of ListLayout) = Records.Where(Function(x) x.FY = FY AndAlso x.POType = POType).ToList()
                If lst.Count > 0 Then Return True

                Return False
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class


#End Region

End Class
