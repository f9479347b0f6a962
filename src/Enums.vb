''' <summary>
''' Enumerations shared by the change-order forms.
''' </summary>
Public Module Enums

    ''' <summary>
    ''' Column indexes of frmChangeItem's account grid (grdMain), in the order FormatMainGrid adds
    ''' them: the item's own split amount sits in column 2 ("ItemAmount") and its split percent in
    ''' column 3 ("ItemPercent").
    ''' </summary>
    Public Enum GridMainCol
        ExistingTotalCost = 2
        ExistingPercent = 3
    End Enum

End Module
