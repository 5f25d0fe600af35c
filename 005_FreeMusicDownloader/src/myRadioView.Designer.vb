<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myRadioView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cbGenre = New System.Windows.Forms.ComboBox()
        Me.llFavorites = New System.Windows.Forms.LinkLabel()
        Me.pTop = New System.Windows.Forms.FlowLayoutPanel()
        Me.pSearch = New System.Windows.Forms.FlowLayoutPanel()
        Me.pPages = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lvStations = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.menuStation = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuListen = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFavorite = New System.Windows.Forms.ToolStripMenuItem()
        Me.pTop.SuspendLayout()
        Me.menuStation.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbGenre
        '
        Me.cbGenre.DisplayMember = "Name"
        Me.cbGenre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGenre.Name = "cbGenre"
        Me.cbGenre.Size = New System.Drawing.Size(150, 21)
        '
        'llFavorites
        '
        Me.llFavorites.AutoSize = True
        Me.llFavorites.Margin = New System.Windows.Forms.Padding(6, 6, 3, 0)
        Me.llFavorites.Name = "llFavorites"
        '
        'pTop
        '
        Me.pTop.AutoSize = True
        Me.pTop.Controls.Add(Me.cbGenre)
        Me.pTop.Controls.Add(Me.llFavorites)
        Me.pTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pTop.Name = "pTop"
        '
        'pSearch
        '
        Me.pSearch.AutoSize = True
        Me.pSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pSearch.Name = "pSearch"
        '
        'pPages
        '
        Me.pPages.AutoSize = True
        Me.pPages.Dock = System.Windows.Forms.DockStyle.Top
        Me.pPages.Name = "pPages"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(4, 3, 8, 0)
        Me.lblStatus.Name = "lblStatus"
        '
        'lvStations
        '
        Me.lvStations.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvStations.ContextMenuStrip = Me.menuStation
        Me.lvStations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvStations.FullRowSelect = True
        Me.lvStations.HideSelection = False
        Me.lvStations.Name = "lvStations"
        Me.lvStations.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 170
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ""
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ""
        Me.ColumnHeader3.Width = 200
        '
        'menuStation
        '
        Me.menuStation.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuListen, Me.menuFavorite})
        Me.menuStation.Name = "menuStation"
        '
        'menuListen
        '
        Me.menuListen.Name = "menuListen"
        '
        'menuFavorite
        '
        Me.menuFavorite.Name = "menuFavorite"
        '
        'myRadioView
        '
        Me.Controls.Add(Me.lvStations)
        Me.Controls.Add(Me.pPages)
        Me.Controls.Add(Me.pSearch)
        Me.Controls.Add(Me.pTop)
        Me.Name = "myRadioView"
        Me.pTop.ResumeLayout(False)
        Me.pTop.PerformLayout()
        Me.menuStation.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbGenre As System.Windows.Forms.ComboBox
    Friend WithEvents llFavorites As System.Windows.Forms.LinkLabel
    Friend WithEvents pTop As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pSearch As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pPages As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lvStations As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents menuStation As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuListen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFavorite As System.Windows.Forms.ToolStripMenuItem

End Class
