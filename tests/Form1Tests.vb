' The window's jobs, through Form1 on the stand-ins of stubs/: each test signs in as jdoe of a fresh copy of the
' sample domain. The command line that Form1 reads is the test host's, so each test sets Form1's copy of it.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own temporary copy of the domain file, so a password changed in one test
    ''' never reaches another.
    ''' </summary>
    Private ReadOnly domainFile As String = IO.Path.GetTempFileName()
    Private ReadOnly form As New ChangePassword.Form1()

    Public Sub New()
        ' The overwrite flag is needed because GetTempFileName has already created the empty file;
        ' the sample is looked up beside the test assembly.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "domain.sample.txt"), domainFile, True)
        ' The domain module reads this variable on every call, so every lookup and every write
        ' goes to this test's copy.
        Environment.SetEnvironmentVariable("CHANGEPASSWORD_DOMAIN", domainFile)
        ' ADSystemInfo.UserName finds the account whose account name equals this variable, so each
        ' test acts as jdoe.
        Environment.SetEnvironmentVariable("UserName", "jdoe")
        Environment.SetEnvironmentVariable("UserDomain", "CORP")
        ' A fixed culture keeps the results from depending on the machine that runs the tests.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        IO.File.Delete(domainFile)
    End Sub

    Private Sub Open(ParamArray args As String())
        ' Form1 keeps its command line in a private instance field named args, which reflection
        ' replaces before Show, with the program name first as in a real command line.
        GetType(ChangePassword.Form1).GetField("args", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, {"ChangePassword.exe"}.Concat(args).ToArray())
        form.Show()
    End Sub

    Private Function Lines() As String()
        Return CType(form.Controls("ListBox1"), ListBox).Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray()
    End Function

    ' Types into the three boxes and clicks Run; returns the lines it added.
    Private Function Run(current As String, new1 As String, new2 As String) As String()
        ' The list keeps earlier output, so counting its lines first lets Run return only what
        ' this click appended.
        Dim before = Lines().Length
        form.Controls("TextBox1").Text = current
        form.Controls("TextBox2").Text = new1
        form.Controls("TextBox3").Text = new2
        CType(form.Controls("Button1"), Button).PerformClick()
        ' Each run, whether it succeeds or fails, must leave both new-password boxes empty.
        ' Joining the two texts checks both boxes with one assertion.
        Assert.Equal("", form.Controls("TextBox2").Text & form.Controls("TextBox3").Text)
        Return Lines().Skip(before).ToArray()
    End Function

    <Fact>
    Public Sub StartListsUserAndPolicy()
        Open()
        ' Take(5) leaves any later lines of the list unchecked.
        Assert.Equal({"corp\jdoe", "Minimum password length: 8", "Password history: 3", "Maximum password age (days):42", "Lockout duration (minutes):30"}, Lines().Take(5))
    End Sub

    <Fact>
    Public Sub ArgumentChoosesLanguage()
        Open("/deu")
        Assert.Equal({"Kennwort ändern", "Aktuelles Kennwort eingeben", "Ausführen"}, {form.Text, form.Controls("Label1").Text, form.Controls("Button1").Text})
        ' The eighth line (index 7) is checked, so the argument must change the listed text as
        ' well as the captions.
        Assert.Equal("Das Kennwort muss Zeichen aus drei der folgenden Kategorien enthalten", Lines()(7))
    End Sub

    <Fact>
    Public Sub NoArgumentGivesEnglish()
        Open()
        Assert.Equal({"Change Password", "Enter current password", "Run"}, {form.Text, form.Controls("Label1").Text, form.Controls("Button1").Text})
    End Sub

    <Fact>
    Public Sub RunChangesPasswordOnce()
        Open()
        ' The second run offers the password that the first run replaced, so it is refused. The
        ' current-password box is cleared only after a success.
        Assert.Equal({"Current password length: 11", "New password length: 12", "Password has been changed! ", ""}, Run("Winter#2026", "Spring#2027x", "Spring#2027x"))
        Assert.Equal("", form.Controls("TextBox1").Text)
        Assert.Equal({"Current password is not correct: ", "Password has NOT been changed! ", ""}, Run("Winter#2026", "Summer#2027x", "Summer#2027x"))
        Assert.Equal("Winter#2026", form.Controls("TextBox1").Text)
    End Sub

    <Fact>
    Public Sub DifferingNewEntriesNeverAskTheDomain()
        Open()
        ' With the domain file gone, any domain call would fail, so this result shows that the two
        ' entries are compared before the domain is asked.
        IO.File.Delete(domainFile)
        Assert.Equal({"New password must match: ", "Password has NOT been changed! ", ""}, Run("Winter#2026", "Spring#2027", "Spring#2028"))
    End Sub

    <Fact>
    Public Sub PolicyRefusalIsReported()
        Open()
        Assert.Equal({"Password does not meet Password policy", ""}, Run("Winter#2026", "Autumn#2025", "Autumn#2025"))
    End Sub

    <Fact>
    Public Sub OtherErrorsShowCodeAndText()
        Open()
        ' With every line naming jdoe removed, the domain has no record for the lookup, and the
        ' error is shown as its number and its message.
        IO.File.WriteAllLines(domainFile, IO.File.ReadAllLines(domainFile).Where(Function(l) Not l.Contains("jdoe")))
        Assert.Equal({"Operating System returned the following code: 91", "Object variable or With block variable not set.", "Password has NOT been changed! ", ""}, Run("Winter#2026", "Spring#2027", "Spring#2027"))
    End Sub

    <Fact>
    Public Sub CopyPutsEveryLineOnClipboard()
        Open()
        ' Differing entries just add some lines to the list before the copy.
        Run("Winter#2026", "x", "y")
        CType(form.Controls("Button2"), Button).PerformClick()
        ' Each line, the last included, is expected on the clipboard followed by CR LF.
        Assert.Equal(String.Join("", Lines().Select(Function(l) l & vbCrLf)), Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub QuitClosesWindow()
        Open()
        CType(form.Controls("Button3"), Button).PerformClick()
        Assert.Empty(Application.OpenForms)
    End Sub

    <Fact>
    Public Sub InfoMenuShowsVersion()
        Open()
        Assert.Equal("Info", form.Menu.MenuItems(0).Text)
        ' The expected text is built from Application.ProductVersion, so it follows whatever
        ' version the build carries.
        Assert.Equal(Application.ProductVersion & " 2018  info@vendor.example", form.Menu.MenuItems(0).MenuItems(0).Text)
    End Sub
End Class
