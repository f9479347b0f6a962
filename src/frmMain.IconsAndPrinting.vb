' Gives the main form's toolbar buttons, menu items, context-menu items and window their images
' and tooltips, and adds two actions: exporting the results grid that matches the form's current
' layout, and printing the form. Every image comes from GetTELTANORIcon by a string key and is
' turned into a bitmap before it is assigned. Many actions appear in up to three places: a tsb
' toolbar button, an mnu menu item and one or more cmnu context-menu items. These places mostly
' share one key, so a change to one should usually be repeated on the others. GridOutput depends
' on MainMode and the three result grids, and PrintForm passes the whole form to a shared printer
' routine.
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetShared

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements TELTANORSystem.TELTANORNetBase.ITerminator

#Region "Private Supporting Methods"

    ''' <summary>
    ''' Must run after the designer has created these controls, because every line reads a control
    ''' field and a control that does not exist yet would raise a NullReferenceException. Each
    ''' lookup is followed by Icon.ToBitmap, which builds a new Bitmap, so controls that share a key
    ''' still get separate image objects. The CType only widens the Bitmap to Image.
    ''' </summary>
    Private Sub SetupIcons()

        ' The bracketed key names in tooltips are display text only, and nothing in this method
        ' binds F3 or the other keys. If a shortcut changes, the text here has to be edited by
        ' hand.
        tsbSearch.ToolTipText = "Search [F3]"
        tsbSearch.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoBINOCULR24").ToBitmap, System.Drawing.Image)

        tsbGridOutput.ToolTipText = "Grid Output - Shift + F11 "
        tsbGridOutput.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap, System.Drawing.Image)

        tsbFirst.ToolTipText = "First"
        tsbFirst.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap, System.Drawing.Image)

        tsbNext.ToolTipText = "Next"
        tsbNext.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap, System.Drawing.Image)

        tsbPrevious.ToolTipText = "Previous"
        tsbPrevious.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap, System.Drawing.Image)

        tsbLast.ToolTipText = "Last"
        tsbLast.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap, System.Drawing.Image)

        ' tsbPrintScreen through tsbAssnPO get only an image here, so their tooltips keep whatever
        ' value they had before this method ran. tsbInspect is the one exception in this group.
        tsbPrintScreen.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap, System.Drawing.Image)
        tsbApprove.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoApprove_24").ToBitmap, System.Drawing.Image)
        tsbApproveWithNote.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoApproveWNote").ToBitmap, System.Drawing.Image)
        tsbRefer.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoReferReqn_24").ToBitmap, System.Drawing.Image)
        tsbRepairRoute.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWIZARD24").ToBitmap, System.Drawing.Image)
        tsbReRoute.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoReRouteReqn_24").ToBitmap, System.Drawing.Image)
        tsbShow.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoShowReqn_24").ToBitmap, System.Drawing.Image)
        tsbInspect.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoViewReqn_24").ToBitmap, System.Drawing.Image)
        tsbInspect.ToolTipText = "Inspect [F4]"
        tsbAdd.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap, System.Drawing.Image)
        tsbView.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoInspectReqn_24").ToBitmap, System.Drawing.Image)
        tsbCancel.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCancelReqn_24").ToBitmap, System.Drawing.Image)
        tsbAssnPO.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoAssignPO_24").ToBitmap, System.Drawing.Image)

        tsbRefresh.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoREFRESH24").ToBitmap, System.Drawing.Image)
        tsbRefresh.ToolTipText = "Refresh Queue"

        tsbSetAbsence.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCALENDAR24").ToBitmap, System.Drawing.Image)
        tsbSetAbsence.ToolTipText = "Set Absence"

        tsbPOQuickView.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap, System.Drawing.Image)
        ' The concatenation gives "PO Quick View - [Ctrl + F11] ". The trailing space, like the
        ' one in the Grid Output tooltip, is part of the displayed text.
        tsbPOQuickView.ToolTipText = "PO Quick View - " & "[Ctrl + F11] "
        ' The context-menu entry reuses the toolbar key, so both show the same picture.
        cmnuPOQuickView.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap, System.Drawing.Image)

        ' Notes and Attachments each use one key for three controls. For example, icoBOOK24 goes
        ' to tsbNotes, cmnuNotes and cmnuNotes2.
        tsbNotes.ToolTipText = "Notes"
        tsbNotes.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoBOOK24").ToBitmap, System.Drawing.Image)
        cmnuNotes.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoBOOK24").ToBitmap, System.Drawing.Image)
        cmnuNotes2.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoBOOK24").ToBitmap, System.Drawing.Image)

        tsbAttachments.ToolTipText = "Attachments"
        tsbAttachments.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap, System.Drawing.Image)
        cmnuAttachments.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap, System.Drawing.Image)
        cmnuAttachments2.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap, System.Drawing.Image)

        ' Form.Icon takes an Icon rather than an Image, so this is the only lookup here without
        ' ToBitmap. It sets the window's own icon.
        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
        mnuClearSettings.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTRASH24").ToBitmap, System.Drawing.Image)
        mnuShowStatus.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoQSSSTUDENTINFO24").ToBitmap, System.Drawing.Image)
        mnuExit.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap, System.Drawing.Image)
        mnuGridOutput.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTABLE24").ToBitmap, System.Drawing.Image)
        ' mnuSearch uses a different key from tsbSearch, which uses icoBINOCULR24, so the menu and
        ' toolbar search entries show different pictures. Not every menu item mirrors its toolbar
        ' button.
        mnuSearch.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoQSSPERPAYQUERY24").ToBitmap, System.Drawing.Image)
        mnuPrintScreen.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap, System.Drawing.Image)
        mnuFirst.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap, System.Drawing.Image)
        mnuNext.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap, System.Drawing.Image)
        mnuPrevious.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap, System.Drawing.Image)
        mnuLast.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap, System.Drawing.Image)
        ' From here on, an action's mnu and cmnu items take the same key as its toolbar button.
        ' For example, icoApprove_24 is set on tsbApprove, mnuApprove and cmnuApprove.
        mnuApprove.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoApprove_24").ToBitmap, System.Drawing.Image)
        cmnuApprove.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoApprove_24").ToBitmap, System.Drawing.Image)
        mnuApproveWithNote.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoApproveWNote").ToBitmap, System.Drawing.Image)
        cmnuApproveWithNote.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoApproveWNote").ToBitmap, System.Drawing.Image)
        mnuRefer.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoReferReqn_24").ToBitmap, System.Drawing.Image)
        cmnuRefer.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoReferReqn_24").ToBitmap, System.Drawing.Image)
        mnuRepairRoute.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWIZARD24").ToBitmap, System.Drawing.Image)
        mnuReRoute.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoReRouteReqn_24").ToBitmap, System.Drawing.Image)
        cmnuReRoute.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoReRouteReqn_24").ToBitmap, System.Drawing.Image)
        mnuShow.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoShowReqn_24").ToBitmap, System.Drawing.Image)
        cmnuShow.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoShowReqn_24").ToBitmap, System.Drawing.Image)
        ' The numbered item takes the same key as cmnuShow, so all three Show entries stay
        ' visually identical. cmnuInspect2 follows the same pattern.
        cmnuShow2.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoShowReqn_24").ToBitmap, System.Drawing.Image)
        mnuInspect.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoViewReqn_24").ToBitmap, System.Drawing.Image)
        cmnuInspect.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoViewReqn_24").ToBitmap, System.Drawing.Image)
        cmnuInspect2.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoViewReqn_24").ToBitmap, System.Drawing.Image)
        mnuAdd.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCREATE24").ToBitmap, System.Drawing.Image)
        mnuView.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoInspectReqn_24").ToBitmap, System.Drawing.Image)
        cmnuView.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoInspectReqn_24").ToBitmap, System.Drawing.Image)

        mnuCancel.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCancelReqn_24").ToBitmap, System.Drawing.Image)
        cmnuCancel.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCancelReqn_24").ToBitmap, System.Drawing.Image)

        ' Set Absence, Refresh and PO Quick View have no cmnu counterpart assigned in this method.
        ' Only the toolbar button and menu item get the image.
        mnuSetAbsence.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoCALENDAR24").ToBitmap, System.Drawing.Image)

        mnuAssnPO.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoAssignPO_24").ToBitmap, System.Drawing.Image)
        cmnuAssnPO.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoAssignPO_24").ToBitmap, System.Drawing.Image)

        mnuRefresh.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoREFRESH24").ToBitmap, System.Drawing.Image)

        mnuPOQuickView.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoWRITE24").ToBitmap, System.Drawing.Image)
        mnuAttachments.Image = CType(TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDER24").ToBitmap, System.Drawing.Image)
    End Sub

    ''' <summary>
    ''' Exports the results grid that belongs to the current layout by calling that grid's
    ''' OutputGrid. The three tests are separate Ifs rather than ElseIf, so which grids run depends
    ''' on MainMode at each test. If OutputGrid does not change MainMode, at most one grid is
    ''' output. A MainMode other than these three does nothing and shows no message.
    ''' </summary>
    Private Sub GridOutput()
        ' Example: with MainMode = LayoutMode.Queue, this test and the next fail, and only
        ' grdQueueResults.OutputGrid is called.
        If Me.MainMode = LayoutMode.PurchaseOrder Then
            grdPOResults.OutputGrid()
        End If

        If Me.MainMode = LayoutMode.Requisition Then
            grdReqResults.OutputGrid()
        End If

        If Me.MainMode = LayoutMode.Queue Then
            grdQueueResults.OutputGrid()
        End If
    End Sub

    ''' <summary>
    ''' Hands the form itself to the shared TELTANORFormPrinter.PrintForm with two True flags. Their
    ''' meaning is set by that routine, so check it before changing either value. The Call keyword
    ''' is optional in Visual Basic and has no effect on the call.
    ''' </summary>
    Private Sub PrintForm()
        Call TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

#End Region

End Class
