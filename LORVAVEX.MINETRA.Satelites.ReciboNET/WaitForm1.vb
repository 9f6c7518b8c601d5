''' <summary>
''' A DevExpress wait form whose fill-docked progress panel mirrors each caption and description set
''' on it, after the base form records them; xRNC100010's splash manager shows it.
''' </summary>
Public Class WaitForm1
    Inherits DevExpress.XtraWaitForm.WaitForm

    Private ProgressPanel1 As New DevExpress.XtraWaitForm.ProgressPanel With {.Dock = DockStyle.Fill}

    Public Sub New()
        Controls.Add(ProgressPanel1)
    End Sub

    Public Overrides Sub SetCaption(ByVal caption As String)
        MyBase.SetCaption(caption)
        ProgressPanel1.Caption = caption
    End Sub

    Public Overrides Sub SetDescription(ByVal description As String)
        MyBase.SetDescription(description)
        ProgressPanel1.Description = description
    End Sub
End Class
