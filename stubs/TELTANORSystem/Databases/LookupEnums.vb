' Stands in for the framework's PO/requisition lookup enumerations
' (TELTANORSystem.GUI.Libraries.POReqLookup.Enumerations), which the search layouts on the main window
' take in their AdvancedSearchMode property.

Namespace TELTANORSystem.GUI.Libraries.POReqLookup.Enumerations

    ''' <summary>What a search layout shows: the search fields, or the records found.</summary>
    Public Enum LOOKUP_MODE
        Search = 0
        Found = 1
    End Enum

End Namespace
