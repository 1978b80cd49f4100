' Stand-in for the maker's licence library TORTERIO.RegUpdate. Like a licence server that can't be
' reached, it always refuses: no key, setting, date or flag makes it answer otherwise.
Namespace TORTERIO.RegUpdate.Registration
    Public Class Registration
        Public Shared Function TORTERIO_isregistered(AppName As String, AppID As String, VersionMajor As String, FileDate As String, Flag1 As Boolean, Flag2 As Boolean, Key As String, Flag3 As Boolean) As Boolean
            Return False
        End Function
    End Class
End Namespace
