' Supports a requisition inspection form: stepping beginning and ending message IDs through an
' ordered list, waiting in the background for a vendor lookup and applying its result on the UI
' thread, checking the override password, deleting grid rows, and loading and saving form and
' tax-default settings. The browse methods share _browseMessages (ordered IDs) and _dtMessages
' (rows found by ID), and each ends by calling EnableDisableFields so control states match the new
' values. The vendor result flows from DoWork to UpdateVendor, then through BeginInvoke to
' UpdateVendorNumber. LoadSettings sets _TaxDefault and the tax menu checks, and SaveSettings
' writes _TaxDefault back.
Imports System.Threading
Imports System.ComponentModel
Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI
Imports TELTANORSystem.ConstantsAndStructures

Partial Public Class frmRQInspect
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Finds the current beginning ID in the list and moves one step forward. If the ID is not found,
  ''' loc stays 0 and the result is index 1. With the list {A,B,C}, "B" gives loc 1, which is less
  ''' than 2, so C is shown. "C" gives loc 2, which equals uB, so nothing changes. An unknown ID
  ''' shows B.
  ''' </summary>
  Private Sub DisplayNextBegMessage()
    If _browseMessages Is Nothing Then Exit Sub
    Dim i As Integer = 0
    Dim uB As Integer = UBound(_browseMessages)
    Dim loc As Integer = 0
    For i = 0 To uB
      If _browseMessages(i) = txtBegID.Text Then
        loc = i
        Exit For
      End If
    Next i
    If loc < uB Then
      txtBegID.Text = _browseMessages(loc + 1)
      Dim dr As DataRow = _dtMessages.Rows.Find(txtBegID.Text)
      If dr IsNot Nothing Then
        txtBegText.Text = dr.Item("Text").ToString
      End If
    End If
    EnableDisableFields()
  End Sub
  ''' <summary>
  ''' Mirrors the forward step. An ID that is not found also leaves loc at 0, so the loc &gt; 0 test
  ''' blocks the step and the fields stay as they were.
  ''' </summary>
  Private Sub DisplayPreviousBegMessage()
    If _browseMessages Is Nothing Then Exit Sub
    Dim i As Integer = 0
    Dim uB As Integer = UBound(_browseMessages)
    Dim loc As Integer = 0
    For i = 0 To uB
      If _browseMessages(i) = txtBegID.Text Then
        loc = i
        Exit For
      End If
    Next i
    If loc > 0 Then
      txtBegID.Text = _browseMessages(loc - 1)
      Dim dr As DataRow = _dtMessages.Rows.Find(txtBegID.Text)
      If dr IsNot Nothing Then
        txtBegText.Text = dr.Item("Text").ToString
      End If
    End If
    EnableDisableFields()
  End Sub
  Private Sub DisplayFirstEndMessage()
    If _browseMessages Is Nothing Then Exit Sub
    txtEndID.Text = _browseMessages(0)
    ' Rows.Find looks up by the table's primary key. If no row matches, the ID changes but the old
    ' text stays.
    Dim dr As DataRow = _dtMessages.Rows.Find(txtEndID.Text)
    If dr IsNot Nothing Then
      txtEndText.Text = dr.Item("Text").ToString
    End If
    EnableDisableFields()
  End Sub
  Private Sub DisplayLastEndMessage()
    If _browseMessages Is Nothing Then Exit Sub
    Dim uB As Integer = UBound(_browseMessages)
    txtEndID.Text = _browseMessages(uB)
    Dim dr As DataRow = _dtMessages.Rows.Find(txtEndID.Text)
    If dr IsNot Nothing Then
      txtEndText.Text = dr.Item("Text").ToString
    End If
    EnableDisableFields()
  End Sub
  ''' <summary>
  ''' Same search and forward step as DisplayNextBegMessage, applied to the ending ID and text
  ''' fields.
  ''' </summary>
  Private Sub DisplayNextEndMessage()
    If _browseMessages Is Nothing Then Exit Sub
    Dim i As Integer = 0
    Dim uB As Integer = UBound(_browseMessages)
    Dim loc As Integer = 0
    For i = 0 To uB
      If _browseMessages(i) = txtEndID.Text Then
        loc = i
        Exit For
      End If
    Next i
    If loc < uB Then
      txtEndID.Text = _browseMessages(loc + 1)
      Dim dr As DataRow = _dtMessages.Rows.Find(txtEndID.Text)
      If dr IsNot Nothing Then
        txtEndText.Text = dr.Item("Text").ToString
      End If
    End If
    EnableDisableFields()
  End Sub
  ''' <summary>
  ''' Backward step for the ending fields. It stays put at index 0 or when the ID is not in the
  ''' list.
  ''' </summary>
  Private Sub DisplayPreviousEndMessage()
    If _browseMessages Is Nothing Then Exit Sub
    Dim i As Integer = 0
    Dim uB As Integer = UBound(_browseMessages)
    Dim loc As Integer = 0
    For i = 0 To uB
      If _browseMessages(i) = txtEndID.Text Then
        loc = i
        Exit For
      End If
    Next i
    If loc > 0 Then
      txtEndID.Text = _browseMessages(loc - 1)
      Dim dr As DataRow = _dtMessages.Rows.Find(txtEndID.Text)
      If dr IsNot Nothing Then
        txtEndText.Text = dr.Item("Text").ToString
      End If
    End If
    EnableDisableFields()
  End Sub

  Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
    Try
      Dim strVendor As String = ""
      Dim strAddr2 As String = ""
      ' Polls every 100 ms and leaves once the lookup reports a non-blank vendor number, or when the
      ' worker is cancelled or the form is closed or disposed; any exception ends the wait silently.
      While strVendor.Trim.Length <= 0
        If BackgroundWorker1.CancellationPending OrElse IsDisposed OrElse Not Visible Then
          e.Cancel = True
          Exit Sub
        End If
        ' Reads shared values from the lookup wrapper on the worker thread. The address number is
        ' captured in the same pass as the vendor number that ends the loop.
        strVendor = Global.TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.VendorReturned
        strAddr2 = Global.TELTANORSystem.TELTANORNetBase.VendorLookupWrapper.VendorAddressNumber
        Thread.Sleep(100)
      End While
      UpdateVendor(strVendor, strAddr2)
    Catch ex As Exception

    End Try
  End Sub
  Private Sub UpdateVendor(ByVal VendorNumber As String, ByVal VendorAddressNumber As String)
    ' DoWork runs off the UI thread, so the text update is queued onto the form's thread.
    ' BeginInvoke returns without waiting for it.
    BeginInvoke(New UpdateVendorTextDelegate(AddressOf UpdateVendorNumber), VendorNumber, VendorAddressNumber)
    Application.DoEvents()
  End Sub
  Private Sub UpdateVendorNumber(ByVal VendorNumber As String, ByVal VendorAddressNumber As String)
    ' Nothing here means the default value of Mode's type, so the update is skipped when no mode
    ' is set.
    If Mode <> Nothing Then
      txtVendor.Clear()
      Try
        ' Mid is 1-based and takes 6 characters starting at the 3rd. For example, "00123456"
        ' becomes "123456".
        txtVendor.Text = Mid(VendorNumber, 3, 6)
        VendorAddresses()
        If Not String.IsNullOrEmpty(_Vendor.Deleted) Then
          ' True when Deleted is "I", "Y" or "IY". A deleted vendor clears both address boxes and
          ' skips the remaining address and ship-percent steps.
          If "IY".Contains(_Vendor.Deleted) Then
            MsgBox("The Vendor is not valid, it is deleted.", , "Requisition Entry")
            txtVenAddress.Text = ""
            txtRemitAddress.Text = ""
            Exit Sub
          End If
        End If
        GetAdditionalAddress()
        SelectVendorAddressNumber(VendorAddressNumber)
        txtShipPercent.Text = ""
        If Not IsNothing(_Vendor.ShipPct) Then
          txtShipPercent.Text = _Vendor.ShipPct
        End If
      Catch ex As Exception
      End Try
    End If
  End Sub
  Private Sub ValidateOverride(ByVal alert As Boolean)
    'pop up the override password screen 
    frmOverridePassword.PromptForPassword(Me)
    ' The typed password must equal the current distribution record's override password exactly. A
    ' mismatch, including an empty entry against a set password, leaves override mode off.
    Dim strDistPwd As String = frmOverridePassword.Password
    Dim strCurDistPwd As String = Global.ZalvaLio.CurrentDistRecord.OveridePwd
    _booOverrideMode = strDistPwd = strCurDistPwd
    If _booOverrideMode Then
      ' Once override mode is on, the menu item is disabled so the prompt cannot be reopened.
      mnuOverridePassword.Enabled = False
      _SSManager.DataAccessModePanel.Text = _Mode.ToString + " - " + "Override Mode"
    End If
    If (alert) Then
      If Not _booOverrideMode Then
        MsgBox("Incorrect override password", MsgBoxStyle.Critical, "Requisition Entry")
      End If
    End If
  End Sub
  Private Sub DeleteRowFromGrid()
    Dim i As Integer = 0
    If grdMain.RowCount < 1 Then Exit Sub
    If MsgBox("Are you sure you want to delete the selected row from the grid?", MsgBoxStyle.OkCancel, "Requisition Entry") = MsgBoxResult.Ok Then
      ' After a removal, column 0 is renumbered from 1. Deleting row 2 of 4 leaves "1.", "2.",
      ' "3.".
      grdMain.RemoveRow(grdMain.CurrentRow)
      If grdMain.RowCount > 0 Then
        For i = 1 To grdMain.RowCount
          grdMain.SetCellValue(0, i - 1, i & ".")
        Next
      End If
    End If
    EnableDisableFields()
  End Sub
  Private Sub LoadSettings()
    SaveCustomSettings.LoadFormSettings(Me, 940, 762)
    Dim strVal As String = ""
    Try
      ' If this call throws, strVal stays "", which falls to Case Else and gives "B". Any value
      ' other than "Y" or "N" is also treated as mixed.
      strVal = Global.TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SettingValue("GENERAL", "TaxDefault", "B")
    Catch ex As Exception

    End Try
    Select Case strVal
      Case "Y"
        _TaxDefault = "Y"
        mnuMixedTax.Checked = False
        mnuAllTax.Checked = True
        mnuAllNonTax.Checked = False
      Case "N"
        _TaxDefault = "N"
        mnuMixedTax.Checked = False
        mnuAllTax.Checked = False
        mnuAllNonTax.Checked = True
      Case Else
        _TaxDefault = "B"
        mnuMixedTax.Checked = True
        mnuAllTax.Checked = False
        mnuAllNonTax.Checked = False
    End Select
  End Sub
  Private Sub SaveSettings()
    Dim intWidth As Integer = Width
    Dim intHeight As Integer = Height
    SaveCustomSettings.SaveFormSettings(Me)
    SaveCustomSettings.SaveGridSettings(grdMain, True, True, True, "frmRQInspectGrid")
    ' The TaxDefault value is added before UpdateSettings is called, so it is included in that
    ' update.
    TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddSettingsUpdate("GENERAL", "TaxDefault", _TaxDefault, "TaxDefault")
    Call Global.TELTANORSystem.TELTANORNetBase.QSSXDSProxy.UpdateSettings()
  End Sub
End Class
