Imports System.Web.UI

Namespace MinoLix.Web.UI

    ''' <summary>
    ''' Base of the site's pages: gives them the signed-in user's Profile, read once a request.
    ''' </summary>
    Public Class BasePage
        Inherits Page

        Private _profile As UserProfile

        Protected ReadOnly Property Profile() As UserProfile
            Get
                If _profile Is Nothing Then
                    _profile = New UserProfile(User.Identity.Name)
                End If
                Return _profile
            End Get
        End Property
    End Class

    Public Class UserProfile
        Private ReadOnly _cartID As Integer

        Public Sub New(ByVal loginName As String)
            Dim row() As Object = DataStore.Row("SELECT CartID FROM Users WHERE EmailAddress = @name", "@name", loginName)
            _cartID = If(row Is Nothing, 0, CInt(row(0)))
        End Sub

        ''' <summary>
        ''' The profile's cart, 0 when it holds none. The later steps of the redemption store it.
        ''' </summary>
        Public ReadOnly Property CartID() As Integer
            Get
                Return _cartID
            End Get
        End Property
    End Class

End Namespace
