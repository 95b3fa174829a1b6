' Stands in for the maker's FenbeNix.Common.frmAbout: the About box (application, build, release text, database when connected).
Imports System.Drawing
Imports System.Windows.Forms

Namespace FenbeNix.Common
    Public Class frmAbout
        Inherits FenbeNix.Net.frmMasterDialog

        Private ReadOnly lblAppName As New Label()
        Private ReadOnly lblAppBuild As New Label()
        Private ReadOnly lblDatabase As New Label()
        Private ReadOnly txtExtra As New TextBox()
        Private mdl As clsDatabaseLogon

        Public Sub New()
            Me.ClientSize = New Size(469, 330)
            lblAppName.Name = "lblAppName"
            lblAppName.Font = New Font(Me.Font.FontFamily, 11.0!, FontStyle.Bold)
            lblAppName.Location = New Point(12, 54)
            lblAppName.Size = New Size(445, 20)
            lblAppBuild.Name = "lblAppBuild"
            lblAppBuild.Location = New Point(12, 78)
            lblAppBuild.Size = New Size(445, 16)
            lblDatabase.Name = "lblDatabase"
            lblDatabase.Location = New Point(12, 98)
            lblDatabase.Size = New Size(445, 16)
            lblDatabase.Text = "Not connected"
            txtExtra.Name = "txtExtra"
            txtExtra.Multiline = True
            txtExtra.ReadOnly = True
            txtExtra.ScrollBars = ScrollBars.Vertical
            txtExtra.Location = New Point(12, 120)
            txtExtra.Size = New Size(445, 165)
            txtExtra.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Controls.AddRange(New Control() {lblAppName, lblAppBuild, lblDatabase, txtExtra})
            btnCancel.Text = "&Close"
        End Sub

        Public Property FormAppName As String
            Get
                Return lblAppName.Text
            End Get
            Set(ByVal value As String)
                lblAppName.Text = value
            End Set
        End Property

        Public Property FormAppBuild As String
            Get
                Return lblAppBuild.Text
            End Get
            Set(ByVal value As String)
                lblAppBuild.Text = value
            End Set
        End Property

        Public Property ExtraInfo As String
            Get
                Return txtExtra.Text
            End Get
            Set(ByVal value As String)
                txtExtra.Text = value
            End Set
        End Property

        ' The connected logon, shown as server, database and user.
        Public Property DatabaseLogon As clsDatabaseLogon
            Get
                Return mdl
            End Get
            Set(ByVal value As clsDatabaseLogon)
                mdl = value
                If value Is Nothing Then
                    lblDatabase.Text = "Not connected"
                Else
                    lblDatabase.Text = "Server: " & value.Server & "   Database: " & value.Database & "   User: " & value.UserName
                End If
            End Set
        End Property

    End Class
End Namespace
