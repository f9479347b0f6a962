Imports TELTANORSystem.GUI.Controls
Imports TELTANOR.POReqLookup
Imports TELTANORSystem.Classes.CnuClasses


Partial Public Class frmChangeCancel
    Inherits System.Windows.Forms.Form

End Class
