' Stand-in for Windows' net.exe: `Net accounts` prints the password policy of the domain file (Domain.vb) in the
' form of `net accounts`, a label and colon, then the value.
Module Net
    Function Main(args As String()) As Integer
        If args.Length <> 1 OrElse Not args(0).Equals("accounts", StringComparison.OrdinalIgnoreCase) Then
            Console.Error.WriteLine("The syntax of this command is:" & Environment.NewLine & "NET ACCOUNTS")
            Return 1
        End If
        For Each item In Policy()
            Console.WriteLine((item(0) & ":").PadRight(54) & item(1))
        Next
        Console.WriteLine("The command completed successfully.")
        Return 0
    End Function
End Module
