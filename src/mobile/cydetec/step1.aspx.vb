' Runs the first step of the mobile redemption flow. It collects a user's name and, for visitors
' who are not signed in, the email, password and security question needed to register, then passes
' them to the membership and step-1 presenters. The page is the view for three presenters created
' at Init: it calls presenter methods and receives their results through its write-only view
' properties, which copy them into fields or ViewState that the calling method then reads. Cart,
' user and identifier IDs are kept in ViewState so they survive postbacks. On Next, control runs
' from the control validators through presenter validation to the profile save, and only a
' successful save redirects to the continuation page.
Imports MinoLix.Web.UI
Imports System.Text
Imports System.Web
Imports System.Web.Security
Imports MinoLix.Web.Presenters
Imports MinoLix.Web.Views
Imports MinoLix.Web.BusinessObjects
Imports System.Configuration
Imports System.Web.UI
Imports MinoLix.Web.Validators
Imports MinoLix.Web
Imports System.Web.UI.WebControls

Public Class mobile_CydeTec_step1
    Inherits BasePage
    Implements IMembershipView, IStep1View, IAddressValidateView

#Region "Properties"
    ''' <summary>
    ''' Cached user ID; the UserID getter refills it from ViewState whenever it is Nothing or empty.
    ''' </summary>
    Private _userID As String
    ''' <summary>
    ''' Cache for CartID; because Integer Nothing equals 0, a cart ID of 0 looks unset and is reread
    ''' from ViewState on every get.
    ''' </summary>
    Private _cartID As Integer
    Private _uniqueIdentifierID As Integer
    ''' <summary>
    ''' Not used as a cache: the Step1ValidationResult getter always overwrites it from ViewState.
    ''' </summary>
    Private _step1ValidationResult As Integer
    ''' <summary>
    ''' Written by the IsExistingUser view setter and read right after each
    ''' membershipPresenter.IsExistingUser call, in both ValidatePageData and SaveUserProfile; it
    ''' lives only for the current request.
    ''' </summary>
    Private _isExistingUser As Boolean
    Private _saveCartID As Integer = -1
    ''' <summary>
    ''' Last user record pushed through LoginUserInformation; SaveUserProfile edits and saves it for
    ''' signed-in users.
    ''' </summary>
    Private _userInformation As UserInformation
#End Region
#Region "Members"
    Private membershipPresenter As MembershipPresenter
    Private step1Presenter As Step1Presenter
    Private addressValidate As AddressValidatePresenter
#End Region
#Region "Methods"
    Protected Sub Step1_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' The site name setting is URL-decoded and joined directly to the step title, with no
        ' separator added here.
        Page.Title = Server.UrlDecode(ConfigurationManager.AppSettings("CydeTecWebSiteName")) & "Redemption Step 1"

        If Request.IsAuthenticated Then
            ' Profile values of zero or below become 0, and the check further down skips
            ' LoadSavedData for 0.
            If Profile.CartID > 0 Then
                CartID = Profile.CartID
            Else
                CartID = 0
            End If

            ' CartID is refreshed from the profile on every request, but the form is filled only
            ' on the first request so postbacks keep the user's edits.
            If Page.IsPostBack Then
                Exit Sub
            Else
                LoadUserData()
                If Not CartID = 0 Then
                    LoadSavedData()
                End If
            End If
        Else
            If Page.IsPostBack Then
                Exit Sub
            Else
                ' Anonymous visitors start with no cart and an identifier of -1, both written to
                ' ViewState for later postbacks.
                CartID = 0
                UniqueIdentifierID = -1
            End If

        End If

    End Sub

    Protected Sub Step1_Error(sender As Object, e As System.EventArgs) Handles Me.Error

    End Sub

    Protected Sub Step1_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

        ' Presenters are built at Init so they exist before Load and the click handlers call them;
        ' each receives this page as its view.
        membershipPresenter = New MembershipPresenter(Me)
        step1Presenter = New Step1Presenter(Me)
        addressValidate = New AddressValidatePresenter(Me)

    End Sub

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        If Page.User.Identity.IsAuthenticated Then
            Response.Redirect("/mobile/cydetec/user/rewardstatus.aspx")
        Else
            Response.Redirect("/mobile/cydetec/login.aspx")
        End If
    End Sub

    Protected Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim errorMessage As String

        ' Presenter validation and saving happen only when every control validator on the page
        ' passes.
        Page.Validate()

        'save profile info and goto the cont. page
        If Page.IsValid Then
            ' ValidatePageData shows its own popup on failure, so nothing more is done here when
            ' it returns False.
            If ValidatePageData() Then
                'save profile data here
                If SaveUserProfile() Then
                    'redirect to the next page
                    Response.Redirect("/mobile/cydetec/step1cont.aspx")
                    HttpContext.Current().ApplicationInstance.CompleteRequest()
                Else
                    ' SaveUserProfile returns False when the email lookup after saving finds no
                    ' user; this is reported by error email and a popup, and the user stays on
                    ' this page.
                    Diagnostics.CurrentContext.SendErrorEmail(New Exception("An error occurred while attempting to save the user profile information. The user profile does not exist."))
                    ModalPopup.ShowPopup(GenericPopupMobile.PopUpButton.OK, GenericPopupMobile.PopUpIcon.Alert, "Save User Profile", "An error occurred while attempting to save the user profile information.", String.Empty, String.Empty)
                End If
            End If
        Else
            errorMessage = String.Empty
            ' Each failed validator's message is prefixed with a line break, so two failures A and
            ' B append '<br />A<br />B' after the popup's own break.
            For Each item As IValidator In Page.Validators
                If Not item.IsValid Then
                    errorMessage += "<br />" & item.ErrorMessage
                End If
            Next
            ModalPopup.ShowPopup(GenericPopupMobile.PopUpButton.OK, GenericPopupMobile.PopUpIcon.Alert, "Save Error", "There was an error saving your information. Please check the following and try again." & "<br />" & errorMessage, String.Empty, String.Empty)
        End If

    End Sub

#End Region

#Region "Views"

#Region "Public Properties"
    Public WriteOnly Property ValidateAddress() As System.Collections.Generic.List(Of BusinessObjects.UserInformation) Implements Views.IAddressValidateView.ValidateAddress
        Set(ByVal value As Collections.Generic.List(Of BusinessObjects.UserInformation))

        End Set
    End Property

#Region "IMembershipView Properties"

    Public WriteOnly Property IsExistingUser() As Boolean Implements IMembershipView.IsExistingUser
        Set(ByVal value As Boolean)
            _isExistingUser = value
        End Set
    End Property

    Public WriteOnly Property LoginResult() As BusinessObjects.UserLogin Implements IMembershipView.LoginResult
        Set(ByVal value As BusinessObjects.UserLogin)

        End Set
    End Property

    Public WriteOnly Property LoginUserInformation() As BusinessObjects.UserInformation Implements IMembershipView.LoginUserInformation
        Set(ByVal value As BusinessObjects.UserInformation)
            ' A Nothing record is ignored, leaving the form, UserID and _userInformation as they
            ' were.
            If Not (value Is Nothing) Then
                ' update the form data
                txtFirstName.Text = value.FirstName
                txtLastName.Text = value.LastName
                txtEmail.Text = value.EmailAddress
                txtConfirmEmail.Text = value.EmailAddress
                ' UserID is written to ViewState, so it is available on postbacks and to the
                ' GetUniqueIdentifierID call in LoadUserData.
                UserID = value.UserID
                _userInformation = value
            End If
        End Set
    End Property

    Public WriteOnly Property LoginUserUID() As Integer Implements IMembershipView.LoginUserUID
        Set(ByVal value As Integer)
            ' The identifier is stored through UniqueIdentifierID, which persists it in ViewState.
            UniqueIdentifierID = value
        End Set
    End Property

#End Region

#Region "IStep1View Properties"
    Public WriteOnly Property Promotions() As System.Collections.Generic.List(Of BusinessObjects.Promotion) Implements Views.IStep1View.Promotions
        Set(ByVal value As Collections.Generic.List(Of BusinessObjects.Promotion))

        End Set
    End Property

    Public WriteOnly Property SaveCartID() As Integer Implements Views.IStep1View.SaveCartID
        Set(ByVal value As Integer)
            ' _saveCartID keeps the value for this request only, while CartID also writes it to
            ' ViewState so later postbacks use the new cart.
            _saveCartID = value
            CartID = value 'Replace with the new cart ID
        End Set
    End Property

    Public WriteOnly Property SavedData() As BusinessObjects.Step1Values Implements Views.IStep1View.SavedData
        Set(ByVal value As BusinessObjects.Step1Values)

        End Set
    End Property

    Public WriteOnly Property SurveyConfigurables() As System.Collections.Generic.List(Of BusinessObjects.SurveyQuestion) Implements Views.IStep1View.SurveyConfigurables
        Set(ByVal value As Collections.Generic.List(Of BusinessObjects.SurveyQuestion))

        End Set
    End Property

    Public WriteOnly Property ValidateData() As BusinessObjects.Step1ValidationItems Implements Views.IStep1View.ValidateData
        Set(ByVal value As BusinessObjects.Step1ValidationItems)
            ' The presenter's validation outcome goes through LoadValidatedData into
            ' Step1ValidationResult, where ValidatePageData reads it.
            LoadValidatedData(value)
        End Set
    End Property

    Public WriteOnly Property VehicleMakes() As System.Collections.Generic.List(Of BusinessObjects.GenericListItem) Implements Views.IStep1View.VehicleMakes
        Set(ByVal value As Collections.Generic.List(Of BusinessObjects.GenericListItem))

        End Set
    End Property

    Public WriteOnly Property VehicleModels() As System.Collections.Generic.List(Of BusinessObjects.GenericListItem) Implements Views.IStep1View.VehicleModels
        Set(ByVal value As Collections.Generic.List(Of BusinessObjects.GenericListItem))

        End Set
    End Property

    Public WriteOnly Property VehicleYears() As System.Collections.Generic.List(Of BusinessObjects.GenericListItem) Implements Views.IStep1View.VehicleYears
        Set(ByVal value As Collections.Generic.List(Of BusinessObjects.GenericListItem))

        End Set
    End Property
#End Region

#Region "IStep1ValidateView Properties"

#End Region

#End Region

#Region "Public Functions"

#End Region

#Region "Validation"

#End Region

#End Region

#Region "Protected Methods"

    Public Property UserID() As String Implements IMembershipView.UserID
        Get
            ' In VB a Nothing string compares equal to "", so both unset and empty values fall
            ' back to ViewState; a missing ViewState entry leaves it Nothing.
            If _userID = "" Then
                _userID = ViewState("UserID")
            End If
            Return _userID
        End Get
        Set(ByVal value As String)
            _userID = value
            ViewState("UserID") = value
        End Set
    End Property

    Public Property CartID() As Integer Implements Views.IStep1View.CartID
        Get
            ' Integer Nothing is 0, so a stored 0 triggers a ViewState read each time, and a
            ' missing entry converts to 0.
            If _cartID = Nothing Then
                _cartID = ViewState("CartID")
            End If
            Return _cartID
        End Get
        Set(ByVal value As Integer)
            _cartID = value
            ViewState("CartID") = value
        End Set
    End Property

    Public Property UniqueIdentifierID() As Integer Implements Views.IStep1View.UniqueIdentifierID
        Get
            ' Same rule as CartID: the -1 set for anonymous visitors is cached, but 0 is reread
            ' from ViewState.
            If _uniqueIdentifierID = Nothing Then
                _uniqueIdentifierID = ViewState("UniqueIdentifierID")
            End If
            Return _uniqueIdentifierID
        End Get
        Set(ByVal value As Integer)
            _uniqueIdentifierID = value
            ViewState("UniqueIdentifierID") = value
        End Set
    End Property

    Public Property Step1ValidationResult() As Integer Implements Views.IStep1View.Step1ValidationResult
        Get
            ' Reads ViewState every time; if the presenter never set a value, the missing entry
            ' converts to 0, which ValidatePageData treats as a general error.
            _step1ValidationResult = ViewState("Step1ValidationResult")
            Return _step1ValidationResult
        End Get
        Set(ByVal value As Integer)
            _step1ValidationResult = value
            ViewState("Step1ValidationResult") = value
        End Set
    End Property

    ''' <summary>
    ''' Checks the entered names through the step-1 presenter and, for anonymous visitors, whether
    ''' the email is already taken; returns True when no error is found, otherwise shows one popup
    ''' and returns False.
    ''' </summary>
    Protected Function ValidatePageData() As Boolean
        Dim iErrors As Integer = 0
        Dim failureMessage As New StringBuilder(" error(s) found." & _
                                                "<br />" & _
                                                "Please correct the following item(s) and try again:" & _
                                                "<br />" & _
                                                "<hr />")

        Dim data As New Step1ValidationItems
        data.FirstName = txtFirstName.Text.Trim
        data.Lastname = txtLastName.Text.Trim
        data.Vaid = 0
        ' The presenter's answer arrives through the ValidateData setter, which stores its Vaid in
        ' ViewState; Step1ValidationResult below reads that stored value.
        step1Presenter.ValidatePageData(data)

        ' Result codes: 1 means the names passed, -1 and -2 flag the first and last name, and 0 or
        ' any other value is a general failure.
        Select Case Step1ValidationResult
            Case 0
                iErrors += 1
                failureMessage.Append("There was an error validating your data." & _
                               "  " & _
                               "Please recheck your information and try again.")
            Case 1
                ' Signed-in users keep their existing email, so only anonymous visitors are
                ' checked for an address already registered.
                If Page.Request.IsAuthenticated = False Then
                    Dim userData As New UserLogin
                    userData.LoginName = txtEmail.Text.Trim
                    userData.LoginStatus = UserLogin.Status.Active
                    membershipPresenter.IsExistingUser(userData)
                    If _isExistingUser Then
                        failureMessage.Append("The email address you entered is already in use by another person. If you forgot your password click <a href='LostPassword.aspx'>here</a> to lookup your password.")
                        iErrors += 1
                    End If
                End If

            Case -1
                iErrors += 1
                failureMessage.Append("There was an error validating your First Name." & _
                                "  " & _
                                "Special Characters are not allowed in this field.  Please update your information and try again.")
            Case -2
                iErrors += 1
                failureMessage.Append("There was an error validating your Last Name." & _
                                "  " & _
                                "Special Characters are not allowed in this field.  Please update your information and try again.")
            Case Else
                iErrors += 1
                failureMessage.Append("There was an error validating your data." & _
                "  " & _
                "Please recheck your information and try again.")
        End Select

        ' Exactly one case runs, so iErrors ends at 0 or 1; a taken email, for example, yields '1
        ' error(s) found.<br />Please correct the following item(s) and try again:<br /><hr />The
        ' email address you entered...'.
        If iErrors > 0 Then
            ModalPopup.ShowPopup(GenericPopupMobile.PopUpButton.OK, GenericPopupMobile.PopUpIcon.Alert, "Validation Error", iErrors.ToString() & failureMessage.ToString(), String.Empty, String.Empty)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Prepares the form for a signed-in user: the email field is locked, registration-only inputs
    ''' and their required validators are turned off, then the account record and identifier are
    ''' requested.
    ''' </summary>
    Protected Sub LoadUserData()
        Diagnostics.CurrentContext.AddTraceInfo(Me.GetType.Name, "LoadUserData", String.Empty)
        txtEmail.Enabled = False
        txtConfirmEmail.Visible = False
        txtPassword.Visible = False
        Question.Visible = False
        txtAnswer.Visible = False
        ' Disabling these validators keeps Page.Validate in btnNext_Click from failing on inputs
        ' the user cannot see.
        rfvAnswer.Enabled = False
        rfvQuestion.Enabled = False
        rfvEmail.Enabled = False
        trEmailPasswword.Visible = False
        trEmailConfirm2.Visible = False
        Dim userData As New UserLogin
        userData.LoginName = Page.User.Identity.Name
        userData.LoginStatus = UserLogin.Status.Active
        ' UserID is assigned only in the LoginUserInformation setter, so GetUniqueIdentifierID
        ' must follow this lookup to receive a user ID.
        membershipPresenter.GetExistingUserInformation(userData)
        step1Presenter.GetUniqueIdentifierID(UserID)
    End Sub

    ''' <summary>
    ''' Saves either the signed-in user's record with the edited names or a new registration built
    ''' from the form, then reports success as whether a user with the entered email exists
    ''' afterwards.
    ''' </summary>
    Protected Function SaveUserProfile() As Boolean
        Diagnostics.CurrentContext.AddTraceInfo(Me.GetType.Name, "SaveUserProfile", String.Empty)
        Dim userData As New UserLogin
        Dim data As New UserInformation
        If Page.User.Identity.IsAuthenticated Then
            userData.LoginName = Page.User.Identity.Name
            userData.LoginStatus = UserLogin.Status.Active
            ' The entered names are read first: loading the record refills the form from it.
            Dim firstName As String = txtFirstName.Text.Trim
            Dim lastName As String = txtLastName.Text.Trim
            membershipPresenter.GetExistingUserInformation(userData)
            ' data is replaced by the record pushed into _userInformation during the lookup, so
            ' only the names change and the other stored fields are kept.
            data = _userInformation
            data.FirstName = firstName
            data.LastName = lastName
        Else
            data.FirstName = txtFirstName.Text.Trim
            data.LastName = txtLastName.Text.Trim
            data.EmailAddress = txtEmail.Text.Trim
            data.Password = txtPassword.Text.Trim
            data.SecurityQuestion = Question.SelectedItem.Text.Trim
            data.SecurityQuestionAnswer = txtAnswer.Text.Trim
        End If

        membershipPresenter.SaveUserInformation(data)

        ' The email is read after the lookup above, which refills txtEmail for signed-in users
        ' when a record comes back; for new users it is the address just registered.
        userData.LoginName = txtEmail.Text.Trim
        userData.LoginStatus = UserLogin.Status.Active

        membershipPresenter.IsExistingUser(userData)
        ' btnNext_Click redirects to the next step only when this returns True.
        Return _isExistingUser

    End Function

    Protected Sub LoadSavedData()
        Diagnostics.CurrentContext.AddTraceInfo(Me.GetType.Name, "LoadSavedData", String.Empty)

        ' Called only when CartID is nonzero; the presenter receives the cart ID held in
        ' ViewState.
        step1Presenter.LoadSavedData(CartID)
    End Sub

    Protected Sub LoadValidatedData(ByVal dataReturn As Step1ValidationItems)
        ' Copies the presenter's result code into ViewState, which is the value ValidatePageData
        ' inspects.
        Step1ValidationResult = dataReturn.Vaid
    End Sub

#End Region

End Class
