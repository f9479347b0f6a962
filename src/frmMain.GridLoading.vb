' Fills the form's result grids from search-result arrays already held in fields, and colours rows
' that carry notes or attachments. LoadGrid runs four independent sections in order:
' purchase-order results, requisition results (in one of two column layouts chosen by
' _RequisitionMode), queue results, and the queue legend. Each section has its own catch-all
' handler, so a failure in one does not stop the next. Each row is appended, filled cell by cell
' by column index, and then passed to SetTheGridRowColor, which reads the notes and attachment
' cells back from the grid to choose colours. The _booLoadingGrid flag stays raised for the whole
' run.
Option Explicit On


Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.DatabaseModule
Imports TELTANORSystem.GUIModule

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements TELTANORSystem.TELTANORNetBase.ITerminator

    ''' <summary>
    ''' booInitialLoad forces the queue grid to be filled even when the form is not in queue mode,
    ''' and the legend grid is filled on every call. Cells are written at the array index, so each
    ''' grid is expected to be empty when its section starts and its rows line up with the array
    ''' from 0.
    ''' </summary>
    Private Sub LoadGrid(ByVal booInitialLoad As Boolean)
        ' intRowIndex, intTotalRows and strDisplayMessage are shared by all four sections, and
        ' each section's For loop resets its own index.
        Dim intRowIndex As Integer = -1
        Dim intIndex As Integer
        Dim strDisplayMessage As String
        Dim intTotalRows As Integer

        Try
            ' Raised before any grid is touched and cleared only at the end, so the flag brackets
            ' every AddRow and SetCellValue below.
            _booLoadingGrid = True

            ' AndAlso keeps UBound from running on a Nothing array; in any other mode this whole
            ' section is skipped.
            If (Me.MainMode = LayoutMode.PurchaseOrder) AndAlso (Information.IsNothing(_POSearchResults) = False) Then
                ' UBound returns the last index, not the count: three results give 2, and the loop
                ' fills rows 0 through 2.
                intTotalRows = UBound(_POSearchResults)

                'now fill the grid
                For intRowIndex = 0 To intTotalRows
                    ' The per-row handler lets the loop go on after a failing row, such as one
                    ' with a Nothing string field hitting Trim. That row stays in the grid, filled
                    ' only up to the failing cell.
                    Try
                        With Me.grdPOResults
                            .AddRow()
                            .SetCellValue(0, intRowIndex, _POSearchResults(intRowIndex).PONumber.Trim)
                            .SetCellValue(1, intRowIndex, _POSearchResults(intRowIndex).ReqNumber.Trim)
                            ' "00/00/0000" stands for no date, so the cell is left blank rather
                            ' than showing the zero date; the same rule applies to columns 3 and
                            ' 7.
                            If _POSearchResults(intRowIndex).PODate.Trim <> "00/00/0000" Then .SetCellValue(2, intRowIndex, _POSearchResults(intRowIndex).PODate.Trim)
                            If _POSearchResults(intRowIndex).DateEntered.Trim <> "00/00/0000" Then .SetCellValue(3, intRowIndex, _POSearchResults(intRowIndex).DateEntered.Trim)
                            .SetCellValue(4, intRowIndex, _POSearchResults(intRowIndex).VendorNo.Trim)
                            .SetCellValue(5, intRowIndex, _POSearchResults(intRowIndex).VendorName.Trim)
                            .SetCellValue(6, intRowIndex, _POSearchResults(intRowIndex).Amount.Trim)
                            If _POSearchResults(intRowIndex).DatePrinted.Trim <> "00/00/0000" Then .SetCellValue(7, intRowIndex, _POSearchResults(intRowIndex).DatePrinted.Trim)
                            ' Site number and description are joined with a hyphen, e.g. "012 "
                            ' and "Main" become "012-Main".
                            .SetCellValue(8, intRowIndex, _POSearchResults(intRowIndex).SiteNo.Trim & "-" & _POSearchResults(intRowIndex).SiteDesc.Trim)
                            .SetCellValue(9, intRowIndex, _POSearchResults(intRowIndex).NoLines.Trim)
                            ' Column 10 is written only for "X"; every other value leaves it
                            ' blank.
                            If _POSearchResults(intRowIndex).RemoteReq.Trim = "X" Then .SetCellValue(10, intRowIndex, "(cancelled)")
                            .SetCellValue(11, intRowIndex, _POSearchResults(intRowIndex).District.Trim)
                            .SetCellValue(12, intRowIndex, _POSearchResults(intRowIndex).FiscalYear.Trim)
                            ' Cleared for each row because the variable outlives the loop;
                            ' otherwise one row's note tags would carry into the next.
                            strDisplayMessage = ""

                            ' The note tags are built in the fixed order RQ, PO, PM and
                            ' comma-joined. For example, RQ and PM set with PO unset gives "RQ,
                            ' PM", and all three give "RQ, PO, PM".
                            If _POSearchResults(intRowIndex).RQNotesPresent Then strDisplayMessage = "RQ"
                            If _POSearchResults(intRowIndex).PONotesPresent Then
                                If strDisplayMessage.Trim = "" Then
                                    strDisplayMessage = "PO"
                                Else
                                    strDisplayMessage = strDisplayMessage & ", PO"
                                End If
                            End If
                            If _POSearchResults(intRowIndex).PMNotesPresent Then
                                If strDisplayMessage.Trim = "" Then
                                    strDisplayMessage = "PM"
                                Else
                                    strDisplayMessage = strDisplayMessage & ", PM"
                                End If
                            End If

                            ' Column 13 holds the note tags; SetTheGridRowColor treats any
                            ' non-blank value here as "has notes".
                            .SetCellValue(13, intRowIndex, strDisplayMessage)
                            ' The raw Boolean goes into column 14, which SetTheGridRowColor reads
                            ' back in purchase-order mode.
                            .SetCellValue(14, intRowIndex, _POSearchResults(intRowIndex).AttachmentPresent)
                            ' Must come after columns 13 and 14 are set, because the colour is
                            ' chosen from those cells as they now stand in the grid.
                            SetTheGridRowColor(intRowIndex)
                        End With

                    Catch ex As Exception

                    End Try
                Next
                Try
                    ' Sorting and positioning come after all rows are added. They have their own
                    ' handler, so a failure here leaves the filled rows in place.
                    grdPOResults.SortByColumn(0, SortOrder.None)

                    grdPOResults.GoToRow(0)
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception

        End Try

        ' The requisition section is guarded separately, so an error in it (including a column
        ' name not found below) does not stop the queue and legend sections.
        Try
            If Me.MainMode = ZalvaLio.frmMain.LayoutMode.Requisition Then
                ' The "LW" layout and the other layout share grdReqResults, so each branch sets
                ' the visibility of the same eleven named columns. A switch in either direction
                ' then fully resets the layout.
                If _RequisitionMode = "LW" Then
                    Dim dgvLW As DataGridView = Me.grdReqResults

                    ' These strings must match the grid's column names exactly.
                    dgvLW.Columns("PO#").Visible = False
                    dgvLW.Columns("Date").Visible = False
                    dgvLW.Columns("Date Entered").Visible = False
                    dgvLW.Columns("Vendor").Visible = False
                    dgvLW.Columns("Date Printed").Visible = False
                    dgvLW.Columns("#I").Visible = False

                    dgvLW.Columns("Remote Status").Visible = False

                    dgvLW.Columns("Notes").Visible = True
                    dgvLW.Columns("Date Wait").Visible = True
                    dgvLW.Columns("Wait Queue").Visible = True
                    dgvLW.Columns("TY").Visible = True


                    ' Filled from _LWSearchResults; columns 2, 3, 4, 7, 9 and 10 are never written
                    ' in this layout.
                    If IsNothing(_LWSearchResults) = False Then
                        intTotalRows = UBound(_LWSearchResults)
                        intRowIndex = 0

                        For intRowIndex = 0 To intTotalRows
                            Try
                                With Me.grdReqResults
                                    .AddRow()
                                    .SetCellValue(0, intRowIndex, _LWSearchResults(intRowIndex).PONumber.Trim)
                                    .SetCellValue(1, intRowIndex, _LWSearchResults(intRowIndex).ReqNumber.Trim)
                                    ' Column 6 takes TotalReqAmount here, where the other layouts
                                    ' use Amount.
                                    .SetCellValue(5, intRowIndex, _LWSearchResults(intRowIndex).VendorName.Trim)
                                    .SetCellValue(6, intRowIndex, _LWSearchResults(intRowIndex).TotalReqAmount.Trim)
                                    Dim strsitecode = _LWSearchResults(intRowIndex).SiteCode
                                    ' Single quotes are doubled so the site code stays one string
                                    ' literal in the DataView filter expression; a code of O'B
                                    ' becomes No = 'O''B'.
                                    Dim strFilterCriteria As String = "No = '" & Replace(strsitecode, "'", "''") & "'"
                                    Dim strSiteName As String = ""
                                    ' A new DataView over _dtLocation is built for every row. It
                                    ' is limited to current rows, so deleted or original-version
                                    ' rows are not matched.
                                    Dim dview As New DataView(_dtLocation, strFilterCriteria, "No", DataViewRowState.CurrentRows)
                                    If dview.Count > 0 Then
                                        ' When several location rows match, each pass overwrites
                                        ' strSiteName, so the last one in "No" sort order wins.
                                        For Each drv As DataRowView In dview
                                            strSiteName = drv("Name").ToString()

                                        Next
                                    Else
                                        ' With no matching location, the cell still shows the code
                                        ' followed by this marker.
                                        strSiteName = "*Location not on file*"
                                    End If

                                    ' The displayed code is trimmed, but the filter above compares
                                    ' SiteCode untrimmed, so a lookup only succeeds when "No" in
                                    ' _dtLocation matches the stored value exactly.
                                    .SetCellValue(8, intRowIndex, _LWSearchResults(intRowIndex).SiteCode.Trim & "-" & strSiteName)
                                    .SetCellValue(11, intRowIndex, _LWSearchResults(intRowIndex).District.Trim)
                                    .SetCellValue(12, intRowIndex, _LWSearchResults(intRowIndex).FY.Trim)

                                    ' Columns 14 to 16 are the wait-date, wait-queue and type
                                    ' columns that this layout makes visible.
                                    .SetCellValue(14, intRowIndex, _LWSearchResults(intRowIndex).WaitDate)
                                    .SetCellValue(15, intRowIndex, _LWSearchResults(intRowIndex).WaitQueue)
                                    .SetCellValue(16, intRowIndex, _LWSearchResults(intRowIndex).POType)

                                    strDisplayMessage = ""
                                    ' Only the RQ tag is available in this layout, so column 13 is
                                    ' either "RQ" or blank.
                                    If _LWSearchResults(intRowIndex).RQNotesPresent Then strDisplayMessage = "RQ"
                                    .SetCellValue(13, intRowIndex, strDisplayMessage)

                                    ' In requisition mode the attachment flag sits in column 17,
                                    ' not 14 as in the purchase-order grid; SetTheGridRowColor
                                    ' reads 17 for this mode.
                                    .SetCellValue(17, intRowIndex, _LWSearchResults(intRowIndex).AttachmentPresent)
                                    SetTheGridRowColor(intRowIndex)
                                End With
                            Catch ex As Exception

                            End Try
                        Next
                        Try
                            ' Requisition grids are sorted on column 1 (requisition number)
                            ' instead of column 0.
                            grdReqResults.SortByColumn(1, SortOrder.None)

                            grdReqResults.GoToRow(0)
                        Catch ex As Exception

                        End Try
                    End If
                Else
                    ' The non-LW layout shows the purchase-order columns and hides the three wait
                    ' columns plus TY.
                    Dim dgvAll As DataGridView = Me.grdReqResults

                    dgvAll.Columns("PO#").Visible = True
                    dgvAll.Columns("Date").Visible = True
                    dgvAll.Columns("Date Entered").Visible = True
                    dgvAll.Columns("Vendor").Visible = True
                    dgvAll.Columns("Date Printed").Visible = True
                    dgvAll.Columns("#I").Visible = True

                    dgvAll.Columns("Remote Status").Visible = True

                    dgvAll.Columns("Notes").Visible = True
                    dgvAll.Columns("Date Wait").Visible = False
                    dgvAll.Columns("Wait Queue").Visible = False
                    dgvAll.Columns("TY").Visible = False

                    ' This fill mirrors the purchase-order section for columns 0 to 13 and then
                    ' adds columns 17 and 18.
                    If IsNothing(_ReqSearchResults) = False Then
                        intTotalRows = UBound(_ReqSearchResults)
                        intRowIndex = 0

                        For intRowIndex = 0 To intTotalRows
                            Try
                                With Me.grdReqResults
                                    .AddRow()
                                    .SetCellValue(0, intRowIndex, _ReqSearchResults(intRowIndex).PONumber.Trim)
                                    .SetCellValue(1, intRowIndex, _ReqSearchResults(intRowIndex).ReqNumber.Trim)
                                    If _ReqSearchResults(intRowIndex).PODate.Trim <> "00/00/0000" Then .SetCellValue(2, intRowIndex, _ReqSearchResults(intRowIndex).PODate.Trim)
                                    If _ReqSearchResults(intRowIndex).DateEntered.Trim <> "00/00/0000" Then .SetCellValue(3, intRowIndex, _ReqSearchResults(intRowIndex).DateEntered.Trim)
                                    .SetCellValue(4, intRowIndex, _ReqSearchResults(intRowIndex).VendorNo.Trim)
                                    .SetCellValue(5, intRowIndex, _ReqSearchResults(intRowIndex).VendorName.Trim)
                                    .SetCellValue(6, intRowIndex, _ReqSearchResults(intRowIndex).Amount.Trim)
                                    If _ReqSearchResults(intRowIndex).DatePrinted.Trim <> "00/00/0000" Then .SetCellValue(7, intRowIndex, _ReqSearchResults(intRowIndex).DatePrinted.Trim)
                                    .SetCellValue(8, intRowIndex, _ReqSearchResults(intRowIndex).SiteNo.Trim & "-" & _ReqSearchResults(intRowIndex).SiteDesc.Trim)
                                    .SetCellValue(9, intRowIndex, _ReqSearchResults(intRowIndex).NoLines.Trim)
                                    ' Column 10 may be written twice: "(cancelled)" here, then
                                    ' replaced below by the queue code when one is present.
                                    If _ReqSearchResults(intRowIndex).RemoteReq.Trim = "X" Then .SetCellValue(10, intRowIndex, "(cancelled)")
                                    .SetCellValue(11, intRowIndex, _ReqSearchResults(intRowIndex).District.Trim)
                                    .SetCellValue(12, intRowIndex, _ReqSearchResults(intRowIndex).FiscalYear.Trim)
                                    strDisplayMessage = ""

                                    If _ReqSearchResults(intRowIndex).RQNotesPresent Then strDisplayMessage = "RQ"
                                    If _ReqSearchResults(intRowIndex).PONotesPresent Then
                                        If strDisplayMessage.Trim = "" Then
                                            strDisplayMessage = "PO"
                                        Else
                                            strDisplayMessage = strDisplayMessage & ", PO"
                                        End If
                                    End If
                                    If _ReqSearchResults(intRowIndex).PMNotesPresent Then
                                        If strDisplayMessage.Trim = "" Then
                                            strDisplayMessage = "PM"
                                        Else
                                            strDisplayMessage = strDisplayMessage & ", PM"
                                        End If
                                    End If
                                    .SetCellValue(13, intRowIndex, strDisplayMessage)

                                    'If we are waiting in a queue, set it here
                                    If _ReqSearchResults(intRowIndex).ReqQueueCode.Trim <> "" Then
                                        ' Runs after the cancelled check, so a row with both
                                        ' RemoteReq "X" and a queue code shows, for example, "W:"
                                        ' plus the code, not "(cancelled)".
                                        .SetCellValue(10, intRowIndex, "W:" & _ReqSearchResults(intRowIndex).ReqQueueCode.Trim)
                                    End If

                                    .SetCellValue(17, intRowIndex, _ReqSearchResults(intRowIndex).AttachmentPresent)

                                    'see if this is a routing req w/o accts
                                    If _ReqSearchResults(intRowIndex).CompleteStatus.Trim = "A" Then
                                        .SetCellValue(18, intRowIndex, "Routing Req w/o Accounts")
                                    End If
                                    If _ReqSearchResults(intRowIndex).CompleteStatus.Trim = "D" Then
                                        .SetCellValue(18, intRowIndex, "Draft Requistion")
                                    End If
                                    ' Called after column 17 is set, because the row colour
                                    ' depends on it.
                                    SetTheGridRowColor(intRowIndex)
                                End With


                            Catch ex As Exception

                            End Try
                        Next
                        'now sort the grid
                        Try
                            ' An empty array still reaches this call; any error from positioning
                            ' on row 0 is absorbed by this handler.
                            grdReqResults.SortByColumn(1, SortOrder.None)
                            grdReqResults.GoToRow(0)
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

        Try
            ' Or evaluates both sides. The queue grid is filled in queue mode, and on the initial
            ' load in any mode.
            If Me.MainMode = LayoutMode.Queue Or booInitialLoad Then
                If Information.IsNothing(_QueueResults) = False Then
                    intTotalRows = UBound(_QueueResults)

                    'now fill the grid
                    For intRowIndex = 0 To intTotalRows
                        Try
                            With Me.grdQueueResults
                                .AddRow()

                                ' Column 0 is not written here, and the description goes to the
                                ' column held in CDesc.
                                .SetCellValue(1, intRowIndex, _QueueResults(intRowIndex).Series.Trim)
                                .SetCellValue(2, intRowIndex, _QueueResults(intRowIndex).ReqNumber.Trim)
                                .SetCellValue(3, intRowIndex, _QueueResults(intRowIndex).VendorName.Trim)
                                .SetCellValue(CDesc, intRowIndex, _QueueResults(intRowIndex).ReqDescription.Trim)
                                .SetCellValue(4, intRowIndex, _QueueResults(intRowIndex).Amount.Trim)
                                .SetCellValue(5, intRowIndex, _QueueResults(intRowIndex).DateAdded.Trim)
                                .SetCellValue(6, intRowIndex, _QueueResults(intRowIndex).DeliveryDate.Trim)
                                .SetCellValue(7, intRowIndex, _QueueResults(intRowIndex).SubmittedUser.Trim)
                                .SetCellValue(8, intRowIndex, _QueueResults(intRowIndex).SiteCode.Trim)
                                .SetCellValue(9, intRowIndex, _QueueResults(intRowIndex).Commodity.Trim)
                                .SetCellValue(10, intRowIndex, _QueueResults(intRowIndex).POAssignFlag.Trim)

                                Dim strCondition As String = ""
                                ' NotesPresent is a "Y" flag string, while HasRQNote and
                                ' AttachmentPresent below are Booleans; all three are shown as
                                ' "Yes" or "No".
                                If _QueueResults(intRowIndex).NotesPresent.Trim = "Y" Then strCondition = "Yes" Else strCondition = "No"
                                .SetCellValue(11, intRowIndex, strCondition)
                                ' Each of the three flag cells is styled as underlined blue
                                ' Tahoma, with a new Font built for each cell of each row.
                                .Rows(intRowIndex).Cells(11).Style.Font = New Font("Tahoma", 8.25!, FontStyle.Underline, GraphicsUnit.Point, CType(0, Byte))
                                .Rows(intRowIndex).Cells(11).Style.ForeColor = Color.Blue
                                If _QueueResults(intRowIndex).HasRQNote Then strCondition = "Yes" Else strCondition = "No"
                                .SetCellValue(12, intRowIndex, strCondition)
                                .Rows(intRowIndex).Cells(12).Style.Font = New Font("Tahoma", 8.25!, FontStyle.Underline, GraphicsUnit.Point, CType(0, Byte))
                                .Rows(intRowIndex).Cells(12).Style.ForeColor = Color.Blue
                                If _QueueResults(intRowIndex).AttachmentPresent Then strCondition = "Yes" Else strCondition = "No"
                                .SetCellValue(13, intRowIndex, strCondition)
                                .Rows(intRowIndex).Cells(13).Style.Font = New Font("Tahoma", 8.25!, FontStyle.Underline, GraphicsUnit.Point, CType(0, Byte))
                                .Rows(intRowIndex).Cells(13).Style.ForeColor = Color.Blue

                                .SetCellValue(14, intRowIndex, _QueueResults(intRowIndex).QueueSeqNo.Trim)
                                .SetCellValue(15, intRowIndex, _QueueResults(intRowIndex).RoutingSeqSuf.Trim)
                                .SetCellValue(16, intRowIndex, _QueueResults(intRowIndex).ReferredFlag.Trim)


                                'find the matching queue legend
                                Try
                                    ' For every queue row, the whole legend is scanned. The last
                                    ' legend entry whose sequence number matches QueueSeqNo names
                                    ' column 17, and no match leaves it blank.
                                    If Information.IsNothing(_QueueLegend) = False Then
                                        For intIndex = 0 To UBound(_QueueLegend)
                                            Try
                                                If _QueueLegend(intIndex).SequenceNumber.Trim = _QueueResults(intRowIndex).QueueSeqNo.Trim Then
                                                    .SetCellValue(17, intRowIndex, _QueueLegend(intIndex).Name.Trim)
                                                End If
                                            Catch ex As Exception

                                            End Try
                                        Next
                                    End If
                                Catch ex As Exception

                                End Try

                                'Mod to display, if you rfer back this , you must change or approve with note
                                If _UsersecRQRQMG.MustChangeOnRefer Then
                                    If _QueueResults(intRowIndex).ReferedBackMode Then .SetCellValue(18, intRowIndex, "Must change or approve with note.")
                                End If

                                ' These columns are addressed through named constants rather than
                                ' literal indexes.
                                .SetCellValue(CReqWithoutAccts, intRowIndex, _QueueResults(intRowIndex).ReqWithoutAccts)
                                .SetCellValue(CCanApproveWOAccts, intRowIndex, _QueueResults(intRowIndex).CanApproveWOAccts)

                                .SetCellValue(CRQARDate, intRowIndex, _QueueResults(intRowIndex).RQARDate)

                                'PO TYPE
                                .SetCellValue(CPOType, intRowIndex, _QueueResults(intRowIndex).POType)

                            End With
                        Catch ex As Exception

                        End Try

                    Next
                    'now sort the grid
                    Try
                        ' Queue rows are sorted on column 2, the requisition number.
                        grdQueueResults.SortByColumn(2, SortOrder.None)
                        grdQueueResults.GoToRow(0)
                    Catch ex As Exception

                    End Try
                End If
            End If
        Catch ex As Exception

        End Try

        'load the Legend
        Try
            ' The legend is loaded on every call, regardless of mode and of booInitialLoad.
            If Information.IsNothing(_QueueLegend) = False Then
                intTotalRows = UBound(_QueueLegend)

                'now fill the grid
                For intRowIndex = 0 To intTotalRows
                    Try
                        With Me.grdLegend
                            .AddRow()

                            ' Sequence number and name are shown together, e.g. "05" and "Buyer"
                            ' become "05 - Buyer".
                            .SetCellValue(0, intRowIndex, _QueueLegend(intRowIndex).SequenceNumber.Trim & " - " & _QueueLegend(intRowIndex).Name.Trim)
                            .SetCellValue(1, intRowIndex, _QueueLegend(intRowIndex).Owner.Trim)


                            .SetCellValue(2, intRowIndex, _QueueLegend(intRowIndex).AbsentFlag.Trim)
                            .SetCellValue(3, intRowIndex, _QueueLegend(intRowIndex).DateAbsentsEnds.Trim)
                        End With
                    Catch ex As Exception

                    End Try
                Next

            End If
        Catch ex As Exception

        End Try

        ' Reached even when a section fails, because each section's handler absorbs its exception.
        _booLoadingGrid = False
    End Sub

    ''' <summary>
    ''' Colours one row of the grid for the current mode from values already written to it: notes in
    ''' column 13, attachment flag in column 14 (purchase order) or 17 (requisition). Queue mode and
    ''' the legend are never coloured here.
    ''' </summary>
    Private Sub SetTheGridRowColor(ByVal row As Integer)
        Dim strDisplayMessage As String
        Dim booAttachmentPresent As Boolean

        Try
            If Me.MainMode = LayoutMode.PurchaseOrder Then
                strDisplayMessage = grdPOResults.GetCellValue(13, row)
                ' A notes cell that was never set reads back as Nothing, so it is treated as blank
                ' before Trim is called.
                If IsNothing(strDisplayMessage) Then strDisplayMessage = ""
                ' The cell value is converted to Boolean on assignment; a value that cannot
                ' convert throws and is absorbed, leaving the row uncoloured.
                booAttachmentPresent = grdPOResults.GetCellValue(14, row)

                ' Notes together with an attachment take priority, then notes alone, then
                ' attachment alone. A row with neither keeps its existing colours.
                If strDisplayMessage.Trim <> "" AndAlso booAttachmentPresent <> False Then
                    'Attachment and notes
                    grdPOResults.ChangeARowsBackColor(row, NandABackColor)
                    grdPOResults.ChangeARowsForeColor(row, NandAFontColor)

                ElseIf strDisplayMessage.Trim <> "" Then
                    grdPOResults.ChangeARowsBackColor(row, NotesBackColor)
                    grdPOResults.ChangeARowsForeColor(row, NotesFontColor)
                ElseIf booAttachmentPresent = True Then
                    grdPOResults.ChangeARowsBackColor(row, AttachBackColor)
                    grdPOResults.ChangeARowsForeColor(row, AttachFontColor)
                End If
            End If

            If Me.MainMode = LayoutMode.Requisition Then
                strDisplayMessage = grdReqResults.GetCellValue(13, row)
                If IsNothing(strDisplayMessage) Then strDisplayMessage = ""
                ' Column 17 holds the attachment flag in both requisition layouts, so one check
                ' serves both.
                booAttachmentPresent = grdReqResults.GetCellValue(17, row)

                ' The same three-way priority as purchase-order mode, using the requisition grid.
                If strDisplayMessage.Trim <> "" AndAlso booAttachmentPresent <> False Then
                    'Attachment and notes
                    grdReqResults.ChangeARowsBackColor(row, NandABackColor)
                    grdReqResults.ChangeARowsForeColor(row, NandAFontColor)

                ElseIf strDisplayMessage.Trim <> "" Then
                    grdReqResults.ChangeARowsBackColor(row, NotesBackColor)
                    grdReqResults.ChangeARowsForeColor(row, NotesFontColor)
                ElseIf booAttachmentPresent = True Then
                    grdReqResults.ChangeARowsBackColor(row, AttachBackColor)
                    grdReqResults.ChangeARowsForeColor(row, AttachFontColor)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
