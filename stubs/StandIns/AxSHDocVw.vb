' STAND-IN for the Internet Explorer browser control AxSHDocVw.AxWebBrowser (a browser is not rebuilt):
' a plain control that shows the address it was last told to navigate to.
Namespace AxSHDocVw
    Public Class AxWebBrowser
        Inherits Label
        Implements System.ComponentModel.ISupportInitialize

        Public Property OcxState As AxHost.State

        Public Sub New()
            TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        End Sub

        Public Sub Navigate(ByVal URL As String, Optional ByRef Flags As Object = Nothing, Optional ByRef TargetFrameName As Object = Nothing, Optional ByRef PostData As Object = Nothing, Optional ByRef Headers As Object = Nothing)
            Text = URL
        End Sub

        ''' <summary>Like the ActiveX control, its window is made with its form's, on the form's thread.</summary>
        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If Parent IsNot Nothing Then AddHandler Parent.HandleCreated, Sub() If Not IsHandleCreated Then CreateHandle()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
