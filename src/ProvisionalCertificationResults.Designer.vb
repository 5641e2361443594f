<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProvisionalCertificationResults
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim LinkData1 As TALMEBEX.Infrastructure.Control.WICLinkRichTextBox.LinkData = New TALMEBEX.Infrastructure.Control.WICLinkRichTextBox.LinkData()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblMessages = New System.Windows.Forms.Label()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.lblParticipant = New System.Windows.Forms.Label()
        Me.lblProvisionalQualificationText = New System.Windows.Forms.Label()
        Me.btnCertifyProvisional = New System.Windows.Forms.Button()
        Me.lblResultData = New System.Windows.Forms.Label()
        Me.lblParticipantData = New System.Windows.Forms.Label()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.btnCertify = New System.Windows.Forms.Button()
        Me.lblRegCert = New System.Windows.Forms.Label()
        Me.txtMessageData = New TALMEBEX.Infrastructure.Control.WICLinkRichTextBox()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(288, 293)
        Me.lblModifiedUser.TabIndex = 7
        Me.lblModifiedUser.UseMnemonic = False
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(528, 293)
        Me.lblModifiedDate.TabIndex = 8
        Me.lblModifiedDate.UseMnemonic = False
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(250, 257)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblMessages
        '
        Me.lblMessages.Location = New System.Drawing.Point(9, 60)
        Me.lblMessages.Name = "lblMessages"
        Me.lblMessages.Size = New System.Drawing.Size(59, 13)
        Me.lblMessages.TabIndex = 2
        Me.lblMessages.Text = "Messages:"
        Me.lblMessages.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMessages.UseMnemonic = False
        '
        'lblResult
        '
        Me.lblResult.Location = New System.Drawing.Point(20, 36)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(48, 13)
        Me.lblResult.TabIndex = 1
        Me.lblResult.Text = "Result:"
        Me.lblResult.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblResult.UseMnemonic = False
        '
        'lblParticipant
        '
        Me.lblParticipant.Location = New System.Drawing.Point(2, 9)
        Me.lblParticipant.Name = "lblParticipant"
        Me.lblParticipant.Size = New System.Drawing.Size(66, 13)
        Me.lblParticipant.TabIndex = 0
        Me.lblParticipant.Text = "Participant:"
        Me.lblParticipant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblParticipant.UseMnemonic = False
        '
        'lblProvisionalQualificationText
        '
        Me.lblProvisionalQualificationText.AutoSize = True
        Me.lblProvisionalQualificationText.Location = New System.Drawing.Point(170, 236)
        Me.lblProvisionalQualificationText.Name = "lblProvisionalQualificationText"
        Me.lblProvisionalQualificationText.Size = New System.Drawing.Size(280, 13)
        Me.lblProvisionalQualificationText.TabIndex = 4
        Me.lblProvisionalQualificationText.Text = "This participant does qualify for a provisional certification"
        Me.lblProvisionalQualificationText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblProvisionalQualificationText.UseMnemonic = False
        '
        'btnCertifyProvisional
        '
        Me.btnCertifyProvisional.Location = New System.Drawing.Point(291, 257)
        Me.btnCertifyProvisional.Name = "btnCertifyProvisional"
        Me.btnCertifyProvisional.Size = New System.Drawing.Size(114, 23)
        Me.btnCertifyProvisional.TabIndex = 5
        Me.btnCertifyProvisional.Text = "Certify Prov&isional"
        Me.btnCertifyProvisional.UseVisualStyleBackColor = True
        Me.btnCertifyProvisional.Visible = False
        '
        'lblResultData
        '
        Me.lblResultData.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultData.Location = New System.Drawing.Point(74, 36)
        Me.lblResultData.Name = "lblResultData"
        Me.lblResultData.Size = New System.Drawing.Size(160, 13)
        Me.lblResultData.TabIndex = 11
        Me.lblResultData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblResultData.UseMnemonic = False
        '
        'lblParticipantData
        '
        Me.lblParticipantData.AutoEllipsis = True
        Me.lblParticipantData.Location = New System.Drawing.Point(74, 9)
        Me.lblParticipantData.Name = "lblParticipantData"
        Me.lblParticipantData.Size = New System.Drawing.Size(503, 13)
        Me.lblParticipantData.TabIndex = 10
        Me.lblParticipantData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblParticipantData.UseMnemonic = False
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'btnCertify
        '
        Me.btnCertify.Location = New System.Drawing.Point(291, 257)
        Me.btnCertify.Name = "btnCertify"
        Me.btnCertify.Size = New System.Drawing.Size(75, 23)
        Me.btnCertify.TabIndex = 13
        Me.btnCertify.Text = "Certify"
        Me.btnCertify.UseVisualStyleBackColor = True
        Me.btnCertify.Visible = False
        '
        'lblRegCert
        '
        Me.lblRegCert.AutoSize = True
        Me.lblRegCert.Location = New System.Drawing.Point(170, 236)
        Me.lblRegCert.Name = "lblRegCert"
        Me.lblRegCert.Size = New System.Drawing.Size(230, 13)
        Me.lblRegCert.TabIndex = 14
        Me.lblRegCert.Text = "This participant does qualify for a certification."
        Me.lblRegCert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRegCert.UseMnemonic = False
        Me.lblRegCert.Visible = False
        '
        'txtMessageData
        '
        Me.txtMessageData.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtMessageData.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtMessageData.DetectUrls = False
        Me.txtMessageData.ForeColor = System.Drawing.Color.Blue
        Me.txtMessageData.Location = New System.Drawing.Point(12, 76)
        LinkData1.HyperLinkData = Nothing
        LinkData1.LinkText = Nothing
        LinkData1.SupplementLinkData1 = Nothing
        LinkData1.SupplementLinkData2 = Nothing
        LinkData1.SupplementLinkData3 = Nothing
        LinkData1.SupplementLinkData4 = Nothing
        LinkData1.Type = TALMEBEX.Infrastructure.Control.WICLinkRichTextBox.LinkTypes.CommandLink
        Me.txtMessageData.MyLinkData = LinkData1
        Me.txtMessageData.Name = "txtMessageData"
        Me.txtMessageData.ReadOnly = True
        Me.txtMessageData.Size = New System.Drawing.Size(579, 149)
        Me.txtMessageData.TabIndex = 2
        Me.txtMessageData.TabStop = False
        Me.txtMessageData.Text = ""
        '
        'ProvisionalCertificationResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(604, 314)
        Me.Controls.Add(Me.txtMessageData)
        Me.Controls.Add(Me.lblRegCert)
        Me.Controls.Add(Me.btnCertify)
        Me.Controls.Add(Me.lblResultData)
        Me.Controls.Add(Me.lblParticipantData)
        Me.Controls.Add(Me.btnCertifyProvisional)
        Me.Controls.Add(Me.lblProvisionalQualificationText)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblMessages)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.lblParticipant)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Certification_Termination_Panels/Provisional_Certificat" & _
        "ion_Results_Pop-up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "ProvisionalCertificationResults"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Certification Results"
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblParticipant, 0)
        Me.Controls.SetChildIndex(Me.lblResult, 0)
        Me.Controls.SetChildIndex(Me.lblMessages, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.lblProvisionalQualificationText, 0)
        Me.Controls.SetChildIndex(Me.btnCertifyProvisional, 0)
        Me.Controls.SetChildIndex(Me.lblParticipantData, 0)
        Me.Controls.SetChildIndex(Me.lblResultData, 0)
        Me.Controls.SetChildIndex(Me.btnCertify, 0)
        Me.Controls.SetChildIndex(Me.lblRegCert, 0)
        Me.Controls.SetChildIndex(Me.txtMessageData, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblMessages As System.Windows.Forms.Label
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents lblParticipant As System.Windows.Forms.Label
    Friend WithEvents lblProvisionalQualificationText As System.Windows.Forms.Label
    Friend WithEvents btnCertifyProvisional As System.Windows.Forms.Button
    Friend WithEvents lblResultData As System.Windows.Forms.Label
    Friend WithEvents lblParticipantData As System.Windows.Forms.Label
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents btnCertify As System.Windows.Forms.Button
    Friend WithEvents lblRegCert As System.Windows.Forms.Label
    Friend WithEvents txtMessageData As TALMEBEX.Infrastructure.Control.WICLinkRichTextBox
End Class
