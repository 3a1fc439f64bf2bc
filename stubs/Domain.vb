' Stand-in for the Windows domain: the one data file of the stand-ins in stubs/, named by the environment variable
' CHANGEPASSWORD_DOMAIN. Its lines hold tab-separated fields (see domain.sample.txt): "Domain", the DNS name;
' "Policy", a label and value as `net accounts` shows them; "Account", account name, distinguished name, full name,
' current password and the earlier passwords, newest first. Lines starting with # are comments.
Friend Module DomainFile
    Private ReadOnly Property FilePath As String
        Get
            Return Environment.GetEnvironmentVariable("CHANGEPASSWORD_DOMAIN")
        End Get
    End Property

    Private Function Records() As List(Of String())
        Return IO.File.ReadAllLines(FilePath).Where(Function(l) l <> "" AndAlso Not l.StartsWith("#")).Select(Function(l) l.Split(ControlChars.Tab)).ToList()
    End Function

    Public Function DomainName() As String
        Return Records().First(Function(r) r(0) = "Domain")(1)
    End Function

    ' The Policy records as label and value, in the file's order.
    Public Function Policy() As List(Of String())
        Return Records().Where(Function(r) r(0) = "Policy").Select(Function(r) r.Skip(1).ToArray()).ToList()
    End Function

    Public Function PolicyValue(label As String) As String
        Return Policy().First(Function(p) p(0) = label)(1)
    End Function

    ' The Account record whose field (1 account name, 2 distinguished name) matches, ignoring case; Nothing if none.
    Public Function FindAccount(field As Integer, value As String) As String()
        Return Records().FirstOrDefault(Function(r) r(0) = "Account" AndAlso String.Equals(r(field), value, StringComparison.OrdinalIgnoreCase))
    End Function

    ' Writes an Account record back in place of the one with the same account name.
    Public Sub SaveAccount(account As String())
        Dim lines = IO.File.ReadAllLines(FilePath).Select(Function(l) If(l.StartsWith("Account" & ControlChars.Tab & account(1) & ControlChars.Tab), String.Join(ControlChars.Tab, account), l))
        IO.File.WriteAllLines(FilePath, lines)
    End Sub
End Module
