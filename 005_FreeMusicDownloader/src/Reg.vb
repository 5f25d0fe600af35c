' Keeps the app's registration state in shared properties and checks an email/license pair against
' a code derived from the email. At start-up, Verify() reads the saved pair from the registration
' file and passes it to Verify(email, license). On a match, that overload stores the pair and
' saves it. The server checks go through ZenvitorReg and clear the registration when they fail.
' ClearRegInfo sets a flag that makes every later Verify(email, license) call fail for the rest of
' the process.
Imports LorviVio

Public Class Reg

#Region " Events "

    ' Register Successful, register information changed, show about page
    ' Register failed, clear registered information, show reg page
    Public Shared Event eventRegisterStatusChanged()


#End Region

#Region " Public Properties "

    Public Shared Property UserEmail As String = ""
    Public Shared Property UserLicense As String = ""
    Public Shared Property Registered As Boolean = False
    Public Shared Property CheckserverException As Boolean = False

#End Region

#Region " Public Method "

    Private Shared _hasGetDays As Boolean = False
    Private Shared _daysLeft As Integer = 0

    ''' <summary>
    ''' Computed on the first read, then cached in _daysLeft for the life of the process.
    ''' </summary>
    Public Shared ReadOnly Property DaysLeft As Integer
        Get
            If Not _hasGetDays Then
                _daysLeft = ZenvitorReg.DaysLeft(Config.UserAppDataPath, App.ReportAppName, 3)

                _hasGetDays = True
            End If

            Return _daysLeft
        End Get
    End Property

    ' Clear the register information in file and registry
    Private Shared _cleardLicense As Boolean = False
    ''' <summary>
    ''' Does nothing and raises no event unless Registered is True. Exceptions from clearing are
    ''' logged, not rethrown.
    ''' </summary>
    Public Shared Sub ClearRegInfo()
        Try
            If Registered Then
                ZenvitorReg.ClearRegFromFile(Config.file_reg)
                ZenvitorReg.ClearRegFromRegister(App.ReportAppName)

                Registered = False

                UserLicense = ""
                UserEmail = ""

                ' Nothing shown resets this flag, so a correct license is rejected afterwards
                ' until the app restarts.
                _cleardLicense = True


                RaiseEvent eventRegisterStatusChanged()
            End If
        Catch ex As Exception
            Log(ex.ToString())
        End Try
    End Sub

    Public Shared Property freeVersionEmails As String() = Nothing
    Public Shared Property freeVersionLicense As String = ""

    Public Shared Function isFreeVersionEmail(email As String) As Boolean
        ' With no list set, no email counts as a free-version email.
        If freeVersionEmails Is Nothing Then
            Return False
        End If
        For Each e In freeVersionEmails
            If email = e Then
                Return True
            End If
        Next
        Return False
    End Function

    ' Verify the email and license
    Public Shared Function Verify(email As String, license As String) As Boolean
        ' In VB a Nothing string equals "", so null inputs are rejected here too.
        If email = "" OrElse license = "" Then
            Return False
        End If

        If license = GetLicenseCode(email) Then
            ' success. email / license is right 
            If _cleardLicense Then
                Registered = False
                Return False
            Else
                Registered = True
                UserLicense = license
                UserEmail = email

                ' The result of Save is ignored, so this returns True even if writing the file
                ' failed.
                Save(email, license)

                Return True
            End If

        Else
            ' error
            Registered = False
            Return False
        End If
    End Function

    ' verify from file, called when app start, read the license information
    Public Shared Function Verify() As Boolean

        Dim email As String = ""
        Dim license As String = ""

        ' A missing or unreadable file returns False without touching Registered or the user
        ' properties.
        If IO.File.Exists(Config.file_reg) Then

            If ZenvitorReg.GetRegFromFile(Config.file_reg, email, license) Then
                Return Verify(email, license)
            Else
                Return False
            End If
        Else
            Return False
        End If


    End Function

    Public Shared Function VerifyFromServer() As Boolean
        ' The function name acts as the return variable, so the server result is returned after a
        ' possible clear.
        VerifyFromServer = ZenvitorReg.VerifyFromServer(UserEmail, App.ReportAppName, CheckserverException)

        If Not VerifyFromServer Then
            ClearRegInfo()
        End If
    End Function

    Public Shared Function VerifyEmailWhenRegister() As Boolean
        ' Follows the same pattern as VerifyFromServer, clearing the registration when the check
        ' fails.
        VerifyEmailWhenRegister = ZenvitorReg.VerifyEmailWhenRegister(UserEmail, App.ReportAppName, CheckserverException)

        If Not VerifyEmailWhenRegister Then
            ClearRegInfo()
        End If
    End Function

    ' Save the license information to file
    Public Shared Function Save(email As String, license As String) As Boolean
        Try
            ' The event fires before the file is written, so handlers see the updated properties
            ' but possibly not the saved file. Any exception returns False.
            RaiseEvent eventRegisterStatusChanged()
            Return ZenvitorReg.SaveRegToFile(Config.file_reg, email, license)
        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#Region " Privacy Method "

    ' Different app has different license code 
    Private Shared Function GetLicenseCode(email As String) As String
        Try
            ' A free-version email maps straight to freeVersionLicense. If that value is empty,
            ' Verify can never accept it because empty licenses are rejected first.
            If isFreeVersionEmail(email) Then
                Return freeVersionLicense
            End If

            Dim str1 As String = "<LICENSE_SALT_1_PART_01>" & email & "<LICENSE_SALT_1_PART_02>" & email & "<LICENSE_SALT_1_PART_03>" & email & "<LICENSE_SALT_1_PART_04>" & email & "<LICENSE_SALT_1_PART_05>" & email & "<LICENSE_SALT_1_PART_06>" & email & "<LICENSE_SALT_1_PART_07>" & email & "<LICENSE_SALT_1_PART_08>" & email & "<LICENSE_SALT_1_PART_09>" & email & "<LICENSE_SALT_1_PART_10>" & email & "<LICENSE_SALT_1_PART_11>" & email & "<LICENSE_SALT_1_PART_12>" & email & "<LICENSE_SALT_1_PART_13>" & email & "<LICENSE_SALT_1_PART_14>" & email & "<LICENSE_SALT_1_PART_15>" & email & "<LICENSE_SALT_1_PART_16>" & email & "<LICENSE_SALT_1_PART_17>" & email & "<LICENSE_SALT_1_PART_18>" & email & "<LICENSE_SALT_1_PART_19>" & email & "<LICENSE_SALT_1_PART_20>"
            ' Picks single characters at indexes 9 and 24 of the email-interleaved string. Each is
            ' run through Tools.Encrypt with all "0" characters removed.
            Dim str2 As String = str1.Substring(9, 1)
            Dim str3 As String = str1.Substring(24, 1)
            Dim str4 As String = Tools.Encrypt(str2, 32).Replace("0", "")
            Dim str5 As String = Tools.Encrypt(str3, 32).Replace("0", "")
            ' The encrypted characters are sandwiched between three copies of str1.
            Dim str6 As String = str1 & str4 & str1 & str5 & str1
            Dim str7 As String = "<LICENSE_SALT_2_PART_01>" & email & "<LICENSE_SALT_2_PART_02>" & email & "<LICENSE_SALT_2_PART_03>" & email & "<LICENSE_SALT_2_PART_04>" & email & "<LICENSE_SALT_2_PART_05>" & email & "<LICENSE_SALT_2_PART_06>" & email & "<LICENSE_SALT_2_PART_07>" & email & "<LICENSE_SALT_2_PART_08>" & email & "<LICENSE_SALT_2_PART_09>" & email & "<LICENSE_SALT_2_PART_10>" & email & "<LICENSE_SALT_2_PART_11>" & email & "<LICENSE_SALT_2_PART_12>" & email & "<LICENSE_SALT_2_PART_13>" & email & "<LICENSE_SALT_2_PART_14>" & email & "<LICENSE_SALT_2_PART_15>" & email & "<LICENSE_SALT_2_PART_16>" & email & "<LICENSE_SALT_2_PART_17>"
            Dim str8 As String = Tools.Encrypt(str6, 32).Replace("0", "")
            Dim str9 As String = Tools.Encrypt(str7, 32).Replace("0", "")
            ' The two encrypted strings are combined, encrypted again, and stripped of "0"
            ' characters.
            Dim str10 As String = Tools.Encrypt(str9 & str8, 32).Replace("0", "")
            ' Takes 24 characters from index 2 plus the last 3, giving 27 characters. A shorter
            ' str10 throws, and the function returns "".
            Dim s3 As String = str10.Substring(2, 24) & str10.Substring(str10.Length - 3)
            Dim s4 As String = ""
            Dim num As Integer = 0
            Dim num2 As Integer = s3.Length - 1
            ' Replaces each character by the decimal digits of its Asc code, e.g. "A" becomes
            ' "65", so s4 is usually longer than s3.
            For tmpI As Integer = num To num2
                s4 &= Asc(s3.Substring(tmpI, 1))
            Next
            ' Skips the first digit and keeps the next 20, so a valid license code is 20 digits
            ' long.
            s4 = s4.Substring(1, 20)

            Return s4
        Catch ex As Exception
            ' An empty result can never match, because Verify rejects an empty license before
            ' comparing.
            Return ""
        End Try

    End Function

#End Region

End Class
