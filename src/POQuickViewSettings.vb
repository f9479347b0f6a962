' Holds the on/off display switches for a quick view as Boolean flags plus a three-way message
' mode, and converts them to and from a 12-character code string. Initialize hands its string to
' SetDefaults, which reads one character per position, and ToString writes the same positions back
' in the same order. A string produced by ToString and passed to Initialize therefore restores the
' same settings. Positions 1 to 9, 11 and 12 are Y/N flags, and position 10 is a digit for the
' message mode.
Option Strict Off
Option Explicit On

Public Class POQuickViewSettings

    ''' <summary>
    ''' Stored at position 10 of the code string as a digit: Hide is "0", Codes is "1" and Text is
    ''' "2".
    ''' </summary>
    Public Enum MessageType
        Hide
        Codes
        Text
    End Enum
    Private _booHeaderInfoHeaderLabels As Boolean
    Private _booHeaderInfoHeader As Boolean
    Private _booItemInfoHeaderLabels As Boolean
    Private _booItemInfoItemData As Boolean
    Private _booItemInfoItemAccount As Boolean
    Private _booItemInfoItemDesc As Boolean
    Private _booItemInfoItemReceipt As Boolean
    Private _booAcctSumHeaderLabels As Boolean
    Private _booAcctSumItemAccount As Boolean
    ''' <summary>
    ''' Backing field for BegEndMessage, read from and written to position 10.
    ''' </summary>
    Private _MessageType As MessageType
    Private _HeaderInfoVendorPhone As Boolean
    Private _HeaderInfoVendorShippingInfo As Boolean

    ''' <summary>
    ''' The default argument turns every flag on and sets the message mode to Hide. A shorter string
    ''' is accepted because Mid returns an empty string past the end, so missing flag positions are
    ''' not "N" and become True, and a missing position 10 gives Hide. For example, "NN" clears only
    ''' the first two flags.
    ''' </summary>
    Public Sub Initialize(Optional ByVal parms As String = "YYYYYYYYY0YY")
        Call SetDefaults(parms)
    End Sub

    ''' <summary>
    ''' Flag for position 11. SetDefaults assigns it through this property rather than the field.
    ''' </summary>
    Protected Friend Property HeaderInfoVendorPhone() As Boolean
        Get
            HeaderInfoVendorPhone = _HeaderInfoVendorPhone
        End Get
        Set(ByVal Value As Boolean)
            _HeaderInfoVendorPhone = Value
        End Set
    End Property
    ''' <summary>
    ''' Flag for position 12, also assigned through the property by SetDefaults.
    ''' </summary>
    Protected Friend Property HeaderInfoVendorShippingInfo() As Boolean
        Get
            HeaderInfoVendorShippingInfo = _HeaderInfoVendorShippingInfo
        End Get
        Set(ByVal Value As Boolean)
            _HeaderInfoVendorShippingInfo = Value
        End Set
    End Property
    Protected Friend Property HeaderInfoHeaderLabels() As Boolean
        Get
            HeaderInfoHeaderLabels = _booHeaderInfoHeaderLabels
        End Get
        Set(ByVal Value As Boolean)
            _booHeaderInfoHeaderLabels = Value
        End Set
    End Property
    Protected Friend Property HeaderInfoHeader() As Boolean
        Get
            HeaderInfoHeader = _booHeaderInfoHeader
        End Get
        Set(ByVal Value As Boolean)
            _booHeaderInfoHeader = Value
        End Set
    End Property
    Protected Friend Property ItemInfoHeaderLabels() As Boolean
        Get
            ItemInfoHeaderLabels = _booItemInfoHeaderLabels
        End Get
        Set(ByVal Value As Boolean)
            _booItemInfoHeaderLabels = Value
        End Set
    End Property
    Protected Friend Property ItemInfoItemData() As Boolean
        Get
            ItemInfoItemData = _booItemInfoItemData
        End Get
        Set(ByVal Value As Boolean)
            _booItemInfoItemData = Value
        End Set
    End Property
    Protected Friend Property ItemInfoItemAccount() As Boolean
        Get
            ItemInfoItemAccount = _booItemInfoItemAccount
        End Get
        Set(ByVal Value As Boolean)
            _booItemInfoItemAccount = Value
        End Set
    End Property
    Protected Friend Property ItemInfoItemDesc() As Boolean
        Get
            ItemInfoItemDesc = _booItemInfoItemDesc
        End Get
        Set(ByVal Value As Boolean)
            _booItemInfoItemDesc = Value
        End Set
    End Property
    Protected Friend Property ItemInfoItemReceipt() As Boolean
        Get
            ItemInfoItemReceipt = _booItemInfoItemReceipt
        End Get
        Set(ByVal Value As Boolean)
            _booItemInfoItemReceipt = Value
        End Set
    End Property
    Protected Friend Property AcctSumHeaderLabels() As Boolean
        Get
            AcctSumHeaderLabels = _booAcctSumHeaderLabels
        End Get
        Set(ByVal Value As Boolean)
            _booAcctSumHeaderLabels = Value
        End Set
    End Property
    Protected Friend Property AcctSumItemAccount() As Boolean
        Get
            AcctSumItemAccount = _booAcctSumItemAccount
        End Get
        Set(ByVal Value As Boolean)
            _booAcctSumItemAccount = Value
        End Set
    End Property
    ''' <summary>
    ''' Message mode kept at position 10; its values round-trip through ToString and Initialize.
    ''' </summary>
    Protected Friend Property BegEndMessage() As MessageType
        Get
            BegEndMessage = _MessageType
        End Get
        Set(ByVal Value As MessageType)
            _MessageType = Value
        End Set
    End Property

    ''' <summary>
    ''' Each flag is False only when its character is exactly "N". Any other character, including a
    ''' space or nothing past the end of the string, leaves the flag True. Positions 11 and 12
    ''' follow the same rule through a single comparison per position.
    ''' </summary>
    Private Sub SetDefaults(ByVal parms As String)

        ' Default is Y
        If Mid(parms, 1, 1) = "N" Then
            _booHeaderInfoHeaderLabels = False
        Else
            _booHeaderInfoHeaderLabels = True
        End If
        ' Default is Y
        If Mid(parms, 2, 1) = "N" Then
            _booHeaderInfoHeader = False
        Else
            _booHeaderInfoHeader = True
        End If
        ' Default is Y
        If Mid(parms, 3, 1) = "N" Then
            _booItemInfoHeaderLabels = False
        Else
            _booItemInfoHeaderLabels = True
        End If
        ' Default is Y
        If Mid(parms, 4, 1) = "N" Then
            _booItemInfoItemData = False
        Else
            _booItemInfoItemData = True
        End If
        ' Default is Y
        If Mid(parms, 5, 1) = "N" Then
            _booItemInfoItemAccount = False
        Else
            _booItemInfoItemAccount = True
        End If
        ' Default is Y
        If Mid(parms, 6, 1) = "N" Then
            _booItemInfoItemDesc = False
        Else
            _booItemInfoItemDesc = True
        End If
        ' Default is Y
        If Mid(parms, 7, 1) = "N" Then
            _booItemInfoItemReceipt = False
        Else
            _booItemInfoItemReceipt = True
        End If
        ' Default is Y
        If Mid(parms, 8, 1) = "N" Then
            _booAcctSumHeaderLabels = False
        Else
            _booAcctSumHeaderLabels = True
        End If
        ' Default is Y
        If Mid(parms, 9, 1) = "N" Then
            _booAcctSumItemAccount = False
        Else
            _booAcctSumItemAccount = True
        End If
        ' Default is 0 (Hide)
        If Mid(parms, 10, 1) = "2" Then
            _MessageType = MessageType.Text
        ElseIf Mid(parms, 10, 1) = "1" Then
            _MessageType = MessageType.Codes
        Else
            _MessageType = MessageType.Hide
        End If
        ' Default is Y
        HeaderInfoVendorPhone = Mid(parms, 11, 1) <> "N"

        ' Default is Y
        HeaderInfoVendorShippingInfo = Mid(parms, 12, 1) <> "N"

    End Sub

    ''' <summary>
    ''' Starts from an empty string padded to exactly 12 spaces, then the Mid statement overwrites
    ''' one character per position without changing the length. On success the result holds only Y,
    ''' N or a digit, in the layout SetDefaults reads.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim result As String = ""

        ' return the string representation of this screen object
        Try

            ' right pad with spaces to at least length 12
            result = result.PadRight(12)

            ' Positions 1 to 9 map one flag each, in the same order SetDefaults reads them.
            If _booHeaderInfoHeaderLabels = True Then
                ' default value is y
                Mid(result, 1, 1) = "Y"
            Else
                Mid(result, 1, 1) = "N"
            End If

            If _booHeaderInfoHeader = True Then
                ' default value is y
                Mid(result, 2, 1) = "Y"
            Else
                Mid(result, 2, 1) = "N"
            End If

            If _booItemInfoHeaderLabels = True Then
                ' default value is y
                Mid(result, 3, 1) = "Y"
            Else
                Mid(result, 3, 1) = "N"
            End If

            If _booItemInfoItemData = True Then
                ' default value is y
                Mid(result, 4, 1) = "Y"
            Else
                Mid(result, 4, 1) = "N"
            End If

            If _booItemInfoItemAccount = True Then
                ' default value is y
                Mid(result, 5, 1) = "Y"
            Else
                Mid(result, 5, 1) = "N"
            End If

            If _booItemInfoItemDesc = True Then
                ' default value is y
                Mid(result, 6, 1) = "Y"
            Else
                Mid(result, 6, 1) = "N"
            End If

            If _booItemInfoItemReceipt = True Then
                ' default value is y
                Mid(result, 7, 1) = "Y"
            Else
                Mid(result, 7, 1) = "N"
            End If

            If _booAcctSumHeaderLabels = True Then
                ' default value is y
                Mid(result, 8, 1) = "Y"
            Else
                Mid(result, 8, 1) = "N"
            End If

            If _booAcctSumItemAccount = True Then
                ' default value is y
                Mid(result, 9, 1) = "Y"
            Else
                Mid(result, 9, 1) = "N"
            End If

            ' If _MessageType holds a value outside the three enum members, none of these checks
            ' matches and position 10 stays a space, which SetDefaults reads back as Hide.
            If _MessageType = MessageType.Text Then
                Mid(result, 10, 1) = "2"
            End If
            If _MessageType = MessageType.Codes Then
                Mid(result, 10, 1) = "1"
            End If
            If _MessageType = MessageType.Hide Then
                Mid(result, 10, 1) = "0"
            End If

            ' IIf returns Object; with Option Strict Off it is converted to String implicitly for
            ' the Mid assignment.
            Mid(result, 11, 1) = IIf(HeaderInfoVendorPhone, "Y", "N")
            Mid(result, 12, 1) = IIf(HeaderInfoVendorShippingInfo, "Y", "N")

        Catch excep As Exception

        End Try

        ' If an exception is raised, the Catch block discards it, and the partly filled
        ' 12-character string built up to that point is returned.
        Return result

    End Function

End Class
