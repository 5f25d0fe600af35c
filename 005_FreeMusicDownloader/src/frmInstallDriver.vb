''' <summary>
''' Small progress window for an install. Callers assign Percent as a string, and each assignment
''' rewrites the label as the localized installing text followed by that value and a percent sign.
''' </summary>
Public Class frmInstallDriver

    Private _percent As String = "0"
    Public Property Percent() As String
        Get
            Return _percent
        End Get
        Set(ByVal value As String)
            _percent = value
            lblPercent.Text = String.Format("{0}...     {1}%", Lang.commInstalling, _percent)
        End Set
    End Property

#Region "Events"
    Private Sub frmInstallDriver_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.logo
        Me.TopMost = Config.AppOnTop
        Lang.Layout.Align2Previous(Me.PictureBox1, Me.lblPercent, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
#End Region

End Class
