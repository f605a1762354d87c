''' <summary>
''' A Panel that, when Mirrored, lays its children out right to left through the window styles
''' WS_EX_LAYOUTRTL and WS_EX_NOINHERITLAYOUT.
''' </summary>
Public Class RTLPanel
    Inherits System.Windows.Forms.Panel

    Private Const WS_EX_LAYOUTRTL As Integer = &H400000
    Private Const WS_EX_NOINHERITLAYOUT As Integer = &H100000

    Private mbMirrored As Boolean = False

    Public Property Mirrored() As Boolean
        Get
            Return mbMirrored
        End Get
        Set(ByVal Value As Boolean)
            If mbMirrored = Value Then Exit Property
            mbMirrored = Value
            If IsHandleCreated Then RecreateHandle()
        End Set
    End Property

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            If mbMirrored Then cp.ExStyle = cp.ExStyle Or WS_EX_LAYOUTRTL Or WS_EX_NOINHERITLAYOUT
            Return cp
        End Get
    End Property

End Class
