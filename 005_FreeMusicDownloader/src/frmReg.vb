' Runs the registration dialog, where the user enters an email and license code and sees either a
' registered or an unregistered panel, chosen from the state held by Reg. On load, the form
' applies the language texts and then picks the panel. Clicking Register checks the email format,
' then checks the code with Reg.Verify. For free-version emails it then confirms the email with
' the server on a background thread. That thread makes every UI change through Me.Invoke and
' Do_Something, using string action names. The Register button is enabled only while both text
' boxes hold text.
Imports System.Threading
Imports FreeMusicDownloader.App
Imports FreeMusicDownloader.Tools
Imports Microsoft.Win32

Public Class frmReg

#Region "load language & config"
    ''' <summary>
    ''' change language
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ChangeLanguageText()
        Try
            Me.Text = Lang.registerRegister
            GroupBoxBenefits.Text = Lang.registerBenefits
            lblBenefits1.Text = Lang.registerBenefits1
            lblBenefits2.Text = Lang.registerBenefits2
            lblBenefits3.Text = Lang.registerBenefits3
            lblBenefits4.Text = Lang.registerBenefits4
            lblTechnicalSupport.Text = Lang.registerTechnicalSupport & ": "
            gRegistred.Text = Lang.registerThankYou
            gUnregistred.Text = Lang.registerCaseSensitive
            lblEmail.Text = Lang.registerEmailAddress & ": "
            lblCode.Text = Lang.registerRegistrationCode & ": "
            btnEvaluate.Text = Lang.btnOK
            btnOrder.Text = Lang.btnOrderNow
            btnReg.Text = Lang.btnRegister
            llChangecode.Text = Lang.registerChangeLicense

            ' Layout is redone after the texts are set, because translated label and button texts
            ' can change control widths.
            Lang.Layout.Align2Previous(lblTechnicalSupport, llsupportEmail, Nothing, Nothing, Nothing, Nothing, Nothing)

            Lang.Layout.Align2RightWindow(Me, btnEvaluate, btnOrder, btnReg, Nothing, Nothing)

        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' load setting
    ''' </summary>
    ''' <remarks></remarks>
    Sub InitRegInfo()
        ' Only Reg.Registered decides which panel is shown; each panel routine also resets the
        ' bottom buttons and their alignment.
        If Reg.Registered = True Then
            ShowRegistred()
        Else
            ShowUnregistred()
        End If
    End Sub
#End Region

#Region "UI element"
    Private Sub ShowUnregistred()
        Try
            ' Clearing both boxes fires their TextChanged handlers, so btnReg is disabled until
            ' both are filled again.
            txtEmail.Text = ""
            txtLicenseCode.Text = ""
            gRegistred.Visible = False
            gUnregistred.Visible = True
            btnReg.Visible = True
            btnOrder.Visible = True
            llChangecode.Visible = False
            btnEvaluate.Text = Lang.btnEvaluate
            ' picLoading is aligned with the buttons here so the spinner has a place in the
            ' unregistered layout.
            Lang.Layout.Align2RightWindow(Me, btnEvaluate, btnOrder, btnReg, picLoading, Nothing)
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

    Private Sub ShowRegistred()
        Try
            ' The localized text holds a placeholder token that is replaced by the stored email.
            lblRegInfo.Text = Lang.registerRegistredFor.Replace("[#email@email.com#]", Reg.UserEmail)
            gRegistred.Visible = True
            gUnregistred.Visible = False
            btnReg.Visible = False
            btnOrder.Visible = False
            llChangecode.Visible = True
            btnEvaluate.Text = Lang.btnClose
            ' Only btnEvaluate is aligned because Order and Register are hidden in this state.
            Lang.Layout.Align2RightWindow(Me, btnEvaluate, Nothing, Nothing, Nothing, Nothing)
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

#End Region

    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Dim _Email As String = txtEmail.Text.Trim
        Dim _LicenseCode As String = txtLicenseCode.Text.Trim
        Dim _EmailInvalid As Integer
        ' The email is trimmed first, so an all-space entry becomes "" and is rejected here with
        ' the 255 length limit.
        If _Email = "" OrElse Tools.IsValidEmail(_Email, 255) = False Then
            _EmailInvalid = 1
        Else
            _EmailInvalid = 0
        End If
        If _EmailInvalid = 1 Then
            Tools.Msgbox.Show(Lang.registerInvalidEmail, MsgBoxStyle.Critical, False, False)
            Return
        End If
        ' The code is checked locally against the typed email before any server check happens.
        If Reg.Verify(_Email, _LicenseCode) = False Then
            Tools.Msgbox.Show(Lang.registerInvalidCode, MsgBoxStyle.Critical, False, False)
            Return
        End If

        Try
            ' The choice is made on Reg.UserEmail, the email held by Reg, not on the local _Email.
            If Reg.isFreeVersionEmail(Reg.UserEmail) = True Then
                ' The server check runs off the UI thread so the form stays responsive, which is
                ' why VerifyEmailFromServer touches controls only through Invoke.
                Dim VerifyFromServerThread As New Thread(AddressOf VerifyEmailFromServer)
                VerifyFromServerThread.Start()
            Else
                Me.Invoke(DoSomething, "show_registred_panel", Nothing)
            End If
        Catch ex As Exception
            ' Any exception in the free-email check still leads to the registered panel.
            Me.Invoke(DoSomething, "show_registred_panel", Nothing)
        End Try
    End Sub

#Region "使用后台线程验证Email地址和授权码是否存在于服务器"
    ''' <summary>
    ''' 使用后台线程验证Email地址是否存在于服务器
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub VerifyEmailFromServer()
        Dim Verify As Boolean
        Try
            ' show_loading_image also disables btnReg, so a second registration cannot start while
            ' the server answers.
            Me.Invoke(DoSomething, "show_loading_image", Nothing)
            Verify = Reg.VerifyEmailWhenRegister()
            Me.Invoke(DoSomething, "hide_loading_image", Nothing)
            If Verify = True Then
                Me.Invoke(DoSomething, "show_registred_panel", "ok")
            Else
                ' A rejected email clears the stored registration before the form falls back to
                ' the unregistered panel and shows the code error; the "ok" and "error" arguments
                ' are ignored by Do_Something.
                Reg.ClearRegInfo()
                Me.Invoke(DoSomething, "show_unregistred_panel", "error")
                Me.Invoke(DoSomething, "show_reg_license_error", Nothing)
            End If
        Catch ex As Exception
            ' A failed server call is treated like a rejection: the registration is cleared and
            ' logged, but no message box appears.
            Reg.ClearRegInfo()
            Tools.Log(ex.ToString)
            Me.Invoke(DoSomething, "show_unregistred_panel", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Action names passed through this delegate must match the Case labels exactly; an unknown
    ''' name does nothing, and Args is never read.
    ''' </summary>
    Dim DoSomething As New delegateDoSomething(AddressOf Do_Something)
    Private Delegate Sub delegateDoSomething(ByVal ActionType As String, ByVal Args As Object)
    Private Sub Do_Something(ByVal ActionType As String, ByVal Args As Object)
        Try
            Select Case ActionType
                Case "show_reg_email_error"
                    Tools.Msgbox.Show(Lang.registerInvalidEmail, MsgBoxStyle.Critical, False, False)
                Case "show_reg_license_error"
                    Tools.Msgbox.Show(Lang.registerInvalidCode, MsgBoxStyle.Critical, False, False)
                Case "show_loading_image"
                    picLoading.Visible = True
                    btnReg.Enabled = False
                Case "hide_loading_image"
                    picLoading.Visible = False
                    btnReg.Enabled = True
                Case "show_registred_panel"
                    ShowRegistred()
                Case "show_unregistred_panel"
                    ShowUnregistred()
            End Select
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' 窗体添加载入事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PanelReg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Icon = My.Resources.logo
            Me.TopMost = Config.AppOnTop
            picLoading.Visible = False
            ' Both group boxes share one position, so switching states only toggles their
            ' visibility.
            gRegistred.Location = gUnregistred.Location

            ' Texts are applied before InitRegInfo because the panel routines then overwrite
            ' btnEvaluate's text, for example with Close, and redo the alignment.
            ChangeLanguageText()
            InitRegInfo()

            llsupportEmail.Text = "support@musicapp.example"
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub


    Private Sub llChangecode_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llChangecode.LinkClicked
        ' This only shows empty entry fields; the stored registration stays until a new code
        ' passes verification.
        ShowUnregistred()
    End Sub

    Private Sub btnOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrder.Click
        Tools.Open(App.URL_Buy)
    End Sub

    Private Sub llsupportEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llsupportEmail.LinkClicked
        Tools.Open("mailto:support@musicapp.example")
    End Sub

    Private Sub btnOK_myClick(sender As Object, e As EventArgs) Handles btnEvaluate.Click
        ' btnEvaluate closes the form in both states, whether it reads OK, Evaluate or Close.
        Me.Close()
    End Sub

    Private Sub enable_register_btn()
        Try
            ' The raw text is tested without trimming, so an email of "  " enables the button;
            ' btnReg_Click then trims it to "" and shows the invalid email message.
            If txtEmail.Text <> "" And txtLicenseCode.Text <> "" Then
                btnReg.Enabled = True
            Else
                btnReg.Enabled = False
            End If
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

    Private Sub txtLicenseCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLicenseCode.TextChanged
        enable_register_btn()
    End Sub

    Private Sub txtEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmail.TextChanged
        enable_register_btn()
    End Sub

End Class
