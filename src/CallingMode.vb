''' <summary>
''' What frmPOCopy was opened for: linking a PO without requisition to the prior year's
''' requisition (POCOPY) or removing that link again (POUNCOPY).
''' </summary>
Public Enum CallingMode
    POCOPY
    POUNCOPY
End Enum
