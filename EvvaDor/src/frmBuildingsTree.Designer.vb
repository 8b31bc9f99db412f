Partial Class frmBuildingsTree
    Inherits SharedLibrary.eForm

#Region "#Designer Variables"
    Friend WithEvents pnlDialogButtons As System.Windows.Forms.Panel
    Friend WithEvents Separator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuAddLand As EvvaDor.MRMenuItem
    Friend WithEvents mnuSep5 As EvvaDor.MRMenuItem
    Friend WithEvents mnuAddLevel2 As EvvaDor.MRMenuItem
    Friend WithEvents MenuItem3 As EvvaDor.MRMenuItem
    Friend WithEvents btnCancel As EvvaDor.MRButton
    Friend WithEvents mnuSep6 As EvvaDor.MRMenuItem
    Friend WithEvents mnuRename As EvvaDor.MRMenuItem
    Friend WithEvents ilEdit As System.Windows.Forms.ImageList
    Friend WithEvents mnuAddLevelBelow As EvvaDor.MRMenuItem
    Friend WithEvents mnuAddLevelAbove As EvvaDor.MRMenuItem
    Friend WithEvents tbbDelete As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuContract As EvvaDor.MRMenuItem
    Friend WithEvents btnOK As EvvaDor.MRButton
    Friend WithEvents tbbCard As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuSep3 As EvvaDor.MRMenuItem
    Friend WithEvents mnuDelete As EvvaDor.MRMenuItem
    Friend WithEvents mnuSep4 As EvvaDor.MRMenuItem
    Friend WithEvents tbbAddBuilding As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tvwMain As System.Windows.Forms.TreeView
    Friend WithEvents cmTree As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuCard As EvvaDor.MRMenuItem
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuSep1 As EvvaDor.MRMenuItem
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuAddBuilding As EvvaDor.MRMenuItem
    Friend WithEvents mnuAddFlat As EvvaDor.MRMenuItem
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuAddShop As EvvaDor.MRMenuItem
    Friend WithEvents mnuExpand As EvvaDor.MRMenuItem
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuCollapse As EvvaDor.MRMenuItem
    Friend WithEvents mnuAddOffice As EvvaDor.MRMenuItem
    Friend WithEvents Separator2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ilTree As System.Windows.Forms.ImageList
    Friend WithEvents tbEdit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbRefresh As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtSearch As SharedLibrary.eTextBox
    Friend WithEvents lblToolBarSeparator As SharedLibrary.eControlLabel
    Friend WithEvents tbbSearch As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuSep2 As EvvaDor.MRMenuItem
    Friend WithEvents mnuRefresh As EvvaDor.MRMenuItem
#End Region

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmBuildingsTree))
        Me.tvwMain = New System.Windows.Forms.TreeView
        Me.ilTree = New System.Windows.Forms.ImageList(Me.components)
        Me.cmTree = New System.Windows.Forms.ContextMenu
        Me.mnuCard = New EvvaDor.MRMenuItem
        Me.mnuSep1 = New EvvaDor.MRMenuItem
        Me.mnuAddBuilding = New EvvaDor.MRMenuItem
        Me.mnuAddLand = New EvvaDor.MRMenuItem
        Me.mnuAddFlat = New EvvaDor.MRMenuItem
        Me.mnuAddOffice = New EvvaDor.MRMenuItem
        Me.mnuAddShop = New EvvaDor.MRMenuItem
        Me.mnuAddLevel2 = New EvvaDor.MRMenuItem
        Me.mnuAddLevelAbove = New EvvaDor.MRMenuItem
        Me.mnuAddLevelBelow = New EvvaDor.MRMenuItem
        Me.mnuSep5 = New EvvaDor.MRMenuItem
        Me.mnuContract = New EvvaDor.MRMenuItem
        Me.mnuSep6 = New EvvaDor.MRMenuItem
        Me.mnuRename = New EvvaDor.MRMenuItem
        Me.mnuSep2 = New EvvaDor.MRMenuItem
        Me.mnuDelete = New EvvaDor.MRMenuItem
        Me.mnuSep3 = New EvvaDor.MRMenuItem
        Me.mnuExpand = New EvvaDor.MRMenuItem
        Me.mnuCollapse = New EvvaDor.MRMenuItem
        Me.mnuSep4 = New EvvaDor.MRMenuItem
        Me.mnuRefresh = New EvvaDor.MRMenuItem
        Me.tbEdit = New System.Windows.Forms.ToolBar
        Me.Separator2 = New System.Windows.Forms.ToolBarButton
        Me.tbbRefresh = New System.Windows.Forms.ToolBarButton
        Me.Separator1 = New System.Windows.Forms.ToolBarButton
        Me.tbbSearch = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.tbbAddBuilding = New System.Windows.Forms.ToolBarButton
        Me.tbbCard = New System.Windows.Forms.ToolBarButton
        Me.tbbDelete = New System.Windows.Forms.ToolBarButton
        Me.ilEdit = New System.Windows.Forms.ImageList(Me.components)
        Me.lblToolBarSeparator = New SharedLibrary.eControlLabel
        Me.pnlDialogButtons = New System.Windows.Forms.Panel
        Me.btnOK = New EvvaDor.MRButton
        Me.btnCancel = New EvvaDor.MRButton
        Me.txtSearch = New SharedLibrary.eTextBox
        Me.MenuItem3 = New EvvaDor.MRMenuItem
        Me.pnlDialogButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvwMain
        '
        Me.tvwMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tvwMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.tvwMain.HideSelection = False
        Me.tvwMain.ImageList = Me.ilTree
        Me.tvwMain.Location = New System.Drawing.Point(7, 32)
        Me.tvwMain.Name = "tvwMain"
        Me.tvwMain.Size = New System.Drawing.Size(222, 332)
        Me.tvwMain.TabIndex = 0
        '
        'ilTree
        '
        Me.ilTree.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilTree.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilTree.ImageStream = CType(resources.GetObject("ilTree.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilTree.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmTree
        '
        Me.cmTree.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCard, Me.mnuSep1, Me.mnuAddBuilding, Me.mnuAddLand, Me.mnuAddFlat, Me.mnuAddOffice, Me.mnuAddShop, Me.mnuAddLevel2, Me.mnuSep5, Me.mnuContract, Me.mnuSep6, Me.mnuRename, Me.mnuSep2, Me.mnuDelete, Me.mnuSep3, Me.mnuExpand, Me.mnuCollapse, Me.mnuSep4, Me.mnuRefresh})
        '
        'mnuCard
        '
        Me.mnuCard.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البطاقة", "Card")
        Me.mnuCard.Index = 0
        '
        'mnuSep1
        '
        Me.mnuSep1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("-", "-")
        Me.mnuSep1.Index = 1
        '
        'mnuAddBuilding
        '
        Me.mnuAddBuilding.Action = EvvaDor.mdlShared.ActionEnum.Add
        Me.mnuAddBuilding.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إضافة بناء", "Add Building")
        Me.mnuAddBuilding.Form = EvvaDor.mdlShared.FormEnum.Buildings
        Me.mnuAddBuilding.Index = 2
        '
        'mnuAddLand
        '
        Me.mnuAddLand.Action = EvvaDor.mdlShared.ActionEnum.Add
        Me.mnuAddLand.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إضافة أرض", "Add Land")
        Me.mnuAddLand.Form = EvvaDor.mdlShared.FormEnum.Lands
        Me.mnuAddLand.Index = 3
        '
        'mnuAddFlat
        '
        Me.mnuAddFlat.Action = EvvaDor.mdlShared.ActionEnum.Add
        Me.mnuAddFlat.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إضافة شقة", "Add Flat")
        Me.mnuAddFlat.Form = EvvaDor.mdlShared.FormEnum.Flats
        Me.mnuAddFlat.Index = 4
        '
        'mnuAddOffice
        '
        Me.mnuAddOffice.Action = EvvaDor.mdlShared.ActionEnum.Add
        Me.mnuAddOffice.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إضافة مكتب", "Add Office")
        Me.mnuAddOffice.Form = EvvaDor.mdlShared.FormEnum.Offices
        Me.mnuAddOffice.Index = 5
        '
        'mnuAddShop
        '
        Me.mnuAddShop.Action = EvvaDor.mdlShared.ActionEnum.Add
        Me.mnuAddShop.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إضافة محل", "Add Shop")
        Me.mnuAddShop.Form = EvvaDor.mdlShared.FormEnum.Shops
        Me.mnuAddShop.Index = 6
        '
        'mnuAddLevel2
        '
        Me.mnuAddLevel2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إضافة دور", "Add Floor")
        Me.mnuAddLevel2.Index = 7
        Me.mnuAddLevel2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddLevelAbove, Me.mnuAddLevelBelow})
        '
        'mnuAddLevelAbove
        '
        Me.mnuAddLevelAbove.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("فوق", "Above")
        Me.mnuAddLevelAbove.Index = 0
        '
        'mnuAddLevelBelow
        '
        Me.mnuAddLevelBelow.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تحت", "Below")
        Me.mnuAddLevelBelow.Index = 1
        '
        'mnuSep5
        '
        Me.mnuSep5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("-", "-")
        Me.mnuSep5.Index = 8
        '
        'mnuContract
        '
        Me.mnuContract.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقد", "Contract")
        Me.mnuContract.Form = EvvaDor.mdlShared.FormEnum.Contracts
        Me.mnuContract.Index = 9
        '
        'mnuSep6
        '
        Me.mnuSep6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("-", "-")
        Me.mnuSep6.Index = 10
        '
        'mnuRename
        '
        Me.mnuRename.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إعادة تسمية", "Rename")
        Me.mnuRename.Index = 11
        '
        'mnuSep2
        '
        Me.mnuSep2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("-", "-")
        Me.mnuSep2.Index = 12
        '
        'mnuDelete
        '
        Me.mnuDelete.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حذف", "Delete")
        Me.mnuDelete.Index = 13
        '
        'mnuSep3
        '
        Me.mnuSep3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("-", "-")
        Me.mnuSep3.Index = 14
        '
        'mnuExpand
        '
        Me.mnuExpand.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("توسيع", "Expand")
        Me.mnuExpand.Index = 15
        '
        'mnuCollapse
        '
        Me.mnuCollapse.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تقليص", "Collapse")
        Me.mnuCollapse.Index = 16
        '
        'mnuSep4
        '
        Me.mnuSep4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("-", "-")
        Me.mnuSep4.Index = 17
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تحديث ", "Refresh")
        Me.mnuRefresh.Index = 18
        '
        'tbEdit
        '
        Me.tbEdit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbEdit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.Separator2, Me.tbbRefresh, Me.Separator1, Me.tbbSearch, Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton5, Me.tbbAddBuilding, Me.tbbCard, Me.tbbDelete})
        Me.tbEdit.ButtonSize = New System.Drawing.Size(16, 16)
        Me.tbEdit.Divider = False
        Me.tbEdit.DropDownArrows = True
        Me.tbEdit.ImageList = Me.ilEdit
        Me.tbEdit.Name = "tbEdit"
        Me.tbEdit.ShowToolTips = True
        Me.tbEdit.Size = New System.Drawing.Size(236, 23)
        Me.tbEdit.TabIndex = 2
        '
        'Separator2
        '
        Me.Separator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbRefresh
        '
        Me.tbbRefresh.ImageIndex = 0
        Me.tbbRefresh.ToolTipText = "تحديث الشجرة (F5)"
        '
        'Separator1
        '
        Me.Separator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbSearch
        '
        Me.tbbSearch.Enabled = False
        Me.tbbSearch.ImageIndex = 1
        Me.tbbSearch.ToolTipText = "بحث (F3)"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Enabled = False
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Enabled = False
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Enabled = False
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Enabled = False
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbAddBuilding
        '
        Me.tbbAddBuilding.ImageIndex = 2
        Me.tbbAddBuilding.ToolTipText = "إضافة جديد"
        '
        'tbbCard
        '
        Me.tbbCard.Enabled = False
        Me.tbbCard.ImageIndex = 3
        Me.tbbCard.ToolTipText = "بطاقة العقار (F4)"
        '
        'tbbDelete
        '
        Me.tbbDelete.Enabled = False
        Me.tbbDelete.ImageIndex = 4
        Me.tbbDelete.ToolTipText = "حذف (Del)"
        '
        'ilEdit
        '
        Me.ilEdit.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilEdit.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilEdit.ImageStream = CType(resources.GetObject("ilEdit.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilEdit.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'lblToolBarSeparator
        '
        Me.lblToolBarSeparator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblToolBarSeparator.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblToolBarSeparator.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblToolBarSeparator.Location = New System.Drawing.Point(1, 22)
        Me.lblToolBarSeparator.Name = "lblToolBarSeparator"
        Me.lblToolBarSeparator.Size = New System.Drawing.Size(232, 2)
        Me.lblToolBarSeparator.TabIndex = 3
        '
        'pnlDialogButtons
        '
        Me.pnlDialogButtons.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlDialogButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel})
        Me.pnlDialogButtons.Location = New System.Drawing.Point(8, 342)
        Me.pnlDialogButtons.Name = "pnlDialogButtons"
        Me.pnlDialogButtons.Size = New System.Drawing.Size(168, 32)
        Me.pnlDialogButtons.TabIndex = 5
        Me.pnlDialogButtons.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "Ok")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(88, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 0
        '
        'txtSearch
        '
        Me.txtSearch.AutoSize = False
        Me.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearch.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSearch.Location = New System.Drawing.Point(66, 2)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(84, 18)
        Me.txtSearch.TabIndex = 6
        Me.txtSearch.Text = ""
        '
        'MenuItem3
        '
        Me.MenuItem3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.MenuItem3.Index = -1
        '
        'frmBuildingsTree
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("شجرة العقارات", "Realities Tree")
        Me.ClientSize = New System.Drawing.Size(236, 373)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtSearch, Me.pnlDialogButtons, Me.lblToolBarSeparator, Me.tvwMain, Me.tbEdit})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(244, 400)
        Me.Name = "frmBuildingsTree"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = ""
        Me.pnlDialogButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
