' Stands in for the maker's FenbeNix.Common.clsProactisLicence. Licences stay in force here: the check never
' grants a licence (it never answers 1), so there are no licences to read.
Namespace FenbeNix.Common
    Public Class clsProactisLicence
        Public Const LICENCE_NOT_GRANTED As Integer = 0

        Private ReadOnly mstrProduct As String
        Private ReadOnly mstrCaption As String

        Public Sub New(ByVal strProduct As String, ByVal strCaption As String)
            mstrProduct = strProduct
            mstrCaption = strCaption
        End Sub

        Public Function CheckProactisLicence(ByVal strCompanyName As String, ByVal strLicenceNo As String, ByVal blnShowMessages As Boolean, ByVal blnCheckOnline As Boolean) As Integer
            Return LICENCE_NOT_GRANTED
        End Function

        ' Only called after a granted check, which never happens here.
        Public Sub ReadLicences()
        End Sub
    End Class
End Namespace
