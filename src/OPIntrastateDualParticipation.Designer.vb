Option Strict On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OPIntrastateDualParticipation
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.rdoAll = New System.Windows.Forms.RadioButton()
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblFilterByLocalAgency = New System.Windows.Forms.Label()
        Me.lblOrderedItems = New System.Windows.Forms.Label()
        Me.lblFilterByClinic = New System.Windows.Forms.Label()
        Me.rdoUnresolved = New System.Windows.Forms.RadioButton()
        Me.rdoResolved = New System.Windows.Forms.RadioButton()
        Me.grpView = New System.Windows.Forms.GroupBox()
        Me.grdIntrastateDualParticipation = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.bsReason = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsDualParticipation = New System.Windows.Forms.BindingSource(Me.components)
        Me.cboLocalAgency = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.cboFilterByClinic = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.btnGetData = New System.Windows.Forms.Button()
        Me.Name1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clinic1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Person1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Name2DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Clinic2DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Person2DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MatchDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ResolvedInDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ReasonDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.CommentDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UpdateByDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WICStatus2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WICStatus1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LA1IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cln1IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BFam1IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FMem1IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BirthDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LA2IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cln2IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BFam2IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FMem2IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReasonCdDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InsertStfpIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InsertDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ModifyStfpIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ModifyDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Family1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Family2DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsNewDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsChangedDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.OriginalValuesDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LocalModifiedDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LocalInsertDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ModifiedUserNameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ModifiedDateDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SexCd1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SexCd2DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Resolved = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grpView.SuspendLayout()
        CType(Me.grdIntrastateDualParticipation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsReason, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsDualParticipation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblmodifiedDate
        '
        Me.extBase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        Me.lblmodifiedDate.UseMnemonic = False
        '
        'lblModifiedUser
        '
        Me.extBase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'rdoAll
        '
        Me.rdoAll.AutoSize = True
        Me.rdoAll.Location = New System.Drawing.Point(26, 69)
        Me.rdoAll.Name = "rdoAll"
        Me.rdoAll.Size = New System.Drawing.Size(39, 17)
        Me.rdoAll.TabIndex = 44
        Me.rdoAll.Text = "All "
        Me.extBase.SetToggle(Me.rdoAll, False)
        Me.rdoAll.UseVisualStyleBackColor = True
        Me.rdoAll.Visible = False
        '
        'lblFilterByLocalAgency
        '
        Me.lblFilterByLocalAgency.AutoSize = True
        Me.lblFilterByLocalAgency.Location = New System.Drawing.Point(120, 33)
        Me.lblFilterByLocalAgency.Name = "lblFilterByLocalAgency"
        Me.extBase.SetNeverResize(Me.lblFilterByLocalAgency, False)
        Me.extBase.SetRequired(Me.lblFilterByLocalAgency, False)
        Me.lblFilterByLocalAgency.Size = New System.Drawing.Size(112, 13)
        Me.lblFilterByLocalAgency.TabIndex = 40
        Me.lblFilterByLocalAgency.Text = "Filter By Local Agency"
        Me.lblFilterByLocalAgency.UseMnemonic = False
        '
        'lblOrderedItems
        '
        Me.lblOrderedItems.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblOrderedItems.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderedItems.Location = New System.Drawing.Point(12, 102)
        Me.lblOrderedItems.Name = "lblOrderedItems"
        Me.extBase.SetNeverResize(Me.lblOrderedItems, False)
        Me.extBase.SetRequired(Me.lblOrderedItems, False)
        Me.lblOrderedItems.Size = New System.Drawing.Size(766, 13)
        Me.lblOrderedItems.TabIndex = 48
        Me.lblOrderedItems.Text = "Intrastate Dual Participation Records"
        Me.lblOrderedItems.UseMnemonic = False
        '
        'lblFilterByClinic
        '
        Me.lblFilterByClinic.AutoSize = True
        Me.lblFilterByClinic.Location = New System.Drawing.Point(161, 71)
        Me.lblFilterByClinic.Name = "lblFilterByClinic"
        Me.extBase.SetNeverResize(Me.lblFilterByClinic, False)
        Me.extBase.SetRequired(Me.lblFilterByClinic, False)
        Me.lblFilterByClinic.Size = New System.Drawing.Size(73, 13)
        Me.lblFilterByClinic.TabIndex = 50
        Me.lblFilterByClinic.Text = "Filter By Clinic"
        Me.lblFilterByClinic.UseMnemonic = False
        '
        'rdoUnresolved
        '
        Me.rdoUnresolved.AutoSize = True
        Me.rdoUnresolved.Checked = True
        Me.rdoUnresolved.Location = New System.Drawing.Point(26, 38)
        Me.rdoUnresolved.Name = "rdoUnresolved"
        Me.rdoUnresolved.Size = New System.Drawing.Size(79, 17)
        Me.rdoUnresolved.TabIndex = 43
        Me.rdoUnresolved.TabStop = True
        Me.rdoUnresolved.Text = "Unresolved"
        Me.extBase.SetToggle(Me.rdoUnresolved, False)
        Me.rdoUnresolved.UseVisualStyleBackColor = True
        '
        'rdoResolved
        '
        Me.rdoResolved.AutoSize = True
        Me.rdoResolved.Location = New System.Drawing.Point(26, 11)
        Me.rdoResolved.Name = "rdoResolved"
        Me.rdoResolved.Size = New System.Drawing.Size(70, 17)
        Me.rdoResolved.TabIndex = 42
        Me.rdoResolved.Text = "Resolved"
        Me.extBase.SetToggle(Me.rdoResolved, False)
        Me.rdoResolved.UseVisualStyleBackColor = True
        '
        'grpView
        '
        Me.grpView.Controls.Add(Me.rdoResolved)
        Me.grpView.Controls.Add(Me.rdoUnresolved)
        Me.grpView.Controls.Add(Me.rdoAll)
        Me.grpView.Location = New System.Drawing.Point(485, 28)
        Me.grpView.Name = "grpView"
        Me.grpView.Size = New System.Drawing.Size(142, 61)
        Me.grpView.TabIndex = 46
        Me.grpView.TabStop = False
        Me.grpView.Text = "View"
        '
        'grdIntrastateDualParticipation
        '
        Me.grdIntrastateDualParticipation.AddRowButton = Nothing
        Me.grdIntrastateDualParticipation.AllowUserToAddRows = False
        Me.grdIntrastateDualParticipation.AllowUserToDeleteRows = False
        Me.grdIntrastateDualParticipation.AllowUserToResizeColumns = False
        Me.grdIntrastateDualParticipation.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdIntrastateDualParticipation.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdIntrastateDualParticipation.AutoGenerateColumns = False
        Me.grdIntrastateDualParticipation.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdIntrastateDualParticipation.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdIntrastateDualParticipation.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdIntrastateDualParticipation.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdIntrastateDualParticipation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdIntrastateDualParticipation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Name1DataGridViewTextBoxColumn, Me.Clinic1DataGridViewTextBoxColumn, Me.Person1DataGridViewTextBoxColumn, Me.Name2DataGridViewTextBoxColumn, Me.Clinic2DataGridViewTextBoxColumn, Me.Person2DataGridViewTextBoxColumn, Me.MatchDtDataGridViewTextBoxColumn, Me.ResolvedInDataGridViewCheckBoxColumn, Me.ReasonDataGridViewTextBoxColumn, Me.CommentDataGridViewTextBoxColumn, Me.UpdateByDataGridViewTextBoxColumn, Me.IDDataGridViewTextBoxColumn, Me.WICStatus2, Me.WICStatus1, Me.LA1IDDataGridViewTextBoxColumn, Me.Cln1IDDataGridViewTextBoxColumn, Me.BFam1IDDataGridViewTextBoxColumn, Me.FMem1IDDataGridViewTextBoxColumn, Me.BirthDtDataGridViewTextBoxColumn, Me.LA2IDDataGridViewTextBoxColumn, Me.Cln2IDDataGridViewTextBoxColumn, Me.BFam2IDDataGridViewTextBoxColumn, Me.FMem2IDDataGridViewTextBoxColumn, Me.ReasonCdDataGridViewTextBoxColumn, Me.InsertStfpIDDataGridViewTextBoxColumn, Me.InsertDtDataGridViewTextBoxColumn, Me.ModifyStfpIDDataGridViewTextBoxColumn, Me.ModifyDtDataGridViewTextBoxColumn, Me.Family1DataGridViewTextBoxColumn, Me.Family2DataGridViewTextBoxColumn, Me.IsNewDataGridViewCheckBoxColumn, Me.IsChangedDataGridViewCheckBoxColumn, Me.OriginalValuesDataGridViewTextBoxColumn, Me.LocalModifiedDtDataGridViewTextBoxColumn, Me.LocalInsertDtDataGridViewTextBoxColumn, Me.ModifiedUserNameDataGridViewTextBoxColumn, Me.ModifiedDateDataGridViewTextBoxColumn, Me.SexCd1DataGridViewTextBoxColumn, Me.SexCd2DataGridViewTextBoxColumn, Me.Resolved})
        Me.grdIntrastateDualParticipation.DataSource = Me.bsDualParticipation
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdIntrastateDualParticipation.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdIntrastateDualParticipation.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdIntrastateDualParticipation.EnableHeadersVisualStyles = False
        Me.grdIntrastateDualParticipation.GridColor = System.Drawing.SystemColors.Control
        Me.grdIntrastateDualParticipation.Location = New System.Drawing.Point(12, 115)
        Me.grdIntrastateDualParticipation.MultiSelect = False
        Me.grdIntrastateDualParticipation.Name = "grdIntrastateDualParticipation"
        Me.grdIntrastateDualParticipation.RemoveRowButton = Nothing
        Me.grdIntrastateDualParticipation.RowEditing = -1
        Me.grdIntrastateDualParticipation.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdIntrastateDualParticipation.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdIntrastateDualParticipation.RowHeadersWidth = 21
        Me.grdIntrastateDualParticipation.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdIntrastateDualParticipation.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdIntrastateDualParticipation.RowValid = True
        Me.grdIntrastateDualParticipation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdIntrastateDualParticipation.Size = New System.Drawing.Size(766, 369)
        Me.grdIntrastateDualParticipation.TabIndex = 47
        '
        'bsReason
        '
        Me.bsReason.DataMember = "cCodeList"
        Me.bsReason.DataSource = GetType(TALMEBEX.CodeController.Interface.BusinessEntities.cCodeType)
        '
        'bsDualParticipation
        '
        Me.bsDualParticipation.DataMember = "cFilteredDualParticipationList"
        Me.bsDualParticipation.DataSource = GetType(TALMEBEX.IntrastateDualParticipation.Interface.BusinessEntities.cDualParticipationDatasetEntity)
        '
        'cboLocalAgency
        '
        Me.cboLocalAgency.AllowNull = False
        Me.cboLocalAgency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLocalAgency.FormattingEnabled = True
        Me.cboLocalAgency.Location = New System.Drawing.Point(236, 33)
        Me.cboLocalAgency.MyActiveList = Nothing
        Me.cboLocalAgency.MyList = Nothing
        Me.cboLocalAgency.Name = "cboLocalAgency"
        Me.cboLocalAgency.ReadOnly = False
        Me.cboLocalAgency.Size = New System.Drawing.Size(225, 21)
        Me.cboLocalAgency.TabIndex = 49
        Me.cboLocalAgency.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'cboFilterByClinic
        '
        Me.cboFilterByClinic.AllowNull = False
        Me.cboFilterByClinic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterByClinic.FormattingEnabled = True
        Me.cboFilterByClinic.Location = New System.Drawing.Point(236, 66)
        Me.cboFilterByClinic.MyActiveList = Nothing
        Me.cboFilterByClinic.MyList = Nothing
        Me.cboFilterByClinic.Name = "cboFilterByClinic"
        Me.cboFilterByClinic.ReadOnly = False
        Me.cboFilterByClinic.Size = New System.Drawing.Size(225, 21)
        Me.cboFilterByClinic.TabIndex = 51
        Me.cboFilterByClinic.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(13, 66)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(75, 23)
        Me.btnPrint.TabIndex = 52
        Me.btnPrint.Text = "&Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'btnGetData
        '
        Me.btnGetData.Location = New System.Drawing.Point(13, 33)
        Me.btnGetData.Name = "btnGetData"
        Me.btnGetData.Size = New System.Drawing.Size(75, 23)
        Me.btnGetData.TabIndex = 402
        Me.btnGetData.Text = "&Get Data"
        Me.btnGetData.UseVisualStyleBackColor = True
        '
        'Name1DataGridViewTextBoxColumn
        '
        Me.Name1DataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Name1DataGridViewTextBoxColumn.DataPropertyName = "Name1"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Name1DataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle6
        Me.Name1DataGridViewTextBoxColumn.FillWeight = 10.20313!
        Me.Name1DataGridViewTextBoxColumn.Frozen = True
        Me.Name1DataGridViewTextBoxColumn.HeaderText = "Name #1"
        Me.Name1DataGridViewTextBoxColumn.MinimumWidth = 15
        Me.Name1DataGridViewTextBoxColumn.Name = "Name1DataGridViewTextBoxColumn"
        Me.Name1DataGridViewTextBoxColumn.ReadOnly = True
        Me.Name1DataGridViewTextBoxColumn.Width = 135
        '
        'Clinic1DataGridViewTextBoxColumn
        '
        Me.Clinic1DataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Clinic1DataGridViewTextBoxColumn.DataPropertyName = "Clinic1"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Clinic1DataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle7
        Me.Clinic1DataGridViewTextBoxColumn.FillWeight = 9.870552!
        Me.Clinic1DataGridViewTextBoxColumn.HeaderText = "Clinic"
        Me.Clinic1DataGridViewTextBoxColumn.MinimumWidth = 10
        Me.Clinic1DataGridViewTextBoxColumn.Name = "Clinic1DataGridViewTextBoxColumn"
        Me.Clinic1DataGridViewTextBoxColumn.ReadOnly = True
        Me.Clinic1DataGridViewTextBoxColumn.Width = 55
        '
        'Person1DataGridViewTextBoxColumn
        '
        Me.Person1DataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Person1DataGridViewTextBoxColumn.DataPropertyName = "Person1"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Person1DataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle8
        Me.Person1DataGridViewTextBoxColumn.FillWeight = 9.870552!
        Me.Person1DataGridViewTextBoxColumn.HeaderText = "Person"
        Me.Person1DataGridViewTextBoxColumn.MinimumWidth = 10
        Me.Person1DataGridViewTextBoxColumn.Name = "Person1DataGridViewTextBoxColumn"
        Me.Person1DataGridViewTextBoxColumn.ReadOnly = True
        Me.Person1DataGridViewTextBoxColumn.Width = 60
        '
        'Name2DataGridViewTextBoxColumn
        '
        Me.Name2DataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Name2DataGridViewTextBoxColumn.DataPropertyName = "Name2"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Name2DataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle9
        Me.Name2DataGridViewTextBoxColumn.FillWeight = 10.02478!
        Me.Name2DataGridViewTextBoxColumn.HeaderText = "Name #2"
        Me.Name2DataGridViewTextBoxColumn.MinimumWidth = 50
        Me.Name2DataGridViewTextBoxColumn.Name = "Name2DataGridViewTextBoxColumn"
        Me.Name2DataGridViewTextBoxColumn.ReadOnly = True
        Me.Name2DataGridViewTextBoxColumn.Width = 135
        '
        'Clinic2DataGridViewTextBoxColumn
        '
        Me.Clinic2DataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Clinic2DataGridViewTextBoxColumn.DataPropertyName = "Clinic2"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Clinic2DataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle10
        Me.Clinic2DataGridViewTextBoxColumn.FillWeight = 9.870552!
        Me.Clinic2DataGridViewTextBoxColumn.HeaderText = "Clinic"
        Me.Clinic2DataGridViewTextBoxColumn.MinimumWidth = 10
        Me.Clinic2DataGridViewTextBoxColumn.Name = "Clinic2DataGridViewTextBoxColumn"
        Me.Clinic2DataGridViewTextBoxColumn.ReadOnly = True
        Me.Clinic2DataGridViewTextBoxColumn.Width = 55
        '
        'Person2DataGridViewTextBoxColumn
        '
        Me.Person2DataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Person2DataGridViewTextBoxColumn.DataPropertyName = "Person2"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Person2DataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle11
        Me.Person2DataGridViewTextBoxColumn.FillWeight = 9.870552!
        Me.Person2DataGridViewTextBoxColumn.HeaderText = "Person"
        Me.Person2DataGridViewTextBoxColumn.MinimumWidth = 10
        Me.Person2DataGridViewTextBoxColumn.Name = "Person2DataGridViewTextBoxColumn"
        Me.Person2DataGridViewTextBoxColumn.ReadOnly = True
        Me.Person2DataGridViewTextBoxColumn.Width = 60
        '
        'MatchDtDataGridViewTextBoxColumn
        '
        Me.MatchDtDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.MatchDtDataGridViewTextBoxColumn.DataPropertyName = "MatchDate"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.MatchDtDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle12
        Me.MatchDtDataGridViewTextBoxColumn.FillWeight = 62.09529!
        Me.MatchDtDataGridViewTextBoxColumn.HeaderText = "Match Found"
        Me.MatchDtDataGridViewTextBoxColumn.Name = "MatchDtDataGridViewTextBoxColumn"
        Me.MatchDtDataGridViewTextBoxColumn.ReadOnly = True
        Me.MatchDtDataGridViewTextBoxColumn.Width = 90
        '
        'ResolvedInDataGridViewCheckBoxColumn
        '
        Me.ResolvedInDataGridViewCheckBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ResolvedInDataGridViewCheckBoxColumn.DataPropertyName = "ResolvedIn"
        Me.ResolvedInDataGridViewCheckBoxColumn.FillWeight = 10.02478!
        Me.ResolvedInDataGridViewCheckBoxColumn.HeaderText = "Resolved"
        Me.ResolvedInDataGridViewCheckBoxColumn.MinimumWidth = 10
        Me.ResolvedInDataGridViewCheckBoxColumn.Name = "ResolvedInDataGridViewCheckBoxColumn"
        Me.ResolvedInDataGridViewCheckBoxColumn.Width = 80
        '
        'ReasonDataGridViewTextBoxColumn
        '
        Me.ReasonDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ReasonDataGridViewTextBoxColumn.DataPropertyName = "ReasonCd"
        Me.ReasonDataGridViewTextBoxColumn.DataSource = Me.bsReason
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ReasonDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle13
        Me.ReasonDataGridViewTextBoxColumn.DisplayMember = "LongDc"
        Me.ReasonDataGridViewTextBoxColumn.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.ReasonDataGridViewTextBoxColumn.DropDownWidth = 150
        Me.ReasonDataGridViewTextBoxColumn.FillWeight = 11.10437!
        Me.ReasonDataGridViewTextBoxColumn.HeaderText = "Reason"
        Me.ReasonDataGridViewTextBoxColumn.MinimumWidth = 50
        Me.ReasonDataGridViewTextBoxColumn.Name = "ReasonDataGridViewTextBoxColumn"
        Me.ReasonDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ReasonDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ReasonDataGridViewTextBoxColumn.ValueMember = "AssignedCd"
        Me.ReasonDataGridViewTextBoxColumn.Width = 66
        '
        'CommentDataGridViewTextBoxColumn
        '
        Me.CommentDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CommentDataGridViewTextBoxColumn.DataPropertyName = "Comment"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.CommentDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle14
        Me.CommentDataGridViewTextBoxColumn.FillWeight = 16.94027!
        Me.CommentDataGridViewTextBoxColumn.HeaderText = "Comment"
        Me.CommentDataGridViewTextBoxColumn.MaxInputLength = 100
        Me.CommentDataGridViewTextBoxColumn.MinimumWidth = 50
        Me.CommentDataGridViewTextBoxColumn.Name = "CommentDataGridViewTextBoxColumn"
        Me.CommentDataGridViewTextBoxColumn.Width = 120
        '
        'UpdateByDataGridViewTextBoxColumn
        '
        Me.UpdateByDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.UpdateByDataGridViewTextBoxColumn.DataPropertyName = "UpdateBy"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.UpdateByDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle15
        Me.UpdateByDataGridViewTextBoxColumn.FillWeight = 10.02478!
        Me.UpdateByDataGridViewTextBoxColumn.HeaderText = "Update By"
        Me.UpdateByDataGridViewTextBoxColumn.MinimumWidth = 80
        Me.UpdateByDataGridViewTextBoxColumn.Name = "UpdateByDataGridViewTextBoxColumn"
        Me.UpdateByDataGridViewTextBoxColumn.ReadOnly = True
        '
        'IDDataGridViewTextBoxColumn
        '
        Me.IDDataGridViewTextBoxColumn.HeaderText = "ID"
        Me.IDDataGridViewTextBoxColumn.Name = "IDDataGridViewTextBoxColumn"
        Me.IDDataGridViewTextBoxColumn.Visible = False
        '
        'WICStatus2
        '
        Me.WICStatus2.DataPropertyName = "ParticipantStatus2"
        Me.WICStatus2.HeaderText = "WICStatus2"
        Me.WICStatus2.Name = "WICStatus2"
        Me.WICStatus2.Visible = False
        '
        'WICStatus1
        '
        Me.WICStatus1.DataPropertyName = "ParticipantStatus1"
        Me.WICStatus1.HeaderText = "WICStatus1"
        Me.WICStatus1.Name = "WICStatus1"
        Me.WICStatus1.Visible = False
        '
        'LA1IDDataGridViewTextBoxColumn
        '
        Me.LA1IDDataGridViewTextBoxColumn.HeaderText = "LA1_ID"
        Me.LA1IDDataGridViewTextBoxColumn.Name = "LA1IDDataGridViewTextBoxColumn"
        Me.LA1IDDataGridViewTextBoxColumn.Visible = False
        '
        'Cln1IDDataGridViewTextBoxColumn
        '
        Me.Cln1IDDataGridViewTextBoxColumn.HeaderText = "Cln1_ID"
        Me.Cln1IDDataGridViewTextBoxColumn.Name = "Cln1IDDataGridViewTextBoxColumn"
        Me.Cln1IDDataGridViewTextBoxColumn.Visible = False
        '
        'BFam1IDDataGridViewTextBoxColumn
        '
        Me.BFam1IDDataGridViewTextBoxColumn.HeaderText = "BFam1_ID"
        Me.BFam1IDDataGridViewTextBoxColumn.Name = "BFam1IDDataGridViewTextBoxColumn"
        Me.BFam1IDDataGridViewTextBoxColumn.Visible = False
        '
        'FMem1IDDataGridViewTextBoxColumn
        '
        Me.FMem1IDDataGridViewTextBoxColumn.HeaderText = "FMem1_ID"
        Me.FMem1IDDataGridViewTextBoxColumn.Name = "FMem1IDDataGridViewTextBoxColumn"
        Me.FMem1IDDataGridViewTextBoxColumn.Visible = False
        '
        'BirthDtDataGridViewTextBoxColumn
        '
        Me.BirthDtDataGridViewTextBoxColumn.DataPropertyName = "BirthDtDate"
        Me.BirthDtDataGridViewTextBoxColumn.HeaderText = "BirthDt"
        Me.BirthDtDataGridViewTextBoxColumn.Name = "BirthDtDataGridViewTextBoxColumn"
        Me.BirthDtDataGridViewTextBoxColumn.Visible = False
        '
        'LA2IDDataGridViewTextBoxColumn
        '
        Me.LA2IDDataGridViewTextBoxColumn.HeaderText = "LA2_ID"
        Me.LA2IDDataGridViewTextBoxColumn.Name = "LA2IDDataGridViewTextBoxColumn"
        Me.LA2IDDataGridViewTextBoxColumn.Visible = False
        '
        'Cln2IDDataGridViewTextBoxColumn
        '
        Me.Cln2IDDataGridViewTextBoxColumn.HeaderText = "Cln2_ID"
        Me.Cln2IDDataGridViewTextBoxColumn.Name = "Cln2IDDataGridViewTextBoxColumn"
        Me.Cln2IDDataGridViewTextBoxColumn.Visible = False
        '
        'BFam2IDDataGridViewTextBoxColumn
        '
        Me.BFam2IDDataGridViewTextBoxColumn.HeaderText = "BFam2_ID"
        Me.BFam2IDDataGridViewTextBoxColumn.Name = "BFam2IDDataGridViewTextBoxColumn"
        Me.BFam2IDDataGridViewTextBoxColumn.Visible = False
        '
        'FMem2IDDataGridViewTextBoxColumn
        '
        Me.FMem2IDDataGridViewTextBoxColumn.HeaderText = "FMem2_ID"
        Me.FMem2IDDataGridViewTextBoxColumn.Name = "FMem2IDDataGridViewTextBoxColumn"
        Me.FMem2IDDataGridViewTextBoxColumn.Visible = False
        '
        'ReasonCdDataGridViewTextBoxColumn
        '
        Me.ReasonCdDataGridViewTextBoxColumn.DataPropertyName = "ReasonCd"
        Me.ReasonCdDataGridViewTextBoxColumn.HeaderText = "ReasonCd"
        Me.ReasonCdDataGridViewTextBoxColumn.Name = "ReasonCdDataGridViewTextBoxColumn"
        Me.ReasonCdDataGridViewTextBoxColumn.Visible = False
        '
        'InsertStfpIDDataGridViewTextBoxColumn
        '
        Me.InsertStfpIDDataGridViewTextBoxColumn.HeaderText = "InsertStfpID"
        Me.InsertStfpIDDataGridViewTextBoxColumn.Name = "InsertStfpIDDataGridViewTextBoxColumn"
        Me.InsertStfpIDDataGridViewTextBoxColumn.Visible = False
        '
        'InsertDtDataGridViewTextBoxColumn
        '
        Me.InsertDtDataGridViewTextBoxColumn.HeaderText = "InsertDt"
        Me.InsertDtDataGridViewTextBoxColumn.Name = "InsertDtDataGridViewTextBoxColumn"
        Me.InsertDtDataGridViewTextBoxColumn.Visible = False
        '
        'ModifyStfpIDDataGridViewTextBoxColumn
        '
        Me.ModifyStfpIDDataGridViewTextBoxColumn.HeaderText = "ModifyStfpID"
        Me.ModifyStfpIDDataGridViewTextBoxColumn.Name = "ModifyStfpIDDataGridViewTextBoxColumn"
        Me.ModifyStfpIDDataGridViewTextBoxColumn.Visible = False
        '
        'ModifyDtDataGridViewTextBoxColumn
        '
        Me.ModifyDtDataGridViewTextBoxColumn.HeaderText = "ModifyDt"
        Me.ModifyDtDataGridViewTextBoxColumn.Name = "ModifyDtDataGridViewTextBoxColumn"
        Me.ModifyDtDataGridViewTextBoxColumn.Visible = False
        '
        'Family1DataGridViewTextBoxColumn
        '
        Me.Family1DataGridViewTextBoxColumn.DataPropertyName = "Family1"
        Me.Family1DataGridViewTextBoxColumn.HeaderText = "Family1"
        Me.Family1DataGridViewTextBoxColumn.Name = "Family1DataGridViewTextBoxColumn"
        Me.Family1DataGridViewTextBoxColumn.Visible = False
        '
        'Family2DataGridViewTextBoxColumn
        '
        Me.Family2DataGridViewTextBoxColumn.DataPropertyName = "Family2"
        Me.Family2DataGridViewTextBoxColumn.HeaderText = "Family2"
        Me.Family2DataGridViewTextBoxColumn.Name = "Family2DataGridViewTextBoxColumn"
        Me.Family2DataGridViewTextBoxColumn.Visible = False
        '
        'IsNewDataGridViewCheckBoxColumn
        '
        Me.IsNewDataGridViewCheckBoxColumn.HeaderText = "isNew"
        Me.IsNewDataGridViewCheckBoxColumn.Name = "IsNewDataGridViewCheckBoxColumn"
        Me.IsNewDataGridViewCheckBoxColumn.ReadOnly = True
        Me.IsNewDataGridViewCheckBoxColumn.Visible = False
        '
        'IsChangedDataGridViewCheckBoxColumn
        '
        Me.IsChangedDataGridViewCheckBoxColumn.HeaderText = "isChanged"
        Me.IsChangedDataGridViewCheckBoxColumn.Name = "IsChangedDataGridViewCheckBoxColumn"
        Me.IsChangedDataGridViewCheckBoxColumn.Visible = False
        '
        'OriginalValuesDataGridViewTextBoxColumn
        '
        Me.OriginalValuesDataGridViewTextBoxColumn.HeaderText = "OriginalValues"
        Me.OriginalValuesDataGridViewTextBoxColumn.Name = "OriginalValuesDataGridViewTextBoxColumn"
        Me.OriginalValuesDataGridViewTextBoxColumn.Visible = False
        '
        'LocalModifiedDtDataGridViewTextBoxColumn
        '
        Me.LocalModifiedDtDataGridViewTextBoxColumn.HeaderText = "LocalModifiedDt"
        Me.LocalModifiedDtDataGridViewTextBoxColumn.Name = "LocalModifiedDtDataGridViewTextBoxColumn"
        Me.LocalModifiedDtDataGridViewTextBoxColumn.Visible = False
        '
        'LocalInsertDtDataGridViewTextBoxColumn
        '
        Me.LocalInsertDtDataGridViewTextBoxColumn.HeaderText = "LocalInsertDt"
        Me.LocalInsertDtDataGridViewTextBoxColumn.Name = "LocalInsertDtDataGridViewTextBoxColumn"
        Me.LocalInsertDtDataGridViewTextBoxColumn.Visible = False
        '
        'ModifiedUserNameDataGridViewTextBoxColumn
        '
        Me.ModifiedUserNameDataGridViewTextBoxColumn.HeaderText = "ModifiedUserName"
        Me.ModifiedUserNameDataGridViewTextBoxColumn.Name = "ModifiedUserNameDataGridViewTextBoxColumn"
        Me.ModifiedUserNameDataGridViewTextBoxColumn.Visible = False
        '
        'ModifiedDateDataGridViewTextBoxColumn
        '
        Me.ModifiedDateDataGridViewTextBoxColumn.HeaderText = "ModifiedDate"
        Me.ModifiedDateDataGridViewTextBoxColumn.Name = "ModifiedDateDataGridViewTextBoxColumn"
        Me.ModifiedDateDataGridViewTextBoxColumn.Visible = False
        '
        'SexCd1DataGridViewTextBoxColumn
        '
        Me.SexCd1DataGridViewTextBoxColumn.DataPropertyName = "SexCd1"
        Me.SexCd1DataGridViewTextBoxColumn.HeaderText = "Sex"
        Me.SexCd1DataGridViewTextBoxColumn.Name = "SexCd1DataGridViewTextBoxColumn"
        Me.SexCd1DataGridViewTextBoxColumn.Visible = False
        '
        'SexCd2DataGridViewTextBoxColumn
        '
        Me.SexCd2DataGridViewTextBoxColumn.DataPropertyName = "SexCd2"
        Me.SexCd2DataGridViewTextBoxColumn.HeaderText = "Sex"
        Me.SexCd2DataGridViewTextBoxColumn.Name = "SexCd2DataGridViewTextBoxColumn"
        Me.SexCd2DataGridViewTextBoxColumn.Visible = False
        '
        'Resolved
        '
        Me.Resolved.DataPropertyName = "Resolved"
        Me.Resolved.HeaderText = "Resolved"
        Me.Resolved.Name = "Resolved"
        Me.Resolved.Visible = False
        '
        'OPIntrastateDualParticipation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.btnGetData)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.cboFilterByClinic)
        Me.Controls.Add(Me.lblFilterByClinic)
        Me.Controls.Add(Me.cboLocalAgency)
        Me.Controls.Add(Me.lblOrderedItems)
        Me.Controls.Add(Me.grdIntrastateDualParticipation)
        Me.Controls.Add(Me.grpView)
        Me.Controls.Add(Me.lblFilterByLocalAgency)
        Me.HeaderText = "Intrastate Dual Participation"
        Me.hpHelp.SetHelpKeyword(Me, "/Operations_Panels/Intrastate_Dual_Participation_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "OPIntrastateDualParticipation"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblFilterByLocalAgency, 0)
        Me.Controls.SetChildIndex(Me.grpView, 0)
        Me.Controls.SetChildIndex(Me.grdIntrastateDualParticipation, 0)
        Me.Controls.SetChildIndex(Me.lblOrderedItems, 0)
        Me.Controls.SetChildIndex(Me.cboLocalAgency, 0)
        Me.Controls.SetChildIndex(Me.lblFilterByClinic, 0)
        Me.Controls.SetChildIndex(Me.cboFilterByClinic, 0)
        Me.Controls.SetChildIndex(Me.btnPrint, 0)
        Me.Controls.SetChildIndex(Me.btnGetData, 0)
        Me.grpView.ResumeLayout(False)
        Me.grpView.PerformLayout()
        CType(Me.grdIntrastateDualParticipation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsReason, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsDualParticipation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdoAll As System.Windows.Forms.RadioButton
    Friend WithEvents extBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents rdoUnresolved As System.Windows.Forms.RadioButton
    Friend WithEvents rdoResolved As System.Windows.Forms.RadioButton
    Friend WithEvents lblFilterByLocalAgency As System.Windows.Forms.Label
    Friend WithEvents grpView As System.Windows.Forms.GroupBox
    Friend WithEvents lblOrderedItems As System.Windows.Forms.Label
    Friend WithEvents grdIntrastateDualParticipation As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents cboLocalAgency As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents cboFilterByClinic As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblFilterByClinic As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents bsDualParticipation As System.Windows.Forms.BindingSource
    Friend WithEvents bsReason As System.Windows.Forms.BindingSource
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents WICStatusCdDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SexDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MatchDateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WICStatusCd1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WICStatusCd2DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ResolvedDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DOBDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LastName1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents btnGetData As System.Windows.Forms.Button
    Friend WithEvents Name1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clinic1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Person1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Name2DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clinic2DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Person2DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MatchDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ResolvedInDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ReasonDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents CommentDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UpdateByDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WICStatus2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WICStatus1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LA1IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cln1IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BFam1IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FMem1IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BirthDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LA2IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cln2IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BFam2IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FMem2IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReasonCdDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InsertStfpIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InsertDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModifyStfpIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModifyDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Family1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Family2DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsNewDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsChangedDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents OriginalValuesDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LocalModifiedDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LocalInsertDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModifiedUserNameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModifiedDateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SexCd1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SexCd2DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Resolved As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
