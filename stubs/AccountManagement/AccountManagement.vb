' Stand-in for the framework's System.DirectoryServices.AccountManagement, which works on Windows only: the members
' that ChangePassword calls, working on the domain file of Domain.vb as a domain controller would.
Namespace Global.System.DirectoryServices.AccountManagement
    Public Enum ContextType
        Domain
    End Enum

    Public Enum IdentityType
        DistinguishedName
    End Enum

    Public Class PrincipalContext
        Implements IDisposable

        Public Sub New(contextType As ContextType, name As String, container As String)
        End Sub

        ' Holds no connection: the domain file is read and written per call.
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class UserPrincipal
        Implements IDisposable

        ' account name, distinguished name, full name, current password, earlier passwords (newest first)
        Private ReadOnly account As String()

        Private Sub New(account As String())
            Me.account = account
        End Sub

        ' Nothing where no account has that distinguished name.
        Public Shared Function FindByIdentity(context As PrincipalContext, identityType As IdentityType, identityValue As String) As UserPrincipal
            Dim found = FindAccount(2, identityValue)
            Return If(found Is Nothing, Nothing, New UserPrincipal(found))
        End Function

        Public Sub ChangePassword(oldPassword As String, newPassword As String)
            If oldPassword <> account(4) Then
                Throw New Runtime.InteropServices.COMException("The specified network password is not correct. (Exception from HRESULT: 0x80070056)", &H80070056)
            End If
            If Not MeetsPolicy(newPassword) Then
                Throw New Runtime.InteropServices.COMException("The password does not meet the password policy requirements. (Exception from HRESULT: 0x800708C5)", &H800708C5)
            End If
            SaveAccount(account.Take(4).Concat({newPassword}).Concat(account.Skip(4)).ToArray())
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' Minimum length, history (the current password counts as the newest), and the complexity rules.
        Private Function MeetsPolicy(password As String) As Boolean
            Dim history = CInt(Val(PolicyValue("Length of password history maintained")))
            If password.Length < Val(PolicyValue("Minimum password length")) OrElse account.Skip(4).Take(history).Contains(password) Then Return False
            Dim names = account(3).Split((" ,.-_#" & ControlChars.Tab).ToCharArray()).Concat({account(1)})
            If names.Any(Function(n) n.Length > 2 AndAlso password.IndexOf(n, StringComparison.OrdinalIgnoreCase) >= 0) Then Return False
            Dim groups = {password.Any(AddressOf Char.IsUpper), password.Any(AddressOf Char.IsLower), password.Any(AddressOf Char.IsDigit), password.Any(Function(c) Not Char.IsLetterOrDigit(c))}
            Return groups.Count(Function(g) g) >= 3
        End Function
    End Class
End Namespace
