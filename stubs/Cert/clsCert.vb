' Stand-in for the electronic-signature service client (clsCert), which can't be had here: it grants
' permission to any signed-in user and takes every request without contacting a service.
Option Strict Off
Option Explicit On

Imports pelnodexModCommon.modCommon

Namespace pelnodexModCommon

    Public Class clsCert

        ''' <summary> True when user may sign, here any user with an ID. </summary>
        Public Shared Function Permission(user As userRecord) As Boolean
            Return Trim(user.ID) <> ""
        End Function

        ''' <summary> Sends a signing request about the row key; True when it was taken, here always. </summary>
        Public Shared Function RequestE(user As userRecord, kind As SaveLogKind, request As RequestKind, key As Cert.RequestKey,
                                        Optional extra1 As Object = Nothing, Optional extra2 As Object = Nothing) As Boolean
            Return True
        End Function

    End Class

End Namespace
