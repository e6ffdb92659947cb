<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class sysadminmain
#Region "Windows Form 设计器生成的代码 "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'该调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
	End Sub
	'Form 重写 Dispose，以清理组件列表。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows 窗体设计器所必需的
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents mdwrefresh As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents molaprefresh As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mdwolap As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mprodcls As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mcustcls As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents macctcls As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mitemcls As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mclass As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mrole As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mframe As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mcxo As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents budget_dimension As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents budget_account As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents budget_account1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents budget_data As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m_budget As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mbranch As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mgroupacct As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mgroup As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mindexstd As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mindexclass As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mindexsetup As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mkpirefresh As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mkpi As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mProject As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mrpt_Right As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mFormat As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents report As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mhrpa As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mhr As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents modiuser As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m_modimenu As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mdrillright As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents msyssetup As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mtablesetup As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mcancel As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents msys As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	'注意: 以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。  不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(sysadminmain))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
		Me.mdwolap = New System.Windows.Forms.ToolStripMenuItem()
		Me.mdwrefresh = New System.Windows.Forms.ToolStripMenuItem()
		Me.molaprefresh = New System.Windows.Forms.ToolStripMenuItem()
		Me.mclass = New System.Windows.Forms.ToolStripMenuItem()
		Me.mprodcls = New System.Windows.Forms.ToolStripMenuItem()
		Me.mcustcls = New System.Windows.Forms.ToolStripMenuItem()
		Me.macctcls = New System.Windows.Forms.ToolStripMenuItem()
		Me.mitemcls = New System.Windows.Forms.ToolStripMenuItem()
		Me.mcxo = New System.Windows.Forms.ToolStripMenuItem()
		Me.mrole = New System.Windows.Forms.ToolStripMenuItem()
		Me.mframe = New System.Windows.Forms.ToolStripMenuItem()
		Me.m_budget = New System.Windows.Forms.ToolStripMenuItem()
		Me.budget_dimension = New System.Windows.Forms.ToolStripMenuItem()
		Me.budget_account = New System.Windows.Forms.ToolStripMenuItem()
		Me.budget_account1 = New System.Windows.Forms.ToolStripMenuItem()
		Me.budget_data = New System.Windows.Forms.ToolStripMenuItem()
		Me.mgroup = New System.Windows.Forms.ToolStripMenuItem()
		Me.mbranch = New System.Windows.Forms.ToolStripMenuItem()
		Me.mgroupacct = New System.Windows.Forms.ToolStripMenuItem()
		Me.mkpi = New System.Windows.Forms.ToolStripMenuItem()
		Me.mindexstd = New System.Windows.Forms.ToolStripMenuItem()
		Me.mindexclass = New System.Windows.Forms.ToolStripMenuItem()
		Me.mindexsetup = New System.Windows.Forms.ToolStripMenuItem()
		Me.mkpirefresh = New System.Windows.Forms.ToolStripMenuItem()
		Me.mUniqueKPI = New System.Windows.Forms.ToolStripMenuItem()
		Me.report = New System.Windows.Forms.ToolStripMenuItem()
		Me.mProject = New System.Windows.Forms.ToolStripMenuItem()
		Me.mrpt_Right = New System.Windows.Forms.ToolStripMenuItem()
		Me.mFormat = New System.Windows.Forms.ToolStripMenuItem()
		Me.mReport = New System.Windows.Forms.ToolStripMenuItem()
		Me.userreport = New System.Windows.Forms.ToolStripMenuItem()
		Me.drillsql = New System.Windows.Forms.ToolStripMenuItem()
		Me.mhr = New System.Windows.Forms.ToolStripMenuItem()
		Me.mhrpa = New System.Windows.Forms.ToolStripMenuItem()
		Me.msys = New System.Windows.Forms.ToolStripMenuItem()
		Me.modiuser = New System.Windows.Forms.ToolStripMenuItem()
		Me.m_modimenu = New System.Windows.Forms.ToolStripMenuItem()
		Me.mdrillright = New System.Windows.Forms.ToolStripMenuItem()
		Me.msyssetup = New System.Windows.Forms.ToolStripMenuItem()
		Me.mtablesetup = New System.Windows.Forms.ToolStripMenuItem()
		Me.mcancel = New System.Windows.Forms.ToolStripMenuItem()
		Me.MainMenu1.SuspendLayout()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mdwolap, Me.mclass, Me.mcxo, Me.m_budget, Me.mgroup, Me.mkpi, Me.report, Me.userreport, Me.mhr, Me.msys})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(948, 25)
		Me.MainMenu1.TabIndex = 1
		'
		'mdwolap
		'
		Me.mdwolap.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mdwrefresh, Me.molaprefresh})
		Me.mdwolap.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.mdwolap.Name = "mdwolap"
		Me.mdwolap.Size = New System.Drawing.Size(92, 21)
		Me.mdwolap.Text = "数据仓库管理"
		'
		'mdwrefresh
		'
		Me.mdwrefresh.Name = "mdwrefresh"
		Me.mdwrefresh.Size = New System.Drawing.Size(220, 22)
		Me.mdwrefresh.Text = "数据仓库增量更新周期设置"
		'
		'molaprefresh
		'
		Me.molaprefresh.Name = "molaprefresh"
		Me.molaprefresh.Size = New System.Drawing.Size(220, 22)
		Me.molaprefresh.Text = "多维数据库刷新"
		'
		'mclass
		'
		Me.mclass.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mprodcls, Me.mcustcls, Me.macctcls, Me.mitemcls})
		Me.mclass.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.mclass.Name = "mclass"
		Me.mclass.Size = New System.Drawing.Size(104, 21)
		Me.mclass.Text = "自定义分类设置"
		'
		'mprodcls
		'
		Me.mprodcls.Name = "mprodcls"
		Me.mprodcls.Size = New System.Drawing.Size(172, 22)
		Me.mprodcls.Text = "物料分类设置"
		'
		'mcustcls
		'
		Me.mcustcls.Name = "mcustcls"
		Me.mcustcls.Size = New System.Drawing.Size(172, 22)
		Me.mcustcls.Text = "客户分类设置"
		'
		'macctcls
		'
		Me.macctcls.Name = "macctcls"
		Me.macctcls.Size = New System.Drawing.Size(172, 22)
		Me.macctcls.Text = "科目分类设置"
		'
		'mitemcls
		'
		Me.mitemcls.Name = "mitemcls"
		Me.mitemcls.Size = New System.Drawing.Size(172, 22)
		Me.mitemcls.Text = "核算项目分类设置"
		'
		'mcxo
		'
		Me.mcxo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mrole, Me.mframe})
		Me.mcxo.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.mcxo.Name = "mcxo"
		Me.mcxo.Size = New System.Drawing.Size(104, 21)
		Me.mcxo.Text = "管理驾驶舱设置"
		'
		'mrole
		'
		Me.mrole.Name = "mrole"
		Me.mrole.Size = New System.Drawing.Size(184, 22)
		Me.mrole.Text = "管理者角色设置"
		'
		'mframe
		'
		Me.mframe.Name = "mframe"
		Me.mframe.Size = New System.Drawing.Size(184, 22)
		Me.mframe.Text = "管理驾驶舱界面设置"
		'
		'm_budget
		'
		Me.m_budget.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.budget_dimension, Me.budget_account, Me.budget_account1, Me.budget_data})
		Me.m_budget.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.m_budget.Name = "m_budget"
		Me.m_budget.Size = New System.Drawing.Size(92, 21)
		Me.m_budget.Text = "预算分析设置"
		'
		'budget_dimension
		'
		Me.budget_dimension.Name = "budget_dimension"
		Me.budget_dimension.Size = New System.Drawing.Size(196, 22)
		Me.budget_dimension.Text = "预算维度设置"
		'
		'budget_account
		'
		Me.budget_account.Name = "budget_account"
		Me.budget_account.Size = New System.Drawing.Size(196, 22)
		Me.budget_account.Text = "利润中心预算科目设置"
		'
		'budget_account1
		'
		Me.budget_account1.Name = "budget_account1"
		Me.budget_account1.Size = New System.Drawing.Size(196, 22)
		Me.budget_account1.Text = "费用中心预算科目设置"
		'
		'budget_data
		'
		Me.budget_data.Name = "budget_data"
		Me.budget_data.Size = New System.Drawing.Size(196, 22)
		Me.budget_data.Text = "预算数据录入"
		'
		'mgroup
		'
		Me.mgroup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mbranch, Me.mgroupacct})
		Me.mgroup.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.mgroup.Name = "mgroup"
		Me.mgroup.Size = New System.Drawing.Size(80, 21)
		Me.mgroup.Text = "集团版设置"
		'
		'mbranch
		'
		Me.mbranch.Name = "mbranch"
		Me.mbranch.Size = New System.Drawing.Size(172, 22)
		Me.mbranch.Text = "机构区域设置"
		'
		'mgroupacct
		'
		Me.mgroupacct.Name = "mgroupacct"
		Me.mgroupacct.Size = New System.Drawing.Size(172, 22)
		Me.mgroupacct.Text = "集团基准科目设置"
		'
		'mkpi
		'
		Me.mkpi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mindexstd, Me.mindexclass, Me.mindexsetup, Me.mkpirefresh, Me.mUniqueKPI})
		Me.mkpi.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.mkpi.Name = "mkpi"
		Me.mkpi.Size = New System.Drawing.Size(92, 21)
		Me.mkpi.Text = "绩效指标设置"
		'
		'mindexstd
		'
		Me.mindexstd.Name = "mindexstd"
		Me.mindexstd.Size = New System.Drawing.Size(152, 22)
		Me.mindexstd.Text = "基本指标设置"
		'
		'mindexclass
		'
		Me.mindexclass.Name = "mindexclass"
		Me.mindexclass.Size = New System.Drawing.Size(152, 22)
		Me.mindexclass.Text = "指标分类设置"
		'
		'mindexsetup
		'
		Me.mindexsetup.Name = "mindexsetup"
		Me.mindexsetup.Size = New System.Drawing.Size(152, 22)
		Me.mindexsetup.Text = "指标分类分配"
		'
		'mkpirefresh
		'
		Me.mkpirefresh.Name = "mkpirefresh"
		Me.mkpirefresh.Size = New System.Drawing.Size(152, 22)
		Me.mkpirefresh.Text = "绩效指标重算"
		'
		'mUniqueKPI
		'
		Me.mUniqueKPI.Name = "mUniqueKPI"
		Me.mUniqueKPI.Size = New System.Drawing.Size(152, 22)
		Me.mUniqueKPI.Text = "特殊指标设置"
		Me.mUniqueKPI.Visible = False
		'
		'report
		'
		Me.report.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mProject, Me.mrpt_Right, Me.mFormat, Me.mReport})
		Me.report.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.report.Name = "report"
		Me.report.Size = New System.Drawing.Size(116, 21)
		Me.report.Text = "自动报告引擎设置"
		'
		'mProject
		'
		Me.mProject.Name = "mProject"
		Me.mProject.Size = New System.Drawing.Size(124, 22)
		Me.mProject.Text = "方案设置"
		'
		'mrpt_Right
		'
		Me.mrpt_Right.Name = "mrpt_Right"
		Me.mrpt_Right.Size = New System.Drawing.Size(124, 22)
		Me.mrpt_Right.Text = "权限设置"
		'
		'mFormat
		'
		Me.mFormat.Name = "mFormat"
		Me.mFormat.Size = New System.Drawing.Size(124, 22)
		Me.mFormat.Text = "格式设置"
		'
		'mReport
		'
		Me.mReport.Name = "mReport"
		Me.mReport.Size = New System.Drawing.Size(124, 22)
		Me.mReport.Text = "生成报告"
		'
		'userreport
		'
		Me.userreport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.drillsql})
		Me.userreport.Name = "userreport"
		Me.userreport.Size = New System.Drawing.Size(104, 21)
		Me.userreport.Text = "自定义分析设置"
		'
		'drillsql
		'
		Me.drillsql.Name = "drillsql"
		Me.drillsql.Size = New System.Drawing.Size(147, 22)
		Me.drillsql.Text = "钻取SQL设置"
		'
		'mhr
		'
		Me.mhr.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mhrpa})
		Me.mhr.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.mhr.Name = "mhr"
		Me.mhr.Size = New System.Drawing.Size(92, 21)
		Me.mhr.Text = "人力资源设置"
		'
		'mhrpa
		'
		Me.mhrpa.Name = "mhrpa"
		Me.mhrpa.Size = New System.Drawing.Size(148, 22)
		Me.mhrpa.Text = "薪酬项目设置"
		'
		'msys
		'
		Me.msys.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.modiuser, Me.m_modimenu, Me.mdrillright, Me.msyssetup, Me.mtablesetup, Me.mcancel})
		Me.msys.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.msys.Name = "msys"
		Me.msys.Size = New System.Drawing.Size(44, 21)
		Me.msys.Text = "系统"
		'
		'modiuser
		'
		Me.modiuser.Name = "modiuser"
		Me.modiuser.Size = New System.Drawing.Size(184, 22)
		Me.modiuser.Text = "用户管理"
		'
		'm_modimenu
		'
		Me.m_modimenu.Name = "m_modimenu"
		Me.m_modimenu.Size = New System.Drawing.Size(184, 22)
		Me.m_modimenu.Text = "菜单管理"
		'
		'mdrillright
		'
		Me.mdrillright.Name = "mdrillright"
		Me.mdrillright.Size = New System.Drawing.Size(184, 22)
		Me.mdrillright.Text = "钻取权限设置"
		'
		'msyssetup
		'
		Me.msyssetup.Name = "msyssetup"
		Me.msyssetup.Size = New System.Drawing.Size(184, 22)
		Me.msyssetup.Text = "系统参数设置"
		'
		'mtablesetup
		'
		Me.mtablesetup.Name = "mtablesetup"
		Me.mtablesetup.Size = New System.Drawing.Size(184, 22)
		Me.mtablesetup.Text = "系统设置表导入导出"
		'
		'mcancel
		'
		Me.mcancel.Name = "mcancel"
		Me.mcancel.Size = New System.Drawing.Size(184, 22)
		Me.mcancel.Text = "退出"
		'
		'sysadminmain
		'
		Me.BackColor = System.Drawing.SystemColors.AppWorkspace
		Me.ClientSize = New System.Drawing.Size(948, 480)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.IsMdiContainer = True
		Me.Location = New System.Drawing.Point(11, 49)
		Me.Name = "sysadminmain"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Power-BI企业决策分析系统——系统管理"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents mReport As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mUniqueKPI As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents userreport As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents drillsql As System.Windows.Forms.ToolStripMenuItem
#End Region 
End Class
