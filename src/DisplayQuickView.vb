' Turns an array of purchase-order quick-view records into a report in two forms: plain lines fed
' to the inpMain print component, or an HTML page assigned to its HTMLText. Initialize must run
' first, because it hands over the record array and the has-data flag that both builders read.
' CreatePOQuickView may first call CreatePOQuickViewHtml, then writes the text lines and opens the
' print view. Both builders make the same first pass, which collects message lines by SubType. A
' second pass then routes each record by its Type and SubType codes under the _POQuickViewInfo
' flags. Font sizes for the HTML come from one shared template, filled once when the class is
' first used.
Imports System.Net
Imports System.Text
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal

Friend Class DisplayQuickView

    ''' <summary>
    ''' Print component used by both builders. CreatePOQuickView adds text lines to it and shows it,
    ''' and both methods give its FileSaveLocation a default when that is blank.
    ''' </summary>
    Friend WithEvents inpMain As New TELTANORInstaPrint

    ''' <summary>
    ''' Records set by Initialize. Each one carries Type, SubType, SpecialSubType and Text, and both
    ''' builders walk them in array order.
    ''' </summary>
    Dim _POQuickViewText() As POQuickViewData = Nothing
    ''' <summary>
    ''' Copied at Initialize. When False, the text builder shows a message box instead of printing,
    ''' and the HTML builder returns an empty string.
    ''' </summary>
    Dim _booPOQuickViewHasData As Boolean = False

    ''' <summary>
    ''' One template serves every instance, so all quick views use the same font sizes. Its values
    ''' are read once, so later changes to USERSEC_POQVLO do not reach it.
    ''' </summary>
    Private Shared _template As New POQuickViewHtmlTemplate()
    ''' <summary>
    ''' Runs once before the class is first used. It copies the base pixel size and the per-block
    ''' percentages from the POQVLO user settings into the shared template.
    ''' </summary>
    Shared Sub New()
        ' If one setting cannot be read, only that assignment is skipped and the next one still
        ' runs, so the template keeps whatever value it already had for the failed field.
        On Error Resume Next
        With _template
            .BaseFontSizeInPx = UserSecurityManager.USERSEC_POQVLO.BaseFontSizeInPx
            .TitleFontPct = UserSecurityManager.USERSEC_POQVLO.TitleFontPct
            .HeaderFontPct = UserSecurityManager.USERSEC_POQVLO.HeaderFontPct
            .V1V2FontPct = UserSecurityManager.USERSEC_POQVLO.V1V2FontPct
            .Section1FontPct = UserSecurityManager.USERSEC_POQVLO.Section1FontPct
            .Section2FontPct = UserSecurityManager.USERSEC_POQVLO.Section2FontPct
            .Section3FontPct = UserSecurityManager.USERSEC_POQVLO.Section3FontPct
        End With
    End Sub

    ''' <summary>
    ''' Must be called before either builder, since both walk the stored array. The field refers to
    ''' the caller's array, so later changes to its records are seen. The Boolean is copied, so
    ''' later changes to the caller's flag are not.
    ''' </summary>
    Sub Initialize(ByRef POQuickViewText() As POQuickViewData, ByRef booPOQuickViewHasData As Boolean)
        _POQuickViewText = POQuickViewText
        _booPOQuickViewHasData = booPOQuickViewHasData
    End Sub

    ''' <summary>
    ''' Builds and shows the quick view. The HTML copy is made first, and only when the POQVLO
    ''' request returns non-blank text. The text lines then go to inpMain in record order, each kind
    ''' only when its _POQuickViewInfo flag is set, and the view is opened at the end.
    ''' </summary>
    Sub CreatePOQuickView()
        ' Trim keeps an answer made only of spaces from counting as a setting.
        If Trim(ProcessRequestForUSERSEC("POQVLO", 1, 70)) <> "" Then
            inpMain.HTMLText = CreatePOQuickViewHtml()
        End If

        ' Gives the print component a folder under the user data path when none was set. The HTML
        ' builder repeats this check because it can be called on its own.
        If (inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim() = "") Then
            inpMain.FileSaveLocation = TELTANORPathDataQCCUser & "\temp\"
        End If

        'create local string arrays
        Dim strVDetailCodes() As String = Nothing
        ' Each counter starts at -1, so the first match raises it to 0 and ReDim Preserve grows
        ' the array to exactly one element. An array with no matches stays Nothing.
        Dim intVDetailCodesCounter As Integer = -1
        Dim strVDetailText() As String = Nothing
        Dim intVDetailTextCounter As Integer = -1
        Dim strADetailCodes() As String = Nothing
        Dim intADetailCodesCounter As Integer = -1
        Dim strADetailText() As String = Nothing
        Dim intADetailTextCounter As Integer = -1

        'read through the dynamic array and build string array variables
        For i As Integer = 0 To UBound(_POQuickViewText)
            'get the vendor message codes printed at beginning (below the items)
            If _POQuickViewText(i).Type = "01" And _POQuickViewText(i).SubType = "02" Then
                ' Type 01 SubType 02 lines are kept whole. These are the lines written when
                ' BegEndMessage is Codes.
                intVDetailTextCounter += 1
                ReDim Preserve strVDetailText(intVDetailTextCounter)
                strVDetailText(intVDetailTextCounter) = _POQuickViewText(i).Text
            End If

            'strip out the code portion and the level markings from the vendor message text
            If _POQuickViewText(i).Type = "01" And _POQuickViewText(i).SubType = "03" Then
                intVDetailCodesCounter += 1
                ReDim Preserve strVDetailCodes(intVDetailCodesCounter)
                ' Mid is 1-based and keeps up to 60 characters starting at the 10th, so the first
                ' nine are dropped. An 80-character line yields characters 10 to 69, and a line of
                ' nine characters or fewer yields an empty string. These trimmed lines are written
                ' when BegEndMessage is Text.
                strVDetailCodes(intVDetailCodesCounter) = Mid(_POQuickViewText(i).Text, 10, 60)
            End If

            'get the accounting message codes printed at beginning (below the items)
            If _POQuickViewText(i).Type = "01" And _POQuickViewText(i).SubType = "04" Then
                ' Accounting counterpart of the SubType 02 lines, written at the first Type 03
                ' record when BegEndMessage is Codes.
                intADetailTextCounter += 1
                ReDim Preserve strADetailText(intADetailTextCounter)
                strADetailText(intADetailTextCounter) = _POQuickViewText(i).Text
            End If

            'strip out the code portion and the level markings from the accounting message text
            If _POQuickViewText(i).Type = "01" And _POQuickViewText(i).SubType = "05" Then
                intADetailCodesCounter += 1
                ReDim Preserve strADetailCodes(intADetailCodesCounter)
                ' Same nine-character cut as the vendor lines. These are written at the first Type
                ' 03 record when BegEndMessage is Text.
                strADetailCodes(intADetailCodesCounter) = Mid(_POQuickViewText(i).Text, 10, 60)
            End If
        Next

        'If there is data..
        If _booPOQuickViewHasData Then
            ' ClearText is called before any record is added, so the lines that follow are added
            ' after that call.
            inpMain.ClearText()

            Dim z1 As Integer = 0
            Dim booVendorMessageCodes As Boolean = False
            Dim booVendorMessageText As Boolean = False
            Dim booAccountingMessageCodes As Boolean = False
            Dim booAccountingMessageText As Boolean = False
            ' i and j mark whether an item line or an account header has been written yet; they
            ' are not indexes. The For loop's i above is scoped to that loop, so the names do not
            ' clash.
            Dim i As Boolean = False
            Dim j As Boolean = False

            'process through dynamic text
            Dim varAcIn As Integer = UBound(_POQuickViewText)
            z1 = 0
            ' Walks every record once in array order, so the printed order follows the record
            ' order rather than a fixed section order. varAcIn was read before the loop starts.
            Do While z1 <= varAcIn
                ' The title comes from a Type 01 SubType 00 record, but that record's text is
                ' ignored. The leading spaces push the fixed caption toward the middle of the
                ' monospace line.
                If _POQuickViewText(z1).Type = "01" And _POQuickViewText(z1).SubType = "00" AndAlso _POQuickViewInfo.HeaderInfoHeaderLabels Then
                    inpMain.AddLine("                                PO/REQ Quick View", 0)
                    inpMain.AddLine("", 0)
                End If
                ' Header, vendor phone and shipping lines (SubTypes 01, 06 and 07) are copied as
                ' they are, each under its own flag.
                If _POQuickViewText(z1).Type = "01" And _POQuickViewText(z1).SubType = "01" AndAlso _POQuickViewInfo.HeaderInfoHeader Then
                    inpMain.AddLine(_POQuickViewText(z1).Text, 0)
                End If
                If _POQuickViewText(z1).Type = "01" And _POQuickViewText(z1).SubType = "06" AndAlso _POQuickViewInfo.HeaderInfoVendorPhone Then
                    inpMain.AddLine(_POQuickViewText(z1).Text, 0)
                End If
                If _POQuickViewText(z1).Type = "01" And _POQuickViewText(z1).SubType = "07" AndAlso _POQuickViewInfo.HeaderInfoVendorShippingInfo Then
                    inpMain.AddLine(_POQuickViewText(z1).Text, 0)
                End If

                'process vendor message info (aka detail text)
                If booVendorMessageText = False Then
                    ' Vendor messages are written once, at the first Type 02 record, before that
                    ' record's own check below, so they land above the item labels and item data.
                    ' BegEndMessage holds one value, so at most one of the two branches writes
                    ' lines. For any other value, only the trailing blank line is added.
                    If _POQuickViewText(z1).Type = "02" Then
                        'if the user requested vendor message code printing then
                        If _POQuickViewInfo.BegEndMessage = POQuickViewSettings.MessageType.Codes Then
                            'add a blank line, if we haven't already
                            If booVendorMessageCodes = False Then
                                ' Together with the trailing blank line, this frames the message
                                ' lines. The flag is shared by the Codes and Text branches, so
                                ' only one leading blank line is written.
                                inpMain.AddLine("", 0)
                                booVendorMessageCodes = True
                            End If

                            'add as many lines as there are short codes for the vendor messages.
                            Try
                                ' When no SubType 02 lines were collected, the array is Nothing
                                ' and UBound throws. The empty Catch then skips the loop, leaving
                                ' only the blank lines around the message block.
                                For j1 As Integer = 0 To UBound(strVDetailText)
                                    inpMain.AddLine(strVDetailText(j1), 0)
                                Next
                            Catch ex As Exception
                            End Try
                        End If

                        'if the user requested vendor message text printing then
                        If _POQuickViewInfo.BegEndMessage = POQuickViewSettings.MessageType.Text Then
                            'add a blank line, if we haven't already
                            If booVendorMessageCodes = False Then
                                inpMain.AddLine("", 0)
                                booVendorMessageCodes = True
                            End If

                            'add as many lines as there are text lines for the vendor messages.
                            Try
                                ' Text mode writes the trimmed SubType 03 lines collected above,
                                ' not the whole SubType 02 lines.
                                For j1 As Integer = 0 To UBound(strVDetailCodes)
                                    inpMain.AddLine(strVDetailCodes(j1), 0)
                                Next
                            Catch ex As Exception
                            End Try
                        End If

                        'follow vendor messages with a blank line.
                        inpMain.AddLine("", 0)

                        'force this to only run once.
                        booVendorMessageText = True
                    End If
                End If

                ' Item labels and item lines are checked after the message block within the same
                ' iteration, which is why the messages come before them.
                If _POQuickViewText(z1).Type = "02" And _POQuickViewText(z1).SubType = "00" AndAlso _POQuickViewInfo.ItemInfoHeaderLabels Then
                    inpMain.AddLine(_POQuickViewText(z1).Text, 0)
                End If
                ' Each item after the first is set apart by a blank line. Three item records give
                ' item, blank, item, blank, item.
                If _POQuickViewText(z1).Type = "02" And _POQuickViewText(z1).SubType = "01" AndAlso _POQuickViewInfo.ItemInfoItemData Then
                    'if we've printed items before then
                    If i Then
                        'add a blank line.
                        inpMain.AddLine("", 0)
                    End If

                    'add the data line
                    inpMain.AddLine(_POQuickViewText(z1).Text, 0)

                    'note that we've printed items
                    i = True
                End If
                ' Account, description and receipt lines follow their item with no separator.
                If _POQuickViewText(z1).Type = "02" And _POQuickViewText(z1).SubType = "02" AndAlso _POQuickViewInfo.ItemInfoItemAccount Then
                    inpMain.AddLine(_POQuickViewText(z1).Text, 0)
                End If
                If _POQuickViewText(z1).Type = "02" And _POQuickViewText(z1).SubType = "03" AndAlso _POQuickViewInfo.ItemInfoItemDesc Then
                    inpMain.AddLine(_POQuickViewText(z1).Text, 0)
                End If
                If _POQuickViewText(z1).Type = "02" And _POQuickViewText(z1).SubType = "04" AndAlso _POQuickViewInfo.ItemInfoItemReceipt Then
                    inpMain.AddLine(_POQuickViewText(z1).Text, 0)
                End If


                'process accounting message info
                If booAccountingMessageText = False Then
                    ' Accounting messages follow the vendor pattern and are written once, at the
                    ' first Type 03 record. They follow all item lines only if every Type 02
                    ' record comes before that record in the array.
                    If _POQuickViewText(z1).Type = "03" Then
                        'if the user requested account message code printing then
                        If _POQuickViewInfo.BegEndMessage = POQuickViewSettings.MessageType.Codes Then
                            'add a blank line, if we haven't already
                            If booAccountingMessageCodes = False Then
                                inpMain.AddLine("", 0)
                                booAccountingMessageCodes = True
                            End If

                            'add as many lines as there are short codes for the account  messages.
                            Try
                                ' Codes mode writes the whole SubType 04 lines. A Nothing array is
                                ' skipped by the empty Catch.
                                For j1 As Integer = 0 To UBound(strADetailText)
                                    inpMain.AddLine(strADetailText(j1), 0)
                                Next
                            Catch ex As Exception
                            End Try
                        End If

                        'if the user requested account message text printing then
                        If _POQuickViewInfo.BegEndMessage = POQuickViewSettings.MessageType.Text Then
                            'add a blank line, if we haven't already
                            If booAccountingMessageCodes = False Then
                                inpMain.AddLine("", 0)
                                booAccountingMessageCodes = True
                            End If

                            'add as many lines as there are text lines for the account  messages.
                            Try
                                ' Text mode writes the SubType 05 lines with their first nine
                                ' characters removed.
                                For j1 As Integer = 0 To UBound(strADetailCodes)
                                    inpMain.AddLine(strADetailCodes(j1), 0)
                                Next
                            Catch ex As Exception
                            End Try
                        End If

                        'follow account  messages with a blank line.
                        inpMain.AddLine("", 0)

                        'force this to only run once.
                        booAccountingMessageText = True
                    End If
                End If

                ' Account set headers get the same blank-line separation as items, with j marking
                ' that one has already been written.
                If _POQuickViewText(z1).Type = "03" And _POQuickViewText(z1).SubType = "00" AndAlso _POQuickViewInfo.AcctSumHeaderLabels Then
                    'if we've printed account sets before then
                    If j Then
                        'add a blank line.
                        inpMain.AddLine("", 0)
                    End If

                    'add the data line
                    inpMain.AddLine(_POQuickViewText(z1).Text, 0)

                    'note that we've printed account sets
                    j = True
                End If

                ' Account lines under a set are written with no separator.
                If _POQuickViewText(z1).Type = "03" And _POQuickViewText(z1).SubType = "01" AndAlso _POQuickViewInfo.AcctSumItemAccount Then
                    inpMain.AddLine(_POQuickViewText(z1).Text, 0)
                End If

                ' Manual step for the Do While loop. Without it the same record would be tested
                ' forever.
                z1 += 1
            Loop

            Try
                ' Any error while opening the view is swallowed, so the method returns normally
                ' even when nothing is shown.
                inpMain.ShowInstaPrint(False)
            Catch ex As Exception
            End Try

        Else
            ' Reached when Initialize passed False. The collecting pass above still ran, but no
            ' line was added. If the POQVLO check passed, HTMLText was already given the empty
            ' string from CreatePOQuickViewHtml.
            MsgBox("There was no data found to print.", , "Purchase Order Quick View")
        End If
    End Sub

    ''' <summary>
    ''' Returns the quick view as a full HTML page, or an empty string when Initialize passed False.
    ''' Records are sorted into six blocks by kind, and the blocks are written in a fixed order, so
    ''' a block's place on the page does not depend on where its records sit in the array.
    ''' </summary>
    Function CreatePOQuickViewHtml() As String
        Dim result As String = ""

        ' Same default folder as the text path, needed when this method is the first or only
        ' caller.
        If (inpMain.FileSaveLocation Is Nothing OrElse inpMain.FileSaveLocation.Trim() = "") Then
            inpMain.FileSaveLocation = TELTANORPathDataQCCUser & "\temp\"
        End If

        ' Same four collections as the text path under other names. text holds SubType 02 whole
        ' and codes holds SubType 03 cut; acctText and acctCodes hold the 04 and 05 counterparts.
        Dim codes() As String = Nothing
        Dim codesCount As Integer = -1

        Dim text() As String = Nothing
        Dim textCount As Integer = -1

        Dim acctCodes() As String = Nothing
        Dim acctCodeCount As Integer = -1

        Dim acctText() As String = Nothing
        Dim acctTextCount As Integer = -1

        'read through the dynamic array and build string array variables
        For i As Integer = 0 To UBound(_POQuickViewText)
            'get the vendor message codes printed at beginning (below the items)
            If _POQuickViewText(i).Type = "01" And _POQuickViewText(i).SubType = "02" Then
                textCount += 1
                ReDim Preserve text(textCount)
                text(textCount) = _POQuickViewText(i).Text
            End If

            'strip out the code portion and the level markings from the vendor message text
            If _POQuickViewText(i).Type = "01" And _POQuickViewText(i).SubType = "03" Then
                codesCount += 1
                ReDim Preserve codes(codesCount)
                codes(codesCount) = Mid(_POQuickViewText(i).Text, 10, 60)
            End If

            'get the accounting message codes printed at beginning (below the items)
            If _POQuickViewText(i).Type = "01" And _POQuickViewText(i).SubType = "04" Then
                acctTextCount += 1
                ReDim Preserve acctText(acctTextCount)
                acctText(acctTextCount) = _POQuickViewText(i).Text
            End If

            'strip out the code portion and the level markings from the accounting message text
            If _POQuickViewText(i).Type = "01" And _POQuickViewText(i).SubType = "05" Then
                acctCodeCount += 1
                ReDim Preserve acctCodes(acctCodeCount)
                acctCodes(acctCodeCount) = Mid(_POQuickViewText(i).Text, 10, 60)
            End If
        Next

        'If there is data..
        If _booPOQuickViewHasData Then
            ' Calls ClearText as the text path does. CreatePOQuickView calls it again after this
            ' method returns and before adding its own lines.
            inpMain.ClearText()

            Dim z1 As Integer = 0
            Dim booVendorMessageCodes As Boolean = False
            Dim booVendorMessageText As Boolean = False
            Dim booAccountingMessageCodes As Boolean = False
            Dim booAccountingMessageText As Boolean = False
            Dim i As Boolean = False
            Dim j As Boolean = False

            ' The page head holds one CSS class per output block. The body rule sets a monospace
            ' font and the base pixel size, and each class scales that size by a percentage.
            Dim sbOutput As New StringBuilder()
            With sbOutput
                .AppendLine("<!DOCTYPE html>")
                .AppendLine("<html>")
                .AppendLine("<head>")
                .AppendLine("<style>")
                .AppendLine("body {")
                .AppendLine("font-family: monospace;")
                .AppendLine("text-align: center;")
                ' With a BaseFontSizeInPx of 12 the body is 12px. A class set to 150 percent then
                ' renders its block at 18px, because a percentage font size is taken from the
                ' inherited size.
                .AppendLine($"font-size: {_template.BaseFontSizeInPx}px;")
                .AppendLine("}")

                .AppendLine(".qvtitle{")
                .AppendLine("text-align: inherit;")
                .AppendLine("font-family:inherit;")
                .AppendLine("font-weight: bold;")
                .AppendLine($"font-size: {_template.TitleFontPct}%;")
                .AppendLine("}")

                'v1v2
                .AppendLine(".v1v2{")
                ' Only the V1/V2 block is left-aligned. Every other class inherits the body's
                ' centered alignment.
                .AppendLine("text-align: left;")
                .AppendLine("font-family:inherit;")
                .AppendLine($"font-size: {_template.V1V2FontPct}%;")
                .AppendLine("}")

                'header
                .AppendLine(".header{")
                .AppendLine("text-align: inherit;")
                .AppendLine("font-family:inherit;")
                .AppendLine($"font-size: {_template.HeaderFontPct}%;")
                .AppendLine("}")

                'section1
                .AppendLine(".section1{")
                .AppendLine("text-align: inherit;")
                .AppendLine("font-family:inherit;")
                .AppendLine($"font-size: {_template.Section1FontPct}%;")
                .AppendLine("}")

                'section2
                .AppendLine(".section2{")
                .AppendLine("text-align: inherit;")
                .AppendLine("font-family:inherit;")
                .AppendLine($"font-size: {_template.Section2FontPct}%;")
                .AppendLine("}")

                'section3
                .AppendLine(".section3{")
                .AppendLine("text-align: inherit;")
                .AppendLine("font-family:inherit;")
                .AppendLine($"font-size: {_template.Section3FontPct}%;")
                .AppendLine("}")

                .AppendLine("</style>")
                .AppendLine("</head>")

                .AppendLine("<body>")
            End With

            ' One buffer per block. Records are routed into them during the pass, and the
            ' non-blank ones are emitted afterwards in the order title, V1V2, header, section1,
            ' section2, section3.
            Dim sbSection1 As New StringBuilder
            Dim sbSection2 As New StringBuilder
            Dim sbSection3 As New StringBuilder
            Dim sbTitle As New StringBuilder
            Dim sbHeader As New StringBuilder
            Dim sbV1V2 As New StringBuilder

            'process through dynamic text
            Dim varAcIn As Integer = UBound(_POQuickViewText)
            ' Single pass in array order. Only the order of lines within each block follows the
            ' record order.
            For z1 = 0 To varAcIn
                If _POQuickViewText(z1).Type = "01" And _POQuickViewText(z1).SubType = "00" AndAlso _POQuickViewInfo.HeaderInfoHeaderLabels Then
                    ' The caption is not padded here, because CSS centers the title block.
                    sbTitle.AppendLine("PO/REQ Quick View")
                    sbTitle.AppendLine("")
                End If

                ' Header lines tagged V1 or V2 in SpecialSubType go to the left-aligned block. All
                ' other SubType 01 header lines go to the centered header block.
                If _POQuickViewText(z1).Type = "01" And _POQuickViewText(z1).SubType = "01" AndAlso _POQuickViewInfo.HeaderInfoHeader Then
                    'the version and purchase order type lines are appended to sbV1V2, much like mask1 files, since they should be left aligned.
                    'everything else goes in sbHeader (which is center justified)
                    If _POQuickViewText(z1).SpecialSubType = "V1" Or _POQuickViewText(z1).SpecialSubType = "V2" Then
                        sbV1V2.AppendLine(_POQuickViewText(z1).Text)
                    Else
                        sbHeader.AppendLine(_POQuickViewText(z1).Text)
                    End If
                End If

                ' Vendor phone and shipping lines make up section1.
                If _POQuickViewText(z1).Type = "01" And _POQuickViewText(z1).SubType = "06" AndAlso _POQuickViewInfo.HeaderInfoVendorPhone Then
                    sbSection1.AppendLine(_POQuickViewText(z1).Text)
                End If

                If _POQuickViewText(z1).Type = "01" And _POQuickViewText(z1).SubType = "07" AndAlso _POQuickViewInfo.HeaderInfoVendorShippingInfo Then
                    sbSection1.AppendLine(_POQuickViewText(z1).Text)
                End If

                'process vendor message info (aka detail text)
                If Not booVendorMessageText Then
                    ' Vendor messages open section2 at the first Type 02 record, with the same
                    ' once-only and Codes/Text rules as the text path. section2 then also collects
                    ' item labels, item data, account, description and receipt lines.
                    If _POQuickViewText(z1).Type = "02" Then
                        If _POQuickViewInfo.BegEndMessage = POQuickViewSettings.MessageType.Codes Then
                            If Not booVendorMessageCodes Then
                                sbSection2.AppendLine("")
                                booVendorMessageCodes = True
                            End If
                            Try
                                For j1 As Integer = 0 To UBound(text)
                                    sbSection2.AppendLine(text(j1))
                                Next
                            Catch ex As Exception

                            End Try
                        End If

                        If _POQuickViewInfo.BegEndMessage = POQuickViewSettings.MessageType.Text Then
                            If Not booVendorMessageCodes Then
                                sbSection2.AppendLine("")
                                booVendorMessageCodes = True
                            End If
                            Try
                                ' A Nothing array is skipped by the empty Catch, as in the text
                                ' path.
                                For j1 As Integer = 0 To UBound(codes)
                                    sbSection2.AppendLine(codes(j1))
                                Next
                            Catch ex As Exception

                            End Try

                        End If

                        'follow vendor messages with a blank line.
                        sbSection2.AppendLine("")

                        'force this to only run once.
                        booVendorMessageText = True
                    End If
                End If

                If _POQuickViewText(z1).Type = "02" And _POQuickViewText(z1).SubType = "00" AndAlso _POQuickViewInfo.ItemInfoHeaderLabels Then
                    sbSection2.AppendLine(_POQuickViewText(z1).Text)
                End If

                ' Blank line between items, as in the text path.
                If _POQuickViewText(z1).Type = "02" And _POQuickViewText(z1).SubType = "01" AndAlso _POQuickViewInfo.ItemInfoItemData Then
                    'if we've printed items before then
                    If i Then
                        'add a blank line.
                        sbSection2.AppendLine("")
                    End If

                    'add the data line
                    sbSection2.AppendLine(_POQuickViewText(z1).Text)

                    'note that we've printed items
                    i = True
                End If

                If _POQuickViewText(z1).Type = "02" And _POQuickViewText(z1).SubType = "02" AndAlso _POQuickViewInfo.ItemInfoItemAccount Then
                    sbSection2.AppendLine(_POQuickViewText(z1).Text)
                End If

                If _POQuickViewText(z1).Type = "02" And _POQuickViewText(z1).SubType = "03" AndAlso _POQuickViewInfo.ItemInfoItemDesc Then
                    sbSection2.AppendLine(_POQuickViewText(z1).Text)
                End If

                If _POQuickViewText(z1).Type = "02" And _POQuickViewText(z1).SubType = "04" AndAlso _POQuickViewInfo.ItemInfoItemReceipt Then
                    sbSection2.AppendLine(_POQuickViewText(z1).Text)
                End If

                'process accounting message info
                If Not booAccountingMessageText Then
                    ' Accounting messages and account summaries make up section3 under the same
                    ' once-only and Codes/Text rules.
                    If _POQuickViewText(z1).Type = "03" Then
                        If _POQuickViewInfo.BegEndMessage = POQuickViewSettings.MessageType.Codes Then
                            If Not booAccountingMessageCodes Then
                                sbSection3.AppendLine("")
                                booAccountingMessageCodes = True
                            End If
                            Try
                                For j1 As Integer = 0 To UBound(acctText)
                                    sbSection3.AppendLine(acctText(j1))
                                Next
                            Catch ex As Exception

                            End Try
                        End If

                        If _POQuickViewInfo.BegEndMessage = POQuickViewSettings.MessageType.Text Then
                            If Not booAccountingMessageCodes Then
                                sbSection3.AppendLine("")
                                booAccountingMessageCodes = True
                            End If
                            Try
                                For j1 As Integer = 0 To UBound(acctCodes)
                                    sbSection3.AppendLine(acctCodes(j1))
                                Next
                            Catch ex As Exception

                            End Try
                        End If

                        'follow account  messages with a blank line.
                        sbSection3.AppendLine("")

                        'force this to only run once.
                        booAccountingMessageText = True

                    End If
                End If

                ' Account set headers are separated by blank lines, with j marking that one has
                ' been written.
                If _POQuickViewText(z1).Type = "03" And _POQuickViewText(z1).SubType = "00" AndAlso _POQuickViewInfo.AcctSumHeaderLabels Then
                    'if we've printed account sets before then
                    If j Then
                        'add a blank line.
                        sbSection3.AppendLine("")
                    End If

                    'add the data line
                    sbSection3.AppendLine(_POQuickViewText(z1).Text)

                    'note that we've printed account sets
                    j = True
                End If

                If _POQuickViewText(z1).Type = "03" And _POQuickViewText(z1).SubType = "01" AndAlso _POQuickViewInfo.AcctSumItemAccount Then
                    sbSection3.AppendLine(_POQuickViewText(z1).Text)
                End If
            Next

            ' Each buffer becomes a string so it can be tested for content before any markup is
            ' written.
            Dim strTitle As String = sbTitle.ToString()
            Dim strV1V2 As String = sbV1V2.ToString()
            Dim strHeader As String = sbHeader.ToString()
            Dim strSection1 As String = sbSection1.ToString()
            Dim strSection2 As String = sbSection2.ToString()
            Dim strSection3 As String = sbSection3.ToString()

            ' A block holding only blank lines, such as a message block with nothing collected,
            ' fails this test. It therefore leaves no empty div in the page.
            If (Not String.IsNullOrWhiteSpace(strTitle)) Then
                sbOutput.AppendLine("<div>")
                ' pre keeps the spaces and line breaks of the fixed-width record text, so column
                ' layouts survive in the page.
                sbOutput.AppendLine("<pre Class = ""qvtitle"">")
                ' HtmlEncode turns characters such as <, > and & in record text into entities, so
                ' they show as text instead of being read as markup.
                sbOutput.AppendLine(WebUtility.HtmlEncode(strTitle))
                sbOutput.AppendLine("</pre>")
                sbOutput.AppendLine("</div>")
            End If

            ' The left-aligned V1/V2 lines always sit between the title and the centered header.
            If (Not String.IsNullOrWhiteSpace(strV1V2)) Then
                sbOutput.AppendLine("<div>")
                sbOutput.AppendLine("<pre Class = ""v1v2"">")
                sbOutput.AppendLine(WebUtility.HtmlEncode(strV1V2))
                sbOutput.AppendLine("</pre>")
                sbOutput.AppendLine("</div>")
            End If

            If (Not String.IsNullOrWhiteSpace(strHeader)) Then
                sbOutput.AppendLine("<div>")
                sbOutput.AppendLine("<pre Class = ""header"">")
                sbOutput.AppendLine(WebUtility.HtmlEncode(strHeader))
                sbOutput.AppendLine("</pre>")
                sbOutput.AppendLine("</div>")
            End If

            ' Vendor phone and shipping block, wrapped like the others.
            If (Not String.IsNullOrWhiteSpace(strSection1)) Then
                sbOutput.AppendLine("<div>")
                sbOutput.AppendLine("<pre Class = ""section1"">")
                sbOutput.AppendLine(WebUtility.HtmlEncode(strSection1))
                sbOutput.AppendLine("</pre>")
                sbOutput.AppendLine("</div>")
            End If

            ' Vendor messages and item lines, wrapped like the others.
            If (Not String.IsNullOrWhiteSpace(strSection2)) Then
                sbOutput.AppendLine("<div>")
                sbOutput.AppendLine("<pre Class = ""section2"">")
                sbOutput.AppendLine(WebUtility.HtmlEncode(strSection2))
                sbOutput.AppendLine("</pre>")
                sbOutput.AppendLine("</div>")
            End If

            ' Accounting block, always last on the page whatever the record order.
            If (Not String.IsNullOrWhiteSpace(strSection3)) Then
                sbOutput.AppendLine("<div>")
                sbOutput.AppendLine("<pre Class = ""section3"">")
                sbOutput.AppendLine(WebUtility.HtmlEncode(strSection3))
                sbOutput.AppendLine("</pre>")
                sbOutput.AppendLine("</div>")
            End If

            'now close document
            sbOutput.AppendLine("</body>")
            sbOutput.AppendLine("</html>")

            ' The page is complete at this point. CreatePOQuickView assigns it to
            ' inpMain.HTMLText.
            result = sbOutput.ToString()
        End If

        ' Stays the empty string set at the start when there is no data.
        Return result
    End Function

End Class
