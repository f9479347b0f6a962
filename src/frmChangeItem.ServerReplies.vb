' Turns the server's replies to a message-library select into rows of _dtMessages and a parallel
' key list in _browseMessages. A "01" status resets the table and array, each "02" batch appends
' parsed records, and "03", "04" or any other status ends the exchange by unhooking the handlers
' from _SCB and clearing _IsProcessing. HandleTimeout ends the exchange the same way when no reply
' comes. Once unhooked, no further replies reach this form until the handlers are attached again.
Option Strict Off
Option Explicit On

Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase

Imports System.Data.SqlClient
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy

Partial Public Class frmChangeItem
	Inherits System.Windows.Forms.Form

#Region " Message Browse Items "

#End Region


#Region " ProcessDatabaseReturn "
	Private Sub ProcessDatabaseReturn(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As ServerRequestStatus)
		Dim strTemp As String
		Dim i As Integer
		Dim x As Integer

		Dim lngRecSize As Integer
		Dim intNumRecs As Integer

		lngRecSize = CInt(MH.strRec_Size)
		intNumRecs = CInt(MH.strNum_Recs)

		'Data Was Returned

		Select Case MH.strCmd
			Case "13"
				Select Case MH.strOption
					Case "03"
						'select statement return
						Select Case MH.strStatus
							Case "01" 'hasdata
								_IsProcessing = True

								With _dtMessages
									.Clear()

									Try
										' The columns and key are created only on the first "01";
										' on later ones Add throws because they exist, and the
										' empty Catch keeps the existing schema.
										_dtMessages.Columns.Add("MsgId", Type.GetType("System.String"))
										_dtMessages.Columns.Add("Text", Type.GetType("System.String"))
										_dtMessages.PrimaryKey = New DataColumn() {_dtMessages.Columns("MsgId")}
										_dtMessages.CaseSensitive = True
									Catch ex As Exception
									End Try

									' A blank placeholder row goes in first; it is not counted in
									' _browseMessages.
									Dim row1 As DataRow = .NewRow
									row1("MsgId") = ""
									row1("Text") = ""
									.Rows.Add(row1)
								End With

								' Starting at -1 makes the first stored key land at index 0,
								' overwriting the empty slot ReDim leaves.
								_RecordPointer = -1
								ReDim _browseMessages(0)

							Case "02" ' more data
								If intNumRecs > 0 Then

									Dim intOffSet As Integer = 0
									Dim intStart As Integer = 1

									For x = 1 To intNumRecs

										Dim db As New D_MSG_LIBRARY("Initialize")
										' Records are fixed width and Mid is 1-based, so with a
										' size of 100 records start at 1, 101, 201 and so on.
										db = db.FromString(Mid(strInfo, intStart, lngRecSize), _MySocketProxy.ServerDataType)

										With _dtMessages
											If db.MsgId.Trim() <> "" Then
												Dim row As DataRow = .NewRow
												row("MsgId") = db.MsgId

												Dim i2 As Integer
												Dim TMS As String
												TMS = ""
												Dim LastLine As Integer
												LastLine = 0

												For i2 = 0 To 9
													If db.MsgTxt(i2).Trim() <> "" Then
														LastLine = i2
													End If
												Next i2

												For i2 = 0 To LastLine
													If i2 = LastLine Then
														TMS = TMS & db.MsgTxt(i2)
													Else
														TMS = TMS & db.MsgTxt(i2)
														TMS = TMS & vbCrLf
													End If
												Next i2

												row("Text") = TMS

												Try
													' A duplicate MsgId breaks the primary key and
													' throws before the pointer moves, so the key array
													' stays in step with the added rows.
													.Rows.Add(row)

													_RecordPointer = _RecordPointer + 1
													ReDim Preserve _browseMessages(_RecordPointer)

													'this array is the list of key
													_browseMessages(_RecordPointer) = db.MsgId

												Catch ex As Exception
													Err.Clear()
													MsgBox("Error adding message from library.")
												End Try

											End If

										End With

										intStart = intStart + lngRecSize
									Next x

								End If

							Case "03"
								DisplayStatus("")
								remDatabaseEventHandles()
								_IsProcessing = False

							Case "04"  'end of file
								DisplayStatus("")
								remDatabaseEventHandles()
								_IsProcessing = False

							Case Else
								DisplayStatus("Unknown error ocurred..")
								remDatabaseEventHandles()
								_IsProcessing = False

						End Select

					Case Else
				End Select

			Case Else
		End Select
	End Sub
#End Region




#Region " Remove Event Handles "
	Private Sub remDatabaseEventHandles()
		Try
			RemoveHandler _SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
			RemoveHandler _SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
		Catch ex As Exception
		End Try
	End Sub
#End Region

#Region " HandleTimeout "
	Private Sub HandleTimeout(sender As Object)
		Try
			RemoveHandler _SCB.NotifyProcessCommand, AddressOf Me.ProcessDatabaseReturn
		Catch ex As Exception
		End Try

		Try
			RemoveHandler _SCB.NotifyServerTimeout, AddressOf Me.HandleTimeout
		Catch ex As Exception
		End Try

		' Clears the busy flag just as the end-of-reply statuses do, then hides any progress
		' display.
		_IsProcessing = False

		DisplayStatus("Server timed out")
		Try
			TELTANORGlobal.CloseProgress()
		Catch ex As Exception
		End Try
	End Sub
#End Region

End Class
