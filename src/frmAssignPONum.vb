' Asks whether a purchase order should be auto-numbered or given a typed number, and stores the
' choice in fields the caller reads after the form closes. The constructor decides whether "Yes"
' is offered. Load builds the Key/Description table, binds it to the combo box and resets the
' results, assuming cancellation. OK checks the input, fills the results and clears the cancelled
' flag.
Imports TELTANORSystem.GUI.Controls
Imports System.ComponentModel
Imports TELTANORSystem.TELTANORNetBase
Public Class frmAssignPONum

  Private _dsDropDownLists As DataSet = New DataSet("DropDownList")
  ''' <summary>
  ''' Holds the combo box's choice rows and is filled on Load.
  ''' </summary>
  Private _dtAutoNum As DataTable = _dsDropDownLists.Tables.Add("AutoNum")
  Private _booPOAutoNumbered As Boolean = False

  Public Sub New(booAutoNumberingEnabled As Boolean)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    _booPOAutoNumbered = booAutoNumberingEnabled
    'Set the Icon for the form
    Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoGLAPPLICATION24")

  End Sub

  Private Sub frmAssignPONum_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    Dim objRow As DataRow

    With _dtAutoNum
      .Clear()
      .Columns.Add("Key", Type.GetType("System.String"))
      .Columns.Add("Description", Type.GetType("System.String"))
      ' With auto-numbering disabled, only "N" exists, so index 0 is "No" and the text box stays
      ' editable.
      If _booPOAutoNumbered Then
        objRow = .NewRow
        objRow("Key") = "Y"
        objRow("Description") = "Yes"
        .Rows.Add(objRow)
      End If
      objRow = .NewRow
      objRow("Key") = "N"
      objRow("Description") = "No"
      .Rows.Add(objRow)
    End With
    With cboAutoNum
      .Clear()
      .DataSource = _dtAutoNum
      .ValueMember = "Key"
      .DisplayMember = "Description"
      Try
        ' Index 0 makes "Yes" the default whenever it is offered.
        .SelectedIndex = 0
      Catch ex As Exception
      End Try
    End With
    _PassPONumber = ""
    _AutoNumberPO = False
    _booCancelled = True 'Assume this initially

  End Sub

  Private Sub cboAutoNum_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAutoNum.SelectedIndexChanged
    If cboAutoNum.SelectedValue.ToString.Trim = "Y" Then
      txtPONumber.Text = ""
      txtPONumber.Enabled = False
    Else
      txtPONumber.Enabled = True
    End If
  End Sub

  Private Sub txtPONumber_Validating(sender As Object, e As CancelEventArgs) Handles txtPONumber.Validating
    ' Example: " 42 " becomes "000042". Text of six or more characters keeps its length.
    If txtPONumber.Text.Trim <> "" Then txtPONumber.Text = txtPONumber.Text.Trim.PadLeft(6, "0"c)
  End Sub

  Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
    ' Manual entry needs a non-blank number, and the form stays open until one is given.
    If cboAutoNum.SelectedValue.ToString.Trim = "N" Then
      If txtPONumber.Text.Trim = "" Then
        MsgBox("A PO Number must be entered.")
        Exit Sub
      End If
    End If
    If cboAutoNum.SelectedValue.ToString.Trim = "Y" Then
      _AutoNumberPO = True
      _PassPONumber = ""
    Else
      _AutoNumberPO = False
      ' The number is padded here too, so the stored value has the same six-character form as
      ' after Validating.
      _PassPONumber = txtPONumber.Text.Trim.PadLeft(6, "0"c)
    End If

    _booCancelled = False
    Me.Close()

  End Sub

  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    ' Closing here leaves _booCancelled True from Load, so the caller sees a cancellation.
    Me.Close()
  End Sub
End Class
