' Sets up a window for editing the items of a change order, passed in with a data form mode. The
' constructor sets quantity and cost limits, field layout and description font for the server data
' type: "MPE" or, as the code's own comments call the other branch, SQL Server. It then detects
' whether the description box renders at 1.25 times its reference width. Form1_Load then builds
' the grids, lists and defaults, chooses which item to show, loads it and refreshes which fields
' are enabled.
Option Strict Off
Option Explicit On

Imports TELTANORSystem
Imports TELTANORSystem.EntryPoint
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports System.ComponentModel
Partial Public Class frmChangeItem
    Inherits System.Windows.Forms.Form

	#Region "Member Variables"
	Private _RecordPointer As Integer = 0
	''' <summary>
	''' The five tables below are created empty inside this DataSet as the fields initialize, so
	''' each exists by name before the form is loaded.
	''' </summary>
	Private _dsDropDownLists As DataSet = New DataSet("DropDownList")
	Private _dtPrint As DataTable = _dsDropDownLists.Tables.Add("Print")
	Private _dtDiscount As DataTable = _dsDropDownLists.Tables.Add("Discount")
	Private _dtSplit As DataTable = _dsDropDownLists.Tables.Add("Split")
	Private _dtTax As DataTable = _dsDropDownLists.Tables.Add("Tax")
	Private _dtFA As DataTable = _dsDropDownLists.Tables.Add("FA")
	''' <summary>
	''' The constructor replaces this placeholder with the change order it is given.
	''' </summary>
	Private CurrentCO As ChangeOrder = New ChangeOrder
	Private _ItemPointer As Integer = 0
	Private _booOverrideMode As Boolean = False
	Private _IsDirty As Boolean = False
	Private _InitialLoad As Boolean = False
	Private _BlankLines As Integer = 60

    Private _AcctCol As TELTANORAccountClassColumn = New TELTANORAccountClassColumn
    Private _ItemAmountCol As New TELTANORMoneyTextBoxColumn
    Private _ItemPercentCol As New TELTANORMoneyTextBoxColumn
    Private _AmountCol As New TELTANORMoneyTextBoxColumn
    Private _PercentCol As New TELTANORMoneyTextBoxColumn
    Private internalAcctControl As New TELTANORAccountClassEditingControl


    Private _booDiscountMode As Boolean = False
    Dim booSaveAndReturn As Boolean = False
    Private _ViewSizeIs125 As Boolean = False
#End Region

#Region "Properties"
    Public Property DiscountMode As Boolean
        Get
            Return _booDiscountMode
        End Get
        Set(ByVal Value As Boolean)
            _booDiscountMode = Value
        End Set
    End Property
    Public Property ItemPointer As Integer
		Get
			Return _ItemPointer
		End Get
		Set(ByVal value As Integer)
			_ItemPointer = value
    End Set
  End Property
  Public Property Mode() As TELTANOREnumerations.DATA_FORM_MODE
    Get
      Return _Mode
    End Get
    Set

      ' Every assignment re-runs EnableDisableFields, and Form1_Load runs it once more after the
      ' item is loaded.
      _Mode = value
      EnableDisableFields()
    End Set
  End Property
#End Region

#Region " Windows Form Designer generated code "
	Public Sub New(ByVal mode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE, ByRef req As ChangeOrder)

		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		ClearDates(Me)
		' Mode is assigned through the property, after InitializeComponent, so its setter's
		' EnableDisableFields call runs when the form's components already exist.
		Me.Mode = mode
		Me.CurrentCO = req
		Me.ItemPointer = 0
    'set minimums and maximums
    If _MySocketProxy.ServerDataType.Trim = "MPE" Then
      'MPE
      With txtQuantity
        .AllowNegativeNumbers = False
        .DisplayCommas = False
        .DisplayDollarSign = False
        .DisplayZeroWhenEmpty = False
        .MoneyPrecision = 0
        .UnformattedLength = 6 '(up to 999,999)
      End With

      'costs
      With txtUnitCost
        ' The MPE cost range is ten times narrower than the SQL Server one: ±99,999,999.9999
        ' against ±999,999,999.9999.
        .MaxAmount = 99999999.9999
        .MinAmount = -99999999.9999
      End With
    Else
      'SQL Server
      With txtQuantity
        'depends on fractignwrk
        If UserSecurityManager.USERSEC_POXQTY.UseFractionalQty = True Then
          .AllowNegativeNumbers = False
          .DisplayCommas = False
          .DisplayDollarSign = False
          .DisplayZeroWhenEmpty = False
          ' With fractional quantities two decimals are kept and the unformatted length grows from
          ' 6 to 8.
          .MoneyPrecision = 2
          .UnformattedLength = 8
        Else
          .AllowNegativeNumbers = False
          .DisplayCommas = False
          .DisplayDollarSign = False
          .DisplayZeroWhenEmpty = False
          .MoneyPrecision = 0
          .UnformattedLength = 6 '(up to 999,999)
        End If
      End With

      'costs
      With txtUnitCost
        .MaxAmount = 999999999.9999
        .MinAmount = -999999999.9999
      End With
    End If

    SetUpAccountLookup(internalAcctControl, False)

    'MPE has no discount fields
    If _MySocketProxy.ServerDataType.Trim = "MPE" Then
      'MPE
      lblLinesRemaining.Location = New System.Drawing.Point(498, 90)
      lblDescription.Location = New System.Drawing.Point(317, 90)
      txtDesc.Location = New System.Drawing.Point(317, 107)
      txtDesc.Size = New System.Drawing.Size(277, 167)
      ' Every discount label, box, flag and menu entry is hidden for MPE, and the description is
      ' moved and resized into the freed area.
      cboDiscountFlag.Visible = False
      lblDiscountFlag.Visible = False
      lblDiscount.Visible = False
      lblPercent.Visible = False
      txtDiscountPercent.Visible = False
      lblDiscountAmount.Visible = False
      txtDiscountAmount.Visible = False
      mnuEditDiscount.Visible = False
    End If

    'description expanded from 68 to 72 characters, so must measure, not just set
    _ViewSizeIs125 = False
    Dim descsize As SizeF
    Dim descfont As Font
    Dim descratio As Double
    If _MySocketProxy.ServerDataType.Trim = "MPE" Then
      'MPE
      descfont = New Font("Courier New", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
      txtDesc.Font = descfont
      Using g As System.Drawing.Graphics = txtDesc.CreateGraphics
        ' MPE measures a 36-character string and SQL Server a 60-character one, each in the same
        ' 8.25 point Courier New font just set on txtDesc.
        descsize = g.MeasureString("123456789012345678901234567890123456", txtDesc.Font)
      End Using
      ' The ratio is the measured width over a fixed reference width. For example, a 60-character
      ' width of 514.5686 gives 514.5686 / 411.654877 = 1.25.
      descratio = descsize.Width / 248.4596
    Else
      'SQL Server
      descfont = New Font("Courier New", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
      txtDesc.Font = descfont
      Using g As System.Drawing.Graphics = txtDesc.CreateGraphics
        descsize = g.MeasureString("123456789012345678901234567890123456789012345678901234567890", txtDesc.Font)
      End Using

      descratio = descsize.Width / 411.654877
    End If
    ' The ratio is rounded to two places with midpoint away from zero, so 1.245 counts as 1.25 but
    ' 1.2449 does not. Any other ratio leaves _ViewSizeIs125 False.
    If (Math.Round(descratio, 2, MidpointRounding.AwayFromZero)) = 1.25 Then _ViewSizeIs125 = True


      'apply force case

      'check whether force to uppercase is set - if set, set display control to show uppercase
      If UserSecurityManager.USERSEC_PXRQTXT.ItemUnit = True Then
            txtUnit.EnforceUpperCase = True
        End If

        If UserSecurityManager.USERSEC_PXRQTXT.ItemDesc = True Then
            txtDesc.EnforceUpperCase = True
    End If

	End Sub

	#End Region


Private Sub frmChangeItem_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
  ' Any key press on the form clears the status message.
  DisplayStatus("")

End Sub

Private Sub frmChangeItem_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
  ' The handler is bound to MouseMove, so the status clears whenever the mouse moves over the
  ' form.
  DisplayStatus("")

End Sub

''' <summary>
''' Grids are given save locations and formatted, and lists and defaults are loaded, before an item
''' is chosen and LoadRequisition runs.
''' </summary>
Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
  CloseProgress()
  LoadSettings()
  SetupToolbar()
  SetupMenuIcons()
  setUpStatusStrips()
  Me.grdMain.FileSaveLocation = TELTANORPathDataQCCUser & "\temp\"
  Me.grdItems.FileSaveLocation = TELTANORPathDataQCCUser & "\temp\"
  FormatMainGrid()
  LoadDropDowns()
  LoadDefaultValues()
  ' FirstValidItem sets the starting item for every mode, and Add mode then overrides it.
  Me.ItemPointer = Me.CurrentCO.FirstValidItem
  'automatically add a new item

  If Me.Mode = TELTANOREnumerations.DATA_FORM_MODE.AddMode Then
    Me.CurrentCO.AddNewItem(False)
    ' The pointer moves to the highest index. With four items after the add, it becomes 3.
    Me.ItemPointer = Me.CurrentCO.ItemCount - 1
    booUpdateOnReturn = True
  End If

  LoadRequisition()
  ' The flag is cleared after loading, so the form starts out as unchanged from what was loaded.
  _IsDirty = False
  EnableDisableFields()
End Sub

End Class
