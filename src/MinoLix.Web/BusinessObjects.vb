Namespace MinoLix.Web.BusinessObjects

    Public Class UserInformation
        Public Property UserID() As String
        Public Property FirstName() As String
        Public Property LastName() As String
        Public Property EmailAddress() As String
        Public Property Password() As String
        Public Property SecurityQuestion() As String
        Public Property SecurityQuestionAnswer() As String
    End Class

    Public Class UserLogin
        Public Enum Status
            Active = 1
        End Enum

        ''' <summary>
        ''' The account's email address.
        ''' </summary>
        Public Property LoginName() As String
        Public Property LoginStatus() As Status
    End Class

    ''' <summary>
    ''' The names to check. Vaid is the result: 1 valid, -1 bad first name, -2 bad last name.
    ''' </summary>
    Public Class Step1ValidationItems
        Public Property FirstName() As String
        Public Property Lastname() As String
        Public Property Vaid() As Integer
    End Class

    ''' <summary>
    ''' What Step 1 saved with a cart.
    ''' </summary>
    Public Class Step1Values
        Public Property CartID() As Integer
    End Class

    Public Class Promotion
    End Class

    Public Class SurveyQuestion
    End Class

    Public Class GenericListItem
    End Class

End Namespace
