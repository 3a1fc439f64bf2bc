' Stand-in for the ActiveDs COM object ADSystemInfo of a domain-joined Windows machine. Visual Basic's CreateObject
' finds it by its ProgId; it answers from the domain file of Domain.vb for the account in the UserName variable.
<Runtime.InteropServices.ProgId("ADSystemInfo")>
Public Class ADSystemInfo
    ' The distinguished name of the signed-in account; an account the domain lacks fails as Windows does.
    Public ReadOnly Property UserName As String
        Get
            Dim account = FindAccount(1, Environment.GetEnvironmentVariable("UserName"))
            If account Is Nothing Then
                Throw New Runtime.InteropServices.COMException("No mapping between account names and security IDs was done. (Exception from HRESULT: 0x80070534)", &H80070534)
            End If
            Return account(2)
        End Get
    End Property

    Public ReadOnly Property DomainDNSName As String
        Get
            Return DomainName()
        End Get
    End Property
End Class
