''' <summary>
''' Shown while a directory query runs.
''' </summary>
Public Class WaitForm1
    Inherits DevExpress.XtraWaitForm.WaitForm

    Public Sub New()
        Controls.Add(New Label With {.Text = "Querying Active Directory, please wait...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
    End Sub
End Class
