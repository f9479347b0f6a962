' Exposes the form's discount flag, item pointer and data mode as properties over private fields;
' only setting the mode has a side effect, refreshing which fields are enabled.
Imports System.Data.SqlClient
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Classes
Imports QSSNETShared
Imports TELTANORSystem.DBOperations

Partial Public Class frmRQItem
    Inherits System.Windows.Forms.Form

    Public Property DiscountMode As Boolean
        Get
            Return _booDiscountMode
        End Get
        Set(value As Boolean)
            _booDiscountMode = value
        End Set
    End Property

    Public Property ItemPointer As Integer
        Get
            Return _ItemPointer
        End Get
        Set(value As Integer)
            _ItemPointer = value
        End Set
    End Property

    Public Property Mode As DATA_FORM_MODE
        Set(value As DATA_FORM_MODE)
            _Mode = value
            ' Runs on every assignment, even when the mode is unchanged, and the new value is
            ' already stored in _Mode when it runs.
            EnableDisableFields()
        End Set
        Get
            Return _Mode
        End Get
    End Property

End Class
