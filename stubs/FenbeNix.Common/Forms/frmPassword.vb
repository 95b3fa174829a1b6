' Stands in for the maker's FenbeNix.Common.frmPassword: asks for a password in a masked box.
Imports System.Drawing
Imports System.Windows.Forms

Namespace FenbeNix.Common
    Public Class frmPassword
        Inherits FenbeNix.Net.frmMasterDialog

        Private ReadOnly lblPassword As New Label()
        Private ReadOnly txtPassword As New TextBox()

        Public Sub New()
            Me.ClientSize = New Size(360, 135)
            lblPassword.Name = "lblPassword"
            lblPassword.Text = "Password"
            lblPassword.Location = New Point(12, 63)
            lblPassword.Size = New Size(70, 16)
            txtPassword.Name = "txtPassword"
            txtPassword.UseSystemPasswordChar = True
            txtPassword.PasswordChar = "*"c
            txtPassword.Location = New Point(90, 60)
            txtPassword.Size = New Size(258, 20)
            Me.Controls.Add(lblPassword)
            Me.Controls.Add(txtPassword)
            Me.ActiveControl = txtPassword
        End Sub

        ' True hides the comment line.
        Public Property CommentsButtonAlwaysHidden As Boolean
            Get
                Return Not CommentVisible
            End Get
            Set(ByVal value As Boolean)
                CommentVisible = Not value
            End Set
        End Property

        Public Property OKButtonText As String
            Get
                Return btnOK.Text
            End Get
            Set(ByVal value As String)
                btnOK.Text = value
            End Set
        End Property

        ' Enter presses OK.
        Public Sub AcceptButtonIsOK()
            Me.AcceptButton = btnOK
        End Sub

        ' What was typed.
        Public ReadOnly Property Password As String
            Get
                Return txtPassword.Text
            End Get
        End Property

    End Class
End Namespace
