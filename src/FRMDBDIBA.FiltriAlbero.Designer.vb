Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports BE__BASN
Imports BE__CZOO
Imports BNDBDIBA
Imports System.ComponentModel

Partial Public Class FRMDBDIBA

    Inherits SytaVan.FRM__CHIL

    Private Sub InitializeComponentFiltriAlbero()
        '
        'edFilComm
        '
        Me.edFilComm.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFilComm.EditValue = "0"
        Me.edFilComm.Location = New System.Drawing.Point(128, 91)
        Me.edFilComm.Name = "edFilComm"
        Me.edFilComm.NTSDbField = ""
        Me.edFilComm.NTSFormat = "0"
        Me.edFilComm.NTSForzaVisZoom = False
        Me.edFilComm.NTSOldValue = ""
        Me.edFilComm.Properties.Appearance.Options.UseTextOptions = True
        Me.edFilComm.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edFilComm.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFilComm.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFilComm.Properties.AutoHeight = False
        Me.edFilComm.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFilComm.Properties.MaxLength = 65536
        Me.edFilComm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFilComm.Size = New System.Drawing.Size(95, 20)
        Me.edFilComm.TabIndex = 11
        '
        'edFilLotto
        '
        Me.edFilLotto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFilLotto.EditValue = "0"
        Me.edFilLotto.Location = New System.Drawing.Point(228, 91)
        Me.edFilLotto.Name = "edFilLotto"
        Me.edFilLotto.NTSDbField = ""
        Me.edFilLotto.NTSFormat = "0"
        Me.edFilLotto.NTSForzaVisZoom = False
        Me.edFilLotto.NTSOldValue = ""
        Me.edFilLotto.Properties.Appearance.Options.UseTextOptions = True
        Me.edFilLotto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edFilLotto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFilLotto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFilLotto.Properties.AutoHeight = False
        Me.edFilLotto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFilLotto.Properties.MaxLength = 65536
        Me.edFilLotto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFilLotto.Size = New System.Drawing.Size(82, 20)
        Me.edFilLotto.TabIndex = 10
        '
        'edFilDataValid
        '
        Me.edFilDataValid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.edFilDataValid.EditValue = "01/01/2000"
        Me.edFilDataValid.Location = New System.Drawing.Point(128, 45)
        Me.edFilDataValid.Name = "edFilDataValid"
        Me.edFilDataValid.NTSDbField = ""
        Me.edFilDataValid.NTSForzaVisZoom = False
        Me.edFilDataValid.NTSOldValue = ""
        Me.edFilDataValid.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFilDataValid.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFilDataValid.Properties.AutoHeight = False
        Me.edFilDataValid.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFilDataValid.Properties.MaxLength = 65536
        Me.edFilDataValid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFilDataValid.Size = New System.Drawing.Size(95, 20)
        Me.edFilDataValid.TabIndex = 9
        '
        'edFilCodArtPad
        '
        Me.edFilCodArtPad.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFilCodArtPad.EditValue = ""
        Me.edFilCodArtPad.Location = New System.Drawing.Point(128, 23)
        Me.edFilCodArtPad.Name = "edFilCodArtPad"
        Me.edFilCodArtPad.NTSDbField = ""
        Me.edFilCodArtPad.NTSForzaVisZoom = False
        Me.edFilCodArtPad.NTSOldValue = ""
        Me.edFilCodArtPad.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFilCodArtPad.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFilCodArtPad.Properties.AutoHeight = False
        Me.edFilCodArtPad.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFilCodArtPad.Properties.MaxLength = 65536
        Me.edFilCodArtPad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFilCodArtPad.Size = New System.Drawing.Size(181, 20)
        Me.edFilCodArtPad.TabIndex = 8
        '
        'edFilCodClienti
        '
        Me.edFilCodClienti.Cursor = System.Windows.Forms.Cursors.Default
        Me.edFilCodClienti.EditValue = "0"
        Me.edFilCodClienti.Location = New System.Drawing.Point(128, 68)
        Me.edFilCodClienti.Name = "edFilCodClienti"
        Me.edFilCodClienti.NTSDbField = ""
        Me.edFilCodClienti.NTSFormat = "0"
        Me.edFilCodClienti.NTSForzaVisZoom = False
        Me.edFilCodClienti.NTSOldValue = ""
        Me.edFilCodClienti.Properties.Appearance.Options.UseTextOptions = True
        Me.edFilCodClienti.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edFilCodClienti.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edFilCodClienti.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edFilCodClienti.Properties.AutoHeight = False
        Me.edFilCodClienti.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edFilCodClienti.Properties.MaxLength = 65536
        Me.edFilCodClienti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edFilCodClienti.Size = New System.Drawing.Size(95, 20)
        Me.edFilCodClienti.TabIndex = 7
        '
        'lbFilCodClienti
        '
        Me.lbFilCodClienti.AutoSize = True
        Me.lbFilCodClienti.BackColor = System.Drawing.Color.Transparent
        Me.lbFilCodClienti.Location = New System.Drawing.Point(9, 71)
        Me.lbFilCodClienti.Name = "lbFilCodClienti"
        Me.lbFilCodClienti.NTSDbField = ""
        Me.lbFilCodClienti.Size = New System.Drawing.Size(75, 13)
        Me.lbFilCodClienti.TabIndex = 6
        Me.lbFilCodClienti.Text = "Codice Cliente"
        Me.lbFilCodClienti.Tooltip = ""
        Me.lbFilCodClienti.UseMnemonic = False
        '
        'lbFilDataValid
        '
        Me.lbFilDataValid.AutoSize = True
        Me.lbFilDataValid.BackColor = System.Drawing.Color.Transparent
        Me.lbFilDataValid.Location = New System.Drawing.Point(9, 48)
        Me.lbFilDataValid.Name = "lbFilDataValid"
        Me.lbFilDataValid.NTSDbField = ""
        Me.lbFilDataValid.Size = New System.Drawing.Size(78, 13)
        Me.lbFilDataValid.TabIndex = 5
        Me.lbFilDataValid.Text = "Data di Validità"
        Me.lbFilDataValid.Tooltip = ""
        Me.lbFilDataValid.UseMnemonic = False
        '
        'lbFilCodArtPad
        '
        Me.lbFilCodArtPad.AutoSize = True
        Me.lbFilCodArtPad.BackColor = System.Drawing.Color.Transparent
        Me.lbFilCodArtPad.Location = New System.Drawing.Point(9, 26)
        Me.lbFilCodArtPad.Name = "lbFilCodArtPad"
        Me.lbFilCodArtPad.NTSDbField = ""
        Me.lbFilCodArtPad.Size = New System.Drawing.Size(109, 13)
        Me.lbFilCodArtPad.TabIndex = 4
        Me.lbFilCodArtPad.Text = "Codice Articolo Padre"
        Me.lbFilCodArtPad.Tooltip = ""
        Me.lbFilCodArtPad.UseMnemonic = False
        '
        'ckDb_gruppo
        '
        Me.ckDb_gruppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDb_gruppo.Location = New System.Drawing.Point(20, 66)
        Me.ckDb_gruppo.Name = "ckDb_gruppo"
        Me.ckDb_gruppo.NTSCheckValue = "S"
        Me.ckDb_gruppo.NTSUnCheckValue = "N"
        Me.ckDb_gruppo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDb_gruppo.Properties.Appearance.Options.UseBackColor = True
        Me.ckDb_gruppo.Properties.AutoHeight = False
        Me.ckDb_gruppo.Properties.Caption = "&Gruppo"
        Me.ckDb_gruppo.Size = New System.Drawing.Size(62, 19)
        Me.ckDb_gruppo.TabIndex = 17
        '
        'lbDb_fascialiv
        '
        Me.lbDb_fascialiv.AutoSize = True
        Me.lbDb_fascialiv.BackColor = System.Drawing.Color.Transparent
        Me.lbDb_fascialiv.Location = New System.Drawing.Point(17, 41)
        Me.lbDb_fascialiv.Name = "lbDb_fascialiv"
        Me.lbDb_fascialiv.NTSDbField = ""
        Me.lbDb_fascialiv.Size = New System.Drawing.Size(69, 13)
        Me.lbDb_fascialiv.TabIndex = 16
        Me.lbDb_fascialiv.Text = "Fascia Livello"
        Me.lbDb_fascialiv.Tooltip = ""
        Me.lbDb_fascialiv.UseMnemonic = False
        '
        'edDb_fascialiv
        '
        Me.edDb_fascialiv.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDb_fascialiv.EditValue = "0"
        Me.edDb_fascialiv.Location = New System.Drawing.Point(97, 38)
        Me.edDb_fascialiv.Name = "edDb_fascialiv"
        Me.edDb_fascialiv.NTSDbField = ""
        Me.edDb_fascialiv.NTSFormat = "0"
        Me.edDb_fascialiv.NTSForzaVisZoom = False
        Me.edDb_fascialiv.NTSOldValue = ""
        Me.edDb_fascialiv.Properties.Appearance.Options.UseTextOptions = True
        Me.edDb_fascialiv.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDb_fascialiv.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDb_fascialiv.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDb_fascialiv.Properties.AutoHeight = False
        Me.edDb_fascialiv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDb_fascialiv.Properties.MaxLength = 65536
        Me.edDb_fascialiv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDb_fascialiv.Size = New System.Drawing.Size(59, 20)
        Me.edDb_fascialiv.TabIndex = 15
        '
        'lbDescr
        '
        Me.lbDescr.AutoSize = True
        Me.lbDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr.Location = New System.Drawing.Point(17, 12)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.NTSDbField = ""
        Me.lbDescr.Size = New System.Drawing.Size(61, 13)
        Me.lbDescr.TabIndex = 14
        Me.lbDescr.Text = "Descrizione"
        Me.lbDescr.Tooltip = ""
        Me.lbDescr.UseMnemonic = False
        '
        'lbXx_Descr
        '
        Me.lbXx_Descr.BackColor = System.Drawing.Color.Transparent
        Me.lbXx_Descr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbXx_Descr.Location = New System.Drawing.Point(97, 9)
        Me.lbXx_Descr.Name = "lbXx_Descr"
        Me.lbXx_Descr.NTSDbField = ""
        Me.lbXx_Descr.Size = New System.Drawing.Size(416, 20)
        Me.lbXx_Descr.TabIndex = 13
        Me.lbXx_Descr.Tooltip = ""
        Me.lbXx_Descr.UseMnemonic = False
        '
        'spLeft
        '
        Me.spLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.spLeft.Location = New System.Drawing.Point(253, 0)
        Me.spLeft.Name = "spLeft"
        Me.spLeft.Size = New System.Drawing.Size(5, 449)
        Me.spLeft.TabIndex = 8
        Me.spLeft.TabStop = False
        '
        'pnLeft
        '
        Me.pnLeft.AllowDrop = True
        Me.pnLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLeft.Appearance.Options.UseBackColor = True
        Me.pnLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLeft.Controls.Add(Me.pnLeftFill)
        Me.pnLeft.Controls.Add(Me.pnLeftTop)
        Me.pnLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnLeft.Name = "pnLeft"
        Me.pnLeft.NTSActiveTrasparency = True
        Me.pnLeft.Size = New System.Drawing.Size(253, 449)
        Me.pnLeft.TabIndex = 11
        Me.pnLeft.Text = "NtsPanel1"
        '
        'pnLeftFill
        '
        Me.pnLeftFill.AllowDrop = True
        Me.pnLeftFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLeftFill.Appearance.Options.UseBackColor = True
        Me.pnLeftFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLeftFill.Controls.Add(Me.trDiba)
        Me.pnLeftFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLeftFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnLeftFill.Location = New System.Drawing.Point(0, 38)
        Me.pnLeftFill.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnLeftFill.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnLeftFill.Name = "pnLeftFill"
        Me.pnLeftFill.NTSActiveTrasparency = True
        Me.pnLeftFill.Size = New System.Drawing.Size(253, 411)
        Me.pnLeftFill.TabIndex = 9
        Me.pnLeftFill.Text = "NtsPanel1"
        '
        'trDiba
        '
        Me.trDiba.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trDiba.Location = New System.Drawing.Point(0, 0)
        Me.trDiba.Name = "trDiba"
        Me.trDiba.Size = New System.Drawing.Size(253, 411)
        Me.trDiba.TabIndex = 7
        '
        'pnLeftTop
        '
        Me.pnLeftTop.AllowDrop = True
        Me.pnLeftTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnLeftTop.Appearance.Options.UseBackColor = True
        Me.pnLeftTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnLeftTop.Controls.Add(Me.edDb_coddb)
        Me.pnLeftTop.Controls.Add(Me.lbDb_coddb)
        Me.pnLeftTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnLeftTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnLeftTop.Location = New System.Drawing.Point(0, 0)
        Me.pnLeftTop.Name = "pnLeftTop"
        Me.pnLeftTop.NTSActiveTrasparency = True
        Me.pnLeftTop.Size = New System.Drawing.Size(253, 38)
        Me.pnLeftTop.TabIndex = 8
        Me.pnLeftTop.Text = "NtsPanel1"
        '
        'edDb_coddb
        '
        Me.edDb_coddb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edDb_coddb.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDb_coddb.EditValue = ""
        Me.edDb_coddb.Location = New System.Drawing.Point(104, 9)
        Me.edDb_coddb.Name = "edDb_coddb"
        Me.edDb_coddb.NTSDbField = ""
        Me.edDb_coddb.NTSForzaVisZoom = False
        Me.edDb_coddb.NTSOldValue = ""
        Me.edDb_coddb.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDb_coddb.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDb_coddb.Properties.AutoHeight = False
        Me.edDb_coddb.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDb_coddb.Properties.MaxLength = 65536
        Me.edDb_coddb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDb_coddb.Size = New System.Drawing.Size(143, 20)
        Me.edDb_coddb.TabIndex = 1
        '
        'lbDb_coddb
        '
        Me.lbDb_coddb.AutoSize = True
        Me.lbDb_coddb.BackColor = System.Drawing.Color.Transparent
        Me.lbDb_coddb.Location = New System.Drawing.Point(3, 12)
        Me.lbDb_coddb.Name = "lbDb_coddb"
        Me.lbDb_coddb.NTSDbField = ""
        Me.lbDb_coddb.Size = New System.Drawing.Size(95, 13)
        Me.lbDb_coddb.TabIndex = 0
        Me.lbDb_coddb.Text = "Cod. Distinta Base"
        Me.lbDb_coddb.Tooltip = ""
        Me.lbDb_coddb.UseMnemonic = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'FRMDBDIBA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(772, 479)
        Me.Controls.Add(Me.pnDiba)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "FRMDBDIBA"
        Me.NTSLastControlFocussed = Me.grCicli
        Me.Text = "DISTINTA BASE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDiba, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDiba.ResumeLayout(False)
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFill.ResumeLayout(False)
        CType(Me.pnTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTab1.ResumeLayout(False)
        CType(Me.grMovdis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvMovdis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnDatiAgg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnDatiAgg.ResumeLayout(False)
        Me.pnDatiAgg.PerformLayout()
        CType(Me.tsDiba, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsDiba.ResumeLayout(False)
        CType(Me.pnTab2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTab2.ResumeLayout(False)
        CType(Me.grCicli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCicli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnTop.PerformLayout()
        CType(Me.ckDb_fantasmaFoglia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDb_gruppoFoglia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDb_fascialivFoglia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDb_fantasma.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmFiltri.ResumeLayout(False)
        Me.fmFiltri.PerformLayout()
        CType(Me.edFilComm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFilLotto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFilDataValid.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFilCodArtPad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edFilCodClienti.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDb_gruppo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDb_fascialiv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLeft.ResumeLayout(False)
        CType(Me.pnLeftFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLeftFill.ResumeLayout(False)
        CType(Me.pnLeftTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnLeftTop.ResumeLayout(False)
        Me.pnLeftTop.PerformLayout()
        CType(Me.edDb_coddb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
