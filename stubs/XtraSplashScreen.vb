' Stand-in for the DevExpress splash screen manager, wait form and look-and-feel holder
' (DevExpress.XtraSplashScreen, DevExpress.XtraWaitForm, DevExpress.LookAndFeel), which can't be had here.
Namespace DevExpress.XtraSplashScreen
    Public Class SplashScreenManager
        Private Shared shown As Form

        ''' <summary>Shows a new form of the given type without waiting for it.</summary>
        Public Shared Sub ShowForm(formType As Type)
            shown = CType(Activator.CreateInstance(formType), Form)
            shown.Show()
        End Sub

        Public Shared Sub CloseForm()
            If shown IsNot Nothing Then shown.Close()
            shown = Nothing
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraWaitForm
    ''' <summary>A small borderless form in the middle of the screen.</summary>
    Public Class WaitForm
        Inherits Form

        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
            TopMost = True
            Size = New Size(280, 70)
        End Sub
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    Public Class UserLookAndFeel
        Public Property SkinName As String
    End Class

    Public Class DefaultLookAndFeel
        Inherits Component

        Public ReadOnly Property LookAndFeel As New UserLookAndFeel

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
    End Class
End Namespace
