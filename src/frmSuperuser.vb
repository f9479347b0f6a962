' Builds a drop-down of queues from the record array given to the constructor, adds a blank-keyed
' default entry, and preselects the queue held in the shared strSuperuserQueue. OK writes the
' chosen key back to strSuperuserQueue and sets booNeedToRefreshQueue, falling back to a blank key
' if reading the selection fails. Cancel closes without touching either value. Form size and
' position are restored on load and saved on closing.
Imports TELTANORSystem.Databases
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase


Public Class frmSuperuser

    Public Sub New(ByRef _QueueRecord() As GLDSYS.M_REQ_QUEUE)

        InitializeComponent()
        Icon = GetTELTANORIcon("icoGLAPPLICATION24")
        ' Keeps the caller's array for Load to read, so it must hold records before the form is
        ' shown.
        QueueRecord = _QueueRecord

    End Sub

#Region "CONTROL AND SCREEN LOGIC"

    Private Sub frmSuperuser_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        SaveCustomSettings.SaveFormSettings(Me, "")

    End Sub

#End Region

#Region "PROMPT FOR QUEUE"

    Private QueueRecord() As GLDSYS.M_REQ_QUEUE
    Private _dsDropDownLists As New DataSet("DropDownList")
    ''' <summary>
    ''' Backs the queue combo: Key holds the queue code and Description the text the user sees.
    ''' </summary>
    Private _dtQueue As DataTable = _dsDropDownLists.Tables.Add("Queue")

    Private Sub frmRQHoldUnapprove_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        With _dtQueue
            'Clear any existing data before loading.
            .Clear()

            'Define the reusable columns in the datatable.
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))

            Dim dr As DataRow

            'Default for the group's queues.
            dr = .NewRow
            ' The single-space key stands for the group's default queue.
            dr("Key") = " "
            dr("Description") = "Default Queue"
            .Rows.Add(dr)

            'Add in the rest of the queues.
            Dim intCounter As Integer = 0
            ' UBound makes the loop cover every element, so three records give four rows once the
            ' default row is counted.
            For intCounter = 0 To UBound(QueueRecord)
                dr = .NewRow
                dr("Key") = QueueRecord(intCounter).RqqeQueue
                dr("Description") = QueueRecord(intCounter).RqqeQueue & " - " & QueueRecord(intCounter).RqqeName
                .Rows.Add(dr)
            Next
        End With

        'Sort it out.
        Dim strPropertytoSortBy As String = "Description"
        Dim strDirectionofSort As String = " ASC"
        Dim strSortString As String = "{0} {1}"

        Try
            ' The sort is set on DefaultView, so the default row is ordered alphabetically with
            ' the others rather than kept first.
            _dtQueue.DefaultView.Sort = String.Format(strSortString, strPropertytoSortBy, strDirectionofSort)
        Catch ex As Exception

        End Try

        With cboQueue
            .Clear()
            .DataSource = _dtQueue
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedIndex = 0
            Catch ex As Exception
            End Try
        End With

        Try
            ' Restores the queue chosen on an earlier OK by matching it against the Key column.
            cboQueue.SelectedValue = strSuperuserQueue
        Catch ex As Exception

        End Try


        SaveCustomSettings.LoadFormSettings(Me, 490, 174, "")

    End Sub

#End Region

#Region "CONTROL BUTTON LOGIC"

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        Try
            ' With no selection, SelectedValue is Nothing and ToString throws, so the Catch stores
            ' a blank key instead.
            strSuperuserQueue = cboQueue.SelectedValue.ToString
            booNeedToRefreshQueue = True
        Catch ex As Exception
            strSuperuserQueue = ""
            booNeedToRefreshQueue = True
        End Try

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

#End Region

End Class
