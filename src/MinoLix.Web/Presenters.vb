Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports MinoLix.Web.BusinessObjects
Imports MinoLix.Web.Views

Namespace MinoLix.Web.Presenters

    Public Class MembershipPresenter
        Private ReadOnly _view As IMembershipView

        Public Sub New(ByVal view As IMembershipView)
            _view = view
        End Sub

        ''' <summary>
        ''' Tells the view whether an account with the login's name and status exists.
        ''' </summary>
        Public Sub IsExistingUser(ByVal login As UserLogin)
            _view.IsExistingUser = FindUser(login) IsNot Nothing
        End Sub

        ''' <summary>
        ''' Hands the view the account's information, or Nothing when there is no such account.
        ''' </summary>
        Public Sub GetExistingUserInformation(ByVal login As UserLogin)
            Dim row() As Object = FindUser(login)
            If row Is Nothing Then
                _view.LoginUserInformation = Nothing
            Else
                _view.LoginUserInformation = New UserInformation With {.UserID = row(0), .FirstName = row(1), .LastName = row(2),
                                                                       .EmailAddress = row(3), .SecurityQuestion = row(4)}
            End If
        End Sub

        Private Shared Function FindUser(ByVal login As UserLogin) As Object()
            Return DataStore.Row("SELECT UserID, FirstName, LastName, EmailAddress, SecurityQuestion FROM Users WHERE EmailAddress = @name AND Status = @status",
                                 "@name", login.LoginName, "@status", CInt(login.LoginStatus))
        End Function

        ''' <summary>
        ''' Without a UserID an active account is created, unless its email address is already held; with
        ''' one the account's names are changed.
        ''' </summary>
        Public Sub SaveUserInformation(ByVal data As UserInformation)
            If String.IsNullOrEmpty(data.UserID) Then
                Dim passwordHash As String = Convert.ToBase64String(SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(data.Password)))
                DataStore.Execute("INSERT OR IGNORE INTO Users (UserID, EmailAddress, Password, FirstName, LastName, SecurityQuestion, SecurityQuestionAnswer, Status) " &
                                  "VALUES (@id, @email, @password, @first, @last, @question, @answer, @status)",
                                  "@id", Guid.NewGuid().ToString(), "@email", data.EmailAddress, "@password", passwordHash,
                                  "@first", data.FirstName, "@last", data.LastName, "@question", data.SecurityQuestion,
                                  "@answer", data.SecurityQuestionAnswer, "@status", CInt(UserLogin.Status.Active))
            Else
                DataStore.Execute("UPDATE Users SET FirstName = @first, LastName = @last WHERE UserID = @id",
                                  "@first", data.FirstName, "@last", data.LastName, "@id", data.UserID)
            End If
        End Sub
    End Class

    Public Class Step1Presenter
        Private ReadOnly _view As IStep1View

        Public Sub New(ByVal view As IStep1View)
            _view = view
        End Sub

        ''' <summary>
        ''' Names may hold letters, spaces, apostrophes, hyphens and periods. Vaid becomes 1 when both
        ''' do, -1 when the first name does not, else -2.
        ''' </summary>
        Public Sub ValidatePageData(ByVal data As Step1ValidationItems)
            If Not IsName(data.FirstName) Then
                data.Vaid = -1
            ElseIf Not IsName(data.Lastname) Then
                data.Vaid = -2
            Else
                data.Vaid = 1
            End If
            _view.ValidateData = data
        End Sub

        Private Shared Function IsName(ByVal value As String) As Boolean
            Return Regex.IsMatch(value, "^[\p{L} .'-]*$")
        End Function

        ''' <summary>
        ''' Hands the view the account's whole-number id, or -1 when there is no such account.
        ''' </summary>
        Public Sub GetUniqueIdentifierID(ByVal userID As String)
            Dim row() As Object = DataStore.Row("SELECT UniqueIdentifierID FROM Users WHERE UserID = @id", "@id", userID)
            _view.UniqueIdentifierID = If(row Is Nothing, -1, CInt(row(0)))
        End Sub

        ''' <summary>
        ''' Hands the view what was saved with the cart, or Nothing when there is no such cart.
        ''' </summary>
        Public Sub LoadSavedData(ByVal cartID As Integer)
            Dim row() As Object = DataStore.Row("SELECT CartID FROM Carts WHERE CartID = @id", "@id", cartID)
            _view.SavedData = If(row Is Nothing, Nothing, New Step1Values With {.CartID = CInt(row(0))})
        End Sub
    End Class

    Public Class AddressValidatePresenter
        Private ReadOnly _view As IAddressValidateView

        Public Sub New(ByVal view As IAddressValidateView)
            _view = view
        End Sub
    End Class

End Namespace
