#Region "Imports"
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports System.ComponentModel
#End Region

Partial Public Class frmListWaiting
    Inherits Form

#Region "Form level user defined methods and functions"

    ''' <summary>
    ''' Procedure used to populate the drop down combo box with the waiting indicator
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub PopulateWaitingCombo()
        Dim drNewRow As DataRow
        Try
            ' Clear removes rows but keeps columns, so on a repeat call Columns.Add raises and the
            ' Catch absorbs it. The two rows below are still added because they sit outside the
            ' Try.
            _WaitingDataSet.Clear()
            _WaitingDataSet.Columns.Add("Value", Type.GetType("System.String"))
            _WaitingDataSet.Columns.Add("Description", Type.GetType("System.String"))

        Catch ex As Exception

        End Try


        'populate waiting indicator combo box
        drNewRow = _WaitingDataSet.NewRow()
        ' "W" is the value SetDefaultValues selects by default.
        drNewRow("Value") = "W"
        drNewRow("Description") = "Waiting requisitions"
        _WaitingDataSet.Rows.Add(drNewRow)

        drNewRow = _WaitingDataSet.NewRow()
        drNewRow("Value") = "A"
        drNewRow("Description") = "All (Waiting reqs and Non-waiting reqs)"
        _WaitingDataSet.Rows.Add(drNewRow)

        cboWaiting.DataSource = _WaitingDataSet
        cboWaiting.DisplayMember = "Description"
        cboWaiting.ValueMember = "Value"

    End Sub

    ''' <summary>
    ''' Loads the current distribution's account title in combo boxes. Also clears out the bottom nine combo boxes.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub PopulateAccounts()
        Try
            ' Only the first combo gets the title and label. One Try covers all ten, so a failure
            ' skips every combo after it.
            SetupAcct(cboAccount1, True)
            SetupAcct(cboAccount2, False)
            SetupAcct(cboAccount3, False)
            SetupAcct(cboAccount4, False)
            SetupAcct(cboAccount5, False)
            SetupAcct(cboAccount6, False)
            SetupAcct(cboAccount7, False)
            SetupAcct(cboAccount8, False)
            SetupAcct(cboAccount9, False)
            SetupAcct(cboAccount10, False)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the field name combo boxes with the field master records.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub PopulateFieldNames()
        ' Each list binds to its own copy. Lists bound to the same DataTable share one position
        ' under the form's binding context, so choosing in one would move the others.
        Dim dtFieldNames1 As DataTable = _dtM_Field_Master.Copy()
        Dim dtFieldNames2, dtFieldNames3, dtFieldNames4, dtFieldNames5, dtFieldNames6, dtFieldNames7, dtFieldNames8, dtFieldNames9, dtFieldNames10, dtFieldNames11, dtFieldNames12 As DataTable

        With cboFieldName1
            .Clear()
            ' Only the first field list gets this extra empty item.
            .AddItem("", "")
            .DataSource = dtFieldNames1
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                ' An exception here, such as on an empty field master, is ignored and the list is
                ' left without a selection.
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        dtFieldNames2 = _dtM_Field_Master.Copy()
        With cboFieldName2
            .Clear()
            .DataSource = dtFieldNames2
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        dtFieldNames3 = _dtM_Field_Master.Copy()
        With cboFieldName3
            .Clear()
            .DataSource = dtFieldNames3
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        dtFieldNames4 = _dtM_Field_Master.Copy()
        With cboFieldName4
            .Clear()
            .DataSource = dtFieldNames4
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        dtFieldNames5 = _dtM_Field_Master.Copy()
        With cboFieldName5
            .Clear()
            .DataSource = dtFieldNames5
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        dtFieldNames6 = _dtM_Field_Master.Copy()
        With cboFieldName6
            .Clear()
            .DataSource = dtFieldNames6
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        dtFieldNames7 = _dtM_Field_Master.Copy()
        With cboFieldName7
            .Clear()
            .DataSource = dtFieldNames7
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        dtFieldNames8 = _dtM_Field_Master.Copy()
        With cboFieldName8
            .Clear()
            .DataSource = dtFieldNames8
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        dtFieldNames9 = _dtM_Field_Master.Copy()
        With cboFieldName9
            .Clear()
            .DataSource = dtFieldNames9
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        dtFieldNames10 = _dtM_Field_Master.Copy()
        With cboFieldName10
            .Clear()
            .DataSource = dtFieldNames10
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        dtFieldNames11 = _dtM_Field_Master.Copy()
        With cboFieldName11
            .Clear()
            .DataSource = dtFieldNames11
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

        dtFieldNames12 = _dtM_Field_Master.Copy()
        With cboFieldName12
            .Clear()
            .DataSource = dtFieldNames12
            .ValueMember = "FieldMnemonic"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception

            End Try
        End With

    End Sub

    ''' <summary>
    ''' Setsup each account combo for the given distribution.
    ''' </summary>
    ''' <param name="theCombo">The combo to be setup.</param>
    ''' <param name="booTopCombo">Indicates the top combo so that we can set the title.</param>
    ''' <remarks></remarks>
    ''' 
    Private Sub SetupAcct(ByVal theCombo As TELTANORAccountClass, ByVal booTopCombo As Boolean)
        Dim intX As Integer, strTmp As String
        theCombo.AllowQuestionMark = True
        theCombo.AllowLookUp = False
        theCombo.AllowDropList = False
        theCombo.ClearAcctInfo()
        If booTopCombo Then
            theCombo.AcctTitle = CurrentDistRecord.AcctTitle
            theCombo.AssociateLabelText = CurrentDistRecord.AcctTitle
        End If
        ' FldCount is AcNoFields, but the loop below runs from 0 through AcNoFields inclusive. The
        ' AcField arrays must therefore hold index AcNoFields.
        theCombo.FldCount = CurrentDistRecord.AcNoFields

        For intX = 0 To CurrentDistRecord.AcNoFields
            theCombo.FldLen(intX) = CurrentDistRecord.AcFieldLen(intX)
            theCombo.FldDelimiter(intX) = CurrentDistRecord.AcFieldDelim(intX)
            theCombo.FldDefaultFillChar(intX) = "?"
            ' Only type "A", in either case, is non-numeric. Any other type, including blank, is
            ' numeric.
            If UCase(CurrentDistRecord.AcFieldType(intX)) = "A" Then
                theCombo.FldNumeric(intX) = False
            Else
                theCombo.FldNumeric(intX) = True
            End If
        Next

        strTmp = ""
        ' One "?" per account position, matching the fill character above. For example,
        ' AcctclassLen 10 gives "??????????".
        strTmp = strTmp.PadRight(CurrentDistRecord.AcctclassLen, "?")
        theCombo.FldPresetAllFields = strTmp
        theCombo.Setup()
    End Sub

    ''' <summary>
    ''' Set all data entry fields to their default values.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub SetDefaultValues()

        cboMyReqs.SelectedValue = "Y"
        ' Originator stays disabled while the default "Y" is selected in cboMyReqs.
        cboOriginator.Enabled = False
        Try
            cboSite.SelectedValue = TELTANORClass.UserSite
        Catch ex As Exception
            ' If the user's site cannot be selected, fall back to the empty entry.
            cboSite.SelectedValue = ""
        End Try

        Dim strYear As String  'Added to display on search window and limits search.
        'Set YYYY in case using YY format TELTANORClass.UserYear
        Try
            ' UserYear may be in YY form. If conversion or selection fails, the year list keeps
            ' its current value.
            strYear = GetFourDigitYear(TELTANORClass.UserYear)
            cboYear.SelectedValue = strYear
        Catch ex As Exception

        End Try

        dtpReqFrom.ClearDate()
        dtpReqTo.ClearDate()
        dtpCutoff.ClearDate()
        txtVenNum.Text = ""
        txtVenName.Text = ""
        cboType.SelectedValue = ""
        cboOriginator.SelectedValue = ""
        cboQueue.SelectedValue = ""
        cboUser.SelectedValue = ""
        ' "W" matches a value added in PopulateWaitingCombo.
        cboWaiting.SelectedValue = "W"

        'The following calls to clear the account code combo boxes.
        For Each objControl As Control In grbAcctSelect.Controls
            ' The type test is exact, so a control derived from TELTANORAccountClass is not reset.
            If objControl.GetType Is GetType(TELTANORAccountClass) Then
                Try
                    CType(objControl, TELTANORAccountClass).Setup()
                Catch ex As Exception

                End Try
            End If
        Next

        For Each objControl As Control In grbAddSelect.Controls
            ' Exact type tests: derived text boxes or combos in this group are left untouched.
            If objControl.GetType Is GetType(TELTANORTextBox) Then
                CType(objControl, TELTANORTextBox).Clear()
            ElseIf objControl.GetType Is GetType(TELTANORComboBox) Then
                Try
                    ' An empty combo raises on index 0, and the Catch ignores it.
                    CType(objControl, TELTANORComboBox).SelectedIndex = 0
                Catch ex As Exception

                End Try
            End If
        Next

    End Sub

#End Region

#Region "Form Level User Defined Sub Routines and Functions"

    ''' <summary>
    ''' Saves the form settings
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub SaveSettings()

        'Save the form settings:
        Call SaveFormSettings(Me)

    End Sub

    ''' <summary>
    ''' Loads form level settings
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub LoadSettings()

        'Get the last known height and width:
        Call LoadFormSettings(Me, 877, 636)

    End Sub

    ''' <summary>
    ''' Build the the forms caption with district and form name.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub BuildFormCaption()

        Call CoreRoutines.SetupFormCaption(Me, "Purchase Orders / Requisitions", TELTANORClass.UserDiNo & " - " & CurrentDistRecord.Name, "TELTANOR/OASIS")

    End Sub

    ''' <summary>
    ''' Display a message in the status strip.
    ''' </summary>
    ''' <param name="msg">The message you wish to show in the status strip.</param>
    ''' <remarks></remarks>
    ''' 
    Private Sub DisplayStatus(msg As String)
        TELTANORStatusStripManager.setStatusMessage(Me, msg)
    End Sub

    ''' <summary>
    ''' Setup the toolbar for this form
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub SeupToolbar()

        ' The bracketed keys are tooltip text only. Keep them and the icons in step with the menu
        ' items in SetupMenuIcons.
        tsbSearch.ToolTipText = "Search" & " " & "[F3]"
        tsbSearch.Image = TELTANORGlobal.GetTELTANORIcon("icoSEARCH224").ToBitmap

        tsbClose.ToolTipText = "Close" & " " & "[F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        tsbPrintScreen.ToolTipText = "Print this Form" & " " & "[F11]"
        tsbPrintScreen.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbClear.ToolTipText = "Clear Fields" & " " & "[Ctrl + F]"
        tsbClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap

    End Sub

    ''' <summary>
    ''' Setup the menu and application icons.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub SetupMenuIcons()

        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

        ' Same text and icons as the toolbar in SeupToolbar, so the two must change together.
        mnuSearch.ToolTipText = "Search" & " " & "[F3]"
        mnuSearch.Image = TELTANORGlobal.GetTELTANORIcon("icoSEARCH224").ToBitmap

        mnuExit.ToolTipText = "Close" & " " & "[F12]"
        mnuExit.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        mnuPrint.ToolTipText = "Print this Form" & " " & "[F11]"
        mnuPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        mnuClear.ToolTipText = "Clear Fields" & " " & "[Ctrl + F]"
        mnuClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap

    End Sub

    ''' <summary>
    ''' Calls to get user records to populate the user drop-down and Queue records
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Protected Friend Function GetUserRecords() As String()

        Dim strSearchArray() As String = Nothing  'Array to store returned records
        Dim strSearchKeys As String = ""  'Key used to initiate a search
        Dim objCommandInfo As TELTANORDataStructures.ServerCommandInfo
        'Added to build seach key properly
        Try
            ' The key is a fixed 22 characters of spaces. The Mid statement writes the district
            ' number into positions 1-2 and never changes the length, so a longer value is cut to
            ' 2 characters.
            strSearchKeys = strSearchKeys.PadRight(22, " "c)
            'District
            Mid(strSearchKeys, 1, 2) = TELTANORClass.UserDiNo
        Catch ex As Exception
        End Try

        'TaskInfo declared at socket level.

        While _IsProcessing
            ' Wait for any earlier request on the shared callback to finish before its record
            ' cache is reset. DoEvents keeps the window responsive, so other UI events can run
            ' inside this loop.
            Application.DoEvents()
        End While

        ' Set before sending so the second wait loop holds until the reply handler clears it.
        _IsProcessing = True

        'Set the caching mode to cache the record sets.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS

        ' Drop records cached by the previous request so the handler reads only this reply.
        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")

        'We wil pickup all communications and errors with these events.
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetUserRecords
        ' Handlers are added on every call. If one is left registered, it runs once per
        ' registration on later replies.
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending update to server..")
        _SearchSocket = EntryPoint._MySocketProxy

        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLRQCM", "GENERAL")

        ' Command 02, option 05 must stay in step with the check in ProcessGetUserRecords.
        objCommandInfo = New TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "02", "05", "00", "N", strSearchKeys)
        With _SearchSocket
            .CommandInfo = objCommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        'Wait for records to be passed back
        DisplayStatus("Getting queue records for district...")
        While _IsProcessing
            ' This loop ends only when _IsProcessing is cleared, which ProcessGetUserRecords does
            ' for a matching reply.
            Application.DoEvents()
        End While

        Return strSearchArray

    End Function

    ''' <summary>
    ''' Server responses for getting user records.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub ProcessGetUserRecords(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        ' Replies to other commands arrive on the same shared callback and are ignored here.
        ' _IsProcessing stays set for them, so GetUserRecords keeps waiting.
        If MH.strCmd = "02" And MH.strOption = "05" Then
            remDatabaseEventHandles()
            Try
                _UserDataSet.Clear()
                _UserDataSet.Columns.Add("Value", Type.GetType("System.String"))
                _UserDataSet.Columns.Add("Description", Type.GetType("System.String"))
                Dim drNewRow As DataRow
                ' The blank first row gives the user list an empty choice ahead of the server
                ' entries.
                drNewRow = _UserDataSet.NewRow()
                drNewRow("Value") = " "
                drNewRow("Description") = " "
                _UserDataSet.Rows.Add(drNewRow)

            Catch ex As Exception

            End Try

            Dim strRecords() As String = EntryPoint._SCB.Records
            Dim strSearchArray() As String = Nothing

            ' Empty reply: release the wait and leave the list with only the blank row.
            If strRecords(LBound(strRecords)) Is Nothing Then
                _IsProcessing = False

                Return
            End If

            '*********************************************************
            'We are dealing with an array of strings and not a string.
            '*********************************************************
            strSearchArray = SplitRecords(strRecords, CInt(MH.strRec_Size))

            Try
                ' Only status 03 adds rows. Statuses 04 and 05, and any other status, leave just
                ' the blank row.
                Select Case MH.strStatus
                    Case "03"
                        Dim drNewRow As DataRow
                        For intCount As Integer = 0 To UBound(strSearchArray)

                            drNewRow = _UserDataSet.NewRow()
                            ' Each record holds the user id in positions 3-18 and the name in
                            ' 19-48. For example, "USER01" and "Buyer" give the value "USER01" and
                            ' the description "USER01 - Buyer".
                            drNewRow("Value") = Mid(strSearchArray(intCount), 3, 16).Trim()
                            drNewRow("Description") = Mid(strSearchArray(intCount), 3, 16).Trim() + " - " + Mid(strSearchArray(intCount), 19, 30).Trim()
                            _UserDataSet.Rows.Add(drNewRow)

                        Next
                    Case "04", "05"
                End Select

            Catch ex As Exception

            End Try

            ' This must be reached for every matching reply, or GetUserRecords never returns.
            _IsProcessing = False
        End If

    End Sub

    ''' <summary>
    ''' Call to get queue records for the current user's district.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Protected Friend Function GetQueueRecords() As String()

        Dim strSearchArray() As String = Nothing  'Array to store returned records
        Dim strSearchKeys As String = ""  'Key used to initiate a search
        Dim objCommandInfo As TELTANORDataStructures.ServerCommandInfo
        'Added to build seach key properly
        Try
            ' Same 22 character key as GetUserRecords, with the district number in positions 1-2.
            strSearchKeys = strSearchKeys.PadRight(22, " "c)
            'District
            Mid(strSearchKeys, 1, 2) = TELTANORClass.UserDiNo
        Catch ex As Exception
        End Try

        'TaskInfo declared at socket level.

        While _IsProcessing
            ' Wait for any earlier request on the shared callback to finish before its record
            ' cache is reset. Other UI events can run inside this loop.
            Application.DoEvents()
        End While

        _IsProcessing = True

        'Set the caching mode to cache the record sets.
        EntryPoint._SCB.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS

        EntryPoint._SCB.ResetRecords()
        EntryPoint._SCB.SuppressStatus = False
        DisplayStatus("Registering Callback Delegate..")

        '*** We are registering for callbacks here the current time is registered because client data from a previous listing
        '*** may still be waiting to be processed.  We don't care about this though.  For this one issue only we will need to 
        '*** determine date/time when the record is processed.

        'We wil pickup all communications and errors with these events.
        AddHandler EntryPoint._SCB.NotifyReceiveComplete, AddressOf ProcessGetQueueRecords
        AddHandler EntryPoint._SCB.NotifyServerTimeout, AddressOf HandleTimeout

        DisplayStatus("Sending update to server..")
        _SearchSocket = EntryPoint._MySocketProxy

        ' Command 13, option 05 under this task must stay in step with the check in
        ' ProcessGetQueueRecords.
        _SearchSocket.TaskInfo = New TELTANORDataStructures.ServerTaskInfo("GLD", "GLPXCM", "GENERAL")

        'Get all at once.
        objCommandInfo = New TELTANORDataStructures.ServerCommandInfo(_SearchSocket.TaskInfo, "13", "05", "00", "N", strSearchKeys)
        With _SearchSocket
            .CommandInfo = objCommandInfo
            .SendCommand(.TaskInfo, .CommandInfo)
        End With

        'Wait for records to be passed back
        DisplayStatus("Getting queue records for district...")
        ' This loop ends only when _IsProcessing is cleared, which ProcessGetQueueRecords does for
        ' a matching reply.
        While _IsProcessing
            Application.DoEvents()
        End While

        Return strSearchArray

    End Function

    ''' <summary>
    ''' Server responses for getting queue records.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Private Sub ProcessGetQueueRecords(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)

        ' Only the command 13, option 05 reply is handled. Anything else leaves _IsProcessing set,
        ' and GetQueueRecords keeps waiting.
        If MH.strCmd = "13" And MH.strOption = "05" Then
            remDatabaseEventHandles()
            Try
                _QueueDataSet.Clear()
                _QueueDataSet.Columns.Add("Value", Type.GetType("System.String"))
                _QueueDataSet.Columns.Add("Description", Type.GetType("System.String"))
                Dim drNewRow As DataRow
                ' The blank first row gives the queue list an empty choice ahead of the server
                ' entries.
                drNewRow = _QueueDataSet.NewRow()
                drNewRow("Value") = " "
                drNewRow("Description") = " "
                _QueueDataSet.Rows.Add(drNewRow)

            Catch ex As Exception

            End Try

            Dim strRecords() As String = EntryPoint._SCB.Records
            Dim strSearchArray() As String = Nothing

            ' Empty reply: release the wait and leave the list with only the blank row.
            If strRecords(LBound(strRecords)) Is Nothing Then
                _IsProcessing = False

                Return
            End If

            '*********************************************************
            'We are dealing with an array of strings and not a string.
            '*********************************************************
            strSearchArray = SplitRecords(strRecords, CInt(MH.strRec_Size))

            Try
                Select Case MH.strStatus
                    Case "03"
                        ' The record length depends on the server data type, so each split record
                        ' is cut to that length before parsing.
                        Dim intRecLen As Integer = M_REQ_QUEUE.GetSize(EntryPoint._MySocketProxy.ServerDataType)

                        Dim drNewRow As DataRow
                        For intCount As Integer = 0 To UBound(strSearchArray)
                            Dim objM_REQ_QUEUE As New M_REQ_QUEUE

                            ' FromString parses with the same server data type used for the
                            ' length, so the two must match.
                            objM_REQ_QUEUE = objM_REQ_QUEUE.FromString(Mid(strSearchArray(intCount), 1, intRecLen), EntryPoint._MySocketProxy.ServerDataType)
                            drNewRow = _QueueDataSet.NewRow()
                            drNewRow("Value") = objM_REQ_QUEUE.RqqeQueue
                            drNewRow("Description") = objM_REQ_QUEUE.RqqeName
                            _QueueDataSet.Rows.Add(drNewRow)

                        Next
                    Case "04", "05"
                End Select

            Catch ex As Exception

            End Try

            ' This must be reached for every matching reply, or GetQueueRecords never returns.
            _IsProcessing = False
        End If

    End Sub
#End Region


End Class
