' Stands in for the maker's FenbeNix.Common.frmWarning: a warning with "Don't show this message again", which saves True
' where ssGetSetting(RegApplication, RegSection, RegKey, ...) reads it back.
Imports System.Drawing
Imports System.Windows.Forms

Namespace FenbeNix.Common
    Public Class frmWarning
        Inherits FenbeNix.Net.frmMasterDialog

        Private ReadOnly txtWarning As New TextBox()
        Private ReadOnly chkDontShow As New CheckBox()

        Public Property RegApplication As String = ""
        Public Property RegSection As String = ""
        Public Property RegKey As String = ""

        Public Sub New()
            Me.ClientSize = New Size(600, 230)
            txtWarning.Name = "txtWarning"
            txtWarning.Multiline = True
            txtWarning.ReadOnly = True
            txtWarning.ScrollBars = ScrollBars.Vertical
            txtWarning.Location = New Point(12, 54)
            txtWarning.Size = New Size(576, 110)
            txtWarning.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            chkDontShow.Name = "chkDontShow"
            chkDontShow.Text = "Don't show this message again"
            chkDontShow.Location = New Point(12, 170)
            chkDontShow.Size = New Size(300, 20)
            chkDontShow.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            Me.Controls.Add(txtWarning)
            Me.Controls.Add(chkDontShow)
        End Sub

        Public Property WarningText As String
            Get
                Return txtWarning.Text
            End Get
            Set(ByVal value As String)
                txtWarning.Text = value
            End Set
        End Property

        Public Property CancelButtonText As String
            Get
                Return btnCancel.Text
            End Get
            Set(ByVal value As String)
                btnCancel.Text = value
            End Set
        End Property

        ' Closing the warning with the box ticked stores "True" in the VB SaveSetting place.
        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            If chkDontShow.Checked Then
                FenbeNix.Net.ssRegistryServices.ssWriteKeyInHKCU("VB and VBA Program Settings\" & RegApplication & "\" & RegSection, RegKey, "True")
            End If
            MyBase.OnFormClosed(e)
        End Sub

    End Class
End Namespace
