' Lets the user choose which parts of a purchase order quick view are shown, by editing the
' POQuickViewSettings instance held in _settings. On load, LoadScreen copies every setting onto
' its checkbox or option button. From then on, each control's CheckedChanged handler writes its
' new state straight back into _settings, so there is no separate apply step. The reset button
' reinitializes the settings and reruns LoadScreen to bring the controls back in line. Window
' placement is restored on load and saved on close through SaveCustomSettings.
Imports TELTANORSystem
Imports TELTANORSystem.TELTANORNetBase
Public Class frmPOQuickView

    ''' <summary>
    ''' Set once by the constructor; every handler and LoadScreen work on this same instance.
    ''' </summary>
    Private _settings As POQuickViewSettings

    Public Sub New(settings As POQuickViewSettings)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _settings = settings
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")
    End Sub

    ''' <summary>
    ''' Saves the window settings however the form is closed.
    ''' </summary>
    Private Sub frmPOQuickView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveCustomSettings.SaveFormSettings(Me, "")
    End Sub

    ''' <summary>
    ''' The controls are filled before the saved window settings are applied. Handlers that fire as
    ''' LoadScreen sets Checked only write back the values just read.
    ''' </summary>
    Private Sub frmPOQuickView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadScreen()
        SaveCustomSettings.LoadFormSettings(Me, 412, 277, "")
    End Sub

    Private Sub ckbHeaderLabels_CheckedChanged(sender As Object, e As EventArgs) Handles ckbHIHeaderLabels.CheckedChanged
        _settings.HeaderInfoHeaderLabels = ckbHIHeaderLabels.Checked
    End Sub

    Private Sub ckbShowHeader_CheckedChanged(sender As Object, e As EventArgs) Handles ckbHIHeader.CheckedChanged
        _settings.HeaderInfoHeader = ckbHIHeader.Checked
    End Sub

    ''' <summary>
    ''' One handler serves both vendor checkboxes, and sender decides which setting to update. Any
    ''' sender other than ckbHIVendorPhone is treated as the shipping checkbox.
    ''' </summary>
    Private Sub ckbHIVendorPhone_CheckedChanged(sender As Object, e As EventArgs) Handles ckbHIVendorPhone.CheckedChanged, ckbHIVendorShipping.CheckedChanged
        If sender Is ckbHIVendorPhone Then
            _settings.HeaderInfoVendorPhone = ckbHIVendorPhone.Checked
        Else
            _settings.HeaderInfoVendorShippingInfo = ckbHIVendorShipping.Checked
        End If
    End Sub

    Private Sub ckbIIHeaderLabels_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIIHeaderLabels.CheckedChanged
        _settings.ItemInfoHeaderLabels = ckbIIHeaderLabels.Checked
    End Sub

    Private Sub ckbIIItemData_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIIItemData.CheckedChanged
        _settings.ItemInfoItemData = ckbIIItemData.Checked
    End Sub

    Private Sub ckbIIItemAccount_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIIItemAccount.CheckedChanged
        _settings.ItemInfoItemAccount = ckbIIItemAccount.Checked
    End Sub

    Private Sub ckbIIItemDesc_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIIItemDesc.CheckedChanged
        _settings.ItemInfoItemDesc = ckbIIItemDesc.Checked
    End Sub

    Private Sub ckbIIItemReceipt_CheckedChanged(sender As Object, e As EventArgs) Handles ckbIIItemReceipt.CheckedChanged
        _settings.ItemInfoItemReceipt = ckbIIItemReceipt.Checked
    End Sub

    Private Sub ckbASHeaderLabels_CheckedChanged(sender As Object, e As EventArgs) Handles ckbASHeaderLabels.CheckedChanged
        _settings.AcctSumHeaderLabels = ckbASHeaderLabels.Checked
    End Sub

    Private Sub ckbASItemAccount_CheckedChanged(sender As Object, e As EventArgs) Handles ckbASItemAccount.CheckedChanged
        _settings.AcctSumItemAccount = ckbASItemAccount.Checked
    End Sub

    ''' <summary>
    ''' The three buttons share the single BegEndMessage value. When the selection moves,
    ''' CheckedChanged fires for the button losing its check as well as the one gaining it. The
    ''' Checked test makes sure only the newly chosen button writes its value.
    ''' </summary>
    Private Sub btnHide_CheckedChanged(sender As Object, e As EventArgs) Handles btnHide.CheckedChanged
        If btnHide.Checked Then
            _settings.BegEndMessage = POQuickViewSettings.MessageType.Hide
        End If
    End Sub

    Private Sub btnCodes_CheckedChanged(sender As Object, e As EventArgs) Handles btnCodes.CheckedChanged
        If btnCodes.Checked Then
            _settings.BegEndMessage = POQuickViewSettings.MessageType.Codes
        End If
    End Sub

    Private Sub btnFullText_CheckedChanged(sender As Object, e As EventArgs) Handles btnFullText.CheckedChanged
        If btnFullText.Checked Then
            _settings.BegEndMessage = POQuickViewSettings.MessageType.Text
        End If
    End Sub

    ''' <summary>
    ''' Initialize rebuilds the settings from the given code string. LoadScreen must follow, or the
    ''' controls would keep showing the old choices.
    ''' </summary>
    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        _settings.Initialize("YYYYYYYYY0YY")
        LoadScreen()
    End Sub
    ''' <summary>
    ''' Copies each setting onto its control. Setting Checked raises the matching handler only when
    ''' the value actually changes, and that handler writes the same value back, so this pass leaves
    ''' _settings as it found it.
    ''' </summary>
    Private Sub LoadScreen()
        ckbHIHeaderLabels.Checked = _settings.HeaderInfoHeaderLabels
        ckbHIHeader.Checked = _settings.HeaderInfoHeader
        ckbHIVendorPhone.Checked = _settings.HeaderInfoVendorPhone
        ckbHIVendorShipping.Checked = _settings.HeaderInfoVendorShippingInfo
        ckbIIHeaderLabels.Checked = _settings.ItemInfoHeaderLabels
        ckbIIItemData.Checked = _settings.ItemInfoItemData
        ckbIIItemAccount.Checked = _settings.ItemInfoItemAccount
        ckbIIItemDesc.Checked = _settings.ItemInfoItemDesc
        ckbIIItemReceipt.Checked = _settings.ItemInfoItemReceipt
        ckbASHeaderLabels.Checked = _settings.AcctSumHeaderLabels
        ckbASItemAccount.Checked = _settings.AcctSumItemAccount
        ' Only a button whose value matches BegEndMessage is set; none is ever unchecked here. If
        ' BegEndMessage matches none of the three, the buttons keep whatever state they had.
        If _settings.BegEndMessage = POQuickViewSettings.MessageType.Hide Then
            btnHide.Checked = True
        End If
        If _settings.BegEndMessage = POQuickViewSettings.MessageType.Codes Then
            btnCodes.Checked = True
        End If
        If _settings.BegEndMessage = POQuickViewSettings.MessageType.Text Then
            btnFullText.Checked = True
        End If
    End Sub
End Class
