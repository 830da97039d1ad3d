<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMehrfachdruck
    Inherits System.Windows.Forms.Form

    'Die Form überschreibt den Löschvorgang der Basisklasse, um
    'Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents lvDruckauftraege As System.Windows.Forms.ListView
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDruck As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lvid_JobID As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvid_Auftrag As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvid_Typ As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvid_Anzahl As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvid_Status As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuAnzeige As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lvDruckauftraege = New System.Windows.Forms.ListView
        Me.lvid_JobID = New System.Windows.Forms.ColumnHeader
        Me.lvid_Auftrag = New System.Windows.Forms.ColumnHeader
        Me.lvid_Typ = New System.Windows.Forms.ColumnHeader
        Me.lvid_Anzahl = New System.Windows.Forms.ColumnHeader
        Me.lvid_Status = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuAnzeige = New System.Windows.Forms.MenuItem
        Me.mnuDruck = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.mnuRefresh = New System.Windows.Forms.MenuItem
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.SuspendLayout()
        '
        'lvDruckauftraege
        '
        Me.lvDruckauftraege.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvid_JobID, Me.lvid_Auftrag, Me.lvid_Typ, Me.lvid_Anzahl, Me.lvid_Status})
        Me.lvDruckauftraege.ContextMenu = Me.ContextMenu1
        Me.lvDruckauftraege.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvDruckauftraege.FullRowSelect = True
        Me.lvDruckauftraege.GridLines = True
        Me.lvDruckauftraege.Location = New System.Drawing.Point(0, 0)
        Me.lvDruckauftraege.MultiSelect = False
        Me.lvDruckauftraege.Name = "lvDruckauftraege"
        Me.lvDruckauftraege.Size = New System.Drawing.Size(527, 134)
        Me.lvDruckauftraege.TabIndex = 2
        Me.lvDruckauftraege.UseCompatibleStateImageBehavior = False
        Me.lvDruckauftraege.View = System.Windows.Forms.View.Details
        '
        'lvid_JobID
        '
        Me.lvid_JobID.Text = "JobID"
        Me.lvid_JobID.Width = 0
        '
        'lvid_Auftrag
        '
        Me.lvid_Auftrag.Text = "Auftrag"
        Me.lvid_Auftrag.Width = 120
        '
        'lvid_Typ
        '
        Me.lvid_Typ.Text = "Typ"
        Me.lvid_Typ.Width = 90
        '
        'lvid_Anzahl
        '
        Me.lvid_Anzahl.Text = "Anzahl"
        Me.lvid_Anzahl.Width = 70
        '
        'lvid_Status
        '
        Me.lvid_Status.Text = "Status"
        Me.lvid_Status.Width = 180
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAnzeige, Me.mnuDruck, Me.MenuItem2, Me.mnuDelete, Me.mnuRefresh})
        '
        'mnuAnzeige
        '
        Me.mnuAnzeige.Index = 0
        Me.mnuAnzeige.Text = "Dokument Anzeigen"
        '
        'mnuDruck
        '
        Me.mnuDruck.Index = 1
        Me.mnuDruck.Text = "Drucken"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "-"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 3
        Me.mnuDelete.Text = "Auftrag löschen"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Index = 4
        Me.mnuRefresh.Text = "Auftrag erneut anfordern"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 112)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(527, 22)
        Me.StatusBar1.TabIndex = 3
        '
        'frmMehrfachdruck
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(527, 134)
        Me.ControlBox = False
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.lvDruckauftraege)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMehrfachdruck"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Druckaufträge"
        Me.ResumeLayout(False)

    End Sub

End Class
