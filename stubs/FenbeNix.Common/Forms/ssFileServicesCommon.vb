' Stands in for the maker's FenbeNix.Common.ssFileServicesCommon: choosing a folder.
Imports System.Windows.Forms

Namespace FenbeNix.Common
    Public Module ssFileServicesCommon

        ' Shows a folder dialog starting at strStartFolder; Cancel gives strStartFolder back.
        ' strRootFolder is not used: the dialog browses the whole machine.
        Public Function ssBrowseForFolderName(ByVal strTitle As String, ByVal strStartFolder As String, ByVal strRootFolder As String, ByVal blnShowNewFolderButton As Boolean) As String
            Using dlg As New FolderBrowserDialog()
                dlg.Description = strTitle
                dlg.SelectedPath = strStartFolder
                dlg.ShowNewFolderButton = blnShowNewFolderButton
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.SelectedPath
            End Using
            Return strStartFolder
        End Function

    End Module
End Namespace
