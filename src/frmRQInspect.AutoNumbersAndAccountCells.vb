' Sends two server commands to the GLD/GLPXCM task, built from the current requisition's district
' and year, and wires account-class editing in grdMain. Each command waits for _IsProcessing to
' clear, then claims it. It then resets _SCB, attaches the reply and timeout handlers, sends a
' fixed-width command string, and pumps messages until the flag is cleared outside these methods.
' In the grid, HandleAccountClassCellValidating is attached to each account editing control; it
' resolves pseudo codes, validates the account on the server and writes the budget amount into
' column 4. A pseudo code that cannot be resolved records its row in _CurrentGridRow and starts
' tmrGridAcctFocus, whose tick returns the user to column 2 of that row.
Imports System.Threading
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.AccountClassValidator
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass


Partial Public Class frmRQInspect
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Protected Friend Function GetPOAutoNumber() As String()
        Dim astrGetPOAutoNumber() As String = Nothing
        Dim strCmd As String = "" ' rq number ...See Command 06 in Task GLD GLPXCM
        ' District and year are joined and padded to 20 characters; for example, if they come to 6
        ' characters, positions 7 to 20 start blank.
        strCmd = (CurrentReq.District & CurrentReq.Year).PadRight(20, " "c)
        ' The Mid$ statement overwrites one character in place, at position 8 (7 + 1); the
        ' string's length stays 20.
        Mid$(strCmd, 7 + 1, 1) = "Y"
        Dim objCommandInfo As ServerCommandInfo

        '********************************************************
        ' Check call back
        '********************************************************
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        ' Claims the shared flag before anything is sent, so a second request started from a
        ' pumped message waits in its own first loop.
        _IsProcessing = True

        With _SCB

            ' The callback object is reset before each send, so records from an earlier reply are
            ' not mixed into this one.
            .Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
            .ResetRecords()
            .SuppressStatus = False

        End With
        DisplayStatus("Registering Callback Delegate..")
        ' Both handlers are attached to _SCB before the command goes out, so a reply or timeout
        ' that arrives quickly still reaches them.
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        '********************************************************
        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy
        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        objCommandInfo = New ServerCommandInfo(_MySocketProxy.TaskInfo, "04", "06", "00", "Y", strCmd)

        With _SearchSocket

            .CommandInfo = objCommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)

        End With

        DisplayStatus("Query sent waiting for server..")

        ' Nothing in this method clears _IsProcessing, so this loop ends only when other code
        ' reached through the pumped messages clears it.
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        Return astrGetPOAutoNumber

    End Function

    Protected Friend Function GetRQAutoNumber() As String()
        Dim astrGetRQAutoNumber() As String = Nothing
        Dim strCmd As String = "" 'Command 18 in Task GLD/GLPXCM
        Dim objCommandInfo As ServerCommandInfo
        Try
            ' Builds a 55-character blank command, then overwrites positions 1 to 2 with the
            ' district and 3 to 4 with the year.
            strCmd = strCmd.PadRight(55, " "c)
            ' Mid$ replaces at most 2 characters, so a longer district contributes only its first
            ' two characters; any exception here is swallowed and the padded string is sent as it
            ' stands.
            Mid$(strCmd, 1, 2) = CurrentReq.District
            Mid$(strCmd, 3, 2) = CurrentReq.Year
        Catch ex As Exception

        End Try

        '********************************************************
        ' Check call back
        '********************************************************
        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop
        ' The same claim, reset, send and wait sequence as the command 06 request, sharing the
        ' same _IsProcessing flag.
        _IsProcessing = True

        With _SCB

            .Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
            .ResetRecords()
            .SuppressStatus = False

        End With
        DisplayStatus("Registering Callback Delegate..")
        AddHandler _SCB.NotifyProcessCommand, AddressOf ProcessDatabaseReturn
        AddHandler _SCB.NotifyServerTimeout, AddressOf HandleTimeout
        '********************************************************
        DisplayStatus("Sending query to server..")
        _SearchSocket = _MySocketProxy

        _SearchSocket.TaskInfo = New ServerTaskInfo("GLD", "GLPXCM", "GENERAL")
        objCommandInfo = New ServerCommandInfo(_MySocketProxy.TaskInfo, "05", "18", "00", "Y", strCmd)

        With _SearchSocket

            .CommandInfo = objCommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)

        End With

        DisplayStatus("Query sent waiting for server..")

        Do While _IsProcessing
            System.Windows.Forms.Application.DoEvents()
        Loop

        Return astrGetRQAutoNumber

    End Function

    Friend Structure AdditionalAddress

        Dim Name As String
        Dim Address1 As String
        Dim Address2 As String
        Dim Address3 As String
        Dim City As String
        Dim State As String
        Dim Zip As String

    End Structure

    Private Delegate Sub UpdateAcctClassClipText(ByVal clipText As String)
    Private Delegate Sub UpdateVendorTextDelegate(ByVal VendorNumber As String, ByVal VendorAddressNumber As String)

    Private h As Boolean

#End Region

    Private Sub grdMain_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdMain.EditingControlShowing

        Try
            'Setup the account class control for the grid
            Dim ctrlEdit As System.Windows.Forms.Control = e.Control

            ' The type test is exact, so only a TELTANORAccountClassEditingControl itself is
            ' configured here, not a type derived from it.
            If ctrlEdit.GetType Is GetType(TELTANORAccountClassEditingControl) Then
                'Type it to an account control
                Dim ctrlAcct As TELTANORAccountClass = TryCast(ctrlEdit, TELTANORAccountClass)


                If ctrlAcct Is Nothing Then Exit Sub
                'Setup the account class control if its not an account class
                If _ErrorOnPseduoCode Then 'this turns off my short circuit meaning that this cell is in error on a pseduo code...Which is bad
                    'meaning there is an odd condition in which we changed to a pseudo mode and on leaving the editing control the system turns off the lookup mode
                    'This code defeats that action caused by the system hanging on to the edit control from the previous account type. Not a change but the second
                    'entry after the error, that original clear of the error aside, meaning a logic path that relies on the return to the address of the pseudo code
                    If Not ctrlAcct.PseudoMode = True Then
                        ' After a pseudo-code error, a control that is no longer in pseudo mode is
                        ' toggled back and its internal account cleared before the flag is reset,
                        ' so the next entry starts clean.
                        ctrlAcct.ToggleAccountMode()
                        ctrlAcct.ClearInternalAcctForError()
                        _ErrorOnPseduoCode = False
                    End If

                End If
                ' With the user's pseudo-code setting on, an empty control that is not in pseudo
                ' mode is toggled, so a fresh cell starts in pseudo entry.
                If _USERSEC_GUIPURCH.UsePseduoCode Then 'causes the code to expedite the resetting of the error condition
                    Try
                        If ctrlAcct.ClipText.Trim = "" Then
                            If Not ctrlAcct.PseudoMode = True Then
                                ctrlAcct.ToggleAccountMode()
                                _ErrorOnPseduoCode = False
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                End If


                Try
                    ' The grid reuses its editing control across cells, so the handler is removed
                    ' before being added; this keeps it attached only once.
                    RemoveHandler ctrlAcct.Validating, AddressOf HandleAccountClassCellValidating
                Catch exAHInit As Exception
                End Try

                Try
                    AddHandler ctrlAcct.Validating, AddressOf HandleAccountClassCellValidating
                Catch exACNV As Exception
                End Try

                'Initial load, to pick up pseudocodes
                modGlobal.InitialLoadOfAccountClass(ctrlAcct)


            End If
        Catch exVald As Exception
            ' Any failure while setting up the editor leaves the cell with the default behaviour,
            ' without a message.
            Return
        End Try


    End Sub

    Private Sub HandleAccountClassCellValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        ' When code moves the current cell on purpose, validation is skipped entirely and the form
        ' is left enabled.
        If _ProgramMovingToCell = True Then Exit Sub 'If we are moving purposely then let it go

        ' The form stays disabled during the server calls and dialogs below; every exit path
        ' re-enables it.
        Me.Enabled = False

        Try

            Dim thisCell As TELTANORAccountClassEditingControl = TryCast(sender, TELTANORAccountClassEditingControl)
            If thisCell Is Nothing Then
                Me.Enabled = True
                Exit Sub
            End If
            ' Outside pseudo mode, the account typed into column 2 is validated directly, and only
            ' when _booAccountChange is set.
            If thisCell.PseudoMode = False Then

                If _booAccountChange Then 'True if an account has been entered


                    'Handle an account change and the resulting changes on the grid
                    Dim cmbAcct As TELTANORAccountClassEditingControl = thisCell
                    Dim e1 As Integer = cmbAcct.EditingControlRowIndex
                    ' Under Visual Basic string comparison, Nothing equals the empty string, so
                    ' the check below skips both a missing and an empty value.
                    Dim strAcct As String = grdMain.Rows(e1).Cells(grdMain.Columns(2).Index).Value

                    'Nothing in the account field is a dont care condition
                    If strAcct <> Nothing AndAlso strAcct.ToString <> "" Then

                        Dim strYear As String = ""
                        Dim strDist As String = ""
                        ' In add mode the user's own district and year are used; otherwise those
                        ' of the loaded requisition.
                        If Mode = DATA_FORM_MODE.ADD_FORM Then
                            strYear = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
                            strDist = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
                        Else
                            strYear = CurrentReq.Year
                            strDist = CurrentReq.District
                        End If

                        'Fill the internal account class to set up the proper lengths
                        SetUpAccountDataEntry(internalAcctControl, CurrentDistRecord)

                        ' Loads the grid text into the internal control configured for this
                        ' district, so the ClipText sent for validation follows the district's
                        ' field layout.
                        internalAcctControl.Text = strAcct

                        ' GetDiYr2digits fills di and yr; when it fails, whichever one is still
                        ' empty chooses the message, with the district checked first.
                        Dim di As String = ""
                        Dim yr As String = ""

                        'Get the district and year 2 digit code
                        If GetDiYr2digits(strDist, strYear, di, yr) = False Then
                            If di = "" Then
                                MessageBox.Show("non-numeric district number", "Validate Account 12", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                            ElseIf yr = "" Then
                                MessageBox.Show("non-numeric year", "Validate Account 12", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                            End If
                            Me.Enabled = True
                            Exit Sub
                        End If

                        'Validate the account
                        Dim vInfo As AccountClassValidator.AccountClassFullValidationInfo = AccountClassValidator.GetAccountClassFullValidationInfo(_MySocketProxy, di, yr, "PX", internalAcctControl.ClipText)
                        ' An invalid account shows the validator's own text and blanks the budget
                        ' cell in column 4 of the edited row.
                        If vInfo.IsValidAccount = False Then
                            MsgBox(vInfo.ToString, MsgBoxStyle.OkOnly, "Requisition Entry")
                            grdMain.SetCellValue(4, e1, "")

                        Else
                            ' A valid account is added to the local list, and a one-element list
                            ' is sent for its budget balance; only the first result goes into
                            ' column 4.
                            AddAccountToGridAccountList(strAcct, CurrentDistRecord)
                            Dim AccountList(0) As String
                            AccountList(0) = strAcct

                            Dim b() As Requisition.BudgetBalLayout = CurrentReq.GetBudgetBalance(AccountList)
                            If IsNothing(b) = False Then
                                grdMain.SetCellValue(4, e1, b(0).BudgetAmt)
                            Else
                                grdMain.SetCellValue(4, e1, "")
                            End If

                        End If

                    End If

                End If
                ' Clearing the flag means that leaving the cell again without a new entry makes no
                ' further server calls.
                _booAccountChange = False
                Me.Enabled = True

            Else
                Dim thisVal As String = thisCell.Text.ToString.Trim
                If String.IsNullOrEmpty(thisVal) Then
                    Me.Enabled = True
                    Exit Sub
                End If
                ' In pseudo mode the trimmed text is sent to the server to be resolved into an
                ' account class, using the user's district and year.
                Dim newview As String = GlobalServerCalls.GetResolvedAcctClassFromPseudoCode(_MySocketProxy, UserDiNo, UserYear, thisVal)
                ' Reset to -1 so the focus timer, which acts only on a row of 0 or more, does
                ' nothing unless the failure branch sets a real row.
                _CurrentGridRow = -1

                If String.IsNullOrEmpty(newview) Then
                    MsgBox("That pseudo-code could not be resolved", MsgBoxStyle.Critical, "Pseudo code resolution failed")
                    Try
                        ' Records the failing row and starts the timer, so the cell is reselected
                        ' after this event has finished, not from inside it.
                        _CurrentGridRow = thisCell.EditingControlRowIndex
                        tmrGridAcctFocus.Enabled = True
                        _ErrorOnPseduoCode = True
                    Catch ex As Exception

                    End Try

                    Me.Enabled = True
                    Exit Sub

                Else 'New view has a value
                    ' While h is False, the internal control is rebuilt from the user's district
                    ' record before formatting; _booDistrictFound is set only when the record's No
                    ' is present.
                    If h = False Then
                        Dim thisRec As TELTANORSystem.Databases.GLDSYS.DISTRICT = New TELTANORSystem.Databases.GLDSYS.DISTRICT
                        Dim i As Integer = 0
                        thisRec = GlobalServerCalls.GetDistrictRecord(UserDiNo, UserYear)
                        If IsNothing(thisRec.No) = False Then
                            _booDistrictFound = True
                        End If
                        SetupAcct(internalAcctControl, thisRec)

                    End If

                    ' An empty formatted result ends validation with the cell unchanged.
                    Dim resString As String = internalAcctControl.FormatAcct(newview)

                    If String.IsNullOrEmpty(resString) Then
                        Me.Enabled = True
                        Exit Sub
                    End If


                    'Handle an account change and the resulting changes on the grid
                    Dim cmbAcct As TELTANORAccountClassEditingControl = CType(thisCell, TELTANORAccountClassEditingControl)

                    Dim thisRecord As Integer = cmbAcct.EditingControlRowIndex

                    'If not an error on the existing control then toggle to the account code, otherwise leave it alone and allow the correction then return to the pseudo
                    If _ErrorOnPseduoCode = False Then
                        ' The control returns to account mode only when no pseudo-code error is
                        ' pending; otherwise it stays as it is, so the entry can be corrected.
                        CType(thisCell, TELTANORAccountClass).ToggleAccountMode()
                    End If

                    ' The resolved, formatted account replaces the pseudo code in column 2 of the
                    ' edited row.
                    grdMain.SetCellValue(2, thisRecord, resString)


                    ' The validation below reads back the account just written to column 2 and
                    ' follows the same steps as in account mode.
                    If _booAccountChange Then 'True if an account has been entered
                        'Handle an account change and the resulting changes on the grid

                        Dim strAcct As String = grdMain.Rows(thisRecord).Cells(grdMain.Columns(2).Index).Value

                        'Nothing in the account field is a dont care condition
                        If strAcct <> Nothing AndAlso strAcct.ToString <> "" Then

                            Dim strYear As String = ""
                            Dim strDist As String = ""
                            If Mode = DATA_FORM_MODE.ADD_FORM Then
                                strYear = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear
                                strDist = TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
                            Else
                                strYear = CurrentReq.Year
                                strDist = CurrentReq.District
                            End If

                            'Fill the internal account class to set up the proper lengths
                            SetUpAccountDataEntry(internalAcctControl, CurrentDistRecord)

                            internalAcctControl.Text = strAcct

                            Dim di As String = ""
                            Dim yr As String = ""

                            'Get the district and year 2 digit code
                            If GetDiYr2digits(strDist, strYear, di, yr) = False Then
                                If di = "" Then
                                    MessageBox.Show("non-numeric district number", "Validate Account 13", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                                ElseIf yr = "" Then
                                    MessageBox.Show("non-numeric year", "Validate Account 13", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                                End If
                                Me.Enabled = True
                                Exit Sub
                            End If

                            'Validate the account
                            Dim vInfo As AccountClassValidator.AccountClassFullValidationInfo = AccountClassValidator.GetAccountClassFullValidationInfo(_MySocketProxy, di, yr, "PX", internalAcctControl.ClipText)
                            If vInfo.IsValidAccount = False Then
                                MsgBox(vInfo.ToString, MsgBoxStyle.OkOnly, "Requisition Entry")
                                grdMain.SetCellValue(4, thisRecord, "")
                            Else
                                ' Add the account to the local list
                                AddPseudoToGridAccountList(thisVal)
                                ' After a successful validation, the pseudo code the user typed
                                ' and the resolved account are both added to the local lists.
                                AddAccountToGridAccountList(strAcct, CurrentDistRecord)
                                Dim AccountList(0) As String
                                AccountList(0) = strAcct

                                Dim b() As Requisition.BudgetBalLayout = CurrentReq.GetBudgetBalance(AccountList)
                                If IsNothing(b) = False Then
                                    grdMain.SetCellValue(4, thisRecord, b(0).BudgetAmt)
                                Else
                                    grdMain.SetCellValue(4, thisRecord, "")
                                End If

                            End If

                        End If

                    End If
                    ' The flag is cleared whether or not validation ran.
                    _booAccountChange = False
                End If
            End If

        Catch ex As Exception

        End Try

        ' Reached after normal completion and after any swallowed exception, so the form is not
        ' left disabled.
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Configures an account-class control from a district record: the field count, and each
    ''' field's length, delimiter, fill character and type.
    ''' </summary>
    Private Shared Sub SetupAcct(ByVal theCombo As TELTANORAccountClass, ByVal holdDist As TELTANORSystem.Databases.GLDSYS.DISTRICT)

        'Setup the account class control for the grid

        'Configure only to constants required

        theCombo.AllowQuestionMark = True
        ' Lookup and drop list are turned off and earlier account info is cleared before the new
        ' layout is applied.
        theCombo.AllowLookUp = False
        theCombo.AllowDropList = False
        theCombo.ClearAcctInfo()

        'Set the # of fields
        theCombo.FldCount = holdDist.AcNoFields

        'Set the fields
        Dim x As Integer
        ' The loop bound is inclusive, so with AcNoFields = 3 it sets field indexes 0 through 3.
        For x = 0 To holdDist.AcNoFields

            theCombo.FldLen(x) = holdDist.AcFieldLen(x)
            theCombo.FldDelimiter(x) = CChar(holdDist.AcFieldDelim(x))
            theCombo.FldDefaultFillChar(x) = "?"c
            ' A field type of "A", in either case, makes the field non-numeric; any other type
            ' value makes it numeric.
            If UCase(holdDist.AcFieldType(x)) = "A" Then

                theCombo.FldNumeric(x) = False

            Else

                theCombo.FldNumeric(x) = True

            End If

        Next

        Dim strPresetAllFields As String = ""
        ' Presets every position to "?"; for an AcctclassLen of 12, this gives twelve question
        ' marks.
        strPresetAllFields = strPresetAllFields.PadRight(holdDist.AcctclassLen, "?"c)

        theCombo.FldPresetAllFields = strPresetAllFields
        ' Setup runs last, after every field property and the preset have been assigned.
        theCombo.Setup()

    End Sub

    Private Sub tmrGridAcctFocus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrGridAcctFocus.Tick


        With grdMain
            Try
                Dim iAcctCodeCell As Integer = 2
                ' The timer is disabled first, so each enable gives one refocus attempt.
                tmrGridAcctFocus.Enabled = False

                ' Acts only on a row recorded by a failed pseudo-code resolution and still within
                ' the grid; the -1 reset value is ignored.
                If _CurrentGridRow >= 0 AndAlso _CurrentGridRow <= .RowCount - 1 Then

                    If .Focused = False Then
                        .Focus()
                    End If

                    ' The current cell is set here, not inside the Validating handler, because
                    ' DataGridView does not accept a current-cell change made reentrantly during
                    ' its own cell change.
                    .CurrentCell = .Rows(_CurrentGridRow).Cells(iAcctCodeCell)
                    .CurrentCell.Selected = True

                    Dim edControl As TELTANORSystem.GUI.Controls.TELTANORAccountClassEditingControl = TryCast(.EditingControl, TELTANORAccountClassEditingControl)
                    If edControl IsNot Nothing Then
                        edControl.Show()
                        ' The editor is refilled with the cell's stored value and fully selected,
                        ' so the user can retype the entry at once; any exception here is
                        ' swallowed.
                        edControl.Text = .CurrentCell.Value.ToString

                        edControl.SelectAll()
                    End If

                End If

            Catch ex As Exception
            End Try
        End With

    End Sub

End Class
