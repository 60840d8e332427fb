Namespace TALMEBEX.Infrastructure.Layout

    ''' <summary>Base of the screens: a header at the top, the focus box and the modified-by labels.</summary>
    Public Class BaseClass_Form
        Inherits Form

        Protected Friend WithEvents txtFocus As TextBox
        Protected Friend WithEvents lblmodifiedDate As Label
        Protected Friend WithEvents lblModifiedUser As Label
        Private ReadOnly lblHeader As Label

        Public Sub New()
            lblHeader = New Label() With {.Dock = DockStyle.Top, .Height = 22, .Font = New Font("Tahoma", 10.0!, FontStyle.Bold)}
            ' The focus box only takes the focus away from the editors; it stays out of sight.
            txtFocus = New TextBox() With {.Location = New Point(-100, -100), .Size = New Size(1, 1)}
            lblmodifiedDate = New Label() With {.AutoSize = True, .Dock = DockStyle.Bottom}
            lblModifiedUser = New Label() With {.AutoSize = True, .Dock = DockStyle.Bottom}
            Controls.AddRange(New System.Windows.Forms.Control() {txtFocus, lblmodifiedDate, lblModifiedUser, lblHeader})
        End Sub

        Public Property HeaderText() As String
            Get
                Return lblHeader.Text
            End Get
            Set(ByVal value As String)
                lblHeader.Text = value
            End Set
        End Property

        Protected Overridable Sub MakeReadOnly(ByVal status As Boolean)
        End Sub
    End Class

End Namespace
