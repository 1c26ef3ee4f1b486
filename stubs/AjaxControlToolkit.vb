' Stand-in for the AjaxControlToolkit extenders, whose package is not served here. Each extender
' works on the server: no client script of the toolkit is rendered.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace AjaxControlToolkit

    Public MustInherit Class ExtenderControlBase
        Inherits Control

        Public Property TargetControlID() As String

        Protected ReadOnly Property TargetControl() As Control
            Get
                Return NamingContainer.FindControl(TargetControlID)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Shows WatermarkText in the empty target box, as its placeholder.
    ''' </summary>
    Public Class TextBoxWatermarkExtender
        Inherits ExtenderControlBase

        Public Property WatermarkText() As String

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            CType(TargetControl, WebControl).Attributes("placeholder") = WatermarkText
        End Sub
    End Class

    ''' <summary>
    ''' Shows the target validator's message beside its field when the validator fails: the validator
    ''' is made to display itself, also where its markup hides it for the callout.
    ''' </summary>
    Public Class ValidatorCalloutExtender
        Inherits ExtenderControlBase

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            CType(TargetControl, BaseValidator).Display = ValidatorDisplay.Dynamic
        End Sub
    End Class

End Namespace
