Imports System.IO
Imports Xunit

''' <summary>
''' xUnit builds a new instance for each test, so each test has its own Browser, cookies and open
''' page. The site's database is shared, so each test registers under a fresh email address.
''' </summary>
Public Class Step1Tests
    Private Const Step1 As String = "/mobile/cydetec/step1.aspx"
    Private ReadOnly _browser As New Browser()

    Private Shared Function NewEmail() As String
        ' The "N" format gives 32 hex digits without hyphens, so each call yields a new address in
        ' a valid email form.
        Return Guid.NewGuid().ToString("N") & "@example.com"
    End Function

    ''' <summary>Posts the registration form as a new visitor; pairs given replace its values.</summary>
    Private Sub Register(ByVal email As String, ByVal ParamArray changes() As String)
        ' These defaults pass every validator. The names hold a hyphen, an apostrophe, a space and
        ' a period, all of which the name pattern in Step1Presenter allows.
        Dim fields As New List(Of String) From {"txtFirstName", "Mary-Ann", "txtLastName", "O'Neil Jr.", "txtEmail", email,
            "txtConfirmEmail", email, "txtPassword", "secret1", "Question", "In what city were you born?", "txtAnswer", "Oslo"}
        For i As Integer = 0 To changes.Length - 1 Step 2
            ' IndexOf finds the field's name, and its value sits in the next slot, so each change
            ' must name a field already in this list.
            fields(fields.IndexOf(changes(i)) + 1) = changes(i + 1)
        Next
        ' The button's name and value go last so that the postback tells the page which button
        ' raised it.
        fields.AddRange({"btnNext", "Next"})
        ' The GET comes first so that Post can copy the page's hidden fields, such as view state,
        ' which the postback needs.
        _browser.Open(Step1)
        _browser.Post(fields.ToArray())
    End Sub

    ''' <summary>Registers a new account and signs it in; returns its email address.</summary>
    Private Function SignInAsNewAccount() As String
        Dim email As String = NewEmail()
        Register(email)
        ' The sign-in handler asks only for an email address. ReturnUrl sends it back to Step 1,
        ' which the assert below checks in Location.
        _browser.Open("/mobile/cydetec/login.aspx?ReturnUrl=" & Uri.EscapeDataString(Step1))
        _browser.Post("email", email)
        Assert.Equal(Step1, _browser.Location)
        Return email
    End Function

    <Fact>
    Public Sub NewVisitorOpensTheBlankRegistrationForm()
        _browser.Open(Step1)
        Assert.Contains("CydeTec Rewards - Redemption Step 1", _browser.Html)
        For Each name As String In {"txtFirstName", "txtLastName", "txtEmail", "txtConfirmEmail", "txtPassword", "txtAnswer"}
            ' Field returns the whole tag, so a tag with no value attribute means the box renders
            ' empty.
            Assert.DoesNotContain("value=", _browser.Field(name))
        Next
        Assert.Contains("Select a Security Question", _browser.Html)
        ' Nothing here, because the panel is rendered only in a response whose request called
        ' ShowPopup.
        Assert.Null(_browser.Popup())
    End Sub

    <Fact>
    Public Sub BackAsNewVisitorGoesToSignIn()
        _browser.Open(Step1)
        ' With no sign-in cookie, Back goes to the sign-in page.
        _browser.Post("btnBack", "Back")
        Assert.Equal("/mobile/cydetec/login.aspx", _browser.Location)
    End Sub

    <Fact>
    Public Sub FailedValidatorsAreListedInThePopup()
        ' Only the last name's required validator should fail, so only its message is listed and
        ' not the first name's.
        Register(NewEmail(), "txtLastName", "")
        Assert.Null(_browser.Location)
        Assert.Contains("Last Name is required.", _browser.Popup())
        Assert.DoesNotContain("First Name is required.", _browser.Popup())

        ' A second address that differs and an empty question fail two validators at once, and
        ' both messages must appear.
        Register(NewEmail(), "txtConfirmEmail", NewEmail(), "Question", "")
        Assert.Null(_browser.Location)
        Assert.Contains("The email addresses do not match.", _browser.Popup())
        Assert.Contains("Security Question is required.", _browser.Popup())
    End Sub

    <Fact>
    Public Sub NewVisitorRegistersOnceForAnEmail()
        Dim email As String = NewEmail()
        Register(email)
        Assert.Equal("/mobile/cydetec/step1cont.aspx", _browser.Location)

        ' Only the case of the address changes. The test expects this to count as the same
        ' address, so no redirect follows.
        Register(email.ToUpper())
        Assert.Null(_browser.Location)
        Assert.Contains("already in use by another person", _browser.Popup())
    End Sub

    <Fact>
    Public Sub NamesWithSpecialCharactersAreRefused()
        ' A digit is not in the allowed set, and the site reports the first name.
        Register(NewEmail(), "txtFirstName", "Mary2")
        Assert.Contains("error validating your First Name", _browser.Popup())

        ' "!" is not in the allowed set either, and this time the last name is reported.
        Register(NewEmail(), "txtLastName", "Smith!")
        Assert.Contains("error validating your Last Name", _browser.Popup())
        Assert.Null(_browser.Location)
    End Sub

    <Fact>
    Public Sub SignedInUserSeesTheAccountWithRegistrationInputsHidden()
        Dim email As String = SignInAsNewAccount()
        ' INSERT OR IGNORE keeps a repeated run from failing on the existing cart 4711. Linking
        ' the cart to the user gives the profile a nonzero CartID.
        Browser.Execute("INSERT OR IGNORE INTO Carts (CartID) VALUES (4711)")
        Browser.Execute("UPDATE Users SET CartID = 4711 WHERE EmailAddress = @p0", email)

        _browser.Open(Step1)
        Assert.Contains("value=""Mary-Ann""", _browser.Field("txtFirstName"))
        ' The apostrophe comes back HTML-encoded as &#39; inside the value attribute.
        Assert.Contains("value=""O&#39;Neil Jr.""", _browser.Field("txtLastName"))
        Assert.Contains("value=""" & email & """", _browser.Field("txtEmail"))
        Assert.Contains("disabled", _browser.Field("txtEmail"))
        For Each name As String In {"txtConfirmEmail", "txtPassword", "Question", "txtAnswer"}
            Assert.Null(_browser.Field(name))
        Next
    End Sub

    <Fact>
    Public Sub SignedInUserChangesTheName()
        SignInAsNewAccount()
        _browser.Open(Step1)
        ' Besides the hidden fields, only the names and the button are posted. With a UserID
        ' present, SaveUserInformation runs an UPDATE of the names only.
        _browser.Post("txtFirstName", "Maria", "txtLastName", "Smith", "btnNext", "Next")
        Assert.Equal("/mobile/cydetec/step1cont.aspx", _browser.Location)

        _browser.Open(Step1)
        Assert.Contains("value=""Maria""", _browser.Field("txtFirstName"))
        Assert.Contains("value=""Smith""", _browser.Field("txtLastName"))
    End Sub

    <Fact>
    Public Sub BackAsSignedInUserGoesToRewardStatus()
        SignInAsNewAccount()
        _browser.Open(Step1)
        _browser.Post("btnBack", "Back")
        Assert.Equal("/mobile/cydetec/user/rewardstatus.aspx", _browser.Location)
    End Sub

    <Fact>
    Public Sub RefusedSaveShowsThePopupAndMailsTheError()
        Dim email As String = NewEmail()
        Register(NewEmail()) ' the site creates its store on first use
        ' Status 0 is not Active (1), so FindUser cannot see this row, and the INSERT OR IGNORE in
        ' SaveUserInformation skips it because the address is taken.
        Browser.Execute("INSERT INTO Users (UserID, EmailAddress, Password, FirstName, LastName, SecurityQuestion, SecurityQuestionAnswer, Status) " &
                        "VALUES (@p0, @p1, 'x', 'A', 'B', 'Q', 'A', 0)", Guid.NewGuid().ToString(), email)
        Register(email)
        Assert.Null(_browser.Location)
        Assert.Contains("Save User Profile", _browser.Popup())

        ' SendErrorEmail drops its mail in the pickup folder. The one-minute window tells this
        ' run's mail apart from older files there.
        Dim mails As String() = Directory.GetFiles(Path.Combine(Browser.SiteRoot, "App_Data/mail"))
        Assert.Contains(mails, Function(mail) File.ReadAllText(mail).Contains("The user profile does not exist.") AndAlso
                                              File.GetLastWriteTimeUtc(mail) > Date.UtcNow.AddMinutes(-1))
    End Sub
End Class
