' Lets a signed-in domain user change their own directory password from a small form, and reports
' progress in a list box. Form1_Load finds the user's distinguished name and DNS domain through
' the ADSystemInfo COM object. It then picks a UI language, relabels the controls and shows
' password policy values parsed from "net accounts". Button1_Click reads the fields that Load
' filled to bind a domain PrincipalContext and call ChangePassword. Button2 copies the list box
' text to the clipboard, and Button3 exits.
Imports System.DirectoryServices.AccountManagement

Public Class Form1
    Dim PassWD_OK As Boolean = False
    ''' <summary>
    ''' Untyped, so calls on it are late-bound; it holds the found UserPrincipal from lookup until
    ''' disposal at the end of the click.
    ''' </summary>
    Dim usr
    Dim strusername As String
    Dim struserDNname As String
    ''' <summary>
    ''' Starts as "Success" and becomes "Failed" on a mismatch or exception. It is set to Nothing
    ''' after each click, but Nothing compares unequal to "Failed", so later successful clicks still
    ''' reach the success branch.
    ''' </summary>
    Dim strResult As String = "Success"
    Dim strdomain As String
    Dim strFQDNdomain As String
    Dim objSysInfo As Object
    Dim PrincContext As Object
    Dim strPasswordPolicies As String
    Dim extprocess As New Process
    Dim strMinPWDLenght As String
    Dim strPWDhistory As String
    Dim strPasswordPoliciesLines() As String
    Dim strPWDminAge As String
    Dim strPWDmaxAge As String
    Dim strPWDlockoutThreshold As String
    Dim strPWDlockoutDuration As String
    Dim strSystemDir As String = Environment.SystemDirectory
    ''' <summary>
    ''' The default "eng" is overwritten at load by the culture's three-letter ISO name, and then
    ''' optionally by the first command-line argument.
    ''' </summary>
    Dim strLanguage As String = "eng"
    ''' <summary>
    ''' English defaults, kept unchanged whenever the chosen language is not "dan", "nor" or "deu".
    ''' </summary>
    Dim strLabel01 As String = "Enter current password"
    Dim strLabel02 As String = "Enter new password"
    Dim strLabel03 As String = "Message center"
    Dim strLabel04 As String = "Run"
    Dim strLabel05 As String = "Copy"
    Dim strLabel06 As String = "Quit"
    Dim strTitel01 As String = "Change Password"
    Dim strMessage01 As String = "An error occurred! "
    Dim strMessage02 As String = "Operating System returned the following message: "
    Dim strMessage03 As String = "Operating System returned the following code: "
    Dim strMessage04 As String = "Password has NOT been changed! "
    Dim strMessage05 As String = "Password has been changed! "
    Dim strMessage06 As String = "Language detected: "
    Dim strMessage07 As String = "Current password length: "
    Dim strMessage08 As String = "New password length: "
    Dim strMessage09 As String = "New password must match: "
    Dim strMessage10 As String = "Minimum password length: "
    Dim strMessage11 As String = "Password history: "
    Dim strMessage12 As String = "Current password is not correct: "
    Dim strMessage13 As String = "Password does not meet Password policy"
    Dim strMessage14 As String = "Not contain the user's account name"
    Dim strMessage14a As String = "or parts of the user's full name that exceed two consecutive characters."
    Dim strMessage14b As String = "Contain characters from three Of the following four categories:"
    Dim strMessage14c As String = "English uppercase characters (A through Z)"
    Dim strMessage14d As String = "English lowercase characters (A through Z)"
    Dim strMessage14e As String = "Base 10 digits (0 through 9)"
    Dim strMessage14f As String = "Non-alphabetic characters (for example, !, $, #, %)."
    Dim strMessage15 As String = "Maximum password age (days):"
    Dim strMessage16 As String = "Lockout duration (minutes):"
    Dim strMessage100 As String = "Machine is not domain joined or user is not a domain account"
    ''' <summary>
    ''' Element 0 is the program path, so a language override, if any, is element 1.
    ''' </summary>
    Dim args As String() = Environment.GetCommandLineArgs()

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' TextBox2 and TextBox3 are the new password and its confirmation; TextBox1 holds the
            ' current password.
            PassWD_OK = TextBox2.Text = TextBox3.Text

            If PassWD_OK = False Then
                ListBox1.Items.Add(strMessage09)
                ListBox1.Items.Add(strMessage04)
                strResult = "Failed"
                ' Jumps to the label at the end of the Try, so no directory call is made; Finally
                ' still runs and reports no success because strResult is "Failed".
                GoTo Jump1
            End If

            ' No credentials are given, so the context binds as the running user, with the DN
            ' passed as the container.
            PrincContext = New PrincipalContext(ContextType.Domain, strFQDNdomain, struserDNname)
            ' The lookup uses the DN from ADSystemInfo, so the account changed is always the
            ' logged-on user.
            usr = UserPrincipal.FindByIdentity(PrincContext, IdentityType.DistinguishedName, struserDNname)
            ' Needs the correct current password; any rejection from the directory throws and
            ' lands in Catch.
            usr.ChangePassword(TextBox1.Text, TextBox3.Text)

            ' Reached only after a successful change; for example, an 8-character old password and
            ' a 12-character new one lists 8 and 12.
            If TextBox1.Text.Length <> TextBox3.Text.Length Then
                ListBox1.Items.Add(strMessage07 & TextBox1.Text.Length)
                ListBox1.Items.Add(strMessage08 & TextBox3.Text.Length)
            End If
Jump1:
        Catch ex As Exception
            strResult = "Failed"
            If Err.Number <> 0 Then
                ' Like with * wildcards matches the code anywhere in the message; this code is
                ' reported with the "current password is not correct" text.
                If ex.Message Like "*0x80070056*" Then
                    ListBox1.Items.Add(strMessage12)
                    ListBox1.Items.Add(strMessage04)
                ElseIf ex.Message Like "*0x800708C5*" Then
                    ListBox1.Items.Add(strMessage13)
                Else
                    ' Any other failure shows Err.Number and the raw exception message.
                    ListBox1.Items.Add(strMessage03 & Err.Number.ToString)
                    ListBox1.Items.Add(ex.Message)
                    ListBox1.Items.Add(strMessage04)
                End If
            End If
        Finally
            ' Finally runs after success, mismatch and exception alike; only success clears the
            ' current-password box.
            If strResult <> "Failed" Then
                ListBox1.Items.Add(strMessage05)
                TextBox1.Text = Nothing
            End If
            ListBox1.Items.Add("")
            ' Scrolls so the newest lines stay visible.
            ListBox1.TopIndex = ListBox1.Items.Count - 1
        End Try

        ' The principal and its domain context hold directory connections; both are released after each click.
        If usr IsNot Nothing Then usr.Dispose()
        If PrincContext IsNot Nothing Then PrincContext.Dispose()
        usr = Nothing
        PrincContext = Nothing
        ' These two fields are read only in Form1_Load, so clearing them leaves later clicks
        ' working; strFQDNdomain and struserDNname are kept for the next attempt.
        strusername = Nothing
        strdomain = Nothing
        strResult = Nothing
        ' The new-password boxes are cleared after every attempt, whatever the outcome.
        TextBox2.Text = Nothing
        TextBox3.Text = Nothing
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Yields names such as "dan", "nor" or "deu", which match the branches below.
        strLanguage = System.Globalization.CultureInfo.CurrentCulture.ThreeLetterISOLanguageName

        Try
            ' ADSystemInfo is bound late through COM; its UserName is the user's DN and
            ' DomainDNSName is the DNS domain. It throws when there is no domain context.
            objSysInfo = CreateObject("ADSystemInfo")
            strusername = Environ("UserName")
            struserDNname = objSysInfo.UserName
            strdomain = Environ("UserDomain")
            ' The lowercased DNS name later names the domain PrincipalContext.
            strFQDNdomain = objSysInfo.DomainDNSName.ToString.ToLower
            strLanguage = System.Globalization.CultureInfo.CurrentCulture.ThreeLetterISOLanguageName

        Catch ex As Exception
            ' Language selection has not run yet, so this message is always shown in English; End
            ' then stops the process at once.
            If ex.Message Like "*0x80070534*" Then
                MessageBox.Show(strMessage100)
                Me.Close()
                Application.Exit()
                End
            Else
                ' Any other failure shows the raw message and ends the program the same way.
                MessageBox.Show(ex.Message)
                Me.Close()
                Application.Exit()
                End
            End If
        End Try

        ' The first character of the argument is dropped, so "/deu" or "-deu" becomes "deu".
        If args.Length > 1 Then
            strLanguage = args(1)
            strLanguage = strLanguage.Remove(0, 1)
        End If

        ' Only these three exact lowercase codes are matched; any other value keeps the English
        ' strings.
        If strLanguage = "dan" Then
            strTitel01 = "Skift adgangskode"
            strLabel01 = "Indtast nuværende adgangskode"
            strLabel02 = "Indtast ny adgangskode"
            strLabel03 = "Beskedcenter"
            strLabel04 = "Kør"
            strLabel05 = "Kopier"
            strLabel06 = "Afslut"
            strMessage01 = "Der opstod en fejl! "
            strMessage02 = "Systemet returnerede følgende besked: "
            strMessage03 = "Systemet returnerede følgende fejlkode: "
            strMessage04 = "Adgangskoden er IKKE ændret! "
            strMessage05 = "Adgangskoden er nu ændret! "
            strMessage06 = "Sprog fundet: "
            strMessage07 = "Nuværende længde på adgangskode: "
            strMessage08 = "Ny adgangskode længde: "
            strMessage09 = "Ny adgangskode stemmer ikke overens"
            strMessage10 = "Minimumslængde for adgangskode: "
            strMessage11 = "Adgangskode historik: "
            strMessage12 = "Nuværende adgangskode er forkert: "
            strMessage13 = "Ny adgangskode overholder ikke systemets adgangskode politik"
            strMessage14 = "Må ikke indeholde brugerens kontonavn eller dele af brugerens fulde navn"
            strMessage14a = "der overstiger 2 af hinanden efterfølgende tegn"
            strMessage14b = "Skal indeholde tegn fra 3 af de følgende 4 kategorier:"
            strMessage14c = "Store bogstaver (A til Z)."
            strMessage14d = "Små bogstaver (a til z)."
            strMessage14e = "Grundtal (0- 9)."
            strMessage14f = "Ikke alfabetiske tegn (for eksempel, !, $, #, %)."
            strMessage15 = "Maksimum alder på adgangskode (dage): "
            strMessage16 = "Låsningstid (minutter): "
            strMessage100 = "Computeren tilhører ikke et domain eller brugeren er ikke en domæne bruger"
        ElseIf strLanguage = "nor" Then
            strTitel01 = "Bytt passord"
            strLabel01 = "Angi nåværende passord"
            strLabel02 = "Angi nytt passord"
            strLabel03 = "Beskjed senter"
            strLabel04 = "Kjør"
            strLabel05 = "Kopier"
            strLabel06 = "Avslutt"
            strMessage01 = "Det oppstod en feil! "
            strMessage02 = "Systemet returnerte følgende beskjed: "
            strMessage03 = "Systemet returnerte følgende feilkode: "
            strMessage04 = "Passordet er IKKE endret! "
            strMessage05 = "Passordet er endret! "
            strMessage06 = "Språk funnet: "
            strMessage07 = "Nåværende lengde på passord: "
            strMessage08 = "Nytt passord lengde: "
            strMessage09 = "Nytt passord stemmer ikke overens"
            strMessage10 = "Minimumslengde for passord: "
            strMessage11 = "Passord historikk: "
            strMessage12 = "Nåværende passord er feil: "
            strMessage13 = "Nytt passord overholder ikke systemets passordpolitikk"
            strMessage14 = "Passord må inte inneholde kontoen eller fullt navn."
            strMessage14a = "der overstiger 2 af hinanden efterfølgende tegn"
            strMessage14b = "Inneholde minst tre av følgende fire tegngrupper"
            strMessage14c = "Engelsk store bokstaver (A til Z)."
            strMessage14d = "Engelske små bokstaver (a til z)."
            strMessage14e = "Tall(0 til 9)."
            strMessage14f = "Ikke-alfabetiske tegn (eksempel!, $, #, %)."
            strMessage15 = "Maksimum alder på passord (dager):"
            strMessage16 = "Utløpsvarighet (minutter): "
            strMessage100 = "Maskinen er ikke i domenet eller brukeren har ikke en domenekonto"
        ElseIf strLanguage = "deu" Then
            strTitel01 = "Kennwort ändern"
            strLabel01 = "Aktuelles Kennwort eingeben"
            strLabel02 = "Neues Kennwort eingeben"
            strLabel03 = "Anzeigen"
            strLabel04 = "Ausführen"
            strLabel05 = "Kopieren"
            strLabel06 = "Beenden"
            strMessage01 = "Ein Fehler ist aufgetreten! "
            strMessage02 = "Betriebssystem Fehleranzeige: "
            strMessage03 = "Betriebssystem Fehlercode: "
            strMessage04 = "Das Kennwort konnte nicht geändret werden! "
            strMessage05 = "Das Kennwort wurde geändret! "
            strMessage06 = "Systemsprache: "
            strMessage07 = "Aktuelles Kennwort länge: "
            strMessage08 = "Neue Kennwort länge"
            strMessage09 = "Neue Kennwort nicht dasselbe: "
            strMessage10 = "Mindest kennwortlänge: "
            strMessage11 = "Kennwortverlauf: "
            strMessage12 = "Aktuelles Kennwort ist Falsch: "
            strMessage13 = "Neue Kennwort Entspricht das neue Kennwort-Politik nicht "
            strMessage14 = "Das Kennwort darf nicht den Kontonamen des Benutzers"
            strMessage14a = "oder mehr als zwei Zeichen enthalten, die nacheinander im vollständigen Namen des Benutzers vorkommen."
            strMessage14b = "Das Kennwort muss Zeichen aus drei der folgenden Kategorien enthalten"
            strMessage14c = "Großbuchstaben(A bis Z)"
            strMessage14d = "Kleinbuchstaben(a bis z)"
            strMessage14e = "Zahlen zur Basis 10 (0 bis 9)"
            strMessage14f = "Nicht alphabetische Zeichen (zum Beispiel !, $, #, %)."
            strMessage15 = "Maximales Kennwortalter (Tage):"
            strMessage16 = "Sperrdauer (Minuten):"
            strMessage100 = "Computer ist kein Domänenmitglied oder Benutzer hast kein Domänenkonto"
        End If

        ' Runs after the language branch, so every control gets the chosen strings.
        Text = strTitel01
        Label1.Text = strLabel01
        Label2.Text = strLabel02
        Label3.Text = strLabel03
        Button1.Text = strLabel04
        Button2.Text = strLabel05
        Button3.Text = strLabel06

        ' Runs net accounts from the system directory with no window and with its output captured.
        extprocess.StartInfo.FileName = strSystemDir & "\Net.exe"
        extprocess.StartInfo.WorkingDirectory = strSystemDir
        extprocess.StartInfo.Arguments = "accounts"
        extprocess.StartInfo.UseShellExecute = False
        extprocess.StartInfo.CreateNoWindow = True
        extprocess.StartInfo.RedirectStandardOutput = True
        extprocess.Start()
        ' The output is read to the end before waiting, so the child process does not block on a
        ' full output pipe.
        strPasswordPolicies = extprocess.StandardOutput.ReadToEnd
        extprocess.WaitForExit()

        ' Empty lines are dropped, so the indexes below count only non-empty lines.
        strPasswordPoliciesLines = strPasswordPolicies.Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)

        strPWDminAge = strPasswordPoliciesLines(1)
        strPWDminAge = Split(strPWDminAge, ":")(1)
        strPWDminAge = strPWDminAge.Trim()

        strPWDmaxAge = strPasswordPoliciesLines(2)
        strPWDmaxAge = Split(strPWDmaxAge, ":")(1)
        strPWDmaxAge = strPWDmaxAge.Trim()

        strMinPWDLenght = strPasswordPoliciesLines(3)
        strMinPWDLenght = Split(strMinPWDLenght, ":")(1)
        strMinPWDLenght = strMinPWDLenght.Trim()

        strPWDhistory = strPasswordPoliciesLines(4)
        strPWDhistory = Split(strPWDhistory, ":")(1)
        strPWDhistory = strPWDhistory.Trim()

        strPWDlockoutThreshold = strPasswordPoliciesLines(5)
        strPWDlockoutThreshold = Split(strPWDlockoutThreshold, ":")(1)
        strPWDlockoutThreshold = strPWDlockoutThreshold.Trim()

        strPWDlockoutDuration = strPasswordPoliciesLines(6)
        strPWDlockoutDuration = Split(strPWDlockoutDuration, ":")(1)
        strPWDlockoutDuration = strPWDlockoutDuration.Trim()

        ListBox1.Items.Add(strdomain.ToLower & "\" & strusername.ToLower)
        ListBox1.Items.Add(strMessage10 & strMinPWDLenght)
        ListBox1.Items.Add(strMessage11 & strPWDhistory)
        ListBox1.Items.Add(strMessage15 & strPWDmaxAge)
        ListBox1.Items.Add(strMessage16 & strPWDlockoutDuration)
        ' The complexity rules below are fixed text, not values read from net accounts.
        ListBox1.Items.Add(strMessage14)
        ListBox1.Items.Add(strMessage14a)
        ListBox1.Items.Add(strMessage14b)
        ListBox1.Items.Add(strMessage14c)
        ListBox1.Items.Add(strMessage14d)
        ListBox1.Items.Add(strMessage14e)
        ListBox1.Items.Add(strMessage14f)
        ListBox1.Items.Add("")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Builds one line per list item so the whole message log can be pasted elsewhere.
        Dim sb As New System.Text.StringBuilder

        For i As Integer = 0 To ListBox1.Items.Count - 1
            sb.Append(ListBox1.Items(i).ToString)
            sb.Append(ControlChars.NewLine)
        Next
        My.Computer.Clipboard.SetText(sb.ToString)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Closes the form and ends the message loop.
        Application.Exit()
    End Sub

End Class
