' Stand-in for Windows Mobile's notification bubble (Microsoft.WindowsCE.Forms.Notification),
' which the desktop framework lacks. It holds only the members SellaTorMobile uses; showing it
' writes "<Caption>: <Text>" to standard output.
Public Class Notification
    Inherits System.ComponentModel.Component

    Private bolVisible As Boolean = False

    Public Property Caption As String = ""
    Public Property Text As String = ""
    Public Property Icon As System.Drawing.Icon

    Public Property Visible As Boolean
        Get
            Return bolVisible
        End Get
        Set(ByVal value As Boolean)
            bolVisible = value
            If bolVisible Then
                Console.WriteLine(Caption & ": " & Text)
            End If
        End Set
    End Property

End Class
