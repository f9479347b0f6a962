Imports TELTANORSystem.GUI.Libraries.POReqLookup
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmMain
    Inherits Form
    Implements ITerminator

End Class
