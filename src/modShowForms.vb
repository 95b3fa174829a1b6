''' <summary>
''' Shows the add-in's shared dialogs modally. Each routine creates a new form, sets its caption,
''' text and visibility properties, calls ShowDialog and then disposes of the form. ShowPasswordForm
''' reads the entered password after ShowDialog returns and before Dispose, and returns it to the
''' caller.
''' </summary>
Module modShowForms
    '===================================================================
    ' Controls the display of the basic forms:
    '   PublicSub ShowOptionsForm
    '   PublicSub ShowAboutForm
    '   PublicFunction ShowPasswordForm
    '===================================================================
    Public Sub ShowOptionsForm()
        '===================================================================
        ' Showing the form
        '===================================================================
        Dim frmX As New frmOptions()
        '=========================================================
        With frmX
            ' After a disconnect gdl is Nothing, so reading it throws and the caption falls back
            ' to "Options". The comment and logo are set in both branches, so only the caption
            ' differs.
            Try
                .FormCaption = gdl.AppAndVersion(clsDatalayer.eAppAndVersion.App)
                .FormComment = "Set the options for " & gstrAppTitle & " which don't appear on the ribbon..."
                .FenbeNixLogoVisible = True
            Catch ex As Exception
                .FormCaption = "Options"
                .FormComment = "Set the options for " & gstrAppTitle & " which don't appear on the ribbon..."
                .FenbeNixLogoVisible = True
            End Try
            .TopBitsVisible = True
            .OKButtonVisible = True
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
        End With
        frmX.Dispose()
    End Sub

    Public Sub ShowAboutForm(ByVal blnConnected As Boolean)
        '===================================================================
        ' Showing the form
        '===================================================================
        Dim frmX As New Common.frmAbout
        ' The logon object is handed over only when connected; otherwise the About form gets no
        ' database details.
        If blnConnected Then
            frmX.DatabaseLogon = gdl
        End If
        With frmX
            .FormCaption = "About " & gstrAppTitle
            .FormAppName = gstrAppTitle
            .FormAppBuild = "Build: " & GetAppVersion(4) & " (a build of Release 4)"
            .FenbeNixLogoVisible = True
            .StartPosition = FormStartPosition.CenterParent
            Dim strExtra As String
            ' The extra text is built as lines joined with vbNewLine, with a blank line after the
            ' heading.
            strExtra = "P-Ex DataMining release dates:"
            strExtra = strExtra & vbNewLine
            strExtra = strExtra & vbNewLine & "Release 1: (Reports/Security) 29/10/2020"
            strExtra = strExtra & vbNewLine & "Release 2: (Utilities) 01/04/2021"
            strExtra = strExtra & vbNewLine & "Release 3: (PX reports) 29/06/2021"
            strExtra = strExtra & vbNewLine & "Release 4: (P2 reports) 05/04/2022"
            .ExtraInfo = strExtra
            .ShowDialog()
        End With
        frmX.Dispose()
    End Sub
    Public Function ShowPasswordForm(ByVal strCaption As String) As String
        '===================================================================
        ' Showing the form
        '===================================================================
        Dim strPassword As String
        Dim frmX As New Common.frmPassword

        strPassword = ""
        With frmX
            '
            ' Send variables to form:
            '
            With frmX
                .FormCaption = strCaption
                .FormComment = ""
                .CommentsButtonAlwaysHidden = True
                .OKButtonVisible = True
                .OKButtonText = "&OK"
                .AcceptButtonIsOK()
                .StartPosition = FormStartPosition.CenterParent
                .ShowDialog()
                ' The password is read after the modal dialog closes and before the form is
                ' disposed of at the end of the routine.
                strPassword = .Password
            End With
        End With
        frmX.Dispose()
        Return strPassword
    End Function
    Public Sub ShowWarningForm(ByVal strWarningText As String, ByVal strRegApplication As String, ByVal strRegSection As String, ByVal strRegKey As String)
        '===================================================================
        ' Showing the form
        '===================================================================
        Dim frmX As New Common.frmWarning
        '
        ' Comment:
        '
        Dim strComment As String
        strComment = "This is a warning, which you can suppress in future by clicking 'Don't show this message again'."
        '
        ' Send variables to form:
        '
        With frmX
            .FormCaption = gstrAppTitle & " Licence"
            .FormComment = strComment
            .WarningText = strWarningText
            ' The registry application, section and key are handed to the form, which the comment
            ' text links to the "Don't show this message again" choice.
            .RegApplication = strRegApplication
            .RegSection = strRegSection
            .RegKey = strRegKey
            .FenbeNixLogoVisible = True
            .TopBitsVisible = True
            .CancelButtonText = "&OK"
            ' The warning stays above other windows except while gblnTesting is set.
            .TopMost = (Not gblnTesting)
            .ShowDialog()
        End With
        frmX.Dispose()
    End Sub
End Module
