' Stands in for the framework's small data structures in TELTANORSystem.ConstantsAndStructures.
' TELTANORDataStructures (a namespace that ServerTaskInfo and ServerCommandInfo in Net/ServerInfo.vb share):
' the phone number pieces that modGlobal.StringToPhoneInfo fills.

Namespace TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures

    ''' <summary>A phone number: area code, number and extension.</summary>
    Public Structure PHONENUMBER
        Public AreaCode As String
        Public Number As String
        Public Extension As String
    End Structure

    ''' <summary>A person's phone as the HR records keep it.</summary>
    Public Structure PHONEINFO
        Public Number As PHONENUMBER
    End Structure

End Namespace
