Namespace Infrastructure.Layout
    ''' <summary>
    ''' Base form of the simple pop-ups: the modified user and date labels and a status bar at the
    ''' bottom, which a pop-up may hide.
    ''' </summary>
    Public Class BaseClass_Simple_Popup
        Inherits Form

        Protected Friend WithEvents lblModifiedUser As Label
        Protected Friend WithEvents lblModifiedDate As Label
        Protected Friend WithEvents barBaseStatus As StatusStrip

        Public Sub New()
            lblModifiedUser = New Label With {.Name = "lblModifiedUser", .AutoSize = True}
            lblModifiedDate = New Label With {.Name = "lblModifiedDate", .AutoSize = True}
            barBaseStatus = New StatusStrip With {.Name = "barBaseStatus"}
            Controls.AddRange(New System.Windows.Forms.Control() {lblModifiedUser, lblModifiedDate, barBaseStatus})
        End Sub
    End Class
End Namespace
