Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements ITerminator

    ''' <summary>
    ''' Adds and styles the columns of the purchase order, requisition, queue and legend grids, then
    ''' loads each grid's saved settings. It only adds columns, so it expects every grid to start
    ''' with none.
    ''' </summary>
    Private Sub FormatMainGrid()
        'POGRID
        Try
            ' Each grid is built inside its own Try. A failure here leaves this grid partly built
            ' and skips its LoadGridSettings, but the other three grids are still formatted. The
            ' Catch does nothing, so no error reaches the user.
            With DirectCast(grdPOResults, DataGridView)
                ' The row header is fixed at 25 pixels, and DisableResizing stops the user from
                ' dragging it wider.
                .RowHeadersWidth = 25
                ' DisableResizing is not one of the AutoSize modes, so the control does not work
                ' out the header width from its contents. The 25 set just above stays in force
                ' until LoadGridSettings or other code changes it.
                .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

                ' Each column is added under a name, and every following line looks the column up
                ' by that exact name. A name that does not match finds no column, and the Catch
                ' ends this grid's setup. The order of the Add calls is the left-to-right order on
                ' screen.
                .Columns.Add("PO#", "PO#")
                ' Columns.Add has already given this header the same text, so this assignment
                ' changes nothing by itself. A header that differs from the column's name is set
                ' in this way, as the Complete, NT, RQ, QueueName, Notes and Desc columns do
                ' further down.
                .Columns("PO#").HeaderText = "PO#"
                ' Widths are in pixels and are only defaults. LoadGridSettings runs after every
                ' column in this grid is built and may put stored values in their place.
                .Columns("PO#").Width = 50
                ' ReadOnly is set on each column one at a time. The PO grid's own ReadOnly
                ' property is not set anywhere in this method.
                .Columns("PO#").ReadOnly = True
                ' A new DataGridView column is visible by default, so this line leaves PO# as it
                ' was. Only the False assignments further down change which columns are shown.
                .Columns("PO#").Visible = True
                ' PO# cell text is centred while its header is left-aligned. The cell style and
                ' the header style are separate objects, so changing one does not move the other.
                .Columns("PO#").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' A style set on the HeaderCell itself applies to this one header and takes
                ' precedence over the grid-wide column header style.
                .Columns("PO#").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Req# is also a column name in the requisition and queue grids. Each grid has its
                ' own Columns collection, so the same name in different grids does not clash, and
                ' a lookup on one grid never finds another grid's column.
                .Columns.Add("Req#", "Req#")
                .Columns("Req#").HeaderText = "Req#"
                .Columns("Req#").Width = 50
                .Columns("Req#").ReadOnly = True
                .Columns("Req#").Visible = True
                .Columns("Req#").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Req#").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Date and Date Entered both use the 70-pixel width and centred cells that every
                ' date column in the PO grid gets.
                .Columns.Add("Date", "Date")
                .Columns("Date").HeaderText = "Date"
                .Columns("Date").Width = 70
                .Columns("Date").ReadOnly = True
                .Columns("Date").Visible = True
                .Columns("Date").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Date").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Date Entered", "Date Entered")
                .Columns("Date Entered").HeaderText = "Date Entered"
                .Columns("Date Entered").Width = 70
                .Columns("Date Entered").ReadOnly = True
                .Columns("Date Entered").Visible = True
                .Columns("Date Entered").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Date Entered").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Vendor gets only 50 pixels, and Vendor Name right after it gets 175. Only Site
                ' is wider among this grid's default widths.
                .Columns.Add("Vendor", "Vendor")
                .Columns("Vendor").HeaderText = "Vendor"
                .Columns("Vendor").Width = 50
                .Columns("Vendor").ReadOnly = True
                .Columns("Vendor").Visible = True
                .Columns("Vendor").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Vendor").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Vendor Name", "Vendor Name")
                .Columns("Vendor Name").HeaderText = "Vendor Name"
                .Columns("Vendor Name").Width = 175
                .Columns("Vendor Name").ReadOnly = True
                .Columns("Vendor Name").Visible = True
                .Columns("Vendor Name").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Vendor Name").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Column indices follow the order of the Add calls, so Amount is index 6, counting
                ' PO# as 0. Code that reaches a column by index, not by name, depends on this
                ' order.
                .Columns.Add("Amount", "Amount")
                .Columns("Amount").HeaderText = "Amount"
                .Columns("Amount").Width = 70
                .Columns("Amount").ReadOnly = True
                .Columns("Amount").Visible = True
                ' Amount is right-aligned so figures line up on their last digit. Its header stays
                ' left-aligned like every other header in this grid.
                .Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("Amount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Date Printed has the same 70-pixel, centred setup as the other date columns and
                ' sits at index 7.
                .Columns.Add("Date Printed", "Date Printed")
                .Columns("Date Printed").HeaderText = "Date Printed"
                .Columns("Date Printed").Width = 70
                .Columns("Date Printed").ReadOnly = True
                .Columns("Date Printed").Visible = True
                .Columns("Date Printed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Date Printed").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' At 225 pixels Site is the widest column in the PO grid. It takes 225 of the 1025
                ' pixels that the visible columns use by default.
                .Columns.Add("Site", "Site")
                .Columns("Site").HeaderText = "Site"
                .Columns("Site").Width = 225
                .Columns("Site").ReadOnly = True
                .Columns("Site").Visible = True
                .Columns("Site").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Site").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Default visible widths are 50+50+70+70+50+175+70+70+225+25+100+70 = 1025 pixels,
                ' plus the 25-pixel row header, for 1050 in all.
                .Columns.Add("#I", "#I")
                .Columns("#I").HeaderText = "#I"
                .Columns("#I").Width = 25
                .Columns("#I").ReadOnly = True
                .Columns("#I").Visible = True
                .Columns("#I").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("#I").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Remote Status, index 10, is the last column added before the hidden District and
                ' FY.
                .Columns.Add("Remote Status", "Remote Status")
                .Columns("Remote Status").HeaderText = "Remote Status"
                .Columns("Remote Status").Width = 100
                .Columns("Remote Status").ReadOnly = True
                .Columns("Remote Status").Visible = True
                .Columns("Remote Status").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Remote Status").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("District", "District")
                .Columns("District").HeaderText = "District"
                ' A hidden column keeps its 100-pixel width. That width applies only if Visible is
                ' later set to True, by code or by stored settings.
                .Columns("District").Width = 100
                .Columns("District").ReadOnly = True
                ' District, FY and Attach start hidden. They still exist in the grid, so their
                ' cells can be filled and read by name.
                .Columns("District").Visible = False
                .Columns("District").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("District").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' FY, index 12, is hidden like District and has the same 100-pixel width and
                ' centred cells.
                .Columns.Add("FY", "FY")
                .Columns("FY").HeaderText = "FY"
                .Columns("FY").Width = 100
                .Columns("FY").ReadOnly = True
                .Columns("FY").Visible = False
                .Columns("FY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("FY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Notes is the only visible column added after the hidden District and FY. On
                ' screen it therefore comes straight after Remote Status.
                .Columns.Add("Notes", "Notes")
                .Columns("Notes").HeaderText = "Notes"
                .Columns("Notes").Width = 70
                .Columns("Notes").ReadOnly = True
                .Columns("Notes").Visible = True
                .Columns("Notes").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Notes").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Attach is the fifteenth and last PO grid column, index 14. Of those fifteen
                ' columns, three start hidden: District, FY and Attach.
                .Columns.Add("Attach", "Attach")
                .Columns("Attach").HeaderText = "Attach"
                .Columns("Attach").Width = 50
                .Columns("Attach").ReadOnly = True
                .Columns("Attach").Visible = False
                .Columns("Attach").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Attach").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Runs after all columns are defined, so the saved settings are applied after the
                ' defaults above. POGrid is a key separate from the requisition grid's.
                LoadGridSettings(grdPOResults, True, True, False, "POGrid")
            End With
        Catch ex As Exception
            'NoAction
        End Try

        'REQGRID
        Try
            ' The requisition grid gets the same fixed 25-pixel row header as the PO grid. If the
            ' cast fails, the Catch skips the whole requisition grid, including RQGrid settings.
            With DirectCast(grdReqResults, DataGridView)
                .RowHeadersWidth = 25
                .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

                ' The first thirteen columns have the same names, widths and order as the PO grid.
                ' The columns added after Notes exist only in this grid.
                .Columns.Add("PO#", "PO#")
                ' PO# through Notes repeat the PO grid's settings line for line. A change meant
                ' for both grids has to be made in both blocks, because nothing here copies one
                ' grid's setup to the other.
                .Columns("PO#").HeaderText = "PO#"
                .Columns("PO#").Width = 50
                .Columns("PO#").ReadOnly = True
                .Columns("PO#").Visible = True
                .Columns("PO#").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("PO#").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Req#", "Req#")
                .Columns("Req#").HeaderText = "Req#"
                .Columns("Req#").Width = 50
                .Columns("Req#").ReadOnly = True
                .Columns("Req#").Visible = True
                .Columns("Req#").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Req#").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Date", "Date")
                .Columns("Date").HeaderText = "Date"
                .Columns("Date").Width = 70
                .Columns("Date").ReadOnly = True
                .Columns("Date").Visible = True
                .Columns("Date").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Date").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Date Entered", "Date Entered")
                .Columns("Date Entered").HeaderText = "Date Entered"
                .Columns("Date Entered").Width = 70
                .Columns("Date Entered").ReadOnly = True
                .Columns("Date Entered").Visible = True
                .Columns("Date Entered").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Date Entered").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Vendor", "Vendor")
                .Columns("Vendor").HeaderText = "Vendor"
                .Columns("Vendor").Width = 50
                .Columns("Vendor").ReadOnly = True
                .Columns("Vendor").Visible = True
                .Columns("Vendor").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Vendor").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Vendor Name", "Vendor Name")
                .Columns("Vendor Name").HeaderText = "Vendor Name"
                .Columns("Vendor Name").Width = 175
                .Columns("Vendor Name").ReadOnly = True
                .Columns("Vendor Name").Visible = True
                .Columns("Vendor Name").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Vendor Name").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Amount", "Amount")
                .Columns("Amount").HeaderText = "Amount"
                .Columns("Amount").Width = 70
                .Columns("Amount").ReadOnly = True
                .Columns("Amount").Visible = True
                ' Amount has right-aligned cells and a left-aligned header here, matching the PO
                ' grid.
                .Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("Amount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Date Printed", "Date Printed")
                .Columns("Date Printed").HeaderText = "Date Printed"
                .Columns("Date Printed").Width = 70
                .Columns("Date Printed").ReadOnly = True
                .Columns("Date Printed").Visible = True
                .Columns("Date Printed").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Date Printed").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Site", "Site")
                .Columns("Site").HeaderText = "Site"
                ' Site keeps its 225 pixels and is still the widest default column in this grid.
                ' Vendor Name at 175 and Complete at 150 come next.
                .Columns("Site").Width = 225
                .Columns("Site").ReadOnly = True
                .Columns("Site").Visible = True
                .Columns("Site").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Site").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Default visible widths here add up to 1175 pixels once Complete's 150 is
                ' counted. With the 25-pixel row header that makes 1200.
                .Columns.Add("#I", "#I")
                .Columns("#I").HeaderText = "#I"
                .Columns("#I").Width = 25
                .Columns("#I").ReadOnly = True
                .Columns("#I").Visible = True
                .Columns("#I").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("#I").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Remote Status", "Remote Status")
                .Columns("Remote Status").HeaderText = "Remote Status"
                .Columns("Remote Status").Width = 100
                .Columns("Remote Status").ReadOnly = True
                .Columns("Remote Status").Visible = True
                .Columns("Remote Status").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Remote Status").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' District and FY are hidden here as in the PO grid, again at indices 11 and 12.
                .Columns.Add("District", "District")
                .Columns("District").HeaderText = "District"
                .Columns("District").Width = 100
                .Columns("District").ReadOnly = True
                .Columns("District").Visible = False
                .Columns("District").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("District").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("FY", "FY")
                .Columns("FY").HeaderText = "FY"
                .Columns("FY").Width = 100
                .Columns("FY").ReadOnly = True
                .Columns("FY").Visible = False
                .Columns("FY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("FY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Notes, index 13, is the last column placed the same way in both grids. Every
                ' column added after it sits to its right.
                .Columns.Add("Notes", "Notes")
                .Columns("Notes").HeaderText = "Notes"
                .Columns("Notes").Width = 70
                .Columns("Notes").ReadOnly = True
                .Columns("Notes").Visible = True
                .Columns("Notes").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Notes").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft


                ' Date Wait, Wait Queue, TY and Attach start hidden. Complete is the only visible
                ' column added after Notes.
                .Columns.Add("Date Wait", "Date Wait")
                ' Date Wait is index 14. It has the 70-pixel width of the other date columns but
                ' starts hidden.
                .Columns("Date Wait").HeaderText = "Date Wait"
                .Columns("Date Wait").Width = 70
                .Columns("Date Wait").ReadOnly = True
                .Columns("Date Wait").Visible = False
                .Columns("Date Wait").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Date Wait").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Wait Queue", "Wait Queue")
                .Columns("Wait Queue").HeaderText = "Wait Queue"
                ' Wait Queue is given 90 pixels and left-aligned cells even though it starts
                ' hidden.
                .Columns("Wait Queue").Width = 90
                .Columns("Wait Queue").ReadOnly = True
                .Columns("Wait Queue").Visible = False
                .Columns("Wait Queue").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Wait Queue").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("TY", "TY")
                .Columns("TY").HeaderText = "TY"
                ' TY, index 16, is 40 pixels wide and hidden.
                .Columns("TY").Width = 40
                .Columns("TY").ReadOnly = True
                .Columns("TY").Visible = False
                .Columns("TY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("TY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' The PO grid has an Attach column too, with the same 50-pixel hidden setup. It is
                ' index 14 there but index 17 here, so a lookup by index instead of by name would
                ' find a different column in each grid.
                .Columns.Add("Attach", "Attach")
                .Columns("Attach").HeaderText = "Attach"
                .Columns("Attach").Width = 50
                .Columns("Attach").ReadOnly = True
                .Columns("Attach").Visible = False
                .Columns("Attach").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Attach").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' The column name is Complete while the header reads Complete Status. Lookups use
                ' the name, so the header text can change without touching them.
                .Columns.Add("Complete", "Complete")
                .Columns("Complete").HeaderText = "Complete Status"
                ' Complete is index 18, the last of this grid's nineteen columns. With the default
                ' settings it is the rightmost visible column, at 150 pixels.
                .Columns("Complete").Width = 150
                .Columns("Complete").ReadOnly = True
                .Columns("Complete").Visible = True
                .Columns("Complete").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Complete").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' RQGrid keys this grid's settings apart from the PO grid's, even though most
                ' columns match.
                LoadGridSettings(grdReqResults, True, True, False, "RQGrid")
            End With
        Catch ex As Exception
            'NoAction
        End Try

        'QueueGRID
        Try
            ' Editable is set through the control itself, while every DataGridView setting goes
            ' through DirectCast. The cast throws InvalidCastException if the control is not a
            ' DataGridView, and the Catch then ends this grid's setup.
            With grdQueueResults
                ' Editable is a member of the grdQueueResults control's own type, not of
                ' DataGridView, so it is the only setting here made without the cast.
                .Editable = True
                ' The grid is left editable so the checkbox column can be ticked. Every other
                ' queue column below is ReadOnly, so the checkbox is the only cell a user can
                ' change.
                DirectCast(grdQueueResults, DataGridView).ReadOnly = False
                ' The queue grid gets the same fixed 25-pixel row header as the PO and requisition
                ' grids.
                DirectCast(grdQueueResults, DataGridView).RowHeadersWidth = 25
                DirectCast(grdQueueResults, DataGridView).RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

                ' _CheckCol is one column object held by the form, and a column can belong to only
                ' one DataGridView at a time. A second call to this method therefore throws here,
                ' and the Catch skips the rest of the queue grid, including its saved settings.
                DirectCast(grdQueueResults, DataGridView).Columns.Add(DirectCast(_CheckCol, DataGridViewColumn))
                ' Index 0 is the checkbox column only because this grid starts with no columns. A
                ' column already in the grid would be renamed here instead.
                DirectCast(grdQueueResults, DataGridView).Columns(0).Name = "Checkbox"
                ' The checkbox column has no title, and its header is the only one in the grid
                ' centred from the start.
                DirectCast(grdQueueResults, DataGridView).Columns(0).HeaderText = ""
                ' From this line on, the checkbox column is looked up by the name Checkbox, which
                ' was assigned just above, and no longer by index 0.
                DirectCast(grdQueueResults, DataGridView).Columns("Checkbox").Width = 25
                ' The user can tick this cell only because both the column and the grid have
                ' ReadOnly set to False. If either one were True, the checkbox could not be
                ' changed.
                DirectCast(grdQueueResults, DataGridView).Columns("Checkbox").ReadOnly = False
                ' Visible is fixed to True, not taken from a per-user flag, so the checkbox column
                ' is shown whatever the user's column choices are.
                DirectCast(grdQueueResults, DataGridView).Columns("Checkbox").Visible = True
                DirectCast(grdQueueResults, DataGridView).Columns("Checkbox").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter


                ' Se is a plain text column added by name and header text. It is index 1, straight
                ' after the checkbox, and is only 25 pixels wide.
                DirectCast(grdQueueResults, DataGridView).Columns.Add("Se", "Se")
                DirectCast(grdQueueResults, DataGridView).Columns("Se").HeaderText = "Se"
                DirectCast(grdQueueResults, DataGridView).Columns("Se").Width = 25
                DirectCast(grdQueueResults, DataGridView).Columns("Se").ReadOnly = True
                ' Most queue columns take their visibility from a per-user flag. The flag is read
                ' once, at this point, and the column does not follow later changes to it.
                DirectCast(grdQueueResults, DataGridView).Columns("Se").Visible = QueueSEColumn
                DirectCast(grdQueueResults, DataGridView).Columns("Se").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("Se").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("Req#", "Req#")
                DirectCast(grdQueueResults, DataGridView).Columns("Req#").HeaderText = "Req#"
                DirectCast(grdQueueResults, DataGridView).Columns("Req#").Width = 50
                DirectCast(grdQueueResults, DataGridView).Columns("Req#").ReadOnly = True
                ' Req# is shown only when QueueReqColumn is True. In this grid each Visible
                ' assignment reads its own flag, one flag for each column.
                DirectCast(grdQueueResults, DataGridView).Columns("Req#").Visible = QueueReqColumn
                DirectCast(grdQueueResults, DataGridView).Columns("Req#").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("Req#").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("Vendor", "Vendor")
                DirectCast(grdQueueResults, DataGridView).Columns("Vendor").HeaderText = "Vendor"
                ' Vendor is 210 pixels wide here but 50 in the PO grid, because each grid sets its
                ' widths on its own.
                DirectCast(grdQueueResults, DataGridView).Columns("Vendor").Width = 210
                DirectCast(grdQueueResults, DataGridView).Columns("Vendor").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("Vendor").Visible = QueueVenColumn
                ' Vendor cells are left-aligned here. The PO and requisition grids centre theirs.
                DirectCast(grdQueueResults, DataGridView).Columns("Vendor").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DirectCast(grdQueueResults, DataGridView).Columns("Vendor").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("Amount", "Amount")
                DirectCast(grdQueueResults, DataGridView).Columns("Amount").HeaderText = "Amount"
                DirectCast(grdQueueResults, DataGridView).Columns("Amount").Width = 70
                DirectCast(grdQueueResults, DataGridView).Columns("Amount").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("Amount").Visible = QueueAmtColumn
                ' Amount has right-aligned cells here, as in the other two grids, so amounts line
                ' up on their last digit.
                DirectCast(grdQueueResults, DataGridView).Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DirectCast(grdQueueResults, DataGridView).Columns("Amount").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("Date Added", "Date Added")
                DirectCast(grdQueueResults, DataGridView).Columns("Date Added").HeaderText = "Date Added"
                DirectCast(grdQueueResults, DataGridView).Columns("Date Added").Width = 70
                DirectCast(grdQueueResults, DataGridView).Columns("Date Added").ReadOnly = True
                ' Date Added follows QueueDateAddColumn and uses the usual 70-pixel centred date
                ' setup.
                DirectCast(grdQueueResults, DataGridView).Columns("Date Added").Visible = QueueDateAddColumn
                DirectCast(grdQueueResults, DataGridView).Columns("Date Added").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("Date Added").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("Del By", "Del By")
                DirectCast(grdQueueResults, DataGridView).Columns("Del By").HeaderText = "Del By"
                DirectCast(grdQueueResults, DataGridView).Columns("Del By").Width = 70
                DirectCast(grdQueueResults, DataGridView).Columns("Del By").ReadOnly = True
                ' Del By and Subt By each have their own flag, QueueDelByColumn and
                ' QueueSubtByColumn, so either one can be shown without the other.
                DirectCast(grdQueueResults, DataGridView).Columns("Del By").Visible = QueueDelByColumn
                DirectCast(grdQueueResults, DataGridView).Columns("Del By").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("Del By").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("Subt By", "Subt By")
                DirectCast(grdQueueResults, DataGridView).Columns("Subt By").HeaderText = "Subt By"
                DirectCast(grdQueueResults, DataGridView).Columns("Subt By").Width = 50
                DirectCast(grdQueueResults, DataGridView).Columns("Subt By").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("Subt By").Visible = QueueSubtByColumn
                DirectCast(grdQueueResults, DataGridView).Columns("Subt By").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("Subt By").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("Site", "Site")
                DirectCast(grdQueueResults, DataGridView).Columns("Site").HeaderText = "Site"
                DirectCast(grdQueueResults, DataGridView).Columns("Site").Width = 40
                DirectCast(grdQueueResults, DataGridView).Columns("Site").ReadOnly = True
                ' Site is 40 pixels wide in this grid, against 225 in the PO and requisition
                ' grids, and its cells are centred, not left-aligned.
                DirectCast(grdQueueResults, DataGridView).Columns("Site").Visible = QueueSiteColumn
                DirectCast(grdQueueResults, DataGridView).Columns("Site").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("Site").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("Commodity", "Commodity")
                DirectCast(grdQueueResults, DataGridView).Columns("Commodity").HeaderText = "Commodity"
                ' Commodity gets 63 pixels and follows QueueCommColumn.
                DirectCast(grdQueueResults, DataGridView).Columns("Commodity").Width = 63
                DirectCast(grdQueueResults, DataGridView).Columns("Commodity").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("Commodity").Visible = QueueCommColumn
                DirectCast(grdQueueResults, DataGridView).Columns("Commodity").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("Commodity").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' This column is named PO, without the # that the other grids' PO# column has. A
                ' lookup written for one name does not find the other.
                DirectCast(grdQueueResults, DataGridView).Columns.Add("PO", "PO")
                DirectCast(grdQueueResults, DataGridView).Columns("PO").HeaderText = "PO"
                DirectCast(grdQueueResults, DataGridView).Columns("PO").Width = 25
                DirectCast(grdQueueResults, DataGridView).Columns("PO").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("PO").Visible = QueuePOColumn
                DirectCast(grdQueueResults, DataGridView).Columns("PO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("PO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("NT", "NT")
                ' The short name NT is what lookups use, while the header reads App Notes. RQ,
                ' QueueName, Notes and Desc follow the same pattern, with their longer headers set
                ' separately.
                DirectCast(grdQueueResults, DataGridView).Columns("NT").HeaderText = "App Notes"
                ' NT, RQ and AT each get 45 pixels with centred cells.
                DirectCast(grdQueueResults, DataGridView).Columns("NT").Width = 45
                DirectCast(grdQueueResults, DataGridView).Columns("NT").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("NT").Visible = QueueAppNoteColumn
                DirectCast(grdQueueResults, DataGridView).Columns("NT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("NT").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("RQ", "RQ")
                DirectCast(grdQueueResults, DataGridView).Columns("RQ").HeaderText = "RQ Notes"
                DirectCast(grdQueueResults, DataGridView).Columns("RQ").Width = 45
                DirectCast(grdQueueResults, DataGridView).Columns("RQ").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("RQ").Visible = QueueRQNoteColumn
                DirectCast(grdQueueResults, DataGridView).Columns("RQ").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("RQ").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' AT is the only one of the three notes-style columns whose header is the same as
                ' its name.
                DirectCast(grdQueueResults, DataGridView).Columns.Add("AT", "AT")
                DirectCast(grdQueueResults, DataGridView).Columns("AT").HeaderText = "AT"
                DirectCast(grdQueueResults, DataGridView).Columns("AT").Width = 45
                DirectCast(grdQueueResults, DataGridView).Columns("AT").ReadOnly = True

                ' AT can be shown only when the server data type, trimmed of surrounding spaces,
                ' is exactly QDBI. For any other type it stays hidden whatever the user's
                ' QueueATColumn choice is. If ServerDataType is Nothing, Trim throws, and the
                ' Catch abandons the remaining queue columns and LoadGridSettings.
                If _MySocketProxy.ServerDataType.Trim = "QDBI" Then
                    ' For example, a ServerDataType of "QDBI  " trims to "QDBI" and passes the
                    ' test, and AT then shows only if QueueATColumn is also True. A value such as
                    ' "QDB" fails the test and leaves AT hidden.
                    DirectCast(grdQueueResults, DataGridView).Columns("AT").Visible = QueueATColumn
                Else
                    DirectCast(grdQueueResults, DataGridView).Columns("AT").Visible = False
                End If

                ' The cell and header alignments are set after the If, so they apply whichever
                ' branch ran.
                DirectCast(grdQueueResults, DataGridView).Columns("AT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' AT gets a centred header, unlike the other text columns in this grid.
                DirectCast(grdQueueResults, DataGridView).Columns("AT").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' Q# is always visible, unlike the flag-driven columns around it.
                DirectCast(grdQueueResults, DataGridView).Columns.Add("Q#", "Q#")
                ' Q# is index 14 and 25 pixels wide, and it is the last visible column before the
                ' block of always-hidden ones.
                DirectCast(grdQueueResults, DataGridView).Columns("Q#").HeaderText = "Q#"
                DirectCast(grdQueueResults, DataGridView).Columns("Q#").Width = 25
                DirectCast(grdQueueResults, DataGridView).Columns("Q#").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("Q#").Visible = True
                DirectCast(grdQueueResults, DataGridView).Columns("Q#").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("Q#").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Key, RefFlag, ReqWOAcct and CanAppWOAcct are always hidden, and no user flag
                ' controls them. They exist so each row can carry those values by name.
                DirectCast(grdQueueResults, DataGridView).Columns.Add("Key", "Key")
                ' Key is index 15. Like RefFlag at 16, it is 25 pixels wide and never visible at
                ' this point.
                DirectCast(grdQueueResults, DataGridView).Columns("Key").HeaderText = "Key"
                DirectCast(grdQueueResults, DataGridView).Columns("Key").Width = 25
                DirectCast(grdQueueResults, DataGridView).Columns("Key").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("Key").Visible = False
                DirectCast(grdQueueResults, DataGridView).Columns("Key").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("Key").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' RefFlag sits between Key and QueueName. Its header matches its name, because it
                ' is not meant to be shown.
                DirectCast(grdQueueResults, DataGridView).Columns.Add("RefFlag", "RefFlag")
                DirectCast(grdQueueResults, DataGridView).Columns("RefFlag").HeaderText = "RefFlag"
                DirectCast(grdQueueResults, DataGridView).Columns("RefFlag").Width = 25
                DirectCast(grdQueueResults, DataGridView).Columns("RefFlag").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("RefFlag").Visible = False
                DirectCast(grdQueueResults, DataGridView).Columns("RefFlag").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("RefFlag").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("QueueName", "QueueName")
                ' The header reads Queue Name with a space, while the name has none. A lookup must
                ' use QueueName, and using the header text would find nothing.
                DirectCast(grdQueueResults, DataGridView).Columns("QueueName").HeaderText = "Queue Name"
                ' QueueName and the Notes column after it are 200 pixels each, the widest columns
                ' in this grid after Vendor and Desc at 210.
                DirectCast(grdQueueResults, DataGridView).Columns("QueueName").Width = 200
                DirectCast(grdQueueResults, DataGridView).Columns("QueueName").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("QueueName").Visible = QueueNameColumn
                DirectCast(grdQueueResults, DataGridView).Columns("QueueName").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DirectCast(grdQueueResults, DataGridView).Columns("QueueName").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("Notes", "Notes")
                ' This Notes column is unrelated to the PO and requisition grids' Notes. It shares
                ' the name but has the header Special Notes and is 200 pixels wide, not 70.
                DirectCast(grdQueueResults, DataGridView).Columns("Notes").HeaderText = "Special Notes"
                DirectCast(grdQueueResults, DataGridView).Columns("Notes").Width = 200
                DirectCast(grdQueueResults, DataGridView).Columns("Notes").ReadOnly = True
                ' Special Notes follows the user's QueueSpecNotesColumn choice only when
                ' MustChangeOnRefer is True. Otherwise it is always hidden.
                If _UsersecRQRQMG.MustChangeOnRefer = True Then
                    DirectCast(grdQueueResults, DataGridView).Columns("Notes").Visible = QueueSpecNotesColumn
                Else
                    DirectCast(grdQueueResults, DataGridView).Columns("Notes").Visible = False
                End If

                ' If _UsersecRQRQMG were Nothing, reading MustChangeOnRefer just above would
                ' throw, and the Catch would skip the remaining queue columns and
                ' LoadGridSettings.
                DirectCast(grdQueueResults, DataGridView).Columns("Notes").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DirectCast(grdQueueResults, DataGridView).Columns("Notes").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("ReqWOAcct", "ReqWOAcct")
                ' ReqWOAcct keeps its name as its header, and like the other always-hidden columns
                ' it is not tied to any user flag.
                DirectCast(grdQueueResults, DataGridView).Columns("ReqWOAcct").HeaderText = "ReqWOAcct"
                ' The 10-pixel width only matters if this column is ever made visible.
                DirectCast(grdQueueResults, DataGridView).Columns("ReqWOAcct").Width = 10
                DirectCast(grdQueueResults, DataGridView).Columns("ReqWOAcct").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("ReqWOAcct").Visible = False
                DirectCast(grdQueueResults, DataGridView).Columns("ReqWOAcct").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DirectCast(grdQueueResults, DataGridView).Columns("ReqWOAcct").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("CanAppWOAcct", "CanAppWOAcct")
                DirectCast(grdQueueResults, DataGridView).Columns("CanAppWOAcct").HeaderText = "CanAppWOAcct"
                ' CanAppWOAcct, index 20, mirrors ReqWOAcct: 10 pixels, hidden and read-only.
                DirectCast(grdQueueResults, DataGridView).Columns("CanAppWOAcct").Width = 10
                DirectCast(grdQueueResults, DataGridView).Columns("CanAppWOAcct").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("CanAppWOAcct").Visible = False
                DirectCast(grdQueueResults, DataGridView).Columns("CanAppWOAcct").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DirectCast(grdQueueResults, DataGridView).Columns("CanAppWOAcct").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Date Queued and the columns after it are added after the hidden ones, so they
                ' sit to their right in column order.
                DirectCast(grdQueueResults, DataGridView).Columns.Add("Date Queued", "Date Queued")
                ' Date Queued is index 21 and follows QueueDateQueuedColumn, with the usual
                ' 70-pixel centred date setup.
                DirectCast(grdQueueResults, DataGridView).Columns("Date Queued").HeaderText = "Date Queued"
                DirectCast(grdQueueResults, DataGridView).Columns("Date Queued").Width = 70
                DirectCast(grdQueueResults, DataGridView).Columns("Date Queued").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("Date Queued").Visible = QueueDateQueuedColumn
                DirectCast(grdQueueResults, DataGridView).Columns("Date Queued").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DirectCast(grdQueueResults, DataGridView).Columns("Date Queued").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("PO Type", "PO Type")
                ' The name PO Type includes a space, so a lookup must use that exact text. Its
                ' 40-pixel width matches Site and TY.
                DirectCast(grdQueueResults, DataGridView).Columns("PO Type").HeaderText = "PO Type"
                DirectCast(grdQueueResults, DataGridView).Columns("PO Type").Width = 40
                DirectCast(grdQueueResults, DataGridView).Columns("PO Type").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("PO Type").Visible = QueuePOTypeColumn
                DirectCast(grdQueueResults, DataGridView).Columns("PO Type").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DirectCast(grdQueueResults, DataGridView).Columns("PO Type").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                DirectCast(grdQueueResults, DataGridView).Columns.Add("Desc", "Desc")
                ' Desc shows the header Description and is 210 pixels wide. At index 23 it is the
                ' last of the queue grid's 24 columns.
                DirectCast(grdQueueResults, DataGridView).Columns("Desc").HeaderText = "Description"
                DirectCast(grdQueueResults, DataGridView).Columns("Desc").Width = 210
                DirectCast(grdQueueResults, DataGridView).Columns("Desc").ReadOnly = True
                DirectCast(grdQueueResults, DataGridView).Columns("Desc").Visible = QueueDescColumn
                DirectCast(grdQueueResults, DataGridView).Columns("Desc").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DirectCast(grdQueueResults, DataGridView).Columns("Desc").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            End With

            ' Loaded only after every queue column and its defaults exist, so whatever these
            ' settings apply comes after the defaults above and takes precedence over them.
            ' QueueGrid is this grid's own key.
            LoadGridSettings(grdQueueResults, True, True, False, "QueueGrid")

        Catch ex As Exception
            'NoAction
        End Try

        'LegendGRID
        Try
            ' The legend grid gets no row header settings, so its row header keeps the grid's own
            ' width. Its four columns total 360+130+80+160 = 730 pixels.
            With DirectCast(grdLegend, DataGridView)
                ' The legend grid's own ReadOnly is not set, so each of its four columns is made
                ' ReadOnly one by one. Queue is index 0 and, at 360 pixels, its widest column.
                .Columns.Add("Queue", "Queue")
                .Columns("Queue").HeaderText = "Queue"
                .Columns("Queue").Width = 360
                .Columns("Queue").ReadOnly = True
                .Columns("Queue").Visible = True
                ' Every legend column is NotSortable, so clicking a header leaves the rows in the
                ' order they were added.
                .Columns("Queue").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("Queue").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Queue").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Owner", "Owner")
                .Columns("Owner").HeaderText = "Owner"
                ' Owner is index 1 and is 130 pixels wide.
                .Columns("Owner").Width = 130
                .Columns("Owner").ReadOnly = True
                .Columns("Owner").Visible = True
                ' Columns.Add with a name and header text creates a text box column whose SortMode
                ' defaults to Automatic. This means the PO, requisition and queue grids can be
                ' sorted by clicking a header, and of these four grids only the legend turns
                ' sorting off.
                .Columns("Owner").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("Owner").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("Owner").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("Absent", "Absent")
                .Columns("Absent").HeaderText = "Absent"
                ' Absent is index 2 and is 80 pixels wide, the narrowest legend column.
                .Columns("Absent").Width = 80
                .Columns("Absent").ReadOnly = True
                .Columns("Absent").Visible = True
                .Columns("Absent").SortMode = DataGridViewColumnSortMode.NotSortable
                ' Absent is the only centred legend column. The others hold text and stay
                ' left-aligned.
                .Columns("Absent").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("Absent").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Return is index 3, the last legend column, at 160 pixels.
                .Columns.Add("Return", "Return")
                .Columns("Return").HeaderText = "Return"
                .Columns("Return").Width = 160
                .Columns("Return").ReadOnly = True
                .Columns("Return").Visible = True
                .Columns("Return").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("Return").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                ' The four LoadGridSettings calls in this method pass the same three flags, True,
                ' True, False, and differ only in the grid and the settings key.
                .Columns("Return").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' LegendGrid is this grid's own settings key, loaded after its columns exist.
                LoadGridSettings(grdLegend, True, True, False, "LegendGrid")
            End With
        Catch ex As Exception
            'NoAction
        End Try

    End Sub

End Class
