Imports System.Web.UI

Namespace MinoLix.Web.UI

    ''' <summary>
    ''' Base of the site's pages: gives them the signed-in user's Profile.
    ''' </summary>
    Public Class BasePage
        Inherits Page

        Protected ReadOnly Property Profile() As UserProfile
            Get
                Return New UserProfile(User.Identity.Name)
            End Get
        End Property
    End Class

    Public Class UserProfile
        Private ReadOnly _loginName As String

        Public Sub New(ByVal loginName As String)
            _loginName = loginName
        End Sub

        ''' <summary>
        ''' The profile's cart, 0 when it holds none. The later steps of the redemption store it.
        ''' </summary>
        Public ReadOnly Property CartID() As Integer
            Get
                Dim row() As Object = DataStore.Row("SELECT CartID FROM Users WHERE EmailAddress = @name", "@name", _loginName)
                Return If(row Is Nothing, 0, CInt(row(0)))
            End Get
        End Property
    End Class

End Namespace
