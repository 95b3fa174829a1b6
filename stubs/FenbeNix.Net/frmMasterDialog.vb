' Stands in for the maker's FenbeNix.Net.frmMasterDialog: the base dialog with a top area (caption, comment, logo)
' and OK / Cancel buttons at the bottom right. Derived forms place their own controls below y = 48.
Imports System.Drawing
Imports System.Windows.Forms

Namespace FenbeNix.Net
    Public Class frmMasterDialog
        Inherits Form

        Private ReadOnly pnlTop As New Panel()
        Private ReadOnly lblCaption As New Label()
        Private ReadOnly lblComment As New Label()
        Private ReadOnly picLogo As New PictureBox()
        Protected Friend ReadOnly btnOK As New Button()
        Protected Friend ReadOnly btnCancel As New Button()

        Public Sub New()
            Me.SuspendLayout()
            Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = AutoScaleMode.Font
            Me.ClientSize = New Size(469, 200)
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False

            pnlTop.Dock = DockStyle.Top
            pnlTop.Height = 44
            pnlTop.BackColor = Color.White
            lblCaption.Name = "lblCaption"
            lblCaption.Font = New Font(Me.Font, FontStyle.Bold)
            lblCaption.Location = New Point(10, 6)
            lblCaption.Size = New Size(400, 16)
            lblCaption.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            lblComment.Name = "lblComment"
            lblComment.Location = New Point(10, 24)
            lblComment.Size = New Size(400, 16)
            lblComment.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            picLogo.Name = "picLogo"   ' blank placeholder for the logo
            picLogo.Location = New Point(469 - 44, 4)
            picLogo.Size = New Size(36, 36)
            picLogo.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            picLogo.Visible = False
            pnlTop.Controls.Add(picLogo)
            pnlTop.Controls.Add(lblComment)
            pnlTop.Controls.Add(lblCaption)

            btnOK.Name = "btnOK"
            btnOK.Text = "&OK"
            btnOK.Size = New Size(75, 23)
            btnOK.DialogResult = DialogResult.OK
            btnOK.Visible = False
            btnCancel.Name = "btnCancel"
            btnCancel.Text = "&Cancel"
            btnCancel.Size = New Size(75, 23)
            btnCancel.DialogResult = DialogResult.Cancel

            Me.Controls.Add(pnlTop)
            Me.Controls.Add(btnOK)
            Me.Controls.Add(btnCancel)
            Me.CancelButton = btnCancel
            Me.ResumeLayout(False)
        End Sub

        ' Keeps the buttons at the bottom right whatever size a derived form sets (Cancel rightmost).
        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            btnCancel.Location = New Point(Me.ClientSize.Width - 12 - btnCancel.Width, Me.ClientSize.Height - 12 - btnCancel.Height)
            btnOK.Location = New Point(btnCancel.Left - 6 - btnOK.Width, btnCancel.Top)
            MyBase.OnLayout(levent)
        End Sub

        ' The caption in the top area, also the window title.
        Public Property FormCaption As String
            Get
                Return lblCaption.Text
            End Get
            Set(ByVal value As String)
                lblCaption.Text = value
                Me.Text = value
            End Set
        End Property

        Public Property FormComment As String
            Get
                Return lblComment.Text
            End Get
            Set(ByVal value As String)
                lblComment.Text = value
            End Set
        End Property

        Public Property FenbeNixLogoVisible As Boolean
            Get
                Return picLogo.Visible
            End Get
            Set(ByVal value As Boolean)
                picLogo.Visible = value
            End Set
        End Property

        Public Property TopBitsVisible As Boolean
            Get
                Return pnlTop.Visible
            End Get
            Set(ByVal value As Boolean)
                pnlTop.Visible = value
            End Set
        End Property

        Public Property OKButtonVisible As Boolean
            Get
                Return btnOK.Visible
            End Get
            Set(ByVal value As Boolean)
                btnOK.Visible = value
            End Set
        End Property

        ' Lets a derived form hide the comment line (frmPassword).
        Protected Property CommentVisible As Boolean
            Get
                Return lblComment.Visible
            End Get
            Set(ByVal value As Boolean)
                lblComment.Visible = value
            End Set
        End Property

    End Class
End Namespace
