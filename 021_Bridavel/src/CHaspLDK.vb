' Checks for a HASP protection key by logging in to its default feature, returning True only on
' StatusOk.
Imports Aladdin.HASP

Public Class CHaspLDK

    Public Function Login()

        Dim VendorCode = "YOUR_HASP_VENDOR_CODE"
        Dim feature = Aladdin.HASP.HaspFeature.Default
        Dim haspKey = New Aladdin.HASP.Hasp(feature)
        'ログイン
        Dim hasp_status = haspKey.Login(VendorCode)
        If hasp_status = Aladdin.HASP.HaspStatus.StatusOk Then
            Return True
        End If
        Return False

    End Function

End Class
