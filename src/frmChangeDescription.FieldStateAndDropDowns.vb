' Partial form logic that resets the item fields, sets which controls are enabled, editable and in
' the tab order, lays out the description box, saves and restores user layout settings, fills the
' lookup drop-downs and draws the status strip. Nearly every routine reads the shared form state
' (Mode, CurrentCO, _IsDirty, ItemPointer, frmChangeDescriptionDesc), so it depends on that state
' being current when it runs. LoadSettings must read frmChangeDescriptionDesc before
' ResizeDescriptionField uses it. setUpStatusStrips must run before PaintMessagePanel can fire,
' because it creates _SSManager, sets _tslEmployee and attaches the Paint handler.
Option Explicit On
Option Strict On
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.QSSXDSProxy
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings
Imports TELTANORSystem.TELTANORNetBase.CoreRoutines
Partial Public Class frmChangeDescription
	Inherits System.Windows.Forms.Form

#Region "Clean Form Fields"

	''' <summary>
	''' Resets each direct child of grpItem according to its control type. The total fields, the
	''' unit box and both grids are then cleared by name.
	''' </summary>
	Private Sub ClearScreen()
		'Clears Form
		Dim ctl As Control
		For Each ctl In grpItem.Controls
			' The test is an exact type match, so a control whose class derives from one of these
			' types matches no branch and keeps its value.
			If ctl.GetType Is GetType(TELTANORCheckBox) Then
				CType(ctl, TELTANORCheckBox).Checked = False
			ElseIf ctl.GetType Is GetType(TELTANORComboBox) Then
				' Index 0 is invalid when the list has no rows. The exception is swallowed so the
				' loop still clears the remaining controls.
				Try
					CType(ctl, TELTANORComboBox).SelectedIndex = 0
				Catch ex As Exception

				End Try
			ElseIf ctl.GetType Is GetType(TELTANORDateTimePicker2) Then
				CType(ctl, TELTANORDateTimePicker2).ClearDate()
			ElseIf ctl.GetType Is GetType(TELTANORTextBox) Then
				CType(ctl, TELTANORTextBox).Clear()
			ElseIf ctl.GetType Is GetType(MaskedTextBox) Then
				CType(ctl, MaskedTextBox).Clear()
			ElseIf ctl.GetType Is GetType(TELTANORMoneyTextBoxControl) Then
				CType(ctl, TELTANORMoneyTextBoxControl).Clear()
			End If
		Next
		txtSubTax.Clear()
		txtRate.Clear()
		txtSubTotal.Clear()
		txtTotalTax.Clear()
		txtGrandTotal.Clear()

		txtUnit.Text = ""
		grdMain.ClearGrid()
		grdItems.ClearGrid()
	End Sub

#End Region

#Region "Enable Disable Fields"

	''' <summary>
	''' Recomputes the state of every control from Mode, _IsDirty, the user's special-character
	''' setting and the item pointer, so it is meant to be called again after any of those change.
	''' </summary>
	Private Sub EnableDisableFields()
		' With no items displayed there is nothing to save, so the dirty flag is forced off, which
		' keeps Save disabled below.
		If CurrentCO.ItemDisplayedCount = 0 Then
			_IsDirty = False
		End If
		' Calculated total fields are skipped when tabbing in every mode.
		txtSubTax.TabStop = False
		txtRate.TabStop = False
		txtSubTotal.TabStop = False
		txtTotalTax.TabStop = False
		txtGrandTotal.TabStop = False
		txtItem.TabStop = False
		txtTotalCost.TabStop = False


		'*******************************************************************************************************
		'ENABLE/DISABLE CONTROLS
		'*******************************************************************************************************
		'Setup Save Menu and toolbar  
		If Mode = DATA_FORM_MODE.INQUIRY_MODE Then
			' In inquiry mode, Save and Process Description are disabled whatever the dirty flag
			' says.
			mnuSave.Enabled = False
			tsbSave.Enabled = False
			mnuProcessDesc.Enabled = False
		Else
			If _IsDirty = True Then
				mnuSave.Enabled = True
				tsbSave.Enabled = True
			Else
				mnuSave.Enabled = False
				tsbSave.Enabled = False
			End If
			' Process Description is offered only when the user's special text character is
			' non-blank after trimming.
			If _USERSEC_PXENCM.SpecialTextCharacter.Trim <> "" Then
				mnuProcessDesc.Enabled = True
			Else
				mnuProcessDesc.Enabled = False
			End If
		End If

		'Disable editting controls that are not editted on this form

		cboPrint.Editable = False
		' Item fields are read-only on this form in every mode. Only txtDesc becomes editable, and
		' only outside inquiry mode.
		cboDiscountFlag.Editable = False
		txtDiscountPercent.Editable = False
		txtDiscountAmount.Editable = False
		cboSplit.Editable = False
		txtQuantity.Editable = False
		txtUnit.Editable = False
		txtUnitCost.Editable = False
		cboTax.Editable = False
		txtStockNum.Editable = False
		cboFA.Editable = False

		cboPrint.TabStop = False
		cboDiscountFlag.TabStop = False
		txtDiscountPercent.TabStop = False
		txtDiscountAmount.TabStop = False
		cboSplit.TabStop = False
		txtQuantity.TabStop = False
		txtUnit.TabStop = False
		txtUnitCost.TabStop = False
		cboTax.TabStop = False
		txtStockNum.TabStop = False
		cboFA.TabStop = False

		'*******************************************************************************************************
		'GRID ENABLE DISABLE STATEMENTS
		'*******************************************************************************************************

		grdMain.TabStop = False

		If Mode = DATA_FORM_MODE.INQUIRY_MODE Then
			txtDesc.Editable = False
			txtDesc.TabStop = False
		Else
			txtDesc.Editable = True
			txtDesc.TabStop = True
		End If

		'*******************************************************************************************************
		'ENABLES / DISABLES NAVIGATION CONTROLS
		'*******************************************************************************************************
		mnuFirst.Enabled = False
		' First and Previous start disabled and are turned on only when items exist and the
		' pointer is not on the first valid item. For example, with the pointer on the first valid
		' item, both stay off.
		tsbFirst.Enabled = False
		mnuPrevious.Enabled = False
		tsbPrevious.Enabled = False
		If CurrentCO.ItemCount > 0 Then
			If ItemPointer = CurrentCO.FirstValidItem Then
			Else
				mnuFirst.Enabled = True
				tsbFirst.Enabled = True
				mnuPrevious.Enabled = True
				tsbPrevious.Enabled = True
			End If
		End If

		' Next and Last follow the same rule against the last valid item. With a single item, all
		' four buttons stay disabled.
		mnuNext.Enabled = False
		tsbNext.Enabled = False
		mnuLast.Enabled = False
		tsbLast.Enabled = False
		If CurrentCO.ItemCount > 0 Then
			If ItemPointer = CurrentCO.LastValidItem Then
			Else
				mnuNext.Enabled = True
				tsbNext.Enabled = True
				mnuLast.Enabled = True
				tsbLast.Enabled = True
			End If
		End If


		'Disable Grids

		grdMain.TabStop = False
		cboDiscountFlag.TabStop = False
		txtDiscountPercent.TabStop = False
		txtDiscountAmount.TabStop = False

		' Both panels are first blended into the group background. In update or add mode, one of
		' them is then highlighted in silver with a black border: the discount panel when
		' DiscountMode is set, otherwise the items panel.
		pnlItems.BackColor = Me.grpItem.BackColor
		pnlItems.BorderColor = Me.grpItem.BackColor
		pnlDiscount.BackColor = Me.grpItem.BackColor
		pnlDiscount.BorderColor = Me.grpItem.BackColor
		If Mode = DATA_FORM_MODE.UPDATE_MODE Or Mode = DATA_FORM_MODE.ADD_MODE Then
			If DiscountMode = True Then
				pnlItems.BackColor = Me.grpItem.BackColor
				pnlItems.BorderColor = Me.grpItem.BackColor
				pnlDiscount.BackColor = Color.Silver
				pnlDiscount.BorderColor = Color.Black
			Else
				pnlItems.BackColor = Color.Silver
				pnlItems.BorderColor = Color.Black
				pnlDiscount.BackColor = Me.grpItem.BackColor
				pnlDiscount.BorderColor = Me.grpItem.BackColor
			End If
		End If

		' Forces an immediate repaint so the new enabled states and panel colours show at once.
		Me.Refresh()
	End Sub

#End Region

#Region "Description Field"

	''' <summary>
	''' Sizes and places the description box and its labels for the configured description length
	''' and the saved size choice ("1", "2" or "3"). Any other value leaves the menu checks and the
	''' scaled-view adjustments untouched.
	''' </summary>
	Private Sub ResizeDescriptionField()
		Dim intNumChars As Integer
		Dim strCommentTest As String
		Try
			' The helpers set absolute positions first, so the offsets added further down do not
			' accumulate across repeated calls.
			txtDesc.Font = GetCommentFontSize(Me.frmChangeDescriptionDesc)
			txtDesc.Size = GetCommentSize(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, Me.frmChangeDescriptionDesc)
			lblLinesRemaining.Location = GetLinesRemainingLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, Me.frmChangeDescriptionDesc)
			lblDescription.Location = GetDescLabelLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, Me.frmChangeDescriptionDesc)
			txtDesc.Location = GetDescriptionLocation(UserSecurityManager.USERSEC_PODESLEN.DescriptionLength, Me.frmChangeDescriptionDesc)
			' The size menu's check marks mirror the saved setting.
			Select Case frmChangeDescriptionDesc
				Case Is = "1"
					mnuSmall.Checked = True
					mnuMedium.Checked = False
					mnuLarge.Checked = False
				Case Is = "2"
					mnuSmall.Checked = False
					mnuMedium.Checked = True
					mnuLarge.Checked = False
				Case Is = "3"
					mnuSmall.Checked = False
					mnuMedium.Checked = False
					mnuLarge.Checked = True
			End Select

			' Failures here are swallowed, leaving the helper-computed layout in place. The outer
			' Catch likewise hides helper failures, so the layout may be only partly applied.
			Try

				' At 125% view, the width comes from measuring a string of DescriptionLength zeros
				' in the box's current font. This must happen after the Font has been set above.
				If _ViewSizeIs125 = True Then
					Select Case frmChangeDescriptionDesc
						Case Is = "1"
							intNumChars = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
							strCommentTest = New String("0"c, intNumChars)
							Dim aSize As SizeF
							Dim Width As Integer
							' The Using block disposes the Graphics object after the measurement.
							Using g As Graphics = txtDesc.CreateGraphics
								aSize = g.MeasureString(strCommentTest, txtDesc.Font)
							End Using
							' Rounding up keeps a fractional measured width from cutting off the
							' last character.
							Width = CInt(Math.Ceiling(aSize.Width))
							' Padding for size 1 shrinks as the length grows. Length 45 gives
							' width plus 6, length 55 gives plus 2, and length 60 gives the bare
							' width.
							If UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 50 Then
								txtDesc.Width = Width + 6
							Else
								If UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 59 Then
									txtDesc.Width = Width + 2
								Else
									txtDesc.Width = Width
								End If
							End If


							' Each offset is applied to the position the helpers just set,
							' shifting the box right and down.
							txtDesc.Location = New Point(txtDesc.Location.X + 30, txtDesc.Location.Y + 30)
							' The label is aligned to the box's new X, so this must follow the
							' move above.
							lblDescription.Location = New Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
							' The lines-remaining label takes the description label's new Y, so
							' both sit on one row.
							lblLinesRemaining.Location = New Point(lblLinesRemaining.Location.X + 45, lblDescription.Location.Y)
						Case Is = "2"
							intNumChars = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
							strCommentTest = New String("0"c, intNumChars)
							Dim aSize As SizeF
							Dim Width As Integer
							Using g As Graphics = txtDesc.CreateGraphics
								aSize = g.MeasureString(strCommentTest, txtDesc.Font)
							End Using
							Width = CInt(Math.Ceiling(aSize.Width))
							' For size 2, lengths under 50 get 15 pixels of padding and longer
							' ones get 10.
							If UserSecurityManager.USERSEC_PODESLEN.DescriptionLength < 50 Then
								txtDesc.Width = Width + 15
							Else
								txtDesc.Width = Width + 10
							End If


							txtDesc.Location = New Point(txtDesc.Location.X + 40, txtDesc.Location.Y + 30)
							lblDescription.Location = New Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
							lblLinesRemaining.Location = New Point(lblLinesRemaining.Location.X + 80, lblDescription.Location.Y)
						Case Is = "3"
							intNumChars = UserSecurityManager.USERSEC_PODESLEN.DescriptionLength
							strCommentTest = New String("0"c, intNumChars)
							Dim aSize As SizeF
							Dim Width As Integer
							Using g As Graphics = txtDesc.CreateGraphics
								aSize = g.MeasureString(strCommentTest, txtDesc.Font)
							End Using
							Width = CInt(Math.Ceiling(aSize.Width))
							' Size 3 always adds 15 pixels and, unlike sizes 1 and 2, does not
							' shift the box horizontally.
							txtDesc.Width = Width + 15
							txtDesc.Location = New Point(txtDesc.Location.X, txtDesc.Location.Y + 30)
							lblDescription.Location = New Point(txtDesc.Location.X, lblDescription.Location.Y + 25)
							lblLinesRemaining.Location = New Point(lblLinesRemaining.Location.X + 80, lblDescription.Location.Y)
					End Select
				End If

			Catch ex As Exception
			End Try
		Catch ex As Exception

		End Try

	End Sub
#End Region

#Region "Load and Save Settings"
	''' <summary>
	''' Restores the saved description size, defaulting to "1", and applies it before the general
	''' form settings are loaded.
	''' </summary>
	Private Sub LoadSettings()
		'Open User Settings
		frmChangeDescriptionDesc = SettingValue("GENERAL", "frmChangeDescriptionDesc", "1")
		' ResizeDescriptionField reads the value assigned just above, so the two lines must stay
		' in this order.
		Call ResizeDescriptionField()
		'Load global settings
		LoadFormSettings(Me, 913, 780, "")
	End Sub

	''' <summary>
	''' Queues the description size, commits the queued settings with UpdateSettings, then stores
	''' the form layout and each grid's layout under its own name.
	''' </summary>
	Private Sub SaveSettings()
		'Add custom user settings
		AddSettingsUpdate("GENERAL", "frmChangeDescriptionDesc", Me.frmChangeDescriptionDesc, "frmChangeDescriptionDesc", False)
		'Save settings
		UpdateSettings()

		'Save global settings
		SaveFormSettings(Me, "")
		' Each grid is saved under a distinct key, so the two grid layouts are kept apart.
		SaveGridSettings(grdItems, True, True, True, "frmChangeDescriptionItems")
		SaveGridSettings(grdMain, True, True, True, "frmChangeDescriptionMain")
	End Sub
#End Region

#Region "Load Drop Downs"

	''' <summary>
	''' Builds each lookup as a two-column DataTable and binds it to its combo, with Key as the
	''' stored value and Description as the shown text.
	''' </summary>
	Private Sub LoadDropDowns()
		Dim DR As System.Data.DataRow
		'Print DropDowns
		With _dtPrint
			' Clear removes only the rows. The columns are added here, so each table must start
			' with no columns; a second call would add "Key" again and raise a duplicate-column
			' error.
			.Clear()
			.Columns.Add("Key", System.Type.GetType("System.String"))
			.Columns.Add("Description", System.Type.GetType("System.String"))

			'Defines the rows for the ListTypes table
			DR = .NewRow
			DR.Item("Key") = "Y"
			DR.Item("Description") = "Yes"
			.Rows.Add(DR)
			DR = .NewRow
			DR.Item("Key") = "N"
			DR.Item("Description") = "No"
			.Rows.Add(DR)
			DR = .NewRow
			DR.Item("Key") = "D"
			DR.Item("Description") = "Display Only"
			.Rows.Add(DR)
			DR = .NewRow
			DR.Item("Key") = "S"
			DR.Item("Description") = "Ship/Freight"
			.Rows.Add(DR)
		End With
		' The combo is bound after its rows exist, and index 0 selects the first row, so Print
		' defaults to "Yes".
		With cboPrint
			.Clear()
			.DataSource = _dtPrint
			.ValueMember = "Key"
			.DisplayMember = "Description"
			Try
				.SelectedIndex = 0
			Catch ex As Exception

			End Try
		End With

		'Discount Flags
		With _dtDiscount
			.Clear()
			.Columns.Add("Key", System.Type.GetType("System.String"))
			.Columns.Add("Description", System.Type.GetType("System.String"))

			'Defines the rows for the ListTypes table
			DR = .NewRow
			DR.Item("Key") = "N"
			DR.Item("Description") = "No Discount"
			.Rows.Add(DR)
			DR = .NewRow
			DR.Item("Key") = "G"
			DR.Item("Description") = "Global Discount"
			.Rows.Add(DR)
			DR = .NewRow
			DR.Item("Key") = "P"
			DR.Item("Description") = "Item Percentage"
			.Rows.Add(DR)
			DR = .NewRow
			DR.Item("Key") = "D"
			DR.Item("Description") = "Item Dollar"
			.Rows.Add(DR)
		End With
		With cboDiscountFlag
			.Clear()
			.DataSource = _dtDiscount
			.ValueMember = "Key"
			.DisplayMember = "Description"
			Try
				.SelectedIndex = 0
			Catch ex As Exception

			End Try
		End With

		'Split 
		With _dtSplit
			.Clear()
			.Columns.Add("Key", System.Type.GetType("System.String"))
			.Columns.Add("Description", System.Type.GetType("System.String"))

			'Defines the rows for the ListTypes table
			DR = .NewRow
			' A blank first row makes the default split selection empty.
			DR.Item("Key") = ""
			DR.Item("Description") = ""
			.Rows.Add(DR)
			DR = .NewRow
			DR.Item("Key") = "CP"
			DR.Item("Description") = "Calculate Percentage"
			.Rows.Add(DR)
			' Special split choices and per-account lines are listed only when the item has more
			' than one account.
			If CurrentCO.ItemNumberOfAccounts > 1 Then
				DR = .NewRow
				DR.Item("Key") = "SP"
				DR.Item("Description") = "Special Percentage"
				.Rows.Add(DR)
				DR = .NewRow
				DR.Item("Key") = "SD"
				DR.Item("Description") = "Special Dollar"
				.Rows.Add(DR)
				Dim CAX As Integer = 0
				Dim CAL As String = ""
				' One row is added per element of AccountClassInfo. The key is the one-based
				' position padded to two digits: element 0 gives "01" and element 9 gives "10".
				For CAX = 0 To UBound(CurrentCO.AccountClassInfo)
					DR = .NewRow
					CAL = CType(CAX + 1, String).PadLeft(2, CType("0", Char))
					DR.Item("Key") = CAL
					DR.Item("Description") = "Account Line " & CAL
					.Rows.Add(DR)
				Next
			End If
		End With
		With cboSplit
			.Clear()
			.DataSource = _dtSplit
			.ValueMember = "Key"
			.DisplayMember = "Description"
			Try
				.SelectedIndex = 0
			Catch ex As Exception

			End Try
		End With

		'Tax DropDowns
		With _dtTax
			.Clear()
			.Columns.Add("Key", System.Type.GetType("System.String"))
			.Columns.Add("Description", System.Type.GetType("System.String"))

			'Defines the rows for the ListTypes table
			DR = .NewRow
			' Tax and fixed-asset lists also start with a blank row, so their default is no
			' selection.
			DR.Item("Key") = ""
			DR.Item("Description") = ""
			.Rows.Add(DR)
			DR = .NewRow
			DR.Item("Key") = "Y"
			DR.Item("Description") = "Yes"
			.Rows.Add(DR)
			DR = .NewRow
			DR.Item("Key") = "N"
			DR.Item("Description") = "No"
			.Rows.Add(DR)
		End With
		With cboTax
			.Clear()
			.DataSource = _dtTax
			.ValueMember = "Key"
			.DisplayMember = "Description"
			Try
				.SelectedIndex = 0
			Catch ex As Exception

			End Try
		End With

		'Fixed Asset Lookups
		With _dtFA
			.Clear()
			.Columns.Add("Key", System.Type.GetType("System.String"))
			.Columns.Add("Description", System.Type.GetType("System.String"))

			'Defines the rows for the ListTypes table
			DR = .NewRow
			DR.Item("Key") = ""
			DR.Item("Description") = ""
			.Rows.Add(DR)
			DR = .NewRow
			DR.Item("Key") = "Y"
			DR.Item("Description") = "Yes"
			.Rows.Add(DR)
			DR = .NewRow
			DR.Item("Key") = "N"
			DR.Item("Description") = "No"
			.Rows.Add(DR)
		End With
		With cboFA
			.Clear()
			.DataSource = _dtFA
			.ValueMember = "Key"
			.DisplayMember = "Description"
			Try
				.SelectedIndex = 0
			Catch ex As Exception

			End Try
		End With
	End Sub
#End Region

#Region "Set Up Status Strips"

	''' <summary>
	''' Creates the status strip manager for this form, builds its panels in edit-panel style for
	''' the current Mode, keeps the message panel for custom drawing and hooks its Paint event.
	''' </summary>
	Private Sub setUpStatusStrips()
		' Set up the base status strip manager object 
		_SSManager = New TELTANORStatusStripManager(CType(Me, System.Windows.Forms.Form))

		' Build the status bar 
		_SSManager.SetUpStatusStrips(True, True, True, False, True, _
			True, True, True, True, TELTANORStatusStripMode.EditPanel, _
			Mode)
		' Set up references to controls 
		_tslEmployee = _SSManager.MessagePanel

		' Set up the paint events for panels with graphics drawn 
		AddHandler _tslEmployee.Paint, AddressOf PaintMessagePanel

		'Add the status strip to the front of all the panels
		ssStatus.BringToFront()

	End Sub

	''' <summary>
	''' Fills the message panel light blue and writes the FY, RQ, PO and vendor texts from left to
	''' right. Each text starts at x=5 or 4 pixels after the previous one; for example, an FY text
	''' 40 pixels wide puts RQ at x=49.
	''' </summary>
	Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
		' Declare our colors, solid brush and some objects to make coding easier 
		Dim aColor As System.Drawing.Color = System.Drawing.Color.LightBlue
		Dim aSolidBrush As System.Drawing.SolidBrush
		Dim fColor As System.Drawing.Color = System.Drawing.Color.Black
		Dim fSolidBrush As System.Drawing.SolidBrush
		aSolidBrush = New SolidBrush(aColor)
		fSolidBrush = New SolidBrush(fColor)

		' set up variables 
		Dim strFY As String = ""
		Dim strPONumber As String = ""
		Dim strRQNumber As String = ""

		Dim strFYSize As SizeF
		Dim strPONumberSize As SizeF
		Dim strRQNumberSize As SizeF
		Dim strVENNumberSize As SizeF
		Dim strLeft As Single

		Dim strTH1 As String

		strTH1 = ""

		' In add mode, all four texts stay empty, so only the background is drawn.
		If Mode <> DATA_FORM_MODE.ADD_MODE Then

			Try
				' The texts are filled only when a requisition number exists. Any exception leaves
				' them empty rather than stopping the paint.
				If IsNothing(CurrentCO.ReqNumber) = False Then
					'RQ Features
					strFY = "FY: " & CurrentCO.Year
					strRQNumber = "RQ: " & CurrentCO.ReqNumber

					' A PO number of "000000" after trimming is shown as "n/a".
					If CurrentCO.PONumber.Trim <> "000000" Then
						strPONumber = "PO: " & CurrentCO.PONumber
					Else
						strPONumber = "PO: n/a"
					End If
					strTH1 = CurrentCO.DisplayVendorString

				End If
			Catch ex As Exception

			End Try
		End If

		' Draw the colors and words into the status bar 
		With _tslEmployee
			e.Graphics.FillRectangle(aSolidBrush, .ContentRectangle)
			strFYSize = e.Graphics.MeasureString(strFY, _tslEmployee.Font)
			strPONumberSize = e.Graphics.MeasureString(strPONumber, _tslEmployee.Font)
			strRQNumberSize = e.Graphics.MeasureString(strRQNumber, _tslEmployee.Font)
			strVENNumberSize = e.Graphics.MeasureString(strTH1, _tslEmployee.Font)

			strLeft = 5
			' The Y value centres each text vertically by splitting the spare height equally above
			' and below.
			e.Graphics.DrawString(strFY, _tslEmployee.Font, fSolidBrush, strLeft, (.ContentRectangle.Height - strFYSize.Height) / 2)
			strLeft = strLeft + strFYSize.Width + 4

			e.Graphics.DrawString(strRQNumber, _tslEmployee.Font, fSolidBrush, strLeft, (.ContentRectangle.Height - strPONumberSize.Height) / 2.0!)
			strLeft = strLeft + strRQNumberSize.Width + 4


			e.Graphics.DrawString(strPONumber, _tslEmployee.Font, fSolidBrush, strLeft, (.ContentRectangle.Height - strRQNumberSize.Height) / 2.0!)
			strLeft = strLeft + strPONumberSize.Width + 4


			e.Graphics.DrawString(strTH1, _tslEmployee.Font, fSolidBrush, strLeft, (.ContentRectangle.Height - strVENNumberSize.Height) / 2.0!)

		End With
		' The brushes are created on every paint, so they are disposed here.
		aSolidBrush.Dispose()
		fSolidBrush.Dispose()
		' The caption and the menu and toolbar z-order are reapplied on every repaint of this
		' panel.
		SetupFormCaption(Me, "Change Description", UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")
		Me.Controls.SetChildIndex(mnuMain, 5)
		Me.Controls.SetChildIndex(tsMain, 4)

		' In override mode, the access-mode panel text gains an " - Override Mode" suffix after
		' the mode name.
		If _booOverrideMode = True Then
			_SSManager.DataAccessModePanel.Text = _Mode.ToString & " - " & "Override Mode"
		End If

	End Sub

#End Region
End Class
