' Repairs a lost route for a requisition by running one server command twice: first to verify,
' then to update. Saving calls RepairRoute in verify mode. That call builds a fixed-width request,
' sends it through the shared socket proxy, and pumps UI messages until ProcessRepairRoute or
' HandleTimeout clears the shared _IsProcessing flag. The series, sequence and suffix numbers that
' the verify reply returns are then sent back in update mode. The form's size and position
' settings are loaded on open and saved on close.
Imports TELTANORSystem.ObjectBase
Imports System
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports System.Windows.Forms
Imports TELTANORSystem

Public Class frmRepairRoute

	Private Shared _SearchSocket As TELTANORSocketProxy
	Dim _intRecordCount As Integer = 0
	Dim _SSManager As TELTANORStatusStripManager
	Dim _tslStatus As ToolStripStatusLabel

	''' <summary>
	''' Holds the most recent server reply. It is reset at the start of each RepairRoute call,
	''' filled by ProcessRepairRoute, and read by tsbSave_Click to feed the update call.
	''' </summary>
	Dim _DbReturnData As RepairRouteData
	''' <summary>
	''' Fields are fixed slices of the reply text: a one-character fix type followed by three
	''' two-character numbers.
	''' </summary>
	Structure RepairRouteData
		Dim TypeOfFix As String
		Dim SeriesNumber As String
		Dim SequenceNumber As String
		Dim SuffixNumber As String
		Dim ErrorMessage As String
	End Structure

	Private Sub frmRepairRoute_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		SaveCustomSettings.SaveFormSettings(CType(Me, Form), "")
	End Sub

	Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		SetupIcons()
		setUpStatusStrips()
		SaveCustomSettings.LoadFormSettings(CType(Me, Form), 400, 225, "")
	End Sub

	Private Sub txtReqNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReqNumber.TextChanged
		Call DisplayStatus("")
	End Sub

	Private Sub tsbSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click, tsbSave.Click
		' The wait cursor doubles as a busy guard, because DoEvents inside RepairRoute lets new
		' clicks arrive while a request is still pending.
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			Me.Cursor = Cursors.WaitCursor
			' Verify must run first, since the update call needs the series, sequence and suffix
			' numbers that the verify reply supplies.
			If Not RepairRoute(False) Then
				MsgBox(_DbReturnData.ErrorMessage, , "Purchase Orders/Requisitions")
				Call DisplayStatus("Verify failed")
				Exit Sub
			End If
			Call DisplayStatus("Verify successful")
			If Not RepairRoute(True, _DbReturnData.SeriesNumber, _DbReturnData.SequenceNumber, _DbReturnData.SuffixNumber) Then
				MsgBox(_DbReturnData.ErrorMessage, , "Purchase Orders/Requisitions")
				Call DisplayStatus("Update failed")
			Else
				Call DisplayStatus("Update successful")
			End If
			EnableDisableFields()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub tsbClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click, tsbClose.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			Me.Cursor = Cursors.WaitCursor
			Me.Close()
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub tsbPrintScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrintScreen.Click, mnuPrint.Click
		If Me.Cursor = Cursors.WaitCursor Then Exit Sub
		Try
			Me.Cursor = Cursors.WaitCursor
			TELTANORFormPrinter.PrintForm(CType(Me, Form), True, True)
		Catch ex As Exception
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub EnableDisableFields()
		Try
			' A security flag of "R" leaves saving disabled; any other value enables it.
			If __GlobalSecurityFlag = "R" Then
				mnuSave.Enabled = False
				tsbSave.Enabled = False
			Else
				mnuSave.Enabled = True
				tsbSave.Enabled = True
			End If
		Catch ex As Exception
		End Try
	End Sub

	Private Sub setUpStatusStrips()
		_SSManager = New TELTANORStatusStripManager(CType(Me, Form))
		_SSManager.SetUpStatusStrips(True, False, True, False, False, False, True, True, True, TELTANOREnumerations.TELTANORStatusStripMode.Standard, TELTANOREnumerations.DATA_FORM_MODE.EDIT)
		_tslStatus = _SSManager.MessagePanel
		' Every repaint of the message panel resets the window title.
		AddHandler _tslStatus.Paint, AddressOf PaintMessagePanel
	End Sub

	Private Sub PaintMessagePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
		Dim msg As String
		msg = "Repair Lost Route"
		Me.Text = msg
	End Sub

	Private Sub DisplayStatus(ByVal msg As String)
		_tslStatus.Text = msg
	End Sub

	Private Sub SetupIcons()
		Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
		mnuSave.ToolTipText = "Save"
		mnuSave.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap, System.Drawing.Image)
		mnuExit.ToolTipText = "Close [F12]"
		mnuExit.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap, System.Drawing.Image)
		mnuPrint.ToolTipText = "Print this Form [F11]"
		mnuPrint.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap, System.Drawing.Image)
		tsbSave.ToolTipText = "Save [F9]"
		tsbSave.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap, System.Drawing.Image)
		tsbClose.ToolTipText = "Close [F12]"
		tsbClose.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap, System.Drawing.Image)
		tsbPrintScreen.ToolTipText = "Print this Form [F11]"
		tsbPrintScreen.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap, System.Drawing.Image)
	End Sub

	''' <summary>
	''' Returns True when the reply left ErrorMessage blank. The optional numbers matter only when
	''' Update is True.
	''' </summary>
	Private Function RepairRoute(ByVal Update As Boolean, Optional ByVal SeriesNumber As String = "", Optional ByVal SequenceNumber As String = "", Optional ByVal SuffixNumber As String = "") As Boolean
		_DbReturnData = New RepairRouteData
		_DbReturnData = Nothing
		Dim cmi As ServerCommandInfo
		Dim ex As Exception
		Dim FullRequisitionNumber As String = ""
		Try
			' Builds a 40-character request. Positions 1-3 hold the user number and 4-7 the year.
			' Positions 8-13 hold the requisition number, zero-padded, so "123" becomes "000123".
			' Position 14 holds the Y/N update flag, and positions 15-20 hold the three
			' two-character numbers. Because the Mid statement never lengthens the string, an
			' entry longer than its slot is cut off.
			FullRequisitionNumber = Space(40)
			Mid(FullRequisitionNumber, 1, 3) = TELTANORClass.UserDiNo.PadLeft(3, "0"c)
			Mid(FullRequisitionNumber, 4, 4) = getFullYear(EntryPoint._mainForm.QueueCurrentYear)
			Mid(FullRequisitionNumber, 8, 6) = txtReqNumber.Text.PadLeft(6, "0"c)
			If Update Then
				Mid(FullRequisitionNumber, 14, 1) = "Y"
				' A blank value leaves spaces in its slot.
				If SeriesNumber.Trim <> "" Then
					Mid(FullRequisitionNumber, 15, 2) = SeriesNumber
				End If
				If SequenceNumber.Trim <> "" Then
					Mid(FullRequisitionNumber, 17, 2) = SequenceNumber
				End If
				If SuffixNumber.Trim <> "" Then
					Mid(FullRequisitionNumber, 19, 2) = SuffixNumber
				End If

			Else
				Mid(FullRequisitionNumber, 14, 1) = "N"
			End If
		Catch ex
		End Try
		' Waits for any other request to release the shared flag before claiming it for this one.
		While _IsProcessing
			Application.DoEvents()
		End While
		_IsProcessing = True

		' Handlers are attached for this request only and removed after the wait. Without that,
		' later replies on the shared callback object would keep reaching this form.
		EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
		EntryPoint._SCB.ResetRecords()
		EntryPoint._SCB.SuppressStatus = False
		AddHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRepairRoute
		AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
		_SearchSocket = EntryPoint._MySocketProxy

		_SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
		' Command "03" with option "16" is the pair that ProcessRepairRoute filters on.
		cmi = New ServerCommandInfo(_SearchSocket.TaskInfo, "03", "16", "00", "N", FullRequisitionNumber)
		With _SearchSocket
			.CommandInfo = cmi
			.SendCommand(.TaskInfo, .CommandInfo)
		End With
		' Blocks here until a final status or a timeout clears the flag.
		While _IsProcessing
			Application.DoEvents()
		End While
		Try
			RemoveHandler EntryPoint._SCB.NotifyProcessCommand, AddressOf ProcessRepairRoute
			RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
		Catch ex
		End Try
		If _DbReturnData.ErrorMessage.Trim = "" Then
			Return True
		Else
			Return False
		End If

	End Function

	Private Sub ProcessRepairRoute(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
		Dim ex As Exception
		' Replies to any other command are ignored.
		If MH.strCmd = "03" And MH.strOption = "16" Then
			Select Case MH.strStatus
				' Statuses "01" and "02" keep the wait going. Status "03" ends it normally. Status
				' "04" and every other status end it and store strInfo as the error.
				Case "01"
					_IsProcessing = True

				Case "02"
					_IsProcessing = True
					Try
						' Example: a reply of "A010203" gives fix type "A", series "01", sequence
						' "02" and suffix "03".
						_DbReturnData.TypeOfFix = Mid(strInfo, 1, 1)
						_DbReturnData.SeriesNumber = Mid(strInfo, 2, 2)
						_DbReturnData.SequenceNumber = Mid(strInfo, 4, 2)
						_DbReturnData.SuffixNumber = Mid(strInfo, 6, 2)
						_DbReturnData.ErrorMessage = ""
					Catch ex
					End Try

				Case "03"
					_IsProcessing = False

				Case "04"
					_IsProcessing = False
					_DbReturnData.ErrorMessage = strInfo

				Case Else
					_IsProcessing = False
					_DbReturnData.ErrorMessage = strInfo

			End Select
		End If
	End Sub

	Private Sub HandleTimeout(ByVal sender As Object)
		'necessary for cleaning up the loading process -- server timeout can wreak havoc on this process
		Try
			RemoveHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessRepairRoute
		Catch e As Exception

		End Try
		Try
			RemoveHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout
		Catch e As Exception

		End Try

		' Clearing the flag releases the wait loop in RepairRoute, which then returns a result
		' based on whatever error text is stored.
		_IsProcessing = False
		DisplayStatus("Server timed out")
		Try
			TELTANORGlobal.CloseProgress()
		Catch ex As Exception
		End Try
	End Sub

End Class
