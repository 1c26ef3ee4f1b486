Imports MinoLix.Web.BusinessObjects

Namespace MinoLix.Web.Views

    ''' <summary>
    ''' Views of the presenters. A presenter hands its results to the view's write-only properties.
    ''' </summary>
    Public Interface IMembershipView
        ''' <summary>
        ''' MembershipPresenter.IsExistingUser sets this true only when a row matches both the login
        ''' name and the status, so an account with another status reads as absent.
        ''' </summary>
        WriteOnly Property IsExistingUser() As Boolean
        WriteOnly Property LoginResult() As UserLogin
        ''' <summary>
        ''' Receives Nothing when no account matches; otherwise the id, names, email address and
        ''' security question, but never the password or its answer.
        ''' </summary>
        WriteOnly Property LoginUserInformation() As UserInformation
        WriteOnly Property LoginUserUID() As Integer
        Property UserID() As String
    End Interface

    Public Interface IStep1View
        WriteOnly Property Promotions() As List(Of Promotion)
        WriteOnly Property SaveCartID() As Integer
        ''' <summary>
        ''' LoadSavedData writes Nothing here when Carts has no row with the given id.
        ''' </summary>
        WriteOnly Property SavedData() As Step1Values
        WriteOnly Property SurveyConfigurables() As List(Of SurveyQuestion)
        ''' <summary>
        ''' ValidatePageData hands back the very object it was given with Vaid filled in, so the
        ''' caller's instance changes as well.
        ''' </summary>
        WriteOnly Property ValidateData() As Step1ValidationItems
        WriteOnly Property VehicleMakes() As List(Of GenericListItem)
        WriteOnly Property VehicleModels() As List(Of GenericListItem)
        WriteOnly Property VehicleYears() As List(Of GenericListItem)
        Property CartID() As Integer
        ''' <summary>
        ''' GetUniqueIdentifierID writes -1 here when no account has the given UserID.
        ''' </summary>
        Property UniqueIdentifierID() As Integer
        Property Step1ValidationResult() As Integer
    End Interface

    Public Interface IAddressValidateView
        WriteOnly Property ValidateAddress() As List(Of UserInformation)
    End Interface

End Namespace
